' Declares a designer-generated Windows Forms form: its controls, a public DataTable, a byte
' buffer, an integer constant and a Win32 message import. The controls are WithEvents fields, so
' methods of this class can bind their events with Handles clauses.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class RTEvents
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Reassigning a WithEvents field moves Handles-bound handlers from the old control to the new
    ''' one; Friend scope exposes these controls to the whole assembly.
    ''' </summary>
    Friend WithEvents cbotipreporte As System.Windows.Forms.ComboBox
    Friend WithEvents btnbuscar As System.Windows.Forms.Button
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents cbotipreportebruto As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents cbomes As System.Windows.Forms.ComboBox
    Friend WithEvents btnprocesar As System.Windows.Forms.Button
    Friend WithEvents txtanio As System.Windows.Forms.TextBox
    Friend WithEvents chkhorasextra As System.Windows.Forms.CheckBox
    Friend WithEvents btndatabt As System.Windows.Forms.Button
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rdbasist As System.Windows.Forms.RadioButton
    Friend WithEvents rdbhextras As System.Windows.Forms.RadioButton
    Friend WithEvents btnimportar As System.Windows.Forms.Button
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents TabControl2 As System.Windows.Forms.TabControl
    Friend WithEvents cbolsthors As System.Windows.Forms.ComboBox
    Friend WithEvents btncopiarjor As System.Windows.Forms.Button
    Friend WithEvents btnBorrarAsist As System.Windows.Forms.Button
    Friend WithEvents ImportarHojaExcelToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents rdbformatoLyz As System.Windows.Forms.RadioButton

#Region " Member variable "
    ''' <summary>
    ''' Holds Nothing until assigned; being Public, outside code can replace it.
    ''' </summary>
    Public dtusugral As DataTable
    'Fingerprint Variables Declaration 

    Private FPBuffer() As Byte
    Private Const REGISTER_FINGER_COUNT As Integer = 3

    ''' <summary>
    ''' Binds to the ANSI SendMessageA export of user32.dll; the call blocks until the target window
    ''' has processed the message.
    ''' </summary>
    Public Declare Function SendMessage Lib "user32.dll" Alias "SendMessageA" (ByVal hwnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As Integer
#End Region

End Class
