Imports System.IO

Imports System.IO.Ports

Imports System.Drawing.Color

Imports System.Data.OleDb

Imports Microsoft.Office.Interop

Partial Public Class RTEvents
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every check runs before the worker is added through ejecutarcomandows. After the add,
    ''' dtusugral is reloaded to read back the new codusuario, which is then linked to sede, empresa
    ''' and area. Contract steps run only while the asignarcontrato form is open. Both the full path
    ''' and the jump at 587 end at fin, which shows msg, clears the form and relists the workers.
    ''' </summary>
    Private Sub btnagusu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnagusu.Click
        Dim codarea, codusu, codempresa, codsede As String
        Dim firma As Boolean
        ' Only nivel "1" or "2" reaches the checks at inicio; any other value, including an empty
        ' one, shows the message and leaves.
        If nivel = "1" Then
            GoTo inicio
        ElseIf nivel = "2" Then
            GoTo inicio
        Else
            MsgBox("No tiene privilegios para modificar", MsgBoxStyle.Exclamation, Title)
            Exit Sub
        End If
inicio:
        If txtagnomb.Text = "" Then MsgBox("Ingrese nombre de usuario", MsgBoxStyle.Exclamation, "Nombre de Trabajador") : txtagnomb.Focus() : Exit Sub
        If txtagnomb.Text.Length < 2 Then MsgBox("la longitud minima es de 2 carateres", MsgBoxStyle.Exclamation, "Nombre de trabajador") : txtagnomb.Focus() : Exit Sub
        ' Duplicates are checked against the list already loaded in dtusugral. Single quotes are
        ' doubled so the filter stays valid: a name O'Neil becomes nombres='O''Neil'. If the
        ' column is absent, the check is skipped.
        If dtusugral.Columns.Contains("nombres") AndAlso dtusugral.Select("nombres='" & txtagnomb.Text.Replace("'", "''") & "'").Length > 0 Then
            MsgBox("Nombre de usuario repetido", MsgBoxStyle.Exclamation, Title)
            Exit Sub
        End If
        If txtagdni.Text = "" Then MsgBox("Ingrese DNI de usuario", MsgBoxStyle.Exclamation, "DNI Trabajador") : txtagdni.Focus() : Exit Sub
        If txtagdni.Text.Length < 5 Then MsgBox("La longitud minima es de 5 carateres", MsgBoxStyle.Exclamation, "DNI Trabajador") : txtagdni.Focus() : Exit Sub
        If dtusugral.Columns.Contains("dni") AndAlso dtusugral.Select("dni='" & txtagdni.Text.Replace("'", "''") & "'").Length > 0 Then
            MsgBox("N. Documento repetido", MsgBoxStyle.Exclamation, Title)
            txtagdni.Focus()
            Exit Sub
        End If

        ' cod is one more than what ObtenerMaximo returns for enrollnumber: a result of 41 gives
        ' "42". The same cod names the fingerprint and signature uploads below.
        Dim cod As String = (ObtenerMaximo(dtusugral, "enrollnumber") + 1).ToString

        Dim param As String = "&val1=" & cod
        param += "&val2=" & IIf(txtagcontr.Text = "", "[nullarg.", txtagcontr.Text)
        ' Empty text and the text "Huella Detectada" both count as no fingerprint and give "1";
        ' anything else gives "2". The next line repeats the test to choose between asking the
        ' user and uploading.
        param += "&val3=" & IIf(txthuellabin.Text = "" Or txthuellabin.Text = "Huella Detectada", "1", "2")
        If txthuellabin.Text = "" Or txthuellabin.Text = "Huella Detectada" Then
            If MsgBox("No ha ingresado una huella, ¿desea continuar sin huella?", MsgBoxStyle.YesNo, "Agregar Trabajador") = vbNo Then
                Exit Sub
            End If
        Else
            escribirhuellaws(cod.ToString, UrlSafeBase64Encode(txthuellabin.Text))
        End If

        ' A path that is set but no longer exists is treated like no signature. A failed upload
        ' still lets the user go on.
        If rutafirma <> "" AndAlso File.Exists(rutafirma) Then
            firma = escribirfilews("Firma_" & cod.ToString & ".jpg", UrlSafeBase64Encode(ConvertFileToBase64(rutafirma)))
            If firma = False Then
                If MsgBox("No se pudo almacenar el logo, ¿desea continuar sin logo?", MsgBoxStyle.YesNo, "Guardando Datos") = vbNo Then
                    Exit Sub
                End If
            End If
        Else
            If MsgBox("No ha seleccionado una firma, ¿desea continuar sin Firma?", MsgBoxStyle.YesNo, "Agregar Trabajador") = vbNo Then
                Exit Sub
            End If

        End If
        ' An empty category combo on asignarcontrato is taken to mean that no labor data was
        ' entered.
        If asignarcontrato.cbocategoria.Items.Count <= 0 Then
            If MsgBox("No ingresado datos laborales ¿Desea Continuar?", MsgBoxStyle.YesNo, Title) = vbNo Then
                Exit Sub
            End If

        End If

        ' For each combo, "Seleccione" or empty text sends "[nullarg." in place of SelectedValue.
        ' The same rule is used for val9 and val11.
        If cbocargo.Text = "Seleccione" Or cbocargo.Text = "" Then
            param += "&val4=" & "[nullarg."
        Else
            param += "&val4=" & cbocargo.SelectedValue.ToString
        End If
        param += "&val5=" & (txtagdni.Text)
        param += "&val6=" & (txtagnomb.Text)
        param += "&val7=" & (txtagcell.Text)
        param += "&val8=" & (txtagcorreo.Text)
        If cboagsexo.Text = "Seleccione" Or cboagsexo.Text = "" Then
            param += "&val9=" & "[nullarg."
        Else
            param += "&val9=" & cboagsexo.SelectedValue.ToString
        End If

        ' The birth date is always sent as day/month/year with four-digit years.
        param += "&val10=" & (dtpagfnac.Value.ToString("dd/MM/yyyy"))
        If cboestcivil.Text = "Seleccione" Or cboestcivil.Text = "" Then
            param += "&val11=" & "[nullarg."
        Else
            param += "&val11=" & cboestcivil.SelectedValue.ToString
        End If

        param += "&val12=" & IIf(chkasigfam.Checked = True, "1", "0")
        'hay que capturar la empresa
        If cboempresa.SelectedValue > 0 Then
            codempresa = cboempresa.SelectedValue.ToString
        Else
            MsgBox("Seleccione una empresa para el usuarios", MsgBoxStyle.Exclamation, "Agregar Trabajador")
            cboempresa.Focus()
            Exit Sub
        End If
        If cbosede.SelectedValue > 0 Then
            codsede = cbosede.SelectedValue.ToString
        Else
            MsgBox("Seleccione una sede para el usuarios", MsgBoxStyle.Exclamation, "Agregar Trabajador")
            cbosede.Focus()
            Exit Sub
        End If
        If cboagarea.SelectedValue > 0 Then
            codarea = cboagarea.SelectedValue.ToString
        Else
            MsgBox("Seleccione una area para el usuarios", MsgBoxStyle.Exclamation, "Agregar Trabajador")
            cboagarea.Focus()
            Exit Sub
        End If

        ' Nothing is added before this point, so every earlier Exit Sub leaves no worker record.
        ' The reloaded list is the only source of the new worker's codusuario.
        ejecutarcomandows("usuarios.addusu" & param, "Trabajador agregado")
        dtusugral = creardatatablews("usuarios.listusu")
        codusu = ObtenerMaximo(dtusugral, "codusuario").ToString
        ' All three links use the codusu read at 575, so the reload must come first.
        ejecutarcomandows("trabajadorxsede.addtrxsed&val1=" & codusu & "&val2=" & codsede, "Trabajador agregado")
        ejecutarcomandows("trabajadorxempresa.addtrxemp&val1=" & codusu & "&val2=" & codempresa, "Trabajador agregado")
        ejecutarcomandows("trabajadorxarea.addtrxar&val1=" & codusu & "&val2=" & codarea, "Trabajador agregado")

        ' niveleduc is read before the open-form check and is sent as val11 of the contract link.
        Dim niveleduc As String = "0"
        If asignarcontrato.chkhornoct.Checked = True Then
            niveleduc = "1"
        End If

        ' Jumping to fin skips every contract and AFP step, but the worker and its three links
        ' have already been created.
        If My.Application.OpenForms("asignarcontrato") Is Nothing Then

            GoTo fin

        End If

        ' codcontr stays "0" unless the category value is 2. In that case a contract combo value
        ' of 0 creates a new contract, and any other value reuses the selected contract.
        Dim codcontr As String = "0"
        If asignarcontrato.cbocategoria.SelectedValue = 2 Then
            If asignarcontrato.cbocontrato.SelectedValue = 0 Then
                ' The description is URL-escaped both for this duplicate lookup and for the
                ' insert, so the same text is compared and stored.
                If creardatatablews("contratos.lstcont&codcont=[]&desccont=[desccont." & Uri.EscapeDataString(asignarcontrato.txtdesccontrato.Text) & "&codcont2=[]").Rows.Count > 0 Then
                    MsgBox("Descripcion de contrato repetida", MsgBoxStyle.Exclamation, "Agregando Contrato")
                    Exit Sub
                End If
                Dim param2 As String = "&val1=" & Uri.EscapeDataString(asignarcontrato.txtdesccontrato.Text)
                param2 += "&val2=" & asignarcontrato.cbotipplanilla.SelectedValue.ToString
                param2 += "&val3=" & asignarcontrato.cboregpens.SelectedValue.ToString
                param2 += "&val4=" & asignarcontrato.cboregsalud.SelectedValue.ToString
                If asignarcontrato.cboeps.SelectedValue IsNot Nothing Then
                    ' Either no selection or a value of 0 sends "[nullarg." for the EPS.
                    param2 += "&val5=" & IIf(asignarcontrato.cboeps.SelectedValue = 0, "[nullarg.", asignarcontrato.cboeps.SelectedValue.ToString)
                Else
                    param2 += "&val5=" & "[nullarg."
                End If
                param2 += "&val6=" & IIf(asignarcontrato.txtaporteonp.Text = "", "[nullarg.", asignarcontrato.txtaporteonp.Text)
                param2 += "&val7=" & IIf(asignarcontrato.txtaporteessalud.Text = "", "[nullarg.", asignarcontrato.txtaporteessalud.Text)
                param2 += "&val8=" & IIf(asignarcontrato.txtaporteeps.Text = "", "[nullarg.", asignarcontrato.txtaporteeps.Text)
                ejecutarcomandows("contratos.insetcontr" & param2, "Contrato agregado")
                ' The new contract's code is read from the first row of contratos.ultcodcont right
                ' after the insert. An empty result would throw here.
                codcontr = creardatatablews("contratos.ultcodcont").Rows(0)("codcontrato").ToString
            Else
                codcontr = asignarcontrato.cbocontrato.SelectedValue.ToString
            End If
        End If
        Dim parametros As String = "&val1=" & codcontr
        parametros += "&val2=" & codusu
        parametros += "&val3=" & asignarcontrato.dtpfingreso.Value.ToString("dd/MM/yyyy")
        parametros += "&val4=" & asignarcontrato.dtpfcese.Value.ToString("dd/MM/yyyy")
        parametros += "&val5=" & (asignarcontrato.txtcuspp.Text)
        parametros += "&val6=" & (asignarcontrato.txtncuenta.Text)
        parametros += "&val7=" & (asignarcontrato.txtsueldo.Text)
        ' An empty movilidad sends "0", while an empty category sends an empty val9 rather than
        ' "[nullarg.".
        parametros += "&val8=" & IIf(asignarcontrato.txtmovilidad.Text = "", "0", asignarcontrato.txtmovilidad.Text)
        parametros += "&val9=" & If(asignarcontrato.cbocategoria.Text = "", "", asignarcontrato.cbocategoria.SelectedValue.ToString)
        parametros += "&val10=" & (cusu)
        parametros += "&val11=" & niveleduc

        ejecutarcomandows("trabajadorxcontrato.addtxc" & parametros, "view")
        ejecutarcomandows("afpdetalle.afpdetupdusu&val1=" & codusu & "&val2=" & asignarcontrato.lblcodusutemp.Text, "view")

        ' This list is fetched before the yearly loop, and its row count alone decides whether the
        ' concept call at 640 runs.
        Dim dtconcjump As DataTable = creardatatablews("trabajadorxcontrato.lsttxc&val1=[txccodusu." & codusu)

        Dim fecini As Date = asignarcontrato.dtpfingreso.Value
        Dim fecfin As Date = asignarcontrato.dtpfcese.Value
        ' One call is made per year, stepping from the ingreso date by whole years while it stays
        ' on or before cese. With ingreso in March of year Y and cese in January of Y+2, the dates
        ' tried are March Y, March Y+1 and March Y+2. The last one is past cese, so only Y and Y+1
        ' are sent. A cese before ingreso sends none.
        Do While fecini <= fecfin
            ejecutarcomandows("afpdetalle.insafpdet2&val1=" & fecini.ToString("yyyy") & "&val2=" & asignarcontrato.cboregpens.SelectedValue.ToString & "&val3=0", "view")
            fecini = fecini.AddYears(1)
        Loop
        If dtconcjump.Rows.Count > 0 Then
            ejecutarcomandows("trabajadorxconceptoslab.addconceptolab3&val1=" & codusu, "view")
        End If

        btnasignarcontrato.BackColor = System.Drawing.Color.Tan

        asignarcontrato.Close()
        btnfirma.BackgroundImage = Nothing
' Both paths arrive here, so msg must already hold the text to show. The reset clears rutafirma so
' the next worker does not reuse this signature.
fin:
        MsgBox(msg, vbInformation, "Guardando Datos")
        txtagnomb.Text = "" : txtagdni.Text = "" : txtagcorreo.Text = "" : txtagcontr.Text = "" : cmbIdx.Text = "" : txtagcell.Text = "" : cboagsexo.Text = "" : cboestcivil.Text = "" : txthuellabin.Text = ""
        rutafirma = ""
        cboempresa.Text = "Todas" : cboagarea.Text = "Todas" : cbosede.Text = "Todas" : dtpagfnac.Value = #9/22/2000#
        ' The worker list is rebuilt by calling the list button's handler with this click's sender
        ' and arguments.
        Call btnlistarusuarios_Click(sender, e)
    End Sub

End Class
