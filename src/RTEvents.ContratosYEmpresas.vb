' Handles the contract and company maintenance buttons of the RTEvents form, and all of them share
' DataGridView1 and label1 as one list view. Each add, save or delete handler first checks that
' nivel is "1" or "2" and then validates its inputs. It then builds a command string of the form
' "module.action&val1=...&valN=..." and sends it through ejecutarcomandows, while queries go
' through creardatatablews, which returns a DataTable. Empty optional values are sent as the
' "[nullarg" marker. After an add or save, the matching list handler runs again so the grid shows
' the stored rows with its column setup, whereas delete removes the row locally.
Partial Public Class RTEvents
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Adds a contract after checks that run in order: privilege, empty description, a server query
    ''' for a contract with the same description, then the three required combos. The first failing
    ''' check shows its message and nothing is sent.
    ''' </summary>
    Private Sub btnagrcontrato_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnagrcontrato.Click
        If Not nivel = "1" And Not nivel = "2" Then
            MsgBox("No tiene privilegios para modificar", MsgBoxStyle.Exclamation, Title)
            Exit Sub
        End If
        If txtdescripcontrato.Text = "" Then
            MsgBox("No ha ingresado una descripcion para definir al contrato", MsgBoxStyle.Exclamation, "Agregando Contrato")
        ElseIf creardatatablews("contratos.lstcont&desccont=[desccont." & Uri.EscapeDataString(txtdescripcontrato.Text) & "&codcont=[nullarg]&codcont2=[nullarg]").Rows.Count.ToString > 0 Then
            MsgBox("Descripcion de contrato repetida", MsgBoxStyle.Exclamation, "Agregando Contrato")
        ElseIf cbotipplanilla.Text = "" Then
            MsgBox("No ha ingresado el tipo de planilla", MsgBoxStyle.Exclamation, "Agregando Contrato")
        ElseIf cboregpens.Text = "" Then
            MsgBox("No ha ingresado el regimen pensionario", MsgBoxStyle.Exclamation, "Agregando Contrato")
        ElseIf cboregsalud.Text = "" Then
            MsgBox("No ha ingresado el regimen de salud", MsgBoxStyle.Exclamation, "Agregando Contrato")
        Else
            Dim cad As String
            Dim mensajecadena As String
            ' Checks the description against the allowed character class (digits, letters, ñ,
            ' accented vowels and space). A non-empty result is shown to the user and stops the
            ' insert.
            mensajecadena = limitartextogridview("[0-9a-zA-ZñÑáéíóúÁÉÍÓÚ ]", txtdescripcontrato.Text, 2, 100, 0)
            If mensajecadena <> "" Then
                MsgBox("se ha detectado" & mensajecadena & " en la descripcion del contrato, por favor revisar", MsgBoxStyle.Exclamation, Title)
                Exit Sub
            End If
            ' val1 to val4 carry the description and the selected codes, not the displayed texts,
            ' of the planilla type, pension regime and health regime.
            cad = "&val1=" & txtdescripcontrato.Text & "&val2=" & cbotipplanilla.SelectedValue.ToString & "&val3=" & cboregpens.SelectedValue.ToString & "&val4=" & cboregsalud.SelectedValue.ToString
            ' The EPS code is required only while cboeps is enabled. A disabled combo sends the
            ' null marker instead.
            If cboeps.Enabled = True Then
                If cboeps.SelectedValue = Nothing Then
                    MsgBox("No ha selccionado un EPS valida", MsgBoxStyle.Exclamation, "Agregando Contrato")
                    Exit Sub
                Else
                    cad = cad & "&val5=" & IIf(cboeps.SelectedValue.ToString = "", "[nullarg", cboeps.SelectedValue.ToString)
                End If
            Else
                cad = cad & "&val5=[nullarg"
            End If

            ' An empty contribution box is sent as the null marker, and any other text is passed
            ' as typed.
            cad = cad & "&val6=" & IIf(txtaporteonp.Text = "", "[nullarg", txtaporteonp.Text)
            cad = cad & "&val7=" & IIf(txtaporteessalud.Text = "", "[nullarg", txtaporteessalud.Text)
            cad = cad & "&val8=" & IIf(txtaporteeps.Text = "", "[nullarg", txtaporteeps.Text)

            ejecutarcomandows("contratos.insetcontr" & cad, "Contrato agregado")
            ' Shows msg, the shared text left after the command call, rather than a fixed message.
            MsgBox(msg, MsgBoxStyle.Information, "Guardando Datos")
            txtdescripcontrato.Text = ""
            ' Clearing the DataSource empties these combos, so they must be filled again before
            ' another contract can pass the checks above.
            cbotipplanilla.DataSource = Nothing
            cboregpens.DataSource = Nothing
            cboregsalud.DataSource = Nothing
            cboeps.DataSource = Nothing
            txtaporteonp.Text = ""
            txtaporteessalud.Text = ""
            txtaporteeps.Text = ""
            ' Reloads the list so the new contract appears in the grid.
            btnlstcontrato_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Lists all contracts in DataGridView1 and sets label1 to the row count returned by
    ''' llenardatagrid.
    ''' </summary>
    Private Sub btnlstcontrato_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnlstcontrato.Click
        Dim cad As String
        cad = "contratos.lstcont2"

        Dim total As Integer
        total = llenardatagrid(DataGridView1, creardatatablews(cad))
        label1.Text = "Total de registros " & total

        ' Without columns, the name lookups and the cell styling below have nothing to act on.
        If DataGridView1.ColumnCount = 0 Then
            Exit Sub
        End If

        ' The code columns stay in the grid but hidden, so the save and delete handlers can still
        ' read them from the current row by name.
        If DataGridView1.Columns.Contains("codcontrato") Then
            DataGridView1.Columns.Item("codcontrato").Visible = False
        End If
        If DataGridView1.Columns.Contains("codtipplanilla") Then
            DataGridView1.Columns.Item("codtipplanilla").Visible = False
        End If
        If DataGridView1.Columns.Contains("codregimensegsalud") Then
            DataGridView1.Columns.Item("codregimensegsalud").Visible = False
        End If
        If DataGridView1.Columns.Contains("codeps") Then
            DataGridView1.Columns.Item("codeps").Visible = False
        End If
        If DataGridView1.Columns.Contains("codregimenpensionario") Then
            DataGridView1.Columns.Item("codregimenpensionario").Visible = False
        End If

        ' The descriptive columns are locked against editing. Each check by name skips a column
        ' that the query did not return.
        If DataGridView1.Columns.Contains("Descripcion") Then
            DataGridView1.Columns.Item("Descripcion").ReadOnly = True
        End If
        If DataGridView1.Columns.Contains("Regn.Pensionario") Then
            DataGridView1.Columns.Item("Regn.Pensionario").ReadOnly = True
        End If
        If DataGridView1.Columns.Contains("Tip.Planilla") Then
            DataGridView1.Columns.Item("Tip.Planilla").ReadOnly = True
        End If
        If DataGridView1.Columns.Contains("Regn.Salud") Then
            DataGridView1.Columns.Item("Regn.Salud").ReadOnly = True
        End If
        If DataGridView1.Columns.Contains("Eps") Then
            DataGridView1.Columns.Item("Eps").ReadOnly = True
        End If
        If DataGridView1.Columns.Contains("Aport.Reg.Pensionario") Then
            DataGridView1.Columns.Item("Aport.Reg.Pensionario").ReadOnly = True
        End If
        If DataGridView1.Columns.Contains("Aport.Salud") Then
            DataGridView1.Columns.Item("Aport.Salud").ReadOnly = True
        End If
        If DataGridView1.Columns.Contains("Aport.Eps") Then
            DataGridView1.Columns.Item("Aport.Eps").ReadOnly = True
        End If
        If DataGridView1.Rows.Count > 0 Then
            ' Cells 1 to 6 are styled by position, not by name, so the blue underlined look
            ' follows whatever columns sit at those indexes. Every row needs at least seven cells
            ' for these lookups.
            For Each fila As DataGridViewRow In DataGridView1.Rows
                fila.Cells.Item(1).Style.ForeColor = Color.Blue
                fila.Cells.Item(1).Style.Font = New Font(DataGridView1.Font, FontStyle.Underline)
                fila.Cells.Item(2).Style.ForeColor = Color.Blue
                fila.Cells.Item(2).Style.Font = New Font(DataGridView1.Font, FontStyle.Underline)
                fila.Cells.Item(3).Style.ForeColor = Color.Blue
                fila.Cells.Item(3).Style.Font = New Font(DataGridView1.Font, FontStyle.Underline)
                fila.Cells.Item(4).Style.ForeColor = Color.Blue
                fila.Cells.Item(4).Style.Font = New Font(DataGridView1.Font, FontStyle.Underline)
                fila.Cells.Item(5).Style.ForeColor = Color.Blue
                fila.Cells.Item(5).Style.Font = New Font(DataGridView1.Font, FontStyle.Underline)
                fila.Cells.Item(6).Style.ForeColor = Color.Blue
                fila.Cells.Item(6).Style.Font = New Font(DataGridView1.Font, FontStyle.Underline)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Opens the AFP commission form modally for the pension regime currently selected in
    ''' cboregpens.
    ''' </summary>
    Private Sub btncomision_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncomision.Click
        Dim comiafp As New frmcomisionafp
        comiafp.codregimenpensionario = cboregpens.SelectedValue
        comiafp.ShowDialog()
    End Sub

    ''' <summary>
    ''' Deletes the contract in the current row, after the privilege check and guards for an empty
    ''' grid, no columns, no selected cells and no current cell.
    ''' </summary>
    Private Sub btnborrarcontrato_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnborrarcontrato.Click
        If Not nivel = "1" And Not nivel = "2" Then
            MsgBox("No tiene privilegios para modificar", MsgBoxStyle.Exclamation, Title)
            Exit Sub
        End If

        If DataGridView1.Rows.Count <= 0 Then
            MsgBox("No hay registros para Borrar", MsgBoxStyle.Exclamation, "Error")
            Exit Sub
        End If
        If Me.DataGridView1.ColumnCount <= 0 Then
            MsgBox("No hay registros para Borrar", MsgBoxStyle.Exclamation, "Error")
            Exit Sub
        End If
        If Me.DataGridView1.SelectedCells.Count <= 0 Then
            MsgBox("No ha seleccionado un registro", MsgBoxStyle.Exclamation, "Error")
            Exit Sub
        End If
        If Me.DataGridView1.CurrentCell Is Nothing Then
            MsgBox("No ha seleccionado un registro", MsgBoxStyle.Exclamation, "Error")
            Exit Sub
        End If

        ' The key comes from the hidden codcontrato column of the current row.
        ejecutarcomandows("contratos.delcontato&val1=" & DataGridView1.CurrentRow.Cells.Item("codcontrato").Value.ToString, "view")
        MsgBox("Datos eliminados", MsgBoxStyle.Information, Title)
        ' The row is removed locally with QuitarFila instead of reloading the list.
        QuitarFila(Me.DataGridView1, Me.DataGridView1.CurrentRow.Index)
    End Sub

    ''' <summary>
    ''' Saves the current row: val1 is the URI-escaped description, val2 to val8 are the codes and
    ''' rates, and val9 is the codcontrato key that picks the record. The same guards as delete run
    ''' first.
    ''' </summary>
    Private Sub btnguardarcontrato_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnguardarcontrato.Click
        If Not nivel = "1" And Not nivel = "2" Then
            MsgBox("No tiene privilegios para modificar", MsgBoxStyle.Exclamation, Title)
            Exit Sub
        End If

        If DataGridView1.Rows.Count <= 0 Then
            MsgBox("No hay registros para Guardar", MsgBoxStyle.Exclamation, "Error")
            Exit Sub
        End If
        If Me.DataGridView1.ColumnCount <= 0 Then
            MsgBox("No hay registros para Guardar", MsgBoxStyle.Exclamation, "Error")
            Exit Sub
        End If
        If Me.DataGridView1.SelectedCells.Count <= 0 Then
            MsgBox("No ha seleccionado un registro", MsgBoxStyle.Exclamation, "Error")
            Exit Sub
        End If
        If Me.DataGridView1.CurrentCell Is Nothing Then
            MsgBox("No ha seleccionado un registro", MsgBoxStyle.Exclamation, "Error")
            Exit Sub
        End If
        Dim cad As String
        cad = "contratos.updcont&val1=" & Uri.EscapeDataString(DataGridView1.CurrentRow.Cells.Item("descripcion").Value.ToString)
        ' A zero or empty code or rate cell is sent as the null marker instead of 0.
        cad = cad & "&val2=" & IIf(Val(DataGridView1.CurrentRow.Cells.Item("codtipplanilla").Value) = 0, "[nullarg", DataGridView1.CurrentRow.Cells.Item("codtipplanilla").Value.ToString)
        cad = cad & "&val3=" & IIf(Val(DataGridView1.CurrentRow.Cells.Item("codregimenpensionario").Value) = 0, "[nullarg", DataGridView1.CurrentRow.Cells.Item("codregimenpensionario").Value.ToString)
        cad = cad & "&val4=" & IIf(Val(DataGridView1.CurrentRow.Cells.Item("codregimensegsalud").Value) = 0, "[nullarg", DataGridView1.CurrentRow.Cells.Item("codregimensegsalud").Value.ToString)
        cad = cad & "&val5=" & IIf(Val(DataGridView1.CurrentRow.Cells.Item("codeps").Value) = 0, "[nullarg", DataGridView1.CurrentRow.Cells.Item("codeps").Value.ToString)
        cad = cad & "&val6=" & IIf(Val(DataGridView1.CurrentRow.Cells.Item("Aport.Reg.Pensionario").Value) = 0, "[nullarg", DataGridView1.CurrentRow.Cells.Item("Aport.Reg.Pensionario").Value.ToString)
        cad = cad & "&val7=" & IIf(Val(DataGridView1.CurrentRow.Cells.Item("Aport.Salud").Value) = 0, "[nullarg", DataGridView1.CurrentRow.Cells.Item("Aport.Salud").Value.ToString)
        cad = cad & "&val8=" & IIf(Val(DataGridView1.CurrentRow.Cells.Item("Aport.Eps").Value) = 0, "[nullarg", DataGridView1.CurrentRow.Cells.Item("Aport.Eps").Value.ToString)
        ' The key is sent as it stands and never as the null marker.
        cad = cad & "&val9=" & DataGridView1.CurrentRow.Cells.Item("codcontrato").Value.ToString


        ejecutarcomandows(cad, "view")
        MsgBox("Datos guardados", MsgBoxStyle.Information, Title)
        ' Reloads so the grid matches the stored data and gets its column setup again.
        btnlstcontrato_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Adds a company. It validates the inputs, reserves the next company code from the server,
    ''' optionally uploads a logo file and then sends empresas.addemp.
    ''' </summary>
    Private Sub btncrearemp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncrearemp.Click
        Dim regtrib, extlogo As String
        Dim cod As String = ""
        Dim remype As String = "0"
        Dim chklogo As Boolean = False
        If Not nivel = "1" And Not nivel = "2" Then
            MsgBox("No tiene privilegios para modificar", MsgBoxStyle.Exclamation, Title)
            Exit Sub
        End If
        Dim cadvalida As String
        ' With And, this stops only when both boxes are empty. An empty RUC on its own is caught
        ' by the length check below.
        If txtnomemp.Text = "" And txtrucemp.Text = "" Then
            MsgBox("No ha ingresado nombre o ruc", MsgBoxStyle.Exclamation, "Agregando Empresa")
            Exit Sub
        End If

        ' Any row returned for this name counts as a duplicate.
        If creardatatablews("empresas.lstemp3&val1=" & txtnomemp.Text).Rows.Count.ToString > 0 Then
            MsgBox("Nombre de Empresa repetido", MsgBoxStyle.Exclamation, "Agregando Empresa")
            Exit Sub
        End If
        If txtnomemp.Text.Length < 2 Then
            MsgBox("La longitud minima del nombre de Empresa es de 2 carateres", MsgBoxStyle.Exclamation, "Agregando Empresa")
            Exit Sub
        End If
        ' Only a minimum length is enforced, so a longer RUC passes.
        If txtrucemp.Text.Length < 11 Then
            MsgBox("La longitud minima del numero de Ruc es de 11 carateres", MsgBoxStyle.Exclamation, "Agregando Empresa")
            Exit Sub
        End If
        If cboregimentrib.Text = "" Then
            MsgBox("No ha seleccionado el regimen tributario de la empresa", MsgBoxStyle.Exclamation, Title)
            Exit Sub
        End If


        cadvalida = limitartextogridview("[0-9a-zA-ZñÑáéíóúÁÉÍÓÚ ]", txtnomemp.Text, 2, 100, 0)
        If cadvalida <> "" Then
            MsgBox("se ha detectado" & cadvalida & " en el Nombre de la empresa, por favor revisar", MsgBoxStyle.Exclamation, Title)
            Exit Sub
        End If
        ' The code from empresas.nextcod is used only in the logo file name and is not sent as a
        ' value of the add command.
        cod = (creardatatablews("empresas.nextcod").Rows(0)("codempresa").ToString)
        ' The extension is the last four characters of the path, so "logo.png" gives ".png" but
        ' "logo.jpeg" gives "jpeg" with no dot.
        extlogo = Strings.Right(lblruta.Text, 4)
        If chkremype.Checked = True Then
            remype = "1"
        End If
        regtrib = cboregimentrib.SelectedValue.ToString
        ' The upload runs only when lblruta holds the path of an existing file.
        If IO.File.Exists(lblruta.Text) Then
            ' The stored name is the DateTimePicker1 value formatted as yyyy-dd-MM-HHmmss, then
            ' "_Logo_", the code and the extension; for example, code 15 with ".png" ends in
            ' "_Logo_15.png". The file is read as Base64 and then URL-safe encoded before
            ' escribirfilews sends it, and its Boolean result says whether the upload worked.
            chklogo = escribirfilews(Format(DateTimePicker1.Value, "yyyy-dd-MM-HHmmss") & "_Logo_" & cod & extlogo, UrlSafeBase64Encode(ConvertFileToBase64(lblruta.Text)))
            lblruta.Text = ""

            If chklogo = False Then

                ' Answering No stops before the company is added. Answering Yes sends the same add
                ' command as the success branch, with the generated logo name in val5.
                If MsgBox("No se pudo almacenar el logo por un error en la red, ¿desea continuar sin logo?", MsgBoxStyle.YesNo, "Guardando Datos") = vbNo Then
                    Exit Sub
                End If
                Dim cad As String
                cad = "empresas.addemp&val1=" & regtrib & "&val2=" & txtrucemp.Text & "&val3=" & txtnomemp.Text & "&val4=" & remype & "&val5=" & Format(DateTimePicker1.Value, "yyyy-dd-MM-HHmmss") & "_Logo_" & cod & extlogo

                ejecutarcomandows(cad, "Empresa agregada")
            Else

                Dim cad As String
                cad = "empresas.addemp&val1=" & regtrib & "&val2=" & txtrucemp.Text & "&val3=" & txtnomemp.Text & "&val4=" & remype & "&val5=" & Format(DateTimePicker1.Value, "yyyy-dd-MM-HHmmss") & "_Logo_" & cod & extlogo

                ejecutarcomandows(cad, "Empresa agregada")
            End If
        Else
            ' Without a file the user can still add the company, and val5 is then sent as the null
            ' marker.
            If MsgBox("No se ha seleccionado imagen ¿desea continuar sin logo?", MsgBoxStyle.YesNo, "Guardando Datos") = vbNo Then
                Exit Sub
            End If
            Dim cad As String
            cad = "empresas.addemp&val1=" & regtrib & "&val2=" & txtrucemp.Text & "&val3=" & txtnomemp.Text & "&val4=" & remype & "&val5=[nullarg"


            ejecutarcomandows(cad, "Empresa agregada")
        End If
        ' Shows the shared msg text after the add command.
        MsgBox(msg, MsgBoxStyle.Information, "Guardando Datos")
        txtrucemp.Text = ""
        txtnomemp.Text = ""

        ' Reloads the company list into the shared grid.
        btnlstemp_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Lists companies in DataGridView1 and adds three client-built columns: a regimen tributario
    ''' combo, a Remype check box and a Logo image column. The query columns codregimentributario2,
    ''' Remype2 and logo2 feed their values row by row.
    ''' </summary>
    Private Sub btnlstemp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnlstemp.Click
        Dim total As String
        total = llenardatagrid(DataGridView1, creardatatablews("empresas.lisemp"))
        label1.Text = "Total de registros " & total
        ' With no rows, the extra columns are not added and the buttons are left as they are.
        If total = 0 Then
            Exit Sub
        End If
        Dim column As DataGridViewColumn
        Dim img As Image
        ' Disables all buttons, then enables only the company delete and save buttons.
        allbuttondisable()
        btnborraremp.Enabled = True
        btnguardaremp.Enabled = True
        Me.DataGridView1.Columns.Item("ID_Empresa").Visible = False
        Me.DataGridView1.Columns.Item("Empresa").Width = 130
        Me.DataGridView1.Columns.Item("Empresa").HeaderText = "Razon Social"
        Dim cbotrib As New DataGridViewComboBoxCell

        ' Fills the combo template cell with descripcion as the shown text and
        ' codregimentributario as the value.
        llenarcbodatagrid_id(creardatatablews("regimentributario.lstregtri1"), cbotrib, "descripcion", "codregimentributario", True, "1", "Seleccione")
        column = New DataGridViewColumn(cbotrib)
        column.HeaderText = "Regimen tributario"
        column.Name = "Regimen tributario"
        Dim cbocehck As New DataGridViewCheckBoxCell

        Dim ColumnCbocehck As New DataGridViewColumn(cbocehck)

        ColumnCbocehck.HeaderText = "Remype"
        ColumnCbocehck.Name = "Remype"
        Me.DataGridView1.Columns.Add(column)
        Me.DataGridView1.Columns.Add(ColumnCbocehck)
        Dim imgColumn As New DataGridViewImageColumn
        ' One image, loaded from img\doc.png under the application folder, is shared by every row
        ' that has a logo.
        img = Bitmap.FromFile(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "img", "doc.png"))

        ' These columns are added after the rows exist, so each existing row gets an empty cell in
        ' each new column before the loop fills it.
        Me.DataGridView1.Columns.Add(imgColumn)
        imgColumn.HeaderText = "Logo"
        imgColumn.Name = "img"

        If Me.DataGridView1.Columns.Contains("codregimentributario2") Then
            Me.DataGridView1.Columns("codregimentributario2").Visible = False
        End If
        If Me.DataGridView1.Columns.Contains("diacierre") Then
            Me.DataGridView1.Columns.Item("diacierre").Visible = False
        End If

        For Each fila As DataGridViewRow In DataGridView1.Rows

            Dim Cell = fila.Cells("img")

            If fila.Cells("logo2").Value IsNot Nothing AndAlso Not fila.Cells("logo2").Value = "" Then
                fila.Cells("img").Value = img
            End If
            ' A DataGridViewComboBoxCell accepts only a value present in its item list, so the
            ' copied code must be one of the codes loaded above, or the grid raises its DataError
            ' event.
            If fila.Cells("codregimentributario2").Value IsNot Nothing Then

                If fila.Cells("codregimentributario2").Value <> "" Then
                    fila.Cells("Regimen tributario").Value = fila.Cells("codregimentributario2").Value
                End If
            End If
            ' Remype is checked only when Remype2 holds "1", and any other value leaves the box
            ' unchecked.
            If fila.Cells("Remype2").Value IsNot Nothing Then
                If fila.Cells("Remype2").Value <> "" AndAlso fila.Cells("Remype2").Value = "1" Then
                    fila.Cells("Remype").Value = True
                End If
            End If
        Next
        ' The source columns are hidden only after the loop has read them.
        Me.DataGridView1.Columns.Item("logo2").Visible = False
        Me.DataGridView1.Columns.Item("Remype2").Visible = False
        ' The tooltip tells the user to press "C" to change the logo.
        Me.DataGridView1.Columns("img").ToolTipText = "presione ""C"" para cambiar"

    End Sub
End Class
