' Saves edited worker records from the grid through web-service commands. btnguardarus_Click
' validates each row and writes problems to an Observaciones column. It passes pending area, site,
' company and device lists from hidden upd_ columns to act_atri_usu, and runs any queued contract
' command. It then saves the main record through guardarusu. The cached user table dtusugral
' drives the duplicate checks and is reloaded after each successful save, so later rows are
' checked against fresh data. The upd_ columns are cleared per row and dropped once the loop ends.
Imports zkemkeeper
Imports System.Data.OleDb
Imports System.Security.Cryptography
Partial Public Class RTEvents
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only users whose nivel is "1", "2" or "3" may save. After the grid and column checks, every
    ''' row is validated. In single-row mode only the current row goes on to be saved. When
    ''' chkallgrid is checked, every row is saved and the worker id is not sent.
    ''' </summary>
    Private Sub btnguardarus_Click(sender As Object, e As EventArgs) Handles btnguardarus.Click
        Dim val1, val2, valdni, estav2, estav3, estav4, estav5, estav6, estav7, estav8, estav9, estav10, estav11 As String
        Dim verif3, verif4, verif5, verif6, verif7, verif8 As String
        Dim estav1, isupd As Boolean
        Dim guardado As Boolean
        Dim datrarg As DataTable
        Dim fecha1, fecha2 As Date
        Dim dr() As DataRow

        Dim rowsel As Integer = 0

        If nivel <> "1" And nivel <> "2" And nivel <> "3" Then
            MsgBox("No tiene privilegios para modificar", MsgBoxStyle.Exclamation, Title)
            Exit Sub
        End If

        ' The columns codusuario, Nombre, DNI and the rest are read by name further on, so a grid
        ' loaded from another table is rejected here before any row is touched.
        If Not validardatagrid(DataGridView1, chkallgrid.Checked) Then
            Exit Sub
        End If

        If Not DataGridView1.Columns.Contains("codusuario") Then
            MsgBox("El registro seleccionado no pertenece a la tabla usuario", MsgBoxStyle.Exclamation, "Error")
            Exit Sub
        End If

        ' The column is created on demand so the first save on a freshly loaded grid has somewhere
        ' to write its messages.
        If Not DataGridView1.Columns.Contains("Observaciones") Then
            DataGridView1.Columns.Add("Observaciones", "Observaciones")
        End If


        ' Observaciones is cleared for every row, including rows skipped in single-row mode, so
        ' old messages never survive a new save.
        For rowsel = 0 To DataGridView1.RowCount - 1
            DataGridView1.Rows(rowsel).Cells("Observaciones").Value = ""

            ' estav1 is the row's pass flag. Every failed check sets it to False, and the row is
            ' saved only if it is still True at the end. estav10 and estav11 default to "0" so
            ' guardarusu always receives a value for the family-allowance and active fields.
            estav1 = True
            isupd = False
            val2 = ""
            estav2 = ""
            estav3 = ""
            estav4 = ""
            estav5 = ""
            estav6 = ""
            estav7 = ""
            estav8 = ""
            estav9 = ""
            estav10 = "0"
            estav11 = "0"
            val1 = Convert.ToString(DataGridView1.Rows(rowsel).Cells("codusuario").Value)
            estav3 = Convert.ToString(DataGridView1.Rows(rowsel).Cells("Nombre").Value)
            valdni = Convert.ToString(DataGridView1.Rows(rowsel).Cells("DNI").Value)

            'Nombres
            verif8 = limitartextogridview("[0-9a-zA-ZñÑ, ]", Convert.ToString(estav3), 2, 100, 1)
            'DNI
            verif7 = limitartextogridview("[0-9a-zA-Z ]", Convert.ToString(valdni), 2, 14, 1)
            'Contraseña
            verif6 = limitartextogridview("[0-9]", Convert.ToString(DataGridView1.Rows(rowsel).Cells("Contraseña").Value), 1, 20, 0)
            'Telefono
            verif5 = limitartextogridview("[0-9]", Convert.ToString(DataGridView1.Rows(rowsel).Cells("Telefono").Value), 2, 40, 0)
            'Correo
            verif4 = limitartextogridview("[0-9a-zA-Z.@]", Convert.ToString(DataGridView1.Rows(rowsel).Cells("Correo").Value), 2, 70, 0)
            'Sueldo
            verif3 = limitartextogridview("[0-9.]", Convert.ToString(DataGridView1.Rows(rowsel).Cells("Sueldo").Value), 2, 70, 0)

            ' Each non-empty result from limitartextogridview is a rejection message. Messages
            ' build up in Observaciones, so one row can report several bad columns at once.
            If verif8 <> "" Then
                DataGridView1.Rows(rowsel).Cells("Observaciones").Value &= verif8 & "| En la columna Nombre,"
                estav1 = False
            End If
            If verif7 <> "" Then
                DataGridView1.Rows(rowsel).Cells("Observaciones").Value &= verif7 & "| En la columna DNI,"
                estav1 = False
            End If
            If verif6 <> "" Then
                DataGridView1.Rows(rowsel).Cells("Observaciones").Value &= verif6 & "| En la columna Contrasñea,"
                estav1 = False
            End If
            If verif5 <> "" Then
                DataGridView1.Rows(rowsel).Cells("Observaciones").Value &= verif5 & "| En la columna Telefono,"
                estav1 = False
            End If
            If verif4 <> "" Then
                DataGridView1.Rows(rowsel).Cells("Observaciones").Value &= verif4 & "| En la columna Correo,"
                estav1 = False
            End If
            If verif3 <> "" Then
                DataGridView1.Rows(rowsel).Cells("Observaciones").Value &= verif3 & "| En la columna Sueldo,"
                estav1 = False
            End If

            val2 = Convert.ToString(DataGridView1.Rows(rowsel).Cells("Id Trabajador").Value)
            estav4 = Convert.ToString(DataGridView1.Rows(rowsel).Cells("Contraseña").Value)
            estav5 = Convert.ToString(DataGridView1.Rows(rowsel).Cells("Telefono").Value)
            estav7 = Convert.ToString(DataGridView1.Rows(rowsel).Cells("Correo").Value)

            ' In single-row mode every other row stops here. Those rows have already been
            ' validated above, but nothing is saved or queued for them.
            If Not chkallgrid.Checked Then
                If rowsel <> DataGridView1.CurrentRow.Index Then
                    Continue For
                End If

                ' The cached row for this user holds the stored worker id in ItemArray(1). That
                ' value is compared with the edited Id Trabajador to detect a change.
                dr = dtusugral.Select("codusuario = '" & DataGridView1.Rows(rowsel).Cells("codusuario").Value & "'")

                If dr.Length > 0 Then
                    If dr(0).ItemArray(1) <> DataGridView1.Rows(rowsel).Cells("Id Trabajador").Value Then
                        ' Answering No leaves the whole handler, so no row is saved in this click.
                        If MsgBox("Advertencia si cambia el Id Trabajador, los registros de asistencia se van a desasociar, Desea continuar ", vbYesNo, Title) = vbNo Then
                            Exit Sub
                        End If
                        ' The grid's own table includes this row, so one match is normal. More
                        ' than one match means another worker already uses the id.
                        If DataGridView1.DataSource.Select("[Id Trabajador] like '" & Replace(val2, "'", "''") & "'").Length > 1 Then
                            DataGridView1.Rows(rowsel).Cells("Observaciones").Value &= "| El campo Id Trabajador ingresado ya esta asignado a otro trabajador"
                            estav1 = False
                        End If
                    End If
                End If
            End If

            ' Both this check and the name check exclude the row's own codusuario, so re-saving an
            ' unchanged record does not report itself as a duplicate. Single quotes are doubled so
            ' the filter expression stays valid.
            If (dtusugral.Select("dni='" & Replace(valdni, "'", "''") & "' AND codusuario<>'" & Replace(val1, "'", "''") & "'")).Length > 0 Then
                DataGridView1.Rows(rowsel).Cells("Observaciones").Value &= "| El DNI de usuario ya existe, "
                estav1 = False
            End If


            If (dtusugral.Select("nombres='" & Replace(estav3, "'", "''") & "' AND codusuario<>'" & Replace(val1, "'", "''") & "'")).Length > 0 Then
                DataGridView1.Rows(rowsel).Cells("Observaciones").Value &= "| El nombres de usuario ya existe, "
                estav1 = False
            End If

            ' Combo values look like "code - description". Only the text before the first " - " is
            ' kept, so "M - Masculino" becomes "M". Values without the separator leave estav9
            ' empty, which guardarusu sends as a null argument.
            If Convert.ToString(DataGridView1.Rows(rowsel).Cells("Sexo").Value) <> "" And Convert.ToString(DataGridView1.Rows(rowsel).Cells("Sexo").Value).Contains(" - ") Then
                estav9 = Convert.ToString(DataGridView1.Rows(rowsel).Cells("Sexo").Value)
                estav9 = Microsoft.VisualBasic.Left(estav9, InStr(1, estav9, " - ") - 1)
            End If


            If DataGridView1.Rows(rowsel).Cells("Asig.Fam.").Value = True Then
                estav10 = "1"
            Else
                estav10 = "0"
            End If


            ' Contract-derived records are rebuilt here only when no contract command is queued
            ' for the row. A queued command takes its own path further down.
            If Not DataGridView1.Columns.Contains("upd_contr") OrElse DataGridView1.Rows(rowsel).Cells("upd_contr").Value Is Nothing Then
                ' Only the first returned row is used. Its finicio and fcese set the span for the
                ' yearly AFP inserts and the monthly concept inserts below.
                datrarg = creardatatablews("trabajadorxcontrato.rangolabxcodusu&val1=" & val1)
                If datrarg.Rows.Count > 0 Then
                    ejecutarcomandows("trabajadorxconceptoslab.addconceptolab3&val1=" & val1, "view")

                    'AFP DETALLE
                    fecha1 = datrarg.Rows(0)("finicio")
                    ' An open-ended contract (no fcese) runs to today.
                    fecha2 = IIf(datrarg.Rows(0)("fcese").ToString = "", Date.Today, datrarg.Rows(0)("fcese"))

                    ' One AFP detail per calendar year, e.g. finicio 15/03/2020 and fcese
                    ' 31/12/2021 insert 2020 and 2021. If fcese is in an earlier year than
                    ' finicio, nothing is inserted.
                    Do Until fecha1.Year > fecha2.Year
                        'AREGAR LAS AFP DETALLE 
                        'val1 = year
                        'val3 = isotp
                        ejecutarcomandows("afpdetalle.insafpdet2&val1=" & fecha1.ToString("yyyy") & "&val3=0", "view")
                        fecha1 = fecha1.AddYears(1)
                    Loop

                    'TRABAJADOR x CONCEPTO LAB
                    'val1 = codusuario
                    'val2 = fecha match mes

                    fecha1 = datrarg.Rows(0)("finicio")
                    ' The month loop starts on the first of the start month, so a partial first
                    ' month still counts. For example, finicio 15/03/2020 and fcese 10/05/2020
                    ' give 01/03, 01/04 and 01/05.
                    fecha1 = New Date(fecha1.Year, fecha1.Month, 1)

                    fecha2 = IIf(datrarg.Rows(0)("fcese").ToString = "", Date.Today, datrarg.Rows(0)("fcese"))

                    ' Monthly family-allowance concepts are added only when the Asig.Fam. box is
                    ' ticked. Unticking it adds nothing here.
                    If DataGridView1.Rows(rowsel).Cells("Asig.Fam.").Value = True Then
                        Do Until fecha1 > fecha2
                            ejecutarcomandows("trabajadorxconceptoslab.addtrabxconlab&val1=" & val1 & "&val2=" & fecha1.ToString("dd/MM/yyyy") & "&codreglab=[codasigfam.", "view")
                            fecha1 = fecha1.AddMonths(1)
                        Loop

                    End If
                End If
            End If


            If Convert.ToString(DataGridView1.Rows(rowsel).Cells("Estado Civ.").Value) <> "" And Convert.ToString(DataGridView1.Rows(rowsel).Cells("Estado Civ.").Value).Contains(" - ") Then
                estav8 = Convert.ToString(DataGridView1.Rows(rowsel).Cells("Estado Civ.").Value)
                estav8 = Microsoft.VisualBasic.Left(estav8, InStr(1, estav8, " - ") - 1)

            End If

            If Convert.ToString(DataGridView1.Rows(rowsel).Cells("Cargo").Value) <> "" And Convert.ToString(DataGridView1.Rows(rowsel).Cells("Cargo").Value).Contains(" - ") Then
                estav6 = Convert.ToString(DataGridView1.Rows(rowsel).Cells("Cargo").Value)
                estav6 = Microsoft.VisualBasic.Left(estav6, InStr(1, estav6, " - ") - 1)

            End If

            ' Activo is passed on as its raw text. An empty cell keeps the default "0".
            If Convert.ToString(DataGridView1.Rows(rowsel).Cells("Activo").Value) <> "" Then
                estav11 = DataGridView1.Rows(rowsel).Cells("Activo").Value.ToString
            End If

            ' The birth date is sent as dd/MM/yyyy. If the cell cannot be parsed as a date, estav2
            ' stays empty and becomes a null argument.
            If IsDate(DataGridView1.Rows(rowsel).Cells("Fecha Nac.").Value) Then
                fecha1 = Convert.ToDateTime(DataGridView1.Rows(rowsel).Cells("Fecha Nac.").Value)
                estav2 = fecha1.ToString("dd/MM/yyyy")
            End If

            ' Each upd_ cell holds a pending assignment list for act_atri_usu. The cell is blanked
            ' after it is applied so a second save does not apply it again.
            If DataGridView1.Columns.Contains("upd_area") AndAlso
             DataGridView1.Rows(rowsel).Cells("upd_area").Value IsNot Nothing AndAlso
             DataGridView1.Rows(rowsel).Cells("upd_area").Value.ToString <> "" Then
                act_atri_usu(DataGridView1.Rows(rowsel).Cells("upd_area").Value.ToString, val1, "tbltxa", "clmtxa")
                DataGridView1.Rows(rowsel).Cells("upd_area").Value = ""
            End If

            If DataGridView1.Columns.Contains("upd_sede") AndAlso
             DataGridView1.Rows(rowsel).Cells("upd_sede").Value IsNot Nothing AndAlso
             DataGridView1.Rows(rowsel).Cells("upd_sede").Value.ToString <> "" Then
                act_atri_usu(DataGridView1.Rows(rowsel).Cells("upd_sede").Value.ToString, val1, "tbltxs", "clmtxs")
                DataGridView1.Rows(rowsel).Cells("upd_sede").Value = ""
            End If

            If DataGridView1.Columns.Contains("upd_empr") AndAlso
             DataGridView1.Rows(rowsel).Cells("upd_empr").Value IsNot Nothing AndAlso
             DataGridView1.Rows(rowsel).Cells("upd_empr").Value.ToString <> "" Then
                ' Company assignments use the column name "comtxe", while the area, site and
                ' device assignments use names beginning with "clm".
                act_atri_usu(DataGridView1.Rows(rowsel).Cells("upd_empr").Value.ToString, val1, "tbltxe", "comtxe")
                DataGridView1.Rows(rowsel).Cells("upd_empr").Value = ""
            End If
            If DataGridView1.Columns.Contains("upd_marcad") AndAlso
             DataGridView1.Rows(rowsel).Cells("upd_marcad").Value IsNot Nothing AndAlso
             DataGridView1.Rows(rowsel).Cells("upd_marcad").Value.ToString <> "" Then
                act_atri_usu(DataGridView1.Rows(rowsel).Cells("upd_marcad").Value.ToString, val1, "tbltxm", "clmtxm")
                DataGridView1.Rows(rowsel).Cells("upd_marcad").Value = ""
            End If


            If DataGridView1.Columns.Contains("upd_contr") AndAlso
             DataGridView1.Rows(rowsel).Cells("upd_contr").Value IsNot Nothing AndAlso
             DataGridView1.Rows(rowsel).Cells("upd_contr").Value.ToString <> "" Then

                ' The upd_contr cell holds a complete command string. That string is run as is,
                ' and its success is kept in isupd.
                isupd = ejecutarcomandows(DataGridView1.Rows(rowsel).Cells("upd_contr").Value.ToString, "view")

                ' Earlier contracts are deactivated only after a new contract has been added, and
                ' only if that add succeeded.
                If DataGridView1.Rows(rowsel).Cells("upd_contr").Value.ToString.Contains("trabajadorxcontrato.addtxc") Then
                    If isupd Then
                        ejecutarcomandows("trabajadorxcontrato.desctivarant&val1=" & val1, "view")
                    End If
                End If

                DataGridView1.Rows(rowsel).Cells("upd_contr").Value = ""


                ' Labour concepts are recalculated after any contract command so they reflect the
                ' contract that now applies.
                ejecutarcomandows("trabajadorxconceptoslab.addconceptolab3&val1=" & val1, "view")
            End If
            ' This check runs in both modes. A row saved in bulk mode still needs a numeric Id
            ' Trabajador, even though the id is blanked before saving.
            If Len(val2) <= 0 Or Not IsNumeric(val2) Then
                DataGridView1.Rows(rowsel).Cells("Observaciones").Value &= "| El campo id Trabajador esta vacio o no es un numero"
                estav1 = False
            End If
            If estav1 Then
                ' In bulk mode val2 is emptied, so guardarusu sends a null argument for the worker
                ' id.
                If chkallgrid.Checked Then
                    val2 = ""
                End If

                guardado = guardarusu(val1, val2, estav3, valdni, estav4, estav5, estav9, estav8, estav7, estav2, estav6, estav10, estav11)

                If guardado Then
                    ' On success Observaciones is overwritten with msg. Any earlier messages are
                    ' replaced, and the row is coloured cyan. A failed save colours the row red,
                    ' as rejected rows are.
                    DataGridView1.Rows(rowsel).Cells("Observaciones").Value = msg
                    DataGridView1.Rows(rowsel).DefaultCellStyle.BackColor = Color.FromArgb(1, 227, 254)
                Else
                    DataGridView1.Rows(rowsel).Cells("Observaciones").Value = "| No se pudo actualizar el Trabajador"
                    DataGridView1.Rows(rowsel).DefaultCellStyle.BackColor = Color.FromArgb(231, 76, 60)
                End If
                If guardado Then
                    ' After the contract cell has been blanked above, its value compares equal to
                    ' "". A Nothing value does too under Visual Basic string comparison. So labour
                    ' concepts are normally recalculated once more here.
                    If Not DataGridView1.Columns.Contains("upd_contr") OrElse
                        Not DataGridView1.Columns.Contains("upd_contr") OrElse
                        DataGridView1.Rows(rowsel).Cells("upd_contr").Value = "" Then
                        ejecutarcomandows("trabajadorxconceptoslab.addconceptolab3&val1=" & val1, "view")
                    End If

                    ' This comparison must run before dtusugral is reloaded, because it needs the
                    ' cached old worker id. When the id changed, the enroll number in
                    ' jornadaxusuario is updated to the new id.
                    If (Not chkallgrid.Checked And Not val2 = "") And
                        dtusugral.Select("codusuario = '" & DataGridView1.Rows(rowsel).Cells("codusuario").Value & "'")(0).ItemArray(1) _
                    <> DataGridView1.Rows(rowsel).Cells("Id Trabajador").Value Then
                        ejecutarcomandows("jornadaxusuario.updenrollnumber&val1=" & val2 &
                                    "&val2=" & val1, "view")
                    End If
                    ' The cache is reloaded after each save so that later rows' duplicate checks
                    ' and id comparisons see this row's saved values.
                    dtusugral = creardatatablews("usuarios.listusu")
                End If
            Else
                DataGridView1.Rows(rowsel).DefaultCellStyle.BackColor = Color.FromArgb(231, 76, 60)
            End If

        Next
        ' The hidden update columns exist only for one save. They are removed here, and later
        ' edits recreate them as needed.
        If DataGridView1.Columns.Contains("upd_area") Then
            DataGridView1.Columns.Remove("upd_area")
        End If
        If DataGridView1.Columns.Contains("upd_sede") Then
            DataGridView1.Columns.Remove("upd_sede")
        End If
        If DataGridView1.Columns.Contains("upd_empr") Then
            DataGridView1.Columns.Remove("upd_empr")
        End If
        If DataGridView1.Columns.Contains("upd_marcad") Then
            DataGridView1.Columns.Remove("upd_marcad")
        End If
        If DataGridView1.Columns.Contains("upd_contr") Then
            DataGridView1.Columns.Remove("upd_contr")
        End If

    End Sub

    ''' <summary>
    ''' arraystring has the form "adds|removes". For example, "1001,1002|3002" inserts 1001 and 1002
    ''' for the user in nomtabla.nomcampo, then deletes using the list "3002". Input without a "|"
    ''' does nothing.
    ''' </summary>
    Public Sub act_atri_usu(arraystring As String, codusuario As String, nomtabla As String, nomcampo As String)
        'CargoX.1001.3002|ÁreaX.1001.3002
        Dim datSplit() As String
        Dim datSplit2() As String
        Dim estav1 As String

        If arraystring <> "" And arraystring.Contains("|") Then
            ' Because the text contains "|", Split returns at least two parts, so datSplit(1)
            ' below always exists.
            datSplit = arraystring.Split("|")
            If datSplit(0) <> "" Then
                If datSplit(0).Contains(",") Then

                    ' Each comma-separated value becomes its own insert command. A single value
                    ' without a comma is sent in one command.
                    datSplit2 = datSplit(0).Split(",")
                    For Each estav1 In datSplit2
                        ejecutarcomandows("varios.addvarios&tblvarios=[" & nomtabla & ".&clmvarios=[" & nomcampo & "&val1=" & codusuario & "&val2=" & estav1, "view")
                    Next
                Else
                    ejecutarcomandows("varios.addvarios&tblvarios=[" & nomtabla & ".&clmvarios=[" & nomcampo & "&val1=" & codusuario & "&val2=" & datSplit(0), "view")
                End If
            End If

            ' The whole right-hand part goes out in one delete command, marked with [inarg. as a
            ' list, so a comma-separated right side is not split here.
            If datSplit(1) <> "" Then
                ejecutarcomandows("varios.delvarios&tblvarios=[" & nomtabla & ".&val1=" & codusuario & "&clmvarios=[" & nomcampo & ".&val2=[inarg." & datSplit(1), "view")

            End If

        End If

    End Sub
    ''' <summary>
    ''' Builds one "usuarios.updus" command from the thirteen values in a fixed order from val1 to
    ''' val13 and returns whether ejecutarcomandows succeeded.
    ''' </summary>
    Public Function guardarusu(idusu As String, cod As String, nomb As String, dni As String, passwd As String, celular As String, sexo As String, estcivil As String, correo As String, fnac As String, codcargo As String, asigfam As String, estado As String) As Boolean
        Dim guardado As Boolean
        Dim part1 As String
        part1 = "usuarios.updus"

        ' Empty optional fields are sent as the "[nullarg." marker rather than as an empty value.
        part1 &= "&val1=" & IIf(nomb = "", "[nullarg.", nomb)
        part1 &= "&val2=" & IIf(dni = "", "[nullarg.", dni)

        ' The password, phone, active state, allowance flag, email and user code are sent as
        ' given, even when empty.
        part1 &= "&val3=" & passwd

        part1 &= "&val4=" & celular

        part1 &= "&val5=" & IIf(sexo = "", "[nullarg.", sexo)
        part1 &= "&val6=" & IIf(estcivil = "", "[nullarg.", estcivil)
        part1 &= "&val7=" & IIf(codcargo = "", "[nullarg.", codcargo)

        part1 &= "&val8=" & estado
        part1 &= "&val9=" & asigfam
        part1 &= "&val10=" & correo

        part1 &= "&val11=" & IIf(fnac = "", "[nullarg.", fnac)
        part1 &= "&val12=" & idusu


        part1 &= "&val13=" & IIf(cod = "", "[nullarg.", cod)

        ' Unlike the other calls in this file, which pass "view", this call passes "Trabajador
        ' Actualizado" as its second argument.
        guardado = ejecutarcomandows(part1, "Trabajador Actualizado")
        Return guardado

    End Function
End Class
