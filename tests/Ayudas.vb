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

    ''' <summary>Reads a field of an object by name, private ones too.</summary>
    Public Function Campo(ByVal obj As Object, ByVal nombre As String) As Object
        Return obj.GetType().GetField(nombre, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic).GetValue(obj)
    End Function

    ''' <summary>From now on, every message box is answered and its text kept in Mensajes.</summary>
    Public Sub ResponderDialogos()
        Mensajes.Clear()
        BotonRespuesta = 0
        If reloj Is Nothing Then
            reloj = New Timer With {.Interval = 50}
            reloj.Start()
        End If
    End Sub

    Private Sub reloj_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles reloj.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If f.GetType().Name = "MessageBoxForm" AndAlso f.Visible Then
                Mensajes.Add(CStr(Campo(f, "msgbox_text")))
                Dim botones As Button() = Campo(f, "buttons")
                f.DialogResult = botones.Where(Function(b) b IsNot Nothing).ElementAt(BotonRespuesta).DialogResult
            End If
        Next
    End Sub

    ''' <summary>The folder of the repository (tests run from tests/bin/Debug/net48).</summary>
    Public Function Repo() As String
        Return Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", ".."))
    End Function
End Module
