' Handlers on the RTEvents form that import workers from the grid into the database, push the
' grid's users and fingerprints to the checked devices, and fill or react to the worker and
' contract combos. Import checks each chosen row against the cached user table dtusugral, writes
' the outcome into an Observaciones column, and then reloads that cache. Transfer builds a
' DataTable from the grid through datatable_from_griduser and sends it to each checked device. The
' combo handlers load their lists through creardatatablews when opened and set contribution
' percentages when the selection is committed.
Imports zkemkeeper

Partial Public Class RTEvents
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Allowed for levels 1, 2 and 3 only. Works on every row when chkallgrid is checked, otherwise
    ''' on the current row alone.
    ''' </summary>
    Private Sub btnimportusu_Click(sender As System.Object, e As System.EventArgs) Handles btnimportusu.Click
        If nivel <> "1" And nivel <> "2" And nivel <> "3" Then
            MsgBox("No tiene privilegios para modificar", MsgBoxStyle.Exclamation, Title)
            Exit Sub
        End If

        If Not validardatagrid(DataGridView1, chkallgrid.Checked) Then
            Exit Sub
        End If

        ' The column is added before the format check, so it is there to receive messages even
        ' when the import later stops.
        If Not (DataGridView1.Columns.Contains("Observaciones")) Then
            DataGridView1.Columns.Add("Observaciones", "Observaciones")
        End If

        If Not DataGridView1.Columns.Contains("Id Trabajador") Or Not (DataGridView1.Columns.Contains("DNI")) Or Not DataGridView1.Columns.Contains("Nombre") Then
            MsgBox("Formato Invalido", MsgBoxStyle.Exclamation, "Importando usuarios")
            Exit Sub
        End If

        Dim indhuellatexto As String
        Dim idtrabajadorrtf As String
        Dim doitrabajador As String
        Dim nombtrabajador As String
        Dim contraseñatrab As String
        Dim errortextoid As String = ""
        Dim errortextodni As String = ""
        Dim errortextonomb As String = ""
        Dim errortextopass As String = ""
        Dim res As String
        Dim puedeimportar As Boolean
        Dim indhuella2 As String
        Dim flag As Boolean = True

        If MsgBox("Confirma que desea cargar los registros a la base de datos?", MsgBoxStyle.YesNo, "Cargar datos") = MsgBoxResult.Yes Then
            For i As Integer = 0 To DataGridView1.RowCount - 1

                ' A row is imported only when it passes every check. Each failed check adds a
                ' message to the row's Observaciones instead of stopping, so one row can show
                ' several reasons at once.
                If chkallgrid.Checked OrElse i = DataGridView1.CurrentRow.Index Then
                    puedeimportar = True
                    contraseñatrab = ""
                    ' Assigning 0 to this String makes it "0". That is the value sent when the
                    ' grid has no Ind Huella column.
                    indhuellatexto = 0
                    indhuella2 = ""
                    DataGridView1.Rows(i).Cells("Observaciones").Value = ""

                    ' DNI and name start out as the worker ID and are replaced only by non-empty
                    ' cells. For example, a row with ID 1025, an empty DNI and the name Ana sends
                    ' 1025 as DNI and Ana as name.
                    idtrabajadorrtf = DataGridView1.Rows(i).Cells("Id Trabajador").Value.ToString
                    doitrabajador = DataGridView1.Rows(i).Cells("Id Trabajador").Value.ToString
                    nombtrabajador = DataGridView1.Rows(i).Cells("Id Trabajador").Value.ToString
                    If Convert.ToString(DataGridView1.Rows(i).Cells("DNI").Value) <> "" Then
                        doitrabajador = Convert.ToString(DataGridView1.Rows(i).Cells("DNI").Value)
                    End If
                    If Convert.ToString(DataGridView1.Rows(i).Cells("Nombre").Value) <> "" Then
                        nombtrabajador = Convert.ToString(DataGridView1.Rows(i).Cells("Nombre").Value)
                    End If
                    If DataGridView1.Columns.Contains("Contraseña") AndAlso Convert.ToString(DataGridView1.Rows(i).Cells("Contraseña").Value) <> "" Then
                        contraseñatrab = Convert.ToString(DataGridView1.Rows(i).Cells("Contraseña").Value)
                    End If

                    If DataGridView1.Columns.Contains("Ind Huella") Then
                        If DataGridView1.Columns("Ind Huella") IsNot Nothing Then
                            indhuellatexto = Convert.ToString(DataGridView1.Rows(i).Cells("Ind Huella").Value)
                        End If
                    End If

                    ' When chksolohuella is checked, all duplicate and format checks are skipped
                    ' and the row goes straight to importarusuario.
                    If Not chksolohuella.Checked Then
                        ' Single quotes are doubled because DataTable.Select takes a filter
                        ' expression. For example, O'Neil becomes 'O''Neil', so the quote stays
                        ' part of the compared text. Each check runs only if dtusugral has that
                        ' column.
                        If dtusugral.Columns.Contains("enrollnumber") AndAlso dtusugral.Select("enrollnumber='" & idtrabajadorrtf.Replace("'", "''") & "'").Length > 0 Then
                            DataGridView1.Rows(i).Cells("Observaciones").Value &= "| El ID de usuario ya existe, "
                            puedeimportar = False
                        End If
                        If dtusugral.Columns.Contains("dni") AndAlso dtusugral.Select("dni='" & doitrabajador.Replace("'", "''") & "'").Length > 0 Then
                            DataGridView1.Rows(i).Cells("Observaciones").Value &= "| El DNI de usuario ya existe, "
                            puedeimportar = False
                        End If
                        If dtusugral.Columns.Contains("nombres") AndAlso dtusugral.Select("nombres='" & nombtrabajador.Replace("'", "''") & "'").Length > 0 Then
                            DataGridView1.Rows(i).Cells("Observaciones").Value &= "| El nombres de usuario ya existe, "
                            puedeimportar = False
                        End If
                        ' A non-empty result means the value broke the rule, and the text is
                        ' prefixed to the column name in Observaciones. The password is checked
                        ' even when the grid has no Contraseña column, in which case it is the
                        ' empty string.
                        errortextoid = limitartextogridview("[0-9]", idtrabajadorrtf, 1, 12, 1)
                        errortextodni = limitartextogridview("[0-9a-zA-Z ]", doitrabajador, 0, 14, 0)
                        errortextopass = limitartextogridview("[0-9]", contraseñatrab, 0, 20, 0)

                        If errortextoid <> "" Then
                            DataGridView1.Rows(i).Cells("Observaciones").Value &= errortextoid + "| En la columna Id Trabajador, "
                            puedeimportar = False
                        End If
                        If errortextodni <> "" Then
                            DataGridView1.Rows(i).Cells("Observaciones").Value &= errortextodni + "| En la columna DOI, "
                            puedeimportar = False
                        End If
                        If errortextopass <> "" Then
                            DataGridView1.Rows(i).Cells("Observaciones").Value &= errortextopass + "| En la columna Contraseña, "
                            puedeimportar = False
                        End If
                    End If

                    If DataGridView1.Columns.Contains("Huella2") Then
                        If DataGridView1.Rows(i).Cells("Huella2").Value IsNot Nothing Then
                            indhuella2 = DataGridView1.Rows(i).Cells("Huella2").Value.ToString
                        End If
                    End If

                    If puedeimportar = True Then


                        ' flag is always True here. A result containing "Error" counts as a
                        ' failure, and any other text counts as success.
                        res = importarusuario(idtrabajadorrtf, doitrabajador, nombtrabajador, contraseñatrab, chksolohuella.Checked, flag, indhuellatexto, indhuella2)


                        If Not res.Contains("Error") Then
                            ' On success the result replaces the row's messages. On failure it is
                            ' appended after them. The two background colours show the outcome.
                            DataGridView1.Rows(i).DefaultCellStyle.BackColor = Color.FromArgb(1, 227, 254)
                            DataGridView1.Rows(i).Cells("Observaciones").Value = res
                        Else
                            DataGridView1.Rows(i).DefaultCellStyle.BackColor = Color.FromArgb(231, 76, 60)
                            DataGridView1.Rows(i).Cells("Observaciones").Value &= res
                        End If

                    Else
                        DataGridView1.Rows(i).DefaultCellStyle.BackColor = Color.FromArgb(231, 76, 60)
                    End If

                End If


            Next

            ' Reloading the cache after the loop means a later import also checks for duplicates
            ' against the rows that were just added.
            dtusugral = DirectCast(creardatatablews("usuarios.listusu"), DataTable)

            MsgBox("Se ha completo el proceso de importacin", , "Importacin")
        End If

        ' This runs whether or not the user confirmed, so the select-all box is always cleared
        ' when the click ends.
        If chkallgrid.Checked Then
            chkallgrid.Checked = False
        End If

    End Sub
    ''' <summary>
    ''' Allowed for levels 1 and 2 only. Needs at least one grid row and at least one checked device
    ''' before asking for confirmation.
    ''' </summary>
    Private Sub btntranfhuella2_Click(sender As System.Object, e As System.EventArgs) Handles btntranfhuella2.Click
        If nivel <> "1" And nivel <> "2" Then
            MsgBox("No tiene privilegios para transferir", MsgBoxStyle.Exclamation, Title)
            Exit Sub
        End If

        If DataGridView1.Rows.Count <= 0 Then
            MsgBox("No hay registros para enviar", MsgBoxStyle.Exclamation, "Error")
            Exit Sub
        ElseIf chelstmarcadores.CheckedItems.Count <= 0 Then
            MsgBox("Debe seleccionar al menos un equipo de la lista", MsgBoxStyle.Exclamation, "Error")
            Exit Sub
        End If

        If MsgBox("¿Desea tranferir la(s) huella(s) seleccionada(s)?", MsgBoxStyle.YesNo, "Enviando") = MsgBoxResult.No Then
            Exit Sub
        End If

        leerhuellas()

        Dim dt As New DataTable
        Dim tmarcador As DataTable = chelstmarcadores.DataSource

        If chelstmarcadores.CheckedIndices.Count = 0 Then
            MsgBox("No ha seleccionado un marcador", MsgBoxStyle.Information)
            Exit Sub
        End If

        ' For each checked device, the same grid users are first deleted from the device and then
        ' loaded again. Both calls get columns 2, 3 and 4 of the checked item's data row. The
        ' DataTable is rebuilt each pass and cleared after use.
        For i As Integer = 0 To chelstmarcadores.CheckedItems.Count - 1
            If chelstmarcadores.CheckedItems(i).Row.ItemArray.Length > 0 Then
                dt = datatable_from_griduser(chkallgrid.Checked, True)

                borrarusulector(dt, chelstmarcadores.CheckedItems(i).Row.ItemArray(2), chelstmarcadores.CheckedItems(i).Row.ItemArray(3), chelstmarcadores.CheckedItems(i).Row.ItemArray(4))

                tableusu_to_lector(dt, chelstmarcadores.CheckedItems(i).Row.ItemArray(2), chelstmarcadores.CheckedItems(i).Row.ItemArray(3), chelstmarcadores.CheckedItems(i).Row.ItemArray(4))

                dt.Clear()
            End If
        Next

        MsgBox("Se completo la transferencia", , "Transferencia")

        If chkallgrid.Checked Then
            chkallgrid.Checked = False
        End If

        ' desmarcamos el listbox

        For i As Integer = 0 To chelstmarcadores.Items.Count - 1
            chelstmarcadores.SetItemChecked(i, False)
        Next



    End Sub
    ''' <summary>
    ''' Returns one row per grid row that has an Id Trabajador value. Only selected grid rows are
    ''' included unless allgrid is true. Every column is a String and Activo is always "Si". Huella
    ''' is filled from Huella2 only when inchuella is true, and is empty otherwise.
    ''' </summary>
    Public Function datatable_from_griduser(ByVal allgrid As Boolean, ByVal inchuella As Boolean) As DataTable

        Dim dt As New DataTable
        Dim indhuella As Integer
        Dim huella2 As String
        Dim nombres As String
        dt.Clear()
        dt.Columns.Add("Id Trabajador", GetType(String))
        dt.Columns.Add("Nombre", GetType(String))
        dt.Columns.Add("Ind Huella", GetType(String))
        dt.Columns.Add("Huella", GetType(String))
        dt.Columns.Add("Contraseña", GetType(String))
        dt.Columns.Add("Activo", GetType(String))

        For Each dr As DataGridViewRow In DataGridView1.Rows
            indhuella = 0
            huella2 = ""
            If dr.Cells("Id Trabajador").Value IsNot Nothing Then

                ' Name falls back to DNI when the Nombre cell is empty. The DNI cell is read on
                ' every path here, so the grid needs a DNI column.
                If DataGridView1.Columns.Contains("Nombre") Then
                    nombres = IIf(dr.Cells("Nombre").Value.ToString = "", dr.Cells("DNI").Value.ToString, dr.Cells("Nombre").Value.ToString)
                Else
                    nombres = dr.Cells("DNI").Value.ToString
                End If

                ' An error in one row shows a message box and the loop goes on to the next row.
                ' The failed row is left out, and the table is still returned.
                Try

                    If dr.Cells("Ind Huella").Value IsNot Nothing Then
                        ' Only numeric text is converted, after trimming. For example, " 3" gives
                        ' 3, while "abc" or an empty cell leaves the index at 0.
                        If dr.Cells("Ind Huella").Value.ToString <> "" And IsNumeric(dr.Cells("Ind Huella").Value.ToString) Then
                            indhuella = Convert.ToInt32(dr.Cells("Ind Huella").Value.ToString.Trim)
                        End If

                    End If

                    If inchuella AndAlso dr.Cells("Huella2").Value IsNot Nothing Then
                        huella2 = dr.Cells("Huella2").Value.ToString
                    End If

                    If allgrid Then
                        ' The password is taken from the grid only when a Contraseña column
                        ' exists, and is empty otherwise.
                        dt.Rows.Add(dr.Cells("Id Trabajador").Value.ToString, nombres, indhuella, huella2, If(DataGridView1.Columns.Contains("Contraseña"), dr.Cells("Contraseña").Value.ToString, ""), "Si")
                    Else
                        If dr.Selected = True Then
                            dt.Rows.Add(dr.Cells("Id Trabajador").Value.ToString, nombres, indhuella, huella2, If(DataGridView1.Columns.Contains("Contraseña"), dr.Cells("Contraseña").Value.ToString, ""), "Si")
                        End If
                    End If


                Catch ex As Exception
                    MsgBox("Error" + ex.Message, MsgBoxStyle.Exclamation, "Error")
                End Try


            End If
        Next

        Return dt
    End Function

    ''' <summary>
    ''' The DataSource is cleared before the reload, so each opening rebuilds the list from the web
    ''' service.
    ''' </summary>
    Private Sub cboagsexo_DropDown(sender As System.Object, e As System.EventArgs) Handles cboagsexo.DropDown
        cboagsexo.DataSource = Nothing
        llenarcbo_id(cboagsexo, creardatatablews("sexo.listsexo"), "descripcion", "idsexo", True, "1", "Seleccione")
    End Sub

    Private Sub cboestcivil_DropDown(sender As System.Object, e As System.EventArgs) Handles cboestcivil.DropDown
        cboestcivil.DataSource = Nothing
        llenarcbo_id(cboestcivil, creardatatablews("estcivil.listestciv"), "descripcion", "idestcivil", True, "1", "Seleccione")
    End Sub

    ''' <summary>
    ''' Needs both a name and a DOI. It opens the contract form in new-contract mode with the
    ''' worker's data filled in. The name is locked and editing an existing contract is disabled.
    ''' </summary>
    Private Sub asignarcontrato_Click(sender As System.Object, e As System.EventArgs) Handles btnasignarcontrato.Click

        If txtagnomb.Text = "" Then
            MsgBox("No ha ingresado el nombre del trabajador", MsgBoxStyle.Exclamation, Title)
            Exit Sub
        End If
        If txtagdni.Text = "" Then
            MsgBox("No ha ingresado el DOI del trabajador", MsgBoxStyle.Exclamation, Title)
            Exit Sub
        End If

        Dim flrteventsdos As Form = asignarcontrato
        ' Both branches call Show, so the form is shown whether or not it is already open.
        If My.Application.OpenForms("asignarcontrato") Is Nothing Then
            asignarcontrato.Show()
        Else
            asignarcontrato.Show()
        End If
        asignarcontrato.txtnombtrabajador.Text = txtagnomb.Text
        asignarcontrato.txtdoitrabajador.Text = txtagdni.Text
        asignarcontrato.txtnombtrabajador.Enabled = False

        ' The DOI is also passed as numdocumento for the contract form's own use, separately from
        ' the text box.
        asignarcontrato.numdocumento = txtagdni.Text


        asignarcontrato.rdbcontnuevo.Checked = True
        asignarcontrato.rdbcontedit.Enabled = False

    End Sub

    ''' <summary>
    ''' Reloads the list from the web service each time the drop-down opens.
    ''' </summary>
    Private Sub cbotipplanilla_DropDown(sender As System.Object, e As System.EventArgs) Handles cbotipplanilla.DropDown
        llenarcbo_id(cbotipplanilla, creardatatablews("tipplanilla.lsttippla"), "descripcion", "codtipplanilla", True, "1", "Seleccione")
    End Sub

    Private Sub cboregsalud_DropDown(sender As System.Object, e As System.EventArgs) Handles cboregsalud.DropDown
        llenarcbo_id(cboregsalud, creardatatablews("regimensegsalud.lstregsalud&val1=1"), "descripcion", "codregimensegsalud", False, "1", "Seleccione")
    End Sub

    ''' <summary>
    ''' Value 1 turns off the EPS controls, fills the EsSalud contribution from one labour-concept
    ''' percentage and sets the EPS contribution to "0". Any other value turns the EPS controls on
    ''' and uses a different concept's percentage. When no row comes back, the field is set to the
    ''' empty string.
    ''' </summary>
    Private Sub cboregsalud_SelectionChangeCommitted(sender As System.Object, e As System.EventArgs) Handles cboregsalud.SelectionChangeCommitted
        Dim aportess As String
        Dim aportesssalud As String

        If cboregsalud.SelectedValue = 1 Then
            cboeps.DataSource = Nothing
            cboeps.Enabled = False
            txtaporteeps.Enabled = False
            Dim dtpor As DataTable = creardatatablews("conceptoslab.conlabporcent&codconlab=[codconlab.0804")
            aportess = If(dtpor.Rows.Count > 0, dtpor.Rows(0)("porcentaje").ToString, "")
            txtaporteessalud.Text = aportess
            txtaporteeps.Text = "0"
        Else
            cboeps.Enabled = True
            txtaporteeps.Enabled = True

            Dim dtpor As DataTable = creardatatablews("conceptoslab.conlabporcent&codconlab=[codconlab.00001")
            aportesssalud = If(dtpor.Rows.Count > 0, dtpor.Rows(0)("porcentaje").ToString, "")
            txtaporteessalud.Text = aportesssalud
        End If
    End Sub

    ''' <summary>
    ''' Any committed EPS choice fills the EPS contribution from the same fixed concept, whatever
    ''' EPS was chosen. If nothing is found, the field is left empty.
    ''' </summary>
    Private Sub cboeps_SelectionChangeCommitted(sender As System.Object, e As System.EventArgs) Handles cboeps.SelectionChangeCommitted
        Dim aportefijo As String = ""
        Dim dt As DataTable = creardatatablews("conceptoslab.conlabporcent&codconlab=[codconlab.0810")
        If dt.Rows.Count > 0 Then
            aportefijo = dt.Rows(0).Item("porcentaje").ToString
        End If

        txtaporteeps.Text = aportefijo
    End Sub

    Private Sub cboeps_DropDown(sender As System.Object, e As System.EventArgs) Handles cboeps.DropDown
        llenarcbo_id(cboeps, creardatatablews("eps.lsteps"), "nombre", "codeps", True, "1", "Seleccione")
    End Sub

    Private Sub cboregpens_DropDown(sender As System.Object, e As System.EventArgs) Handles cboregpens.DropDown
        llenarcbo_id(cboregpens, creardatatablews("regimenpensionario.lstregpen"), "descripcion", "codregimenpensionario", False, "1", "Seleccione")
    End Sub

    ''' <summary>
    ''' Value 1 shows the contribution label and box, fills the box from a concept percentage (empty
    ''' if none is found) and hides the commission button. Any other value hides the box, sets its
    ''' text to "10" and shows the commission button.
    ''' </summary>
    Private Sub cboregpens_SelectionChangeCommitted(sender As System.Object, e As System.EventArgs) Handles cboregpens.SelectionChangeCommitted

        If cboregpens.SelectedValue = 1 Then
            Dim dticon As DataTable = creardatatablews("conceptoslab.conlabporcent&codconlab=[codconlab.0607")
            Dim porcentcom As String = ""
            lblaporteonp.Visible = True
            txtaporteonp.Visible = True
            btncomision.Visible = False


            If dticon.Rows.Count > 0 Then
                porcentcom = dticon.Rows(0).Item("porcentaje").ToString

            End If


            txtaporteonp.Text = porcentcom
        Else
            lblaporteonp.Visible = False
            txtaporteonp.Visible = False
            txtaporteonp.Text = "10"
            btncomision.Visible = True

        End If
    End Sub

End Class
