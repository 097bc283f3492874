' Manages users, cards and fingerprints on network readers through the SDK object lstaxCZKEM1(0),
' and drives a USB fingerprint scanner through zkfp2. tableusu_to_lector and borrarusulector each
' open their own connection from an IP and port, work through a DataTable row by row, then
' refresh, re-enable and disconnect. agregarusulector, listarusulector and the card and lock
' buttons instead rely on a connection already marked by bIsConnected and iMachineNumber. On the
' USB side, Conectar_usb lists devices, detectar_usb opens one and starts the DoCapture thread,
' and DoCapture signals each capture with MESSAGE_CAPTURED_OK. WndProc then draws the image and
' writes the base64 template to txthuellabin, and discon_lector_usb stops the thread through
' bIsTimeToDie before closing the device.
Imports Microsoft.Office.Interop
Imports System.Runtime.InteropServices
Imports System.Threading
Imports Microsoft.SqlServer.Server
Imports libzkfpcsharp
Imports System.Data.SqlClient

Partial Public Class RTEvents
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WM_USER (&amp;H400) plus 6, which gives 1030. This is a private message number in the user
    ''' range, so WndProc can tell the capture signal apart from system messages.
    ''' </summary>
    Const MESSAGE_CAPTURED_OK As Integer = &H400 + 6

    ''' <summary>
    ''' Writes one user and one template to a reader that is already connected, using whatever
    ''' iMachineNumber is current. It does not disable the device first, but it always ends with
    ''' BatchUpdate, RefreshData and EnableDevice(True), whether or not the user write succeeded.
    ''' </summary>
    Public Sub agregarusulector(ByVal idusu As String, ByVal nomb As String, ByVal contr As String, ByVal indhuella As String, ByVal huella As String)
        Dim flagEnabled As Boolean = False 'Determines if user is enabled/disabled.

        ' idfing (1) fills the same argument position in SSR_SetUserInfo that tableusu_to_lector
        ' fills with pcbPrivilege1.
        Dim idfing As Integer = 1
        flagEnabled = True


        ' idusu and indhuella go through Convert.ToInt32, so non-numeric text throws before
        ' anything reaches the device, and no Try here catches it.
        If lstaxCZKEM1(0).SSR_SetUserInfo(iMachineNumber, Convert.ToInt32(idusu), nomb, contr, idfing, flagEnabled) Then
            ' The template goes to the finger given in indhuella.
            lstaxCZKEM1(0).SetUserTmpExStr(iMachineNumber, Convert.ToInt32(idusu), Convert.ToInt32(indhuella), 0, huella)
        Else
            Dim idwErrorCode As Integer = Nothing
            lstaxCZKEM1(0).GetLastError(idwErrorCode)
            MsgBox("Operation failed,ErrorCode=" + idwErrorCode.ToString(), MsgBoxStyle.Exclamation, "Error")
        End If
        lstaxCZKEM1(0).BatchUpdate(iMachineNumber)
        lstaxCZKEM1(0).RefreshData(iMachineNumber)
        lstaxCZKEM1(0).EnableDevice(iMachineNumber, True)
    End Sub
    ''' <summary>
    ''' Bulk upload: it connects to the reader at iplector:port and writes each row of dtu as a user
    ''' with one template. A tipsdk of 2 selects the SetUserInfo/SetUserTmpStr calls, and any other
    ''' value selects the SSR_ calls. Problems are gathered in the shared msg field and shown in one
    ''' box at the end.
    ''' </summary>
    Public Sub tableusu_to_lector(ByVal dtu As DataTable, ByVal iplector As String, ByVal port As String, ByVal tipsdk As Int16)
        Dim flagEnabled As Boolean 'Determines if user is enabled/disabled.
        Dim vpcbFingerIdx As Integer
        Dim idwErrorCode As Integer
        Dim vidusuario As String
        Dim vnombre As String
        Dim vcontrase As String
        Dim vhuella As String
        Dim pcbPrivilege1 As Integer
        Dim sdkver As Integer = 1
        ' msg is a class field that borrarusulector also clears and fills, so each call starts it
        ' empty.
        msg = ""

        bIsConnected = lstaxCZKEM1(0).Connect_Net(iplector, Convert.ToInt32(port))


        If bIsConnected = True Then
            GroupBox7.Visible = True
            iMachineNumber = 1
            lstaxCZKEM1(0).EnableDevice(iMachineNumber, False) 'First disable the device before downloading, can start a new batch of updating
            If lstaxCZKEM1(0).BeginBatchUpdate(iMachineNumber, 1) = True Then 'Create (or clean up) a batch of memory used to hold the downloaded data (repeat the usage of the memory data), and you must plan to download the update data first

                ' Each row has its own Try, so a bad row adds a note to msg and the loop goes on
                ' with the next row.
                For i As Integer = 0 To dtu.Rows.Count - 1
                    Try
                        ' The Int32 round trip normalises the id before it is stored as text. For
                        ' example, "007" becomes "7", and non-numeric text throws into the row's
                        ' Catch.
                        vidusuario = Convert.ToInt32(dtu.Rows(i)("Id Trabajador").ToString.Trim)
                        ' Tables without a "Nombre" column fall back to "DNI" as the name written
                        ' to the device.
                        If dtu.Columns.Contains("Nombre") Then
                            vnombre = dtu.Rows(i)("Nombre").ToString.Trim
                        Else
                            vnombre = dtu.Rows(i)("DNI").ToString.Trim
                        End If
                        vpcbFingerIdx = Convert.ToInt32(dtu.Rows(i)("Ind Huella").ToString.Trim)
                        vhuella = dtu.Rows(i)("Huella").ToString.Trim
                        vcontrase = dtu.Rows(i)("Contraseña").ToString.Trim
                        ' Only the exact trimmed text "Si" enables the user. Any other value,
                        ' empty included, uploads the user as disabled.
                        flagEnabled = False
                        If dtu.Rows(i)("Activo").ToString.Trim = "Si" Then
                            flagEnabled = True
                        End If

                        ' pcbPrivilege1 is never assigned, so each user goes out with privilege 0.
                        ' sdkver (1) is passed as the fourth argument of SetUserTmpExStr.
                        If tipsdk = 2 Then
                            If lstaxCZKEM1(0).SetUserInfo(iMachineNumber, vidusuario, vnombre, vcontrase, pcbPrivilege1, flagEnabled) Then
                                lstaxCZKEM1(0).SetUserTmpStr(iMachineNumber, vidusuario, vpcbFingerIdx, vhuella)
                                ' In this branch the same template is written twice, once through
                                ' SetUserTmpStr and once through SetUserTmpExStr. The return
                                ' values of both calls are ignored.
                                lstaxCZKEM1(0).SetUserTmpExStr(iMachineNumber, vidusuario, vpcbFingerIdx, sdkver, vhuella)
                            Else
                                lstaxCZKEM1(0).GetLastError(idwErrorCode)

                                msg = msg + "Operacion Fallida en SDK2 SetUserInfo: " + idwErrorCode.ToString + " "

                            End If
                        Else
                            If lstaxCZKEM1(0).SSR_SetUserInfo(iMachineNumber, vidusuario, vnombre, vcontrase, pcbPrivilege1, flagEnabled) Then
                                lstaxCZKEM1(0).SetUserTmpExStr(iMachineNumber, vidusuario, vpcbFingerIdx, sdkver, vhuella)
                            Else
                                lstaxCZKEM1(0).GetLastError(idwErrorCode)
                                msg = msg + "Operacion Fallida en SDK1 SetUserInfo:  " + idwErrorCode.ToString + " "
                            End If

                        End If
                    Catch ex As Exception
                        msg = msg + "Error SDK " + tipsdk.ToString + ex.Message() + " "
                    End Try
                Next i
            End If

            ' This runs whether or not BeginBatchUpdate returned True. When it returned False, no
            ' rows were sent at all.
            lstaxCZKEM1(0).BatchUpdate(iMachineNumber) 'upload all
            lstaxCZKEM1(0).RefreshData(iMachineNumber) 'the data in the device should be refreshed
            lstaxCZKEM1(0).EnableDevice(iMachineNumber, True) 'enable the device
            lstaxCZKEM1(0).Disconnect() '<--- Disconnect
            bIsConnected = False
        Else
            ' When the connection fails, no device calls are made, and this message alone is shown
            ' by the MsgBox below.
            msg += "No se pudo conectar al lector: " + iplector + ""
        End If
        If Len(msg) > 0 Then
            MsgBox(msg, MsgBoxStyle.Exclamation, "Error")
        End If
    End Sub
    ''' <summary>
    ''' Deletes the users listed in dtu from the reader at iplector:port and returns msg instead of
    ''' showing it. Each row gets a first deletion that depends on tipsdk, then a second
    ''' SSR_DeleteEnrollData call with 12.
    ''' </summary>
    Public Function borrarusulector(ByVal dtu As DataTable, ByVal iplector As String, ByVal port As String, ByVal tipsdk As Int16) As String

        Dim pcbFingerIdx As Integer
        Dim idwErrorCode As Integer
        msg = ""

        bIsConnected = lstaxCZKEM1(0).Connect_Net(iplector, Convert.ToInt32(port))

        If bIsConnected = True Then
            GroupBox7.Visible = True
            iMachineNumber = 1
            lstaxCZKEM1(0).EnableDevice(iMachineNumber, False)
            For i As Integer = 0 To dtu.Rows.Count - 1
                ' The finger index defaults to 0 when "Ind Huella" is blank or non-numeric. For
                ' example, "" and "abc" both give 0, and " 3 " gives 3.
                pcbFingerIdx = 0
                If dtu.Rows(i)("Ind Huella").ToString.Trim <> "" And IsNumeric(dtu.Rows(i)("Ind Huella").ToString.Trim) Then
                    pcbFingerIdx = Convert.ToInt32(dtu.Rows(i)("Ind Huella").ToString.Trim)
                End If
                Try
                    ' In the tipsdk 2 branch, the three DeleteEnrollData calls use backup numbers
                    ' 10, 11 and 12 with the row's finger index. Their error codes are read but
                    ' never added to msg.
                    If tipsdk = 2 Then
                        If lstaxCZKEM1(0).DeleteEnrollData(iMachineNumber, dtu.Rows(i)("Id Trabajador").ToString.Trim, pcbFingerIdx, 10) = False Then
                            lstaxCZKEM1(0).GetLastError(idwErrorCode)
                        End If
                        If lstaxCZKEM1(0).DeleteEnrollData(iMachineNumber, dtu.Rows(i)("Id Trabajador").ToString.Trim, pcbFingerIdx, 11) = False Then
                            lstaxCZKEM1(0).GetLastError(idwErrorCode)
                        End If
                        If lstaxCZKEM1(0).DeleteEnrollData(iMachineNumber, dtu.Rows(i)("Id Trabajador").ToString.Trim, pcbFingerIdx, 12) = False Then
                            lstaxCZKEM1(0).GetLastError(idwErrorCode)
                            ' A failure on the third call jumps straight past the rest of the Try
                            ' body to pintabor. Nothing is appended to msg.
                            GoTo pintabor
                        End If
                    Else
                        ' Here a False result only reaches msg when GetLastError reports a
                        ' non-zero code.
                        If lstaxCZKEM1(0).SSR_DeleteEnrollData(iMachineNumber, dtu.Rows(i)("Id Trabajador").ToString.Trim, pcbFingerIdx) = False Then
                            lstaxCZKEM1(0).GetLastError(idwErrorCode)
                            If idwErrorCode <> 0 Then
                                msg = msg + "Operation failed,ErrorCode=" + idwErrorCode.ToString() + " "
                            End If
                        End If
                    End If
pintabor:


                Catch ex As Exception
                    msg = msg + "Operation failed,ErrorCode=" + ex.Message + " "


                End Try


                Try

                    ' This second deletion runs for every row whatever the first one did. Any
                    ' exception from it is dropped silently, while a False result is appended to
                    ' msg.
                    If lstaxCZKEM1(0).SSR_DeleteEnrollData(iMachineNumber, dtu.Rows(i)("Id Trabajador").ToString.Trim, 12) Then
                        lstaxCZKEM1(0).RefreshData(iMachineNumber) 'the data in the device should be refreshed
                    Else
                        lstaxCZKEM1(0).GetLastError(idwErrorCode)
                        msg = msg + "Operation failed,ErrorCode=" + idwErrorCode.ToString() + " "
                    End If
                Catch ex As Exception
                End Try
            Next i
            Me.Cursor = Cursors.Default
            lstaxCZKEM1(0).RefreshData(iMachineNumber) 'the data in the device should be refreshed
            lstaxCZKEM1(0).EnableDevice(iMachineNumber, True) 'enable the device
            lstaxCZKEM1(0).Disconnect() '<--- Disconnect
            bIsConnected = False
        Else
            ' The message goes back to the caller in the return value, the same way as per-row
            ' errors.
            msg += "No se pudo conectar al lector: " + iplector + ""
        End If

        ' Errors are returned rather than shown, a failed connection among them.
        Return msg


    End Function
    ''' <summary>
    ''' Reads every user from the connected reader into a new DataTable. For each user it keeps the
    ''' first finger, 0 to 9, that has a template. If the device is not connected, it returns a
    ''' table with no columns. tipsdk picks GetAllUserInfo/GetUserTmpStr when it is 2, and the SSR_
    ''' calls otherwise.
    ''' </summary>
    Public Function listarusulector(ByVal tipsdk As Int16) As Object
        Dim flagEnabled As Boolean
        Dim pcbPrivilege As Integer '<---- Determine the priviledge of user (1->User 3->Supervisor)

        Dim numdedo As Integer
        Dim valhuella As String
        Dim indhuella As String
        Dim vidfinge As String
        Dim vhabilitado As String
        Dim vflaghuella As Integer
        Dim sUIDl As String = "0"
        Dim sName As String = ""
        Dim stPassword As String = ""
        Dim defpcbFingerIdx As Integer

        Dim dtu As New DataTable
        dtu.Clear()
        If bIsConnected = False Then
            MsgBox("Por favor conectese al lector ", MsgBoxStyle.Exclamation, "Error")
            Return dtu
        End If
        ' The column set matches the one that tableusu_to_lector and borrarusulector read. Here,
        ' though, "Huella" holds the "Si"/"No" flag and "Huella2" holds the template text.
        dtu.Columns.Add("Id Trabajador", GetType(String))
        dtu.Columns.Add("Nombre", GetType(String))
        dtu.Columns.Add("DNI", GetType(String))
        dtu.Columns.Add("Ind Huella", GetType(Integer))
        dtu.Columns.Add("Contraseña", GetType(String))
        dtu.Columns.Add("Activo", GetType(String))
        dtu.Columns.Add("Huella", GetType(String))
        dtu.Columns.Add("Huella2", GetType(String))

        Try
            lstaxCZKEM1(0).EnableDevice(iMachineNumber, False) '<--- Disabled Device
            lstaxCZKEM1(0).ReadAllUserID(iMachineNumber) '<---- Read All User Data From Device
            lstaxCZKEM1(0).ReadAllTemplate(iMachineNumber) '<------ Read ALL Fingerprint Templates
            ' With any value other than 2, control jumps to the SSR_ loop at sdk1.
            If tipsdk <> 2 Then
                GoTo sdk1
            End If
            While lstaxCZKEM1(0).GetAllUserInfo(iMachineNumber, sUIDl, sName, stPassword, pcbPrivilege, flagEnabled)
                vhabilitado = "No"
                If flagEnabled Then
                    vhabilitado = "Si"
                End If

                ' The loop stops at the first finger whose template read succeeds. A user with no
                ' template keeps index "0" and flag "No", with an empty template.
                For numdedo = 0 To 9
                    indhuella = "No"
                    valhuella = ""
                    vidfinge = "0"

                    If lstaxCZKEM1(0).GetUserTmpStr(iMachineNumber, sUIDl, numdedo, valhuella, defpcbFingerIdx) Then
                        If Len(valhuella) > 1 Then indhuella = "Si"
                        vidfinge = numdedo.ToString
                        Exit For
                    End If
                Next
                ' "Nombre" is left empty and the device name goes into "DNI". The privilege that
                ' was read is not stored in the table.
                dtu.Rows.Add(sUIDl.ToString, "", sName, vidfinge, stPassword, vhabilitado, indhuella, valhuella)

            End While
            ' The SDK 2 path skips BatchUpdate and RefreshData and goes straight to re-enabling
            ' the device.
            GoTo finlectura
sdk1:
            While lstaxCZKEM1(0).SSR_GetAllUserInfo(iMachineNumber, sUIDl, sName, stPassword, pcbPrivilege, flagEnabled)
                vhabilitado = "No"
                If flagEnabled Then
                    vhabilitado = "Si"
                End If

                For numdedo = 0 To 9
                    indhuella = "No"
                    valhuella = ""
                    vidfinge = "0"
                    ' vflaghuella receives the template flag from the device but is not stored.
                    ' Only the template text and the finger index are kept.
                    If lstaxCZKEM1(0).GetUserTmpExStr(iMachineNumber, sUIDl, numdedo, vflaghuella, valhuella, defpcbFingerIdx) Then
                        If Len(valhuella) > 1 Then
                            indhuella = "Si"
                        End If
                        vidfinge = numdedo.ToString
                        Exit For
                    End If
                Next
                dtu.Rows.Add(sUIDl.ToString, "", sName, vidfinge, stPassword, vhabilitado, indhuella, valhuella)

            End While

            ' Only the SSR_ path reaches these two calls before the device is re-enabled.
            lstaxCZKEM1(0).BatchUpdate(iMachineNumber) 'upload all 
            lstaxCZKEM1(0).RefreshData(iMachineNumber)
finlectura:
            ' If an exception occurs, the Catch shows it, and this line is skipped. The table is
            ' returned with the rows read so far.
            lstaxCZKEM1(0).EnableDevice(iMachineNumber, True) '<--- Enabled Device
        Catch ex As Exception
            MsgBox("Error: " + ex.Message, MsgBoxStyle.Exclamation, "error")

        End Try
        Return dtu
    End Function
    ''' <summary>
    ''' Needs an existing connection. It reports success or the device's last error code.
    ''' </summary>
    Private Sub btnEmptyCard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEmptyCard.Click
        Dim idwErrorCode As Integer

        If bIsConnected = False Then
            MsgBox("Please connect the device first", MsgBoxStyle.Exclamation, "Error")
            Return
        End If
        If lstaxCZKEM1(0).EmptyCard(iMachineNumber) Then
            MsgBox("EmptyCard(Mifare)! ", MsgBoxStyle.Information, "Success")
        Else
            lstaxCZKEM1(0).GetLastError(idwErrorCode)
            MsgBox("Operation failed,ErrorCode=" + idwErrorCode.ToString(), MsgBoxStyle.Exclamation, "Error")
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds DataGridView1 from scratch as an unbound grid of users and their card numbers. The
    ''' device is disabled while it reads.
    ''' </summary>
    Private Sub btnGetStrCardNumber_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetStrCardNumber.Click


        If bIsConnected = False Then
            MsgBox("Please connect the device first", MsgBoxStyle.Exclamation, "Error")
            Return
        End If

        Dim LicolorSet As Boolean = False
        Dim iLastEnrollMachineNumber As Integer
        Dim strname As String = ""
        Dim strPass As String = ""
        Dim Privilege As Integer
        Dim strTempVaildStr As String
        LicolorSet = False
        strTempVaildStr = ""
        lstaxCZKEM1(0).EnableDevice(iMachineNumber, False)
        lstaxCZKEM1(0).ReadAllUserID(iMachineNumber)
        ' The DataSource is cleared first. Unbound columns and rows can only be added once the
        ' grid is no longer data-bound.
        DataGridView1.DataSource = Nothing
        DataGridView1.Columns.Clear()
        DataGridView1.Rows.Clear()
        Try
            DataGridView1.Columns.Add("IdUsu", "ID Trabajador")
            DataGridView1.Columns.Add("Nombre", "Nombre")
            DataGridView1.Columns.Add("NumeroTarjeta", "NumeroTarjeta")
            DataGridView1.Columns.Add("Privilegio", "Privilegio")
            DataGridView1.Columns.Add("Passwrd", "Contraseña")
            DataGridView1.Columns.Add("Activo", "Activo")


            While lstaxCZKEM1(0).GetAllUserInfo(iMachineNumber, iLastEnrollMachineNumber, strname, strPass, Privilege, LicolorSet)
                ' GetStrCardNumber is called right after each GetAllUserInfo. Users for which it
                ' returns False are left out of the grid.
                If lstaxCZKEM1(0).GetStrCardNumber(strTempVaildStr) Then
                    If LicolorSet Then
                        DataGridView1.Rows.Add(iLastEnrollMachineNumber.ToString(), strname, strTempVaildStr, Privilege.ToString(), strPass, "true")
                    Else
                        DataGridView1.Rows.Add(iLastEnrollMachineNumber.ToString(), strname, strTempVaildStr, Privilege.ToString(), strPass, "false")
                    End If
                End If
            End While
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try

        lstaxCZKEM1(0).EnableDevice(iMachineNumber, True)
    End Sub

    ''' <summary>
    ''' Writes one user with a card number taken from the text boxes. The device is disabled during
    ''' the write, then refreshed and re-enabled.
    ''' </summary>
    Private Sub btnSetStrCardNumber_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetStrCardNumber.Click

        If bIsConnected = False Then
            MsgBox("Please connect the device first", MsgBoxStyle.Exclamation, "Error")
            Return
        End If

        ' All three fields are checked after trimming. Name and password may still be empty.
        If txtUserID.Text.Trim = "" Or cbPrivilege.Text.Trim = "" Or txtCardnumber.Text.Trim = "" Then
            MsgBox("UserID,Privilege,Cardnumber must be inputted first!", MsgBoxStyle.Exclamation, "Error")
            Return
        End If

        Dim flag As Boolean
        If chbEnabled.Checked Then
            flag = True
        Else
            flag = False
        End If
        Dim idwErrorCode As Integer
        Dim idwEnrollNumber As Integer
        Dim sName As String
        Dim sPasswrd As String
        Dim iPrivilege As Integer
        Dim sCardNumber As String

        ' A non-numeric user id or privilege throws here, before the device is disabled.
        idwEnrollNumber = Convert.ToInt32(txtUserID.Text.Trim)
        sName = txtName.Text.Trim
        sPasswrd = txtPassword.Text.Trim
        iPrivilege = Convert.ToInt32(cbPrivilege.Text.Trim)
        sCardNumber = txtCardnumber.Text.Trim
        lstaxCZKEM1(0).EnableDevice(iMachineNumber, False)
        ' The card string is handed to the SDK before SetUserInfo writes the user. The return
        ' value of SetStrCardNumber is not checked.
        lstaxCZKEM1(0).SetStrCardNumber(sCardNumber)
        If lstaxCZKEM1(0).SetUserInfo(iMachineNumber, idwEnrollNumber, sName, sPasswrd, iPrivilege, flag) Then
            MsgBox("SetUserInfo,UserID:" + idwEnrollNumber.ToString() + " Privilege:" + iPrivilege.ToString() + " Cardnumber:" + sCardNumber + " Enabled:" + flag.ToString(), MsgBoxStyle.Information, "Success")

        Else
            lstaxCZKEM1(0).GetLastError(idwErrorCode)
            MsgBox("Operation failed,ErrorCode=" + idwErrorCode.ToString(), MsgBoxStyle.Exclamation, "Error")
        End If
        ' The refresh and re-enable run after both success and failure.
        lstaxCZKEM1(0).RefreshData(iMachineNumber)
        lstaxCZKEM1(0).EnableDevice(iMachineNumber, True)
    End Sub

    ''' <summary>
    ''' Reads the card number of the latest HID card event as text and shows it. It needs an
    ''' existing connection.
    ''' </summary>
    Private Sub btnGetHIDEventCardNumAsStr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetHIDEventCardNumAsStr.Click

        If bIsConnected = False Then
            MsgBox("Please connect the device first", MsgBoxStyle.Exclamation, "Error")
            Return
        End If
        Dim idwErrorCode As Integer
        Dim sHIDCardNum As String = ""
        If lstaxCZKEM1(0).GetHIDEventCardNumAsStr(sHIDCardNum) Then
            MsgBox("GetHIDEventCardNumAsStr!HIDCardNum=" + sHIDCardNum.ToString(), MsgBoxStyle.Information, "Success")
        Else
            lstaxCZKEM1(0).GetLastError(idwErrorCode)
            MsgBox("Operation failed,ErrorCode=" + idwErrorCode.ToString(), MsgBoxStyle.Exclamation, "Error")
        End If
    End Sub

    Private Sub Button14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button14.Click
        If bIsConnected = False Then
            MsgBox("Es necesario conectarse a un lector que administre la cerradura magnetica", MsgBoxStyle.Exclamation, "Error")
            Return
        End If

        ' Together with the WaitCursor, this sends a single ACUnlock with the fixed lock value.
        ' The cursor is restored after either result.
        Dim iLock As Integer = 10 'lock number
        Me.Cursor = Cursors.WaitCursor
        Dim idwErrorCode As Integer

        If lstaxCZKEM1(0).ACUnlock(iMachineNumber, iLock) Then
            MsgBox("Se envio el pulso de apertura a la puerta", MsgBoxStyle.Information, "Success")
        Else
            lstaxCZKEM1(0).GetLastError(idwErrorCode)
            MsgBox("A ocurrido un error,ErrorCode=" + idwErrorCode.ToString(), MsgBoxStyle.Exclamation, "Error")
        End If
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Fades frmmensaje out. Each tick lowers its opacity by 0.08 until timemsg milliseconds have
    ''' passed since inimsg, and then it closes the form and stops the timer. For example, starting
    ''' at 1.0, twelve ticks bring it to 0.04.
    ''' </summary>
    Private Sub UserIDTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UserIDTimer.Tick
        Dim dtfin As DateTime = inimsg.AddMilliseconds(timemsg)
        ' For example, if inimsg is 10:00:00.000 and timemsg is 3000, the first tick at or after
        ' 10:00:03 closes the form.
        If dtfin <= Date.Now Then
            If My.Application.OpenForms("frmmensaje") IsNot Nothing Then
                frmmensaje.Close()
            End If
            UserIDTimer.Stop()
        Else
            If My.Application.OpenForms("frmmensaje") IsNot Nothing Then

                frmmensaje.Opacity = frmmensaje.Opacity - 0.08

            End If

        End If
    End Sub
    ''' <summary>
    ''' Initialises the USB scanner library and lists each device by its index, 0 to count-1, in
    ''' cmbIdx, with 0 selected. It returns False and shows a message when initialisation fails or
    ''' no device is found.
    ''' </summary>
    Public Function Conectar_usb() As Boolean
        cmbIdx.Items.Clear()
        Dim ret As Integer = zkfperrdef.ZKFP_ERR_OK
        ' A library left initialised by an earlier connect answers ALREADY_INIT, which is no failure.
        ret = zkfp2.Init()
        If ret = zkfperrdef.ZKFP_ERR_OK Or ret = zkfperrdef.ZKFP_ERR_ALREADY_INIT Then
            Dim nCount As Integer = zkfp2.GetDeviceCount()
            If nCount > 0 Then
                For i As Integer = 0 To nCount - 1
                    cmbIdx.Items.Add(i.ToString())
                Next
                cmbIdx.SelectedIndex = 0

                bnFree.Enabled = True
                bnOpen.Enabled = True
            Else
                ' With no device present, the library is terminated again. The next call then
                ' starts with a fresh Init.
                zkfp2.Terminate()
                MessageBox.Show("No se encuentra el dispositivo USB")
                Return False
            End If
        Else
            MessageBox.Show("Initialize fail, ret=" & ret & " !")
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' Stops the capture thread and closes the USB device. It always returns False, which is the
    ''' value just put into bIsConnected.
    ''' </summary>
    Public Function discon_lector_usb() As Boolean


        GroupBox7.Visible = False
        iMachineNumber = 1
        bIsConnected = False
        ' DoCapture checks this flag once per pass, and each pass sleeps 200 ms.
        bIsTimeToDie = True
        RegisterCount = 0
        ' The one-second wait gives the capture loop time to see the flag and leave. Only then is
        ' the device handle closed under it.
        Thread.Sleep(1000)
        zkfp2.CloseDevice(mDevHandle)


        bnFree.Enabled = True
        bnOpen.Enabled = True
        btMatch.Enabled = False
        Return bIsConnected


    End Function

    ''' <summary>
    ''' Opens the device selected in cmbIdx and a matching database handle, and clears the
    ''' registration state. It then sizes the image buffer from the scanner's parameters and starts
    ''' the capture thread.
    ''' </summary>
    Public Sub detectar_usb()

        Dim fpt As Thread

        Dim ret As Integer = zkfp.ZKFP_ERR_OK
        ' An empty cmbIdx gives SelectedIndex -1. Any failure to open returns IntPtr.Zero and
        ' stops here.
        mDevHandle = zkfp2.OpenDevice(cmbIdx.SelectedIndex)

        If IntPtr.Zero = mDevHandle Then
            MessageBox.Show("OpenDevice fail")
            Return
        End If
        ' If DBInit fails, the already opened device is closed and its handle reset, so no
        ' half-open state remains.
        mDBHandle = zkfp2.DBInit()
        If IntPtr.Zero = mDBHandle Then
            MessageBox.Show("Init DB fail")
            zkfp2.CloseDevice(mDevHandle)
            mDevHandle = IntPtr.Zero
            Return
        End If

        bnFree.Enabled = True
        bnOpen.Enabled = False
        btMatch.Enabled = True
        RegisterCount = 0
        cbRegTmp = 0
        iFid = 1

        ' Three 2048-byte buffers hold the successive captures that WndProc merges during
        ' registration.
        For i As Integer = 0 To 2
            RegTmps(i) = New Byte(2047) {}
        Next

        Dim paramValue As Byte() = New Byte(3) {}
        Dim Size As Integer = 4

        ' Parameter codes 1, 2 and 3 are read into width, height and dpi. Each value arrives as 4
        ' bytes and is converted with ByteArray2Int.
        zkfp2.GetParameters(mDevHandle, 1, paramValue, Size)
        zkfp2.ByteArray2Int(paramValue, mfpWidth)

        ' Size is restored to 4 before each query, so each call is told the full buffer size
        ' again.
        Size = 4
        zkfp2.GetParameters(mDevHandle, 2, paramValue, Size)
        zkfp2.ByteArray2Int(paramValue, mfpHeight)

        ' One byte per pixel. For example, a 300 x 400 image gives a 120,000-byte buffer, indexed
        ' 0 to 119,999.
        FPBuffer = New Byte(mfpWidth * mfpHeight - 1) {}

        Size = 4
        zkfp2.GetParameters(mDevHandle, 3, paramValue, Size)
        zkfp2.ByteArray2Int(paramValue, mfpDpi)

        textRes.AppendText("reader parameter, image width:" & mfpWidth & ", height:" & mfpHeight & ", dpi:" & mfpDpi & vbLf)

        ' The thread is a background thread, so it does not keep the process alive after the form
        ' closes.
        fpt = New Thread(AddressOf DoCapture)
        fpt.IsBackground = True
        ' Cleared before the thread starts, so a stop flag left by an earlier disconnect cannot end
        ' the new capture loop at once.
        bIsTimeToDie = False
        fpt.Start()

        textRes.AppendText("Open succ" & vbLf)
    End Sub
    ''' <summary>
    ''' Runs on the capture thread. It polls the scanner every 200 ms until bIsTimeToDie is set.
    ''' </summary>
    Private Sub DoCapture()
        While Not bIsTimeToDie

            ' This is reset to 2048 on every pass, because each acquisition writes the template
            ' length back into cbCapTmp.
            cbCapTmp = 2048
            Dim ret As Integer = zkfp2.AcquireFingerprint(mDevHandle, FPBuffer, CapTmp, cbCapTmp)
            If ret = zkfp.ZKFP_ERR_OK Then
                ' The message carries no data. WndProc reads FPBuffer, CapTmp and cbCapTmp
                ' directly, so these shared fields are the hand-off between the two threads.
                SendMessage(FormHandle, MESSAGE_CAPTURED_OK, IntPtr.Zero, IntPtr.Zero)
            End If
            Thread.Sleep(200)
        End While
    End Sub

    Private Sub bnFree_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bnFree.Click
        discon_lector_usb()
    End Sub

    ''' <summary>
    ''' Compares the last captured template with the base64 template in txthuellabin and shows the
    ''' scanner's score.
    ''' </summary>
    Private Sub btMatch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btMatch.Click
        ' Any exception from decoding the text or from matching is written to textRes instead of
        ' leaving the handler.
        Try
            Dim plantilla As Byte() = zkfp2.Base64ToBlob(txthuellabin.Text)
            Dim ret As Integer = zkfp2.DBMatch(mDBHandle, CapTmp, plantilla)
            textRes.AppendText("Match score=" & ret & vbLf)
        Catch ex As Exception
            textRes.AppendText("Match fail: " & ex.Message & vbLf)
        End Try
    End Sub

    ''' <summary>
    ''' The capture thread's MESSAGE_CAPTURED_OK: shows the image and puts the template, as base64,
    ''' into txthuellabin. While registering, three captures of the same finger are merged first.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As Message)
        ' Every other message goes to the base form unchanged.
        If m.Msg <> MESSAGE_CAPTURED_OK Then
            MyBase.WndProc(m)
            Return
        End If
        ' Each FPBuffer byte is taken as a gray level, row by row. For example, with a width of
        ' 300, pixel (5, 2) comes from index 2*300+5 = 605.
        Dim bmp As New Bitmap(mfpWidth, mfpHeight)
        For y As Integer = 0 To mfpHeight - 1
            For x As Integer = 0 To mfpWidth - 1
                Dim g As Integer = FPBuffer(y * mfpWidth + x)
                bmp.SetPixel(x, y, Color.FromArgb(g, g, g))
            Next
        Next
        picFPImg.Image = bmp
        picFPImg.Visible = True
        If IsRegister Then
            ' After the first capture, each new one must score above 0 against the previous one. A
            ' rejected capture does not change RegisterCount, so the user simply presses again.
            If RegisterCount > 0 AndAlso zkfp2.DBMatch(mDBHandle, CapTmp, RegTmps(RegisterCount - 1)) <= 0 Then
                textRes.AppendText("Presione el mismo dedo " & REGISTER_FINGER_COUNT & " veces" & vbLf)
                Return
            End If
            ' Only cbCapTmp bytes, the length reported by the last acquisition, are copied into
            ' the next free slot.
            Array.Copy(CapTmp, RegTmps(RegisterCount), cbCapTmp)
            RegisterCount += 1
            ' For example, with a count of 3, captures one and two return here asking for 2 and
            ' then 1 more press.
            If RegisterCount < REGISTER_FINGER_COUNT Then
                textRes.AppendText("Presione el dedo " & (REGISTER_FINGER_COUNT - RegisterCount) & " vez/veces mas" & vbLf)
                Return
            End If
            ' Registration mode is switched off before the merge, so a failed merge still ends
            ' this registration.
            RegisterCount = 0
            IsRegister = False
            ' The merge always takes slots 0 to 2. cbRegTmp receives the length of the merged
            ' template that is encoded below.
            If zkfp2.DBMerge(mDBHandle, RegTmps(0), RegTmps(1), RegTmps(2), RegTmp, cbRegTmp) <> zkfp.ZKFP_ERR_OK Then
                textRes.AppendText("Registro fallido" & vbLf)
                Return
            End If
            txthuellabin.Text = zkfp2.BlobToBase64(RegTmp, cbRegTmp)
            textRes.AppendText("Registro correcto" & vbLf)
        Else
            ' Outside registration, the single capture's template, cbCapTmp bytes long, replaces
            ' the text box contents directly.
            txthuellabin.Text = zkfp2.BlobToBase64(CapTmp, cbCapTmp)
            textRes.AppendText("Huella capturada" & vbLf)
        End If
    End Sub

End Class
