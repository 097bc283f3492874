' Handles the attendance devices listed in a marker table, which needs the columns idmarcador,
' nombre, ip, puerto and tipo. LstRegMarcador visits each row, connects with con_lector, downloads
' users and attendance marks, and returns the marks filtered by date range and optional user
' number. sta_SetTZInfo writes time ranges to the devices and is always followed by
' sta_SetUserTZStr, both from Button1 and from control_de_acceso. Around these sit menu and grid
' handlers for Excel column templates, installing the efnservicio Windows service, picking the
' Boleta folder, and locking a checkbox column while editing the company grid. Each device is
' released with discon_lector before the next one is processed.
Partial Public Class RTEvents
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Builds one row per matching attendance mark, with columns codmachine, enrollnumber, nombre
    ''' and fecha, all as text. Devices where con_lector fails are skipped without a message. An
    ''' enrollnumb of 0 keeps every user; codsede is not read.
    ''' </summary>
    Public Function LstRegMarcador(ByVal f1 As Date, ByVal f2 As Date, ByVal dtmarcador As DataTable, Optional ByVal enrollnumb As Integer = 0, Optional ByVal codsede As Integer = 0) As DataTable

        Dim idErrorCode As Integer
        Dim iTMachineNumber As Integer
        Dim iEMachineNumber As Integer
        Dim iVerifyMode As Integer
        Dim iInOutMode As Integer
        Dim sCardnumber As String
        Dim sName As String
        Dim sPassword As String
        Dim Privilege As Integer
        Dim Enabled As Boolean
        Dim MachineNumber As Integer
        Dim Day_Renamed As Integer
        Dim Year As Integer
        Dim Month As Integer
        Dim Minute As Integer
        Dim iWorkcode As Integer
        Dim Second As Integer
        Dim Hour As Integer
        Dim sDateTime As String
        Dim fecha As Date


        sPassword = ""
        sName = ""
        sCardnumber = ""
        Privilege = Nothing
        sDateTime = ""
        ' Every early return gives back this empty table with its four columns, so callers can
        ' bind the result without checking for Nothing.
        Dim dtnot As New DataTable
        dtnot.Clear()
        dtnot.Columns.Add("codmachine", GetType(String))
        dtnot.Columns.Add("enrollnumber", GetType(String))
        dtnot.Columns.Add("nombre", GetType(String))
        dtnot.Columns.Add("fecha", GetType(String))

        ' Checks for missing required columns first, then for an empty list; each failure shows a
        ' message box and stops the whole load.
        If Not dtmarcador.Columns.Contains("idmarcador") Or Not dtmarcador.Columns.Contains("nombre") Or Not dtmarcador.Columns.Contains("ip") Or Not dtmarcador.Columns.Contains("puerto") Or Not dtmarcador.Columns.Contains("tipo") Then
            MsgBox("tabla de marcadores incorrectar la operacion no puede contunuar", MsgBoxStyle.Critical, "Cargando Registros")
            Return dtnot
        End If

        If dtmarcador.Rows.Count = 0 Then
            MsgBox("No se pudo obtener la lista de marcadores", MsgBoxStyle.Exclamation, "Cargando Registros")
            Return dtnot
        End If

        If dtmarcador.Columns.Count = 0 Then
            MsgBox("No se pudo obtener la lista de marcadores", MsgBoxStyle.Exclamation, "Cargando Registros")
            Return dtnot
        End If


        For r As Integer = 0 To dtmarcador.Rows.Count - 1


            ' A new user-number-to-name map is built for each device, so names from one device
            ' never label marks from another. Because it is declared As Object, calls on it are
            ' late-bound.
            Dim hash As Object = New Dictionary(Of Integer, String)

            ' The device is disabled before its buffer is read and is enabled again once reading
            ' finishes or fails.
            If con_lector(dtmarcador.Rows(r).Item("ip"), dtmarcador.Rows(r).Item("puerto"), dtmarcador.Rows(r).Item("tipo")) Then
                lstaxCZKEM1(0).EnableDevice(iMachineNumber, False)

                'traemos todo de data al reloj tempora
                If lstaxCZKEM1(0).ReadGeneralLogData(1) Then

                    escribirlog(My.Application.Info.DirectoryPath + "\log\efnlog", "Data descargada en temporal")
                    lstaxCZKEM1(0).EnableDevice(dtmarcador.Rows(r).Item("idmarcador"), False)
                    escribirlog(My.Application.Info.DirectoryPath + "\log\efnlog", "creando lista de usuarios ")

                    ' Devices of tipo "2" use GetAllUserInfo and GetGeneralLogData, and all others
                    ' use the SSR_ versions. The two branches below differ only in which call
                    ' fills the variables.
                    If dtmarcador.Rows(r).Item("tipo") = "2" Then
                        ' Each call returns the next user until the list runs out. Dictionary.Add
                        ' throws if a user number is already in the map.
                        While lstaxCZKEM1(0).GetAllUserInfo(dtmarcador.Rows(r).Item("idmarcador"), MachineNumber, sName, sPassword, Privilege, Enabled)
                            hash.Add(MachineNumber, sName)
                        End While
                    Else
                        While lstaxCZKEM1(0).SSR_GetAllUserInfo(dtmarcador.Rows(r).Item("idmarcador"), MachineNumber, sName, sPassword, Privilege, Enabled)
                            hash.Add(MachineNumber, sName)
                        End While
                    End If

                    If dtmarcador.Rows(r).Item("tipo") = "2" Then

                        While lstaxCZKEM1(0).GetGeneralLogData(dtmarcador.Rows(r).Item("idmarcador"), iTMachineNumber, MachineNumber, iEMachineNumber, iVerifyMode, iInOutMode, Year, Month, Day_Renamed, Hour, Minute)

                            ' The mark's date, built without a time, is used only for the range
                            ' check below.
                            fecha = Convert.ToDateTime(Year & "/" & Month & "/" & Day_Renamed)

                            ' With enrollnumb set to 15, for example, a mark from user 22 is
                            ' skipped, and a mark from user 15 goes on to the date check.
                            If enrollnumb > 0 Then

                                If enrollnumb <> MachineNumber Then
                                    Continue While
                                End If

                            End If


                            ' f1 and f2 are turned into dd/MM/yyyy text and parsed back, which
                            ' drops their time of day. A mark at 18:00 on the f2 day then still
                            ' falls inside the range because only dates are compared.
                            If (fecha < (Convert.ToDateTime(f1.ToString("dd/MM/yyyy"))) Or fecha > Convert.ToDateTime(f2.ToString("dd/MM/yyyy"))) Then
                                Continue While
                            End If

                            ' The name falls back to the user number when the device has no user
                            ' record for it.
                            sName = MachineNumber.ToString

                            'Verificamos si existe el usuario ------------------------
                            If hash.ContainsKey(MachineNumber) Then sName = hash(MachineNumber)

                            ' Produces unpadded text. For example, day 5, month 3, hour 8, minute
                            ' 7 and second 9 give "5/3/<year> 8:7:9", which is parsed and written
                            ' back zero-padded as "05/03/<year> 08:07:09".
                            sDateTime = Day_Renamed.ToString & "/" & Month.ToString & "/" & Year.ToString & " " & Hour.ToString & ":" & Minute.ToString & ":" & Second.ToString

                            dtnot.Rows.Add(dtmarcador.Rows(r).Item("idmarcador"), MachineNumber.ToString, sName, Convert.ToDateTime(sDateTime).ToString("dd/MM/yyyy HH:mm:ss"))

                        End While

                    Else

                        ' The SSR_ call also returns seconds and a work code; the work code is
                        ' read but not stored.
                        While lstaxCZKEM1(0).SSR_GetGeneralLogData(dtmarcador.Rows(r).Item("idmarcador"), MachineNumber, iVerifyMode, iInOutMode, Year, Month, Day_Renamed, Hour, Minute, Second, iWorkcode)

                            fecha = Convert.ToDateTime(Year & "/" & Month & "/" & Day_Renamed)

                            If enrollnumb > 0 Then

                                If enrollnumb <> MachineNumber Then
                                    Continue While
                                End If

                            End If


                            ' Uses the same date-only range check as the tipo "2" branch.
                            If (fecha < (Convert.ToDateTime(f1.ToString("dd/MM/yyyy"))) Or fecha > Convert.ToDateTime(f2.ToString("dd/MM/yyyy"))) Then
                                Continue While
                            End If

                            sName = MachineNumber.ToString

                            'Verificamos si existe el usuario ------------------------
                            If hash.ContainsKey(MachineNumber) Then sName = hash(MachineNumber)

                            sDateTime = Day_Renamed.ToString & "/" & Month.ToString & "/" & Year.ToString & " " & Hour.ToString & ":" & Minute.ToString & ":" & Second.ToString

                            dtnot.Rows.Add(dtmarcador.Rows(r).Item("idmarcador"), MachineNumber.ToString, sName, Convert.ToDateTime(sDateTime).ToString("dd/MM/yyyy HH:mm:ss"))

                        End While

                    End If


                    escribirlog(My.Application.Info.DirectoryPath + "\log\efnlog", "Datos Importados correctamente")

                    lstaxCZKEM1(0).EnableDevice(iMachineNumber, True)

                    discon_lector(dtmarcador.Rows(r).Item("tipo"))

                    hash.Clear()

                Else

                    ' Runs when the device buffer could not be read. An error code of 0 is logged
                    ' as "no data returned" rather than as a failure.
                    lstaxCZKEM1(0).EnableDevice(iMachineNumber, True)
                    lstaxCZKEM1(0).GetLastError(idErrorCode)
                    If idErrorCode <> 0 Then
                        escribirlog(My.Application.Info.DirectoryPath + "\log\efnlog", "Reading data FROM terminal failed,ErrorCode: " + idErrorCode.ToString)
                    Else
                        escribirlog(My.Application.Info.DirectoryPath + "\log\efnlog", "No data FROM terminal returns!")
                    End If

                    discon_lector(dtmarcador.Rows(r).Item("tipo"))

                End If

            End If

        Next

        Return dtnot

    End Function


    Private Sub btnmarcartodos_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnmarcartodos.Click

        Dim b As Button = CType(sender, Button)

        Dim ki As Short
        For ki = 0 To chlstlector.Items.Count - 1

            If b.Text = "Marcar todos" Then
                chlstlector.SetItemChecked(ki, True)
            ElseIf b.Text = "Invertir seleccion" Then
                If chlstlector.GetItemCheckState(ki) = CheckState.Checked Then
                    chlstlector.SetItemChecked(ki, True)
                Else
                    chlstlector.SetItemChecked(ki, False)
                End If
            Else
                chlstlector.SetItemChecked(ki, False)
            End If

        Next

        If b.Text = "Marcar todos" Then
            b.Text = "Desmarcar todos"
        Else
            b.Text = "Marcar todos"
        End If

    End Sub

    ''' <summary>
    ''' Exports an empty table with only headers, giving the user the column layout expected for
    ''' attendance data.
    ''' </summary>
    Private Sub ExportarFormatoDeAsistenciaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExportarFormatoDeAsistenciaToolStripMenuItem.Click
        Dim _dtnot As New DataTable
        _dtnot.Columns.Add("Lector", GetType(String))
        _dtnot.Columns.Add("Id Trabajador", GetType(String))
        _dtnot.Columns.Add("Trabajador", GetType(String))
        _dtnot.Columns.Add("Fecha", GetType(String))
        _dtnot.Columns.Add("Hora", GetType(String))

        ExportarDatosExcelDatatable(_dtnot, "", "")
    End Sub

    ''' <summary>
    ''' Exports an empty table with the header layout for overtime data: worker id, date and
    ''' seconds.
    ''' </summary>
    Private Sub ExportarFormatoDeHorasExtraToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExportarFormatoDeHorasExtraToolStripMenuItem.Click
        Dim _dtnot As New DataTable

        _dtnot.Columns.Add("Id Trabajador", GetType(String))
        _dtnot.Columns.Add("Fecha", GetType(String))
        _dtnot.Columns.Add("Segundos", GetType(String))

        ExportarDatosExcelDatatable(_dtnot, "", "")

    End Sub

    Private Sub OpcionesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OpcionesToolStripMenuItem.Click

    End Sub

    ''' <summary>
    ''' Runs three shell commands in a fixed order: install with the .NET 2.0 InstallUtil, wait
    ''' three seconds, start the service, then set it to start automatically. All three run even if
    ''' installing fails. The messages report only the first step that failed, checked in that
    ''' order.
    ''' </summary>
    Private Sub InstalarDesinstalarServicioToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InstalarDesinstalarServicioToolStripMenuItem.Click

        Dim inicioservicio As Boolean
        Dim instalador As Boolean


        instalador = ejecutar_CMD_Shell("C:\WINDOWS\Microsoft.NET\Framework\v2.0.50727\InstallUtil.exe " + Chr(34) + System.Windows.Forms.Application.StartupPath + Chr(34) + "\efnservicio.exe")
        Threading.Thread.Sleep(3000)
        inicioservicio = ejecutar_CMD_Shell("net start efnservicio")
        Dim enautomatico As Boolean = ejecutar_CMD_Shell("sc config efnservicio start= auto")
        If instalador = False Then
            MsgBox("No se pudo instalar el servicio", MsgBoxStyle.Exclamation, Title)
        Else

            If inicioservicio = False Then
                MsgBox("Se instalo el servicio correctamente pero no se pudo iniciar", MsgBoxStyle.Exclamation, Title)
            Else
                If enautomatico = False Then
                    MsgBox("Se instalo e inicio el servicio correctamente pero no se pudo poner en automatico", MsgBoxStyle.Information, Title)
                Else
                    MsgBox("Se instalo el servicio correctamente", MsgBoxStyle.Information, Title)
                End If
            End If
        End If
    End Sub

    Private Sub DesinstalarServicioToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DesinstalarServicioToolStripMenuItem.Click
        ' A failed uninstall shows no message.
        If ejecutar_CMD_Shell("C:\WINDOWS\Microsoft.NET\Framework\v2.0.50727\InstallUtil.exe /u " + Chr(34) + Application.StartupPath + Chr(34) + "\efnservicio.exe") Then
            MsgBox("Se desinstalo el servicio correctamente")
        End If
    End Sub


    Private Sub NuevoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NuevoToolStripMenuItem.Click
        DataGridView1.Columns.Clear()
    End Sub


    ''' <summary>
    ''' Stores the chosen folder under section Ruta_smb, key Boleta, of configuracion.ini next to
    ''' the executable, and updates ruta so the change applies without rereading the file.
    ''' </summary>
    Private Sub CarpetaDeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CarpetaDeToolStripMenuItem.Click

        Dim pini As String
        pini = Application.StartupPath + "\configuracion.ini"

        If FolderBrowserDialog1.ShowDialog = DialogResult.OK Then

            mINI.IniWrite(pini, "Ruta_smb", "Boleta", FolderBrowserDialog1.SelectedPath)
            ruta = FolderBrowserDialog1.SelectedPath

        End If

    End Sub


    Private Sub generartxtsap()

    End Sub

    Private Sub modificarvista()

    End Sub


    Private Sub programaradicionalessap()

    End Sub

    Private Sub anularadicionalessap()

    End Sub

    ''' <summary>
    ''' Time ranges must be written to the devices before sta_SetUserTZStr runs, and both calls use
    ''' the same marker and range tables. The returned Result is not checked.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        Dim _dthorario As DataTable = creardatatablews("jornadaxusuario.rangos")
        Dim _dtmarcador As DataTable = CType(chelstmarcadores.DataSource, DataTable)
        Dim _dttiempo As DataTable = creardatatablews("jornadaxusuario.txh")
        Dim Result As Short

        Result = sta_SetTZInfo(_dtmarcador, _dthorario)


        sta_SetUserTZStr(_dtmarcador, _dthorario, _dttiempo)

    End Sub

    ''' <summary>
    ''' Acts only when the grid holds the company table, recognised by its first three headers plus
    ''' a logo2 column.
    ''' </summary>
    Private Sub DataGridView1_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellEndEdit

        If DataGridView1.Columns(0).HeaderText = "ID_Empresa" AndAlso DataGridView1.Columns(1).HeaderText = "Razon Social" AndAlso DataGridView1.Columns(2).HeaderText = "RUC" AndAlso DataGridView1.Columns.Contains("logo2") Then


            If DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value Is Nothing Then Exit Sub

            Dim celda As DataGridViewCheckBoxCell
            Select Case e.ColumnIndex
                ' When column 6 is edited to 1, the checkbox in column 7 is cleared and locked.
                ' Any other value unlocks it but leaves its current state. If column 7 is not a
                ' checkbox cell, only its value is changed.
                Case 6
                    celda = TryCast(DataGridView1.Rows(e.RowIndex).Cells(7), DataGridViewCheckBoxCell)
                    If DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = 1 Then
                        DataGridView1.Rows(e.RowIndex).Cells(7).Value = False

                        If Not celda Is Nothing Then celda.ReadOnly = True

                    Else
                        If Not celda Is Nothing Then celda.ReadOnly = False

                    End If

            End Select

        End If


    End Sub


    ''' <summary>
    ''' Repeats Button1's sequence without a button and returns True whatever the device calls
    ''' report.
    ''' </summary>
    Function control_de_acceso()

        Dim _dthorario As DataTable = creardatatablews("jornadaxusuario.rangos")
        Dim _dtmarcador As DataTable = CType(chelstmarcadores.DataSource, DataTable)
        Dim _dttiempo As DataTable = creardatatablews("jornadaxusuario.txh")


        Dim Result As Short = sta_SetTZInfo(_dtmarcador, _dthorario)

        sta_SetUserTZStr(_dtmarcador, _dthorario, _dttiempo)


        Return True
    End Function

    ''' <summary>
    ''' For each connected device, writes one time-zone slot per row of dthorario, numbered from 1.
    ''' The value is a 56-digit string, and the function always returns 1; failures only go to the
    ''' log. tipoabierto holds the type of the device currently connected, so it can be disconnected
    ''' before the next row or after the loop.
    ''' </summary>
    Public Function sta_SetTZInfo(ByVal dtmarcador As DataTable, ByVal dthorario As DataTable) As Short

        Dim result As Short = 0
        Dim rng As String = ""
        Dim h1, h2 As DateTime
        Dim tipoabierto As Object = Nothing

        For r As Integer = 0 To dtmarcador.Rows.Count - 1

            If tipoabierto IsNot Nothing Then discon_lector(tipoabierto)
            tipoabierto = Nothing

            If Not con_lector(dtmarcador.Rows(r).Item("ip"), dtmarcador.Rows(r).Item("puerto"), dtmarcador.Rows(r).Item("tipo")) Then
                Continue For
            Else
                tipoabierto = dtmarcador.Rows(r).Item("tipo")


                ' A range table with no rows or more than 49 rows is logged and nothing is written
                ' for that device, leaving slots 1–49 for data and slot 50 for the fixed value
                ' written after the loop.
                If dthorario.Rows.Count <= 0 Or dthorario.Rows.Count > 49 Then

                    escribirlog(My.Application.Info.DirectoryPath + "\efnlog", "Error, se exedio el limite de rangos: ")

                Else

                    For i As Integer = 0 To dthorario.Rows.Count - 1
                        rng = ""
                        ' A row with an empty h1 or h2 is logged and its slot is skipped, so later
                        ' rows keep their own slot numbers.
                        If dthorario.Rows(i).Item("h1") = "" Or dthorario.Rows(i).Item("h2") = "" Then
                            escribirlog(My.Application.Info.DirectoryPath + "\efnlog", "No se pudo obtener un horario en el marcador")
                        Else


                            h1 = Convert.ToDateTime(dthorario.Rows(i).Item("h1"))
                            h2 = Convert.ToDateTime(dthorario.Rows(i).Item("h2"))


                            ' Each line adds one 8-digit block, HHmm for the start and HHmm for
                            ' the end. The same block is repeated seven times, so h1 08:00 and h2
                            ' 17:30 give "08001730" seven times, 56 digits in all.
                            rng = rng & h1.Hour.ToString("00") & h1.Minute.ToString("00") & h2.Hour.ToString("00") & h2.Minute.ToString("00")
                            rng = rng & h1.Hour.ToString("00") & h1.Minute.ToString("00") & h2.Hour.ToString("00") & h2.Minute.ToString("00")
                            rng = rng & h1.Hour.ToString("00") & h1.Minute.ToString("00") & h2.Hour.ToString("00") & h2.Minute.ToString("00")
                            rng = rng & h1.Hour.ToString("00") & h1.Minute.ToString("00") & h2.Hour.ToString("00") & h2.Minute.ToString("00")
                            rng = rng & h1.Hour.ToString("00") & h1.Minute.ToString("00") & h2.Hour.ToString("00") & h2.Minute.ToString("00")
                            rng = rng & h1.Hour.ToString("00") & h1.Minute.ToString("00") & h2.Hour.ToString("00") & h2.Minute.ToString("00")
                            rng = rng & h1.Hour.ToString("00") & h1.Minute.ToString("00") & h2.Hour.ToString("00") & h2.Minute.ToString("00")


                            ' The device data is refreshed only after a successful write. On
                            ' failure, the error code from GetLastError picks the log message,
                            ' using the code's own labels: -12008 for the range limit, 4 for a bad
                            ' format, and anything else as a failed operation.
                            If lstaxCZKEM1(0).SetTZInfo(iMachineNumber, i + 1, rng) = True Then

                                lstaxCZKEM1(0).RefreshData(iMachineNumber)

                            Else

                                lstaxCZKEM1(0).GetLastError(result)


                                If result = (-12008) Then

                                    escribirlog(My.Application.Info.DirectoryPath + "\efnlog", "Error, se exedio el limite de rangos: " + result.ToString)

                                ElseIf result = 4 Then
                                    escribirlog(My.Application.Info.DirectoryPath + "\efnlog", "Error, formato incorrecto de timezone: " + result.ToString)

                                Else

                                    escribirlog(My.Application.Info.DirectoryPath + "\efnlog", "Error, operacion fallida: " + result.ToString)

                                End If
                            End If
                        End If
                    Next

                End If
            End If
        Next

        ' Fills slot 50 with 00:00–23:59 seven times, in the same block layout as above. It runs
        ' once, after the loop, before the last connected device is released below.
        lstaxCZKEM1(0).SetTZInfo(iMachineNumber, 50, "00002359000023590000235900002359000023590000235900002359")
        If tipoabierto IsNot Nothing Then discon_lector(tipoabierto)

        Return 1

    End Function

End Class
