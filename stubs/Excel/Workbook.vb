' Stand-in for Excel's interop assembly (Microsoft.Office.Interop.Excel): see Excel.vb.
Namespace Microsoft.Office.Interop.Excel

    ''' <summary>
    ''' A workbook kept in memory. SaveAs/Save write its cells as text to the file named. One that
    ''' belongs to a visible application and has never been saved nor opened from a file is shown:
    ''' written to a new "libro&lt;n&gt;.txt" in the export folder (EXCEL_STANDIN_DIR, or "excel" beside
    ''' the program) and rewritten as the program changes it, at the latest half a second after
    ''' the last change, and when the cursor is set back, AutoFit runs, it closes, or the process ends.
    ''' </summary>
    Public Class Workbook
        Private Const IdleMilliseconds As Integer = 500

        Friend ReadOnly App As Application
        ''' <summary>Guards the cells of all its sheets and the writing of the shown file.</summary>
        Friend ReadOnly Gate As New Object()
        Friend ReadOnly SheetList As New List(Of Worksheet)()
        Friend ActiveIndex As Integer
        ''' <summary>The file it was opened from or last saved to; Nothing while it has none.</summary>
        Friend FilePath As String
        Friend Closed As Boolean

        Private _shown As Boolean
        Private _shownPath As String
        Private _dirty As Boolean
        Private _lastChange As Long
        Private _timer As Timer
        Private _timerArmed As Boolean

        Private ReadOnly _sheets As Sheets

        Friend Sub New(app As Application, firstSheet As String)
            Me.App = app
            SheetList.Add(New Worksheet(Me, firstSheet))
            _sheets = New Sheets(Me)
        End Sub

        ''' <summary>Sheets by name ("hoja1", any case) or by 1-based index.</summary>
        Public ReadOnly Property Sheets As Sheets
            Get
                Return _sheets
            End Get
        End Property

        Public ReadOnly Property Worksheets As Sheets
            Get
                Return _sheets
            End Get
        End Property

        Friend ReadOnly Property ActiveSheet As Worksheet
            Get
                Return SheetList(ActiveIndex)
            End Get
        End Property

        ''' <summary>
        ''' Writes the active sheet to the file it was opened from or saved to; one never saved goes
        ''' to a new file in the export folder, which is its file from then on.
        ''' </summary>
        Public Sub Save()
            Dim target As String = FilePath
            If target Is Nothing Then
                target = If(_shownPath, StandIn.NewExportPath())
            End If
            WriteTo(ActiveSheet, target)
        End Sub

        ''' <summary>
        ''' Closes it. With SaveChanges True it is saved first (to Filename when given). Otherwise the
        ''' changes are dropped, except that a shown workbook never saved is written where it is shown.
        ''' </summary>
        Public Sub Close(Optional SaveChanges As Object = Nothing, Optional Filename As Object = Nothing)
            If Closed Then Return
            Dim doSave As Boolean = False
            If SaveChanges IsNot Nothing AndAlso Not TypeOf SaveChanges Is System.Reflection.Missing AndAlso
               Not TypeOf SaveChanges Is DBNull Then
                doSave = Convert.ToBoolean(SaveChanges, CultureInfo.InvariantCulture)
            End If
            Dim name As String = TryCast(Filename, String)
            If doSave Then
                If Not String.IsNullOrEmpty(name) Then
                    ActiveSheet.SaveAs(name)
                Else
                    Save()
                End If
            Else
                WriteShown()
            End If
            Closed = True
            StopTimer()
            SyncLock Gate
                If _timer IsNot Nothing Then _timer.Dispose()
                _timer = Nothing
            End SyncLock
            StandIn.MarkPending(Me, False)
            App.Workbooks.Remove(Me)
        End Sub

        ' ---- inner workings ----

        Friend Sub LoadFrom(p As String)
            Dim values As Dictionary(Of Long, Object) = StandIn.ParseSheetText(StandIn.ReadText(p))
            SyncLock Gate
                SheetList(0).Values.Clear()
                For Each kv As KeyValuePair(Of Long, Object) In values
                    SheetList(0).Values(kv.Key) = kv.Value
                Next
            End SyncLock
        End Sub

        Friend Function FindSheet(index As Object) As Worksheet
            If StandIn.IsNumber(index) Then
                Dim i As Integer = Convert.ToInt32(index, CultureInfo.InvariantCulture)
                If i >= 1 AndAlso i <= SheetList.Count Then Return SheetList(i - 1)
            ElseIf TypeOf index Is String Then
                For Each s As Worksheet In SheetList
                    If String.Equals(s.SheetName, DirectCast(index, String), StringComparison.OrdinalIgnoreCase) Then Return s
                Next
            End If
            Throw StandIn.BadIndex(index)
        End Function

        Friend ReadOnly Property Name As String
            Get
                If FilePath IsNot Nothing Then Return System.IO.Path.GetFileName(FilePath)
                If _shownPath IsNot Nothing Then Return System.IO.Path.GetFileNameWithoutExtension(_shownPath)
                Return "(new workbook)"
            End Get
        End Property

        ''' <summary>Writes a sheet to a file; from then on that is the workbook's file.</summary>
        Friend Sub WriteTo(sheet As Worksheet, target As String)
            Dim full As String = System.IO.Path.GetFullPath(StandIn.LocalPath(target))
            Dim text As String
            SyncLock Gate
                text = StandIn.SheetText(sheet.Values)
            End SyncLock
            StandIn.WriteText(full, text)
            Dim reportIt As Boolean = Not String.Equals(full, FilePath, StringComparison.Ordinal) AndAlso
                                      Not String.Equals(full, _shownPath, StringComparison.Ordinal)
            SyncLock Gate
                FilePath = full
                _dirty = False
            End SyncLock
            StopTimer()
            StandIn.MarkPending(Me, False)
            If reportIt Then StandIn.Report(Name, full)
        End Sub

        Private ReadOnly Property AutoWritten As Boolean
            Get
                Return _shown AndAlso FilePath Is Nothing AndAlso Not Closed
            End Get
        End Property

        ''' <summary>Its application was made visible (or it was added to a visible one).</summary>
        Friend Sub BecameShown()
            If _shown Then Return
            _shown = True
            Changed()
        End Sub

        ''' <summary>Called on every change of a cell value.</summary>
        Friend Sub Changed()
            If Not _shown Then Return
            Dim arm As Boolean = False
            SyncLock Gate
                If Not AutoWritten Then Return
                _lastChange = DateTime.UtcNow.Ticks
                If Not _dirty Then
                    _dirty = True
                    StandIn.MarkPending(Me, True)
                End If
                If Not _timerArmed Then
                    _timerArmed = True
                    arm = True
                End If
            End SyncLock
            If arm Then
                SyncLock Gate
                    If _timer Is Nothing Then _timer = New Timer(AddressOf OnIdle, Nothing, Timeout.Infinite, Timeout.Infinite)
                    _timer.Change(IdleMilliseconds, Timeout.Infinite)
                End SyncLock
            End If
        End Sub

        Private Sub OnIdle(state As Object)
            Try
                Dim wait As Integer
                SyncLock Gate
                    Dim sinceMs As Long = (DateTime.UtcNow.Ticks - _lastChange) \ TimeSpan.TicksPerMillisecond
                    wait = CInt(Math.Max(0L, Math.Min(CLng(IdleMilliseconds), IdleMilliseconds - sinceMs)))
                    If wait > 0 AndAlso _dirty AndAlso _timer IsNot Nothing Then
                        _timer.Change(wait, Timeout.Infinite)
                        Return
                    End If
                    _timerArmed = False
                End SyncLock
                WriteShown()
            Catch ex As Exception
                ' An exception here would end the program; say it instead.
                SyncLock Gate
                    _timerArmed = False
                End SyncLock
                Try
                    Console.Error.WriteLine("Excel stand-in: could not write workbook: " & ex.Message)
                Catch
                End Try
            End Try
        End Sub

        Private Sub StopTimer()
            SyncLock Gate
                _timerArmed = False
                If _timer IsNot Nothing Then _timer.Change(Timeout.Infinite, Timeout.Infinite)
            End SyncLock
        End Sub

        ''' <summary>Writes a shown, never-saved workbook to its file in the export folder if it changed.</summary>
        Friend Sub WriteShown()
            Dim target As String
            Dim text As String
            Dim first As Boolean = False
            SyncLock Gate
                If Not AutoWritten OrElse Not _dirty Then Return
                If _shownPath Is Nothing Then
                    _shownPath = StandIn.NewExportPath()
                    first = True
                End If
                target = _shownPath
                text = StandIn.SheetText(ActiveSheet.Values)
                StandIn.WriteText(target, text)
                _dirty = False
            End SyncLock
            StandIn.MarkPending(Me, False)
            If first Then StandIn.Report(Name, target)
        End Sub
    End Class

    ''' <summary>The sheets of a workbook (Workbook.Sheets and Workbook.Worksheets).</summary>
    Public Class Sheets
        Private ReadOnly _book As Workbook

        Friend Sub New(book As Workbook)
            _book = book
        End Sub

        ''' <summary>A sheet by 1-based index or by name (any case).</summary>
        Default Public ReadOnly Property Item(Index As Object) As Worksheet
            Get
                Return _book.FindSheet(Index)
            End Get
        End Property
    End Class

End Namespace
