' Stand-in for the web server that hosts api.php, opfile.php and ophuella.php: a small HTTP/1.1
' server on 127.0.0.1 (TcpListener, so that request lines of several MB pass), which parses the
' query as WS.md section 1 says, calls the registered method, and prints every call.
' Start: mono ws.exe <port> <database file> [<base path, default /ws/>]

Public Module Server
    Public BasePath As String = "/ws/"

    Public Sub Main(args As String())
        If args.Length < 2 Then
            Console.WriteLine("usage: mono ws.exe <port> <database file> [<base path, e.g. /ws/>]")
            Environment.Exit(2)
        End If
        Dim port As Integer = Integer.Parse(args(0))
        If args.Length > 2 Then BasePath = args(2)
        If Not BasePath.StartsWith("/") Then BasePath = "/" & BasePath
        If Not BasePath.EndsWith("/") Then BasePath &= "/"

        SqliteFunction.RegisterFunction(GetType(IsoDateFunction))
        SqliteFunction.RegisterFunction(GetType(IsoTimeFunction))
        SqliteFunction.RegisterFunction(GetType(IsoDtFunction))
        SqliteFunction.RegisterFunction(GetType(TMinFunction))
        SqliteFunction.RegisterFunction(GetType(LowerFunction))
        Db = New SqliteConnection("Data Source=" & args(1) & ";Version=3")
        Db.Open()
        Schema.CreateAndSeed()

        ' Every module with a Public Sub RegisterMethods() adds its methods (one file per part).
        For Each t As Type In GetType(Server).Assembly.GetTypes()
            Dim reg As MethodInfo = t.GetMethod("RegisterMethods", BindingFlags.Public Or BindingFlags.Static)
            If reg IsNot Nothing Then reg.Invoke(Nothing, Nothing)
        Next
        Console.WriteLine("ws: " & Methods.Count & " methods, database " & args(1))

        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Console.WriteLine("ws: listening on http://127.0.0.1:" & port & BasePath)
        While True
            Dim client As TcpClient = listener.AcceptTcpClient()
            Try
                Serve(client)
            Catch ex As Exception
                Console.WriteLine("connection error: " & ex.Message)
            Finally
                client.Close()
            End Try
        End While
    End Sub

    ' One request per connection: read the request line and headers, answer, close.
    Sub Serve(client As TcpClient)
        client.ReceiveTimeout = 30000
        Dim stream As NetworkStream = client.GetStream()
        Dim input As New BufferedStream(stream, 65536)
        Dim requestLine As String = ReadLine(input)
        If requestLine Is Nothing Then Exit Sub
        Dim header As String = ReadLine(input)
        While header IsNot Nothing AndAlso header <> ""
            header = ReadLine(input)
        End While

        Dim target As String = requestLine
        Dim sp1 As Integer = target.IndexOf(" ")
        Dim sp2 As Integer = target.LastIndexOf(" ")
        If sp1 >= 0 AndAlso sp2 > sp1 Then target = target.Substring(sp1 + 1, sp2 - sp1 - 1)
        Dim path As String = target
        Dim query As String = ""
        Dim q As Integer = target.IndexOf("?")
        If q >= 0 Then
            path = target.Substring(0, q)
            query = target.Substring(q + 1)
        End If

        Dim body As String
        Dim contentType As String = "application/json; charset=utf-8"
        Dim page As String = If(path.StartsWith(BasePath), path.Substring(BasePath.Length), "")
        Dim r As Req = ParseQuery(query)
        Select Case page
            Case "api.php"
                body = CallMethod(r)
            Case "opfile.php"
                body = FileCall(r)
                contentType = "text/plain; charset=utf-8"
            Case "ophuella.php"
                body = FingerprintCall(r)
                contentType = "text/plain; charset=utf-8"
            Case Else
                Console.WriteLine(Now.ToString("HH:mm:ss") & " unknown path " & path & " -> status 1")
                body = WriteReply("1")
        End Select

        Dim bytes As Byte() = Encoding.UTF8.GetBytes(body)
        Dim head As String = "HTTP/1.1 200 OK" & vbCrLf & "Content-Type: " & contentType & vbCrLf &
            "Content-Length: " & bytes.Length & vbCrLf & "Connection: close" & vbCrLf & vbCrLf
        Dim headBytes As Byte() = Encoding.ASCII.GetBytes(head)
        stream.Write(headBytes, 0, headBytes.Length)
        stream.Write(bytes, 0, bytes.Length)
        stream.Flush()
    End Sub

    ' Reads bytes up to LF (CR dropped) as UTF-8 text; Nothing at end of stream.
    Function ReadLine(input As Stream) As String
        Dim buf As New MemoryStream()
        Dim b As Integer = input.ReadByte()
        If b < 0 Then Return Nothing
        While b >= 0 AndAlso b <> 10
            If b <> 13 Then buf.WriteByte(CByte(b))
            b = input.ReadByte()
        End While
        Return Encoding.UTF8.GetString(buf.ToArray())
    End Function

    ' Split on &, each pair at the first =, percent-decode as UTF-8 keeping + literal, last key
    ' wins; a "?" inside method starts more k=v pairs.
    Function ParseQuery(query As String) As Req
        Dim r As New Req()
        AddPairs(r, query)
        Dim m As String = If(r.Raw("method"), "")
        Dim q As Integer = m.IndexOf("?")
        If q >= 0 Then
            r.Args("method") = m.Substring(0, q)
            AddPairs(r, m.Substring(q + 1))
        End If
        r.Method = If(r.Raw("method"), "")
        r.DecodeArgs()
        Return r
    End Function

    Sub AddPairs(r As Req, text As String)
        If text = "" Then Exit Sub
        For Each pair As String In text.Split("&"c)
            If pair = "" Then Continue For
            Dim eq As Integer = pair.IndexOf("=")
            If eq < 0 Then
                r.Args(PercentDecode(pair)) = ""
            Else
                r.Args(PercentDecode(pair.Substring(0, eq))) = PercentDecode(pair.Substring(eq + 1))
            End If
        Next
    End Sub

    Function PercentDecode(s As String) As String
        If s.IndexOf("%") < 0 Then Return s
        Dim bytes As New List(Of Byte)
        Dim i As Integer = 0
        While i < s.Length
            Dim c As Char = s(i)
            If c = "%"c AndAlso i + 2 < s.Length AndAlso IsHex(s(i + 1)) AndAlso IsHex(s(i + 2)) Then
                bytes.Add(Convert.ToByte(s.Substring(i + 1, 2), 16))
                i += 3
            Else
                bytes.AddRange(Encoding.UTF8.GetBytes(c.ToString()))
                i += 1
            End If
        End While
        Return Encoding.UTF8.GetString(bytes.ToArray())
    End Function

    Function IsHex(c As Char) As Boolean
        Return Uri.IsHexDigit(c)
    End Function

    ' api.php: runs the method; an unknown method or a failing one answers status 1.
    Function CallMethod(r As Req) As String
        Dim shown As New List(Of String)
        For Each kv In r.Args
            If kv.Key <> "method" Then shown.Add(kv.Key & "=" & Shorten(kv.Value))
        Next
        Dim line As String = Now.ToString("HH:mm:ss") & " " & r.Method & " " & String.Join("&", shown)
        If Not Methods.ContainsKey(r.Method) Then
            Console.WriteLine(line & " -> status 1 (unknown method)")
            Return WriteReply("1")
        End If
        Try
            LastRows = -1
            Dim reply As String = Methods(r.Method)(r)
            Console.WriteLine(line & " -> status 0" & If(LastRows >= 0, ", " & LastRows & " rows", ""))
            Return reply
        Catch ex As Exception
            Console.WriteLine(line & " -> status 1 (" & ex.Message.Replace(vbLf, " ") & ")")
            Return WriteReply("1")
        End Try
    End Function

    Function Shorten(s As String) As String
        If s.Length > 80 Then Return s.Substring(0, 40) & "...(" & s.Length & " chars)"
        Return s
    End Function

    ' opfile.php: nfile + bfile stores the text under the name (names match case-insensitively);
    ' nfile alone answers the stored text bare, "" when absent.
    Function FileCall(r As Req) As String
        Return StoreOrRead("opfile", "archivo", "nombre", "contenido", If(r.Raw("nfile"), ""), r.Raw("bfile"))
    End Function

    ' ophuella.php: idusu + binhuella stores a template, idusu alone reads it; a leading
    ' "huella_" is dropped so both key forms reach one record.
    Function FingerprintCall(r As Req) As String
        Dim key As String = If(r.Raw("idusu"), "")
        If key.StartsWith("huella_") Then key = key.Substring(7)
        Return StoreOrRead("ophuella", "huella", "idusu", "plantilla", key, r.Raw("binhuella"))
    End Function

    ' Stores text under key in table (when text is given) or answers the stored text bare.
    Function StoreOrRead(label As String, table As String, keyCol As String, textCol As String, key As String, text As String) As String
        Dim q As New Req()
        q.Params("k") = key
        If text IsNot Nothing Then
            q.Params("t") = text
            Wr(q, "INSERT OR REPLACE INTO " & table & "(" & keyCol & ", " & textCol & ") VALUES (@k, @t)")
            Console.WriteLine(Now.ToString("HH:mm:ss") & " " & label & " store " & key & " (" & text.Length & " chars)")
            Return WriteReply("0")
        End If
        Dim stored As String = Scalar(q, "SELECT " & textCol & " FROM " & table & " WHERE " & keyCol & " = @k")
        Console.WriteLine(Now.ToString("HH:mm:ss") & " " & label & " read " & key & " (" & If(stored = "", "absent", stored.Length & " chars") & ")")
        Return stored
    End Function
End Module
