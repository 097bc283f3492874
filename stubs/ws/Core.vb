' Stand-in for the web service's api.php core: the request with its argument tokens decoded into
' SQL parameter values (WS.md section 2), the reply envelope (WS.md section 1), the method table,
' and two helpers that run a parameterised SELECT or write on the SQLite database.
'
' How a handler is written: plain SQL whose @names are request keys (val1, nom, codsed...) or
' token tags (codemp, codempxenroll, nomjor...). Each @name gets the decoded value of that key,
' or DBNull when the key is absent or its token means "no value". Example:
'   AddMethod("areas.updar", Function(r) Wr(r, "UPDATE area SET nombre = @nom WHERE codarea = @codar"))
' Stored formats: dates yyyy-MM-dd, times HH:mm:ss, date-times yyyy-MM-dd HH:mm:ss. The SQL
' functions isodate(x), isotime(x), isodt(x) read the client's formats; tmin(x) gives the minutes
' of the day of a time; lower(x) also folds accented letters; strftime('%d/%m/%Y', col) gives
' the client's date back.

Public Class Req
    Public Method As String = ""
    ' Keys as sent, percent-decoded, last repeated key wins.
    Public Args As New Dictionary(Of String, String)
    ' Parameter values: one per key, then one per token tag that is not also a key.
    Public Params As New Dictionary(Of String, Object)
    ' Tag of each key whose value is a token ("codemp" for "[codemp.4"), "" for a literal.
    Public Tags As New Dictionary(Of String, String)

    ' Raw text of a key, Nothing when absent.
    Public Function Raw(key As String) As String
        If Args.ContainsKey(key) Then Return Args(key)
        Return Nothing
    End Function

    ' Decoded value of a key or tag: a String, or DBNull.Value for none.
    Public Function Value(name As String) As Object
        If Params.ContainsKey(name) Then Return Params(name)
        Return DBNull.Value
    End Function

    Public Function Tag(key As String) As String
        If Tags.ContainsKey(key) Then Return Tags(key)
        Return ""
    End Function

    ' Fills Params and Tags from Args, through the one token decoder.
    Public Sub DecodeArgs()
        Params.Clear()
        Tags.Clear()
        Dim tagValues As New Dictionary(Of String, Object)
        For Each kv In Args
            Dim tagName As String = ""
            Dim v As Object = DecodeToken(kv.Key, kv.Value, tagName)
            Params(kv.Key) = v
            Tags(kv.Key) = tagName
            If tagName <> "" AndAlso Not tagName.StartsWith("nullarg") Then tagValues(tagName) = v
        Next
        For Each kv In tagValues
            If Not Params.ContainsKey(kv.Key) Then Params(kv.Key) = kv.Value
        Next
    End Sub

    ' WS.md section 2. A value not starting with "[" is literal. Otherwise, without the "[":
    ' ending in "]" = none; "NAME.VALUE" = VALUE (empty = none, except for tblvarios, clmvarios
    ' and codreglab, whose payload is NAME); a bare word = that word ("nullarg" = none).
    Public Shared Function DecodeToken(key As String, raw As String, ByRef tagName As String) As Object
        tagName = ""
        If raw Is Nothing Then Return DBNull.Value
        If Not raw.StartsWith("[") Then Return raw
        Dim s As String = raw.Substring(1)
        Dim dot As Integer = s.IndexOf(".")
        If s.EndsWith("]") Then
            s = s.Substring(0, s.Length - 1)
            dot = s.IndexOf(".")
            tagName = If(dot >= 0, s.Substring(0, dot), s)
            Return DBNull.Value
        End If
        If dot >= 0 Then
            tagName = s.Substring(0, dot)
            Dim v As String = s.Substring(dot + 1)
            If v <> "" Then Return v
            If key = "tblvarios" OrElse key = "clmvarios" OrElse key = "codreglab" Then Return tagName
            Return DBNull.Value
        End If
        tagName = s
        If s = "nullarg" Then Return DBNull.Value
        Return s
    End Function
End Class

Public Module Core
    Public Db As SqliteConnection
    Public Methods As New Dictionary(Of String, Func(Of Req, String))(StringComparer.Ordinal)
    ' Rows of the last SELECT, for the log line.
    Public LastRows As Integer = -1

    Public Sub AddMethod(name As String, handler As Func(Of Req, String))
        If Methods.ContainsKey(name) Then Console.WriteLine("warning: method " & name & " registered twice, the later one wins")
        Methods(name) = handler
    End Sub

    ' Runs a SELECT and answers its rows, columns in the order of the SELECT.
    Public Function Sel(r As Req, sql As String) As String
        Dim cols As New List(Of String)
        Dim rows As New List(Of String())
        Using cmd As SqliteCommand = MakeCommand(r, sql)
            Using rd As SqliteDataReader = cmd.ExecuteReader()
                For i As Integer = 0 To rd.FieldCount - 1
                    cols.Add(rd.GetName(i))
                Next
                While rd.Read()
                    Dim row(rd.FieldCount - 1) As String
                    For i As Integer = 0 To rd.FieldCount - 1
                        If rd.IsDBNull(i) Then
                            row(i) = ""
                        Else
                            row(i) = Convert.ToString(rd.GetValue(i), CultureInfo.InvariantCulture)
                        End If
                    Next
                    rows.Add(row)
                End While
            End Using
        End Using
        LastRows = rows.Count
        Return ReadReply("0", cols, rows)
    End Function

    ' Runs one or more writing statements (separated by ;) in a transaction and answers the write reply.
    Public Function Wr(r As Req, sql As String) As String
        Using tx As SqliteTransaction = Db.BeginTransaction()
            Using cmd As SqliteCommand = MakeCommand(r, sql)
                cmd.Transaction = tx
                cmd.ExecuteNonQuery()
            End Using
            tx.Commit()
        End Using
        Return WriteReply("0")
    End Function

    ' Runs a SELECT and gives its first cell as text ("" when no row or null).
    Public Function Scalar(r As Req, sql As String) As String
        Using cmd As SqliteCommand = MakeCommand(r, sql)
            Dim v As Object = cmd.ExecuteScalar()
            If v Is Nothing OrElse IsDBNull(v) Then Return ""
            Return Convert.ToString(v, CultureInfo.InvariantCulture)
        End Using
    End Function

    ' Binds every @name of the SQL to the request's value of that name.
    Public Function MakeCommand(r As Req, sql As String) As SqliteCommand
        Dim cmd As New SqliteCommand(sql, Db)
        Dim seen As New List(Of String)
        For Each m As Match In Regex.Matches(sql, "@(\w+)")
            Dim name As String = m.Groups(1).Value
            If Not seen.Contains(name) Then
                seen.Add(name)
                cmd.Parameters.AddWithValue("@" & name, If(r Is Nothing, DBNull.Value, r.Value(name)))
            End If
        Next
        Return cmd
    End Function

    Public Function WriteReply(status As String) As String
        Dim nl As String = Environment.NewLine
        Return "{" & nl & """status"": """ & status & """," & nl & """message"": ""ok""," & nl & """items"": []" & nl & "}"
    End Function

    Public Function ReadReply(status As String, cols As List(Of String), rows As List(Of String())) As String
        Dim nl As String = Environment.NewLine
        Dim sb As New StringBuilder()
        sb.Append("{" & nl & """status"": """ & status & """," & nl)
        If rows.Count = 0 Then
            sb.Append("""items"": []" & nl & "}")
            Return sb.ToString()
        End If
        sb.Append("""items"": [" & nl)
        For n As Integer = 0 To rows.Count - 1
            Dim parts As New List(Of String)
            For i As Integer = 0 To cols.Count - 1
                parts.Add("""" & JsonText(cols(i)) & """: """ & JsonText(rows(n)(i)) & """")
            Next
            sb.Append("{" & String.Join(", ", parts) & "}")
            If n < rows.Count - 1 Then sb.Append(",")
            sb.Append(nl)
        Next
        sb.Append("]" & nl & "}")
        Return sb.ToString()
    End Function

    Public Function JsonText(s As String) As String
        Return s.Replace("\", "\\").Replace("""", "\""")
    End Function

    ' Reads the client's date and time texts (WS.md section 1); Nothing when it cannot.
    Public Function ParseWhen(s As String) As DateTime?
        If s Is Nothing Then Return Nothing
        s = s.Trim()
        If s = "" Then Return Nothing
        Dim formats As String() = {
            "dd/MM/yyyy HH:mm:ss", "d/M/yyyy H:m:s", "dd/MM/yyyy HH:mm", "d/M/yyyy H:m", "dd/MM/yyyy", "d/M/yyyy",
            "yyyy/MM/dd HH:mm:ss", "yyyy/M/d H:m:s", "yyyy/MM/dd HH:mm", "yyyy/MM/dd", "yyyy/M/d",
            "dd-MM-yyyy HH:mm:ss", "dd-MM-yyyy", "d-M-yyyy",
            "yyyy-MM-dd HH:mm:ss", "yyyy-MM-ddTHH:mm:ss", "yyyy-MM-dd HH:mm", "yyyy-MM-dd", "yyyy-M-d",
            "HH:mm:ss", "H:m:s", "HH:mm", "H:m"}
        Dim d As DateTime
        If DateTime.TryParseExact(s, formats, CultureInfo.InvariantCulture, DateTimeStyles.AllowWhiteSpaces Or DateTimeStyles.NoCurrentDateDefault, d) Then Return d
        If DateTime.TryParse(s, New CultureInfo("es-PE"), DateTimeStyles.AllowWhiteSpaces, d) Then Return d
        Return Nothing
    End Function

    ' A request whose parameters @p0, @p1... are the values (Nothing = null).
    Function Valores(values() As Object) As Req
        Dim q As New Req()
        For i As Integer = 0 To values.Length - 1
            q.Params("p" & i) = If(values(i) Is Nothing, DBNull.Value, values(i))
        Next
        Return q
    End Function

    ' Runs a parameterised SELECT (@p0, @p1... = values) and gives its rows as text ("" for null).
    Function Query(sql As String, ParamArray values() As Object) As List(Of Dictionary(Of String, String))
        Dim q As Req = Valores(values)
        Dim list As New List(Of Dictionary(Of String, String))
        Using cmd As SqliteCommand = MakeCommand(q, sql)
            Using rd As SqliteDataReader = cmd.ExecuteReader()
                While rd.Read()
                    Dim row As New Dictionary(Of String, String)
                    For i As Integer = 0 To rd.FieldCount - 1
                        row(rd.GetName(i)) = If(rd.IsDBNull(i), "", Convert.ToString(rd.GetValue(i), CultureInfo.InvariantCulture))
                    Next
                    list.Add(row)
                End While
            End Using
        End Using
        Return list
    End Function

    ' Runs a parameterised write (@p0, @p1...).
    Sub Exec(sql As String, ParamArray values() As Object)
        Dim q As Req = Valores(values)
        Wr(q, sql)
    End Sub
End Module

' SQL function isodate(x): the client's date text as yyyy-MM-dd (null when unreadable).
<SqliteFunction(Name:="isodate", Arguments:=1, FuncType:=FunctionType.Scalar)>
Public Class IsoDateFunction
    Inherits SqliteFunction
    Public Overrides Function Invoke(args As Object()) As Object
        Dim d As DateTime? = ParseWhen(If(IsDBNull(args(0)), Nothing, Convert.ToString(args(0), CultureInfo.InvariantCulture)))
        If d Is Nothing Then Return DBNull.Value
        Return d.Value.ToString("yyyy-MM-dd", CultureInfo.InvariantCulture)
    End Function
End Class

' SQL function isotime(x): the time part of the client's text as HH:mm:ss.
<SqliteFunction(Name:="isotime", Arguments:=1, FuncType:=FunctionType.Scalar)>
Public Class IsoTimeFunction
    Inherits SqliteFunction
    Public Overrides Function Invoke(args As Object()) As Object
        Dim d As DateTime? = ParseWhen(If(IsDBNull(args(0)), Nothing, Convert.ToString(args(0), CultureInfo.InvariantCulture)))
        If d Is Nothing Then Return DBNull.Value
        Return d.Value.ToString("HH:mm:ss", CultureInfo.InvariantCulture)
    End Function
End Class

' SQL function isodt(x): the client's date-time text as yyyy-MM-dd HH:mm:ss.
<SqliteFunction(Name:="isodt", Arguments:=1, FuncType:=FunctionType.Scalar)>
Public Class IsoDtFunction
    Inherits SqliteFunction
    Public Overrides Function Invoke(args As Object()) As Object
        Dim d As DateTime? = ParseWhen(If(IsDBNull(args(0)), Nothing, Convert.ToString(args(0), CultureInfo.InvariantCulture)))
        If d Is Nothing Then Return DBNull.Value
        Return d.Value.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
    End Function
End Class

' SQL function tmin(x): minutes since midnight of a time or date-time text.
<SqliteFunction(Name:="tmin", Arguments:=1, FuncType:=FunctionType.Scalar)>
Public Class TMinFunction
    Inherits SqliteFunction
    Public Overrides Function Invoke(args As Object()) As Object
        Dim d As DateTime? = ParseWhen(If(IsDBNull(args(0)), Nothing, Convert.ToString(args(0), CultureInfo.InvariantCulture)))
        If d Is Nothing Then Return DBNull.Value
        Return CLng(d.Value.Hour * 60 + d.Value.Minute)
    End Function
End Class

' SQL function lower(x), replacing SQLite's ASCII-only one so that names with accents and Ñ
' compare case-insensitively.
<SqliteFunction(Name:="lower", Arguments:=1, FuncType:=FunctionType.Scalar)>
Public Class LowerFunction
    Inherits SqliteFunction
    Public Overrides Function Invoke(args As Object()) As Object
        If IsDBNull(args(0)) Then Return DBNull.Value
        Return Convert.ToString(args(0), CultureInfo.InvariantCulture).ToLowerInvariant()
    End Function
End Class
