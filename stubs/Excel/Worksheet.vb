' Stand-in for Excel's interop assembly (Microsoft.Office.Interop.Excel): see Excel.vb.
Namespace Microsoft.Office.Interop.Excel

    ''' <summary>
    ''' A sheet: its cell values (what SaveAs writes) and, only kept, the formatting the program
    ''' applies, the merged blocks, the selection and the pictures.
    ''' </summary>
    Public Class Worksheet
        Friend ReadOnly Book As Workbook
        Friend ReadOnly SheetName As String
        ''' <summary>Cell values by <see cref="StandIn.CellKey"/>; an empty cell has no entry.</summary>
        Friend ReadOnly Values As New Dictionary(Of Long, Object)()
        Friend ReadOnly Merges As New List(Of Area)()
        Friend Selected As Area = New Area(1, 1, 1, 1)

        Private Structure FormatEntry
            Public Where As Area
            Public Key As String
            Public Value As Object
        End Structure

        Private ReadOnly _formats As New List(Of FormatEntry)()
        Private ReadOnly _shapes As Shapes
        Private _visible As XlSheetVisibility = XlSheetVisibility.xlSheetVisible

        Friend Sub New(book As Workbook, name As String)
            Me.Book = book
            SheetName = name
            _shapes = New Shapes()
        End Sub

        ''' <summary>All cells: Cells(row, column), the column as a number or as letters ("B").</summary>
        Public ReadOnly Property Cells As Range
            Get
                Return New Range(Me, New Area(1, 1, StandIn.MaxRows, StandIn.MaxCols), RangeKind.Cells)
            End Get
        End Property

        ''' <summary>
        ''' Range("A1:L1"), Range("B3"), or the block from one corner to the other:
        ''' Range(Cells(1, 2), Cells(5, 4)) or Range("A1", "C5").
        ''' </summary>
        Public ReadOnly Property Range(Cell1 As Object, Optional Cell2 As Object = Nothing) As Range
            Get
                Dim a As Area = AreaOf(Cell1)
                If Cell2 IsNot Nothing AndAlso Not TypeOf Cell2 Is System.Reflection.Missing Then
                    Dim b As Area = AreaOf(Cell2)
                    a = New Area(Math.Min(a.R1, b.R1), Math.Min(a.C1, b.C1), Math.Max(a.R2, b.R2), Math.Max(a.C2, b.C2))
                End If
                Return New Range(Me, a, RangeKind.Cells)
            End Get
        End Property

        ''' <summary>All columns: Columns(3) or Columns("C") is column C.</summary>
        Public ReadOnly Property Columns As Range
            Get
                Return New Range(Me, New Area(1, 1, StandIn.MaxRows, StandIn.MaxCols), RangeKind.Columns)
            End Get
        End Property

        ''' <summary>All rows: Rows(3) is row 3, Rows("2:5") rows 2 to 5.</summary>
        Public ReadOnly Property Rows As Range
            Get
                Return New Range(Me, New Area(1, 1, StandIn.MaxRows, StandIn.MaxCols), RangeKind.Rows)
            End Get
        End Property

        Public ReadOnly Property Shapes As Shapes
            Get
                Return _shapes
            End Get
        End Property

        Public Property Visible As XlSheetVisibility
            Get
                Return _visible
            End Get
            Set(value As XlSheetVisibility)
                _visible = value
            End Set
        End Property

        Public Sub Activate()
            Book.ActiveIndex = Math.Max(0, Book.SheetList.IndexOf(Me))
        End Sub

        ''' <summary>
        ''' Writes the used cells of this sheet to Filename as given (no extension is added): a line
        ''' per row from row 1, a tab between cells from column A.
        ''' </summary>
        Public Sub SaveAs(Filename As String)
            Book.WriteTo(Me, Filename)
        End Sub

        ' ---- inner workings ----

        Private Function AreaOf(o As Object) As Area
            Dim r As Range = TryCast(o, Range)
            If r IsNot Nothing Then Return r.Where
            Dim s As String = TryCast(o, String)
            If s IsNot Nothing Then Return StandIn.ParseAddress(s)
            Throw StandIn.BadIndex(o)
        End Function

        Friend Function GetValue(row As Integer, col As Integer) As Object
            Dim v As Object = Nothing
            SyncLock Book.Gate
                Values.TryGetValue(StandIn.CellKey(row, col), v)
            End SyncLock
            Return v
        End Function

        ''' <summary>Sets the cells of a block to one value; in a merged block only its top-left cell takes it.</summary>
        Friend Sub SetValues(a As Area, value As Object)
            Dim v As Object = Normalize(value)
            Dim oneCell As Boolean = (a.R1 = a.R2 AndAlso a.C1 = a.C2)
            SyncLock Book.Gate
                If v Is Nothing AndAlso CLng(a.R2 - a.R1 + 1) * (a.C2 - a.C1 + 1) > Values.Count Then
                    ' Clearing a large block: go through the cells that have values.
                    Dim gone As New List(Of Long)()
                    For Each k As Long In Values.Keys
                        If a.Contains(StandIn.KeyRow(k), StandIn.KeyCol(k)) Then gone.Add(k)
                    Next
                    For Each k As Long In gone
                        Values.Remove(k)
                    Next
                Else
                    For r As Integer = a.R1 To a.R2
                        For c As Integer = a.C1 To a.C2
                            If Not oneCell AndAlso HiddenByMerge(r, c) Then Continue For
                            If v Is Nothing Then
                                Values.Remove(StandIn.CellKey(r, c))
                            Else
                                Values(StandIn.CellKey(r, c)) = v
                            End If
                        Next
                    Next
                End If
            End SyncLock
            Book.Changed()
        End Sub

        Private Function HiddenByMerge(r As Integer, c As Integer) As Boolean
            For Each m As Area In Merges
                If m.Contains(r, c) Then Return Not (r = m.R1 AndAlso c = m.C1)
            Next
            Return False
        End Function

        ''' <summary>
        ''' What a cell keeps of a value, as in Excel: Nothing, DBNull and "" leave it empty, a
        ''' leading apostrophe only marks text and is not kept, a range gives its value.
        ''' </summary>
        Private Shared Function Normalize(value As Object) As Object
            Dim r As Range = TryCast(value, Range)
            If r IsNot Nothing Then value = r.Sheet.GetValue(r.Where.R1, r.Where.C1)
            If value Is Nothing OrElse TypeOf value Is DBNull OrElse TypeOf value Is System.Reflection.Missing Then Return Nothing
            If TypeOf value Is Char Then value = value.ToString()
            Dim s As String = TryCast(value, String)
            If s IsNot Nothing Then
                If s.StartsWith("'", StringComparison.Ordinal) Then s = s.Substring(1)
                If s.Length = 0 Then Return Nothing
                Return s
            End If
            Return value
        End Function

        Friend Sub SetFormat(a As Area, key As String, value As Object)
            SyncLock Book.Gate
                _formats.Add(New FormatEntry With {.Where = a, .Key = key, .Value = value})
            End SyncLock
        End Sub

        ''' <summary>The last value of a format set on a block holding the cell, or the default.</summary>
        Friend Function GetFormat(row As Integer, col As Integer, key As String, fallback As Object) As Object
            SyncLock Book.Gate
                For i As Integer = _formats.Count - 1 To 0 Step -1
                    Dim f As FormatEntry = _formats(i)
                    If f.Key = key AndAlso f.Where.Contains(row, col) Then Return f.Value
                Next
            End SyncLock
            Return fallback
        End Function
    End Class

    Public Class Shapes
        Private ReadOnly _list As New List(Of Shape)()

        Friend Sub New()
        End Sub

        ''' <summary>Keeps the picture's file and place; nothing is drawn or written.</summary>
        Public Function AddPicture(Filename As String, LinkToFile As MsoTriState, SaveWithDocument As MsoTriState,
                                   Left As Single, Top As Single, Width As Single, Height As Single) As Shape
            Dim s As New Shape(Filename, LinkToFile, SaveWithDocument, Left, Top, Width, Height)
            SyncLock _list
                _list.Add(s)
            End SyncLock
            Return s
        End Function
    End Class

    Public Class Shape
        Friend ReadOnly Filename As String
        Friend ReadOnly LinkToFile As MsoTriState
        Friend ReadOnly SaveWithDocument As MsoTriState
        Friend ReadOnly Left, Top, Width, Height As Single

        Friend Sub New(filename As String, link As MsoTriState, save As MsoTriState,
                       left As Single, top As Single, width As Single, height As Single)
            Me.Filename = filename : LinkToFile = link : SaveWithDocument = save
            Me.Left = left : Me.Top = top : Me.Width = width : Me.Height = height
        End Sub
    End Class

End Namespace
