Partial Public Class RTEvents
    Inherits System.Windows.Forms.Form

#Region "Mantenimiento de Usuarios"

#Region "Nuevas Rutinas para el login del mantenimiento"
    ''' <summary>
    ''' Filters the worker combo as the user types. Every row of dtusugral whose "nombre" contains
    ''' the typed text, compared in upper case, is copied into a new table and bound to the combo,
    ''' so typing "ro" keeps any name containing "RO". Navigation and editing keys return early so
    ''' that moving through or confirming the list does not rebuild it.
    ''' </summary>
    Private Sub cbotrabajador_KeyUp(sender As Object, e As KeyEventArgs) Handles cbotrabajador.KeyUp
        If e.KeyCode = Keys.Enter Or _
            e.KeyCode = Keys.Down Or _
            e.KeyCode = Keys.Up Or _
            e.KeyCode = Keys.ShiftKey Or _
            e.KeyCode = Keys.Home Or _
            e.KeyCode = Keys.End Or _
            e.KeyCode = Keys.Delete Then Exit Sub

        'busca los datos con la palabra que se tipea

        cbotrabajador.DataSource = Nothing
        ' DataSource is cleared first because Items cannot be changed while the combo is data
        ' bound.
        cbotrabajador.Items.Clear()

        Dim dt As New DataTable
        Dim newrow As DataRow
        Dim dc As DataColumn
        ' The new table copies every column name and type of dtusugral, so a matching row's
        ' ItemArray can be added unchanged.
        For Each dc In dtusugral.Columns
            dt.Columns.Add(dc.ColumnName, dc.DataType)
        Next
        For Each newrow In dtusugral.Rows
            Dim msg As String
            msg = newrow("nombre").ToString.ToUpper
            If msg.Contains(cbotrabajador.Text.ToUpper) Then dt.Rows.Add(newrow.ItemArray)
        Next

        ' With one character or fewer, or the placeholder "Por usuario", the full list is rebound
        ' and the filtered table is ignored. Filtering therefore starts at the second typed
        ' character.
        If Len(cbotrabajador.Text) > 1 And cbotrabajador.Text <> "Por usuario" Then
            llenarcbo(cbotrabajador, dt, "", False)
        Else
            llenarcbo(cbotrabajador, dtusugral, "", False)
        End If
        ' Moves the caret past the typed text so the next keystroke appends to it.
        cbotrabajador.SelectionStart = cbotrabajador.Text.Length + 1
        ' A result of fewer than three items opens the drop-down at once and resets the cursor.
        If cbotrabajador.Items.Count < 3 Then
            cbotrabajador.DroppedDown = True
            Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Loads the user list, then adds an editable "Privilegios" combo column named Nivel beside the
    ''' hidden stored level in Nivel2. Saving compares these two columns, so both must exist before
    ''' btnguardarlogin_Click runs.
    ''' </summary>
    Private Sub btnlstlogin_Click(sender As Object, e As EventArgs) Handles btnlstlogin.Click
        Dim total As String = llenardatagrid(DataGridView1, creardatatablews("login.list")) 'llena el grid
        label1.Text = "Total de registros " & total.ToString

        If DataGridView1.Rows.Count <= 0 Then Exit Sub
        allbuttondisable()
        btnborrarlogin.Enabled = True
        btnguardarlogin.Enabled = True
        DataGridView1.Columns("ID_logueo").HeaderText = "Id Usuario"
        DataGridView1.Columns("Usuario").HeaderText = "Nombre de usuario"
        DataGridView1.Columns("Usuario").Width = 130
        DataGridView1.Columns("Nivel2").Visible = False
        Dim comboCol = New DataGridViewComboBoxCell() 'se crea esta columna

        llenarcbodatagrid_id(creardatatablews("jerarquia.jerarquia"), comboCol, "descripcion", "codjerarquia", False, "1", "Seleccione")

        Dim columna = New DataGridViewColumn(comboCol)
        DataGridView1.Columns.Add(columna)
        columna.HeaderText = "Privilegios"
        columna.Name = "Nivel"
        columna.ValueType = GetType(String)
        ' The loop runs from the last row down because QuitarFila may remove row i. Going
        ' backwards keeps the indexes not yet visited valid.
        For i As Int16 = DataGridView1.Rows.Count - 1 To 0 Step -1
            If DataGridView1.Columns.Contains("Nivel2") Then
                If DataGridView1.Rows(i).Cells("Nivel2").Value <> "" Then 'y se agregan los valores seleccionados a los grillas

                    ' A smaller level number is a higher privilege, so accounts above the current
                    ' user are hidden. With nivel "2", a row whose Nivel2 is "1" is removed, while
                    ' a row with "3" stays and its combo is set to "3".
                    If Convert.ToInt16(DataGridView1.Rows(i).Cells("Nivel2").Value) < Convert.ToInt16(nivel) Then
                        QuitarFila(DataGridView1, i)
                    Else
                        DataGridView1.Rows(i).Cells("Nivel").Value = DataGridView1.Rows(i).Cells("Nivel2").Value
                    End If

                End If
            End If

        Next

    End Sub

    ''' <summary>
    ''' Adds a user after checks in this order: privilege, a name of at least 2 characters, a
    ''' password of at least 5, allowed characters in both, a chosen level, and a duplicate-name
    ''' lookup on the service. Any failure shows a message and stops.
    ''' </summary>
    Private Sub btnagrlogin_Click(sender As Object, e As EventArgs) Handles btnagrlogin.Click
        If Not (nivel = "1" Or nivel = "2") Then
            MsgBox("No tiene privilegios para modificar", MsgBoxStyle.Exclamation, Title)
            Exit Sub
        End If
        If txtusu.Text = "" Then
            MsgBox("Ingrese el nombre del Usuario", MsgBoxStyle.Exclamation, "Agregando Usuarios")
            Exit Sub
        End If
        If txtusu.Text.Length < 2 Then
            MsgBox("La longitud minima es de 2 carateres", MsgBoxStyle.Exclamation, "Agregando Feriado")
            Exit Sub
        End If
        If txtpass.Text.Length < 5 Then
            MsgBox("La longitud minima es de 5 carateres", MsgBoxStyle.Exclamation, "Agregando Feriado")
            Exit Sub
        End If
        Dim msg As String
        ' A non-empty result blocks the save and is quoted to the user. The password pattern also
        ' allows * and _.
        msg = limitartextogridview("[0-9a-zA-ZñÑáéíóúÁÉÍÓÚ ]", txtusu.Text, 2, 100, 0)
        If msg <> "" Then
            MsgBox("se ha detectado" & msg & " en el Nombre de usuario, por favor revisar", MsgBoxStyle.Exclamation, Title)
            Exit Sub
        End If
        msg = limitartextogridview("[0-9a-zA-ZñÑáéíóúÁÉÍÓÚ*_ ]", txtpass.Text, 3, 14, 0)
        If msg <> "" Then
            MsgBox("se ha detectado" & msg & " en la Contraseña, por favor revisar", MsgBoxStyle.Exclamation, Title)
            Exit Sub
        End If

        If cbotipusuario.Text = "" Then
            MsgBox("No ha seleccionado el privilegio de usuario")
            Exit Sub
        End If

        If creardatatablews("login.verirep&usu=" & txtusu.Text).Rows.Count > 0 Then
            MsgBox("Nombre de Usuario repetido", MsgBoxStyle.Information, "Agregando Usuarios")
            Exit Sub
        End If
        ' + binds tighter than &, so the level sent is the numeric sum SelectedIndex + nivel,
        ' which undoes the trimming done in cbotipusuario_DropDown. A level-2 user sees the list
        ' without its first entry, so picking index 1 sends 3, assuming the entries are in level
        ' order from 1.
        ejecutarcomandows("login.addlogin&usu=" & txtusu.Text & "&ps=" & txtpass.Text & "&niv=" & cbotipusuario.SelectedIndex + Convert.ToInt16(nivel) & "", "Usuario agregado")
        MsgBox(Module1.msg, MsgBoxStyle.Information, "Guardando Datos")
        txtusu.Text = ""
        txtpass.Text = ""
        cbotipusuario.Text = ""
        btnlstlogin_Click(sender, e)
    End Sub

    Private Sub btnborrarlogin_Click(sender As Object, e As EventArgs) Handles btnborrarlogin.Click
        If Not (nivel = "1" Or nivel = "2") Then
            MsgBox("No tiene privilegios para borrar", MsgBoxStyle.Exclamation, Title)
            Exit Sub
        End If
        ' Confirmation comes before the row checks, so the user may confirm and only then be told
        ' that nothing is selected.
        If MsgBox("¿Confirma que desea borrar el registro seleccionado?", MsgBoxStyle.YesNo, "Eliminando") = MsgBoxResult.No Then
            Exit Sub
        End If
        If DataGridView1.Rows.Count <= 0 Then Exit Sub
        If DataGridView1.CurrentCell Is Nothing Then
            MsgBox("No ha seleccionado un registro", MsgBoxStyle.Exclamation, "Error")
            Exit Sub
        End If
        ' The superadmin is recognised by the stored Nivel2, not the editable combo, so changing
        ' the combo cannot unlock the delete.
        If DataGridView1.CurrentRow.Cells("Nivel2").Value = "1" Then
            MsgBox("No se puede borrar al superadmin", MsgBoxStyle.Critical, Title)
            Exit Sub
        End If
        ejecutarcomandows("login.dlus&idu=" & Convert.ToString(DataGridView1.CurrentRow.Cells("ID_logueo").Value), "Usuario eliminado")
        MsgBox(msg, MsgBoxStyle.Information, "Borrando datos")
        btnlstlogin_Click(sender, e)

    End Sub


    ''' <summary>
    ''' Saves the current grid row. The superadmin row may be saved only with its level unchanged,
    ''' so its name or password can still be edited.
    ''' </summary>
    Private Sub btnguardarlogin_Click(sender As Object, e As EventArgs) Handles btnguardarlogin.Click
        If Not (nivel = "1" Or nivel = "2") Then
            MsgBox("No tiene privilegios para modificar", MsgBoxStyle.Exclamation, Title)
            Exit Sub
        End If

        If DataGridView1.ColumnCount > 0 And DataGridView1.SelectedCells.Count > 0 AndAlso DataGridView1.CurrentCell Is Nothing Then
            MsgBox("No ha seleccionado un registro", MsgBoxStyle.Exclamation, "Error")
            Exit Sub
        End If
        If DataGridView1.CurrentCell Is Nothing Then
            MsgBox("No ha seleccionado un registro", MsgBoxStyle.Exclamation, "Error")
            Exit Sub
        End If
        ' Refused only when the stored level is "1" and the combo differs. Nivel2 "1" with Nivel
        ' "3" is blocked, while "1" with "1" goes through.
        If DataGridView1.CurrentRow.Cells("Nivel2").Value = "1" And Not DataGridView1.CurrentRow.Cells("Nivel2").Value = DataGridView1.CurrentRow.Cells("Nivel").Value Then
            MsgBox("No se puede cambiar los privilegios al superadmin", vbOKOnly + vbCritical, Title)
            Exit Sub

        End If

        Dim id As String = Convert.ToString(DataGridView1.CurrentRow.Cells("ID_logueo").Value)
        Dim usu As String = Convert.ToString(DataGridView1.CurrentRow.Cells("Usuario").Value)
        Dim pass As String = Convert.ToString(DataGridView1.CurrentRow.Cells("Contraseña").Value)
        Dim msg, msg2 As String
        msg = limitartextogridview("[0-9a-zA-ZñÑáéíóúÁÉÍÓÚ ]", usu, 2, 100, 0)
        If msg <> "" Then
            MsgBox("se ha detectado" & msg & " en la columna Nombre de usuario, por favor revisar", MsgBoxStyle.Exclamation, Title)
            Exit Sub
        End If
        msg2 = limitartextogridview("[0-9a-zA-ZñÑáéíóúÁÉÍÓÚ*_ ]", pass, 3, 14, 0)
        If msg2 <> "" Then
            MsgBox("se ha detectado" & msg2 & " en la columna Contraseña, por favor revisar", MsgBoxStyle.Exclamation, Title)
            Exit Sub
        End If
        Dim comando As String = ""
        If Convert.ToString(DataGridView1.CurrentRow.Cells("Nivel").Value) = "" Then
            MsgBox("No ha seleccionado el Nivel del usuario", MsgBoxStyle.Exclamation, "Error")
            Exit Sub
        End If

        Dim nivelusu As String = DataGridView1.CurrentRow.Cells("Nivel").Value.ToString
        comando = "login.updrel&usu=" & usu & "&niv=" & nivelusu & "&idl=" & id
        ' A password cell still holding "*****" counts as unchanged, so login.updrel sends only
        ' name and level. Any other text switches to login.updfull, which also sends the password.
        If pass <> "*****" Then comando = "login.updfull&usu=" & usu & "&niv=" & nivelusu & "&pss=" & pass & "&idl=" & id

        If id <> "" Then
            ejecutarcomandows(comando, "Usuario actualizado")
            MsgBox(Module1.msg, MsgBoxStyle.Information, "Guardando Datos")
            btnlstlogin_Click(sender, e)
        End If

    End Sub

    ''' <summary>
    ''' Reloads the level list on each drop-down and removes leading entries: one for level 2, two
    ''' for level 3, three for level 4. A user can then assign only their own level or a lower
    ''' privilege. Level 1 keeps every entry.
    ''' </summary>
    Private Sub cbotipusuario_DropDown(sender As Object, e As EventArgs) Handles cbotipusuario.DropDown
        cbotipusuario.Items.Clear()
        llenarcbo(cbotipusuario, creardatatablews("jerarquia.jerarquia"), "descripcion", False)
        Select Case Convert.ToInt16(nivel)
            Case 1 'si es administrador muestra todo
            Case 2
                cbotipusuario.Items.RemoveAt(0)
            Case 3
                cbotipusuario.Items.RemoveAt(0)
                cbotipusuario.Items.RemoveAt(0)
            Case 4
                cbotipusuario.Items.RemoveAt(0)
                cbotipusuario.Items.RemoveAt(0)
                cbotipusuario.Items.RemoveAt(0)
        End Select
    End Sub

    Private Sub cbotrabajador_DropDownClosed(sender As Object, e As EventArgs) Handles cbotrabajador.DropDownClosed
        ' An empty combo gets one blank item, so it never closes with no items.
        If cbotrabajador.Items.Count < 1 Then cbotrabajador.Items.Add("")
    End Sub

    ''' <summary>
    ''' Adds a Huella2 column once and asks the service for each row's fingerprint template, making
    ''' one call per row that has a worker id. A non-empty template sets Huella to "SI" and stores
    ''' the decoded template in Huella2; otherwise Huella becomes "NO". Once the column exists,
    ''' later calls only show it again.
    ''' </summary>
    Public Sub leerhuellas()
        If Not DataGridView1.Columns.Contains("Huella2") Then
            DataGridView1.Columns.Add("Huella2", "Huella2")
            For Each fila As DataGridViewRow In DataGridView1.Rows
                If fila.Cells("Id Trabajador").Value.ToString <> "" Then
                    Dim idtra As String = fila.Cells("Id Trabajador").Value.ToString
                    Dim TemplateHuella As String = leerhuellaws(idtra)
                    If TemplateHuella.Length > 0 Then
                        fila.Cells("Huella").Value = "SI"
                        fila.Cells("Huella2").Value = UrlSafeBase64Decode(TemplateHuella)

                    Else
                        fila.Cells("Huella").Value = "NO"

                    End If
                End If
            Next
        End If
        DataGridView1.Columns("Huella2").Visible = True

    End Sub
#End Region

#End Region

End Class
