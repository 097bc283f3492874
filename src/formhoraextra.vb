''' <summary>
''' Lets a user assign an attendance mark to a shift event type (entry, exit, break start or end,
''' each in a first and a second set) and store the corrected time plus any extra seconds. The
''' caller fills the public fields and then calls endload, which fills the labels, loads the type
''' list and, if the record already has a type, preselects it with its stored time. The type and
''' time change handlers keep lblsegundos up to date. Saving writes the chosen column through the
''' web service and, when lblsegundos is above zero, replaces that day's tiempoextra row before
''' updating the caller's grid row.
''' </summary>
Public Class formhoraextra
    Public trabajador, enrollnumber As String
    Public fecha, hora As String
    ''' <summary>
    ''' Scheduled entry and exit times; the change handlers and the save step parse the labels they
    ''' fill with Convert.ToDateTime, so they must hold parseable times by then.
    ''' </summary>
    Public hrioing As String = "0", hriosal As String = "0"
    Public codregistro As String
    ''' <summary>
    ''' Day-offset flags, one per mark type in the order entry, exit, break start, break end, then
    ''' the second set. A value of 1 means the mark fell on the next calendar day, so it is filed
    ''' under fecha minus one day.
    ''' </summary>
    Public sigdia1 As Integer = 0, sigdia2 As Integer = 0
    Public sigdia3 As Integer = 0, sigdia4 As Integer = 0, sigdia5 As Integer = 0
    Public sigdia6 As Integer = 0, sigdia7 As Integer = 0, sigdia8 As Integer = 0
    ''' <summary>
    ''' Used only when the attendance lookup in endload returns no row.
    ''' </summary>
    Public def_manual As String = ""
    ''' <summary>
    ''' The workday date the mark is filed under. endload sets it for the lookup, and save
    ''' recomputes it from the chosen type.
    ''' </summary>
    Private fechat As DateTime
    ''' <summary>
    ''' Must run after the public fields are set. The type combo has to be filled before
    ''' SelectedValue is assigned further down.
    ''' </summary>
    Public Sub endload()
        lblnombrev.Text = trabajador
        lblingresov.Text = hrioing
        lblsalidav.Text = hriosal
        lblingresov2.Text = IIf(sigdia1 = 1, "Sig.Dia", "")
        lblsalidav2.Text = IIf(sigdia2 = 1, "Sig.Dia", "")
        lblmarcacionv.Text = fecha & " " & hora
        llenarcbo(cmbtipjornada, creardatatablews("tipjornada.lisnomtipjor"), "", False)
        ' Defaults the picker to the raw mark time. If a stored time is found for this record, it
        ' is overwritten below.
        dtphoraextra.Value = Convert.ToDateTime(hora)
        ' Looks up the attendance record by codregistro. A non-empty def_manual in it means the
        ' mark was already assigned a type.
        Dim dt As DataTable = (creardatatablews("asistencia.lstasistencia&val1=" & codregistro))
        If dt.Rows.Count > 0 Then
            If dt.Rows(0).Item("def_manual") <> "" Then
                ' Resolves the stored type name to its numeric id, which picks the matching sigdia
                ' flag below.
                Dim dt2 As Object = creardatatablews("tipojornada.lstxnombre&val1=" & dt.Rows(0).Item("def_manual"))
                Dim id As Integer = dt2.Rows(0)("codtipjornada")

                Dim fechatemp As DateTime
                ' Ids 1 to 8 map to sigdia1 to sigdia8. For example, id 2 with fecha 15/03 and
                ' sigdia2 = 1 gives fechat 14/03. Any other id leaves fechat unchanged.
                Select Case id
                    Case 1 ' ingreso
                        fechatemp = Convert.ToDateTime(fecha).AddDays(sigdia1)
                        fechat = Convert.ToDateTime(fecha).AddDays(-sigdia1)
                    Case 2 ' salida
                        fechatemp = Convert.ToDateTime(fecha).AddDays(sigdia2)
                        fechat = Convert.ToDateTime(fecha).AddDays(-sigdia2)
                    Case 3 ' inicio refrigerio
                        fechatemp = Convert.ToDateTime(fecha).AddDays(sigdia3)
                        fechat = Convert.ToDateTime(fecha).AddDays(-sigdia3)
                    Case 4 ' fin refrigerio
                        fechatemp = Convert.ToDateTime(fecha).AddDays(sigdia4)
                        fechat = Convert.ToDateTime(fecha).AddDays(-sigdia4)
                    Case 5 ' otro ingreso
                        fechatemp = Convert.ToDateTime(fecha).AddDays(sigdia5)
                        fechat = Convert.ToDateTime(fecha).AddDays(-sigdia5)
                    Case 6 ' otra salida
                        fechatemp = Convert.ToDateTime(fecha).AddDays(sigdia6)
                        fechat = Convert.ToDateTime(fecha).AddDays(-sigdia6)
                    Case 7 ' otra inicio refrigerio
                        fechatemp = Convert.ToDateTime(fecha).AddDays(sigdia7)
                        fechat = Convert.ToDateTime(fecha).AddDays(-sigdia7)
                    Case 8 ' otra fin refrigerio
                        fechatemp = Convert.ToDateTime(fecha).AddDays(sigdia8)
                        fechat = Convert.ToDateTime(fecha).AddDays(-sigdia8)
                End Select

                ' Fetches the stored mark for that type name, enrollnumber and workday, formatted
                ' as dd/MM/yyyy.
                Dim exp As String = "asistencia2.asistencia2&val1=" & dt.Rows(0).Item("def_manual") & "&val2=" & enrollnumber _
                & "&val3=" & fechat.ToString("dd/MM/yyyy")
                Dim dt3 As DataTable = (creardatatablews(exp))
                If dt3.Rows.Count > 0 Then
                    ' A DBNull HORA keeps the raw mark time in the picker.
                    If Not IsDBNull(dt3.Rows(0).Item("HORA")) Then
                        dtphoraextra.Value = Convert.ToDateTime(dt3.Rows(0).Item("HORA"))
                    End If
                    If Not IsDBNull(dt.Rows(0).Item("def_manual")) Then
                        ' Changing SelectedValue raises SelectedIndexChanged, which recomputes
                        ' lblsegundos from the time just loaded.
                        cmbtipjornada.Text = dt.Rows(0).Item("def_manual")
                        cmbtipjornada.SelectedValue = id
                    End If
                End If
            End If
        Else
            ' Drops the last character, so "Salida+" is shown as "Salida".
            If def_manual <> "" And def_manual.Contains("+") Then
                cmbtipjornada.Text = Microsoft.VisualBasic.Strings.Left(def_manual, def_manual.Length - 1)
            End If

        End If
    End Sub


    ''' <summary>
    ''' Closes without writing anything.
    ''' </summary>
    Private Sub btnhecancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnhecancel.Click
        Me.Close()
    End Sub

    Private Sub btnguardar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnguardar.Click
        ' An empty type stops the save before any service call.
        If cmbtipjornada.Text = "" Then
            MsgBox("No ha definido la marcacion", MsgBoxStyle.Exclamation, Title)
            Exit Sub
        Else
            Dim exp As String = ""
            Dim coltipjornada As String = ""
            Dim colrealmarc As String = ""
            Dim fechaconc As String = ""
            Dim horaconv As String = ""
            Dim codusuario As String
            Dim indx As String = "1"
            ' Each case picks the workday (fechat), the target column, and for entry and exit
            ' types a second column that also stores the original mark (horaconv). indx is 1 for
            ' the first set and 2 for the second. Text matching no case exits without saving.
            Select Case cmbtipjornada.Text
                Case "Ingreso"
                    fechat = Convert.ToDateTime(fecha).AddDays(-sigdia1)
                    coltipjornada = "ingreso"
                    colrealmarc = "ingresoreal"
                    ' Places the chosen time on 1900/01/01 and adds the day flag. For example,
                    ' 01:15 with sigdia1 = 1 becomes "02/01/1900 01:15:00", while 22:30 with the
                    ' flag at 0 stays on 01/01/1900.
                    fechaconc = Convert.ToDateTime("1900/01/01 " & dtphoraextra.Value.ToString("HH:mm:ss")).AddDays(sigdia1).ToString("dd/MM/yyyy HH:mm:ss")
                    horaconv = Convert.ToDateTime("1900/01/01 " & hora).AddDays(sigdia1).ToString("dd/MM/yyyy HH:mm:ss")
                    ' This recomputes lblsegundos at save time with the entry rule of the change
                    ' handlers: only arriving before the scheduled entry counts.
                    If Convert.ToDateTime(dtphoraextra.Value.ToString("HH:mm:ss")) < Convert.ToDateTime(lblingresov.Text) Then
                        ' Scheduled entry 08:00:00 and a chosen 07:45:00 give 900 seconds.
                        lblsegundos.Text = (Convert.ToDateTime(lblingresov.Text) - Convert.ToDateTime(dtphoraextra.Value.ToString("HH:mm:ss"))).TotalSeconds.ToString()
                    Else
                        lblsegundos.Text = "0"
                    End If
                ' Exit types do not recompute lblsegundos here, so the value left by the change
                ' handlers is what gets saved.
                Case "Salida"
                    fechat = Convert.ToDateTime(fecha).AddDays(-sigdia2)
                    coltipjornada = "salida"
                    colrealmarc = "salidareal"
                    fechaconc = Convert.ToDateTime("1900/01/01 " & dtphoraextra.Value.ToString("HH:mm:ss")).AddDays(sigdia2).ToString("dd/MM/yyyy HH:mm:ss")
                    horaconv = Convert.ToDateTime("1900/01/01 " & hora).AddDays(sigdia2).ToString("dd/MM/yyyy HH:mm:ss")
                ' Break types have no real-mark column, so the command sends the nullarg
                ' placeholders for campo2 and val2.
                Case "Inicio_refrigerio"
                    fechat = Convert.ToDateTime(fecha).AddDays(-sigdia3)
                    coltipjornada = "inirefrigerio"
                    fechaconc = Convert.ToDateTime("1900/01/01 " & dtphoraextra.Value.ToString("HH:mm:ss")).AddDays(sigdia3).ToString("dd/MM/yyyy HH:mm:ss")
                Case "Fin_refrigerio"
                    fechat = Convert.ToDateTime(fecha).AddDays(-sigdia4)
                    coltipjornada = "finrefrigerio"
                    fechaconc = Convert.ToDateTime("1900/01/01 " & dtphoraextra.Value.ToString("HH:mm:ss")).AddDays(sigdia4).ToString("dd/MM/yyyy HH:mm:ss")

                Case "Ingreso2"
                    fechat = Convert.ToDateTime(fecha).AddDays(-sigdia5)
                    coltipjornada = "ingreso"
                    colrealmarc = "ingresoreal"
                    fechaconc = Convert.ToDateTime("1900/01/01 " & dtphoraextra.Value.ToString("HH:mm:ss")).AddDays(sigdia5).ToString("dd/MM/yyyy HH:mm:ss")
                    horaconv = Convert.ToDateTime("1900/01/01 " & hora).AddDays(sigdia5).ToString("dd/MM/yyyy HH:mm:ss")
                    ' Compares against the same scheduled entry label as the first set.
                    If Convert.ToDateTime(dtphoraextra.Value.ToString("HH:mm:ss")) < Convert.ToDateTime(lblingresov.Text) Then
                        lblsegundos.Text = (Convert.ToDateTime(lblingresov.Text) - Convert.ToDateTime(dtphoraextra.Value.ToString("HH:mm:ss"))).TotalSeconds.ToString()
                    Else
                        lblsegundos.Text = "0"
                    End If
                    indx = "2"
                Case "Salida2"
                    fechat = Convert.ToDateTime(fecha).AddDays(-sigdia6)
                    coltipjornada = "salida"
                    colrealmarc = "salidareal"
                    fechaconc = Convert.ToDateTime("1900/01/01 " & dtphoraextra.Value.ToString("HH:mm:ss")).AddDays(sigdia6).ToString("dd/MM/yyyy HH:mm:ss")
                    horaconv = Convert.ToDateTime("1900/01/01 " & hora).AddDays(sigdia6).ToString("dd/MM/yyyy HH:mm:ss")
                    indx = "2"
                Case "Inicio_refrigerio2"
                    fechat = Convert.ToDateTime(fecha).AddDays(-sigdia7)
                    coltipjornada = "inirefrigerio"
                    fechaconc = Convert.ToDateTime("1900/01/01 " & dtphoraextra.Value.ToString("HH:mm:ss")).AddDays(sigdia7).ToString("dd/MM/yyyy HH:mm:ss")
                    indx = "2"
                Case "Fin_refrigerio2"
                    fechat = Convert.ToDateTime(fecha).AddDays(-sigdia8)
                    coltipjornada = "finrefrigerio"
                    fechaconc = Convert.ToDateTime("1900/01/01 " & dtphoraextra.Value.ToString("HH:mm:ss")).AddDays(sigdia8).ToString("dd/MM/yyyy HH:mm:ss")
                    indx = "2"
                Case Else
                    Exit Sub
            End Select
            ' enrollnumber is needed to resolve codusuario, which the existence check and
            ' tiempoextra rows key on.
            If enrollnumber = "" Then
                MsgBox("Error, No se pudo obtener el codigo de usuarios", vbCritical, Title)
                Exit Sub
            End If
            codusuario = creardatatablews("usuarios.codusuxerrnm&errnm=" & enrollnumber).Rows(0)("codusuario").ToString
            ' Checks for a row for this user on the workday, sent as separate year, month and day
            ' values. A hit chooses an update and a miss chooses an insert.
            If creardatatablews("asistencia2.listxfech&val1=" & codusuario & "&val2=" & fechat.ToString("yyyy") & "&val3=" & fechat.ToString("MM") & "&val4=" & fechat.ToString("dd")).Rows.Count > 0 Then
                exp = "asistencia2.updasist1"
                exp &= "&cusu=" & cusu
                exp &= "&campo1=[" & coltipjornada
                exp &= "&val1=" & fechaconc
                If colrealmarc <> "" Then
                    exp &= "&campo2=[" & colrealmarc & "&val2=[val2." & horaconv
                Else
                    exp &= "&campo2=[nullarg.]&val2=[nullarg.]"
                End If
                ' The observation is free text, so it is URL-escaped before being placed in the
                ' command string.
                exp &= "&obs=" & Uri.EscapeDataString(txtobservacion.Text)
                exp &= "&errn=" & enrollnumber
                ' The update command takes the date as yyyy-MM-dd, while the insert below takes
                ' dd/MM/yyyy. Each format must stay with its own command.
                exp &= "&fech=" & fechat.ToString("yyyy-MM-dd")
                exp &= "&indx=" & indx

            Else
                ' Builds the insert command from the same column, time and index values as the
                ' update.
                exp = "asistencia2.insert9"
                exp &= "&campo1=[" & coltipjornada
                If colrealmarc <> "" Then
                    exp &= "&campo2=[" & colrealmarc & "&val2=[val22." & horaconv
                Else
                    exp &= "&campo2=[nullarg.]&val2=[nullarg.]"
                End If
                exp &= "&cusu=" & cusu
                exp &= "&fech=" & fechat.ToString("dd/MM/yyyy")
                exp &= "&val1=" & fechaconc
                exp &= "&indx=" & indx
                exp &= "&obs=" & Uri.EscapeDataString(txtobservacion.Text)
                exp &= "&errn=" & enrollnumber
            End If
            ' After the mark is written, the source attendance record is flagged with the chosen
            ' type name.
            ejecutarcomandows(exp, "view")
            ejecutarcomandows("asistencia.upd9&val1=1&val2=" & cusu & "&val3=" & cmbtipjornada.Text & "&val4=" & codregistro, "view")
            ' lblsegundos must hold integer text here. Differences between whole-second times
            ' print as integers, such as 900.
            If Convert.ToInt32(lblsegundos.Text) > 0 Then
                ' Deleting first leaves at most one extra-time row per user and workday after the
                ' insert.
                ejecutarcomandows("tiempoextra.delete9&val1=" + codusuario + "&val2=" + fechat.ToString("dd/MM/yyyy"), "view")
                ejecutarcomandows("tiempoextra.inserttxe9&val1=" & codusuario & "&val2=" & enrollnumber & "&val3=" & fechat.ToString("dd/MM/yyyy") & "&val4=" & lblsegundos.Text & "", "view")
            End If
            MsgBox("Datos actualizados", MsgBoxStyle.Information, "Agregando horas extra")
            ' Shows the result in the caller's grid and needs RTEvents to have a current row.
            RTEvents.DataGridView1.CurrentRow.Cells("Tip.Reg").Value = "Definido como: " & cmbtipjornada.Text
            RTEvents.DataGridView1.CurrentRow.DefaultCellStyle.BackColor = Color.FromArgb(100, 127, 254)
            Me.Close()
        End If

    End Sub

    Private Sub cmbtipjornada_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbtipjornada.DropDown
        ' Clears and reloads the type list each time it opens, so it matches the service.
        cmbtipjornada.Items.Clear()
        llenarcbo(cmbtipjornada, creardatatablews("tipjornada.lisnomtipjor"), "", False)
    End Sub

    ''' <summary>
    ''' Index 0 is treated as entry and index 1 as exit; any other type counts no seconds. Both
    ''' times are reformatted to HH:mm:ss so they fall on the same date and only the time of day is
    ''' compared.
    ''' </summary>
    Private Sub dtphoraextra_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtphoraextra.ValueChanged

        ' Runs before a type is chosen, for example when endload sets the picker. An empty type
        ' leaves lblsegundos untouched. For an exit at 17:00 with a chosen 18:30, the exit branch
        ' gives 5400.
        If cmbtipjornada.Text = "" Then
            Exit Sub
        Else
            If cmbtipjornada.SelectedIndex = 0 Then
                If Convert.ToDateTime(dtphoraextra.Value.ToString("HH:mm:ss")) < Convert.ToDateTime(lblingresov.Text) Then
                    lblsegundos.Text = (Convert.ToDateTime(lblingresov.Text) - Convert.ToDateTime(dtphoraextra.Value.ToString("HH:mm:ss"))).TotalSeconds.ToString()
                Else
                    lblsegundos.Text = "0"
                End If
            ElseIf cmbtipjornada.SelectedIndex = 1 Then
                If Convert.ToDateTime(dtphoraextra.Value.ToString("HH:mm:ss")) > Convert.ToDateTime(lblsalidav.Text) Then
                    lblsegundos.Text = (Convert.ToDateTime(dtphoraextra.Value.ToString("HH:mm:ss")) - Convert.ToDateTime(lblsalidav.Text)).TotalSeconds.ToString()
                Else
                    lblsegundos.Text = "0"
                End If
            Else
                lblsegundos.Text = "0"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Uses the same rule as the picker handler, so lblsegundos follows whichever of the two
    ''' changes last.
    ''' </summary>
    Private Sub cmbtipjornada_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbtipjornada.SelectedIndexChanged
        If cmbtipjornada.Text = "" Then
            Exit Sub
        Else
            If cmbtipjornada.SelectedIndex = 0 Then
                If Convert.ToDateTime(dtphoraextra.Value.ToString("HH:mm:ss")) < Convert.ToDateTime(lblingresov.Text) Then
                    lblsegundos.Text = (Convert.ToDateTime(lblingresov.Text) - Convert.ToDateTime(dtphoraextra.Value.ToString("HH:mm:ss"))).TotalSeconds.ToString()
                Else
                    lblsegundos.Text = "0"
                End If
            ElseIf cmbtipjornada.SelectedIndex = 1 Then
                If Convert.ToDateTime(dtphoraextra.Value.ToString("HH:mm:ss")) > Convert.ToDateTime(lblsalidav.Text) Then
                    lblsegundos.Text = (Convert.ToDateTime(dtphoraextra.Value.ToString("HH:mm:ss")) - Convert.ToDateTime(lblsalidav.Text)).TotalSeconds.ToString()
                Else
                    lblsegundos.Text = "0"
                End If
            Else
                lblsegundos.Text = "0"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Setup is done in endload instead, which the caller invokes after filling the public fields.
    ''' </summary>
    Private Sub formhoraextra_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    ''' <summary>
    ''' Shows the compensation panel by growing the form and moving the buttons below it. Hiding it
    ''' restores the compact layout.
    ''' </summary>
    Private Sub chkaddcomp_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkaddcomp.CheckedChanged
        If chkaddcomp.Checked Then
            Me.Height = 430
            btnguardar.Location = New Point(150, 360)
            btnhecancel.Location = New Point(260, 360)
            GroupBox1.Visible = True
            ' Both dates default to the mark's date, and the start and end times both default to
            ' the scheduled exit.
            dtpfechacomp.Value = Convert.ToDateTime(lblmarcacionv.Text).ToString("dd/MM/yyyy")
            dtpfrelacion.Value = Convert.ToDateTime(lblmarcacionv.Text).ToString("dd/MM/yyyy")
            dtpiniciocomp.Value = Convert.ToDateTime(lblsalidav.Text)
            dtpfincomp.Value = Convert.ToDateTime(lblsalidav.Text)
            llenarcbo_id(cbotipcompensacion, creardatatablews("tipcompensacion.lsttipcomp2"), "descripcion", "idtipcompensacion", False, "1", "Seleccione")
            ' Preselects the entry whose value is 2 after the list is loaded.
            cbotipcompensacion.SelectedValue = 2
        Else
            Me.Height = 240
            btnguardar.Location = New Point(150, 180)
            btnhecancel.Location = New Point(260, 180)
            GroupBox1.Visible = False
        End If
    End Sub
End Class
