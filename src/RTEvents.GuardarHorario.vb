' Saves a grid of work shifts by building `ejecutarcomandows` command strings, once the user
' level, the grid, the chosen period and a confirmation pass their checks. For periods other than
' index 13 it first sends a `jornadaxusuario.deljorxus` command for the month, filtered by
' company, area, site and worker. It then sends one `addjorxus` command per filled day cell, with
' days 1 to 31 read from cells 3 to 33 and capped at the month's length, and finally calls
' `processdata`. For index 13 it sends `deljorxus2` for each listed user's year, then writes each
' row's shift on every day of that year. Failures are caught per row so the other rows still go
' out; a flag picks the final message, and `btnHorario_Click` runs last.
Partial Public Class RTEvents
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The checks are nested, so only the first failing check shows a message, and nothing reaches
    ''' `ejecutarcomandows` until the user answers Yes to the confirmation.
    ''' </summary>
    Private Sub btnguardarhorario_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnguardarhorario.Click
        ' `nivel` is compared as a string. Only "1", "2" and "3" may save; any other value,
        ' including an empty one, falls through to the privilege message at the end.
        If nivel = "1" Or nivel = "2" Or nivel = "3" Then
            ' `OrElse` stops at the first true test, so `Rows(0)` is read only when the grid has
            ' rows, and `ToString` is called only on a non-null value. Only the first row's cell 0
            ' is checked; later rows are not.
            If DataGridView1.RowCount = 0 OrElse DataGridView1.Rows(0).Cells(0).Value Is Nothing OrElse DataGridView1.Rows(0).Cells(0).Value.ToString = "" Then
                MsgBox("No hay ningun registro para actualizar", MsgBoxStyle.Exclamation, Title)
            Else
                ' Index 0 of the period list counts as no period. Indices 1 to 12 are used below
                ' as the month number, and 13 selects the whole-year branch.
                If cbomeshorario.SelectedIndex = 0 Then
                    MsgBox("No ha seleccionado un periodo", MsgBoxStyle.Exclamation, Title)
                Else
                    ' Only a Yes answer continues. No, or any other answer, leaves the handler
                    ' without sending anything.
                    If MsgBox("¿Confirma que desea actualizar los registros?", MsgBoxStyle.YesNo, "Actualizando") = vbYes Then
                        Dim tquery As String, tquery2 As String
                        ' `mfiltros` gathers query-string pairs that are appended only to the
                        ' month branch's `deljorxus` command; the year branch never uses it.
                        Dim mfiltros As String = ""
                        ' Each of the three combos yields one of three forms. No selection gives
                        ' the bracketed `cod` token, value 0 gives the `jxucod...2.` token ending
                        ' in a dot, and any other value is appended after the dot. For example,
                        ' company 5 gives `&usuemp=[jxucodemp2.5`, with no closing bracket.
                        If cboempresa.SelectedValue Is Nothing Then
                            mfiltros &= "&usuemp=[codemp.]"
                        Else
                            mfiltros &= "&usuemp=" & IIf(cboempresa.SelectedValue = 0, "[jxucodemp2.]", "[jxucodemp2." & cboempresa.SelectedValue.ToString)
                        End If
                        If cboagarea.SelectedValue Is Nothing Then
                            mfiltros &= "&usuar=[codar.]"
                        Else
                            mfiltros &= "&usuar=" & IIf(cboagarea.SelectedValue = 0, "[jxucodar2.]", "[jxucodar2." & cboagarea.SelectedValue.ToString)
                        End If
                        If cbosede.SelectedValue Is Nothing Then
                            mfiltros &= "&usused=[codsed.]"
                        Else
                            mfiltros &= "&usused=" & IIf(cbosede.SelectedValue = 0, "[jxucodsed2.]", "[jxucodsed2." & cbosede.SelectedValue.ToString)
                        End If

                        ' The worker code is the text before the first hyphen. For "1234-Name",
                        ' `InStr` returns 5 and `Left` keeps 4 characters, giving
                        ' `&usu=[jxucodusu.1234`. The placeholder text, an empty box or text
                        ' without a hyphen falls back to `jxucodusu.1`. Text that starts with a
                        ' hyphen keeps nothing after the dot.
                        If cbotrabajador.Text <> "Seleccione" AndAlso cbotrabajador.Text <> "" AndAlso cbotrabajador.Text.Contains("-") Then
                            mfiltros &= "&usu=[jxucodusu." & Microsoft.VisualBasic.Strings.Left(cbotrabajador.Text, (InStr(1, cbotrabajador.Text, "-") - 1))
                        Else
                            mfiltros &= "&usu=[jxucodusu.1]"
                        End If
                        tquery2 = ""
                        tquery = ""
                        Dim tquery3 As String = ""
                        ' `huboerror` is set by the catch in the month row loop and by the catch
                        ' in the year add loop. The year delete loop's catch leaves it unchanged.
                        Dim huboerror As Boolean = False
                        If cbomeshorario.SelectedIndex <> 13 Then
                            ' The month-wide delete goes out before any add, so the month is
                            ' rebuilt from the grid contents. Its month value is the unpadded
                            ' index (3), while the adds below use the two-digit form (03).
                            ejecutarcomandows("jornadaxusuario.deljorxus&val1=" & cbomeshorario.SelectedIndex.ToString & "&val2=" & txtaniohorartio.Value.ToString & mfiltros, "view")
                            Dim cantdiameses As Int16 = 0
                            ' The last day of the chosen month is found by taking the first of
                            ' that month, adding one month and stepping back one day. Index 2
                            ' gives 28, or 29 in a leap year, and index 4 gives 30. The string is
                            ' parsed by `Convert.ToDateTime` under the current culture.
                            cantdiameses = Convert.ToDateTime(txtaniohorartio.Value.ToString("0000") & "/" & cbomeshorario.SelectedIndex & "/01").AddMonths(1).AddDays(-1).Day
                            ' Cell 0 holds the row's user code, and cells 3 to 33 hold days 1 to
                            ' 31, so a day's cell index is the day plus 2; day 15 is cell 17.
                            For i = 0 To DataGridView1.RowCount - 1
                                ' If anything in this row throws, the row's remaining days are
                                ' abandoned, the loop moves to the next row, and a warning is shown at the end.
                                Try
                                    ' A day is sent only when its cell is not Nothing, so an
                                    ' empty-string value still passes and is sent. `val3` is built
                                    ' as dd/MM/yyyy with literal slashes; day 1 of month 3 gives
                                    ' 01/03/ followed by the four-digit year.
                                    If Not DataGridView1.Rows(i).Cells(3).Value Is Nothing Then
                                        ejecutarcomandows("jornadaxusuario.addjorxus&val1=" & DataGridView1.Rows(i).Cells(3).Value & "&val2=" & DataGridView1.Rows(i).Cells(0).Value & "&val3=" & "01/" & cbomeshorario.SelectedIndex.ToString("00") & "/" & txtaniohorartio.Value.ToString("0000"), "view")
                                    End If
                                    If Not DataGridView1.Rows(i).Cells(4).Value Is Nothing Then
                                        ejecutarcomandows("jornadaxusuario.addjorxus&val1=" & DataGridView1.Rows(i).Cells(4).Value & "&val2=" & DataGridView1.Rows(i).Cells(0).Value & "&val3=" & "02/" & cbomeshorario.SelectedIndex.ToString("00") & "/" & txtaniohorartio.Value.ToString("0000"), "view")
                                    End If
                                    If Not DataGridView1.Rows(i).Cells(5).Value Is Nothing Then
                                        ejecutarcomandows("jornadaxusuario.addjorxus&val1=" & DataGridView1.Rows(i).Cells(5).Value & "&val2=" & DataGridView1.Rows(i).Cells(0).Value & "&val3=" & "03/" & cbomeshorario.SelectedIndex.ToString("00") & "/" & txtaniohorartio.Value.ToString("0000"), "view")
                                    End If
                                    If Not DataGridView1.Rows(i).Cells(6).Value Is Nothing Then
                                        ejecutarcomandows("jornadaxusuario.addjorxus&val1=" & DataGridView1.Rows(i).Cells(6).Value & "&val2=" & DataGridView1.Rows(i).Cells(0).Value & "&val3=" & "04/" & cbomeshorario.SelectedIndex.ToString("00") & "/" & txtaniohorartio.Value.ToString("0000"), "view")
                                    End If
                                    If Not DataGridView1.Rows(i).Cells(7).Value Is Nothing Then
                                        ejecutarcomandows("jornadaxusuario.addjorxus&val1=" & DataGridView1.Rows(i).Cells(7).Value & "&val2=" & DataGridView1.Rows(i).Cells(0).Value & "&val3=" & "05/" & cbomeshorario.SelectedIndex.ToString("00") & "/" & txtaniohorartio.Value.ToString("0000"), "view")
                                    End If
                                    If Not DataGridView1.Rows(i).Cells(8).Value Is Nothing Then
                                        ejecutarcomandows("jornadaxusuario.addjorxus&val1=" & DataGridView1.Rows(i).Cells(8).Value & "&val2=" & DataGridView1.Rows(i).Cells(0).Value & "&val3=" & "06/" & cbomeshorario.SelectedIndex.ToString("00") & "/" & txtaniohorartio.Value.ToString("0000"), "view")
                                    End If
                                    If Not DataGridView1.Rows(i).Cells(9).Value Is Nothing Then
                                        ejecutarcomandows("jornadaxusuario.addjorxus&val1=" & DataGridView1.Rows(i).Cells(9).Value & "&val2=" & DataGridView1.Rows(i).Cells(0).Value & "&val3=" & "07/" & cbomeshorario.SelectedIndex.ToString("00") & "/" & txtaniohorartio.Value.ToString("0000"), "view")
                                    End If
                                    If Not DataGridView1.Rows(i).Cells(10).Value Is Nothing Then
                                        ejecutarcomandows("jornadaxusuario.addjorxus&val1=" & DataGridView1.Rows(i).Cells(10).Value & "&val2=" & DataGridView1.Rows(i).Cells(0).Value & "&val3=" & "08/" & cbomeshorario.SelectedIndex.ToString("00") & "/" & txtaniohorartio.Value.ToString("0000"), "view")
                                    End If
                                    If Not DataGridView1.Rows(i).Cells(11).Value Is Nothing Then
                                        ejecutarcomandows("jornadaxusuario.addjorxus&val1=" & DataGridView1.Rows(i).Cells(11).Value & "&val2=" & DataGridView1.Rows(i).Cells(0).Value & "&val3=" & "09/" & cbomeshorario.SelectedIndex.ToString("00") & "/" & txtaniohorartio.Value.ToString("0000"), "view")
                                    End If
                                    If Not DataGridView1.Rows(i).Cells(12).Value Is Nothing Then
                                        ejecutarcomandows("jornadaxusuario.addjorxus&val1=" & DataGridView1.Rows(i).Cells(12).Value & "&val2=" & DataGridView1.Rows(i).Cells(0).Value & "&val3=" & "10/" & cbomeshorario.SelectedIndex.ToString("00") & "/" & txtaniohorartio.Value.ToString("0000"), "view")
                                    End If
                                    If Not DataGridView1.Rows(i).Cells(13).Value Is Nothing Then
                                        ejecutarcomandows("jornadaxusuario.addjorxus&val1=" & DataGridView1.Rows(i).Cells(13).Value & "&val2=" & DataGridView1.Rows(i).Cells(0).Value & "&val3=" & "11/" & cbomeshorario.SelectedIndex.ToString("00") & "/" & txtaniohorartio.Value.ToString("0000"), "view")
                                    End If
                                    If Not DataGridView1.Rows(i).Cells(14).Value Is Nothing Then
                                        ejecutarcomandows("jornadaxusuario.addjorxus&val1=" & DataGridView1.Rows(i).Cells(14).Value & "&val2=" & DataGridView1.Rows(i).Cells(0).Value & "&val3=" & "12/" & cbomeshorario.SelectedIndex.ToString("00") & "/" & txtaniohorartio.Value.ToString("0000"), "view")
                                    End If
                                    If Not DataGridView1.Rows(i).Cells(15).Value Is Nothing Then
                                        ejecutarcomandows("jornadaxusuario.addjorxus&val1=" & DataGridView1.Rows(i).Cells(15).Value & "&val2=" & DataGridView1.Rows(i).Cells(0).Value & "&val3=" & "13/" & cbomeshorario.SelectedIndex.ToString("00") & "/" & txtaniohorartio.Value.ToString("0000"), "view")
                                    End If
                                    If Not DataGridView1.Rows(i).Cells(16).Value Is Nothing Then
                                        ejecutarcomandows("jornadaxusuario.addjorxus&val1=" & DataGridView1.Rows(i).Cells(16).Value & "&val2=" & DataGridView1.Rows(i).Cells(0).Value & "&val3=" & "14/" & cbomeshorario.SelectedIndex.ToString("00") & "/" & txtaniohorartio.Value.ToString("0000"), "view")
                                    End If
                                    If Not DataGridView1.Rows(i).Cells(17).Value Is Nothing Then
                                        ejecutarcomandows("jornadaxusuario.addjorxus&val1=" & DataGridView1.Rows(i).Cells(17).Value & "&val2=" & DataGridView1.Rows(i).Cells(0).Value & "&val3=" & "15/" & cbomeshorario.SelectedIndex.ToString("00") & "/" & txtaniohorartio.Value.ToString("0000"), "view")
                                    End If
                                    If Not DataGridView1.Rows(i).Cells(18).Value Is Nothing Then
                                        ejecutarcomandows("jornadaxusuario.addjorxus&val1=" & DataGridView1.Rows(i).Cells(18).Value & "&val2=" & DataGridView1.Rows(i).Cells(0).Value & "&val3=" & "16/" & cbomeshorario.SelectedIndex.ToString("00") & "/" & txtaniohorartio.Value.ToString("0000"), "view")
                                    End If
                                    If Not DataGridView1.Rows(i).Cells(19).Value Is Nothing Then
                                        ejecutarcomandows("jornadaxusuario.addjorxus&val1=" & DataGridView1.Rows(i).Cells(19).Value & "&val2=" & DataGridView1.Rows(i).Cells(0).Value & "&val3=" & "17/" & cbomeshorario.SelectedIndex.ToString("00") & "/" & txtaniohorartio.Value.ToString("0000"), "view")
                                    End If
                                    If Not DataGridView1.Rows(i).Cells(20).Value Is Nothing Then
                                        ejecutarcomandows("jornadaxusuario.addjorxus&val1=" & DataGridView1.Rows(i).Cells(20).Value & "&val2=" & DataGridView1.Rows(i).Cells(0).Value & "&val3=" & "18/" & cbomeshorario.SelectedIndex.ToString("00") & "/" & txtaniohorartio.Value.ToString("0000"), "view")
                                    End If
                                    If Not DataGridView1.Rows(i).Cells(21).Value Is Nothing Then
                                        ejecutarcomandows("jornadaxusuario.addjorxus&val1=" & DataGridView1.Rows(i).Cells(21).Value & "&val2=" & DataGridView1.Rows(i).Cells(0).Value & "&val3=" & "19/" & cbomeshorario.SelectedIndex.ToString("00") & "/" & txtaniohorartio.Value.ToString("0000"), "view")
                                    End If
                                    If Not DataGridView1.Rows(i).Cells(22).Value Is Nothing Then
                                        ejecutarcomandows("jornadaxusuario.addjorxus&val1=" & DataGridView1.Rows(i).Cells(22).Value & "&val2=" & DataGridView1.Rows(i).Cells(0).Value & "&val3=" & "20/" & cbomeshorario.SelectedIndex.ToString("00") & "/" & txtaniohorartio.Value.ToString("0000"), "view")
                                    End If
                                    If Not DataGridView1.Rows(i).Cells(23).Value Is Nothing Then
                                        ejecutarcomandows("jornadaxusuario.addjorxus&val1=" & DataGridView1.Rows(i).Cells(23).Value & "&val2=" & DataGridView1.Rows(i).Cells(0).Value & "&val3=" & "21/" & cbomeshorario.SelectedIndex.ToString("00") & "/" & txtaniohorartio.Value.ToString("0000"), "view")
                                    End If
                                    If Not DataGridView1.Rows(i).Cells(24).Value Is Nothing Then
                                        ejecutarcomandows("jornadaxusuario.addjorxus&val1=" & DataGridView1.Rows(i).Cells(24).Value & "&val2=" & DataGridView1.Rows(i).Cells(0).Value & "&val3=" & "22/" & cbomeshorario.SelectedIndex.ToString("00") & "/" & txtaniohorartio.Value.ToString("0000"), "view")
                                    End If
                                    If Not DataGridView1.Rows(i).Cells(25).Value Is Nothing Then
                                        ejecutarcomandows("jornadaxusuario.addjorxus&val1=" & DataGridView1.Rows(i).Cells(25).Value & "&val2=" & DataGridView1.Rows(i).Cells(0).Value & "&val3=" & "23/" & cbomeshorario.SelectedIndex.ToString("00") & "/" & txtaniohorartio.Value.ToString("0000"), "view")
                                    End If
                                    If Not DataGridView1.Rows(i).Cells(26).Value Is Nothing Then
                                        ejecutarcomandows("jornadaxusuario.addjorxus&val1=" & DataGridView1.Rows(i).Cells(26).Value & "&val2=" & DataGridView1.Rows(i).Cells(0).Value & "&val3=" & "24/" & cbomeshorario.SelectedIndex.ToString("00") & "/" & txtaniohorartio.Value.ToString("0000"), "view")
                                    End If
                                    If Not DataGridView1.Rows(i).Cells(27).Value Is Nothing Then
                                        ejecutarcomandows("jornadaxusuario.addjorxus&val1=" & DataGridView1.Rows(i).Cells(27).Value & "&val2=" & DataGridView1.Rows(i).Cells(0).Value & "&val3=" & "25/" & cbomeshorario.SelectedIndex.ToString("00") & "/" & txtaniohorartio.Value.ToString("0000"), "view")
                                    End If
                                    If Not DataGridView1.Rows(i).Cells(28).Value Is Nothing Then
                                        ejecutarcomandows("jornadaxusuario.addjorxus&val1=" & DataGridView1.Rows(i).Cells(28).Value & "&val2=" & DataGridView1.Rows(i).Cells(0).Value & "&val3=" & "26/" & cbomeshorario.SelectedIndex.ToString("00") & "/" & txtaniohorartio.Value.ToString("0000"), "view")
                                    End If
                                    If Not DataGridView1.Rows(i).Cells(29).Value Is Nothing Then
                                        ejecutarcomandows("jornadaxusuario.addjorxus&val1=" & DataGridView1.Rows(i).Cells(29).Value & "&val2=" & DataGridView1.Rows(i).Cells(0).Value & "&val3=" & "27/" & cbomeshorario.SelectedIndex.ToString("00") & "/" & txtaniohorartio.Value.ToString("0000"), "view")
                                    End If
                                    If Not DataGridView1.Rows(i).Cells(30).Value Is Nothing Then
                                        ejecutarcomandows("jornadaxusuario.addjorxus&val1=" & DataGridView1.Rows(i).Cells(30).Value & "&val2=" & DataGridView1.Rows(i).Cells(0).Value & "&val3=" & "28/" & cbomeshorario.SelectedIndex.ToString("00") & "/" & txtaniohorartio.Value.ToString("0000"), "view")

                                    End If
                                    ' Days 29 to 31 are sent only when the month reaches them, so
                                    ' cells 31 to 33 are ignored in shorter months. In a 30-day
                                    ' month, cell 33 is skipped even if it is filled, and in a
                                    ' 28-day February, cells 31 to 33 are all skipped.
                                    If cantdiameses > 28 Then
                                        If Not DataGridView1.Rows(i).Cells(31).Value Is Nothing Then
                                            ejecutarcomandows("jornadaxusuario.addjorxus&val1=" & DataGridView1.Rows(i).Cells(31).Value & "&val2=" & DataGridView1.Rows(i).Cells(0).Value & "&val3=" & "29/" & cbomeshorario.SelectedIndex.ToString("00") & "/" & txtaniohorartio.Value.ToString("0000"), "view")
                                        End If
                                    End If
                                    If cantdiameses > 29 Then
                                        If Not DataGridView1.Rows(i).Cells(32).Value Is Nothing Then
                                            ejecutarcomandows("jornadaxusuario.addjorxus&val1=" & DataGridView1.Rows(i).Cells(32).Value & "&val2=" & DataGridView1.Rows(i).Cells(0).Value & "&val3=" & "30/" & cbomeshorario.SelectedIndex.ToString("00") & "/" & txtaniohorartio.Value.ToString("0000"), "view")
                                        End If
                                    End If
                                    If cantdiameses > 30 Then
                                        If Not DataGridView1.Rows(i).Cells(33).Value Is Nothing Then
                                            ejecutarcomandows("jornadaxusuario.addjorxus&val1=" & DataGridView1.Rows(i).Cells(33).Value & "&val2=" & DataGridView1.Rows(i).Cells(0).Value & "&val3=" & "31/" & cbomeshorario.SelectedIndex.ToString("00") & "/" & txtaniohorartio.Value.ToString("0000"), "view")
                                        End If
                                    End If
                                Catch ex As Exception
                                    huboerror = True
                                End Try
                            Next
                            ' This runs once, after every row of the month branch, with the month
                            ' as two digits and the year taken from the control's `Text` rather
                            ' than its `Value`.
                            processdata(cbomeshorario.SelectedIndex.ToString("00"), txtaniohorartio.Text)

                        Else
                            ' In the whole-year branch, the first pass sends `deljorxus2` with the
                            ' year and each row's user code, but only for rows whose cell 3 is
                            ' set. A failing row is skipped silently without marking `huboerror`,
                            ' and no `mfiltros` filters are sent.
                            For u = 0 To DataGridView1.RowCount - 1
                                Try
                                    If Not DataGridView1.Rows(u).Cells(3).Value Is Nothing Then
                                        ejecutarcomandows("jornadaxusuario.deljorxus2&val1=" & txtaniohorartio.Value & "&val2=" & DataGridView1.Rows(u).Cells(0).Value, "view")
                                    End If
                                Catch ex As Exception
                                End Try
                            Next
                            ' The second pass tests cell 2 where the first pass tested cell 3, so
                            ' a row can be written here without having been sent to `deljorxus2`
                            ' above.
                            For u = 0 To DataGridView1.RowCount - 1
                                Try
                                    ' The row is written when cell 2 has a value. The shift code
                                    ' is the part of cell 3 before its first hyphen, or the whole
                                    ' cell (the picker's codjornada) when it has none.
                                    If Not DataGridView1.Rows(u).Cells(2).Value Is Nothing Then
                                        ' The first and last days of the year become OLE
                                        ' Automation day numbers, so a plain `For` loop with step
                                        ' 1 advances one day at a time and includes both ends.
                                        ' That is 365 calls per row, or 366 in a leap year.
                                        Dim mesfecha As Double = DateSerial(Convert.ToInt32(txtaniohorartio.Value), 1, 1).ToOADate
                                        Dim mesfechafinal As Double = DateSerial(Convert.ToInt32(txtaniohorartio.Value), 12, 31).ToOADate
                                        For fech = mesfecha To mesfechafinal
                                            ' Here `val3` puts the year first. In a custom format
                                            ' string the slash is the current culture's date
                                            ' separator, unlike the literal slashes of the month
                                            ' branch. If a call throws, that row's remaining days
                                            ' are abandoned and the loop moves on to the next row.
                                            ejecutarcomandows("jornadaxusuario.addjorxus&val1=" & Split(DataGridView1.Rows(u).Cells(3).Value, "-")(0).Trim & "&val2=" & DataGridView1.Rows(u).Cells(0).Value & "&val3=" & Date.FromOADate(fech).ToString("yyyy/MM/dd"), "view")
                                        Next
                                    End If
                                Catch ex As Exception
                                    huboerror = True
                                End Try
                            Next

                        End If
                        ' A warning replaces this message when rows were skipped by the catches above.
                        If huboerror Then
                            ' This is decided only after every row has been attempted. Both
                            ' messages are modal, and the handler call below runs after the user
                            ' closes either one.
                            MsgBox("No se pudieron guardar todos los registros", MsgBoxStyle.Exclamation, Title)
                        Else
                            MsgBox("Datos actualizados", MsgBoxStyle.Information, Title)
                        End If
                        ' This calls the horario button's handler with this click's own sender and
                        ' arguments, on both the success and the warning path.
                        btnHorario_Click(sender, e)
                    End If
                End If
            End If
        Else
            MsgBox("No tiene privilegios para modificar", MsgBoxStyle.Exclamation, Title)
        End If
    End Sub

End Class
