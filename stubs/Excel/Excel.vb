' Stand-in for Excel's interop assembly (Microsoft.Office.Interop.Excel): Excel is a host program that
' is not on this machine. It keeps the cells the program gives it and writes them as tab-separated text.
Namespace Microsoft.Office.Interop.Excel

    ''' <summary>The application's members as an interface, as in Excel's interop (a form binds to its type).</summary>
    Public Interface _Application
        ReadOnly Property Application As Application
        ReadOnly Property Workbooks As Workbooks
        ReadOnly Property ActiveWindow As Window
        Property Visible As Boolean
        Property Cursor As XlMousePointer
        Sub Quit()
    End Interface

    ''' <summary>
    ''' Stands in for Excel. Nothing is shown: a workbook is kept in memory and written as text
    ''' by SaveAs or Save; a workbook of a visible application that has never been saved is written
    ''' to the export folder instead (see <see cref="Workbook"/>).
    ''' </summary>
    Public Class Application
        Implements _Application

        Private ReadOnly _workbooks As Workbooks
        Private ReadOnly _window As New Window()
        Private _visible As Boolean
        Private _cursor As XlMousePointer = XlMousePointer.xlDefault
        Friend Quitted As Boolean

        Public Sub New()
            _workbooks = New Workbooks(Me)
        End Sub

        Public ReadOnly Property Application As Application Implements _Application.Application
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property Workbooks As Workbooks Implements _Application.Workbooks
            Get
                Return _workbooks
            End Get
        End Property

        ''' <summary>The window of the active workbook; only its DisplayGridlines is kept.</summary>
        Public ReadOnly Property ActiveWindow As Window Implements _Application.ActiveWindow
            Get
                Return _window
            End Get
        End Property

        ''' <summary>
        ''' Made visible, every workbook it holds or gets is shown: one never saved is written to the
        ''' export folder, and kept up to date there while the program changes it.
        ''' </summary>
        Public Property Visible As Boolean Implements _Application.Visible
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value
                If value Then
                    For Each b As Workbook In _workbooks.Items()
                        b.BecameShown()
                    Next
                End If
            End Set
        End Property

        ''' <summary>Kept. Setting it is also a point where shown workbooks are brought up to date.</summary>
        Public Property Cursor As XlMousePointer Implements _Application.Cursor
            Get
                Return _cursor
            End Get
            Set(value As XlMousePointer)
                _cursor = value
                FlushShown()
            End Set
        End Property

        ''' <summary>Closes every workbook without saving (a shown, never-saved one is still written to the export folder).</summary>
        Public Sub Quit() Implements _Application.Quit
            For Each b As Workbook In _workbooks.Items()
                b.Close()
            Next
            Quitted = True
        End Sub

        Friend Sub FlushShown()
            For Each b As Workbook In _workbooks.Items()
                b.WriteShown()
            Next
        End Sub
    End Class

    ''' <summary>The class the code creates with New; "Excel.Application" for CreateObject.</summary>
    <System.Runtime.InteropServices.ProgId("Excel.Application")>
    Public Class ApplicationClass
        Inherits Application
    End Class

    Public Class Window
        Private _gridlines As Boolean = True

        Public Property DisplayGridlines As Boolean
            Get
                Return _gridlines
            End Get
            Set(value As Boolean)
                _gridlines = value
            End Set
        End Property
    End Class

    Public Class Workbooks
        Private ReadOnly _app As Application
        Private ReadOnly _list As New List(Of Workbook)()

        Friend Sub New(app As Application)
            _app = app
        End Sub

        Friend Function Items() As Workbook()
            SyncLock _list
                Return _list.ToArray()
            End SyncLock
        End Function

        Friend Sub Remove(b As Workbook)
            SyncLock _list
                _list.Remove(b)
            End SyncLock
        End Sub

        Private Function Added(b As Workbook) As Workbook
            SyncLock _list
                _list.Add(b)
            End SyncLock
            If _app.Visible Then b.BecameShown()
            Return b
        End Function

        ''' <summary>
        ''' A new workbook with one sheet, "hoja1". Template is normally Missing; a path to a text
        ''' workbook starts the new (unsaved) one with its cells.
        ''' </summary>
        Public Function Add(Optional Template As Object = Nothing) As Workbook
            Dim b As New Workbook(_app, "hoja1")
            Dim t As String = TryCast(Template, String)
            If Not String.IsNullOrEmpty(t) Then
                b.LoadFrom(StandIn.LocalPath(t))
            End If
            Return Added(b)
        End Function

        ''' <summary>Opens a file in the text form SaveAs writes: a line per row, a tab between cells.</summary>
        Public Function Open(Filename As String) As Workbook
            Dim p As String = System.IO.Path.GetFullPath(StandIn.LocalPath(Filename))
            Dim b As New Workbook(_app, System.IO.Path.GetFileNameWithoutExtension(p))
            b.LoadFrom(p)
            b.FilePath = p
            Return Added(b)
        End Function
    End Class

End Namespace
