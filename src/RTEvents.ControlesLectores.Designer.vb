Partial Class RTEvents
    Inherits System.Windows.Forms.Form

    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Private WithEvents bnFree As System.Windows.Forms.Button
    Private WithEvents picFPImg As System.Windows.Forms.PictureBox
    Private WithEvents btMatch As System.Windows.Forms.Button
    Private WithEvents txtTemplate2 As System.Windows.Forms.TextBox
    Private WithEvents txtTemplate1 As System.Windows.Forms.TextBox
    Private WithEvents textRes As System.Windows.Forms.RichTextBox
    Friend WithEvents chkversede As System.Windows.Forms.CheckBox
    Friend WithEvents Label68 As System.Windows.Forms.Label
    Friend WithEvents cbolector2 As System.Windows.Forms.ComboBox
    Friend WithEvents btndescargarreg As System.Windows.Forms.Button
    Friend WithEvents InstalarDesinstalarServicioToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DesinstalarServicioToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnlstlog As System.Windows.Forms.Button
    Friend WithEvents GroupBox11 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox

    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents Button13 As System.Windows.Forms.Button
    Friend WithEvents Button14 As System.Windows.Forms.Button
    Friend WithEvents GroupBox14 As System.Windows.Forms.GroupBox
    Friend WithEvents chksincrosede As System.Windows.Forms.CheckBox

    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents cbomes1 As System.Windows.Forms.ComboBox
    Friend WithEvents numanio1 As System.Windows.Forms.NumericUpDown
    Private WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents ExportarFormatoDeAsistenciaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportarFormatoDeHorasExtraToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConfiguracionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DiaDeCierreToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConceptosLaboralesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ParametrosRentaDeQuintaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SegundosMinimosEntreMarcacionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TablaDeDescuentosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ValorUITToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SueldoMinimoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CarpetaDeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents ParametrosDelSistemaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cbosede As System.Windows.Forms.ComboBox
    Friend WithEvents regtrarjeta As System.Windows.Forms.TabPage
    Private WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Private WithEvents btnGetHIDEventCardNumAsStr As System.Windows.Forms.Button
    Private WithEvents txtUserID As System.Windows.Forms.TextBox
    Private WithEvents txtName As System.Windows.Forms.TextBox
    Private WithEvents Label25 As System.Windows.Forms.Label
    Private WithEvents Label26 As System.Windows.Forms.Label
    Private WithEvents chbEnabled As System.Windows.Forms.CheckBox
    Private WithEvents txtPassword As System.Windows.Forms.TextBox
    Private WithEvents btnSetStrCardNumber As System.Windows.Forms.Button
    Private WithEvents label89 As System.Windows.Forms.Label
    Private WithEvents cbPrivilege As System.Windows.Forms.ComboBox
    Private WithEvents txtCardnumber As System.Windows.Forms.TextBox
    Private WithEvents Privilege As System.Windows.Forms.Label
End Class
