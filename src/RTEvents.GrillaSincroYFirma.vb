' Handles double-clicks on the shared grid DataGridView1 and the worker-sync, reader-listing and
' signature inputs of the RTEvents form. The grid has no fixed schema, so each double-click branch
' recognizes the loaded table by the header text of its leading columns. It then opens the
' matching editor or viewer, or downloads and opens a stored file. The tests run one after another
' without leaving the handler, and their header sets keep them apart. Listing a reader's users
' shares the form fields bIsConnected, iMachineNumber and lstaxCZKEM1(0), and needs this order:
' connect, disable the device, read, re-enable, then disconnect.
Imports zkemkeeper
Imports Microsoft.Office.Interop

Partial Public Class RTEvents
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the clicked row through CurrentRow rather than e.RowIndex, relying on the
    ''' double-clicked cell having become current.
    ''' </summary>
    Private Sub DataGridView1_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        If DataGridView1.ColumnCount < 1 Then Exit Sub
        If DataGridView1.RowCount < 1 Then Exit Sub
        ' Double-clicks on the column header row have no data row and are ignored.
        If e.RowIndex = -1 Then Exit Sub
        ' User table: a row whose first cell is blank, such as the new-row placeholder, is not
        ' opened.
        If DataGridView1.Columns(0).HeaderText = "codusuario" And Convert.ToString(DataGridView1.CurrentRow.Cells(0).Value) <> "" Then
            dblclick_trabaj(sender, e)
        End If


        ' Row-header double-clicks stop here, after the user branch, because the branches below
        ' read cell selection or Columns(e.ColumnIndex).
        If e.ColumnIndex = -1 Then Exit Sub

        ' Attendance is recognized by the upper-cased header order ID TRABAJADOR, DNI, NOMBRE, Nº
        ' FALTA; the payroll test below swaps NOMBRE and DNI, so column order alone tells the two
        ' tables apart.
        If DataGridView1.Columns(0).HeaderText.ToUpper = "ID TRABAJADOR" AndAlso _
        DataGridView1.Columns(1).HeaderText.ToUpper = "DNI" AndAlso _
        DataGridView1.Columns(2).HeaderText.ToUpper = "NOMBRE" AndAlso _
        DataGridView1.Columns(3).HeaderText.ToUpper = "Nº FALTA" Then
            dblclick_asist(sender, e)
        End If


        If DataGridView1.Columns(0).HeaderText.ToUpper = "ID TRABAJADOR" AndAlso _
        DataGridView1.Columns(1).HeaderText.ToUpper = "NOMBRE" AndAlso _
        DataGridView1.Columns(2).HeaderText.ToUpper = "DNI" AndAlso _
        DataGridView1.Columns(3).HeaderText.ToUpper = "SUELDO" Then
            dblclick_planilla(sender, e)
        End If
        ' Access-control records need all six headers in this exact order.
        If DataGridView1.Columns(0).HeaderText.ToUpper = "CODREGISTRO" AndAlso _
      DataGridView1.Columns(1).HeaderText.ToUpper = "ARCHIVO" AndAlso _
      DataGridView1.Columns(2).HeaderText.ToUpper = "ID TRABAJADOR" AndAlso _
      DataGridView1.Columns(3).HeaderText.ToUpper = "NUMERO DE JORNADA" AndAlso _
      DataGridView1.Columns(4).HeaderText.ToUpper = "NOMBRE" AndAlso _
      DataGridView1.Columns(5).HeaderText.ToUpper = "FECHA" Then
            dblclick_controlacceso(sender, e)
        End If

        ' Contract table, matched case-sensitively. Each cell is copied to the editor only when it
        ' is non-empty, otherwise the editor keeps its own default. Code columns go through CInt
        ' and contribution columns are passed as text.
        If DataGridView1.Columns(0).HeaderText = "codcontrato" Then
            Dim frm As New frmeditcontrato

            If DataGridView1.CurrentRow.Cells("codcontrato").Value <> "" Then
                frm.codcontrato = Convert.ToString(DataGridView1.CurrentRow.Cells("codcontrato").Value)
            End If
            If DataGridView1.CurrentRow.Cells("descripcion").Value <> "" Then
                frm.descripcion = CStr(DataGridView1.CurrentRow.Cells("descripcion").Value)

            End If
            If DataGridView1.CurrentRow.Cells("codtipplanilla").Value <> "" Then
                frm.codtipplanilla = CInt(DataGridView1.CurrentRow.Cells("codtipplanilla").Value)
            End If
            If DataGridView1.CurrentRow.Cells("codregimenpensionario").Value <> "" Then
                frm.codregimenpensionario = CInt(DataGridView1.CurrentRow.Cells("codregimenpensionario").Value)

            End If
            If DataGridView1.CurrentRow.Cells("codeps").Value <> "" AndAlso DataGridView1.CurrentRow.Cells("codeps").Value.ToString() <> "" Then
                frm.codeps = CInt(DataGridView1.CurrentRow.Cells("codeps").Value)

            End If

            If DataGridView1.CurrentRow.Cells("codregimensegsalud").Value <> "" Then
                frm.codregimensegsalud = CInt(DataGridView1.CurrentRow.Cells("codregimensegsalud").Value)

            End If

            If DataGridView1.CurrentRow.Cells("Aport.Reg.Pensionario").Value <> "" Then
                frm.aporteregpensionario = DataGridView1.CurrentRow.Cells("Aport.Reg.Pensionario").Value.ToString

            End If
            If DataGridView1.CurrentRow.Cells("Aport.Salud").Value <> "" Then
                frm.aporteregsalud = DataGridView1.CurrentRow.Cells("Aport.Salud").Value.ToString

            End If
            If DataGridView1.CurrentRow.Cells("Aport.Eps").Value <> "" Then
                frm.aporteeps = DataGridView1.CurrentRow.Cells("Aport.Eps").Value.ToString

            End If
            ' Modal, so this handler does not continue until the contract editor closes.
            frm.ShowDialog()
        End If


        ' Company table: three headers plus a logo2 column that holds the stored file reference.
        ' Only a double-click on the column headed Logo opens the logo.
        If DataGridView1.Columns(0).HeaderText = "ID_Empresa" AndAlso _
        DataGridView1.Columns(1).HeaderText = "Razon Social" AndAlso _
        DataGridView1.Columns(2).HeaderText = "RUC" AndAlso _
        DataGridView1.Columns.Contains("logo2") Then


            If DataGridView1.Columns(e.ColumnIndex).HeaderText <> "Logo" Then
                Exit Sub

            End If
            Dim base64 As String

            ' leerfilews fetches the stored content for the reference in logo2; an empty result
            ' means nothing is written or opened.
            base64 = leerfilews(Convert.ToString(DataGridView1.CurrentRow.Cells("logo2").Value))
            If base64 <> "" Then

                Try
                    ' Only the file name of the reference is kept, so the logo lands in the
                    ' current working directory. A reference with no file name makes
                    ' rutaarchivolocal throw, and the catch below reports it.
                    Dim rutalogo As String = rutaarchivolocal(Convert.ToString(DataGridView1.CurrentRow.Cells("logo2").Value))
                    ' The fetched text goes through UrlSafeBase64Decode and ConvertBase64toFile
                    ' writes it to rutalogo; the shell then opens that file with its associated
                    ' program.
                    ConvertBase64toFile(UrlSafeBase64Decode(base64), rutalogo)

                    System.Diagnostics.Process.Start(rutalogo)
                Catch ex As Exception
                    MsgBox("Error: " & ex.Message, MsgBoxStyle.Exclamation, Title)
                End Try
            End If
        End If


        ' Work-shift detail table: the color cell only gets a BackColor style, not a cell value,
        ' so any later reading of the chosen color must use Style.BackColor.
        If DataGridView1.Columns(0).HeaderText = "codjornada" AndAlso _
        DataGridView1.Columns(1).HeaderText = "codjornadadet" Then

            ' The double-clicked cell is the selected one, so Selected tells whether the click
            ' landed on the color cell.
            If CBool(DataGridView1.CurrentRow.Cells("color").Selected) = True Then
                Dim Result As DialogResult = ColorDialog1.ShowDialog()
                If Result <> Windows.Forms.DialogResult.Cancel Then
                    DataGridView1.CurrentRow.Cells("color").Style.BackColor = ColorDialog1.Color
                    ' Moving the current cell to the third column unselects the color cell, so its
                    ' new back color shows instead of the selection highlight.
                    DataGridView1.CurrentCell = DataGridView1.CurrentRow.Cells(2)
                End If
            End If

        End If

        ' Sede table: the hidden upd_marcadxsede column is added the first time and reused on
        ' later clicks, before the reader-selection dialog opens for the row's codsede.
        If DataGridView1.Columns(0).HeaderText = "codsede" And Convert.ToString(DataGridView1.CurrentRow.Cells(0).Value) <> "" Then

            Dim frm As selectmarcadorxsede

            If CType(DataGridView1.CurrentRow.Cells("Lector asociado").Selected, Boolean) = True Then
                If DataGridView1.Columns.Contains("upd_marcadxsede") = False Then

                    DataGridView1.Columns.Add("upd_marcadxsede", "upd_marcadxsede")

                End If

                frm = New selectmarcadorxsede
                DataGridView1.Columns("upd_marcadxsede").Visible = False
                frm.codsede = Convert.ToString(DataGridView1.CurrentRow.Cells("codsede").Value)
                frm.ShowDialog()

            End If
        End If
        ' Records with an img column use the same fetch, decode and open steps as the company
        ' logo, triggered only when the img cell is the one clicked.
        If DataGridView1.Columns(0).HeaderText = "codregistro" And DataGridView1.Columns.Contains("img") And Convert.ToString(DataGridView1.CurrentRow.Cells(0).Value) <> "" Then

            Dim base64 As String

            If CBool(DataGridView1.CurrentRow.Cells("img").Selected) = True Then
                base64 = leerfilews(DataGridView1.CurrentRow.Cells("img").Value.ToString())

                If base64 <> "" Then

                    Try
                        Dim rutaimg As String = rutaarchivolocal(DataGridView1.CurrentRow.Cells("img").Value.ToString())
                        ConvertBase64toFile(UrlSafeBase64Decode(base64), rutaimg)

                        System.Diagnostics.Process.Start(rutaimg)
                    Catch ex As Exception
                        MsgBox("Error: " & ex.Message, MsgBoxStyle.Exclamation, Title)
                    End Try
                End If
            End If
        End If

        ' Biometric record table: column 9 must be headed Lector and cell 11 must be non-empty
        ' before either the signature viewer or the overtime form can open.
        If DataGridView1.Columns(0).HeaderText = "codregistrobt" AndAlso DataGridView1.Columns(9).HeaderText.ToUpper = "Lector".ToUpper AndAlso Convert.ToString(DataGridView1.CurrentRow.Cells(11).Value) <> "" Then
            If DataGridView1.Columns.Contains("Firma") = True Then

                If CBool(DataGridView1.CurrentRow.Cells("Firma").Selected) = True Then
                    ' The default formimagen instance is shown first, then given the worker ID and
                    ' loaded; hiding btnbrowser leaves the signature view-only.
                    formimagen.Show()
                    formimagen.idusuario = Convert.ToString(DataGridView1.CurrentRow.Cells("Id Trabajador").Value)
                    formimagen.cargarimagen()
                    formimagen.btnbrowser.Visible = False
                End If
            End If

            ' Only Tip.Reg texts containing "+", "No identificado", "Definido como" or
            ' "Establecido como" open the overtime form; any other registration type does nothing.
            If CBool(DataGridView1.CurrentRow.Cells("Tip.Reg").Selected) = True AndAlso DataGridView1.CurrentRow.Cells("Tip.Reg").Value <> "" Then
                If DataGridView1.CurrentRow.Cells("Tip.Reg").Value.ToString().Contains("+") = True Or _
                    DataGridView1.CurrentRow.Cells("Tip.Reg").Value.ToString().Contains("No identificado") = True Or _
                    DataGridView1.CurrentRow.Cells("Tip.Reg").Value.ToString().Contains("Definido como") = True Or _
                    DataGridView1.CurrentRow.Cells("Tip.Reg").Value.ToString().Contains("Establecido como") = True Then

                    ' A blank entry time is taken to mean the worker has no schedule that day, so
                    ' the form is not opened.
                    If DataGridView1.CurrentRow.Cells("HrioIng").Value = "" Then
                        MsgBox("El trabajador no tiene horario asignado en esta fecha", MsgBoxStyle.Exclamation, Title)
                        Exit Sub
                    End If

                    ' An open form named formhoraextra is closed through its My.Forms default
                    ' instance before a new instance is built.
                    If My.Application.OpenForms("formhoraextra") IsNot Nothing Then
                        My.Forms.formhoraextra.Close()

                    End If
                    Dim frm As New formhoraextra
                    frm.trabajador = CStr(DataGridView1.CurrentRow.Cells("Trabajador").Value)
                    frm.enrollnumber = CStr(DataGridView1.CurrentRow.Cells("Id Trabajador").Value)
                    frm.fecha = CStr(DataGridView1.CurrentRow.Cells("Registro").Value)
                    frm.hora = CStr(DataGridView1.CurrentRow.Cells("Hora").Value)

                    If DataGridView1.CurrentRow.Cells("HrioIng").Value <> "" AndAlso Convert.ToString(DataGridView1.CurrentRow.Cells("HrioIng").Value) <> "" Then
                        ' Schedule times are reduced to a time of day; for example, a cell holding
                        ' 8:30 AM becomes "08:30:00".
                        frm.hrioing = Convert.ToDateTime(DataGridView1.CurrentRow.Cells("HrioIng").Value).ToString("HH:mm:ss")
                    End If


                    If DataGridView1.CurrentRow.Cells("HrioSal").Value <> "" AndAlso Convert.ToString(DataGridView1.CurrentRow.Cells("HrioSal").Value) <> "" Then
                        frm.hriosal = Convert.ToDateTime(DataGridView1.CurrentRow.Cells("HrioSal").Value).ToString("HH:mm:ss")
                    End If

                    frm.codregistro = Convert.ToString(DataGridView1.CurrentRow.Cells("codregistrobt").Value)

                    ' sigdia1 and sigdia2 are always converted, while sigdia3 through sigdia8 are
                    ' set only when non-empty and otherwise keep the form's defaults.
                    frm.sigdia1 = CInt(DataGridView1.CurrentRow.Cells("sigdia1").Value)
                    frm.sigdia2 = CInt(DataGridView1.CurrentRow.Cells("sigdia2").Value)

                    If DataGridView1.CurrentRow.Cells("sigdia3").Value <> "" Then
                        frm.sigdia3 = CInt(DataGridView1.CurrentRow.Cells("sigdia3").Value)
                    End If

                    If DataGridView1.CurrentRow.Cells("sigdia4").Value <> "" Then
                        frm.sigdia4 = CInt(DataGridView1.CurrentRow.Cells("sigdia4").Value)
                    End If

                    If DataGridView1.CurrentRow.Cells("sigdia5").Value <> "" Then
                        frm.sigdia5 = CInt(DataGridView1.CurrentRow.Cells("sigdia5").Value)
                    End If
                    If DataGridView1.CurrentRow.Cells("sigdia6").Value <> "" Then
                        frm.sigdia6 = CInt(DataGridView1.CurrentRow.Cells("sigdia6").Value)
                    End If
                    If DataGridView1.CurrentRow.Cells("sigdia7").Value <> "" Then
                        frm.sigdia7 = CInt(DataGridView1.CurrentRow.Cells("sigdia7").Value)
                    End If
                    If DataGridView1.CurrentRow.Cells("sigdia8").Value <> "" Then
                        frm.sigdia8 = CInt(DataGridView1.CurrentRow.Cells("sigdia8").Value)
                    End If
                    frm.def_manual = CStr(DataGridView1.CurrentRow.Cells("Tip.Reg").Value)
                    ' endload runs after every property is assigned and before ShowDialog, so it
                    ' sees the complete record.
                    frm.endload()
                    frm.ShowDialog()
                End If

            End If

        End If
    End Sub

    ''' <summary>
    ''' Keeps only the file-name part and resolves it against the current working directory; for
    ''' example, "docs/x.jpg" gives x.jpg in that directory. An empty or null name raises
    ''' ArgumentException.
    ''' </summary>
    Private Function rutaarchivolocal(ByVal archivo As String) As String
        Dim nombre As String = System.IO.Path.GetFileName(archivo)
        If String.IsNullOrEmpty(nombre) Then
            Throw New ArgumentException("archivo")
        End If
        Return System.IO.Path.GetFullPath(nombre)
    End Function

    ''' <summary>
    ''' Handling DataError suppresses the grid's default error dialog. The exception is dropped and
    ''' only the context flags, such as Formatting or Commit, are shown in lblfecha.
    ''' </summary>
    Private Sub DataGridView1_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles DataGridView1.DataError
        lblfecha.Text = CType(e.Context, System.Enum).ToString
    End Sub

    ' A value the program sets in the cell being edited, with nothing typed, is shown in its editor;
    ' under Mono the editor's old text would otherwise be written back when the cell is left.
    Private Sub DataGridView1_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellValueChanged
        Dim c = DataGridView1.CurrentCell
        ' Only the current cell qualifies, and only when no user input is pending; a dirty editor
        ' keeps the typed text.
        If c IsNot Nothing AndAlso c.RowIndex = e.RowIndex AndAlso c.ColumnIndex = e.ColumnIndex AndAlso DataGridView1.IsCurrentCellInEditMode AndAlso Not DataGridView1.IsCurrentCellDirty Then DataGridView1.RefreshEdit()
    End Sub

    Private Sub btndescargarreg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btndescargarreg.Click


    End Sub

    Private Sub btnlstlog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnlstlog.Click

    End Sub

    ''' <summary>
    ''' The Connect button is first enabled, then disabled again while sede sync is checked, so its
    ''' state always follows the checkbox.
    ''' </summary>
    Private Sub chksincrosede_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chksincrosede.CheckStateChanged

        btnConnect.Enabled = True
        If chksincrosede.Checked = True Then

            btnConnect.Enabled = False
        Else
        End If
    End Sub

    Private Sub chlstlector_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chlstlector.SelectedIndexChanged
        ' When sync action 2 is chosen, the reader list becomes single-choice: every other item is
        ' unchecked. The previously listed user IDs are cleared so they are not mixed with another
        ' reader's.
        If cbosincroaccion.SelectedIndex = 2 Then

            cbosincrotrabl.Items.Clear()
            For i = 0 To chlstlector.Items.Count - 1
                If i <> chlstlector.SelectedIndex Then
                    chlstlector.SetItemChecked(i, False)
                End If
            Next
        Else

        End If
    End Sub

    Private Sub chktrabsincro_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chktrabsincro.CheckedChanged

        ' Checking loads every user from dtusugral into the combo; unchecking unbinds the combo so
        ' no stale list remains.
        If chktrabsincro.Checked = True Then
            cbosincrotrab.Enabled = True
            llenarcbo(cbosincrotrab, dtusugral, "", False)

        ElseIf chktrabsincro.Checked = False Then

            cbosincrotrab.DataSource = Nothing
            cbosincrotrab.Enabled = False

        End If
    End Sub

    Private Sub cbosincrotrab_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbosincrotrab.KeyUp

        ' Navigation and confirm keys skip the rebuild, so moving through the dropdown does not
        ' reset the list or the typed text.
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Up Or _
           e.KeyCode = Keys.ShiftKey Or e.KeyCode = Keys.Home Or e.KeyCode = Keys.End Then
            ' Do nothing for these keys.
            Exit Sub
        End If

        ' The DataSource is cleared first, because Items cannot be cleared while the combo is
        ' data-bound.
        cbosincrotrab.DataSource = Nothing


        cbosincrotrab.Items.Clear()

        ' Builds an empty table with dtusugral's schema and copies in rows whose upper-cased
        ' nombre contains the typed text; for example, typing "ana" matches "JULIANA".
        Dim lDatTable As DataTable
        lDatTable = New DataTable
        For Each result As DataColumn In dtusugral.Columns
            lDatTable.Columns.Add(result.ColumnName, result.DataType)
        Next

        For Each result As DataRow In dtusugral.Rows
            Dim strname As String

            strname = result.Item("nombre").ToString.ToUpper

            If strname.Contains(cbosincrotrab.Text.ToUpper) Then
                lDatTable.Rows.Add(result.ItemArray)
            End If
        Next

        ' Filtering starts at two characters and skips the placeholder "Por usuario"; with one
        ' character or the placeholder, the full list is restored.
        If Len(cbosincrotrab.Text) > 1 And cbosincrotrab.Text <> "Por usuario" Then
            llenarcbo(cbosincrotrab, lDatTable, "", False)

        Else

            llenarcbo(cbosincrotrab, dtusugral, "", False)
        End If

        ' Rebinding resets the caret, so it is moved after the typed text and typing can continue.
        cbosincrotrab.SelectionStart = cbosincrotrab.Text.Length + 1

        ' A short result, such as two matches, is dropped down at once for quick picking.
        If cbosincrotrab.Items.Count < 3 Then
            cbosincrotrab.DroppedDown = True
            Me.Cursor = Cursors.Default
        End If
    End Sub

    Private Sub btnlistarusu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnlistarusu.Click
        ' Checks run in order: a reader must be checked, no connection may already be open, and
        ' the user must confirm.
        If chlstlector.CheckedItems.Count <= 0 Then
            MsgBox("Debe seleccionar un lector")
            Exit Sub
        End If

        If bIsConnected = True Then
            MsgBox("El sistema ya se encuentra conectado a un lector, por favor desconectarse")
            Exit Sub
        End If

        If MsgBox("Se va a conectar a un lector y listar los trabajadores registrados ¿desea proceder?", MsgBoxStyle.YesNo, "Confirmacion") = MsgBoxResult.No Then
            Exit Sub
        End If
        iMachineNumber = 1


        Dim lobjregistros As DataTable
        Dim strid As String = ""

        ' The loop leaves after the first checked item, so only that reader is used; column 1 of
        ' its row holds the idmarcador used in the lookup below.
        For i As Integer = 0 To chlstlector.CheckedItems.Count - 1


            strid = chlstlector.CheckedItems(i).Row.ItemArray(1).ToString 'recupero el campo id del objeto drv de la tabla temporal "tablatxt"
            Exit For
        Next


        lobjregistros = chlstlector.DataSource
        ' The id is embedded in quotes in a DataTable.Select filter on the list's bound table.
        Dim lMatches() As DataRow = lobjregistros.Select("idmarcador='" & strid & "'")
        If Not lobjregistros.Rows.Count > 0 Or Not lMatches.Length > 0 Then
            MsgBox("No se puedo obtener los datos del marcador", MsgBoxStyle.Exclamation, Title)
            Exit Sub
        End If


        ' Column 4 of the matched reader row is passed to con_lector as a Short and also chooses
        ' the user-reading call below.
        bIsConnected = con_lector(CStr(lMatches(0).ItemArray(2)), lMatches(0).ItemArray(3), CShort(lMatches(0).ItemArray(4)))

        If bIsConnected = True Then

            Dim sdwEnrollNumber As String = "0"
            Dim Name As String = ""
            Dim Password As String = ""
            Dim iPrivilege As Integer
            Dim bEnabled As Boolean
            Try

                ' The device is disabled during the read. ReadAllUserID loads the user list into
                ' the SDK, and each True return of the Get loop yields the next enroll number.
                lstaxCZKEM1(0).EnableDevice(iMachineNumber, False)
                lstaxCZKEM1(0).ReadAllUserID(iMachineNumber)

                ' Value 2 uses GetAllUserInfo; any other value uses SSR_GetAllUserInfo followed by
                ' BatchUpdate and RefreshData.
                If lMatches(0).ItemArray(4) = 2 Then
                    While lstaxCZKEM1(0).GetAllUserInfo(iMachineNumber, sdwEnrollNumber, Name, Password, iPrivilege, bEnabled)
                        cbosincrotrabl.Items.Add(sdwEnrollNumber)
                    End While
                Else
                    While lstaxCZKEM1(0).SSR_GetAllUserInfo(iMachineNumber, sdwEnrollNumber, Name, Password, iPrivilege, bEnabled)
                        cbosincrotrabl.Items.Add(sdwEnrollNumber)
                    End While
                    lstaxCZKEM1(0).BatchUpdate(iMachineNumber)
                    lstaxCZKEM1(0).RefreshData(iMachineNumber)
                End If

                ' Re-enabling comes before disconnecting, and clearing bIsConnected lets a later
                ' listing or connection proceed.
                lstaxCZKEM1(0).EnableDevice(iMachineNumber, True)

                lstaxCZKEM1(0).Disconnect()
                bIsConnected = False
                MsgBox("Se finalizo el proceso de conexion al lecotr y listaron los trabajadores")

                If cbosincrotrabl.Items.Count > 0 Then
                    cbosincrotrabl.SelectedIndex = 0
                End If


            Catch ex As Exception
                MsgBox("Error: " & ex.Message, MsgBoxStyle.Exclamation, "error")
                ' On failure the device is re-enabled and disconnected the same way; these calls
                ' sit outside the Try, so an error here propagates.
                lstaxCZKEM1(0).EnableDevice(iMachineNumber, True)
                lstaxCZKEM1(0).Disconnect()
                bIsConnected = False

            End Try

        Else
            ' A failed connection shows the shared msg text.
            MsgBox(msg, MsgBoxStyle.Exclamation, "Error")

        End If
    End Sub

    Private Sub cbosincrotrab_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbosincrotrab.DropDownClosed
        ' An empty result is unbound when the dropdown closes.
        If cbosincrotrab.Items.Count < 1 Then

            cbosincrotrab.DataSource = Nothing

        End If
    End Sub

    Private Sub btnfirma_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnfirma.Click
        ' If the dialog is cancelled, rutafirma keeps any earlier path, so the previous signature
        ' is reloaded.
        OpenFileDialog1.Filter = "user(*.jpg)|*.jpg"
        OpenFileDialog1.FileName = "firma.jpg"

        If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            rutafirma = OpenFileDialog1.FileName

        End If
        If rutafirma <> "" Then
            Dim anterior As System.Drawing.Image = btnfirma.BackgroundImage
            ' Loading from a memory copy of the bytes leaves the file free, unlike Image.FromFile,
            ' and the old image is disposed only after the replacement is assigned.
            btnfirma.BackgroundImage = System.Drawing.Image.FromStream(New IO.MemoryStream(IO.File.ReadAllBytes(rutafirma)))
            If anterior IsNot Nothing Then anterior.Dispose()
            btnfirma.Text = ""
        End If
    End Sub

    Private Sub txthuellabin_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txthuellabin.GotFocus
        ' "Huella Detectada" is a gray placeholder that is cleared when the box gains focus.
        If txthuellabin.Text = "Huella Detectada" Then
            txthuellabin.ForeColor = Color.Black
            txthuellabin.Text = ""
        End If
    End Sub

    Private Sub txthuellabin_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txthuellabin.LostFocus
        ' The placeholder returns only when the box is left empty.
        If txthuellabin.Text.Length = 0 Then
            txthuellabin.ForeColor = Color.Gray
            txthuellabin.Text = "Huella Detectada"
        End If
    End Sub
End Class
