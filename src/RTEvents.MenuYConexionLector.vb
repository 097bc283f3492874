' Event handlers for the RTEvents form that rearrange its controls, save the main grid and drive a
' biometric reader through zkemkeeper. Changing the report type shows either the date pickers or
' the month, year and discount controls, and loads the company's closing day. Changing the sync
' action toggles the worker selectors. The context menu writes DataGridView1 to a timestamped file
' or a chosen file, calling leerhuellas first when the grid looks like a worker list. Connection
' state lives in btnConnect.Text and bIsConnected, and bnOpen refuses to run until btnConnect has
' switched its text to "Desconectar".
Imports System.Data.Odbc
Imports zkemkeeper

Partial Public Class RTEvents
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every optional control is first put back to a default (hidden, date pickers visible,
    ''' DateTimePicker1 enabled) so nothing from the previous report type leaks through; a new
    ''' control must be reset here too. Cases 2 and 3 keep exactly these defaults.
    ''' </summary>
    Private Sub cbotipreporte_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbotipreporte.SelectedIndexChanged
        btnfcierre.Enabled = False
        btnfcierre.Visible = False
        nmdiacierre.Visible = False
        nmdiacierre.Enabled = False
        Label70.Visible = False
        btnGuardarAsist.Visible = False
        DateTimePicker3.Visible = True
        DateTimePicker2.Visible = True
        cbomes1.Visible = False
        numanio1.Visible = False
        btnlstdescuento.Visible = False
        btnapldescuento.Visible = False
        chkhedesc.Visible = False
        chkhornoc.Visible = False
        cboplanttilla.Visible = False
        chkdesctard.Visible = False
        DateTimePicker1.Enabled = True
        Select Case cbotipreporte.SelectedIndex
            Case 0 'RESUMEN DE  ASISTENCIA
                btnGuardarAsist.Visible = True
            Case 1 'REPORTE ASISTENCIA GENERAL
                ' DateTimePicker1 is enabled again for every other report type by the reset
                ' above the Select.
                DateTimePicker1.Enabled = False
            Case 2 'REPORTE ASISTENCIA DETALLADO
            Case 3 'REPORTE DE FALTAS
            Case 4 'DESCUENTO LIQUIDACION - LISTADO
                DateTimePicker3.Visible = False
                DateTimePicker2.Visible = False
                cbomes1.Visible = True
                numanio1.Visible = True
                btnlstdescuento.Visible = True
                btnapldescuento.Visible = True
                chkhedesc.Visible = True
                chkhornoc.Visible = True
                cboplanttilla.Visible = True
                ' Index 0 needs cboplanttilla to hold at least one item; on an empty list setting
                ' SelectedIndex to 0 throws ArgumentOutOfRangeException.
                cboplanttilla.SelectedIndex = 0
                Label70.Visible = True
                btnfcierre.Visible = True
                nmdiacierre.Visible = True
                ' The closing day is loaded only when a company with an ID above zero is selected.
                ' It comes from column 6 of the company row, and an empty value sets the control's minimum.
                If (cboempresa.SelectedValue Is Nothing) = False And cboempresa.SelectedValue > 0 Then
                    ' The late-bound Select needs cboempresa.DataSource to be a DataTable; the
                    ' filter quotes the selected ID as text.
                    Dim dr As DataRow() = cboempresa.DataSource.Select("ID_Empresa ='" & cboempresa.SelectedValue & "'")
                    ' AndAlso keeps ItemArray(6) from being read when no row matched. A stored
                    ' "25" sets the closing day to 25; NumericUpDown throws if the number is
                    ' outside Minimum..Maximum.
                    If dr.Length > 0 AndAlso dr(0).ItemArray(6) <> "" Then
                        nmdiacierre.Value = Convert.ToInt32(dr(0).ItemArray(6))
                    Else
                        nmdiacierre.Value = nmdiacierre.Minimum
                    End If
                    btnfcierre.Enabled = True
                    nmdiacierre.Enabled = True
                End If
            ' Shows the same controls and loads the closing day the same way as case 4, only in a
            ' different order, so a change to one layout usually belongs in both.
            Case 5 'DESCUENTO LIQUIDACION - APLICADO
                btnlstdescuento.Visible = True
                btnapldescuento.Visible = True
                DateTimePicker3.Visible = False
                DateTimePicker2.Visible = False
                cbomes1.Visible = True
                numanio1.Visible = True
                chkhedesc.Visible = True
                chkhornoc.Visible = True
                cboplanttilla.Visible = True
                cboplanttilla.SelectedIndex = 0
                Label70.Visible = True
                btnfcierre.Visible = True
                nmdiacierre.Visible = True
                If (cboempresa.SelectedValue Is Nothing) = False And cboempresa.SelectedValue > 0 Then
                    Dim dr As DataRow() = cboempresa.DataSource.Select("ID_Empresa ='" & cboempresa.SelectedValue & "'")
                    If dr.Length > 0 AndAlso dr(0).ItemArray(6) <> "" Then
                        nmdiacierre.Value = Convert.ToInt32(dr(0).ItemArray(6))
                    Else
                        nmdiacierre.Value = nmdiacierre.Minimum
                    End If
                    btnfcierre.Enabled = True
                    nmdiacierre.Enabled = True
                End If
            ' Reached only for an index above 5 or for -1 when nothing is selected.
            ' DateTimePicker1 is already enabled by the reset, and the range checkbox is cleared.
            Case Else
                DateTimePicker1.Enabled = True
                chkrangos.Checked = False
        End Select
    End Sub

    ''' <summary>
    ''' Each case sets the state of the same ten controls, so the result does not depend on the
    ''' previous action. Case 2 alone enables cbosincrotrab, shows btnlistarusu and clears the
    ''' reader list. Case 0 shows cbosincrotrab but leaves it disabled. Cases 1, 3, 4, 5 and Else
    ''' give the same layout.
    ''' </summary>
    Private Sub cbosincroaccion_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbosincroaccion.SelectedIndexChanged
        Select Case cbosincroaccion.SelectedIndex
            Case 0 'sincronizar trabajadores
                cbosincrotrabl.Hide()
                Label77.Hide()
                Label78.Show()
                cbosincrotrab.Show()
                cbosincrotrab.Enabled = False
                chktrabsincro.Checked = False
                chktrabsincro.Show()
                btnmarcartodos.Show()
                btnlistarusu.Hide()
            Case 1 'listar trabajadores
                cbosincrotrabl.Hide()
                Label77.Hide()
                Label78.Hide()
                cbosincrotrab.Hide()
                cbosincrotrab.Enabled = False
                chktrabsincro.Checked = False
                chktrabsincro.Hide()
                btnmarcartodos.Show()
                btnlistarusu.Hide()
            Case 2 'seleccionar trabjador para sincro
                cbosincrotrabl.Show()
                Label77.Show()
                Label78.Show()
                cbosincrotrab.Show()
                cbosincrotrab.Enabled = True
                chktrabsincro.Checked = True
                chktrabsincro.Hide()
                btnmarcartodos.Hide()
                btnlistarusu.Show()
                Dim i As Integer
                ' Unchecks every entry in chlstlector so a worker sync starts with no reader
                ' chosen; with an empty list the loop body never runs.
                For i = 0 To chlstlector.Items.Count - 1 Step 1
                    chlstlector.SetItemChecked(i, False)
                Next
            Case 3 'sincronizar asistencias
                cbosincrotrabl.Hide()
                Label77.Hide()
                Label78.Hide()
                cbosincrotrab.Hide()
                cbosincrotrab.Enabled = False
                chktrabsincro.Checked = False
                chktrabsincro.Hide()
                btnmarcartodos.Show()
                btnlistarusu.Hide()
            Case 4 'quitar usuario
                cbosincrotrabl.Hide()
                Label77.Hide()
                Label78.Hide()
                cbosincrotrab.Hide()
                cbosincrotrab.Enabled = False
                chktrabsincro.Checked = False
                chktrabsincro.Hide()
                btnmarcartodos.Show()
                btnlistarusu.Hide()
            Case 5 'borrar logs de asistencias
                cbosincrotrabl.Hide()
                Label77.Hide()
                Label78.Hide()
                cbosincrotrab.Hide()
                cbosincrotrab.Enabled = False
                chktrabsincro.Checked = False
                chktrabsincro.Hide()
                btnmarcartodos.Show()
                btnlistarusu.Hide()
            Case Else
                cbosincrotrabl.Hide()
                Label77.Hide()
                Label78.Hide()
                cbosincrotrab.Hide()
                cbosincrotrab.Enabled = False
                chktrabsincro.Checked = False
                chktrabsincro.Hide()
                btnmarcartodos.Show()
                btnlistarusu.Hide()
        End Select
    End Sub

#Region "Menu Contextual"

    ''' <summary>
    ''' A grid whose first three headers are "Id Trabajador", "Nombre" and "DNI", and that also has
    ''' a "Contraseña" column, is treated as a worker list, and leerhuellas runs before anything is
    ''' saved.
    ''' </summary>
    Private Sub GuardarToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GuardarToolStripMenuItem.Click
        If DataGridView1.RowCount > 0 Then
            If DataGridView1.Columns(0).HeaderText = "Id Trabajador" Then
                If DataGridView1.Columns(1).HeaderText = "Nombre" Then
                    If DataGridView1.Columns(2).HeaderText = "DNI" Then
                        If DataGridView1.Columns.Contains("Contraseña") = True Then
                            leerhuellas()
                        End If
                    End If
                End If
            End If
        End If

        ' The selected tab of TabControl2 picks the writer. Automatic names are ruta plus "\Rep_"
        ' plus year, month, day, hour, minute and second, each formatted "00", so minute 5 becomes
        ' "05" while the four-digit year is unchanged.
        Select Case TabControl2.SelectedIndex
            Case 0
                Select Case cbotipreporte.SelectedIndex
                    Case 5
                        ' Report type 5 goes to Boleta_de_pago with the generated path and 1
                        ' instead of to the grid writers.
                        Boleta_de_pago(ruta & "\Rep_" + Now.Year.ToString("00") + Now.Month.ToString("00") + Now.Day.ToString("00") + Now.Hour.ToString("00") + Now.Minute.ToString("00") + Now.Second.ToString("00"), 1)
                    ' Report type 2 passes column 2 of the selected company's row, or an empty
                    ' string if no row matched. It also passes a date label, either "dd/MM/yyyy -
                    ' dd/MM/yyyy" from DateTimePicker3 and DateTimePicker2 when chkrangos is
                    ' checked, or the single DateTimePicker1 date.
                    Case 2
                        Dim dt As DataTable = cboempresa.DataSource
                        Dim dr() As DataRow = dt.Select("ID_Empresa='" & cboempresa.SelectedValue & "'")
                        Dim rseg_soc As String = ""
                        If dr.Length > 0 Then rseg_soc = dr(0).ItemArray(2)
                        Dim rrangos As String = ""
                        If chkrangos.Checked = True Then
                            rrangos = DateTimePicker3.Value.ToString("dd/MM/yyyy") & " - " & DateTimePicker2.Value.ToString("dd/MM/yyyy")
                        Else
                            rrangos = DateTimePicker1.Value.ToString("dd/MM/yyyy")
                        End If
                        MintrabGuardarcomo(DataGridView1, rseg_soc, cboempresa.Text, rrangos, ruta & "\Rep_" + Now.Year.ToString("00") + Now.Month.ToString("00") + DateTime.Now.Day.ToString("00") + DateTime.Now.Hour.ToString("00") + Now.Minute.ToString("00") + Now.Second.ToString("00"))
                    Case Else
                        Guardarcomo(DataGridView1, ruta & "\Rep_" + Now.Year.ToString("00") + Now.Month.ToString("00") + Now.Day.ToString("00") + Now.Hour.ToString("00") + Now.Minute.ToString("00") + Now.Second.ToString("00"))
                End Select
            ' Repeats the worker-list check, but with "DOI" as the third header. A grid can match
            ' only one of the two checks, so leerhuellas runs at most once per click.
            Case 1
                If DataGridView1.RowCount > 0 Then
                    If DataGridView1.Columns(0).HeaderText = "Id Trabajador" Then
                        If DataGridView1.Columns(1).HeaderText = "Nombre" Then
                            If DataGridView1.Columns(2).HeaderText = "DOI" Then
                                If DataGridView1.Columns.Contains("Contraseña") = True Then
                                    leerhuellas()
                                End If
                            End If
                        End If
                    End If
                End If
                Guardarcomo(DataGridView1, ruta & "\Rep_" + Now.Year.ToString("00") + Now.Month.ToString("00") + Now.Day.ToString("00") + Now.Hour.ToString("00") + Now.Minute.ToString("00") + Now.Second.ToString("00"))
            Case Else
                Guardarcomo(DataGridView1, ruta & "\Rep_" + Now.Year.ToString("00") + Now.Month.ToString("00") + Now.Day.ToString("00") + Now.Hour.ToString("00") + Now.Minute.ToString("00") + Now.Second.ToString("00"))
        End Select
        ' Whatever path ran, Huella2 ends up hidden on worker grids.
        If DataGridView1.Columns.Contains("Id Trabajador") = True Then
            If DataGridView1.Columns.Contains("Huella2") = True Then DataGridView1.Columns.Item("Huella2").Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Runs the same worker-list check as Guardar before the dialog opens, so leerhuellas runs even
    ''' if the user then cancels.
    ''' </summary>
    Private Sub GuardarComoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GuardarComoToolStripMenuItem.Click
        If DataGridView1.RowCount > 0 Then
            If DataGridView1.Columns(0).HeaderText = "Id Trabajador" Then
                If DataGridView1.Columns(1).HeaderText = "Nombre" Then
                    If DataGridView1.Columns(2).HeaderText = "DNI" Then
                        If DataGridView1.Columns.Contains("Contraseña") = True Then
                            leerhuellas()
                        End If
                    End If
                End If
            End If
        End If

        ' On the attendance tab the suggested name is "asistencia_" or the worker's name plus "_".
        ' DateTimePicker1 adds eight digits of yyyyMMdd, and a checked range appends start and end
        ' with no separator before the start, so a range name carries three dates.
        If tabseleccionado = "asistencia" Then
            SaveFileDialog1.FileName = "asistencia_"
            If cbotrabajador.Text <> "Seleccione" And cbotrabajador.Text <> "" Then SaveFileDialog1.FileName = cbotrabajador.Text & "_"
            SaveFileDialog1.FileName = SaveFileDialog1.FileName & DateTimePicker1.Value.ToString("yyyyMMdd")
            If chkrangos.Checked Then SaveFileDialog1.FileName = SaveFileDialog1.FileName & DateTimePicker3.Value.ToString("yyyyMMdd") & "-" & DateTimePicker2.Value.ToString("yyyyMMdd")
        End If

        If Me.SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' Unlike Guardar, the writer here depends only on cbotipreporte, not on the selected
            ' tab.
            Select Case cbotipreporte.SelectedIndex
                Case 2
                    Dim dt As DataTable = cboempresa.DataSource
                    Dim dr() As DataRow = dt.Select("ID_Empresa='" & cboempresa.SelectedValue & "'")
                    Dim rseg_soc As String = ""
                    If dr.Length > 0 Then rseg_soc = dr(0).ItemArray(2)
                    Dim rrangos As String = ""
                    If chkrangos.Checked = True Then
                        rrangos = DateTimePicker3.Value.ToString("dd/MM/yyyy") & " - " & DateTimePicker2.Value.ToString("dd/MM/yyyy")
                    Else
                        rrangos = DateTimePicker1.Value.ToString("dd/MM/yyyy")
                    End If
                    MintrabGuardarcomo(DataGridView1, rseg_soc, cboempresa.Text, rrangos, SaveFileDialog1.FileName)
                Case 5
                    Boleta_de_pago(SaveFileDialog1.FileName, 1)
                Case Else
                    Guardarcomo(DataGridView1, SaveFileDialog1.FileName)
            End Select
        End If
        ' Runs even when the dialog was cancelled, so Huella2 is always left hidden on worker
        ' grids.
        If DataGridView1.Columns.Contains("Id Trabajador") = True Then
            If DataGridView1.Columns.Contains("Huella2") = True Then DataGridView1.Columns.Item("Huella2").Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Shows and then hides Huella2 in the same call, so the net effect on a worker grid is that
    ''' Huella2 is hidden.
    ''' </summary>
    Private Sub ToolStripMenuItem16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem16.Click
        If DataGridView1.Columns.Contains("Id Trabajador") = True Then
            If DataGridView1.Columns.Contains("Huella2") = True Then DataGridView1.Columns.Item("Huella2").Visible = True
        End If
        If DataGridView1.Columns.Contains("Id Trabajador") = True Then
            If DataGridView1.Columns.Contains("Huella2") = True Then DataGridView1.Columns.Item("Huella2").Visible = False
        End If
    End Sub
#End Region

#Region "Sincronizar Usuarios ..."
    ''' <summary>
    ''' Exactly one reader must be checked. Column 1 of its row becomes tipsdk, and that value is
    ''' then looked up as idmarcador in the list's DataTable. "0" takes the USB path, "-1" does
    ''' nothing, and any other value uses columns 2, 3 and 4 of the matched row as IP, port and SDK
    ''' type.
    ''' </summary>
    Private Sub btnConnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConnect.Click
        Dim dt As New DataTable
        Dim dr As DataRow()
        Dim dt1 As DataTable
        Dim i As Integer
        Dim tipsdk As String = ""
        If Me.chelstmarcadores.CheckedItems.Count <= 0 Then
            MsgBox("Debe seleccionar un lector", MsgBoxStyle.Exclamation, Title)
        ElseIf Me.chelstmarcadores.CheckedItems.Count > 1 Then
            MsgBox("Debe seleccionar solo un lector", MsgBoxStyle.Exclamation, Title)
        Else
            ' CheckedItems entries are row views here, which is why .Row is read. The loop exits
            ' after the first entry, and the count check above guarantees there is exactly one.
            For i = 0 To Me.chelstmarcadores.CheckedItems.Count - 1 Step 1
                tipsdk = Me.chelstmarcadores.CheckedItems.Item(i).Row.ItemArray(1).ToString()
                Exit For
            Next
            dt1 = Me.chelstmarcadores.DataSource
            dr = dt1.Select("idmarcador='" & tipsdk & "'")

            If dt1.Rows.Count <= 0 Or dr.Length <= 0 Then
                MsgBox("No se puedo obtener los datos del marcador", MsgBoxStyle.Exclamation, Title)
            ElseIf tipsdk = "0" Then 'Adms(USB)
                ' The button caption doubles as the connection state. While connected the reader
                ' list is disabled, so the checked reader cannot change before disconnecting.
                If Me.btnConnect.Text = "Conectar" Then
                    If Conectar_usb() = True Then
                        Me.btnConnect.Text = "Desconectar"
                        Me.chelstmarcadores.Enabled = False
                    End If
                ElseIf Me.btnConnect.Text = "Desconectar" Then
                    ' discon_lector_usb returning False is treated as a successful disconnect.
                    If discon_lector_usb() = False Then
                        Me.btnConnect.Text = "Conectar"
                        Me.chelstmarcadores.Enabled = True
                    End If
                End If
            ElseIf tipsdk = "-1" Then 'No definido

            Else 'Con/Sin Tcp ip
                If Me.btnConnect.Text = "Conectar" Then
                    ' Column 4 is passed as the Short tipsdk parameter through implicit
                    ' conversion, so it must hold a small number.
                    If con_lector(dr(0).ItemArray(2), dr(0).ItemArray(3), dr(0).ItemArray(4)) = True Then
                        Me.btnConnect.Text = "Desconectar"
                        Me.chelstmarcadores.Enabled = False
                    End If
                ElseIf Me.btnConnect.Text = "Desconectar" Then
                    ' The return value is ignored, and the caption and list are reset whatever
                    ' discon_lector reports.
                    discon_lector(dr(0).ItemArray(4))
                    Me.btnConnect.Text = "Conectar"
                    Me.chelstmarcadores.Enabled = True
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Requires a connection made through btnConnect and exactly one checked reader. USB readers go
    ''' to detectar_usb, and network readers run an enrollment of user "9999" on lstaxCZKEM1(0), the
    ''' same instance con_lector connects. The calls used depend on column 4 of the reader row.
    ''' </summary>
    Private Sub bnOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bnOpen.Click
        Dim dt As DataTable
        Dim dr As DataRow()
        Dim i As Integer
        Dim tipsdk As String = ""
        Dim idError As Integer
        Dim tipops As Integer = 1
        If Me.btnConnect.Text = "Conectar" Then
            MsgBox("No esta conectado a un detector biometrico", MsgBoxStyle.Critical, Title)
        ElseIf Me.chelstmarcadores.CheckedItems.Count = 1 Then
            For i = 0 To Me.chelstmarcadores.CheckedItems.Count - 1 Step 1
                tipsdk = Me.chelstmarcadores.CheckedItems.Item(i).Row.ItemArray(1).ToString()
                Exit For
            Next
            If tipsdk = "0" Then
                detectar_usb()
            ElseIf tipsdk = "-1" Then
            Else
                dt = Me.chelstmarcadores.DataSource
                dr = dt.Select("idmarcador='" & tipsdk & "'")
                If dt.Rows.Count <= 0 Or dr.Length <= 0 Then
                    MsgBox("No se puedo obtener los datos del marcador", MsgBoxStyle.Exclamation, Title)
                Else
                    ' Column 4 is converted implicitly to Integer; a value of 1 selects the SSR_
                    ' calls with string IDs and StartEnrollEx, and any other value selects
                    ' DelUserTmp and StartEnroll.
                    tipops = dr(0).ItemArray(4) 'Tipo de sdk
                    If tipops = 1 Then
                        lstaxCZKEM1(0).CancelOperation() 'Cancela Verificacion 1:N, de existir
                        ' iMachineNumber is the shared device number and must already be set
                        ' before this runs.
                        lstaxCZKEM1(0).SSR_DelUserTmp(iMachineNumber, "9999", 1) 'Borra Huella 9999, de existir (Que todo se puede).
                        If lstaxCZKEM1(0).StartEnrollEx("9999", 1, 1) Then 'Caulquier dedo, va en 1 y 1.
                            MsgBox("Iniciando deteccion de huella ", MsgBoxStyle.Information, "Registro de huella")
                            lstaxCZKEM1(0).StartIdentify() 'Escucha para ver si la huella esta en la BD.
                        Else
                            lstaxCZKEM1(0).GetLastError(idError)
                            MsgBox("Fallo el registro,Codigo de error:" + idError.ToString(), MsgBoxStyle.Exclamation, "Error")
                        End If
                    Else
                        lstaxCZKEM1(0).CancelOperation() 'Cancela Verificacion 1:N, de existir
                        lstaxCZKEM1(0).DelUserTmp(iMachineNumber, "9999", 1) 'Borra Huella 9999, de existir (Que todo se puede).
                        If lstaxCZKEM1(0).StartEnroll("9999", 1) Then 'Caulquier dedo, va en 1 y 1.
                            MsgBox("Iniciando deteccion de huella ", MsgBoxStyle.Information, "Registro de huella")
                            lstaxCZKEM1(0).StartIdentify() 'Escucha para ver si la huella esta en la BD.
                        Else
                            lstaxCZKEM1(0).GetLastError(idError)
                            MsgBox("Fallo el registro,Codigo de error:" + idError.ToString(), MsgBoxStyle.Exclamation, "Error")
                        End If
                        ' StartVerify is called after the enrollment attempt whether or not
                        ' StartEnroll succeeded.
                        lstaxCZKEM1(0).StartVerify(9999, 1)
                    End If
                End If
            End If
        Else
            MsgBox("Error se pedio los datos del lector", MsgBoxStyle.Exclamation, Title)
        End If
    End Sub

    ''' <summary>
    ''' Connect_Net's result is stored in the shared bIsConnected, and GroupBox7 is shown only while
    ''' connected. msg is cleared first, so it holds only this attempt's error text. Convert.ToInt32
    ''' throws FormatException on a non-numeric port before any connection is tried.
    ''' </summary>
    Public Function con_lector(ByVal iplector As String, ByVal port As String, Optional ByVal tipsdk As Short = 1) As Boolean
        msg = ""
        bIsConnected = lstaxCZKEM1(0).Connect_Net(iplector, Convert.ToInt32(port))
        If bIsConnected = True Then
            GroupBox7.Visible = True
        Else
            bIsConnected = False
            Dim idwErrorCode As Integer
            lstaxCZKEM1(0).GetLastError(idwErrorCode)
            ' The error code is kept in msg, while the box shown to the user contains only the IP.
            msg = "Unable to connect the device,ErrorCode=" & idwErrorCode
            MsgBox("No se pudo conectar al lector: " & iplector)
        End If
        Return bIsConnected

    End Function

    ''' <summary>
    ''' Disconnects only when bIsConnected is set and hides GroupBox7. Both paths leave bIsConnected
    ''' False, so the function always returns False.
    ''' </summary>
    Public Function discon_lector(Optional ByVal tipsdk As Integer = 1) As Boolean
        If bIsConnected = True Then
            GroupBox7.Visible = False
            lstaxCZKEM1(0).Disconnect()
            bIsConnected = False
        End If
        Return bIsConnected
    End Function
#End Region

End Class
