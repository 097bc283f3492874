' Stand-in for Excel's interop assembly (Microsoft.Office.Interop.Excel): see Excel.vb.
Namespace Microsoft.Office.Interop.Excel

    ''' <summary>Whether a range came from Cells, Rows or Columns: it decides what Item(n) means.</summary>
    Friend Enum RangeKind
        Cells
        Rows
        Columns
    End Enum

    ''' <summary>
    ''' A block of cells of a sheet. Value reads and sets the cells; the formatting members only keep
    ''' what they are given.
    ''' </summary>
    Public Class Range
        Friend ReadOnly Sheet As Worksheet
        Friend ReadOnly Where As Area
        Friend ReadOnly Kind As RangeKind

        Friend Sub New(sheet As Worksheet, where As Area, kind As RangeKind)
            Me.Sheet = sheet
            Me.Where = where
            Me.Kind = kind
        End Sub

        ''' <summary>
        ''' Item(row, column): the cell at that place counted from the range's top-left cell, the
        ''' column as a number or letters; assigning to it sets the cell's value, so
        ''' Cells(1, 2) = "x" works. With one argument: in Rows, Rows(3) or Rows("2:5"); in
        ''' Columns, Columns(3), Columns("C") or Columns("A:C"); otherwise the n-th cell, row by row.
        ''' </summary>
        Default Public Property Item(RowIndex As Object, Optional ColumnIndex As Object = Nothing) As Object
            Get
                Return Resolve(RowIndex, ColumnIndex)
            End Get
            Set(value As Object)
                Resolve(RowIndex, ColumnIndex).Value = value
            End Set
        End Property

        ''' <summary>
        ''' The value of a single cell (Nothing when empty); for a block, a 1-based two-dimensional
        ''' array. Setting it sets every cell of the block, except the hidden cells of a merged block.
        ''' </summary>
        Public Property Value As Object
            Get
                If Where.R1 = Where.R2 AndAlso Where.C1 = Where.C2 Then Return Sheet.GetValue(Where.R1, Where.C1)
                Dim a As Array = Array.CreateInstance(GetType(Object), {Where.R2 - Where.R1 + 1, Where.C2 - Where.C1 + 1}, {1, 1})
                For r As Integer = Where.R1 To Where.R2
                    For c As Integer = Where.C1 To Where.C2
                        a.SetValue(Sheet.GetValue(r, c), r - Where.R1 + 1, c - Where.C1 + 1)
                    Next
                Next
                Return a
            End Get
            Set(value As Object)
                Sheet.SetValues(Where, value)
            End Set
        End Property

        Public ReadOnly Property Font As Font
            Get
                Return New Font(Me)
            End Get
        End Property

        Public ReadOnly Property Interior As Interior
            Get
                Return New Interior(Me)
            End Get
        End Property

        ''' <summary>Borders.LineStyle for all edges, Borders(XlBordersIndex.xlEdgeTop).LineStyle for one.</summary>
        Public ReadOnly Property Borders As Borders
            Get
                Return New Borders(Me)
            End Get
        End Property

        Public Property NumberFormat As Object
            Get
                Return GetFormat("NumberFormat", "General")
            End Get
            Set(value As Object)
                SetFormat("NumberFormat", value)
            End Set
        End Property

        Public Property HorizontalAlignment As Object
            Get
                Return GetFormat("HorizontalAlignment", XlHAlign.xlHAlignGeneral)
            End Get
            Set(value As Object)
                SetFormat("HorizontalAlignment", value)
            End Set
        End Property

        Public Property VerticalAlignment As Object
            Get
                Return GetFormat("VerticalAlignment", -4107) ' xlBottom
            End Get
            Set(value As Object)
                SetFormat("VerticalAlignment", value)
            End Set
        End Property

        Public Property ColumnWidth As Object
            Get
                Return GetFormat("ColumnWidth", 8.43)
            End Get
            Set(value As Object)
                SetFormat("ColumnWidth", value)
            End Set
        End Property

        Public Property RowHeight As Object
            Get
                Return GetFormat("RowHeight", 15.0)
            End Get
            Set(value As Object)
                SetFormat("RowHeight", value)
            End Set
        End Property

        ''' <summary>
        ''' Merges the block (with Across True, each of its rows): setting the value of a block then
        ''' puts it in the top-left cell only, as Excel does.
        ''' </summary>
        Public Sub Merge(Optional Across As Object = Nothing)
            Dim acrossRows As Boolean = Across IsNot Nothing AndAlso Not TypeOf Across Is System.Reflection.Missing AndAlso
                                        Convert.ToBoolean(Across, CultureInfo.InvariantCulture)
            SyncLock Sheet.Book.Gate
                If acrossRows Then
                    For r As Integer = Where.R1 To Where.R2
                        Sheet.Merges.Add(New Area(r, Where.C1, r, Where.C2))
                    Next
                Else
                    Sheet.Merges.Add(Where)
                End If
            End SyncLock
        End Sub

        ''' <summary>The whole columns of the range.</summary>
        Public ReadOnly Property EntireColumn As Range
            Get
                Return New Range(Sheet, New Area(1, Where.C1, StandIn.MaxRows, Where.C2), RangeKind.Cells)
            End Get
        End Property

        ''' <summary>The same cells taken as columns: Columns(n) is the range's n-th column.</summary>
        Public ReadOnly Property Columns As Range
            Get
                Return New Range(Sheet, Where, RangeKind.Columns)
            End Get
        End Property

        ''' <summary>The same cells taken as rows: Rows(n) is the range's n-th row.</summary>
        Public ReadOnly Property Rows As Range
            Get
                Return New Range(Sheet, Where, RangeKind.Rows)
            End Get
        End Property

        ''' <summary>Kept. Also a point where a shown workbook is brought up to date.</summary>
        Public Function AutoFit() As Object
            ' Only a flag is stored, and ColumnWidth and RowHeight keep their stored or default
            ' values. Excel instead resizes the columns or rows to fit their contents, and fails
            ' when the range is not whole rows or whole columns.
            SetFormat("AutoFit", True)
            Sheet.Book.WriteShown()
            Return True
        End Function

        ''' <summary>Kept as the four edge borders of the block.</summary>
        Public Function BorderAround(Optional LineStyle As Object = Nothing,
                                     Optional Weight As XlBorderWeight = XlBorderWeight.xlThin,
                                     Optional ColorIndex As XlColorIndex = XlColorIndex.xlColorIndexAutomatic,
                                     Optional Color As Object = Nothing) As Object
            Dim style As Object = LineStyle
            If style Is Nothing OrElse TypeOf style Is System.Reflection.Missing Then style = XlLineStyle.xlContinuous
            For Each edge As XlBordersIndex In {XlBordersIndex.xlEdgeLeft, XlBordersIndex.xlEdgeTop, XlBordersIndex.xlEdgeBottom, XlBordersIndex.xlEdgeRight}
                Dim b As Border = Borders(edge)
                b.LineStyle = style
                b.Weight = Weight
                b.ColorIndex = ColorIndex
                If Color IsNot Nothing AndAlso Not TypeOf Color Is System.Reflection.Missing Then b.Color = Color
            Next
            Return True
        End Function

        ''' <summary>Kept as the sheet's selection.</summary>
        Public Function [Select]() As Object
            ' The selection is only stored, and the sheet is never checked. Excel's Select fails
            ' when the range's sheet is not the active one.
            SyncLock Sheet.Book.Gate
                Sheet.Selected = Where
            End SyncLock
            Return True
        End Function

        ' ---- inner workings ----

        Friend Sub SetFormat(key As String, value As Object)
            Sheet.SetFormat(Where, key, value)
        End Sub

        ''' <summary>
        ''' Only the top-left cell is read, so a block whose cells differ gives that one cell's
        ''' setting. Excel instead gives Null (DBNull) for formatting such as NumberFormat or
        ''' Font.Bold when it is not the same across the range.
        ''' </summary>
        Friend Function GetFormat(key As String, fallback As Object) As Object
            Return Sheet.GetFormat(Where.R1, Where.C1, key, fallback)
        End Function

        Private Shared Function Omitted(o As Object) As Boolean
            Return o Is Nothing OrElse TypeOf o Is System.Reflection.Missing
        End Function

        Private Function Cell(r As Integer, c As Integer) As Range
            If r < 1 OrElse r > StandIn.MaxRows OrElse c < 1 OrElse c > StandIn.MaxCols Then
                Throw StandIn.BadIndex(r.ToString(CultureInfo.InvariantCulture) & "," & c.ToString(CultureInfo.InvariantCulture))
            End If
            Return New Range(Sheet, New Area(r, c, r, c), RangeKind.Cells)
        End Function

        Private Function Resolve(rowIndex As Object, columnIndex As Object) As Range
            If Not Omitted(columnIndex) Then
                ' ToRow and ToColumn reject indexes below 1. Excel takes Cells(0, 1) or negative
                ' indexes as offsets above or to the left of the range's top-left cell.
                Return Cell(Where.R1 + StandIn.ToRow(rowIndex) - 1, Where.C1 + StandIn.ToColumn(columnIndex) - 1)
            End If
            Dim text As String = TryCast(rowIndex, String)
            Select Case Kind
                Case RangeKind.Rows
                    Dim first, last As Integer
                    If text IsNot Nothing AndAlso text.Contains(":") Then
                        Dim parts As String() = text.Split(":"c)
                        If parts.Length <> 2 Then Throw StandIn.BadIndex(text)
                        first = StandIn.ToRow(parts(0)) : last = StandIn.ToRow(parts(1))
                    Else
                        first = StandIn.ToRow(rowIndex) : last = first
                    End If
                    Dim a As New Area(Where.R1 + first - 1, Where.C1, Where.R1 + last - 1, Where.C2)
                    If a.R2 > StandIn.MaxRows Then Throw StandIn.BadIndex(rowIndex)
                    Return New Range(Sheet, a, RangeKind.Rows)
                Case RangeKind.Columns
                    Dim first, last As Integer
                    If text IsNot Nothing AndAlso text.Contains(":") Then
                        Dim parts As String() = text.Split(":"c)
                        If parts.Length <> 2 Then Throw StandIn.BadIndex(text)
                        first = StandIn.ToColumn(parts(0)) : last = StandIn.ToColumn(parts(1))
                    Else
                        first = StandIn.ToColumn(rowIndex) : last = first
                    End If
                    Dim a As New Area(Where.R1, Where.C1 + first - 1, Where.R2, Where.C1 + last - 1)
                    If a.C2 > StandIn.MaxCols Then Throw StandIn.BadIndex(rowIndex)
                    Return New Range(Sheet, a, RangeKind.Columns)
                Case Else
                    If text IsNot Nothing Then
                        ' An address taken from the range's top-left cell, as Range.Item("B2") does.
                        Dim a As Area = StandIn.ParseAddress(text)
                        Dim moved As New Area(a.R1 + Where.R1 - 1, a.C1 + Where.C1 - 1, a.R2 + Where.R1 - 1, a.C2 + Where.C1 - 1)
                        If moved.R2 > StandIn.MaxRows OrElse moved.C2 > StandIn.MaxCols Then Throw StandIn.BadIndex(text)
                        Return New Range(Sheet, moved, RangeKind.Cells)
                    End If
                    Dim n As Long = StandIn.ToRow(rowIndex)
                    Dim width As Integer = Where.C2 - Where.C1 + 1
                    Return Cell(CInt(Where.R1 + (n - 1) \ width), CInt(Where.C1 + (n - 1) Mod width))
            End Select
        End Function
    End Class

    Public Class Font
        Private ReadOnly _range As Range

        Friend Sub New(range As Range)
            _range = range
        End Sub

        Public Property Bold As Object
            Get
                Return _range.GetFormat("Font.Bold", False)
            End Get
            Set(value As Object)
                _range.SetFormat("Font.Bold", value)
            End Set
        End Property

        Public Property Size As Object
            Get
                Return _range.GetFormat("Font.Size", 11.0)
            End Get
            Set(value As Object)
                _range.SetFormat("Font.Size", value)
            End Set
        End Property
    End Class

    Public Class Interior
        Private ReadOnly _range As Range

        Friend Sub New(range As Range)
            _range = range
        End Sub

        Public Property Color As Object
            Get
                Return _range.GetFormat("Interior.Color", 16777215)
            End Get
            Set(value As Object)
                _range.SetFormat("Interior.Color", value)
            End Set
        End Property

        Public Property ColorIndex As Object
            Get
                Return _range.GetFormat("Interior.ColorIndex", XlColorIndex.xlColorIndexNone)
            End Get
            Set(value As Object)
                _range.SetFormat("Interior.ColorIndex", value)
            End Set
        End Property
    End Class

    ''' <summary>The borders of a range: all at once, or one edge by Borders(index).</summary>
    Public Class Borders
        Private ReadOnly _range As Range

        Friend Sub New(range As Range)
            _range = range
        End Sub

        Default Public ReadOnly Property Item(Index As XlBordersIndex) As Border
            Get
                Return New Border(_range, Index)
            End Get
        End Property

        Public Property LineStyle As Object
            Get
                Return _range.GetFormat("Borders.LineStyle", XlLineStyle.xlLineStyleNone)
            End Get
            Set(value As Object)
                _range.SetFormat("Borders.LineStyle", value)
            End Set
        End Property

        Public Property Weight As Object
            Get
                Return _range.GetFormat("Borders.Weight", XlBorderWeight.xlThin)
            End Get
            Set(value As Object)
                _range.SetFormat("Borders.Weight", value)
            End Set
        End Property
    End Class

    Public Class Border
        Private ReadOnly _range As Range
        Private ReadOnly _key As String

        Friend Sub New(range As Range, index As XlBordersIndex)
            _range = range
            _key = "Borders(" & CInt(index).ToString(CultureInfo.InvariantCulture) & ")."
        End Sub

        Private Function Read(name As String, fallback As Object) As Object
            Return _range.GetFormat(_key & name, _range.GetFormat("Borders." & name, fallback))
        End Function

        Public Property LineStyle As Object
            Get
                Return Read("LineStyle", XlLineStyle.xlLineStyleNone)
            End Get
            Set(value As Object)
                _range.SetFormat(_key & "LineStyle", value)
            End Set
        End Property

        Public Property Weight As Object
            Get
                Return Read("Weight", XlBorderWeight.xlThin)
            End Get
            Set(value As Object)
                _range.SetFormat(_key & "Weight", value)
            End Set
        End Property

        ''' <summary>
        ''' This and Color below are Friend here, so code outside this assembly cannot read or set
        ''' one edge's colour. Excel's Border has both as public properties.
        ''' </summary>
        Friend Property ColorIndex As Object
            Get
                Return Read("ColorIndex", XlColorIndex.xlColorIndexAutomatic)
            End Get
            Set(value As Object)
                _range.SetFormat(_key & "ColorIndex", value)
            End Set
        End Property

        Friend Property Color As Object
            Get
                Return Read("Color", 0)
            End Get
            Set(value As Object)
                _range.SetFormat(_key & "Color", value)
            End Set
        End Property
    End Class

End Namespace
