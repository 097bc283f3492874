' Handles the form's maintenance of companies, areas and job positions, with each add, update or
' delete sent as a command string to a web service through ejecutarcomandows and each list loaded
' into the shared DataGridView1 through creardatatablews. Every write handler first requires nivel
' to be "1" or "2", checks the text with limitartextogridview, runs the command, shows msg and
' then calls the matching list handler so the grid shows the saved rows again. The list handlers
' disable every button and then enable only the edit and delete buttons for the loaded entity, so
' the grid's columns decide which save handler fits the current data. Company logos are checked
' for size, uploaded as URL-safe base64 and then linked to the company by file name. The combo
' boxes are refilled from the service each time they drop down.
Partial Public Class RTEvents
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Saves the edited grid row back as a company, so the company list must already be loaded,
    ''' since it reads the ID_Empresa, Empresa, RUC, Regimen tributario and Remype cells by name.
    ''' </summary>
    Private Sub btnguardaremp_Click(sender As Object, e As EventArgs) Handles btnguardaremp.Click
        If nivel <> "1" And nivel <> "2" Then
            MsgBox("No tiene privilegios para modificar", vbExclamation, Title)
            Exit Sub
        End If
        If DataGridView1.ColumnCount > 0 And DataGridView1.SelectedCells.Count > 0 Then
            If DataGridView1.CurrentCell Is Nothing Then
                MsgBox("No ha seleccionado un registro", vbExclamation, "Error")
                Exit Sub
            End If
            ' The literal "[nullarg" token is what gets sent for any field that has no value, so
            ' regimen and Remype keep it unless the cells supply one.
            Dim id, dato, dato1, reg_trib, remype As String
            reg_trib = "[nullarg"
            remype = "[nullarg"
            id = Convert.ToString(DataGridView1.CurrentRow.Cells("ID_Empresa").Value)
            dato = Convert.ToString(DataGridView1.CurrentRow.Cells("Empresa").Value)
            dato1 = Convert.ToString(DataGridView1.CurrentRow.Cells("RUC").Value)
            If DataGridView1.CurrentRow.Cells("Regimen tributario").Value IsNot Nothing AndAlso Convert.ToString(DataGridView1.CurrentRow.Cells("Regimen tributario").Value) <> "" Then
                reg_trib = Convert.ToString(DataGridView1.CurrentRow.Cells("Regimen tributario").Value)
            End If
            If DataGridView1.CurrentRow.Cells("Remype").Value IsNot Nothing AndAlso Convert.ToString(DataGridView1.CurrentRow.Cells("Regimen tributario").Value) <> "" Then
                ' A checked Remype cell is sent as "1" and an unchecked one as "0".
                If DataGridView1.CurrentRow.Cells("Remype").Value = True Then
                    remype = "1"
                Else
                    remype = "0"
                End If
            End If

            ' A non-empty result from limitartextogridview is treated as rejected text: it is
            ' shown to the user and the save stops. The business name allows letters, digits,
            ' accents, dots and spaces at a length of 2 to 100, and the RUC must be exactly 11
            ' digits.
            Dim dato2 As String = limitartextogridview("[0-9a-zA-ZñÑáéíóúÁÉÍÓÚ. ]", dato, 2, 100, 0)
            Dim dato3 As String = limitartextogridview("[0-9]", dato1, 11, 11, 0)

            If dato2 <> "" Then
                MsgBox("se ha detectado" + dato2 + " en la columna Razon Social, por favor revisar")
                Exit Sub
            End If
            If dato3 <> "" Then
                MsgBox("se ha detectado" + dato3 + " en la columna RUC, por favor revisar")
                Exit Sub
            End If

            ' The request is only sent when both name and ID are present. An empty RUC becomes
            ' "[nullarg", and val5, the logo field, is always "[nullarg" here so this save leaves
            ' the logo alone.
            If dato <> "" And id <> "" Then
                ejecutarcomandows("empresas.updemp&val1=" + dato + "&val2=" &
                                  IIf(dato1 = "", "[nullarg", dato1) & "&val3=" & reg_trib & "&val4=" & remype & "&val5=[nullarg" & "&val6=" & id, "Empresa actualizada")
                MsgBox(msg, vbInformation, "Guardando Datos")
                btnlstemp_Click(sender, e)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Deletes the company in the current row by its ID_Empresa after a Yes/No confirmation, then
    ''' reloads the list. An empty grid exits quietly after the confirmation.
    ''' </summary>
    Private Sub btnborraremp_Click(sender As Object, e As EventArgs) Handles btnborraremp.Click
        If nivel <> "1" And nivel <> "2" Then
            MsgBox("No tiene privilegios para borrar", vbExclamation, Title)
            Exit Sub
        End If
        If MsgBox("¿Confirma que desea borrar la Empresa en seleccion?", vbYesNo, "Eliminando") = vbYes Then
            If DataGridView1.Rows.Count > 0 Then
                If DataGridView1.CurrentCell Is Nothing Then
                    MsgBox("No ha seleccionado un registro", vbExclamation, "Error")
                    Exit Sub
                End If
                ejecutarcomandows("empresas.delemp&val1=" + Convert.ToString(DataGridView1.CurrentRow.Cells("ID_Empresa").Value), "Empresa eliminada")
                MsgBox(msg, vbInformation, "Borrando datos")
                btnlstemp_Click(sender, e)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Only checks the chosen image and keeps its path in lblruta. Nothing is uploaded here; the
    ''' upload happens in the grid's C-key handler.
    ''' </summary>
    Private Sub btnlogoempresa_Click(sender As Object, e As EventArgs) Handles btnlogoempresa.Click
        OpenFileDialog1.Filter = "JPEGs|*.jpg|PNG|*.png"
        OpenFileDialog1.FileName = ""
        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' Images wider than 150 or taller than 200 pixels are rejected; for example a 160 x
            ' 100 image fails on width alone.
            If Image.FromFile(OpenFileDialog1.FileName).Size.Width > 150 Or Image.FromFile(OpenFileDialog1.FileName).Size.Height > 200 Then
                MsgBox("la resolucion maxima permitida es: 150 x 200", vbExclamation, Title)
                Exit Sub
            End If
            lblruta.Text = OpenFileDialog1.FileName
        End If
    End Sub

    Private Sub cboregimentrib_DropDown(sender As Object, e As EventArgs) Handles cboregimentrib.DropDown
        ' DataSource is cleared before refilling so each drop-down loads the current list from the
        ' service.
        cboregimentrib.DataSource = Nothing
        llenarcbo_id(cboregimentrib, creardatatablews("regimentributario.lstregtri1"), "descripcion", "codregimentributario", True, "1", "Seleccione")
    End Sub

    Private Sub cboregimentrib_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles cboregimentrib.SelectionChangeCommitted
        ' The Remype checkbox is disabled by default and is only enabled when the selected tax
        ' regime code is 2 or 3.
        chkremype.Enabled = False
        If cboregimentrib.SelectedValue = 2 Then
            chkremype.Enabled = True
        End If
        If cboregimentrib.SelectedValue = 3 Then
            chkremype.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Pressing C on the grid uploads a logo for the company in the current row. The header check
    ''' limits this to when the grid shows the company list, with ID_Empresa, Razon Social and RUC
    ''' as its first three columns.
    ''' </summary>
    Private Sub DataGridView1_KeyDown(sender As Object, e As KeyEventArgs) Handles DataGridView1.KeyDown
        Dim estado As Boolean = False
        If DataGridView1.Rows.Count = 0 Then
            Exit Sub
        End If
        If DataGridView1.Columns(0).HeaderText = "ID_Empresa" AndAlso DataGridView1.Columns(1).HeaderText = "Razon Social" AndAlso DataGridView1.Columns(2).HeaderText = "RUC" Then
            If e.KeyCode = Keys.C Then
                OpenFileDialog1.Filter = "JPEGs|*.jpg|PNG|*.png"
                OpenFileDialog1.FileName = ""
                If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    If Image.FromFile(OpenFileDialog1.FileName).Size.Width > 150 Or Image.FromFile(OpenFileDialog1.FileName).Size.Height > 200 Then
                        MsgBox("la resolucion maxima permitida es: 150 x 200", vbExclamation, Title)
                        Exit Sub
                    End If
                    lblruta.Text = OpenFileDialog1.FileName
                    ' The last four characters of the path keep the extension, so for company 7
                    ' and C:\img\logo.png the stored name becomes the timestamp followed by
                    ' "_Logo_7.png".
                    Dim namefile As String = Microsoft.VisualBasic.Right(lblruta.Text, 4)
                    Dim dt As DateTime = DateTime.Now
                    estado = escribirfilews(Format(dt, "yyyy-dd-MM-HHmmss") + "_Logo_" + DataGridView1.CurrentRow.Cells("ID_Empresa").Value.ToString + namefile, UrlSafeBase64Encode(ConvertFileToBase64(lblruta.Text)))
                    ' If the upload fails, the user may still go on. In that case the name is
                    ' written to the company record even though no file was stored under it.
                    If estado = False Then
                        If MsgBox("No se pudo almacenar el logo por un error en la red, ¿desea continuar sin logo?", vbYesNo, "Guardando Datos") = vbNo Then
                            Exit Sub
                        End If
                    End If
                    ' Only val5, the logo name, carries a value; the other fields go as
                    ' "[nullarg". val6 is taken from column 0, which the header check above
                    ' ensures is ID_Empresa.
                    ejecutarcomandows("empresas.updemp&val1=[nullarg&val2=[nullarg&val3=[nullarg&val4=[nullarg&val5=" + Format(dt, "yyyy-dd-MM-HHmmss") + "_Logo_" + DataGridView1.CurrentRow.Cells("ID_Empresa").Value.ToString + namefile + "&val6=" + DataGridView1.CurrentRow.Cells().Item(0).Value.ToString, "archivo actualizado")
                    btnlstemp_Click(sender, e)
                    ' lblruta is cleared so a later save does not reuse this path.
                    lblruta.Text = ""
                End If
            End If
        End If
    End Sub
    Private Sub cboempresa_DropDown(sender As Object, e As EventArgs) Handles cboempresa.DropDown
        cboempresa.DataSource = Nothing
        llenarcbo_id(cboempresa, creardatatablews("empresas.lisemp"), "Empresa", "ID_Empresa", True, 0, "Todas")
    End Sub

    ''' <summary>
    ''' Starts by disabling the closing-day control and setting it to 1. A selected value that is
    ''' missing or not above 0 only resets NumericUpDown2 to 0.
    ''' </summary>
    Private Sub cboempresa_DropDownClosed(sender As Object, e As EventArgs) Handles cboempresa.DropDownClosed
        nmdiacierre.Enabled = False
        nmdiacierre.Value = 1
        If cboempresa.SelectedValue IsNot Nothing AndAlso cboempresa.SelectedValue > 0 Then
            Dim dtmini As DataTable = creardatatablews("configuracion.lstconf&val1=[codemp." + cboempresa.SelectedValue.ToString)
            ' When the company has no configuration row, the accumulated-minutes tolerance falls
            ' back to 0.
            If dtmini.Rows.Count > 0 Then
                NumericUpDown2.Value = dtmini.Rows(0)("lim_min_acum_tol")
            Else
                NumericUpDown2.Value = 0
            End If
            ' Only report types at index 4 and 5 use a closing day. For these, the selected
            ' company's row is found in the combo's own DataTable and its seventh column is read;
            ' for example "25" sets the day to 25, and an empty value uses the control's minimum.
            Select Case cbotipreporte.SelectedIndex
                Case 4, 5
                    Dim filtro As DataRow() = cboempresa.DataSource.Select("ID_Empresa ='" & cboempresa.SelectedValue & "'")
                    If filtro.Length > 0 AndAlso filtro(0).ItemArray(6) <> "" Then
                        nmdiacierre.Value = Convert.ToInt32(filtro(0).ItemArray(6))
                    Else
                        nmdiacierre.Value = nmdiacierre.Minimum
                    End If
                    btnfcierre.Enabled = True
                    nmdiacierre.Enabled = True
            End Select
        Else
            NumericUpDown2.Value = 0
        End If
    End Sub

    ''' <summary>
    ''' When the user leaves the combo with no text, it is refilled from an empty table so it shows
    ''' only the "Todas" entry instead of a stale partial entry.
    ''' </summary>
    Private Sub cboempresa_LostFocus(sender As Object, e As EventArgs) Handles cboempresa.LostFocus
        If cboempresa.Text = "" Then
            llenarcbo_id(cboempresa, New DataTable, "empresa", "codempresa", True, 0, "Todas")
        End If
    End Sub

    ''' <summary>
    ''' Adds a new area. The name must be non-empty, must not already exist, must be at least 2
    ''' characters long and may only contain letters, digits, accents and spaces.
    ''' </summary>
    Private Sub btnagrarea_Click(sender As Object, e As EventArgs) Handles btnagrarea.Click
        If nivel <> "1" And nivel <> "2" Then
            MsgBox("No tiene privilegios para modificar", vbExclamation, Title)
            Exit Sub
        End If
        If txtnomarea.Text = "" Then
            MsgBox("Ingrese el nombre del Area", vbExclamation, "Agregando Area")
            Exit Sub
        End If
        ' The duplicate check asks the service for the area with this exact name; any row returned
        ' blocks the insert.
        If creardatatablews("areas.codarea&nom=" + txtnomarea.Text).Rows.Count > 0 Then
            MsgBox("Nombre de Area repetido", vbExclamation, "Agregando Area")
            Exit Sub
        End If
        If txtnomarea.Text.Length < 2 Then
            MsgBox("La longitud minima es de 2 carateres", vbExclamation, "Agregando Feriado")
            Exit Sub
        End If
        Dim dato As String = limitartextogridview("[0-9a-zA-ZñÑáéíóúÁÉÍÓÚ ]", txtnomarea.Text, 2, 100, 0)

        If dato <> "" Then
            MsgBox("se ha detectado" + dato + " en el columna Nombre del area, por favor revisar", vbExclamation, Title)
            Exit Sub
        End If

        ejecutarcomandows("areas.addar&nom=" + txtnomarea.Text, "Area agregada")
        MsgBox(msg, vbInformation, "Guardando Datos")
        txtnomarea.Text = ""
        btnlstarea_Click(sender, e)
    End Sub

    Private Sub btnlstarea_Click(sender As Object, e As EventArgs) Handles btnlstarea.Click
        ' llenardatagrid returns the row count as a string; it is shown in label1 and compared
        ' with 0 through implicit conversion. The columns are only adjusted when rows exist,
        ' because an empty result may not include the ID_Area and Area columns.
        Dim valor As String = llenardatagrid(DataGridView1, creardatatablews("areas.listareas"))
        label1.Text = "Total de registros " + valor
        If valor > 0 Then
            allbuttondisable()
            btnborrararea.Enabled = True
            btnguardarar.Enabled = True
            DataGridView1.Columns("ID_Area").Visible = False
            DataGridView1.Columns("Area").Width = 130
            DataGridView1.Columns("Area").HeaderText = "Nombre de area"

        End If
    End Sub

    ''' <summary>
    ''' Saves the current grid row as an area, so the area list must be loaded. The name follows the
    ''' same character rules as a new area, and the command is only sent when both name and ID are
    ''' non-empty.
    ''' </summary>
    Private Sub btnguardarar_Click(sender As Object, e As EventArgs) Handles btnguardarar.Click
        If nivel <> "1" And nivel <> "2" Then
            MsgBox("No tiene privilegios para modificar", vbExclamation, Title)
            Exit Sub
        End If
        If DataGridView1.ColumnCount > 0 And DataGridView1.SelectedCells.Count > 0 Then
            If DataGridView1.CurrentCell Is Nothing Then
                MsgBox("No ha seleccionado un registro", vbExclamation, "Error")
                Exit Sub
            End If
            Dim id, dato As String
            id = Convert.ToString(DataGridView1.CurrentRow.Cells("ID_Area").Value)
            dato = Convert.ToString(DataGridView1.CurrentRow.Cells("Area").Value)
            Dim dato2 As String = limitartextogridview("[0-9a-zA-ZñÑáéíóúÁÉÍÓÚ ]", dato, 2, 100, 0)

            If dato2 <> "" Then
                MsgBox("Se ha detectado" + dato2 + " en la columna Nombre de area, por favor revisar")
                Exit Sub
            End If
            If dato <> "" And id <> "" Then
                ejecutarcomandows("areas.updar&nom=" + dato + "&codar=" + id, "Area actualizada")
                MsgBox(msg, vbInformation, "Guardando Datos")
                btnlstarea_Click(sender, e)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Deletes the area in the current row by ID_Area after confirmation, then reloads the area
    ''' list.
    ''' </summary>
    Private Sub btnborrararea_Click(sender As Object, e As EventArgs) Handles btnborrararea.Click
        If nivel <> "1" And nivel <> "2" Then
            MsgBox("No tiene privilegios para borrar", vbExclamation, Title)
            Exit Sub
        End If
        If MsgBox("¿Confirma que desea borrar el area en seleccion?", vbYesNo, "Eliminando") = vbYes Then
            If DataGridView1.Rows.Count > 0 Then
                If DataGridView1.CurrentCell Is Nothing Then
                    MsgBox("No ha seleccionado un registro", vbExclamation, "Error")
                    Exit Sub
                End If
                ejecutarcomandows("areas.dlar&codar=" + Convert.ToString(DataGridView1.CurrentRow.Cells("ID_Area").Value), "Area eliminada")
                MsgBox(msg, vbInformation, "Borrando datos")
                btnlstarea_Click(sender, e)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Refills the area combo from the service each time it opens, with "Todas" offered as the
    ''' extra entry.
    ''' </summary>
    Private Sub cboagarea_DropDown(sender As Object, e As EventArgs) Handles cboagarea.DropDown
        cboagarea.DataSource = Nothing
        llenarcbo_id(cboagarea, creardatatablews("areas.listar2"), "nombre", "codarea", True, 0, "Todas")
    End Sub

    Private Sub cboagarea_LostFocus(sender As Object, e As EventArgs) Handles cboagarea.LostFocus
        If cboagarea.Text = "" Then
            llenarcbo_id(cboagarea, New DataTable, "nombre", "codarea", True, 0, "Todas")
        End If
    End Sub

    Private Sub cbocargos_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbocargo.DropDown
        cbocargo.DataSource = Nothing
        ' "%%" as the name filter is the same request the cargo list uses to load every position.
        llenarcbo_id(cbocargo, creardatatablews("cargos.lstcargo1&nom=%%"), "Cargo", "ID_Cargo", True, "1", "Seleccione")
    End Sub

    Private Sub btnlstcargo_Click(sender As Object, e As EventArgs) Handles btnlstcargo.Click
        Dim valor As String = llenardatagrid(DataGridView1, creardatatablews("cargos.lstcargo1&nom=%%"))
        label1.Text = "Total de registros " + valor
        ' This list checks ColumnCount rather than the row count, so the column setup below
        ' expects ID_Cargo and Cargo to be present even when no rows are returned.
        If DataGridView1.ColumnCount > 0 Then
            allbuttondisable()
            btnborrarcargo.Enabled = True
            btnguardarcargo.Enabled = True
            DataGridView1.Columns("ID_Cargo").Visible = False
            DataGridView1.Columns("Cargo").Width = 130
            DataGridView1.Columns("Cargo").HeaderText = "Nombre del cargo"
        End If
    End Sub

    Private Sub btnagregarcargo_Click(sender As Object, e As EventArgs) Handles btnagregarcargo.Click
        If nivel <> "1" And nivel <> "2" Then
            MsgBox("No tiene privilegios para modificar", vbExclamation, Title)
            Exit Sub
        End If
        If txtnomcargo.Text = "" Then
            MsgBox("Ingrese el nombre del Cargo", vbExclamation, "Agregando Cargo")
            Exit Sub
        End If
        ' %25 is the URL encoding of "%", so the name is sent wrapped in the same wildcard the
        ' list request uses, and any row returned counts as a repeated name.
        If creardatatablews("cargos.lstcargo1&nom=%25" + txtnomcargo.Text + "%25").Rows.Count.ToString > 0 Then
            MsgBox("Nombre de Cargo repetido", vbExclamation, "Agregando Cargo")
            Exit Sub
        End If
        If txtnomcargo.Text.Length < 2 Then
            MsgBox("la longitud minima es de 2 carateres", vbExclamation, "Agregando Feriado")
            Exit Sub
        End If
        Dim dato As String = limitartextogridview("[0-9a-zA-ZñÑáéíóúÁÉÍÓÚ ]", txtnomcargo.Text, 2, 100, 0)

        If dato <> "" Then
            MsgBox("se ha detectado" + dato + " en el Nombre del cargo, por favor revisar", vbExclamation, Title)
            Exit Sub
        End If
        ejecutarcomandows("cargos.addcargo&val1=" + txtnomcargo.Text, "Cargo agregado")
        MsgBox(msg, vbInformation, "Guardando Datos")
        txtnomcargo.Text = ""
        btnlstcargo_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Deletes the position in the current row by ID_Cargo after confirmation, then reloads the
    ''' position list.
    ''' </summary>
    Private Sub btnborrarcargo_Click(sender As Object, e As EventArgs) Handles btnborrarcargo.Click
        If nivel <> "1" And nivel <> "2" Then
            MsgBox("No tiene privilegios para borrar", vbExclamation, Title)
            Exit Sub
        End If
        If MsgBox("¿Confirma que desea borrar el cargo en seleccion?", vbYesNo, "Eliminando") = vbYes Then
            If DataGridView1.Rows.Count > 0 Then
                If DataGridView1.CurrentCell Is Nothing Then
                    MsgBox("No ha seleccionado un registro", vbExclamation, "Error")
                    Exit Sub
                End If
                ejecutarcomandows("cargos.delcargo&val1=" + Convert.ToString(DataGridView1.CurrentRow.Cells("ID_Cargo").Value), "Cargo eliminado")
                MsgBox(msg, vbInformation, "Borrando datos")
                btnlstcargo_Click(sender, e)
            End If
        End If
    End Sub

End Class
