' Sets up the attendance form and runs its report search. On load it reads the connection, fills
' the company, area, site, reader and worker lists from web-service tables, creates zkemkeeper
' device objects for the readers, hides tabs that the user's level or detection mode does not
' allow, and sets the date pickers to the current month. The search button checks the date range,
' builds a query fragment from four column checkboxes and branches on the selected report type.
' Some report types also need a range, a specific company or a privileged level.
Imports System.Threading
Imports zkemkeeper
Imports System.Windows.Forms.DataGridView
Imports libzkfpcsharp
Partial Public Class RTEvents
    Inherits System.Windows.Forms.Form

#Region "Variables Definitions"
    Public axCZKEM2 As zkemkeeper.CZKEM = New zkemkeeper.CZKEMClass
    ''' <summary>
    ''' One device object per list slot, filled in RTEvents_Load, so that a reader id can be used
    ''' directly as a list index.
    ''' </summary>
    Public lstaxCZKEM1 As New List(Of zkemkeeper.CZKEM)
    Dim bIsConnected = False    'the boolean value identifies whether the device is connected
    Dim iMachineNumber As Integer = 1 'the serial number of the device.After connecting the device ,this value will be changed.
    Public zkfpcon2 As New zkfp2
    Public zkfpcon As New zkfp
    Public zkfperrordefault As New zkfperrdef
    Dim mDevHandle As IntPtr = IntPtr.Zero
    Dim mDBHandle As IntPtr = IntPtr.Zero
    Dim FormHandle As IntPtr = IntPtr.Zero
    Dim bIsTimeToDie As Boolean = False
    Dim IsRegister As Boolean = False
    Dim bIdentify As Boolean = True
    Dim banderaEvitarCellEnter As Boolean = False
    Dim banderaEvitarCellLeave As Boolean = False
    Dim RegisterCount As Integer = 0
    ''' <summary>
    ''' Three byte arrays (indexes 0 to 2) whose slots start as Nothing; RegTmp and CapTmp below
    ''' hold 2048 bytes each (indexes 0 to 2047).
    ''' </summary>
    Dim RegTmps()() As Byte = New Byte(2)() {}
    Dim RegTmp() As Byte = New Byte(2047) {}
    Dim CapTmp() As Byte = New Byte(2047) {}
    ''' <summary>
    ''' Matches the 2048-byte capacity of CapTmp.
    ''' </summary>
    Dim cbCapTmp As Integer = 2048
    Dim cbRegTmp As Integer = 0
    Dim iFid As Integer = 1
    Dim mfpWidth As Integer = 0
    Dim mfpHeight As Integer = 0
    Dim mfpDpi As Integer = 0
#End Region
    Private tabseleccionado = "asistencia"
    Private bAddControl As Boolean = True

    Public Sub New()
        InitializeComponent()
    End Sub

#Region "Initialize"
    ''' <summary>
    ''' Each combo and checked list is filled before its default text or index is set, so those
    ''' defaults refer to entries that already exist.
    ''' </summary>
    Private Sub RTEvents_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call leerconexion()
        FormHandle = Me.Handle
        allbuttondisable()

        cboempresa.Enabled = True
        cboempresa.Enabled = True
        cboagarea.Enabled = True

        ' Each combo gets a leading "Todas" entry with id 0, which the report search treats as no
        ' company chosen.
        llenarcbo_id(cboempresa, New DataTable, "empresa", "codempresa", True, 0, "Todas")
        llenarcbo_id(cboagarea, New DataTable, "nombre", "codarea", True, 0, "Todas")
        llenarcbo_id(cbosede, New DataTable, "sede", "codsede", True, 0, "Todas")
        txtaniohorartio.Value = Date.Now.Year
        cbomeshorario.SelectedIndex = 0
        cbointervalo.Text = "Diaria"
        cbotipreporte.Text = "Reporte de control de acceso"
        cbotipreportebruto.Text = "Todos"

        cbosincroaccion.Text = "Listar marcaciones"
        ' llernamos los marcadores
        Dim dtmarcador As DataTable = creardatatablews("marcadores.lstmarcador&val1=[nullarg.]&val2=[nullarg.]&val3=[nullarg.]")
        llenarcbo(cbolector2, dtmarcador, "", False)
        llenarchklstbox_id(chelstmarcadores, dtmarcador, "nombre", "idmarcador", "")
        llenarchklstbox_id(chelstmarcadores2, dtmarcador, "nombre", "idmarcador", "")
        llenarchklstbox_id(chlstlector, dtmarcador, "nombre", "idmarcador", "")
        ' SE INICIALIZAN LOS CZKEM MEDIANTE UNA LISTA 
        If dtmarcador.Rows.Count > 0 Then
            Dim i As Integer
            ' The upper bound is the idmarcador of the last row, not the row count, so every id up
            ' to it gets a slot at the same index. For example, if the last reader has id 3, the
            ' list gets four objects at indexes 0 to 3.
            For i = 0 To dtmarcador.Rows(dtmarcador.Rows.Count - 1)("idmarcador")
                lstaxCZKEM1.Insert(i, New CZKEMClass)
            Next
        Else
            ' With no readers listed, a single object is still created at index 0, so the list is
            ' never empty.
            lstaxCZKEM1.Insert(0, New CZKEMClass)
        End If
        'FIN
        btnallcheck.Visible = False
        chelstmarcadores.Visible = False
        chkrangos.Checked = True

        cbosincrotrabl.Hide()
        ' Levels "1" and "2" keep the Sincro page; for any other level, clearing its Parent
        ' detaches it from its tab control.
        If nivel = "1" Or nivel = "2" Then
        Else
            Sincro.Parent = Nothing
        End If
        ' Any nonzero detection mode removes the jornadas and Horario pages; regtrarjeta below is
        ' removed in every case.
        If modoDeteccionAsistencia <> 0 Then
            TabControl2.TabPages.Remove(jornadas)
            TabControl2.TabPages.Remove(Horario)
        End If
        TabControl2.TabPages.Remove(regtrarjeta)
        cmbIdx.Text = "1"
        ' Builds "01/MM/yyyy" for the first day of the current month; the parse assumes a
        ' day-first culture.
        DateTimePicker3.Value = Convert.ToDateTime("01/" & Date.Now.Month.ToString("00") & "/" & Date.Now.Year.ToString("00"))
        ' Finds the month's last day by moving the first of the month forward one month and back
        ' one day. In a 30-day month this yields day 30, and the string is rebuilt as
        ' "30/MM/yyyy".
        DateTimePicker2.Value = Convert.ToDateTime(Convert.ToDateTime("01/" & Date.Now.Month.ToString("00") & "/" & Date.Now.Year.ToString("00")).AddMonths(1).AddDays(-1).Day.ToString("00") & "/" & Date.Now.Month.ToString("00") & "/" & Date.Now.Year.ToString("00"))
        numanio1.Value = Date.Now.Year
        cbomes1.SelectedIndex = Date.Now.Month - 1
        picFPImg.Visible = False
        UserIDTimer.Stop()
        dtusugral = creardatatablews("usuarios.listusu")
        llenarcbo(cbotrabajador, dtusugral, "", False)
        cbotrabajador.Text = "Seleccione"
        ' DoubleBuffered is a non-public instance property of DataGridView, so it can only be set
        ' through reflection; this reduces flicker while the grid repaints.
        Dim objtype As Type
        Dim pi As System.Reflection.PropertyInfo

        'Obtengo el tipo de de DataGridView
        objtype = DataGridView1.GetType

        'Obtengo la propiedad DoubleBuffered
        pi = objtype.GetProperty("DoubleBuffered", System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic)

        'Seteo la propiedad DoubleBuffered del DataGridView en TRUE
        pi.SetValue(DataGridView1, True, Nothing)
    End Sub

#End Region

    ''' <summary>
    ''' Validation exits with a message box before any report routine runs. The date check happens
    ''' only when a range is selected, and it compares dates without their times.
    ''' </summary>
    Private Sub btnbucar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnbuscar.Click
        Dim strtrabajadores As String = ""
        If chkrangos.Checked Then
            If DateTimePicker3.Value.Date > DateTimePicker2.Value.Date Then
                Call MsgBox("La hora inicial no puede ser superior a la hora final", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, Title)
                Exit Sub
            End If
        End If

        ' For each of the four columns, a checked box appends the token without its closing
        ' bracket and an unchecked box appends it with the bracket. For example, with only the
        ' company box checked the result is "&col1=[emp&col2=[sed]&col3=[are]&col4=[jor]".
        If chkverempresa.Checked = True Then
            strtrabajadores = strtrabajadores & "&col1=[emp"
        Else
            strtrabajadores = strtrabajadores & "&col1=[emp]"
        End If

        If chkversede.Checked = True Then
            strtrabajadores = strtrabajadores & "&col2=[sed"
        Else
            strtrabajadores = strtrabajadores & "&col2=[sed]"
        End If

        If chkverarea.Checked = True Then
            strtrabajadores = strtrabajadores & "&col3=[are"
        Else
            strtrabajadores = strtrabajadores & "&col3=[are]"
        End If

        If chkverjornada.Checked Then
            strtrabajadores = strtrabajadores & "&col4=[jor"
        Else
            strtrabajadores = strtrabajadores & "&col4=[jor]"
        End If

        ' Types 1, 2, 4 and 5 require a range. Type 3 has no extra checks. Types 4 and 5 ignore
        ' the column fragment. Case Else matches type 0, so an index of -1 also runs the daily
        ' report.
        Select Case cbotipreporte.SelectedIndex
            Case 0
                Registrodia(strtrabajadores)
                btnfcierre.Enabled = True
            Case 1
                If Not chkrangos.Checked Then
                    Call MsgBox("Este reporte requiere un rango", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Reportes")
                    Exit Sub
                End If
                Registrototalizado(strtrabajadores)

            Case 2
                If Not chkrangos.Checked Then
                    Call MsgBox("Este reporte requiere un rango", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Reportes")
                    Exit Sub
                End If
                ' "Todas" or a blank text counts as no company chosen.
                If cboempresa.Text = "Todas" Or cboempresa.Text = "" Then
                    Call MsgBox("Debe seleccionar una empresa", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, Title)
                    cboempresa.Focus()
                    Exit Sub
                End If
                Registromintrab(strtrabajadores)
            Case 3
                Tardanza(strtrabajadores)
            Case 4

                ' The privilege check comes before the range and company checks, so a user without
                ' privileges sees only the privilege message.
                If Not (nivel = "1" Or nivel = "2") Then
                    Call MsgBox("No tiene privilegios para generar este reporte", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, Title)
                    Exit Sub
                End If
                If Not chkrangos.Checked Then
                    Call MsgBox("Este reporte requiere un rango", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Reportes")
                    Exit Sub
                End If
                If cboempresa.Text = "Todas" Or cboempresa.Text = "" Then
                    Call MsgBox("Debe seleccionar una empresa", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, Title)
                    cboempresa.Focus()
                    Exit Sub
                End If
                reporte_de_planilla()
            Case 5
                If Not (nivel = "1" Or nivel = "2") Then
                    Call MsgBox("No tiene privilegios para generar este reporte", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, Title)
                    Exit Sub
                End If

                If Not chkrangos.Checked Then
                    Call MsgBox("Este reporte requiere un rango", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Reportes")
                    Exit Sub
                End If
                If cboempresa.Text = "Todas" Or cboempresa.Text = "" Then
                    Call MsgBox("Debe seleccionar una empresa", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, Title)
                    cboempresa.Focus()
                    Exit Sub
                End If
                Call Boleta_de_pago("", 0)
                btnapldescuento.Text = "Aplicar Descuentos"
            ' Like type 0, this also enables the closing button.
            Case Else
                Registrodia(strtrabajadores)
                btnfcierre.Enabled = True

        End Select


    End Sub


End Class
