''' <summary>
''' Edits the application settings kept in configuracion.ini in the startup folder. On load, each
''' control is filled from one INI key. Connection, SMB credential and SMTP password values pass
''' through regretexto, while paths and the other SMTP values are shown as stored. Saving writes
''' every control back to the same keys, passing the same fields through cambiartexto. It then
''' rewrites the alert address list, calls leerconexion and closes. Cancel closes the form without
''' writing anything.
''' </summary>
Public Class configuracion

    Public Sub New()

        ' Llamada necesaria para el Diseñador de Windows Forms.
        Application.EnableVisualStyles()
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().

    End Sub


    Private Sub frmProfileIni_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ficheroIni As String = Application.StartupPath & "\configuracion.ini"
        Dim intos As Integer = 0
        Dim debugapp As Int16 = 0
        Try
            ' IniGet is given an empty default, so a missing or non-numeric value makes
            ' Convert.ToInt32 throw. The empty Catch then leaves debug with whatever value it
            ' already held.
            debug = Convert.ToInt32(mINI.IniGet(ficheroIni, "Comportamiento", "DbgApp", ""))
        Catch ex As Exception
        End Try

        Try
            ' If the key is absent or not a number, intos stays 0 and the first detection mode is
            ' selected.
            intos = Convert.ToInt32(mINI.IniGet(ficheroIni, "Comportamiento", "ModoDeteccion", ""))
        Catch ex As Exception
        End Try
        ' Only 0 selects the first mode; any other number selects the second. For example, a
        ' stored 1 or 2 both check rdbdeteccion2.
        If intos = 0 Then
            rdbdeteccion1.Checked = True
            rdbdeteccion2.Checked = False
        Else
            rdbdeteccion2.Checked = True
            rdbdeteccion1.Checked = False
        End If

        ' Any nonzero debug value converts to True here, so the checkbox is ticked.
        If debug Then
            chkdebug.Checked = True
        Else
            chkdebug.Checked = False
        End If

        txtserver.Text = regretexto(mINI.IniGet(ficheroIni, "Conexion", "Ruta", ""))
        txtuser.Text = regretexto(mINI.IniGet(ficheroIni, "Conexion", "Usuario", ""))
        txtpass.Text = regretexto(mINI.IniGet(ficheroIni, "Conexion", "Clave", ""))
        txtbase.Text = regretexto(mINI.IniGet(ficheroIni, "Conexion", "Base", ""))
        txtport.Text = regretexto(mINI.IniGet(ficheroIni, "Conexion", "Port", ""))

        txtsmbhost.Text = regretexto(mINI.IniGet(ficheroIni, "Aut_smb", "win_host", ""))
        txtwinusu.Text = regretexto(mINI.IniGet(ficheroIni, "Aut_smb", "win_us", ""))
        txtwinpass.Text = regretexto(mINI.IniGet(ficheroIni, "Aut_smb", "win_ps", ""))

        txtrutapermiso.Text = mINI.IniGet(ficheroIni, "Ruta_smb", "Carpeta", "")
        txtformatopermiso.Text = mINI.IniGet(ficheroIni, "Ruta_smb", "Formato", "")
        txtrutahuella.Text = mINI.IniGet(ficheroIni, "Ruta_smb", "Huella", "")
        txtrutaboleta.Text = mINI.IniGet(ficheroIni, "Ruta_smb", "Boleta", "")


        txtsmtphost.Text = mINI.IniGet(ficheroIni, "Aut_smtp", "mail_host", "")
        txtsmtpusu.Text = mINI.IniGet(ficheroIni, "Aut_smtp", "mail_us", "")
        txtsmtppass.Text = regretexto(mINI.IniGet(ficheroIni, "Aut_smtp", "mail_ps", ""))
        cbosmtpport.Text = mINI.IniGet(ficheroIni, "Aut_smtp", "mail_prt", "")
        txtsmtpenv.Text = mINI.IniGet(ficheroIni, "Aut_smtp", "mail_env", "")
    End Sub

    Private Sub btnguardar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnguardar.Click
        Dim jornada As Int32 = 0
        Dim debugapp As Int16 = 0
        Dim ficheroIni As String = Application.StartupPath & "\configuracion.ini"
        Dim cadena(), correos, correos2 As String
        Dim num As Integer

        ' Maps the radio choice back to the numbers the loader expects: 0 for the first mode, 1
        ' for the second.
        If rdbdeteccion1.Checked = True Then
            jornada = 0
        Else
            jornada = 1
        End If

        mINI.IniWrite(ficheroIni, "Comportamiento", "ModoDeteccion", jornada.ToString)

        ' Stored as 1 or 0 so that the Convert.ToInt32 read in the load handler succeeds on the
        ' next open.
        If chkdebug.Checked Then
            debugapp = 1
        Else
            debugapp = 0
        End If

        mINI.IniWrite(ficheroIni, "Comportamiento", "DbgApp", debugapp.ToString)

        ' These fields pass through cambiartexto, mirroring the regretexto applied to the same
        ' keys on load. A field wrapped on one side but not the other would not round-trip.
        mINI.IniWrite(ficheroIni, "Conexion", "Ruta", cambiartexto(txtserver.Text))
        mINI.IniWrite(ficheroIni, "Conexion", "Usuario", cambiartexto(txtuser.Text))
        mINI.IniWrite(ficheroIni, "Conexion", "Clave", cambiartexto(txtpass.Text))
        mINI.IniWrite(ficheroIni, "Conexion", "Base", cambiartexto(txtbase.Text))
        mINI.IniWrite(ficheroIni, "Conexion", "Port", cambiartexto(txtport.Text))

        mINI.IniWrite(ficheroIni, "Aut_smb", "win_host", cambiartexto(txtsmbhost.Text))
        mINI.IniWrite(ficheroIni, "Aut_smb", "win_us", cambiartexto(txtwinusu.Text))
        mINI.IniWrite(ficheroIni, "Aut_smb", "win_ps", cambiartexto(txtwinpass.Text))

        ' The folder paths and format are written exactly as typed.
        mINI.IniWrite(ficheroIni, "Ruta_smb", "Carpeta", txtrutapermiso.Text)
        mINI.IniWrite(ficheroIni, "Ruta_smb", "Formato", txtformatopermiso.Text)
        mINI.IniWrite(ficheroIni, "Ruta_smb", "Huella", txtrutahuella.Text)
        mINI.IniWrite(ficheroIni, "Ruta_smb", "Boleta", txtrutaboleta.Text)


        mINI.IniWrite(ficheroIni, "Aut_smtp", "mail_host", txtsmtphost.Text)
        mINI.IniWrite(ficheroIni, "Aut_smtp", "mail_us", txtsmtpusu.Text)
        mINI.IniWrite(ficheroIni, "Aut_smtp", "mail_ps", cambiartexto(txtsmtppass.Text))
        mINI.IniWrite(ficheroIni, "Aut_smtp", "mail_prt", cbosmtpport.Text)
        mINI.IniWrite(ficheroIni, "Aut_smtp", "mail_env", txtsmtpenv.Text)

        correos = ""
        correos2 = ""
        cadena = txtsmtpenv.Text.Split(","c)
        num = cadena.Length
        For Each correos2 In cadena
            correos = correos + correos2 + vbNewLine
        Next

        escribirtxt("correos", correos)

        ' Called only after every key has been written, so it runs after the new values are in the
        ' file.
        leerconexion()
        Me.Close()
    End Sub


    Private Sub txtFicIni_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragEnter
        ' Only file drops get the Copy cursor; any other dragged data leaves the effect unchanged.
        If (e.Data.GetDataPresent(DataFormats.FileDrop)) Then
            e.Effect = DragDropEffects.Copy
        End If
    End Sub

    Private Sub btncancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncancelar.Click
        Me.Close()
    End Sub


    ''' <summary>
    ''' All three browse buttons share FolderBrowserDialog1. Each one copies the selected path only
    ''' when the dialog returns OK.
    ''' </summary>
    Private Sub btnbrowser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnbrowser.Click
        Dim resultado As DialogResult
        resultado = FolderBrowserDialog1.ShowDialog()

        If resultado = Windows.Forms.DialogResult.OK Then
            txtrutapermiso.Text = FolderBrowserDialog1.SelectedPath
        End If
    End Sub

    Private Sub btnrutalog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnrutalog.Click
        Dim resultado As DialogResult
        resultado = FolderBrowserDialog1.ShowDialog()

        If resultado = Windows.Forms.DialogResult.OK Then
            txtrutahuella.Text = FolderBrowserDialog1.SelectedPath
        End If
    End Sub

    Private Sub btnrutaboleta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnrutaboleta.Click
        Dim resultado As DialogResult
        resultado = FolderBrowserDialog1.ShowDialog()

        If resultado = Windows.Forms.DialogResult.OK Then
            txtrutaboleta.Text = FolderBrowserDialog1.SelectedPath
        End If
    End Sub


    Private Sub txtsmtpenv_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtsmtpenv.MouseHover
        ' The tooltip text describes the comma-separated format that btnguardar_Click splits on.
        ToolTip1.Show("Ingrese los correos, separados por coma, al cual se les enviara las alertas." + Environment.NewLine + _
                      "Ej.: correo1@correo.com,correo2@correo.com", txtsmtpenv)
    End Sub
End Class
