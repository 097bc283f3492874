' Stand-in for the attendance terminal COM library zkemkeeper (CZKEM / CZKEMClass): one simulated
' terminal per ip and port, kept in a plain text file "<ip>_<port>.txt" in the folder named by the
' environment variable ZKEM_STANDIN_DIR (default: "terminales" under the program folder). Connect_Net
' loads the file (no file = no terminal); changes apply in memory at once and are written back on
' RefreshData, BatchUpdate and Disconnect. One record per line, fields split by "|", "#" = comment:
'   USER|enroll|name|password|privilege|enabled(1/0)|card
'   TMP|enroll|finger(0-9)|flag|template
'   LOG|enroll|verifymode|inout|yyyy-MM-dd HH:mm:ss|workcode
'   TZ|index(1-50)|text
'   UTZ|enroll|text
Namespace zkemkeeper

    Public Class CZKEM

        ' Error codes given by GetLastError.
        Private Const ErrNone As Integer = 0          ' also: no data / nothing found
        Private Const ErrNotConnected As Integer = -1
        Private Const ErrNoTerminal As Integer = -201 ' Connect_Net: no file for that ip and port
        Private Const ErrBadParam As Integer = 4
        Private Const ErrTZIndex As Integer = -12008  ' time zone index outside 1-50

        Private Class UserRec
            Public Enroll As String
            Public Name As String = ""
            Public Password As String = ""
            Public Privilege As Integer
            Public Enabled As Boolean = True
            Public Card As String = ""
        End Class

        Private Class TmpRec
            Public Enroll As String
            Public Finger As Integer
            Public Flag As Integer
            Public Text As String
        End Class

        Private Class LogRec
            Public Enroll As String
            Public VerifyMode As Integer
            Public InOut As Integer
            Public Time As DateTime
            Public WorkCode As Integer
        End Class

        Private connected As Boolean
        Private filePath As String
        Private lastError As Integer
        Private stagedCard As String

        Private users As New List(Of UserRec)
        Private tmps As New List(Of TmpRec)
        Private logs As New List(Of LogRec)
        Private tzs As New SortedDictionary(Of Integer, String)
        Private userTZ As New Dictionary(Of String, String)

        ' Cursors walked by the Get* calls; the Read* calls (and Connect_Net) reset them.
        Private userList As New List(Of UserRec)
        Private userPos As Integer
        Private currentUser As UserRec
        Private logList As New List(Of LogRec)
        Private logPos As Integer

#Region "Connection"

        ''' <summary>
        ''' In this stub no network connection is made: the ip and port only name a local text file,
        ''' whose records are loaded into memory, and a missing file is the failure. The zkemkeeper
        ''' library itself opens a connection to a terminal listening at that address.
        ''' </summary>
        Public Function Connect_Net(ByVal IPAdd As String, ByVal Portl As Integer) As Boolean
            If connected Then Disconnect()
            Dim folder As String = Environment.GetEnvironmentVariable("ZKEM_STANDIN_DIR")
            If String.IsNullOrEmpty(folder) Then folder = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "terminales")
            Dim p As String = Path.Combine(folder, Trim(IPAdd) & "_" & Portl.ToString() & ".txt")
            If Not File.Exists(p) Then Return Fail(ErrNoTerminal)
            Load(p)
            filePath = p
            connected = True
            stagedCard = Nothing
            ResetUserCursor()
            ResetLogCursor()
            Return Ok()
        End Function

        ''' <summary>
        ''' Disconnect here also writes the in-memory records back to the terminal file. In the
        ''' library it only closes the connection, as the data already lives on the terminal.
        ''' </summary>
        Public Sub Disconnect()
            If connected Then Save()
            connected = False
        End Sub

        Public Function GetLastError(ByRef dwErrorCode As Integer) As Boolean
            dwErrorCode = lastError
            Return True
        End Function

        ''' <summary>
        ''' In this stub RefreshData only saves the file. The library instead asks the terminal to
        ''' refresh its own data after changes.
        ''' </summary>
        Public Function RefreshData(ByVal dwMachineNumber As Integer) As Boolean
            If Not connected Then Return Fail(ErrNotConnected)
            Save()
            Return Ok()
        End Function

        Public Function BeginBatchUpdate(ByVal dwMachineNumber As Integer, ByVal UpdateFlag As Integer) As Boolean
            Return Answer()
        End Function

        Public Function BatchUpdate(ByVal dwMachineNumber As Integer) As Boolean
            If Not connected Then Return Fail(ErrNotConnected)
            Save()
            Return Ok()
        End Function

#End Region

#Region "Device actions (nothing to compute: True when connected)"

        ''' <summary>
        ''' From here to StartVerify, each call only checks the connection and changes nothing. The
        ''' library sends each one to the terminal as a command, such as disabling its keypad
        ''' (EnableDevice with False) or opening its door lock (ACUnlock).
        ''' </summary>
        Public Function EnableDevice(ByVal dwMachineNumber As Integer, ByVal bFlag As Boolean) As Boolean
            Return Answer()
        End Function

        Public Function CancelOperation() As Boolean
            Return Answer()
        End Function

        Public Function ACUnlock(ByVal dwMachineNumber As Integer, ByVal Delay As Integer) As Boolean
            Return Answer()
        End Function

        Public Function EmptyCard(ByVal dwMachineNumber As Integer) As Boolean
            Return Answer()
        End Function

        Public Function StartEnroll(ByVal UserID As Integer, ByVal FingerID As Integer) As Boolean
            Return Answer()
        End Function

        Public Function StartEnrollEx(ByVal UserID As String, ByVal FingerID As Integer, ByVal Flag As Integer) As Boolean
            Return Answer()
        End Function

        Public Function StartIdentify() As Boolean
            Return Answer()
        End Function

        Public Function StartVerify(ByVal UserID As Integer, ByVal FingerID As Integer) As Boolean
            Return Answer()
        End Function

#End Region

#Region "Users"

        Public Function ReadAllUserID(ByVal dwMachineNumber As Integer) As Boolean
            If Not connected Then Return Fail(ErrNotConnected)
            ResetUserCursor()
            Return Ok()
        End Function

        ''' <summary>
        ''' Nothing is read here, because this stub holds every template in memory from Connect_Net
        ''' on. The library copies them from the terminal into the PC's memory on this call.
        ''' </summary>
        Public Function ReadAllTemplate(ByVal dwMachineNumber As Integer) As Boolean
            Return Answer()
        End Function

        Public Function GetAllUserInfo(ByVal dwMachineNumber As Integer, ByRef dwEnrollNumber As Integer, ByRef Name As String, ByRef Password As String, ByRef Privilege As Integer, ByRef Enabled As Boolean) As Boolean
            Dim u As UserRec = NextUser(True)
            If u Is Nothing Then Return False
            dwEnrollNumber = CInt(u.Enroll)
            Name = u.Name : Password = u.Password : Privilege = u.Privilege : Enabled = u.Enabled
            Return True
        End Function

        Public Function SSR_GetAllUserInfo(ByVal dwMachineNumber As Integer, ByRef dwEnrollNumber As String, ByRef Name As String, ByRef Password As String, ByRef Privilege As Integer, ByRef Enabled As Boolean) As Boolean
            Dim u As UserRec = NextUser(False)
            If u Is Nothing Then Return False
            dwEnrollNumber = u.Enroll
            Name = u.Name : Password = u.Password : Privilege = u.Privilege : Enabled = u.Enabled
            Return True
        End Function

        Public Function SetUserInfo(ByVal dwMachineNumber As Integer, ByVal dwEnrollNumber As Integer, ByVal Name As String, ByVal Password As String, ByVal Privilege As Integer, ByVal Enabled As Boolean) As Boolean
            Return PutUser(dwEnrollNumber.ToString(), Name, Password, Privilege, Enabled)
        End Function

        Public Function SSR_SetUserInfo(ByVal dwMachineNumber As Integer, ByVal dwEnrollNumber As String, ByVal Name As String, ByVal Password As String, ByVal Privilege As Integer, ByVal Enabled As Boolean) As Boolean
            Return PutUser(dwEnrollNumber, Name, Password, Privilege, Enabled)
        End Function

        ' Card number of the user last given by GetAllUserInfo / SSR_GetAllUserInfo.
        Public Function GetStrCardNumber(ByRef ACardNumber As String) As Boolean
            If Not connected Then Return Fail(ErrNotConnected)
            If currentUser Is Nothing Then Return Fail(ErrNone)
            ACardNumber = currentUser.Card
            Return Ok()
        End Function

        ' Stages the card that the next SetUserInfo / SSR_SetUserInfo stores.
        Public Function SetStrCardNumber(ByVal ACardNumber As String) As Boolean
            stagedCard = Trim(ACardNumber)
            Return Ok()
        End Function

        ' No card is ever swiped at a simulated terminal, so there is no HID card event to give.
        Public Function GetHIDEventCardNumAsStr(ByRef strHIDEventCardNum As String) As Boolean
            If Not connected Then Return Fail(ErrNotConnected)
            strHIDEventCardNum = ""
            Return Fail(ErrNone)
        End Function

        ' Backup numbers: 0-9 one finger, 10 password, 11 all fingers, 12 the user.
        Public Function DeleteEnrollData(ByVal dwMachineNumber As Integer, ByVal dwEnrollNumber As Integer, ByVal dwEMachineNumber As Integer, ByVal dwBackupNumber As Integer) As Boolean
            Return DeleteData(dwEnrollNumber.ToString(), dwBackupNumber)
        End Function

        Public Function SSR_DeleteEnrollData(ByVal dwMachineNumber As Integer, ByVal dwEnrollNumber As String, ByVal dwBackupNumber As Integer) As Boolean
            Return DeleteData(dwEnrollNumber, dwBackupNumber)
        End Function

#End Region

#Region "Templates"

        Public Function GetUserTmpStr(ByVal dwMachineNumber As Integer, ByVal dwEnrollNumber As Integer, ByVal dwFingerIndex As Integer, ByRef TmpData As String, ByRef TmpLength As Integer) As Boolean
            If Not connected Then Return Fail(ErrNotConnected)
            Dim t As TmpRec = FindTmp(dwEnrollNumber.ToString(), dwFingerIndex)
            If t Is Nothing Then Return Fail(ErrNone)
            TmpData = t.Text : TmpLength = t.Text.Length
            Return Ok()
        End Function

        Public Function GetUserTmpExStr(ByVal dwMachineNumber As Integer, ByVal dwEnrollNumber As String, ByVal dwFingerIndex As Integer, ByRef Flag As Integer, ByRef TmpData As String, ByRef TmpLength As Integer) As Boolean
            If Not connected Then Return Fail(ErrNotConnected)
            Dim t As TmpRec = FindTmp(dwEnrollNumber, dwFingerIndex)
            If t Is Nothing Then Return Fail(ErrNone)
            Flag = t.Flag : TmpData = t.Text : TmpLength = t.Text.Length
            Return Ok()
        End Function

        ' The plain form has no flag: a new template gets flag 1, an existing one keeps its flag.
        Public Function SetUserTmpStr(ByVal dwMachineNumber As Integer, ByVal dwEnrollNumber As Integer, ByVal dwFingerIndex As Integer, ByVal TmpData As String) As Boolean
            Dim t As TmpRec = FindTmp(dwEnrollNumber.ToString(), dwFingerIndex)
            Return PutTmp(dwEnrollNumber.ToString(), dwFingerIndex, If(t Is Nothing, 1, t.Flag), TmpData)
        End Function

        Public Function SetUserTmpExStr(ByVal dwMachineNumber As Integer, ByVal dwEnrollNumber As String, ByVal dwFingerIndex As Integer, ByVal Flag As Integer, ByVal TmpData As String) As Boolean
            Return PutTmp(dwEnrollNumber, dwFingerIndex, Flag, TmpData)
        End Function

        Public Function DelUserTmp(ByVal dwMachineNumber As Integer, ByVal dwEnrollNumber As Integer, ByVal dwFingerIndex As Integer) As Boolean
            Return DeleteData(dwEnrollNumber.ToString(), dwFingerIndex)
        End Function

        Public Function SSR_DelUserTmp(ByVal dwMachineNumber As Integer, ByVal dwEnrollNumber As String, ByVal dwFingerIndex As Integer) As Boolean
            Return DeleteData(dwEnrollNumber, dwFingerIndex)
        End Function

#End Region

#Region "Punch log"

        ' False with error 0 when the log is empty.
        Public Function ReadGeneralLogData(ByVal dwMachineNumber As Integer) As Boolean
            If Not connected Then Return Fail(ErrNotConnected)
            ResetLogCursor()
            If logList.Count = 0 Then Return Fail(ErrNone)
            Return Ok()
        End Function

        Public Function GetGeneralLogData(ByVal dwMachineNumber As Integer, ByRef dwTMachineNumber As Integer, ByRef dwEnrollNumber As Integer, ByRef dwEMachineNumber As Integer, ByRef dwVerifyMode As Integer, ByRef dwInOutMode As Integer, ByRef dwYear As Integer, ByRef dwMonth As Integer, ByRef dwDay As Integer, ByRef dwHour As Integer, ByRef dwMinute As Integer) As Boolean
            Dim g As LogRec = NextLog(True)
            If g Is Nothing Then Return False
            dwTMachineNumber = dwMachineNumber : dwEMachineNumber = dwMachineNumber
            dwEnrollNumber = CInt(g.Enroll)
            dwVerifyMode = g.VerifyMode : dwInOutMode = g.InOut
            dwYear = g.Time.Year : dwMonth = g.Time.Month : dwDay = g.Time.Day
            dwHour = g.Time.Hour : dwMinute = g.Time.Minute
            Return True
        End Function

        Public Function SSR_GetGeneralLogData(ByVal dwMachineNumber As Integer, ByRef dwEnrollNumber As String, ByRef dwVerifyMode As Integer, ByRef dwInOutMode As Integer, ByRef dwYear As Integer, ByRef dwMonth As Integer, ByRef dwDay As Integer, ByRef dwHour As Integer, ByRef dwMinute As Integer, ByRef dwSecond As Integer, ByRef dwWorkCode As Integer) As Boolean
            Dim g As LogRec = NextLog(False)
            If g Is Nothing Then Return False
            dwEnrollNumber = g.Enroll
            dwVerifyMode = g.VerifyMode : dwInOutMode = g.InOut
            dwYear = g.Time.Year : dwMonth = g.Time.Month : dwDay = g.Time.Day
            dwHour = g.Time.Hour : dwMinute = g.Time.Minute : dwSecond = g.Time.Second
            dwWorkCode = g.WorkCode
            Return True
        End Function

#End Region

#Region "Time zones"

        Public Function SetTZInfo(ByVal dwMachineNumber As Integer, ByVal TZIndex As Integer, ByVal TZ As String) As Boolean
            If Not connected Then Return Fail(ErrNotConnected)
            If TZIndex < 1 OrElse TZIndex > 50 Then Return Fail(ErrTZIndex)
            If String.IsNullOrEmpty(TZ) OrElse TZ.IndexOf("|"c) >= 0 Then Return Fail(ErrBadParam)
            tzs(TZIndex) = TZ
            Return Ok()
        End Function

        Public Function SetUserTZStr(ByVal dwMachineNumber As Integer, ByVal dwEnrollNumber As Integer, ByVal TZs As String) As Boolean
            If Not connected Then Return Fail(ErrNotConnected)
            Dim key As String = dwEnrollNumber.ToString()
            If FindUser(key) Is Nothing Then Return Fail(ErrNone)
            If String.IsNullOrEmpty(TZs) OrElse TZs.IndexOf("|"c) >= 0 Then Return Fail(ErrBadParam)
            userTZ(key) = TZs
            Return Ok()
        End Function

#End Region

#Region "Helpers"

        Private Function Ok() As Boolean
            lastError = ErrNone
            Return True
        End Function

        Private Function Fail(ByVal code As Integer) As Boolean
            lastError = code
            Return False
        End Function

        Private Function Answer() As Boolean
            If Not connected Then Return Fail(ErrNotConnected)
            Return Ok()
        End Function

        Private Function FindUser(ByVal enroll As String) As UserRec
            enroll = Trim(enroll)
            For Each u As UserRec In users
                If u.Enroll = enroll Then Return u
            Next
            Return Nothing
        End Function

        Private Function FindTmp(ByVal enroll As String, ByVal finger As Integer) As TmpRec
            enroll = Trim(enroll)
            For Each t As TmpRec In tmps
                If t.Enroll = enroll AndAlso t.Finger = finger Then Return t
            Next
            Return Nothing
        End Function

        Private Sub ResetUserCursor()
            userList = New List(Of UserRec)(users)
            userPos = 0
            currentUser = Nothing
        End Sub

        Private Sub ResetLogCursor()
            logList = New List(Of LogRec)(logs)
            logPos = 0
        End Sub

        ' Next user of the cursor; the non-SSR calls skip users whose enroll number is not a number.
        Private Function NextUser(ByVal numericOnly As Boolean) As UserRec
            currentUser = Nothing
            If Not connected Then Return Nothing
            While userPos < userList.Count
                Dim u As UserRec = userList(userPos)
                userPos += 1
                If users.Contains(u) AndAlso (Not numericOnly OrElse IsInt(u.Enroll)) Then
                    currentUser = u
                    Return u
                End If
            End While
            Return Nothing
        End Function

        Private Function NextLog(ByVal numericOnly As Boolean) As LogRec
            If Not connected Then Return Nothing
            While logPos < logList.Count
                Dim g As LogRec = logList(logPos)
                logPos += 1
                If Not numericOnly OrElse IsInt(g.Enroll) Then Return g
            End While
            Return Nothing
        End Function

        Private Function PutUser(ByVal enroll As String, ByVal name As String, ByVal password As String, ByVal privilege As Integer, ByVal enabled As Boolean) As Boolean
            If Not connected Then Return Fail(ErrNotConnected)
            enroll = Trim(enroll)
            If enroll = "" OrElse enroll.IndexOf("|"c) >= 0 Then Return Fail(ErrBadParam)
            Dim u As UserRec = FindUser(enroll)
            If u Is Nothing Then
                u = New UserRec With {.Enroll = enroll}
                users.Add(u)
            End If
            u.Name = Clean(name) : u.Password = Clean(password) : u.Privilege = privilege : u.Enabled = enabled
            If stagedCard IsNot Nothing Then
                u.Card = Clean(stagedCard)
                stagedCard = Nothing
            End If
            Return Ok()
        End Function

        Private Function PutTmp(ByVal enroll As String, ByVal finger As Integer, ByVal flag As Integer, ByVal text As String) As Boolean
            If Not connected Then Return Fail(ErrNotConnected)
            enroll = Trim(enroll)
            If FindUser(enroll) Is Nothing Then Return Fail(ErrNone)
            text = Trim(text)
            If finger < 0 OrElse finger > 9 OrElse text = "" OrElse text.IndexOf("|"c) >= 0 Then Return Fail(ErrBadParam)
            Dim t As TmpRec = FindTmp(enroll, finger)
            If t Is Nothing Then
                t = New TmpRec With {.Enroll = enroll, .Finger = finger}
                tmps.Add(t)
            End If
            t.Flag = flag : t.Text = text
            Return Ok()
        End Function

        ' code 0-9 one finger, 10 password, 11 all fingers, 12 the user (with templates, card,
        ' time zones). False with error 0 when there was nothing to delete.
        Private Function DeleteData(ByVal enroll As String, ByVal code As Integer) As Boolean
            If Not connected Then Return Fail(ErrNotConnected)
            enroll = Trim(enroll)
            If code < 0 OrElse code > 12 Then Return Fail(ErrBadParam)
            If code <= 9 Then
                Dim t As TmpRec = FindTmp(enroll, code)
                If t Is Nothing Then Return Fail(ErrNone)
                tmps.Remove(t)
                Return Ok()
            End If
            Dim u As UserRec = FindUser(enroll)
            If u Is Nothing Then Return Fail(ErrNone)
            If code = 10 Then
                u.Password = ""
            Else
                tmps.RemoveAll(Function(x) x.Enroll = enroll)
                If code = 12 Then
                    users.Remove(u)
                    userTZ.Remove(enroll)
                End If
            End If
            Return Ok()
        End Function

        Private Shared Function IsInt(ByVal s As String) As Boolean
            Dim n As Integer
            Return Integer.TryParse(s, n)
        End Function

        Private Shared Function ToInt(ByVal s As String) As Integer
            Dim n As Integer
            Integer.TryParse(Trim(s), n)
            Return n
        End Function

        ' Keeps a field on one line and inside its "|" slot.
        Private Shared Function Clean(ByVal s As String) As String
            If s Is Nothing Then Return ""
            Return s.Replace("|", " ").Replace(vbCr, " ").Replace(vbLf, " ").Trim()
        End Function

#End Region

#Region "Terminal file"

        Private Sub Load(ByVal p As String)
            users.Clear() : tmps.Clear() : logs.Clear() : tzs.Clear() : userTZ.Clear()
            For Each line As String In File.ReadAllLines(p)
                If line.Trim() = "" OrElse line.TrimStart().StartsWith("#") Then Continue For
                Dim f As New List(Of String)(line.Split("|"c))
                While f.Count < 7
                    f.Add("")
                End While
                For i As Integer = 0 To f.Count - 1
                    f(i) = f(i).Trim()
                Next
                Select Case f(0).ToUpperInvariant()
                    Case "USER"
                        If f(1) <> "" AndAlso FindUser(f(1)) Is Nothing Then
                            Dim en As String = f(5).ToLowerInvariant()
                            users.Add(New UserRec With {.Enroll = f(1), .Name = f(2), .Password = f(3), .Privilege = ToInt(f(4)),
                                      .Enabled = (en = "" OrElse en = "1" OrElse en = "true" OrElse en = "si"), .Card = f(6)})
                        End If
                    Case "TMP"
                        If f(1) <> "" AndAlso f(4) <> "" AndAlso FindTmp(f(1), ToInt(f(2))) Is Nothing Then
                            tmps.Add(New TmpRec With {.Enroll = f(1), .Finger = ToInt(f(2)), .Flag = ToInt(f(3)), .Text = f(4)})
                        End If
                    Case "LOG"
                        Dim t As DateTime
                        If f(1) <> "" AndAlso DateTime.TryParseExact(f(4), "yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture, DateTimeStyles.None, t) Then
                            logs.Add(New LogRec With {.Enroll = f(1), .VerifyMode = ToInt(f(2)), .InOut = ToInt(f(3)), .Time = t, .WorkCode = ToInt(f(5))})
                        End If
                    Case "TZ"
                        Dim i As Integer = ToInt(f(1))
                        If i >= 1 AndAlso i <= 50 Then tzs(i) = f(2)
                    Case "UTZ"
                        If f(1) <> "" Then userTZ(f(1)) = f(2)
                End Select
            Next
        End Sub

        Private Sub Save()
            Dim o As New List(Of String)
            o.Add("# Simulated attendance terminal. One record per line, fields split by ""|"":")
            o.Add("# USER|enroll|name|password|privilege|enabled(1/0)|card")
            o.Add("# TMP|enroll|finger(0-9)|flag|template")
            o.Add("# LOG|enroll|verifymode|inout|yyyy-MM-dd HH:mm:ss|workcode")
            o.Add("# TZ|index(1-50)|text")
            o.Add("# UTZ|enroll|text")
            For Each u As UserRec In users
                o.Add(String.Join("|", "USER", u.Enroll, u.Name, u.Password, u.Privilege.ToString(), If(u.Enabled, "1", "0"), u.Card))
            Next
            For Each t As TmpRec In tmps
                o.Add(String.Join("|", "TMP", t.Enroll, t.Finger.ToString(), t.Flag.ToString(), t.Text))
            Next
            For Each g As LogRec In logs
                o.Add(String.Join("|", "LOG", g.Enroll, g.VerifyMode.ToString(), g.InOut.ToString(), g.Time.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture), g.WorkCode.ToString()))
            Next
            For Each kv As KeyValuePair(Of Integer, String) In tzs
                o.Add("TZ|" & kv.Key.ToString() & "|" & kv.Value)
            Next
            For Each kv As KeyValuePair(Of String, String) In userTZ
                o.Add("UTZ|" & kv.Key & "|" & kv.Value)
            Next
            File.WriteAllLines(filePath, o)
        End Sub

#End Region

    End Class

    ' The class name the program creates; the program's variables are typed CZKEM.
    Public Class CZKEMClass
        Inherits CZKEM
    End Class

End Namespace
