Imports System.Reflection

''' <summary>
''' What the tests share: calling a form's own handlers, answering the message boxes that the
''' program shows (their texts are kept), and the web-service stand-in on this machine.
''' </summary>
Public Module Ayudas

    Public ReadOnly Mensajes As New List(Of String)
    ''' <summary>Which button of the next message boxes is pressed: 0 is the first (OK, Yes).</summary>
    Public BotonRespuesta As Integer = 0
    Private WithEvents reloj As Timer

    ''' <summary>Calls a handler or method of an object by name, private ones too.</summary>
    Public Function Invocar(ByVal obj As Object, ByVal nombre As String, ParamArray args As Object()) As Object
        Dim m As MethodInfo = obj.GetType().GetMethod(nombre, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic)
        Return m.Invoke(obj, args)
    End Function

    ''' <summary>Clicks a handler that takes (sender, e).</summary>
    Public Sub Clic(ByVal obj As Object, ByVal nombre As String)
        Invocar(obj, nombre, obj, EventArgs.Empty)
        Application.DoEvents()
    End Sub

    ''' <summary>Reads a field of an object by name, private ones too (a WithEvents control is a property).</summary>
    Public Function Campo(ByVal obj As Object, ByVal nombre As String) As Object
        Dim f As FieldInfo = obj.GetType().GetField(nombre, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic)
        If f IsNot Nothing Then Return f.GetValue(obj)
        Return obj.GetType().GetProperty(nombre, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic).GetValue(obj)
    End Function


    ''' <summary>From now on, every message box is answered and its text kept in Mensajes.</summary>
    Public Sub ResponderDialogos()
        Mensajes.Clear()
        BotonRespuesta = 0
        If reloj IsNot Nothing Then reloj.Dispose()
        reloj = New Timer With {.Interval = 50}
        reloj.Start()
    End Sub

    Private Sub reloj_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles reloj.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If f.GetType().Name = "MessageBoxForm" AndAlso f.Visible Then
                Mensajes.Add(CStr(Campo(f, "msgbox_text")))
                Dim botones As Button() = Campo(f, "buttons")
                botones.Where(Function(b) b IsNot Nothing).ElementAt(BotonRespuesta).PerformClick()
            End If
        Next
    End Sub

    ''' <summary>Runs abrir, which shows a T modally, and runs accion on that dialog once it shows (then closes it if still open).</summary>
    Public Sub EnDialogo(Of T As Form)(ByVal abrir As Action, ByVal accion As Action(Of T))
        Dim visto As Boolean = False
        Dim err As Exception = Nothing
        Using reloj As New Timer With {.Interval = 50}
            AddHandler reloj.Tick, Sub()
                                       Dim d = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(x) x.Visible)
                                       If d Is Nothing OrElse visto Then Return
                                       visto = True
                                       Try
                                           accion(d)
                                       Catch ex As Exception
                                           err = ex
                                       End Try
                                       If Not d.IsDisposed AndAlso d.Visible Then d.Close()
                                   End Sub
            reloj.Start()
            abrir()
        End Using
        If err IsNot Nothing Then Throw New Exception(err.Message, err)
        Assert.True(visto, GetType(T).Name & " no se mostró")
    End Sub

    ''' <summary>Picks payroll 2, pension 3 and health 1 in the contract combos of a form (RTEvents or asignarcontrato).</summary>
    Public Sub ElegirRegimenes(ByVal frm As Form)
        For Each eleccion In {"cbotipplanilla=2", "cboregpens=3", "cboregsalud=1"}
            Dim nombre = eleccion.Split("="c)(0)
            Dim combo As ComboBox = Campo(frm, nombre)
            Invocar(frm, nombre & "_DropDown", combo, EventArgs.Empty)
            combo.SelectedValue = eleccion.Split("="c)(1)
            If nombre <> "cbotipplanilla" Then Invocar(frm, nombre & "_SelectionChangeCommitted", combo, EventArgs.Empty)
        Next
    End Sub

    ''' <summary>Enters a grid cell, picks texto in its drop-down (Nothing: no pick) and leaves it, as a person does.</summary>
    Public Sub ElegirEnCelda(ByVal celda As DataGridViewCell, ByVal texto As String)
        Dim g = celda.DataGridView
        g.CurrentCell = celda
        g.BeginEdit(True)
        Dim combo = CType(g.EditingControl, ComboBox)
        If texto IsNot Nothing Then combo.SelectedIndex = combo.FindStringExact(texto)
        g.CurrentCell = g.Rows(celda.RowIndex).Cells.Cast(Of DataGridViewCell).First(Function(x) x.Visible AndAlso x.ColumnIndex <> celda.ColumnIndex)
        Application.DoEvents()
    End Sub

    ''' <summary>The folder of the repository (tests run from tests/bin/Debug/net48).</summary>
    Public Function Repo() As String
        Return Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", ".."))
    End Function
End Module

''' <summary>
''' The web-service stand-in (stubs/ws) on a free port of 127.0.0.1, with a new database, for all
''' the tests; the program's urlbasews points at it.
''' </summary>
Public Class ServidorWs
    Implements IDisposable

    Public ReadOnly Url As String
    Private ReadOnly proceso As Process
    Private ReadOnly base As String = Path.Combine(Path.GetTempPath(), "veltavia-test-" & Guid.NewGuid().ToString("N") & ".db")

    Public Sub New()
        Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        l.Start()
        Dim puerto As Integer = CType(l.LocalEndpoint, Net.IPEndPoint).Port
        l.Stop()
        Url = "http://127.0.0.1:" & puerto & "/ws/"
        Dim psi As New ProcessStartInfo("mono", """" & Path.Combine(Repo(), "stubs", "ws", "bin", "Debug", "net48", "ws.exe") & """ " & puerto & " """ & base & """")
        psi.UseShellExecute = False
        psi.RedirectStandardOutput = True
        proceso = Process.Start(psi)
        AddHandler proceso.OutputDataReceived, Sub(s, e) Diagnostics.Debug.WriteLine(e.Data)
        proceso.BeginOutputReadLine()
        For i As Integer = 1 To 100
            Try
                Using c As New Net.Sockets.TcpClient("127.0.0.1", puerto)
                End Using
                Exit For
            Catch ex As Exception
                Threading.Thread.Sleep(100)
            End Try
        Next
        urlbasews = Url
        ' The program reads the address again from its settings file (leerconexion).
        mINI.IniWrite(Path.Combine(Application.StartupPath, "configuracion.ini"), "Conexion", "Webservice", Url)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not proceso.HasExited Then proceso.Kill()
        File.Delete(base)
    End Sub
End Class

''' <summary>
''' Base of the tests that use the program's windows: the stand-in's address in urlbasews, and the
''' message boxes answered.
''' </summary>
<Collection("ui")>
Public MustInherit Class PruebaUi
    Implements IDisposable
    Protected ReadOnly ws As ServidorWs

    Public Sub New(ByVal servidor As ServidorWs)
        ws = servidor
        urlbasews = servidor.Url
        ResponderDialogos()
    End Sub

    ''' <summary>Closes the windows the test opened, also when it failed halfway.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f In Application.OpenForms.Cast(Of Form).ToList()
            f.Close()
        Next
        nivel = "1"
    End Sub

    ''' <summary>The main window as after the admin's login, on tab <paramref name="pestana"/> of TabControl2.</summary>
    Protected Shared Function Abrir(ByVal pestana As Integer) As RTEvents
        nivel = "1" : idlogin = "1" : cusu = "1"
        Dim f = Principal()
        f.Show()
        f.TabControl2.SelectedIndex = pestana
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>A name the shared database has not seen (letters, digits and a space, as the forms allow).</summary>
    Protected Shared Function Nuevo(ByVal prefijo As String) As String
        Return prefijo & " " & Guid.NewGuid().ToString("N").Substring(0, 8)
    End Function

    ''' <summary>The first row whose cell in columna holds valor, made the current row; Nothing if none.</summary>
    Protected Shared Function Fila(ByVal g As DataGridView, ByVal columna As String, ByVal valor As String) As DataGridViewRow
        Dim r = g.Rows.Cast(Of DataGridViewRow).FirstOrDefault(Function(x) Convert.ToString(x.Cells(columna).Value) = valor)
        If r IsNot Nothing Then g.CurrentCell = r.Cells(columna)
        Return r
    End Function

    ''' <summary>A new empty folder for what a test writes.</summary>
    Protected Shared Function CarpetaNueva() As String
        Dim d = Path.Combine(Path.GetTempPath(), "veltavia-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(d)
        Return d
    End Function

    ''' <summary>Runs the action inside a message loop started by the first tick of a timer.</summary>

    Protected Shared Sub EnBucle(ByVal accion As Action)
        Dim t As New Timer With {.Interval = 10}
        Dim err As Exception = Nothing
        AddHandler t.Tick, Sub()
                               t.Stop()
                               Try
                                   accion()
                               Catch ex As Exception
                                   err = ex
                               End Try
                           End Sub
        t.Start()
        Application.Run()
        If err IsNot Nothing Then Throw New Exception(err.Message, err)
    End Sub
End Class

''' <summary>The program's default instances (My.Forms of the program, not of the tests).</summary>
Friend Module Formas
    Friend Function Principal() As RTEvents
        Return veltavia.My.MyProject.Forms.RTEvents
    End Function
End Module
