' Declares the designer half of a Windows form that records time entries for one person. It has
' paired start (ini) and end (fin) date pickers for several record kinds, with save and delete
' buttons, plus a Conceptos tab where a concept is entered or listed by year, period, type, amount
' and percentage. The constructor must call InitializeComponent first, because every control field
' below stays Nothing until it runs. Public fields at the bottom bring codes and two minute counts
' in from the code that opens the form.
Imports System.Data.SqlClient

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class opcionesusu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Designer-marked constructor. Any setup added by hand belongs after the InitializeComponent
    ''' call, so the controls already exist when it runs.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' On the finalizer path disposing is False, so the components container is left untouched
        ' and only the base class cleans up. components can also be Nothing when no non-control
        ' components were added.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs on both paths, so the form's window handle and its child controls are released
        ' either way.
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses in the form's other partial code bind to these controls.
    ''' Assigning a different control to one of these fields moves its handlers to the new instance.
    ''' </summary>
    Friend WithEvents btnguardarcomp As System.Windows.Forms.Button
    Friend WithEvents btnguardarjust As System.Windows.Forms.Button
    Friend WithEvents btnborrarjust As System.Windows.Forms.Button
    Friend WithEvents btnguardarperm As System.Windows.Forms.Button
    Friend WithEvents btnborrarperm As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents DateTimePicker2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimePicker3 As System.Windows.Forms.DateTimePicker
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents DateTimePicker4 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents Button13 As System.Windows.Forms.Button
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents btnguardarsubsidio As System.Windows.Forms.Button
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents btnguardarvac As System.Windows.Forms.Button
    Friend WithEvents Button14 As System.Windows.Forms.Button
    Friend WithEvents Button15 As System.Windows.Forms.Button
    Friend WithEvents Button16 As System.Windows.Forms.Button
    Friend WithEvents Button17 As System.Windows.Forms.Button
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    ''' <summary>
    ''' The dtp fields come in ini/fin pairs that share a prefix, and each pair gives the start and
    ''' end date of one range.
    ''' </summary>
    Friend WithEvents dtpjusfin As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpjusini As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpsubfin As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpsubini As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpvacfin As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpvacini As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpperini As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpperfin As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpcomini As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpcomfin As System.Windows.Forms.DateTimePicker
    Friend WithEvents cbotipcompensacion As System.Windows.Forms.ComboBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtincumplimientohorario As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    ''' <summary>
    ''' Conceptos is a TabPage, so the concept controls declared after it can sit on a separate tab
    ''' from the date-range groups.
    ''' </summary>
    Friend WithEvents Conceptos As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox11 As System.Windows.Forms.GroupBox
    Friend WithEvents cboconceptos As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' numanioconcepto and numporcentconcepto are NumericUpDown controls. Their Value comes back as
    ''' a Decimal and is held between the control's Minimum and Maximum.
    ''' </summary>
    Friend WithEvents numanioconcepto As System.Windows.Forms.NumericUpDown
    Friend WithEvents cboperiodoconcepto As System.Windows.Forms.ComboBox
    Friend WithEvents txtmontoconcepto As System.Windows.Forms.TextBox
    Friend WithEvents cbotipconcepto As System.Windows.Forms.ComboBox
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents GroupBox12 As System.Windows.Forms.GroupBox
    Friend WithEvents btnguardarcon As System.Windows.Forms.Button
    Friend WithEvents btnborrarcon As System.Windows.Forms.Button
    Friend WithEvents btnagregarcon As System.Windows.Forms.Button
    Friend WithEvents btnlistarcon As System.Windows.Forms.Button
    Friend WithEvents cbodesconcepto As System.Windows.Forms.ComboBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents numporcentconcepto As System.Windows.Forms.NumericUpDown
    ''' <summary>
    ''' A second year and period pair, separate from numanioconcepto and cboperiodoconcepto, so the
    ''' values used for listing can differ from those used for entry.
    ''' </summary>
    Friend WithEvents numaniocomlst As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents cboperiodoconceplst As System.Windows.Forms.ComboBox
    Friend WithEvents lblfecharelacion As System.Windows.Forms.Label
    Friend WithEvents dtpfrelacion As System.Windows.Forms.DateTimePicker

    ''' <summary>
    ''' A class-level Dim is Private, so this is visible only within this form's partial parts. It
    ''' starts as Nothing.
    ''' </summary>
    Dim sFicINI As String
    ''' <summary>
    ''' Public so the code that opens the form can set these before showing it. If that code never
    ''' sets one, the string is Nothing rather than an empty string.
    ''' </summary>
    Public codregistro As String
    Public codusuario As String
    Public enrollnumber As String

    ''' <summary>
    ''' Integer fields default to 0 when the caller sets nothing, so a count of zero cannot be told
    ''' apart from an unset value.
    ''' </summary>
    Public minuthoraextra As Integer
    Public minutincumplimiento As Integer

End Class
