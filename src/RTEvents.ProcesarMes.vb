' Synchronizes one month of attendance records in two passes that differ only in the trailing indx
' value (1, then 2) of the command strings. Each pass builds two tables with creardatatablews and
' merges them through compararParaDB. It then walks the merged rows and turns each one into an
' add, update or delete command string. After each pass it sends a closing command. The month ends
' with a call to calculartiempoextra covering the first through the last day of that month, so the
' order of steps is fixed: prepare, pass 1, close 1, pass 2, close 2, totals.
Partial Public Class RTEvents
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' mes and anio are strings that are pasted into every command and into the date range at the
    ''' end. They must form a date like "01/" + mes + "/" + anio that Convert.ToDateTime accepts
    ''' under the current culture, or the final call throws after both passes have already been
    ''' sent.
    ''' </summary>
    Private Sub processdata(ByVal mes As String, ByVal anio As String)

        ' Sent once, before either table is read. It is filtered by the same month and year as
        ' everything that follows.
        ejecutarcomandows("asist.sincroprepare&col1=[partreg.MM&val1=" + mes + "&col2=[partreg.YYYY&val2=" + anio, "view")

        ' conta0 holds the command for the current row. It is emptied after each send, so a row
        ' that matches no branch sends nothing instead of repeating the previous row's command.
        Dim conta0 As String = ""
        Dim condeshora As String = ""

        Dim completedataDT As DataTable
        Dim sql2 As String = ""
        Dim icu1 As Integer()

        Dim ingreso As String
        Dim salida As String

        Dim iniref As String
        Dim finref As String


        Dim ingreso2 As String
        Dim salida2 As String

        Dim inijor As String
        Dim initol As String
        Dim finjor As String
        Dim fintol As String

        Dim inibreak As String
        Dim inibtol As String
        Dim finbreak As String
        Dim finbtol As String

        Dim ab As String

        ' sql2 and condeshora differ only in their command name and carry the same filters. The
        ' second pass rebuilds both strings with the trailing indx changed from 1 to 2.
        sql2 = "asist.sincrocomp1&indx=1&codmachine=[subcod.1&col1=[partfech.MM&val1=" + mes + "&col2=[partfech.YYYY&val2=" + anio + "&indx=1"
        condeshora = "asist.sincro1&indx=1&codmachine=[subcod.1&col1=[partfech.MM&val1=" + mes + "&col2=[partfech.YYYY&val2=" + anio + "&indx=1"

        ' These three integers {1, 3, 5} are the third argument to compararParaDB. The second pass
        ' rebuilds the identical array before it is used again.
        ReDim icu1(2)
        icu1(0) = 1
        icu1(1) = 3
        icu1(2) = 5


        ' The merged table must expose every column read below: the time fields, the tolerance
        ' fields, ab, observacion, codusuarioaut, indxhorario, codusuario, enrollnumber, nombre
        ' and fecha.
        completedataDT = compararParaDB(creardatatablews(sql2), creardatatablews(condeshora), icu1, 0)




        For i As Integer = 0 To completedataDT.Rows.Count - 1
            ' All fields are reset on each row so values from the previous row never leak into
            ' this one. Timestamp fields fall back to the literal "[nullarg", while tolerance
            ' fields and ab fall back to "0".
            ingreso = "[nullarg"
            salida = "[nullarg"
            iniref = "[nullarg"
            finref = "[nullarg"
            ingreso2 = "[nullarg"
            salida2 = "[nullarg"
            inijor = "[nullarg"
            initol = "0"
            finjor = "[nullarg"
            fintol = "0"
            inibreak = "[nullarg"
            inibtol = "0"
            finbreak = "[nullarg"
            finbtol = "0"
            ab = "0"

            ' A non-empty timestamp is parsed with the current culture and re-emitted as
            ' "dd/MM/yyyy HH:mm:ss". For example, 5 March 2024 at 8:07 becomes "05/03/2024
            ' 08:07:00" whatever format the source used.
            If completedataDT.Rows(i)("ingreso") <> "" Then
                ingreso = Convert.ToDateTime(completedataDT.Rows(i)("ingreso")).ToString("dd/MM/yyyy HH:mm:ss")
            End If
            If completedataDT.Rows(i)("salida") <> "" Then
                salida = Convert.ToDateTime(completedataDT.Rows(i)("salida")).ToString("dd/MM/yyyy HH:mm:ss")
            End If
            If completedataDT.Rows(i)("iniref") <> "" Then
                iniref = Convert.ToDateTime(completedataDT.Rows(i)("iniref")).ToString("dd/MM/yyyy HH:mm:ss")
            End If
            If completedataDT.Rows(i)("finref") <> "" Then
                finref = Convert.ToDateTime(completedataDT.Rows(i)("finref")).ToString("dd/MM/yyyy HH:mm:ss")
            End If


            If completedataDT.Rows(i)("ingreso2") <> "" Then
                ingreso2 = Convert.ToDateTime(completedataDT.Rows(i)("ingreso2")).ToString("dd/MM/yyyy HH:mm:ss")
            End If
            If completedataDT.Rows(i)("salida2") <> "" Then
                salida2 = Convert.ToDateTime(completedataDT.Rows(i)("salida2")).ToString("dd/MM/yyyy HH:mm:ss")
            End If

            If completedataDT.Rows(i)("inijor") <> "" Then
                inijor = Convert.ToDateTime(completedataDT.Rows(i)("inijor")).ToString("dd/MM/yyyy HH:mm:ss")
            End If
            ' Tolerance values and ab are passed through as text without any date parsing.
            If completedataDT.Rows(i)("initol") <> "" Then
                initol = (completedataDT.Rows(i)("initol")).ToString
            End If
            If completedataDT.Rows(i)("finjor") <> "" Then
                finjor = Convert.ToDateTime(completedataDT.Rows(i)("finjor")).ToString("dd/MM/yyyy HH:mm:ss")
            End If
            If completedataDT.Rows(i)("fintol") <> "" Then
                fintol = (completedataDT.Rows(i)("fintol")).ToString
            End If

            If completedataDT.Rows(i)("inibreak") <> "" Then
                inibreak = Convert.ToDateTime(completedataDT.Rows(i)("inibreak")).ToString("dd/MM/yyyy HH:mm:ss")
            End If
            If completedataDT.Rows(i)("inibtol") <> "" Then
                inibtol = (completedataDT.Rows(i)("inibtol")).ToString
            End If
            If completedataDT.Rows(i)("finbreak") <> "" Then
                finbreak = Convert.ToDateTime(completedataDT.Rows(i)("finbreak")).ToString("dd/MM/yyyy HH:mm:ss")
            End If
            If completedataDT.Rows(i)("finbtol") <> "" Then
                finbtol = (completedataDT.Rows(i)("finbtol")).ToString
            End If
            If completedataDT.Rows(i)("ab") <> "" Then
                ab = (completedataDT.Rows(i)("ab")).ToString
            End If


            ' Only the observacion value decides the command. INSERT sends all 20 values, starting
            ' with indxhorario, codusuario, enrollnumber, nombre and fecha, followed by the 15
            ' time, tolerance and ab fields in a fixed order.
            If completedataDT.Rows(i)("observacion") = "INSERT" Then
                conta0 = "asist.sincroadd&val1=" & completedataDT.Rows(i)("indxhorario") & "&val2=" & completedataDT.Rows(i)("codusuario") & "&val3=" & completedataDT.Rows(i)("enrollnumber") & "&val4=" & completedataDT.Rows(i)("nombre") & "&val5=" & completedataDT.Rows(i)("fecha") & "&val6=" & ingreso & "&val7=" & salida & "&val8=" & iniref & "&val9=" & finref & "&val10=" & ingreso2 & "&val11=" & salida2 & "&val12=" & inijor & "&val13=" & initol & "&val14=" & finjor & "&val15=" & fintol & "&val16=" & inibreak & "&val17=" & inibtol & "&val18=" & finbreak & "&val19=" & finbtol & "&val20=" & ab
            ElseIf completedataDT.Rows(i)("observacion") = "UPDATE" Then
                ' For an UPDATE whose codusuarioaut is non-empty and greater than zero, only the
                ' schedule, break, tolerance and ab fields are sent. The ingreso/salida,
                ' iniref/finref and ingreso2/salida2 fields are left out of the command. The row
                ' is identified by the trailing fecha, codusuario and indxhorario values.
                If completedataDT.Rows(i)("codusuarioaut") <> "" AndAlso completedataDT.Rows(i)("codusuarioaut") > 0 Then
                    conta0 = "asist.sincroupd&val1=" & completedataDT.Rows(i)("nombre") & "&val2=" & inijor & "&val3=" & initol & "&val4=" & finjor & "&val5=" & fintol & "&val6=" & inibreak & "&val7=" & inibtol & "&val8=" & finbreak & "&val9=" & finbtol & "&val10=" & ab & "&val11=" & completedataDT.Rows(i)("fecha") & "&val12=" & completedataDT.Rows(i)("codusuario") & "&val13=" & completedataDT.Rows(i)("indxhorario")
                Else
                    ' For any other UPDATE, sincroupd2 sends the full set of time fields,
                    ' including the punches that sincroupd omits. It uses the same trailing key
                    ' order: fecha, codusuario, indxhorario.
                    conta0 = "asist.sincroupd2&val1=" & completedataDT.Rows(i)("nombre") & "&val2=" & ingreso & "&val3=" & salida & "&val4=" & iniref & "&val5=" & finref & "&val6=" & ingreso2 & "&val7=" & salida2 & "&val8=" & inijor & "&val9=" & initol & "&val10=" & finjor & "&val11=" & fintol & "&val12=" & inibreak & "&val13=" & inibtol & "&val14=" & finbreak & "&val15=" & finbtol & "&val16=" & ab & "&val17=" & completedataDT.Rows(i)("fecha") & "&val18=" & completedataDT.Rows(i)("codusuario") & "&val19=" & completedataDT.Rows(i)("indxhorario")
                End If
            ElseIf completedataDT.Rows(i)("codusuarioaut") = "" Then
                ' Reached when observacion is neither INSERT nor UPDATE and codusuarioaut is
                ' empty. The command carries only the key values fecha, codusuario and
                ' indxhorario. If codusuarioaut is non-empty, the row produces no command at all.
                conta0 = "asist.sincrodel&val1=" & completedataDT.Rows(i)("fecha") & "&val2=" & completedataDT.Rows(i)("codusuario") & "&val3=" & completedataDT.Rows(i)("indxhorario")
            End If


            ' Each row's command is sent on its own, as soon as it is built, in table order.
            If conta0 <> "" Then
                ejecutarcomandows(conta0, "view")
                conta0 = ""
            End If

        Next

        ' Sent only after every row of the first pass has been sent, and with indx=1 to match that
        ' pass.
        condeshora = "asist.sincrocomplete1&col1=[partfech.MM&val1=" + mes + "&col2=[partfech.YYYY&val2=" + anio + "&indx=1"
        ejecutarcomandows(condeshora, "view")

        ' Second pass: same commands and filters as the first, with the trailing indx set to 2.
        sql2 = "asist.sincrocomp1&indx=1&codmachine=[subcod.1&col1=[partfech.MM&val1=" + mes + "&col2=[partfech.YYYY&val2=" + anio + "&indx=2"
        condeshora = "asist.sincro1&indx=1&codmachine=[subcod.1&col1=[partfech.MM&val1=" + mes + "&col2=[partfech.YYYY&val2=" + anio + "&indx=2"




        ' Rebuilt with the same {1, 3, 5} before the second comparison.
        ReDim icu1(2)
        icu1(0) = 1
        icu1(1) = 3
        icu1(2) = 5

        ' The loop below repeats the first pass's row handling line for line. Any change to one
        ' loop has to be copied into the other.
        completedataDT = compararParaDB(creardatatablews(sql2), creardatatablews(condeshora), icu1, 0)
        For i As Integer = 0 To completedataDT.Rows.Count - 1
            ingreso = "[nullarg"
            salida = "[nullarg"
            iniref = "[nullarg"
            finref = "[nullarg"
            ingreso2 = "[nullarg"
            salida2 = "[nullarg"
            inijor = "[nullarg"
            initol = "0"
            finjor = "[nullarg"
            fintol = "0"
            inibreak = "[nullarg"
            inibtol = "0"
            finbreak = "[nullarg"
            finbtol = "0"
            ab = "0"

            If completedataDT.Rows(i)("ingreso") <> "" Then
                ingreso = Convert.ToDateTime(completedataDT.Rows(i)("ingreso")).ToString("dd/MM/yyyy HH:mm:ss")
            End If
            If completedataDT.Rows(i)("salida") <> "" Then
                salida = Convert.ToDateTime(completedataDT.Rows(i)("salida")).ToString("dd/MM/yyyy HH:mm:ss")
            End If
            If completedataDT.Rows(i)("iniref") <> "" Then
                iniref = Convert.ToDateTime(completedataDT.Rows(i)("iniref")).ToString("dd/MM/yyyy HH:mm:ss")
            End If
            If completedataDT.Rows(i)("finref") <> "" Then
                finref = Convert.ToDateTime(completedataDT.Rows(i)("finref")).ToString("dd/MM/yyyy HH:mm:ss")
            End If


            If completedataDT.Rows(i)("ingreso2") <> "" Then
                ingreso2 = Convert.ToDateTime(completedataDT.Rows(i)("ingreso2")).ToString("dd/MM/yyyy HH:mm:ss")
            End If
            If completedataDT.Rows(i)("salida2") <> "" Then
                salida2 = Convert.ToDateTime(completedataDT.Rows(i)("salida2")).ToString("dd/MM/yyyy HH:mm:ss")
            End If

            If completedataDT.Rows(i)("inijor") <> "" Then
                inijor = Convert.ToDateTime(completedataDT.Rows(i)("inijor")).ToString("dd/MM/yyyy HH:mm:ss")
            End If
            If completedataDT.Rows(i)("initol") <> "" Then
                initol = (completedataDT.Rows(i)("initol")).ToString
            End If
            If completedataDT.Rows(i)("finjor") <> "" Then
                finjor = Convert.ToDateTime(completedataDT.Rows(i)("finjor")).ToString("dd/MM/yyyy HH:mm:ss")
            End If
            If completedataDT.Rows(i)("fintol") <> "" Then
                fintol = (completedataDT.Rows(i)("fintol")).ToString
            End If

            If completedataDT.Rows(i)("inibreak") <> "" Then
                inibreak = Convert.ToDateTime(completedataDT.Rows(i)("inibreak")).ToString("dd/MM/yyyy HH:mm:ss")
            End If
            If completedataDT.Rows(i)("inibtol") <> "" Then
                inibtol = (completedataDT.Rows(i)("inibtol")).ToString
            End If
            If completedataDT.Rows(i)("finbreak") <> "" Then
                finbreak = Convert.ToDateTime(completedataDT.Rows(i)("finbreak")).ToString("dd/MM/yyyy HH:mm:ss")
            End If
            If completedataDT.Rows(i)("finbtol") <> "" Then
                finbtol = (completedataDT.Rows(i)("finbtol")).ToString
            End If
            If completedataDT.Rows(i)("ab") <> "" Then
                ab = (completedataDT.Rows(i)("ab")).ToString
            End If


            If completedataDT.Rows(i)("observacion") = "INSERT" Then
                conta0 = "asist.sincroadd&val1=" & completedataDT.Rows(i)("indxhorario") & "&val2=" & completedataDT.Rows(i)("codusuario") & "&val3=" & completedataDT.Rows(i)("enrollnumber") & "&val4=" & completedataDT.Rows(i)("nombre") & "&val5=" & completedataDT.Rows(i)("fecha") & "&val6=" & ingreso & "&val7=" & salida & "&val8=" & iniref & "&val9=" & finref & "&val10=" & ingreso2 & "&val11=" & salida2 & "&val12=" & inijor & "&val13=" & initol & "&val14=" & finjor & "&val15=" & fintol & "&val16=" & inibreak & "&val17=" & inibtol & "&val18=" & finbreak & "&val19=" & finbtol & "&val20=" & ab
            ElseIf completedataDT.Rows(i)("observacion") = "UPDATE" Then
                If completedataDT.Rows(i)("codusuarioaut") <> "" AndAlso completedataDT.Rows(i)("codusuarioaut") > 0 Then
                    conta0 = "asist.sincroupd&val1=" & completedataDT.Rows(i)("nombre") & "&val2=" & inijor & "&val3=" & initol & "&val4=" & finjor & "&val5=" & fintol & "&val6=" & inibreak & "&val7=" & inibtol & "&val8=" & finbreak & "&val9=" & finbtol & "&val10=" & ab & "&val11=" & completedataDT.Rows(i)("fecha") & "&val12=" & completedataDT.Rows(i)("codusuario") & "&val13=" & completedataDT.Rows(i)("indxhorario")
                Else
                    conta0 = "asist.sincroupd2&val1=" & completedataDT.Rows(i)("nombre") & "&val2=" & ingreso & "&val3=" & salida & "&val4=" & iniref & "&val5=" & finref & "&val6=" & ingreso2 & "&val7=" & salida2 & "&val8=" & inijor & "&val9=" & initol & "&val10=" & finjor & "&val11=" & fintol & "&val12=" & inibreak & "&val13=" & inibtol & "&val14=" & finbreak & "&val15=" & finbtol & "&val16=" & ab & "&val17=" & completedataDT.Rows(i)("fecha") & "&val18=" & completedataDT.Rows(i)("codusuario") & "&val19=" & completedataDT.Rows(i)("indxhorario")
                End If
            ElseIf completedataDT.Rows(i)("codusuarioaut") = "" Then
                conta0 = "asist.sincrodel&val1=" & completedataDT.Rows(i)("fecha") & "&val2=" & completedataDT.Rows(i)("codusuario") & "&val3=" & completedataDT.Rows(i)("indxhorario")
            End If


            If conta0 <> "" Then
                ejecutarcomandows(conta0, "view")
                conta0 = ""
            End If

        Next

        ' Closes the second pass with indx=2. It is sent before the month totals are computed.
        condeshora = "asist.sincrocomplete1&col1=[partfech.MM&val1=" + mes + "&col2=[partfech.YYYY&val2=" + anio + "&indx=2"
        ejecutarcomandows(condeshora, "view")

        Dim r1 As String
        ' r1 is passed as built, without parsing, so it keeps whatever form mes and anio had (for
        ' example "01/3/2024" if mes is "3").
        r1 = "01/" + mes + "/" + anio

        ' The end date is the last day of the month: parse the first day, add one month, then
        ' subtract one day. For example, mes "02" and anio "2024" give 01/02/2024, then
        ' 01/03/2024, then "29/02/2024". This assumes the current culture reads the string day
        ' first.
        calculartiempoextra(r1, Convert.ToDateTime("01/" + mes + "/" + anio).AddMonths(1).AddDays(-1).ToString("dd/MM/yyyy"), "")
    End Sub

End Class
