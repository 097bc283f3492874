' Stand-in for Excel's interop assembly (Microsoft.Office.Interop.Excel): see Excel.vb.
Namespace Microsoft.Office.Interop.Excel

    ''' <summary>A block of cells, rows R1 to R2 and columns C1 to C2, all 1-based and inclusive.</summary>
    Friend Structure Area
        Public R1 As Integer
        Public C1 As Integer
        Public R2 As Integer
        Public C2 As Integer

        Public Sub New(r1 As Integer, c1 As Integer, r2 As Integer, c2 As Integer)
            ' Corners may come in any order ("A3:L2" is the block A2:L3, as in Excel).
            Me.R1 = Math.Min(r1, r2) : Me.R2 = Math.Max(r1, r2)
            Me.C1 = Math.Min(c1, c2) : Me.C2 = Math.Max(c1, c2)
        End Sub

        Public Function Contains(r As Integer, c As Integer) As Boolean
            Return r >= R1 AndAlso r <= R2 AndAlso c >= C1 AndAlso c <= C2
        End Function

        Public Overrides Function ToString() As String
            Dim a As String = StandIn.ColumnLetters(C1) & R1.ToString(CultureInfo.InvariantCulture)
            If R1 = R2 AndAlso C1 = C2 Then Return a
            Return a & ":" & StandIn.ColumnLetters(C2) & R2.ToString(CultureInfo.InvariantCulture)
        End Function
    End Structure

    ''' <summary>
    ''' What the stand-in does instead of Excel: addresses, the text form of a sheet (a line per
    ''' row, a tab between cells), where unsaved visible workbooks are written, and the report of
    ''' each file written.
    ''' </summary>
    Friend NotInheritable Class StandIn
        Private Sub New()
        End Sub

        Public Const MaxRows As Integer = 1048576
        Public Const MaxCols As Integer = 16384

        ''' <summary>Environment variable naming the folder for visible workbooks never saved.</summary>
        Public Const DirVariable As String = "EXCEL_STANDIN_DIR"

        Private Shared ReadOnly NameGate As New Object()
        Private Shared ReadOnly Taken As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        Private Shared NextNumber As Integer = 1

        ' Shown workbooks with changes not yet written; written at the latest when the process ends.
        Private Shared ReadOnly Pending As New HashSet(Of Workbook)()
        Private Shared ExitHooked As Boolean

        Public Shared Function CellKey(r As Integer, c As Integer) As Long
            Return CLng(r - 1) * MaxCols + (c - 1)
        End Function

        Public Shared Function KeyRow(k As Long) As Integer
            Return CInt(k \ MaxCols) + 1
        End Function

        Public Shared Function KeyCol(k As Long) As Integer
            Return CInt(k Mod MaxCols) + 1
        End Function

        ''' <summary>"A" is 1, "Z" 26, "AA" 27. Returns 0 when s is not made of letters only.</summary>
        Public Shared Function ColumnNumber(s As String) As Integer
            If String.IsNullOrEmpty(s) Then Return 0
            Dim n As Integer = 0
            For Each ch As Char In s.ToUpperInvariant()
                If ch < "A"c OrElse ch > "Z"c Then Return 0
                n = n * 26 + (AscW(ch) - AscW("A"c) + 1)
                If n > MaxCols Then Return 0
            Next
            Return n
        End Function

        Public Shared Function ColumnLetters(n As Integer) As String
            Dim s As String = ""
            While n > 0
                Dim m As Integer = (n - 1) Mod 26
                s = ChrW(AscW("A"c) + m) & s
                n = (n - m - 1) \ 26
            End While
            Return s
        End Function

        Public Shared Function IsNumber(o As Object) As Boolean
            If o Is Nothing Then Return False
            Select Case Type.GetTypeCode(o.GetType())
                Case TypeCode.Byte, TypeCode.SByte, TypeCode.Int16, TypeCode.UInt16, TypeCode.Int32,
                     TypeCode.UInt32, TypeCode.Int64, TypeCode.UInt64, TypeCode.Single,
                     TypeCode.Double, TypeCode.Decimal
                    Return True
            End Select
            Return False
        End Function

        Public Shared Function BadIndex(what As Object) As Exception
            ' Real Excel answers a bad index or address with a COMException (DISP_E_BADINDEX).
            Return New System.Runtime.InteropServices.COMException(
                "Excel stand-in: no such index or address: " & Convert.ToString(what, CultureInfo.InvariantCulture),
                &H8002000B)
        End Function

        ''' <summary>A 1-based column given as a number, or as letters ("A", "AB").</summary>
        Public Shared Function ToColumn(o As Object) As Integer
            Dim n As Integer
            If IsNumber(o) Then
                n = Convert.ToInt32(o, CultureInfo.InvariantCulture)
            ElseIf TypeOf o Is String Then
                Dim s As String = DirectCast(o, String).Trim().Replace("$", "")
                If Not Integer.TryParse(s, NumberStyles.Integer, CultureInfo.InvariantCulture, n) Then n = ColumnNumber(s)
            ElseIf TypeOf o Is Char Then
                n = ColumnNumber(o.ToString())
            Else
                Throw BadIndex(o)
            End If
            If n < 1 OrElse n > MaxCols Then Throw BadIndex(o)
            Return n
        End Function

        Public Shared Function ToRow(o As Object) As Integer
            Dim n As Integer
            If IsNumber(o) Then
                n = Convert.ToInt32(o, CultureInfo.InvariantCulture)
            ElseIf TypeOf o Is String AndAlso
                   Integer.TryParse(DirectCast(o, String).Trim(), NumberStyles.Integer, CultureInfo.InvariantCulture, n) Then
            Else
                Throw BadIndex(o)
            End If
            If n < 1 OrElse n > MaxRows Then Throw BadIndex(o)
            Return n
        End Function

        ''' <summary>
        ''' An A1-style address: "B3", "A1:L1", "A3:L2" (same as A2:L3), "A:C" (whole columns),
        ''' "2:5" (whole rows); "$" signs are allowed.
        ''' </summary>
        Public Shared Function ParseAddress(address As String) As Area
            If address Is Nothing Then Throw BadIndex("(Nothing)")
            Dim parts As String() = address.Replace("$", "").Trim().Split(":"c)
            If parts.Length < 1 OrElse parts.Length > 2 Then Throw BadIndex(address)
            Dim rs(1), cs(1) As Integer
            Dim kinds(1) As Char
            For i As Integer = 0 To parts.Length - 1
                Dim p As String = parts(i).Trim()
                Dim k As Integer = 0
                While k < p.Length AndAlso Char.IsLetter(p(k))
                    k += 1
                End While
                Dim letters As String = p.Substring(0, k)
                Dim digits As String = p.Substring(k)
                Dim r As Integer = 0
                If digits <> "" AndAlso Not Integer.TryParse(digits, NumberStyles.None, CultureInfo.InvariantCulture, r) Then Throw BadIndex(address)
                Dim c As Integer = ColumnNumber(letters)
                If letters <> "" AndAlso c = 0 Then Throw BadIndex(address)
                If letters = "" AndAlso digits = "" Then Throw BadIndex(address)
                If digits <> "" AndAlso (r < 1 OrElse r > MaxRows) Then Throw BadIndex(address)
                kinds(i) = If(letters = "", "R"c, If(digits = "", "C"c, "X"c))
                rs(i) = r : cs(i) = c
            Next
            If parts.Length = 1 Then
                If kinds(0) <> "X"c Then Throw BadIndex(address)
                Return New Area(rs(0), cs(0), rs(0), cs(0))
            End If
            If kinds(0) <> kinds(1) Then Throw BadIndex(address)
            Select Case kinds(0)
                Case "R"c : Return New Area(rs(0), 1, rs(1), MaxCols)
                Case "C"c : Return New Area(1, cs(0), MaxRows, cs(1))
                Case Else : Return New Area(rs(0), cs(0), rs(1), cs(1))
            End Select
        End Function

        ''' <summary>
        ''' The program was written for Windows and gives paths with backslashes; where the system
        ''' separates folders with "/", a backslash is taken as a separator too.
        ''' </summary>
        Public Shared Function LocalPath(p As String) As String
            If p Is Nothing Then Return Nothing
            If Path.DirectorySeparatorChar <> "\"c Then p = p.Replace("\"c, Path.DirectorySeparatorChar)
            Return p
        End Function

        ''' <summary>Folder for visible workbooks that are never saved.</summary>
        Public Shared Function ExportFolder() As String
            Dim d As String = Environment.GetEnvironmentVariable(DirVariable)
            If String.IsNullOrWhiteSpace(d) Then d = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "excel")
            Return Path.GetFullPath(LocalPath(d))
        End Function

        ''' <summary>A new file "libro&lt;n&gt;.txt" in the export folder, never one already there.</summary>
        Public Shared Function NewExportPath() As String
            Dim folder As String = ExportFolder()
            Directory.CreateDirectory(folder)
            SyncLock NameGate
                Do
                    Dim candidate As String = Path.Combine(folder, "libro" & NextNumber.ToString(CultureInfo.InvariantCulture) & ".txt")
                    NextNumber += 1
                    If Not File.Exists(candidate) AndAlso Taken.Add(candidate) Then Return candidate
                Loop
            End SyncLock
        End Function

        ''' <summary>Says on the error stream where a workbook was written.</summary>
        Public Shared Sub Report(bookName As String, filePath As String)
            Try
                Console.Error.WriteLine("Excel stand-in: workbook """ & bookName & """ written to " & filePath)
            Catch
            End Try
        End Sub

        ''' <summary>How a cell value reads in the text file.</summary>
        Public Shared Function CellText(v As Object) As String
            If v Is Nothing OrElse TypeOf v Is DBNull Then Return ""
            Dim s As String
            If TypeOf v Is Date Then
                Dim d As Date = DirectCast(v, Date)
                s = If(d.TimeOfDay = TimeSpan.Zero, d.ToString("d", CultureInfo.CurrentCulture), d.ToString(CultureInfo.CurrentCulture))
            Else
                s = Convert.ToString(v, CultureInfo.CurrentCulture)
            End If
            If s Is Nothing Then Return ""
            ' A tab or a line break inside a cell would split it; they are shown as spaces.
            If s.IndexOfAny({ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}) >= 0 Then
                s = s.Replace(ControlChars.CrLf, " ").Replace(ControlChars.Cr, " "c).Replace(ControlChars.Lf, " "c).Replace(ControlChars.Tab, " "c)
            End If
            Return s
        End Function

        ''' <summary>
        ''' The used cells of a sheet as text: from A1 to the last row and column that hold a value,
        ''' a line per row and a tab between cells, so every cell keeps its row and column.
        ''' </summary>
        Public Shared Function SheetText(values As Dictionary(Of Long, Object)) As String
            Dim maxR As Integer = 0, maxC As Integer = 0
            For Each k As Long In values.Keys
                maxR = Math.Max(maxR, KeyRow(k))
                maxC = Math.Max(maxC, KeyCol(k))
            Next
            Dim sb As New StringBuilder()
            For r As Integer = 1 To maxR
                For c As Integer = 1 To maxC
                    If c > 1 Then sb.Append(ControlChars.Tab)
                    Dim v As Object = Nothing
                    If values.TryGetValue(CellKey(r, c), v) Then sb.Append(CellText(v))
                Next
                sb.Append(Environment.NewLine)
            Next
            Return sb.ToString()
        End Function

        ''' <summary>Reads the text form back: line n is row n, field m of it is column m.</summary>
        Public Shared Function ParseSheetText(text As String) As Dictionary(Of Long, Object)
            Dim values As New Dictionary(Of Long, Object)()
            Dim lines As String() = text.Replace(ControlChars.CrLf, ControlChars.Lf).Replace(ControlChars.Cr, ControlChars.Lf).Split(ControlChars.Lf)
            Dim count As Integer = lines.Length
            If count > 0 AndAlso lines(count - 1) = "" Then count -= 1
            For r As Integer = 1 To Math.Min(count, MaxRows)
                Dim fields As String() = lines(r - 1).Split(ControlChars.Tab)
                For c As Integer = 1 To Math.Min(fields.Length, MaxCols)
                    If fields(c - 1) <> "" Then values(CellKey(r, c)) = fields(c - 1)
                Next
            Next
            Return values
        End Function

        Public Shared Sub WriteText(filePath As String, text As String)
            File.WriteAllText(filePath, text, New UTF8Encoding(False))
        End Sub

        ''' <summary>Reads a workbook file; only the text form the stand-in writes can be read.</summary>
        Public Shared Function ReadText(filePath As String) As String
            Dim bytes As Byte() = File.ReadAllBytes(filePath)
            ' A real .xls or .xlsx is binary (or a zip): refuse it rather than read noise, so that a
            ' later Save cannot overwrite the person's real workbook with that noise.
            Dim probe As Integer = Math.Min(bytes.Length, 8192)
            For i As Integer = 0 To probe - 1
                If bytes(i) = 0 Then
                    Throw New System.Runtime.InteropServices.COMException(
                        "Excel stand-in: " & filePath & " is not a tab-separated text workbook; the stand-in cannot read Excel's binary formats.",
                        &H800A03EC)
                End If
            Next
            If bytes.Length >= 4 AndAlso bytes(0) = &H50 AndAlso bytes(1) = &H4B AndAlso bytes(2) = 3 AndAlso bytes(3) = 4 Then
                Throw New System.Runtime.InteropServices.COMException(
                    "Excel stand-in: " & filePath & " is a zipped (.xlsx) workbook; the stand-in reads tab-separated text only.",
                    &H800A03EC)
            End If
            Using reader As New StreamReader(New MemoryStream(bytes), New UTF8Encoding(False), True)
                Return reader.ReadToEnd()
            End Using
        End Function

        ''' <summary>Keeps a shown workbook with unwritten changes, to write it when the process ends.</summary>
        Public Shared Sub MarkPending(book As Workbook, pendingNow As Boolean)
            SyncLock Pending
                If pendingNow Then
                    Pending.Add(book)
                    If Not ExitHooked Then
                        ExitHooked = True
                        AddHandler AppDomain.CurrentDomain.ProcessExit, AddressOf OnProcessExit
                    End If
                Else
                    Pending.Remove(book)
                End If
            End SyncLock
        End Sub

        Private Shared Sub OnProcessExit(sender As Object, e As EventArgs)
            Dim books As Workbook()
            SyncLock Pending
                books = New Workbook(Pending.Count - 1) {}
                Pending.CopyTo(books)
            End SyncLock
            For Each b As Workbook In books
                b.WriteShown()
            Next
        End Sub
    End Class

End Namespace
