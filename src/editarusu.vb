' Edits one worker record. The caller fills the public fields, which Load copies into the
' controls, and the combos are filled from web-service lists. Saving checks the user's level,
' reads combo IDs and checkbox flags, and sends everything through RTEvents.guardarusu. It then
' uploads any signature picked with btnfirma, whose path is kept in the outside variable rutafirma
' between the two handlers. Finally it refreshes the RTEvents user list and closes.
Imports System.IO

Public Class editarusu

    Public enrollnumber As String
    Public dni As String
    Public nombres As String
    Public codusu As String
    Public telefono As String
    Public correo As String
    Public passlogueo As String
    Public sueldo As String
    Public fnac As String
    Public fingres As String
    Public fcese As String
    Public sexo As String
    Public ecivil As String
    Public contrato As String = ""
    Public asigfam As String = "0"
    ''' <summary>
    ''' Shows the values the caller set and fills the combos from the lists the worker tab uses;
    ''' sex and civil status are picked by their description.
    ''' </summary>
    Private Sub editarusu_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        txtagnomb.Text = nombres
        txtagdni.Text = dni
        txtagcontr.Text = passlogueo
        txtagcell.Text = telefono
        txtagcorreo.Text = correo
        chkasigfam.Checked = (asigfam = "1")
        ' fnac must be exactly dd/MM/yyyy, or ParseExact throws. For example, "05/03/1990" becomes
        ' 5 March 1990.
        If fnac <> "" Then dtpagfnac.Value = Date.ParseExact(fnac, "dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture)
        llenarcbo_id(cboagsexo, creardatatablews("sexo.listsexo"), "descripcion", "idsexo", True, "1", "Seleccione")
        llenarcbo_id(cboestcivil, creardatatablews("estcivil.listestciv"), "descripcion", "idestcivil", True, "1", "Seleccione")
        llenarcbo_id(cbocargo, creardatatablews("cargos.lstcargo1&nom=%%"), "Cargo", "ID_Cargo", True, "1", "Seleccione")
        ' FindStringExact returns -1 when the text is absent, which leaves the combo unselected.
        ' On save the field is overwritten with the selected ID, not the description.
        If sexo <> "" Then cboagsexo.SelectedIndex = cboagsexo.FindStringExact(sexo)
        If ecivil <> "" Then cboestcivil.SelectedIndex = cboestcivil.FindStringExact(ecivil)
    End Sub
    Private Sub btnguardarus_Click(sender As System.Object, e As System.EventArgs) Handles btnguardarus.Click

        ' Only levels "1" and "2" may save. Any other level leaves before anything is read or
        ' sent.
        If nivel <> "1" And nivel <> "2" Then
            MsgBox("No tiene privilegios para modificar", MsgBoxStyle.Exclamation, Title)
            Exit Sub
        End If


        ' The "Seleccione" row counts as no choice and is sent as an empty string.
        If cboagsexo.SelectedIndex < 0 Or cboagsexo.Text = "Seleccione" Then
            sexo = ""
        Else
            sexo = cboagsexo.SelectedValue.ToString
        End If

        If cboestcivil.SelectedIndex < 0 Or cboestcivil.Text = "Seleccione" Then
            ecivil = ""
        Else
            ecivil = cboestcivil.SelectedValue.ToString
        End If

        Dim ok As String
        Dim afam As String = "0"
        Dim act As String = "0"

        ' Flags travel as the text "1" or "0", not as Boolean; Activo as its estadousuario code, "1" or "2".
        If chkasigfam.Checked = True Then
            afam = "1"
        Else
            afam = "0"
        End If

        If chkact.Checked = True Then
            act = "1"
        Else
            act = "2"
        End If
        ' IIf evaluates both branches, so SelectedValue is read even when nothing is picked. The
        ' result is "" or the chosen ID_Cargo.
        Dim cargo As String = IIf(cbocargo.SelectedIndex < 0 Or cbocargo.Text = "Seleccione", "", cbocargo.SelectedValue)
        ' The birth date goes out in the same dd/MM/yyyy format that Load parses.
        ok = RTEvents.guardarusu(codusu, enrollnumber, txtagnomb.Text, txtagdni.Text, txtagcontr.Text, txtagcell.Text, sexo, ecivil, txtagcorreo.Text, dtpagfnac.Value.ToString("dd/MM/yyyy"), cargo, afam, act)


        If ok Then
            MsgBox("Datos Actualizados", MsgBoxStyle.Information, Title)
        Else
            MsgBox("Error al guardar los datos del trabajdor", MsgBoxStyle.Exclamation, Title)
        End If

        Dim resp As Boolean

        If rutafirma <> "" Then
            If File.Exists(rutafirma) Then

                ' The file is stored remotely as firma_<enrollnumber>.jpg. Its contents are the
                ' file's Base64 text, made URL-safe.
                resp = escribirfilews("firma_" + enrollnumber + ".jpg", UrlSafeBase64Encode(ConvertFileToBase64(rutafirma)))

                If resp = 0 Then
                    MsgBox("No se pudo almacenar la firma", MsgBoxStyle.Exclamation, "Guardando Datos")
                Else
                    MsgBox("Se cambio la firma correctamente", MsgBoxStyle.Information, "Cambio de imagen")
                End If
            End If
            ' rutafirma is cleared even when the file is gone, so a later save does not try to
            ' upload it again.
            rutafirma = ""
        End If

        ' Calling the list button's handler reloads the users so the edit shows before the form
        ' closes.
        RTEvents.btnlistarusuarios_Click(sender, e)
        Me.Close()

    End Sub

    Private Sub btnfirma_Click(sender As System.Object, e As System.EventArgs) Handles btnfirma.Click
        'Establezco los filtros
        OpenFileDialog1.Filter = "user(*.jpg)|*.jpg"
        'selecciono un valor en el nombre del archivo 
        OpenFileDialog1.FileName = "firma.jpg"
        'Si se acepta el cuadro de dialogo se guarda la ruta elegida
        If (OpenFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
            rutafirma = OpenFileDialog1.FileName
        End If

        ' If the dialog was cancelled, rutafirma still holds any earlier pick, and that image is
        ' shown again.
        If rutafirma <> "" Then
            Dim anterior As System.Drawing.Image = btnfirma.BackgroundImage
            ' Loading from in-memory bytes leaves the file on disk unlocked. The old image is
            ' disposed only after it has been replaced.
            btnfirma.BackgroundImage = System.Drawing.Image.FromStream(New IO.MemoryStream(IO.File.ReadAllBytes(rutafirma)))
            If anterior IsNot Nothing Then anterior.Dispose()
            btnfirma.Text = ""
        End If

    End Sub

    Public Sub cargarimagen()
        Dim img As String
        ' An empty result means no signature is stored, and nothing happens.
        img = leerfilews("Firma_" & enrollnumber & ".jpg")

        If img <> "" Then
            Try

                ' The decoded file is written under a relative name, then opened with the program
                ' associated with .jpg. Any failure is shown in a message box.
                ConvertBase64toFile(UrlSafeBase64Decode(img), "Firma_" + enrollnumber + ".jpg")
                Process.Start("Firma_" & enrollnumber & ".jpg")

            Catch ex As Exception
                MsgBox("Error: " & ex.Message, MsgBoxStyle.Exclamation, Title)

            End Try

        End If
    End Sub

#Region "Caja Texto"


    Private Sub txtagnomb_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtagnomb.KeyPress
        limitartextotextbox("[0-9a-zA-ZñÑáéíóúÁÉÍÓÚ, ]", e)
    End Sub

    Private Sub txtagdni_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtagdni.KeyPress
        limitartextotextbox("[0-9a-zA-Z ]", e)
    End Sub

    ''' <summary>
    ''' This handler serves both the phone box and the password box: every key except digits and
    ''' control keys such as Backspace is dropped.
    ''' </summary>
    Private Sub txtagcell_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtagcell.KeyPress, txtagcontr.KeyPress
        If Not (Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar)) Then
            e.Handled = True
        End If
    End Sub
    Private Sub txtagcorreo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtagcorreo.KeyPress
        limitartextotextbox("[0-9a-zA-ZñÑáéíóúÁÉÍÓÚ.@]", e)
    End Sub
#End Region

End Class
