''' <summary>
''' Edits a worker's contract data: cargardatos and Load fill the form from the worker's current
''' contract, the combo handlers keep the payroll type, health regime, EPS and pension fields
''' consistent with the chosen category and contract template, and btnaceptar_Click validates the
''' input and builds the trabajadorxcontrato query string. The public fields are the form's inputs
''' and outputs: cargardatos reads codusuario, nombre and numdocumento, and campos holds the built
''' command afterwards. loaded stays False while the combos are being filled by code, which keeps
''' cbocategoria_SelectedIndexChanged from reacting to those changes. All data moves as query
''' strings passed to creardatatablews and ejecutarcomandows, with "[]" as an empty filter and
''' "[nullarg." as a null argument.
''' </summary>
Public Class asignarcontrato
    Public codusuario As String = ""
    Public codtrabajadorxcontrato As String = ""
    Public enrollnumber As String = ""
    Public nombre As String = ""
    Public numdocumento As String = ""
    ''' <summary>
    ''' campos receives the finished insert or update command in btnaceptar_Click and is cleared
    ''' when a date overlap aborts the save; valores carries the arguments for a new contract
    ''' template.
    ''' </summary>
    Public campos, valores As String
    ''' <summary>
    ''' Set True at the end of cargardatos and of Load, and checked by
    ''' cbocategoria_SelectedIndexChanged so that combos filled by code do not disable fields or
    ''' reset the contract combo.
    ''' </summary>
    Public loaded As Boolean = False

    ''' <summary>
    ''' Without a codusuario the worker is not saved yet, so only the name and document passed in
    ''' are shown; otherwise the worker's contract row is read and copied into the controls.
    ''' </summary>
    Sub cargardatos()
        Dim tbcont As DataTable

        If codusuario = "" Then
            txtnombtrabajador.Text = nombre
            txtdoitrabajador.Text = numdocumento
        Else
            If codusuario <> "" Then
                btnaceptar.Text = "Guardar"
                ' The first row is used; an empty result leaves the form as designed and exits
                ' before loaded is set.
                tbcont = creardatatablews("usuarios.usuxcontra" & "&val1=" & codusuario)
                If tbcont.Rows.Count > 0 Then
                    txtnombtrabajador.Text = tbcont.Rows(0).Item("nombres")
                    txtdoitrabajador.Text = tbcont.Rows(0).Item("dni")
                    ' Each optional column is copied only when it is non-empty, so the control
                    ' keeps its designer default (for example today's date in the pickers) when
                    ' the stored value is blank.
                    If tbcont.Rows(0).Item("finicio") <> "" Then dtpfingreso.Value = tbcont.Rows(0).Item("finicio")
                    If tbcont.Rows(0).Item("fcese") <> "" Then dtpfcese.Value = tbcont.Rows(0).Item("fcese")
                    If tbcont.Rows(0).Item("cuspp") <> "" Then txtcuspp.Text = tbcont.Rows(0).Item("cuspp")
                    If tbcont.Rows(0).Item("ncuenta") <> "" Then txtncuenta.Text = tbcont.Rows(0).Item("ncuenta")
                    If tbcont.Rows(0).Item("sueldo") <> "" Then txtsueldo.Text = tbcont.Rows(0).Item("sueldo")
                    If tbcont.Rows(0).Item("movilidad") <> "" Then txtmovilidad.Text = tbcont.Rows(0).Item("movilidad")
                    If tbcont.Rows(0).Item("hornoct") <> "" Then
                        If tbcont.Rows(0).Item("hornoct") = 1 Then chkhornoct.Checked = True
                    End If
                    ' The category combo must be filled before SelectedValue is assigned, because
                    ' the selection is matched against the bound values.
                    llenarcbo_id(cbocategoria, creardatatablews("categorias.lstcat"), "descripcion", "codcategoria", False, "1", "Seleccione")

                    If tbcont.Rows(0).Item("codcategoria") <> "" Then cbocategoria.SelectedValue = tbcont.Rows(0).Item("codcategoria")
                    ' Filled with every contract template plus a "Nuevo Contrato" entry of value
                    ' 0, so the worker's stored codcontrato can be selected.
                    llenarcbo_id(cbocontrato, creardatatablews("contratos.lstcont" & "&codcont=[]" & "&desccont=[]" & "&codcont2=[]"), "descripcion", "codcontrato", True, 0, "Nuevo Contrato")
                    If tbcont.Rows(0).Item("codcontrato") <> "" Then
                        cbocontrato.SelectedValue = tbcont.Rows(0).Item("codcontrato")
                    End If
                    If tbcont.Rows(0).Item("descripcion") <> "" Then txtdesccontrato.Text = tbcont.Rows(0).Item("descripcion")
                    ' The payroll, pension, health and EPS combos are filled here only when the
                    ' row has a code for them; otherwise the DropDown handlers fill them when
                    ' first opened.
                    If tbcont.Rows(0).Item("codtipplanilla") <> "" Then
                        llenarcbo_id(cbotipplanilla, creardatatablews("tipplanilla.lsttippla"), "descripcion", "codtipplanilla", False, "1", "Seleccione")
                        cbotipplanilla.SelectedValue = Convert.ToInt32(tbcont.Rows(0).Item("codtipplanilla"))
                    End If
                    If tbcont.Rows(0).Item("codregimenpensionario") <> "" Then
                        llenarcbo_id(cboregpens, creardatatablews("regimenpensionario.lstregpen"), "descripcion", "codregimenpensionario", False, "1", "Seleccione")
                        cboregpens.SelectedValue = Convert.ToInt32(tbcont.Rows(0).Item("codregimenpensionario"))
                        ' IIf evaluates both branches; an empty stored contribution is shown as
                        ' "0".
                        txtaporteonp.Text = IIf(tbcont.Rows(0).Item("aporteregpensionario") = "", "0", tbcont.Rows(0).Item("aporteregpensionario"))
                        ' A pension regime value above 1 hides the contribution box and shows the
                        ' commission button, the same layout cboregpens_SelectionChangeCommitted
                        ' sets for any value other than 1.
                        If Not tbcont.Rows(0).Item("codregimenpensionario") = "" AndAlso Convert.ToInt32(tbcont.Rows(0).Item("codregimenpensionario")) > 1 Then
                            txtaporteonp.Visible = False
                            btncomision.Visible = True
                        End If
                    End If
                    If tbcont.Rows(0).Item("codregimensegsalud") <> "" Then
                        llenarcbo_id(cboregsalud, creardatatablews("regimensegsalud.lstregsalud&val1=1"), "descripcion", "codregimensegsalud", False, "1", "Seleccione")
                        cboregsalud.SelectedValue = tbcont.Rows(0).Item("codregimensegsalud")
                        txtaporteessalud.Text = IIf(tbcont.Rows(0).Item("aporteregsalud") = "", "0", tbcont.Rows(0).Item("aporteregsalud").ToString)
                        ' Health regime "1" takes no EPS, so the EPS combo is unbound and its
                        ' contribution shows 0, as cboregsalud_SelectionChangeCommitted does for
                        ' value 1.
                        If tbcont.Rows(0).Item("codregimensegsalud") = "1" Then
                            cboeps.DataSource = Nothing
                            txtaporteeps.Text = "0"
                        Else
                            If tbcont.Rows(0).Item("codeps") <> "" Then
                                llenarcbo_id(cboeps, creardatatablews("eps.lsteps"), "nombre", "codeps", False, "1", "Seleccione")
                                cboeps.SelectedValue = Convert.ToInt32(tbcont.Rows(0).Item("codeps"))
                            End If
                            txtaporteeps.Text = IIf(tbcont.Rows(0).Item("aporteeps") = "", "0", tbcont.Rows(0).Item("aporteeps").ToString)
                        End If
                    End If
                Else
                    Exit Sub
                End If
            Else
                If enrollnumber <> "" Then
                    tbcont = creardatatablews("usuarios.usuxcontra" & "&val1=" & codusuario)
                    txtnombtrabajador.Text = tbcont.Rows(0).Item("nombres")
                    txtdoitrabajador.Text = tbcont.Rows(0).Item("dni")
                End If
            End If
        End If
        loaded = True
    End Sub

    ''' <summary>
    ''' Refills the category list each time it is opened, so the list always reflects the current
    ''' contents of "categorias.lstcat".
    ''' </summary>
    Private Sub cbocategoria_DropDown(sender As Object, e As EventArgs) Handles cbocategoria.DropDown
        llenarcbo_id(cbocategoria, creardatatablews("categorias.lstcat"), "descripcion", "codcategoria", False, "1", "Seleccione")
    End Sub


    Private Sub cbocategoria_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbocategoria.SelectedIndexChanged
        If loaded = False Then Exit Sub
        ' For a saved worker, choosing a category locks the template fields, so they can only
        ' change by picking a contract in cbocontrato.
        If codusuario <> "" Then
            cbotipplanilla.Enabled = False
            cboregsalud.Enabled = False
            cboeps.Enabled = False
            cboregpens.Enabled = False
            txtdesccontrato.ReadOnly = True
        End If
        ' Index 0 is the placeholder row: the contract combo is reduced to a single "Ninguno"
        ' entry of value 0, disabled, and the contract group is hidden; any real category enables
        ' both.
        Select Case cbocategoria.SelectedIndex
            Case 0
                cbocontrato.DataSource = Nothing
                llenarcbo_id(cbocontrato, New DataTable, "descripcion", "codcontrato", True, 0, "Ninguno")
                cbocontrato.SelectedValue = 0
                cbocontrato.Enabled = False
                GroupBox1.Visible = False
            Case Else
                cbocontrato.Enabled = True
                GroupBox1.Visible = True
        End Select
    End Sub

    Private Sub cbocontrato_DropDown(sender As Object, e As EventArgs) Handles cbocontrato.DropDown
        ' Filled only while empty, so a list already loaded by cargardatos keeps its current
        ' selection when reopened.
        If cbocontrato.Items.Count <= 0 Then
            llenarcbo_id(cbocontrato, creardatatablews("contratos.lstcont" & "&codcont=[]" & "&desccont=[]" & "&codcont2=[]"), "descripcion", "codcontrato", True, 0, "Nuevo Contrato")
        End If
    End Sub

    ''' <summary>
    ''' Value 0 ("Nuevo Contrato") unlocks the template fields so a new contract can be described;
    ''' any other value loads that template and locks the fields to its values.
    ''' </summary>
    Private Sub cbocontrato_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles cbocontrato.SelectionChangeCommitted
        Dim buscdatos As DataTable
        If cbocontrato.SelectedValue = 0 Then
            cbotipplanilla.Enabled = True
            cboregsalud.Enabled = True
            cboeps.Enabled = True
            cboregpens.Enabled = True
            txtdesccontrato.ReadOnly = False
            txtaporteeps.Enabled = False
        Else
            ' Filters the contract list by the selected code; the payroll, health, EPS and pension
            ' combos are refilled before their values are set so the template's codes can be
            ' matched.
            buscdatos = creardatatablews("contratos.lstcont" & "&codcont=[codcont." & cbocontrato.SelectedValue & "&desccont=[]" & "&codcont2=[]")
            If buscdatos.Rows.Count > 0 Then
                llenarcbo_id(cbotipplanilla, creardatatablews("tipplanilla.lsttippla"), "descripcion", "codtipplanilla", True, "1", "Seleccione")
                llenarcbo_id(cboregsalud, creardatatablews("regimensegsalud.lstregsalud&val1=1"), "descripcion", "codregimensegsalud", True, "1", "Seleccione")
                llenarcbo_id(cboeps, creardatatablews("eps.lsteps"), "nombre", "codeps", True, "1", "Seleccione")
                llenarcbo_id(cboregpens, creardatatablews("regimenpensionario.lstregpen"), "descripcion", "codregimenpensionario", True, "1", "Seleccione")
                cbotipplanilla.SelectedValue = buscdatos.Rows(0).Item("codtipplanilla")
                cboregsalud.SelectedValue = buscdatos.Rows(0).Item("codregimensegsalud")
                cboeps.SelectedValue = buscdatos.Rows(0).Item("codeps")
                cboregpens.SelectedValue = buscdatos.Rows(0).Item("codregimenpensionario")
                ' Called directly so the pension-contribution box and commission button match the
                ' template's regime; it also writes txtaporteonp, which is why the template's
                ' value is assigned after it.
                cboregpens_SelectionChangeCommitted(sender, e)
                txtaporteonp.Text = buscdatos.Rows(0).Item("aporteregpensionario")
                txtdesccontrato.Text = buscdatos.Rows(0).Item("descripcion")
                txtaporteessalud.Text = buscdatos.Rows(0).Item("aporteregsalud")
                txtaporteeps.Text = buscdatos.Rows(0).Item("aporteeps")

                cbotipplanilla.Enabled = False
                cboregsalud.Enabled = False
                cboeps.Enabled = False
                cboregpens.Enabled = False
                txtdesccontrato.ReadOnly = True
                txtaporteeps.Enabled = True
            End If
        End If
    End Sub

    Private Sub cbotipplanilla_DropDown(sender As Object, e As EventArgs) Handles cbotipplanilla.DropDown
        If cbotipplanilla.Items.Count <= 0 Then
            llenarcbo_id(cbotipplanilla, creardatatablews("tipplanilla.lsttippla"), "descripcion", "codtipplanilla", False, "1", "Seleccione")
        End If
    End Sub

    Private Sub cboregsalud_DropDown(sender As Object, e As EventArgs) Handles cboregsalud.DropDown
        If cboregsalud.Items.Count <= 0 Then
            llenarcbo_id(cboregsalud, creardatatablews("regimensegsalud.lstregsalud&val1=1"), "descripcion", "codregimensegsalud", False, "1", "Seleccione")
        End If
    End Sub

    ''' <summary>
    ''' Health regime 1 drops the EPS and loads the percentage of one fixed labor concept into
    ''' txtaporteessalud; any other regime enables the EPS and loads a different concept's
    ''' percentage. When no row comes back, the box is left empty.
    ''' </summary>
    Private Sub cboregsalud_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles cboregsalud.SelectionChangeCommitted
        Dim porcsal, porcessalud As String
        If cboregsalud.SelectedValue = 1 Then
            cboeps.DataSource = Nothing
            cboeps.Enabled = False
            txtaporteeps.Enabled = False
            Dim dtpor As DataTable = creardatatablews("conceptoslab.conlabporcent&codconlab=[codconlab.0804")
            porcessalud = If(dtpor.Rows.Count > 0, dtpor.Rows(0)("porcentaje").ToString, "")
            txtaporteessalud.Text = porcessalud
            txtaporteeps.Text = "0"
        Else
            cboeps.Enabled = True
            txtaporteeps.Enabled = True

            Dim dtpor As DataTable = creardatatablews("conceptoslab.conlabporcent&codconlab=[codconlab.00001")
            porcsal = If(dtpor.Rows.Count > 0, dtpor.Rows(0)("porcentaje").ToString, "")
            txtaporteessalud.Text = porcsal
        End If
    End Sub

    ''' <summary>
    ''' Refilled on every opening, unlike the combos that are filled only while empty.
    ''' </summary>
    Private Sub cboeps_DropDown(sender As Object, e As EventArgs) Handles cboeps.DropDown
        llenarcbo_id(cboeps, creardatatablews("eps.lsteps"), "nombre", "codeps", False, "1", "Seleccione")
    End Sub

    ''' <summary>
    ''' The same labor concept's percentage is loaded whichever EPS is picked, giving an empty box
    ''' when the concept is not found.
    ''' </summary>
    Private Sub cboeps_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles cboeps.SelectionChangeCommitted
        Dim datconlb As DataTable
        Dim porceps As String : porceps = ""
        datconlb = creardatatablews("conceptoslab.conlabporcent&codconlab=[codconlab.0810")
        If datconlb.Rows.Count > 0 Then
            porceps = datconlb.Rows(0).Item("porcentaje").ToString
        End If
        txtaporteeps.Text = porceps
    End Sub

    Private Sub cboregpens_DropDown(sender As Object, e As EventArgs) Handles cboregpens.DropDown
        llenarcbo_id(cboregpens, creardatatablews("regimenpensionario.lstregpen"), "descripcion", "codregimenpensionario", False, "1", "Seleccione")
    End Sub

    ''' <summary>
    ''' Regime 1 shows the contribution box with the percentage of a fixed labor concept and hides
    ''' the commission button; any other value hides the box, stores "10" in it, and shows the
    ''' commission button, which opens frmcomisionafp.
    ''' </summary>
    Private Sub cboregpens_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles cboregpens.SelectionChangeCommitted
        Dim datconlb As DataTable
        Dim porceps As String
        If cboregpens.SelectedValue = 1 Then
            datconlb = creardatatablews("conceptoslab.conlabporcent&codconlab=[codconlab.0607")
            porceps = "" : lblaporteonp.Visible = True : txtaporteonp.Visible = True : btncomision.Visible = False
            If datconlb.Rows.Count > 0 Then
                porceps = datconlb.Rows(0).Item("porcentaje").ToString
            End If
            txtaporteonp.Text = porceps
        Else
            lblaporteonp.Visible = False
            txtaporteonp.Visible = False
            txtaporteonp.Text = "10"
            btncomision.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Checks permission, category, date range and overlap with other contracts in that order,
    ''' creates a contract template when category 2 asks for a new one, then builds campos and hands
    ''' it back through RTEvents or the form's fields. Every failed check shows a message and
    ''' returns without saving.
    ''' </summary>
    Private Sub btnaceptar_Click(sender As Object, e As EventArgs) Handles btnaceptar.Click
        Dim codcontr, horno As String, txtcontrolvalid As String

        ' Only nivel "1" or "2" may save.
        If Not (nivel = "1" Or nivel = "2") Then
            MsgBox("No tiene privilegios para modificar", vbExclamation, Title)
            Exit Sub
        Else
            ' An empty category list or category value 0 lets the user either close without saving
            ' labor data or return to the combo.
            If cbocategoria.Items.Count <= 0 Then
                If MsgBox("No ha seleccionado la categoria ¿Desea continuar sin guardar datos laborales", vbYesNo) = MsgBoxResult.Yes Then
                    Close()
                    Exit Sub
                Else
                    cbocategoria.Focus()
                    Exit Sub
                End If
            Else
                If cbocategoria.SelectedValue = 0 Then
                    If MsgBox("No ha seleccionado la categoria ¿Desea continuar sin guardar datos laborales", vbYesNo) = MsgBoxResult.Yes Then
                        Close()
                        Exit Sub
                    Else
                        cbocategoria.Focus()
                        Exit Sub
                    End If
                End If
            End If
            ' Equal dates and a cese date before the ingreso date are rejected separately, so each
            ' case gets its own message.
            If dtpfingreso.Value = dtpfcese.Value Then
                MsgBox("La fecha de ingreos no puede ser igual a la fecha de cese", vbExclamation, Title)
                dtpfcese.Focus()
                Exit Sub
            End If
            If dtpfingreso.Value > dtpfcese.Value Then
                MsgBox("La fecha de ingreso es mayor a la fecha de cese", vbExclamation, Title)
                dtpfcese.Focus()
                Exit Sub
            End If
            ' Editing sends the current codtrabajadorxcontrato with the dates and a new contract
            ' sends the "[]" marker; any row returned means another contract overlaps, and campos
            ' is cleared so a stale command is not picked up.
            If rdbcontedit.Checked = True Then
                txtcontrolvalid = "trabajadorxcontrato.valfecha&val1=" & codusuario & "&codtxc=[codtxc." & codtrabajadorxcontrato & "&val3=" & dtpfingreso.Value.ToString("dd/MM/yyyy") & "&val4=" & dtpfcese.Value.ToString("dd/MM/yyyy")

                If creardatatablews(txtcontrolvalid).Rows.Count > 0 Then
                    MsgBox("Ya existe un contrato dentro del rango de fecha ", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, Title)
                    campos = ""
                    Exit Sub
                End If
            Else
                If rdbcontnuevo.Checked = True Then
                    txtcontrolvalid = "trabajadorxcontrato.valfecha&val1=" & codusuario & "&codtxc=[]" & "&val3=" & dtpfingreso.Value.ToString("dd/MM/yyyy") & "&val4=" & dtpfcese.Value.ToString("dd/MM/yyyy")
                    If creardatatablews(txtcontrolvalid).Rows.Count > 0 Then
                        MsgBox("Ya existe un contrato dentro del rango de fecha ", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, Title)
                        campos = ""
                        Exit Sub
                    End If
                End If
            End If

            'valida un minimo de 1 mes para ingreso de contrato
            If dtpfcese.Value.Date.AddDays(1) < dtpfingreso.Value.Date.AddMonths(1) Then
                ' The end day counts as worked: 01/03→31/03 is a month and passes, while
                ' 31/01→01/02 is rejected.
                MsgBox("El rango de ingreso y cese es muy corto", vbExclamation, Title)
                dtpfcese.Focus()
                Exit Sub
            End If
            'fin validacion
            codcontr = "0"
            ' codcontr stays "0" unless category value 2 picks or creates a template; horno is "1"
            ' only when the night-hours box is checked.
            horno = "0"
            If chkhornoct.Checked = True Then horno = "1"
            If cbocategoria.SelectedValue = 2 Then
                ' Contract value 0 means a new template: it needs a description that no existing
                ' template uses, plus payroll type, pension regime, health regime, and an EPS
                ' unless the health regime is 1.
                If cbocontrato.SelectedValue = 0 Then
                    If txtdesccontrato.Text = "" Then
                        MsgBox("No ha ingresado una descripcion para definir al contrato", MsgBoxStyle.Exclamation, "Agregando Contrato")
                        Exit Sub
                    End If
                    ' Uri.EscapeDataString keeps spaces, "&" and "=" in the description from
                    ' breaking the query string.
                    If creardatatablews("contratos.lstcont" & "&codcont=[]" & "&desccont=[desccont." & Uri.EscapeDataString(txtdesccontrato.Text) & "&codcont2=[]").Rows.Count > 0 Then
                        MsgBox("Descripcion de contrato repetida", MsgBoxStyle.Exclamation, "Agregando Contrato")
                        Exit Sub
                    End If
                    If cbotipplanilla.Text = "" Then
                        MsgBox("No ha ingresado el tipo de planilla", MsgBoxStyle.Exclamation, "Agregando Contrato")
                        Exit Sub
                    End If
                    If cboregpens.Text = "" Then
                        MsgBox("No ha ingresado el regimen pensionario", MsgBoxStyle.Exclamation, "Agregando Contrato")
                        Exit Sub
                    End If
                    If cboregsalud.Text = "" Then
                        MsgBox("No ha ingresado el regimen de salud", MsgBoxStyle.Exclamation, "Agregando Contrato")
                        Exit Sub
                    End If
                    If Not cboregsalud.SelectedValue = 1 And cboeps.Text = "" Then
                        MsgBox("No ha seleccionado una EPS", MsgBoxStyle.Exclamation, "Agregando Contrato")
                        Exit Sub
                    End If
                    ' The template arguments are val1 to val8 in order: description, payroll type,
                    ' pension regime, health regime, EPS, then the three contribution percentages.
                    valores = "&val1=" & Uri.EscapeDataString(txtdesccontrato.Text) & "&val2=" & cbotipplanilla.SelectedValue.ToString & "&val3=" & cboregpens.SelectedValue.ToString & "&val4=" & cboregsalud.SelectedValue.ToString
                    If cboregsalud.SelectedValue = 1 Then
                        ' Health regime 1 has no EPS, so the null marker is sent instead of a
                        ' code.
                        valores = valores & "&val5=[nullarg."
                    Else
                        valores = valores & "&val5=" & cboeps.SelectedValue.ToString
                    End If

                    ' An empty contribution box also sends the null marker, for example a hidden
                    ' pension box whose text was cleared.
                    valores = valores & "&val6=" & IIf(txtaporteonp.Text = "", "[nullarg.", txtaporteonp.Text)

                    valores = valores & "&val7=" & IIf(txtaporteessalud.Text = "", "[nullarg.", txtaporteessalud.Text)
                    valores = valores & "&val8=" & IIf(txtaporteeps.Text = "", "[nullarg.", txtaporteeps.Text)

                    ' For a worker not yet saved (no codusuario), the worker's own save inserts
                    ' the template (RTEvents.AgregarTrabajador), so it is inserted here only for a saved worker.
                    If codusuario <> "" Then
                        ejecutarcomandows("contratos.insetcontr" & valores, "Contrato agregado")
                        ' The code of the template just inserted is read back as the newest
                        ' contract code and becomes val1 of the worker's contract command.
                        codcontr = creardatatablews("contratos.ultcodcont").Rows(0)("codcontrato").ToString
                    End If
                Else
                    ' An existing template is used as chosen, with no insert.
                    codcontr = cbocontrato.SelectedValue.ToString
                End If
            End If
            ' Edit builds an update keyed by codtrabajadorxcontrato that carries idlogin; new
            ' builds an insert carrying codusuario and cusu. An empty movilidad is sent as 0.
            If rdbcontedit.Checked = True Then
                valores = ""
                campos = "trabajadorxcontrato.updtxc&val1=" & codcontr & "&val2=" & dtpfingreso.Value.ToString("dd/MM/yyyy")
                campos = campos & "&val3=" & dtpfcese.Value.ToString("dd/MM/yyyy") & "&val4=" & txtcuspp.Text
                campos = campos & "&val5=" & txtncuenta.Text & "&val6=" & txtsueldo.Text & "&val7="
                campos = campos & IIf(txtmovilidad.Text = "", 0, txtmovilidad.Text)
                ' An empty category text sends "0" when editing, while the new-contract command
                ' below sends an empty value.
                campos = campos & "&val8=" & IIf(cbocategoria.Text = "", "0", cbocategoria.SelectedValue.ToString) & "&val9=" & horno
                campos = campos & "&val10=" & idlogin
                campos = campos & "&val11=" & codtrabajadorxcontrato
            Else
                If rdbcontnuevo.Checked = True Then
                    valores = ""
                    campos = "trabajadorxcontrato.addtxc&val1=" & codcontr & "&val2=" & codusuario & "&val3=" & dtpfingreso.Value.ToString("dd/MM/yyyy")
                    campos = campos & "&val4=" & dtpfcese.Value.ToString("dd/MM/yyyy") & "&val5=" & txtcuspp.Text
                    campos = campos & "&val6=" & txtncuenta.Text & "&val7=" & txtsueldo.Text & "&val8="
                    campos = campos & IIf(txtmovilidad.Text = "", 0, txtmovilidad.Text)
                    campos = campos & "&val9=" & IIf(cbocategoria.Text = "", "", cbocategoria.SelectedValue.ToString) & "&val10=" & cusu
                    campos = campos & "&val11=" & horno
                End If
            End If
            ' With the global option checked, the afpdetalle rows of this worker in the chosen
            ' date range are deleted.
            If rdbafpglobal.Checked = True Then
                ejecutarcomandows("afpdetalle.delafpdet" & "&f1=" & dtpfingreso.Value.ToString("dd/MM/yyyy") & "&f2=" & dtpfcese.Value.ToString("dd/MM/yyyy") & "&codusu=" & codusuario, "view")
            End If

            ' The command is not executed here: an unsaved worker only gets its RTEvents button
            ' marked green, while a saved worker's pending command is stored in the current grid
            ' row's upd_contr cell along with the contract label.
            If codusuario = "" Then
                RTEvents.btnasignarcontrato.BackColor = Color.Green
            Else
                RTEvents.DataGridView1.CurrentRow.Cells("upd_contr").Value = campos
                If cbocategoria.SelectedValue = 2 Then
                    RTEvents.DataGridView1.CurrentRow.Cells("Contrato").Value = txtdesccontrato.Text
                Else
                    RTEvents.DataGridView1.CurrentRow.Cells("Contrato").Value = "Sin Contrato"
                End If


            End If

            ' Hide keeps the instance alive, so campos and the other fields can still be read
            ' after the form is gone; opened modally (the worker grid) it is closed, which ends
            ' ShowDialog under Mono too.
            If Modal Then Close() Else Hide()
        End If

    End Sub

    ''' <summary>
    ''' Tan returns the RTEvents button to its unassigned colour, undoing the green set by a save.
    ''' </summary>
    Private Sub btncancelar_Click_1(sender As Object, e As EventArgs) Handles btncancelar.Click
        RTEvents.btnasignarcontrato.BackColor = Color.Tan
        Close()
    End Sub

    ''' <summary>
    ''' An unsaved worker is identified by the temporary code in lblcodusutemp, so commissions
    ''' entered before the worker exists can be linked to it.
    ''' </summary>
    Private Sub btncomision_Click(sender As Object, e As EventArgs) Handles btncomision.Click

        Dim frmcomafp As New frmcomisionafp
        If codusuario = "" Then
            frmcomafp.codusuario = lblcodusutemp.Text
        Else
            frmcomafp.codusuario = codusuario
        End If
        frmcomafp.codregimenpensionario = cboregpens.SelectedValue
        frmcomafp.ShowDialog()
    End Sub

    ''' <summary>
    ''' Runs when the form is shown; it chooses between editing the latest contract and adding a new
    ''' one, and decides which AFP option is checked.
    ''' </summary>
    Private Sub asignarcontrato_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim cadusu As String
        Dim tbctrtxc, tbafpdet As DataTable

        ' The temporary code comes from the "second.ofday" query and is fetched only while the
        ' label is empty, so a reopened form keeps the same code.
        If lblcodusutemp.Text = "" Then lblcodusutemp.Text = creardatatablews("second.ofday").Rows(0)("num").ToString
        If codusuario = "" Then
            cadusu = lblcodusutemp.Text
        Else
            cadusu = codusuario
        End If
        ' Column "c" holds the latest trabajadorxcontrato code; when it is empty there is nothing
        ' to edit, so new-contract mode is forced and both radio buttons are hidden.
        tbctrtxc = creardatatablews("trabajadorxcontrato.ultcodtxc" & "&val1=" & cadusu)
        If tbctrtxc.Rows(0).Item("c") <> "" Then
            codtrabajadorxcontrato = tbctrtxc.Rows(0).Item("c").ToString
        Else
            rdbcontnuevo.Checked = True
            rdbcontedit.Enabled = False
            rdbcontnuevo.BackColor = Color.Wheat
            rdbcontnuevo.Font = New Font(rdbcontnuevo.Font.Name, rdbcontnuevo.Font.Size, FontStyle.Bold)
            rdbcontnuevo.Visible = False
            rdbcontedit.Visible = False
        End If
        ' An afpdetalle row for the dates currently in the pickers and this user selects the
        ' personal option; no row selects the global one.
        tbafpdet = creardatatablews("afpdetalle.codafpdet" & "&f1=" & dtpfingreso.Value.ToString("dd/MM/yyyy") & "&f2=" & dtpfcese.Value.ToString("dd/MM/yyyy") & "&val2=" & cadusu)
        If tbafpdet.Rows.Count > 0 Then
            rdbafpglobal.Checked = False
            rdbafppersonal.Checked = True
        Else
            rdbafpglobal.Checked = True
            rdbafppersonal.Checked = False
        End If
        ' With no category selected, the contract combo is reduced to "Ninguno" and disabled, the
        ' same state as choosing category index 0.
        If cbocategoria.SelectedValue = Nothing Then

            cbocontrato.DataSource = Nothing
            llenarcbo_id(cbocontrato, New DataTable, "descripcion", "codcontrato", True, 0, "Ninguno")
            cbocontrato.SelectedValue = 0
            cbocontrato.Enabled = False
            GroupBox1.Visible = False

        End If
        loaded = True
    End Sub
    ''' <summary>
    ''' Handles both radio buttons. It enables the contract fields, applies the category-dependent
    ''' contract state, then enables the payroll, pension and health combos and the description box
    ''' again. The EPS combo is enabled only when the health regime is not "1".
    ''' </summary>
    Private Sub rdbcontedit_CheckedChanged(sender As Object, e As EventArgs) Handles rdbcontnuevo.CheckedChanged, rdbcontedit.CheckedChanged
        dtpfingreso.Enabled = True
        dtpfcese.Enabled = True
        txtcuspp.Enabled = True
        txtncuenta.Enabled = True
        txtsueldo.Enabled = True
        txtmovilidad.Enabled = True
        cbocategoria.Enabled = True
        chkhornoct.Enabled = True
        Select Case cbocategoria.SelectedIndex
            Case 0
                cbocontrato.DataSource = Nothing
                llenarcbo_id(cbocontrato, New DataTable, "descripcion", "codcontrato", True, 0, "Ninguno")
                cbocontrato.SelectedValue = 0
                cbocontrato.Enabled = False
                GroupBox1.Visible = False
            Case Else
                cbocontrato.Enabled = True
                GroupBox1.Visible = True
                cbotipplanilla.Enabled = False
                cboregsalud.Enabled = False
                cboeps.Enabled = False
                cboregpens.Enabled = False
                txtdesccontrato.ReadOnly = True
                txtaporteeps.Enabled = True
        End Select
        txtdesccontrato.Enabled = True
        cbotipplanilla.Enabled = True
        cboregpens.Enabled = True
        cboregsalud.Enabled = True
        If cboregsalud.SelectedValue IsNot Nothing Then
            If cboregsalud.SelectedValue <> "1" Then
                cboeps.Enabled = True
                txtaporteeps.Enabled = True
            End If
        End If
        txtaporteessalud.Enabled = True
        btncomision.Enabled = True
        ' The chosen mode is shown in Wheat and bold and the other in Tan and regular. Switching
        ' to new clears the personal and contribution fields and selects category value 1.
        If rdbcontedit.Checked = True Then
            rdbcontedit.BackColor = Color.Wheat
            rdbcontedit.Font = New Font(rdbcontedit.Font.Name, rdbcontedit.Font.Size, FontStyle.Bold)
            rdbcontnuevo.BackColor = Color.Tan
            rdbcontnuevo.Font = New Font(rdbcontnuevo.Font.Name, rdbcontnuevo.Font.Size, FontStyle.Regular)
        Else
            If rdbcontnuevo.Checked = True Then
                rdbcontedit.BackColor = Color.Tan
                rdbcontedit.Font = New Font(rdbcontedit.Font.Name, rdbcontedit.Font.Size, FontStyle.Regular)
                rdbcontnuevo.BackColor = Color.Wheat
                rdbcontnuevo.Font = New Font(rdbcontnuevo.Font.Name, rdbcontnuevo.Font.Size, FontStyle.Bold)
                txtcuspp.Text = ""
                txtncuenta.Text = ""
                txtsueldo.Text = ""
                txtmovilidad.Text = ""
                cbocategoria.SelectedValue = 1
                txtdesccontrato.Text = ""
                txtaporteessalud.Text = ""
                txtaporteeps.Text = ""
            End If
        End If
        btnaceptar.Enabled = True
    End Sub

    ''' <summary>
    ''' Only digits, one "." and backspace are accepted, and an empty box cannot start with "." or
    ''' "0". For example, with "12" typed, "." gives "12." and a second "." is refused; with "1"
    ''' typed, "0" is accepted and gives "10".
    ''' </summary>
    Private Sub txtsueldo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtsueldo.KeyPress
        Dim c As Char = e.KeyChar

        If Not Char.IsDigit(c) AndAlso c <> "."c AndAlso c <> ControlChars.Back Then
            e.Handled = True
        End If

        ' separada por punto 
        If c = "."c AndAlso txtsueldo.Text.Contains(".") Then
            e.Handled = True
        End If
        If txtsueldo.Text = "" Then
            If c = "."c OrElse c = "0"c Then e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Uses the same input rules as txtsueldo_KeyPress, so movilidad has the same number format.
    ''' </summary>
    Private Sub txtmovilidad_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtmovilidad.KeyPress
        Dim c As Char = e.KeyChar

        If Not Char.IsDigit(c) AndAlso c <> "."c AndAlso c <> ControlChars.Back Then
            e.Handled = True
        End If

        ' separada por punto 
        If c = "."c AndAlso txtmovilidad.Text.Contains(".") Then
            e.Handled = True
        End If
        If txtmovilidad.Text = "" Then
            If c = "."c OrElse c = "0"c Then e.Handled = True
        End If
    End Sub

    Private Sub cbocontrato_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbocontrato.SelectedIndexChanged

    End Sub
End Class
