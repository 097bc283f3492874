''' <summary>
''' Edits an existing labor contract. The caller fills the public fields first, and Load binds the
''' combo boxes to web-service lists and selects those stored values. When the user picks a regime,
''' the form fetches default contribution percentages from the service. Load sets SelectedValue in
''' code, which does not raise SelectionChangeCommitted, so the stored percentages survive opening
''' the form. Accepting validates the input, sends one update command through ejecutarcomandows,
''' copies the values into the current row of the RTEvents grid and closes the form.
''' </summary>
Public Class frmeditcontrato
    ''' <summary>
    ''' These are set by the opener before the form is shown. codcontrato identifies the contract in
    ''' both the duplicate check and the update command.
    ''' </summary>
    Public codcontrato, descripcion As String
    Public codtipplanilla, codregimenpensionario, codeps, codregimensegsalud As Integer
    Public aporteregpensionario, aporteregsalud, aporteeps As String
    Private Sub frmeditcontrato_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        txtdescripcontrato.Text = descripcion

        llenarcbo_id(cbotipplanilla, creardatatablews("tipplanilla.lsttippla"), "descripcion", "codtipplanilla", True, "1", "Seleccione")
        llenarcbo_id(cboregsalud, creardatatablews("regimensegsalud.lstregsalud&val1=1"), "descripcion", "codregimensegsalud", False, "1", "Seleccione")
        llenarcbo_id(cboregpens, creardatatablews("regimenpensionario.lstregpen"), "descripcion", "codregimenpensionario", False, "1", "Seleccione")


        cbotipplanilla.SelectedValue = CStr(codtipplanilla)

        cboregpens.SelectedValue = CStr(codregimenpensionario)

        ' A pension code above 1 hides the ONP contribution box and shows the commission button;
        ' code 1 or lower does the reverse. The text is loaded in both cases, so the value is kept
        ' while hidden.
        If codregimenpensionario > 1 Then

            lblaporteonp.Visible = False
            txtaporteonp.Visible = False
            btncomision.Visible = True
            txtaporteonp.Text = aporteregpensionario

        Else
            lblaporteonp.Visible = True
            txtaporteonp.Visible = True
            btncomision.Visible = False
            txtaporteonp.Text = aporteregpensionario
        End If

        cboregsalud.SelectedValue = CStr(codregimensegsalud)
        ' The EPS list is loaded only when the health regime code is above 1. Otherwise the EPS
        ' combo stays empty and disabled and its contribution is "0", which matches what the save
        ' writes for a disabled EPS.
        If codregimensegsalud > 1 Then

            llenarcbo_id(cboeps, creardatatablews("eps.lsteps"), "nombre", "codeps", True, "1", "Seleccione")

            cboeps.SelectedValue = CStr(codeps)

            txtaporteeps.Text = aporteeps

        Else
            txtaporteeps.Text = "0"
            cboeps.Enabled = False
        End If

        txtaporteonp.Text = aporteregpensionario
        txtaporteessalud.Text = aporteregsalud

    End Sub
    ''' <summary>
    ''' Each DropDown handler reloads its list from the web service every time the list opens, using
    ''' the same arguments as Load.
    ''' </summary>
    Private Sub cbotipplanilla_DropDown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbotipplanilla.DropDown
        llenarcbo_id(cbotipplanilla, creardatatablews("tipplanilla.lsttippla"), "descripcion", "codtipplanilla", True, "1", "Seleccione")
    End Sub

    Private Sub cboregsalud_DropDown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboregsalud.DropDown

        llenarcbo_id(cboregsalud, creardatatablews("regimensegsalud.lstregsalud&val1=1"), "descripcion", "codregimensegsalud", False, "1", "Seleccione")

    End Sub

    Private Sub cboregsalud_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboregsalud.SelectionChangeCommitted

        ' Value 1 clears and disables EPS and resets the EPS contribution to "0". The health
        ' contribution becomes the first row's percentage for one fixed concept code, or empty
        ' text if no rows come back.
        If cboregsalud.SelectedValue = 1 Then

            cboeps.DataSource = Nothing
            cboeps.Enabled = False
            txtaporteeps.Enabled = False
            Dim dtpor As DataTable = creardatatablews("conceptoslab.conlabporcent&codconlab=[codconlab.0804")
            Dim porcentaje As String = If(dtpor.Rows.Count > 0, dtpor.Rows(0)("porcentaje").ToString, "")

            txtaporteessalud.Text = porcentaje
            txtaporteeps.Text = "0"
        Else

            ' EPS is re-enabled but not filled; its items arrive through cboeps_DropDown when the
            ' list is opened.
            cboeps.Enabled = True
            txtaporteeps.Enabled = True
            Dim dtpor As DataTable = creardatatablews("conceptoslab.conlabporcent&codconlab=[codconlab.00001")
            Dim porcentaje As String = If(dtpor.Rows.Count > 0, dtpor.Rows(0)("porcentaje").ToString, "")

            txtaporteessalud.Text = porcentaje


        End If

    End Sub


    Private Sub cboeps_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboeps.SelectionChangeCommitted

        Dim dt As DataTable
        Dim porcentaje As String
        porcentaje = ""
        ' The same concept code is queried whichever EPS is chosen, so the selection only triggers
        ' the lookup.
        dt = creardatatablews("conceptoslab.conlabporcent&codconlab=[codconlab.0810")

        If dt.Rows.Count > 0 Then

            porcentaje = dt.Rows(0).Item("porcentaje").ToString

        End If

        txtaporteeps.Text = porcentaje

    End Sub

    Private Sub cboeps_DropDown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboeps.DropDown

        llenarcbo_id(cboeps, creardatatablews("eps.lsteps"), "nombre", "codeps", True, "1", "Seleccione")

    End Sub
    Private Sub cboregpens_DropDown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboregpens.DropDown

        llenarcbo_id(cboregpens, creardatatablews("regimenpensionario.lstregpen"), "descripcion", "codregimenpensionario", False, "1", "Seleccione")

    End Sub

    Private Sub cboregpens_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboregpens.SelectionChangeCommitted

        Dim dt As DataTable
        ' Both branches write into txtaporteonp even when it is hidden, and that hidden value is
        ' still sent as val6 on save.
        If cboregpens.SelectedValue = 1 Then

            dt = creardatatablews("conceptoslab.conlabporcent&codconlab=[codconlab.0607")

            lblaporteonp.Visible = True
            txtaporteonp.Visible = True
            btncomision.Visible = False

            If dt.Rows.Count > 0 Then

                txtaporteonp.Text = dt.Rows(0).Item("porcentaje").ToString
            End If
        Else
            dt = creardatatablews("conceptoslab.conlabporcent&codconlab=[codconlab.0608")
            lblaporteonp.Visible = False
            txtaporteonp.Visible = False
            btncomision.Visible = True

            If dt.Rows.Count > 0 Then

                txtaporteonp.Text = dt.Rows(0).Item("porcentaje").ToString
            End If

        End If


    End Sub

    Private Sub btncomision_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncomision.Click
        ' The pension code is passed as text, and the modal dialog blocks this form until it
        ' closes.
        Dim Panel As New frmcomisionafp

        Panel.codregimenpensionario = CStr(cboregpens.SelectedValue)

        Panel.ShowDialog()
    End Sub

    Private Sub btncancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncancelar.Click

        Me.Close()

    End Sub

    Private Sub btnaceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnaceptar.Click

        ' A privilege level other than "1" or "2" stops the save before any validation or service
        ' call.
        If nivel <> "1" And nivel <> "2" Then
            MsgBox("No tiene privilegios para modificar", MsgBoxStyle.Exclamation, Title)
            Exit Sub
        End If

        If txtdescripcontrato.Text = "" Then

            MsgBox("No ha ingresado una descripcion para definir al contrato", MsgBoxStyle.Exclamation, "Agregando Contrato")
            Exit Sub

        End If

        ' Any row returned for this contract code and description counts as a repeat.
        ' Uri.EscapeDataString keeps spaces and ampersands from breaking the query; for example,
        ' "Plan A&B" is sent as "Plan%20A%26B".
        If creardatatablews("contratos.lstcont&codcont2=[codcont2." & codcontrato & "&codcont=[]&desccont=[desccont." & Uri.EscapeDataString(txtdescripcontrato.Text)).Rows.Count.ToString > 0 Then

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

        Dim bandera As Boolean = False
        Dim sql As String
        ' The parameters are positional, and val9 carries the contract code to update. Only the
        ' description is escaped.
        sql = "contratos.updcont&val1=" & Uri.EscapeDataString(txtdescripcontrato.Text)
        sql = sql & "&val2=" & cbotipplanilla.SelectedValue.ToString
        sql = sql & "&val3=" & cboregpens.SelectedValue.ToString
        sql = sql & "&val4=" & cboregsalud.SelectedValue.ToString

        ' SelectedValue is Nothing if the EPS combo was never loaded or was cleared. That case and
        ' an empty value both send the "[nullarg." marker, as do empty contribution boxes below.
        If Not cboeps.SelectedValue Is Nothing Then
            sql = sql & "&val5=" & IIf(cboeps.SelectedValue.ToString = "", "[nullarg.", cboeps.SelectedValue.ToString)
        Else
            sql = sql & "&val5=[nullarg."
        End If

        sql = sql & "&val6=" & IIf(txtaporteonp.Text = "", "[nullarg.", txtaporteonp.Text)
        sql = sql & "&val7=" & IIf(txtaporteessalud.Text = "", "[nullarg.", txtaporteessalud.Text)
        sql = sql & "&val8=" & IIf(txtaporteeps.Text = "", "[nullarg.", txtaporteeps.Text)
        sql = sql & "&val9=" & codcontrato
        bandera = ejecutarcomandows(sql, "Contrato modificado")
        ' msg is shown whether the command succeeded or not; only the grid update depends on
        ' bandera.
        MsgBox(msg, MsgBoxStyle.Information, "Guardando Datos")
        If bandera = True Then
            ' Cells are written by fixed index, so the grid's column order must match: 1
            ' description, 2 pension, 3 payroll type, 4 health regime, 5 EPS, 6 ONP, 7 health
            ' contribution, 8 EPS contribution.
            My.Forms.RTEvents.DataGridView1.CurrentRow.Cells(1).Value = Me.txtdescripcontrato.Text
            My.Forms.RTEvents.DataGridView1.CurrentRow.Cells(2).Value = Me.cboregpens.Text
            My.Forms.RTEvents.DataGridView1.CurrentRow.Cells(3).Value = Me.cbotipplanilla.Text
            My.Forms.RTEvents.DataGridView1.CurrentRow.Cells(4).Value = Me.cboregsalud.Text
            If cboeps.Enabled Then
                My.Forms.RTEvents.DataGridView1.CurrentRow.Cells(5).Value = Me.cboeps.Text
                My.Forms.RTEvents.DataGridView1.CurrentRow.Cells(8).Value = Me.txtaporteeps.Text
            Else
                My.Forms.RTEvents.DataGridView1.CurrentRow.Cells(8).Value = "0"
            End If


            ' Cell 6 is refreshed only for pension value "1"; for other regimes the grid keeps its
            ' old value.
            If cboregpens.SelectedValue = "1" Then

                My.Forms.RTEvents.DataGridView1.CurrentRow.Cells(6).Value = Me.txtaporteonp.Text

            End If

            My.Forms.RTEvents.DataGridView1.CurrentRow.Cells(7).Value = Me.txtaporteessalud.Text

        End If

        ' The form is cleared on both success and failure before it closes.
        txtdescripcontrato.Text = ""
        cbotipplanilla.DataSource = Nothing
        cboregpens.DataSource = Nothing
        cboregsalud.DataSource = Nothing
        cboeps.DataSource = Nothing
        txtaporteonp.Text = ""
        txtaporteessalud.Text = ""
        txtaporteeps.Text = ""


        Me.Close()

    End Sub

    ''' <summary>
    ''' This handler has no body. The regime logic runs in SelectionChangeCommitted, which WinForms
    ''' raises only for user changes.
    ''' </summary>
    Private Sub cboregpens_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboregpens.SelectedIndexChanged

    End Sub

    Private Sub cbotipplanilla_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbotipplanilla.SelectedIndexChanged

    End Sub
End Class
