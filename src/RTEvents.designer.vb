Partial Class RTEvents
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RTEvents))
        Me.label1 = New System.Windows.Forms.Label()
        Me.UserIDTimer = New System.Windows.Forms.Timer(Me.components)
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.btnlstlog = New System.Windows.Forms.Button()
        Me.btMatch = New System.Windows.Forms.Button()
        Me.txtTemplate2 = New System.Windows.Forms.TextBox()
        Me.txtTemplate1 = New System.Windows.Forms.TextBox()
        Me.bnFree = New System.Windows.Forms.Button()
        Me.Button14 = New System.Windows.Forms.Button()
        Me.cbotrabajador = New System.Windows.Forms.ComboBox()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.lbRTShow = New System.Windows.Forms.ListBox()
        Me.DateTimePicker2 = New System.Windows.Forms.DateTimePicker()
        Me.DateTimePicker3 = New System.Windows.Forms.DateTimePicker()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ArchivoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NuevoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AbrirToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.GuardarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GuardarComoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ImprimirToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VistapreviadeimpresiónToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem16 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SalirToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HerramientasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpcionesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InstalarDesinstalarServicioToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DesinstalarServicioToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportarFormatoDeAsistenciaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportarFormatoDeHorasExtraToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportarHojaExcelToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CortarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopiarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PegarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ConfiguracionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DiaDeCierreToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConceptosLaboralesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ParametrosRentaDeQuintaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SegundosMinimosEntreMarcacionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TablaDeDescuentosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ValorUITToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SueldoMinimoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CarpetaDeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ParametrosDelSistemaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AyudaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AcercadeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.lblfecha = New System.Windows.Forms.Label()
        Me.lbldate = New System.Windows.Forms.Label()
        Me.lblobservacion = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.gbopciones2 = New System.Windows.Forms.GroupBox()
        Me.cbomes1 = New System.Windows.Forms.ComboBox()
        Me.numanio1 = New System.Windows.Forms.NumericUpDown()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.cbolector2 = New System.Windows.Forms.ComboBox()
        Me.chkversede = New System.Windows.Forms.CheckBox()
        Me.chkverjornada = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.chkverempresa = New System.Windows.Forms.CheckBox()
        Me.chkverarea = New System.Windows.Forms.CheckBox()
        Me.chkrangos = New System.Windows.Forms.CheckBox()
        Me.gbopciones1 = New System.Windows.Forms.GroupBox()
        Me.cbosede = New System.Windows.Forms.ComboBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.cboagarea = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.cboempresa = New System.Windows.Forms.ComboBox()
        Me.gbusu = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtagcodt = New System.Windows.Forms.TextBox()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.textRes = New System.Windows.Forms.RichTextBox()
        Me.btndescargarreg = New System.Windows.Forms.Button()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.GroupBox11 = New System.Windows.Forms.GroupBox()
        Me.chksincrosede = New System.Windows.Forms.CheckBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.Button13 = New System.Windows.Forms.Button()
        Me.GroupBox14 = New System.Windows.Forms.GroupBox()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.picFPImg = New System.Windows.Forms.PictureBox()
        Me.ApplicationBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.regtrarjeta = New System.Windows.Forms.TabPage()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.btnGetHIDEventCardNumAsStr = New System.Windows.Forms.Button()
        Me.txtUserID = New System.Windows.Forms.TextBox()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.chbEnabled = New System.Windows.Forms.CheckBox()
        Me.txtPassword = New System.Windows.Forms.TextBox()
        Me.btnSetStrCardNumber = New System.Windows.Forms.Button()
        Me.label89 = New System.Windows.Forms.Label()
        Me.cbPrivilege = New System.Windows.Forms.ComboBox()
        Me.txtCardnumber = New System.Windows.Forms.TextBox()
        Me.Privilege = New System.Windows.Forms.Label()
        Me.label55 = New System.Windows.Forms.Label()
        Me.label90 = New System.Windows.Forms.Label()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.btnGetStrCardNumber = New System.Windows.Forms.Button()
        Me.cbUserID = New System.Windows.Forms.ComboBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.cbTmpToWrite = New System.Windows.Forms.ComboBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.btnEmptyCard = New System.Windows.Forms.Button()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Sincro = New System.Windows.Forms.TabPage()
        Me.GroupBox32 = New System.Windows.Forms.GroupBox()
        Me.cbosincroaccion = New System.Windows.Forms.ComboBox()
        Me.btnmarcartodos = New System.Windows.Forms.Button()
        Me.GroupBox30 = New System.Windows.Forms.GroupBox()
        Me.Label77 = New System.Windows.Forms.Label()
        Me.Label78 = New System.Windows.Forms.Label()
        Me.Label76 = New System.Windows.Forms.Label()
        Me.chktrabsincro = New System.Windows.Forms.CheckBox()
        Me.cbosincrotrabl = New System.Windows.Forms.ComboBox()
        Me.Label75 = New System.Windows.Forms.Label()
        Me.dtpinisincro = New System.Windows.Forms.DateTimePicker()
        Me.dtpfinsincro = New System.Windows.Forms.DateTimePicker()
        Me.cbosincrotrab = New System.Windows.Forms.ComboBox()
        Me.GroupBox29 = New System.Windows.Forms.GroupBox()
        Me.Accion = New System.Windows.Forms.Button()
        Me.btnlistarusu = New System.Windows.Forms.Button()
        Me.chlstlector = New System.Windows.Forms.CheckedListBox()
        Me.logueo = New System.Windows.Forms.TabPage()
        Me.GroupBox19 = New System.Windows.Forms.GroupBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtusu = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.txtpass = New System.Windows.Forms.TextBox()
        Me.cbotipusuario = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.GroupBox18 = New System.Windows.Forms.GroupBox()
        Me.btnlstlogin = New System.Windows.Forms.Button()
        Me.btnborrarlogin = New System.Windows.Forms.Button()
        Me.btnguardarlogin = New System.Windows.Forms.Button()
        Me.btnagrlogin = New System.Windows.Forms.Button()
        Me.feriados = New System.Windows.Forms.TabPage()
        Me.GroupBox28 = New System.Windows.Forms.GroupBox()
        Me.Label66 = New System.Windows.Forms.Label()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.DateTimePicker4 = New System.Windows.Forms.DateTimePicker()
        Me.txtnombreferiado = New System.Windows.Forms.TextBox()
        Me.GroupBox23 = New System.Windows.Forms.GroupBox()
        Me.btnguardarferiado = New System.Windows.Forms.Button()
        Me.btnlistarferiado = New System.Windows.Forms.Button()
        Me.btnborrarferiado = New System.Windows.Forms.Button()
        Me.btnagferiado = New System.Windows.Forms.Button()
        Me.cargo = New System.Windows.Forms.TabPage()
        Me.GroupBox33 = New System.Windows.Forms.GroupBox()
        Me.Label81 = New System.Windows.Forms.Label()
        Me.txtnomcargo = New System.Windows.Forms.TextBox()
        Me.GroupBox34 = New System.Windows.Forms.GroupBox()
        Me.btnlstcargo = New System.Windows.Forms.Button()
        Me.btnguardarcargo = New System.Windows.Forms.Button()
        Me.btnagregarcargo = New System.Windows.Forms.Button()
        Me.btnborrarcargo = New System.Windows.Forms.Button()
        Me.areas = New System.Windows.Forms.TabPage()
        Me.GroupBox25 = New System.Windows.Forms.GroupBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txtnomarea = New System.Windows.Forms.TextBox()
        Me.GroupBox20 = New System.Windows.Forms.GroupBox()
        Me.btnlstarea = New System.Windows.Forms.Button()
        Me.btnguardarar = New System.Windows.Forms.Button()
        Me.btnagrarea = New System.Windows.Forms.Button()
        Me.btnborrararea = New System.Windows.Forms.Button()
        Me.sedes = New System.Windows.Forms.TabPage()
        Me.btnallcheck2 = New System.Windows.Forms.Button()
        Me.chelstmarcadores2 = New System.Windows.Forms.CheckedListBox()
        Me.GroupBox26 = New System.Windows.Forms.GroupBox()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.txtagsede = New System.Windows.Forms.TextBox()
        Me.GroupBox21 = New System.Windows.Forms.GroupBox()
        Me.btnlistarsedes = New System.Windows.Forms.Button()
        Me.btnguardarsedes = New System.Windows.Forms.Button()
        Me.btnagsedes = New System.Windows.Forms.Button()
        Me.btnborrarsedes = New System.Windows.Forms.Button()
        Me.empresas = New System.Windows.Forms.TabPage()
        Me.GroupBox27 = New System.Windows.Forms.GroupBox()
        Me.chkremype = New System.Windows.Forms.CheckBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.cboregimentrib = New System.Windows.Forms.ComboBox()
        Me.lblruta = New System.Windows.Forms.Label()
        Me.btnlogoempresa = New System.Windows.Forms.Button()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txtrucemp = New System.Windows.Forms.TextBox()
        Me.txtnomemp = New System.Windows.Forms.TextBox()
        Me.GroupBox22 = New System.Windows.Forms.GroupBox()
        Me.btnlstemp = New System.Windows.Forms.Button()
        Me.btnguardaremp = New System.Windows.Forms.Button()
        Me.btncrearemp = New System.Windows.Forms.Button()
        Me.btnborraremp = New System.Windows.Forms.Button()
        Me.jornadas = New System.Windows.Forms.TabPage()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.btnlimittardanza = New System.Windows.Forms.Button()
        Me.NumericUpDown2 = New System.Windows.Forms.NumericUpDown()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.btnsaveconfjor = New System.Windows.Forms.Button()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown()
        Me.GroupBox15 = New System.Windows.Forms.GroupBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.btncolor = New System.Windows.Forms.Button()
        Me.chkautobreak = New System.Windows.Forms.CheckBox()
        Me.Label69 = New System.Windows.Forms.Label()
        Me.Label79 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cbointervalo = New System.Windows.Forms.ComboBox()
        Me.cbonomjornada = New System.Windows.Forms.ComboBox()
        Me.btnborrarjornada = New System.Windows.Forms.Button()
        Me.btnagjornada = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label72 = New System.Windows.Forms.Label()
        Me.Label71 = New System.Windows.Forms.Label()
        Me.chksigdia = New System.Windows.Forms.CheckBox()
        Me.btnGuardaTiempo = New System.Windows.Forms.Button()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.btnborrartiempo = New System.Windows.Forms.Button()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.btnlstjornada = New System.Windows.Forms.Button()
        Me.NumAntes = New System.Windows.Forms.NumericUpDown()
        Me.NumDespues = New System.Windows.Forms.NumericUpDown()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Numtolerancia = New System.Windows.Forms.NumericUpDown()
        Me.cbonomjornadadet = New System.Windows.Forms.ComboBox()
        Me.btnagrjordet = New System.Windows.Forms.Button()
        Me.dtphorario = New System.Windows.Forms.DateTimePicker()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Horario = New System.Windows.Forms.TabPage()
        Me.GroupBox17 = New System.Windows.Forms.GroupBox()
        Me.cbolsthors = New System.Windows.Forms.ComboBox()
        Me.btncopiarjor = New System.Windows.Forms.Button()
        Me.btnHorario2 = New System.Windows.Forms.Button()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.btnHorario = New System.Windows.Forms.Button()
        Me.btnguardarhorario = New System.Windows.Forms.Button()
        Me.btnguardarhorario2 = New System.Windows.Forms.Button()
        Me.cboasigjornada = New System.Windows.Forms.ComboBox()
        Me.btntregistros = New System.Windows.Forms.Button()
        Me.btntfila = New System.Windows.Forms.Button()
        Me.btntcolumn = New System.Windows.Forms.Button()
        Me.GroupBox16 = New System.Windows.Forms.GroupBox()
        Me.Label74 = New System.Windows.Forms.Label()
        Me.Label73 = New System.Windows.Forms.Label()
        Me.cbomeshorario = New System.Windows.Forms.ComboBox()
        Me.txtaniohorartio = New System.Windows.Forms.NumericUpDown()
        Me.contratos = New System.Windows.Forms.TabPage()
        Me.lblaporteonp = New System.Windows.Forms.Label()
        Me.txtaporteonp = New System.Windows.Forms.TextBox()
        Me.txtaporteeps = New System.Windows.Forms.TextBox()
        Me.txtaporteessalud = New System.Windows.Forms.TextBox()
        Me.txtdescripcontrato = New System.Windows.Forms.TextBox()
        Me.btncomision = New System.Windows.Forms.Button()
        Me.cboregpens = New System.Windows.Forms.ComboBox()
        Me.cboeps = New System.Windows.Forms.ComboBox()
        Me.cboregsalud = New System.Windows.Forms.ComboBox()
        Me.btnguardarcontrato = New System.Windows.Forms.Button()
        Me.btnborrarcontrato = New System.Windows.Forms.Button()
        Me.btnagrcontrato = New System.Windows.Forms.Button()
        Me.btnlstcontrato = New System.Windows.Forms.Button()
        Me.cbotipplanilla = New System.Windows.Forms.ComboBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.usuarios = New System.Windows.Forms.TabPage()
        Me.GroupBox12 = New System.Windows.Forms.GroupBox()
        Me.chkasigfam = New System.Windows.Forms.CheckBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.btnfirma = New System.Windows.Forms.Button()
        Me.btnasignarcontrato = New System.Windows.Forms.Button()
        Me.cbocargo = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.Label80 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txtagcell = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtagcorreo = New System.Windows.Forms.TextBox()
        Me.txtagnomb = New System.Windows.Forms.TextBox()
        Me.cboestcivil = New System.Windows.Forms.ComboBox()
        Me.txtagdni = New System.Windows.Forms.TextBox()
        Me.txtagcontr = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.cboagsexo = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.dtpagfnac = New System.Windows.Forms.DateTimePicker()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.GroupBox13 = New System.Windows.Forms.GroupBox()
        Me.btnborrarusulector = New System.Windows.Forms.Button()
        Me.chksolohuella = New System.Windows.Forms.CheckBox()
        Me.btnimportusu = New System.Windows.Forms.Button()
        Me.btntranfhuella2 = New System.Windows.Forms.Button()
        Me.btnguardarus = New System.Windows.Forms.Button()
        Me.chkallgrid = New System.Windows.Forms.CheckBox()
        Me.rdbbd = New System.Windows.Forms.RadioButton()
        Me.rdblector = New System.Windows.Forms.RadioButton()
        Me.btnlistarusuarios = New System.Windows.Forms.Button()
        Me.btnagusu = New System.Windows.Forms.Button()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.bnOpen = New System.Windows.Forms.Button()
        Me.btnConnect = New System.Windows.Forms.Button()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.cmbIdx = New System.Windows.Forms.ComboBox()
        Me.txthuellabin = New System.Windows.Forms.TextBox()
        Me.btnallcheck = New System.Windows.Forms.Button()
        Me.chelstmarcadores = New System.Windows.Forms.CheckedListBox()
        Me.asistencias = New System.Windows.Forms.TabPage()
        Me.btnBorrarAsist = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.btnGuardarAsist = New System.Windows.Forms.Button()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.chkdesctard = New System.Windows.Forms.CheckBox()
        Me.cboplanttilla = New System.Windows.Forms.ComboBox()
        Me.chkhornoc = New System.Windows.Forms.CheckBox()
        Me.chkhedesc = New System.Windows.Forms.CheckBox()
        Me.btnlstdescuento = New System.Windows.Forms.Button()
        Me.Label70 = New System.Windows.Forms.Label()
        Me.btnapldescuento = New System.Windows.Forms.Button()
        Me.btnfcierre = New System.Windows.Forms.Button()
        Me.nmdiacierre = New System.Windows.Forms.NumericUpDown()
        Me.cbotipreporte = New System.Windows.Forms.ComboBox()
        Me.btnbuscar = New System.Windows.Forms.Button()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.cbotipreportebruto = New System.Windows.Forms.ComboBox()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.cbomes = New System.Windows.Forms.ComboBox()
        Me.btnprocesar = New System.Windows.Forms.Button()
        Me.txtanio = New System.Windows.Forms.TextBox()
        Me.chkhorasextra = New System.Windows.Forms.CheckBox()
        Me.btndatabt = New System.Windows.Forms.Button()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.rdbformatoLyz = New System.Windows.Forms.RadioButton()
        Me.rdbasist = New System.Windows.Forms.RadioButton()
        Me.rdbhextras = New System.Windows.Forms.RadioButton()
        Me.btnimportar = New System.Windows.Forms.Button()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.TabControl2 = New System.Windows.Forms.TabControl()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox7.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.gbopciones2.SuspendLayout()
        CType(Me.numanio1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbopciones1.SuspendLayout()
        Me.gbusu.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        Me.GroupBox14.SuspendLayout()
        CType(Me.picFPImg, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ApplicationBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.regtrarjeta.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.Sincro.SuspendLayout()
        Me.GroupBox32.SuspendLayout()
        Me.GroupBox30.SuspendLayout()
        Me.GroupBox29.SuspendLayout()
        Me.logueo.SuspendLayout()
        Me.GroupBox19.SuspendLayout()
        Me.GroupBox18.SuspendLayout()
        Me.feriados.SuspendLayout()
        Me.GroupBox28.SuspendLayout()
        Me.GroupBox23.SuspendLayout()
        Me.cargo.SuspendLayout()
        Me.GroupBox33.SuspendLayout()
        Me.GroupBox34.SuspendLayout()
        Me.areas.SuspendLayout()
        Me.GroupBox25.SuspendLayout()
        Me.GroupBox20.SuspendLayout()
        Me.sedes.SuspendLayout()
        Me.GroupBox26.SuspendLayout()
        Me.GroupBox21.SuspendLayout()
        Me.empresas.SuspendLayout()
        Me.GroupBox27.SuspendLayout()
        Me.GroupBox22.SuspendLayout()
        Me.jornadas.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        CType(Me.NumericUpDown2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox15.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.NumAntes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumDespues, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Numtolerancia, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Horario.SuspendLayout()
        Me.GroupBox17.SuspendLayout()
        Me.GroupBox16.SuspendLayout()
        CType(Me.txtaniohorartio, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.contratos.SuspendLayout()
        Me.usuarios.SuspendLayout()
        Me.GroupBox12.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox13.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.asistencias.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.nmdiacierre, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabControl2.SuspendLayout()
        Me.SuspendLayout()
        '
        'label1
        '
        Me.label1.AutoSize = True
        Me.label1.Location = New System.Drawing.Point(673, 280)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(0, 13)
        Me.label1.TabIndex = 8
        '
        'UserIDTimer
        '
        Me.UserIDTimer.Enabled = True
        Me.UserIDTimer.Interval = 200
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.DataGridView1.Location = New System.Drawing.Point(6, 298)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(980, 250)
        Me.DataGridView1.TabIndex = 13
        '
        'btnlstlog
        '
        Me.btnlstlog.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnlstlog.BackColor = System.Drawing.Color.Wheat
        Me.btnlstlog.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnlstlog.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnlstlog.Location = New System.Drawing.Point(422, 567)
        Me.btnlstlog.Name = "btnlstlog"
        Me.btnlstlog.Size = New System.Drawing.Size(115, 23)
        Me.btnlstlog.TabIndex = 0
        Me.btnlstlog.Text = "Log del servicio"
        Me.btnlstlog.UseVisualStyleBackColor = False
        '
        'btMatch
        '
        Me.btMatch.Enabled = False
        Me.btMatch.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btMatch.Location = New System.Drawing.Point(1146, 522)
        Me.btMatch.Name = "btMatch"
        Me.btMatch.Size = New System.Drawing.Size(138, 25)
        Me.btMatch.TabIndex = 22
        Me.btMatch.Text = "Comprarar hellas base64"
        Me.btMatch.UseVisualStyleBackColor = True
        Me.btMatch.Visible = False
        '
        'txtTemplate2
        '
        Me.txtTemplate2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtTemplate2.Location = New System.Drawing.Point(1059, 221)
        Me.txtTemplate2.Name = "txtTemplate2"
        Me.txtTemplate2.Size = New System.Drawing.Size(213, 20)
        Me.txtTemplate2.TabIndex = 21
        Me.txtTemplate2.Text = resources.GetString("txtTemplate2.Text")
        Me.txtTemplate2.Visible = False
        '
        'txtTemplate1
        '
        Me.txtTemplate1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtTemplate1.Location = New System.Drawing.Point(1059, 195)
        Me.txtTemplate1.Name = "txtTemplate1"
        Me.txtTemplate1.Size = New System.Drawing.Size(216, 20)
        Me.txtTemplate1.TabIndex = 20
        Me.txtTemplate1.Text = resources.GetString("txtTemplate1.Text")
        Me.txtTemplate1.Visible = False
        '
        'bnFree
        '
        Me.bnFree.Enabled = False
        Me.bnFree.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bnFree.Location = New System.Drawing.Point(1209, 498)
        Me.bnFree.Name = "bnFree"
        Me.bnFree.Size = New System.Drawing.Size(63, 22)
        Me.bnFree.TabIndex = 209
        Me.bnFree.Text = "Finalizar"
        Me.bnFree.UseVisualStyleBackColor = True
        Me.bnFree.Visible = False
        '
        'Button14
        '
        Me.Button14.BackColor = System.Drawing.Color.Wheat
        Me.Button14.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button14.Location = New System.Drawing.Point(24, 19)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(75, 23)
        Me.Button14.TabIndex = 38
        Me.Button14.Text = "Abrir Cerradura"
        Me.Button14.UseVisualStyleBackColor = False
        '
        'cbotrabajador
        '
        Me.cbotrabajador.BackColor = System.Drawing.Color.White
        Me.cbotrabajador.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cbotrabajador.FormattingEnabled = True
        Me.cbotrabajador.Location = New System.Drawing.Point(7, 12)
        Me.cbotrabajador.Name = "cbotrabajador"
        Me.cbotrabajador.Size = New System.Drawing.Size(288, 21)
        Me.cbotrabajador.TabIndex = 16
        Me.cbotrabajador.Text = "Por Trabajadores  Registrados"
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.lbRTShow)
        Me.GroupBox7.Location = New System.Drawing.Point(1071, 446)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(204, 46)
        Me.GroupBox7.TabIndex = 63
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Monitor de eventos del Biometico"
        Me.GroupBox7.Visible = False
        '
        'lbRTShow
        '
        Me.lbRTShow.FormattingEnabled = True
        Me.lbRTShow.Location = New System.Drawing.Point(6, 17)
        Me.lbRTShow.Name = "lbRTShow"
        Me.lbRTShow.Size = New System.Drawing.Size(146, 17)
        Me.lbRTShow.TabIndex = 4
        Me.lbRTShow.Tag = "Moitor de eventos de la tarjeta"
        Me.lbRTShow.Visible = False
        '
        'DateTimePicker2
        '
        Me.DateTimePicker2.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePicker2.Location = New System.Drawing.Point(193, 36)
        Me.DateTimePicker2.Name = "DateTimePicker2"
        Me.DateTimePicker2.Size = New System.Drawing.Size(102, 20)
        Me.DateTimePicker2.TabIndex = 16
        Me.DateTimePicker2.Value = New Date(2023, 7, 19, 0, 0, 0, 0)
        '
        'DateTimePicker3
        '
        Me.DateTimePicker3.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePicker3.Location = New System.Drawing.Point(67, 35)
        Me.DateTimePicker3.Name = "DateTimePicker3"
        Me.DateTimePicker3.Size = New System.Drawing.Size(99, 20)
        Me.DateTimePicker3.TabIndex = 16
        Me.DateTimePicker3.Value = New Date(2023, 7, 19, 0, 0, 0, 0)
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ArchivoToolStripMenuItem, Me.HerramientasToolStripMenuItem, Me.EditarToolStripMenuItem, Me.ConfiguracionToolStripMenuItem, Me.AyudaToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1003, 24)
        Me.MenuStrip1.TabIndex = 20
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'ArchivoToolStripMenuItem
        '
        Me.ArchivoToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NuevoToolStripMenuItem, Me.AbrirToolStripMenuItem, Me.toolStripSeparator, Me.GuardarToolStripMenuItem, Me.GuardarComoToolStripMenuItem, Me.toolStripSeparator1, Me.ImprimirToolStripMenuItem, Me.VistapreviadeimpresiónToolStripMenuItem, Me.toolStripSeparator2, Me.ToolStripMenuItem16, Me.SalirToolStripMenuItem})
        Me.ArchivoToolStripMenuItem.Name = "ArchivoToolStripMenuItem"
        Me.ArchivoToolStripMenuItem.Size = New System.Drawing.Size(55, 20)
        Me.ArchivoToolStripMenuItem.Text = "&Archivo"
        '
        'NuevoToolStripMenuItem
        '
        Me.NuevoToolStripMenuItem.Image = CType(resources.GetObject("NuevoToolStripMenuItem.Image"), System.Drawing.Image)
        Me.NuevoToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.NuevoToolStripMenuItem.Name = "NuevoToolStripMenuItem"
        Me.NuevoToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.NuevoToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.NuevoToolStripMenuItem.Text = "Limpiar Grilla"
        '
        'AbrirToolStripMenuItem
        '
        Me.AbrirToolStripMenuItem.Image = CType(resources.GetObject("AbrirToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AbrirToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AbrirToolStripMenuItem.Name = "AbrirToolStripMenuItem"
        Me.AbrirToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.AbrirToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.AbrirToolStripMenuItem.Text = "&Cargar Archivo"
        '
        'toolStripSeparator
        '
        Me.toolStripSeparator.Name = "toolStripSeparator"
        Me.toolStripSeparator.Size = New System.Drawing.Size(201, 6)
        '
        'GuardarToolStripMenuItem
        '
        Me.GuardarToolStripMenuItem.Image = CType(resources.GetObject("GuardarToolStripMenuItem.Image"), System.Drawing.Image)
        Me.GuardarToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.GuardarToolStripMenuItem.Name = "GuardarToolStripMenuItem"
        Me.GuardarToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.GuardarToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.GuardarToolStripMenuItem.Text = "&Guardar"
        '
        'GuardarComoToolStripMenuItem
        '
        Me.GuardarComoToolStripMenuItem.Name = "GuardarComoToolStripMenuItem"
        Me.GuardarComoToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.GuardarComoToolStripMenuItem.Text = "G&uardar Como"
        '
        'toolStripSeparator1
        '
        Me.toolStripSeparator1.Name = "toolStripSeparator1"
        Me.toolStripSeparator1.Size = New System.Drawing.Size(201, 6)
        '
        'ImprimirToolStripMenuItem
        '
        Me.ImprimirToolStripMenuItem.Image = CType(resources.GetObject("ImprimirToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ImprimirToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ImprimirToolStripMenuItem.Name = "ImprimirToolStripMenuItem"
        Me.ImprimirToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.ImprimirToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.ImprimirToolStripMenuItem.Text = "&Imprimir"
        Me.ImprimirToolStripMenuItem.Visible = False
        '
        'VistapreviadeimpresiónToolStripMenuItem
        '
        Me.VistapreviadeimpresiónToolStripMenuItem.Image = CType(resources.GetObject("VistapreviadeimpresiónToolStripMenuItem.Image"), System.Drawing.Image)
        Me.VistapreviadeimpresiónToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.VistapreviadeimpresiónToolStripMenuItem.Name = "VistapreviadeimpresiónToolStripMenuItem"
        Me.VistapreviadeimpresiónToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.VistapreviadeimpresiónToolStripMenuItem.Text = "&Vista previa de impresión"
        Me.VistapreviadeimpresiónToolStripMenuItem.Visible = False
        '
        'toolStripSeparator2
        '
        Me.toolStripSeparator2.Name = "toolStripSeparator2"
        Me.toolStripSeparator2.Size = New System.Drawing.Size(201, 6)
        Me.toolStripSeparator2.Visible = False
        '
        'ToolStripMenuItem16
        '
        Me.ToolStripMenuItem16.Name = "ToolStripMenuItem16"
        Me.ToolStripMenuItem16.Size = New System.Drawing.Size(204, 22)
        Me.ToolStripMenuItem16.Text = "Exportar Grilla"
        Me.ToolStripMenuItem16.Visible = False
        '
        'SalirToolStripMenuItem
        '
        Me.SalirToolStripMenuItem.Name = "SalirToolStripMenuItem"
        Me.SalirToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.SalirToolStripMenuItem.Text = "&Salir"
        '
        'HerramientasToolStripMenuItem
        '
        Me.HerramientasToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpcionesToolStripMenuItem, Me.InstalarDesinstalarServicioToolStripMenuItem, Me.DesinstalarServicioToolStripMenuItem, Me.ExportarFormatoDeAsistenciaToolStripMenuItem, Me.ExportarFormatoDeHorasExtraToolStripMenuItem, Me.ImportarHojaExcelToolStripMenuItem})
        Me.HerramientasToolStripMenuItem.Name = "HerramientasToolStripMenuItem"
        Me.HerramientasToolStripMenuItem.Size = New System.Drawing.Size(83, 20)
        Me.HerramientasToolStripMenuItem.Text = "&Herramientas"
        '
        'OpcionesToolStripMenuItem
        '
        Me.OpcionesToolStripMenuItem.Name = "OpcionesToolStripMenuItem"
        Me.OpcionesToolStripMenuItem.Size = New System.Drawing.Size(245, 22)
        Me.OpcionesToolStripMenuItem.Text = "Generar Archivo Sap"
        '
        'InstalarDesinstalarServicioToolStripMenuItem
        '
        Me.InstalarDesinstalarServicioToolStripMenuItem.Name = "InstalarDesinstalarServicioToolStripMenuItem"
        Me.InstalarDesinstalarServicioToolStripMenuItem.Size = New System.Drawing.Size(245, 22)
        Me.InstalarDesinstalarServicioToolStripMenuItem.Text = "Instalar Servicio"
        '
        'DesinstalarServicioToolStripMenuItem
        '
        Me.DesinstalarServicioToolStripMenuItem.Name = "DesinstalarServicioToolStripMenuItem"
        Me.DesinstalarServicioToolStripMenuItem.Size = New System.Drawing.Size(245, 22)
        Me.DesinstalarServicioToolStripMenuItem.Text = "Desinstalar Servicio"
        '
        'ExportarFormatoDeAsistenciaToolStripMenuItem
        '
        Me.ExportarFormatoDeAsistenciaToolStripMenuItem.Name = "ExportarFormatoDeAsistenciaToolStripMenuItem"
        Me.ExportarFormatoDeAsistenciaToolStripMenuItem.Size = New System.Drawing.Size(245, 22)
        Me.ExportarFormatoDeAsistenciaToolStripMenuItem.Text = "Exportar Formato de Asistencia"
        '
        'ExportarFormatoDeHorasExtraToolStripMenuItem
        '
        Me.ExportarFormatoDeHorasExtraToolStripMenuItem.Name = "ExportarFormatoDeHorasExtraToolStripMenuItem"
        Me.ExportarFormatoDeHorasExtraToolStripMenuItem.Size = New System.Drawing.Size(245, 22)
        Me.ExportarFormatoDeHorasExtraToolStripMenuItem.Text = "Exportar Formato de Horas Extra"
        '
        'ImportarHojaExcelToolStripMenuItem
        '
        Me.ImportarHojaExcelToolStripMenuItem.Name = "ImportarHojaExcelToolStripMenuItem"
        Me.ImportarHojaExcelToolStripMenuItem.Size = New System.Drawing.Size(245, 22)
        Me.ImportarHojaExcelToolStripMenuItem.Text = "Importar Hoja Excel"
        '
        'EditarToolStripMenuItem
        '
        Me.EditarToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CortarToolStripMenuItem, Me.CopiarToolStripMenuItem, Me.PegarToolStripMenuItem, Me.toolStripSeparator4})
        Me.EditarToolStripMenuItem.Name = "EditarToolStripMenuItem"
        Me.EditarToolStripMenuItem.Size = New System.Drawing.Size(47, 20)
        Me.EditarToolStripMenuItem.Text = "&Editar"
        Me.EditarToolStripMenuItem.Visible = False
        '
        'CortarToolStripMenuItem
        '
        Me.CortarToolStripMenuItem.Image = CType(resources.GetObject("CortarToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CortarToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CortarToolStripMenuItem.Name = "CortarToolStripMenuItem"
        Me.CortarToolStripMenuItem.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                    Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.CortarToolStripMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.CortarToolStripMenuItem.Text = "Cor&tar"
        '
        'CopiarToolStripMenuItem
        '
        Me.CopiarToolStripMenuItem.Image = CType(resources.GetObject("CopiarToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CopiarToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CopiarToolStripMenuItem.Name = "CopiarToolStripMenuItem"
        Me.CopiarToolStripMenuItem.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                    Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.CopiarToolStripMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.CopiarToolStripMenuItem.Text = "&Copiar"
        '
        'PegarToolStripMenuItem
        '
        Me.PegarToolStripMenuItem.Image = CType(resources.GetObject("PegarToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PegarToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PegarToolStripMenuItem.Name = "PegarToolStripMenuItem"
        Me.PegarToolStripMenuItem.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                    Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.PegarToolStripMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.PegarToolStripMenuItem.Text = "&Pegar"
        '
        'toolStripSeparator4
        '
        Me.toolStripSeparator4.Name = "toolStripSeparator4"
        Me.toolStripSeparator4.Size = New System.Drawing.Size(195, 6)
        '
        'ConfiguracionToolStripMenuItem
        '
        Me.ConfiguracionToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DiaDeCierreToolStripMenuItem, Me.ConceptosLaboralesToolStripMenuItem, Me.ParametrosRentaDeQuintaToolStripMenuItem, Me.SegundosMinimosEntreMarcacionToolStripMenuItem, Me.TablaDeDescuentosToolStripMenuItem, Me.ValorUITToolStripMenuItem, Me.SueldoMinimoToolStripMenuItem, Me.CarpetaDeToolStripMenuItem, Me.ParametrosDelSistemaToolStripMenuItem})
        Me.ConfiguracionToolStripMenuItem.Name = "ConfiguracionToolStripMenuItem"
        Me.ConfiguracionToolStripMenuItem.Size = New System.Drawing.Size(85, 20)
        Me.ConfiguracionToolStripMenuItem.Text = "Configuracion"
        '
        'DiaDeCierreToolStripMenuItem
        '
        Me.DiaDeCierreToolStripMenuItem.Name = "DiaDeCierreToolStripMenuItem"
        Me.DiaDeCierreToolStripMenuItem.Size = New System.Drawing.Size(252, 22)
        Me.DiaDeCierreToolStripMenuItem.Text = "Dia de cierre"
        Me.DiaDeCierreToolStripMenuItem.Visible = False
        '
        'ConceptosLaboralesToolStripMenuItem
        '
        Me.ConceptosLaboralesToolStripMenuItem.Name = "ConceptosLaboralesToolStripMenuItem"
        Me.ConceptosLaboralesToolStripMenuItem.Size = New System.Drawing.Size(252, 22)
        Me.ConceptosLaboralesToolStripMenuItem.Text = "Conceptos Laborales"
        Me.ConceptosLaboralesToolStripMenuItem.Visible = False
        '
        'ParametrosRentaDeQuintaToolStripMenuItem
        '
        Me.ParametrosRentaDeQuintaToolStripMenuItem.Name = "ParametrosRentaDeQuintaToolStripMenuItem"
        Me.ParametrosRentaDeQuintaToolStripMenuItem.Size = New System.Drawing.Size(252, 22)
        Me.ParametrosRentaDeQuintaToolStripMenuItem.Text = "Parametros Renta de Quinta"
        Me.ParametrosRentaDeQuintaToolStripMenuItem.Visible = False
        '
        'SegundosMinimosEntreMarcacionToolStripMenuItem
        '
        Me.SegundosMinimosEntreMarcacionToolStripMenuItem.Name = "SegundosMinimosEntreMarcacionToolStripMenuItem"
        Me.SegundosMinimosEntreMarcacionToolStripMenuItem.Size = New System.Drawing.Size(252, 22)
        Me.SegundosMinimosEntreMarcacionToolStripMenuItem.Text = "Segundos minimos entre marcacion"
        Me.SegundosMinimosEntreMarcacionToolStripMenuItem.Visible = False
        '
        'TablaDeDescuentosToolStripMenuItem
        '
        Me.TablaDeDescuentosToolStripMenuItem.Name = "TablaDeDescuentosToolStripMenuItem"
        Me.TablaDeDescuentosToolStripMenuItem.Size = New System.Drawing.Size(252, 22)
        Me.TablaDeDescuentosToolStripMenuItem.Text = "Tabla de descuentos"
        Me.TablaDeDescuentosToolStripMenuItem.Visible = False
        '
        'ValorUITToolStripMenuItem
        '
        Me.ValorUITToolStripMenuItem.Name = "ValorUITToolStripMenuItem"
        Me.ValorUITToolStripMenuItem.Size = New System.Drawing.Size(252, 22)
        Me.ValorUITToolStripMenuItem.Text = "Valor UIT"
        Me.ValorUITToolStripMenuItem.Visible = False
        '
        'SueldoMinimoToolStripMenuItem
        '
        Me.SueldoMinimoToolStripMenuItem.Name = "SueldoMinimoToolStripMenuItem"
        Me.SueldoMinimoToolStripMenuItem.Size = New System.Drawing.Size(252, 22)
        Me.SueldoMinimoToolStripMenuItem.Text = "Sueldo Minimo"
        Me.SueldoMinimoToolStripMenuItem.Visible = False
        '
        'CarpetaDeToolStripMenuItem
        '
        Me.CarpetaDeToolStripMenuItem.Name = "CarpetaDeToolStripMenuItem"
        Me.CarpetaDeToolStripMenuItem.Size = New System.Drawing.Size(252, 22)
        Me.CarpetaDeToolStripMenuItem.Text = "Carpeta de Boletas"
        '
        'ParametrosDelSistemaToolStripMenuItem
        '
        Me.ParametrosDelSistemaToolStripMenuItem.Name = "ParametrosDelSistemaToolStripMenuItem"
        Me.ParametrosDelSistemaToolStripMenuItem.Size = New System.Drawing.Size(252, 22)
        Me.ParametrosDelSistemaToolStripMenuItem.Text = "Parametros del Sistema"
        '
        'AyudaToolStripMenuItem
        '
        Me.AyudaToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AcercadeToolStripMenuItem})
        Me.AyudaToolStripMenuItem.Name = "AyudaToolStripMenuItem"
        Me.AyudaToolStripMenuItem.Size = New System.Drawing.Size(50, 20)
        Me.AyudaToolStripMenuItem.Text = "Ay&uda"
        '
        'AcercadeToolStripMenuItem
        '
        Me.AcercadeToolStripMenuItem.Name = "AcercadeToolStripMenuItem"
        Me.AcercadeToolStripMenuItem.Size = New System.Drawing.Size(145, 22)
        Me.AcercadeToolStripMenuItem.Text = "&Acerca de..."
        '
        'lblfecha
        '
        Me.lblfecha.AutoSize = True
        Me.lblfecha.Location = New System.Drawing.Point(773, 0)
        Me.lblfecha.Name = "lblfecha"
        Me.lblfecha.Size = New System.Drawing.Size(45, 13)
        Me.lblfecha.TabIndex = 22
        Me.lblfecha.Text = "Label14"
        Me.lblfecha.Visible = False
        '
        'lbldate
        '
        Me.lbldate.AutoSize = True
        Me.lbldate.Location = New System.Drawing.Point(824, 0)
        Me.lbldate.Name = "lbldate"
        Me.lbldate.Size = New System.Drawing.Size(45, 13)
        Me.lbldate.TabIndex = 22
        Me.lbldate.Text = "Label14"
        Me.lbldate.Visible = False
        '
        'lblobservacion
        '
        Me.lblobservacion.AutoSize = True
        Me.lblobservacion.Location = New System.Drawing.Point(302, 9)
        Me.lblobservacion.Name = "lblobservacion"
        Me.lblobservacion.Size = New System.Drawing.Size(0, 13)
        Me.lblobservacion.TabIndex = 22
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(172, 39)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(15, 13)
        Me.Label14.TabIndex = 24
        Me.Label14.Text = "al"
        '
        'gbopciones2
        '
        Me.gbopciones2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbopciones2.BackColor = System.Drawing.Color.Tan
        Me.gbopciones2.Controls.Add(Me.cbomes1)
        Me.gbopciones2.Controls.Add(Me.numanio1)
        Me.gbopciones2.Controls.Add(Me.Label68)
        Me.gbopciones2.Controls.Add(Me.cbolector2)
        Me.gbopciones2.Controls.Add(Me.chkversede)
        Me.gbopciones2.Controls.Add(Me.chkverjornada)
        Me.gbopciones2.Controls.Add(Me.Label3)
        Me.gbopciones2.Controls.Add(Me.chkverempresa)
        Me.gbopciones2.Controls.Add(Me.chkverarea)
        Me.gbopciones2.Controls.Add(Me.DateTimePicker2)
        Me.gbopciones2.Controls.Add(Me.cbotrabajador)
        Me.gbopciones2.Controls.Add(Me.chkrangos)
        Me.gbopciones2.Controls.Add(Me.Label14)
        Me.gbopciones2.Controls.Add(Me.DateTimePicker3)
        Me.gbopciones2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.gbopciones2.Location = New System.Drawing.Point(667, 171)
        Me.gbopciones2.Margin = New System.Windows.Forms.Padding(0)
        Me.gbopciones2.Name = "gbopciones2"
        Me.gbopciones2.Padding = New System.Windows.Forms.Padding(0)
        Me.gbopciones2.Size = New System.Drawing.Size(319, 104)
        Me.gbopciones2.TabIndex = 49
        Me.gbopciones2.TabStop = False
        '
        'cbomes1
        '
        Me.cbomes1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbomes1.FormattingEnabled = True
        Me.cbomes1.Items.AddRange(New Object() {"Ene", "Feb", "Mar", "Abr", "May", "Jun", "Jul", "Ago", "Set", "Oct", "Nov", "Dic"})
        Me.cbomes1.Location = New System.Drawing.Point(65, 35)
        Me.cbomes1.Name = "cbomes1"
        Me.cbomes1.Size = New System.Drawing.Size(99, 21)
        Me.cbomes1.TabIndex = 38
        '
        'numanio1
        '
        Me.numanio1.Location = New System.Drawing.Point(172, 36)
        Me.numanio1.Maximum = New Decimal(New Integer() {2050, 0, 0, 0})
        Me.numanio1.Minimum = New Decimal(New Integer() {1995, 0, 0, 0})
        Me.numanio1.Name = "numanio1"
        Me.numanio1.Size = New System.Drawing.Size(96, 20)
        Me.numanio1.TabIndex = 40
        Me.numanio1.Value = New Decimal(New Integer() {2023, 0, 0, 0})
        '
        'Label68
        '
        Me.Label68.AutoSize = True
        Me.Label68.Location = New System.Drawing.Point(6, 79)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(40, 13)
        Me.Label68.TabIndex = 38
        Me.Label68.Text = "Lector:"
        '
        'cbolector2
        '
        Me.cbolector2.FormattingEnabled = True
        Me.cbolector2.Location = New System.Drawing.Point(89, 76)
        Me.cbolector2.Name = "cbolector2"
        Me.cbolector2.Size = New System.Drawing.Size(206, 21)
        Me.cbolector2.TabIndex = 37
        '
        'chkversede
        '
        Me.chkversede.AutoSize = True
        Me.chkversede.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!)
        Me.chkversede.Location = New System.Drawing.Point(127, 58)
        Me.chkversede.Name = "chkversede"
        Me.chkversede.Size = New System.Drawing.Size(45, 16)
        Me.chkversede.TabIndex = 36
        Me.chkversede.Text = "Sede"
        Me.chkversede.UseVisualStyleBackColor = True
        '
        'chkverjornada
        '
        Me.chkverjornada.AutoSize = True
        Me.chkverjornada.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!)
        Me.chkverjornada.Location = New System.Drawing.Point(232, 58)
        Me.chkverjornada.Name = "chkverjornada"
        Me.chkverjornada.Size = New System.Drawing.Size(57, 16)
        Me.chkverjornada.TabIndex = 35
        Me.chkverjornada.Text = "Jornada"
        Me.chkverjornada.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(7, 60)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(45, 13)
        Me.Label3.TabIndex = 34
        Me.Label3.Text = "Mostrar:"
        '
        'chkverempresa
        '
        Me.chkverempresa.AutoSize = True
        Me.chkverempresa.BackColor = System.Drawing.Color.Tan
        Me.chkverempresa.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.chkverempresa.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkverempresa.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkverempresa.Location = New System.Drawing.Point(58, 58)
        Me.chkverempresa.Name = "chkverempresa"
        Me.chkverempresa.Size = New System.Drawing.Size(61, 16)
        Me.chkverempresa.TabIndex = 25
        Me.chkverempresa.Text = "Empresa"
        Me.chkverempresa.UseVisualStyleBackColor = True
        '
        'chkverarea
        '
        Me.chkverarea.AutoSize = True
        Me.chkverarea.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkverarea.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkverarea.Location = New System.Drawing.Point(177, 58)
        Me.chkverarea.Name = "chkverarea"
        Me.chkverarea.Size = New System.Drawing.Size(44, 16)
        Me.chkverarea.TabIndex = 25
        Me.chkverarea.Text = "Area"
        Me.chkverarea.UseVisualStyleBackColor = True
        '
        'chkrangos
        '
        Me.chkrangos.AutoSize = True
        Me.chkrangos.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkrangos.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkrangos.Location = New System.Drawing.Point(7, 39)
        Me.chkrangos.Name = "chkrangos"
        Me.chkrangos.Size = New System.Drawing.Size(51, 16)
        Me.chkrangos.TabIndex = 33
        Me.chkrangos.Text = "Rango"
        Me.chkrangos.UseVisualStyleBackColor = True
        '
        'gbopciones1
        '
        Me.gbopciones1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbopciones1.BackColor = System.Drawing.Color.Tan
        Me.gbopciones1.Controls.Add(Me.cbosede)
        Me.gbopciones1.Controls.Add(Me.Label28)
        Me.gbopciones1.Controls.Add(Me.Label13)
        Me.gbopciones1.Controls.Add(Me.cboagarea)
        Me.gbopciones1.Controls.Add(Me.Label12)
        Me.gbopciones1.Controls.Add(Me.cboempresa)
        Me.gbopciones1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.gbopciones1.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbopciones1.Location = New System.Drawing.Point(667, 53)
        Me.gbopciones1.Name = "gbopciones1"
        Me.gbopciones1.Size = New System.Drawing.Size(319, 120)
        Me.gbopciones1.TabIndex = 0
        Me.gbopciones1.TabStop = False
        '
        'cbosede
        '
        Me.cbosede.BackColor = System.Drawing.Color.White
        Me.cbosede.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbosede.FormattingEnabled = True
        Me.cbosede.Location = New System.Drawing.Point(92, 40)
        Me.cbosede.Name = "cbosede"
        Me.cbosede.Size = New System.Drawing.Size(182, 20)
        Me.cbosede.TabIndex = 231
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label28.ForeColor = System.Drawing.Color.Red
        Me.InitializeComponentPart2()
        Me.InitializeComponentPart3()
        Me.InitializeComponentPart4()
        Me.InitializeComponentPart5()
    End Sub

End Class
