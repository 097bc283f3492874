' Manages a user's justification records against a web service: it lists them for a date range
' into DataGridView1, adds new ones with an optional uploaded attachment, saves edits made in the
' grid, deletes the selected one, and opens a stored attachment on double-click. The handlers
' share the fields codusuario, nivel, Msg and Title, and the form's pickers, lblruta and the grid.
' Every add, update and delete ends by calling btnlistarjustif_Click, so the grid is rebuilt from
' the service after each change. Adding validates privileges, times, description and overlap
' before anything is sent.
Imports System.IO
Partial Public Class opcionesusu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The time-only pickers all get the same fixed date, so later comparisons and the HH:mm:ss
    ''' formatting depend only on their time of day.
    ''' </summary>
    Private Sub justificacion_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        allbuttondisable()
        llenarcbo_id(cbotipcompensacion, creardatatablews("tipcompensacion.lsttipcomp"), "descripcion", "idtipcompensacion", False, "1", "Seleccione")
        cboperiodoconceplst.Text = "Enero"
        TabControl1.TabPages.Remove(Conceptos)
        dtpfjustif.Value = Date.Now
        dtpingjustif.Value = "01/01/1990 08:00:00"
        dtpsaljustif.Value = "01/01/1990 08:00:00"
        ' Builds the first day of the current month as a "01/MM/yyyy" string and parses it with
        ' the current culture, so day-first order is assumed; Year.ToString("00") still yields all
        ' four digits.
        dtpjusini.Value = Convert.ToDateTime("01/" & Date.Now.Month.ToString("00") & "/" & Date.Now.Year.ToString("00"))
        ' Last day of the month: first day plus one month minus one day, then only its Day is kept
        ' and the string is rebuilt. For month 4 that gives day 30, so "30/04/yyyy".
        dtpjusfin.Value = Convert.ToDateTime((Convert.ToDateTime("01/" & Date.Now.Month.ToString("00") & "/" & Date.Now.Year.ToString("00")).AddMonths(1).AddDays(-1)).Day.ToString("00") & "/" & Date.Now.Month.ToString("00") & "/" & Date.Now.Year.ToString("00"))
        dtpfpermiso.Value = Date.Now
        dtpinipermiso.Value = "01/01/1990 08:00:00"
        dtpfinpermiso.Value = "01/01/1990 08:00:00"

        ' Same first-to-last-day default range as the justification list, applied to the
        ' permission range pickers.
        dtpperini.Value = Convert.ToDateTime("01/" & Date.Now.Month.ToString("00") & "/" & Date.Now.Year.ToString("00"))
        dtpperfin.Value = Convert.ToDateTime((Convert.ToDateTime("01/" & Date.Now.Month.ToString("00") & "/" & Date.Now.Year.ToString("00")).AddMonths(1).AddDays(-1)).Day.ToString("00") & "/" & Date.Now.Month.ToString("00") & "/" & Date.Now.Year.ToString("00"))

        dtpfechacomp.Value = Date.Now
        dtpfrelacion.Value = Date.Now
        dtpiniciocomp.Value = "01/01/1990 08:00:00"
        dtpfincomp.Value = "01/01/1990 08:00:00"

        dtpcomini.Value = Date.Now
        dtpcomfin.Value = Date.Now

        dtpinisubs.Value = Date.Now
        dtpfinsubs.Value = Date.Now
        dtpsubini.Value = Date.Now
        dtpsubfin.Value = Date.Now
        dtpinivacaciones.Value = Date.Now
        dtpfinvacaciones.Value = Date.Now
        dtpvacini.Value = Date.Now
        dtpvacfin.Value = Date.Now
    End Sub

    Public Sub pasarvariables(ByVal nombreusu As String)
        ' Shows the given name only; the user actually queried and saved is taken from codusuario.
        lblusujust.Text = nombreusu
    End Sub

    ''' <summary>
    ''' Only records the chosen path; the save handler later reads lblruta to decide whether to
    ''' upload a file.
    ''' </summary>
    Private Sub btnarchivjustif_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnarchivjustif.Click
        If OpenFileDialog1.ShowDialog = DialogResult.OK Then
            Dim rutaconarchivoseleccionado As String
            rutaconarchivoseleccionado = OpenFileDialog1.FileName
            lblruta.Text = rutaconarchivoseleccionado
        End If
    End Sub

    ''' <summary>
    ''' Public entry point so other code can trigger the same listing as the button.
    ''' </summary>
    Public Sub listarjusti(ByVal sender As System.Object, ByVal e As System.EventArgs)
        btnlistarjustif_Click(sender, e)
    End Sub

    Private Sub btnlistarjustif_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnlistarjustif.Click
        ' Parameters are appended to the command name: val1 is the user, and val2/val3 below are
        ' the range as dd/MM/yyyy.
        Dim valores As String = "&val1=" & codusuario
        Dim elements As String
        ' Only a start after the end is rejected; equal dates list a single day.
        If dtpjusini.Value > dtpjusfin.Value Then
            MsgBox("Rango incorrecto, La Fecha inicial no puede ser mayor a la Fecha final", MsgBoxStyle.Exclamation, Title)
            Exit Sub
        End If
        valores = valores & "&val2=" & dtpjusini.Value.ToString("dd/MM/yyyy") & "&val3=" & dtpjusfin.Value.ToString("dd/MM/yyyy")
        elements = llenardatagrid(DataGridView1, creardatatablews("justificaciones.lstjust" & valores))
        ' With a result of 0 the grid keeps none of the extra columns and buttons configured
        ' below.
        If elements = 0 Then
            Exit Sub
        End If

        DataGridView1.Columns("idjustificacion").Visible = False
        DataGridView1.Columns("fecha2").Visible = False
        ' A calendar column named "fecha" is inserted at index 1 for editing; its values are
        ' copied from the hidden "fecha2" in the loop below, and the update handler reads "fecha".
        Dim objcalendartablecolumn As CalendarColumn = New CalendarColumn()
        objcalendartablecolumn.HeaderText = "fecha"
        objcalendartablecolumn.Name = "fecha"
        DataGridView1.Columns.Insert(1, objcalendartablecolumn)

        If DataGridView1.ColumnCount > 0 Then
            ' After disabling everything, only delete and save-edit become available, since both
            ' need listed rows.
            allbuttondisable()
            btnborrarjust.Enabled = True
            btnguardarjust.Enabled = True

            Try
                ' The "img" column gets doc.png as its default picture; a failure to load the
                ' image is swallowed so the listing still shows.
                Dim img As DataGridViewImageColumn = New DataGridViewImageColumn
                Dim ic As Image = Image.FromFile(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "img", "doc.png"))
                img.Image = ic
                DataGridView1.Columns.Add(img)
                img.HeaderText = "Archivo"
                img.Name = "img"
            Catch ex As Exception
            End Try
            Try
                ' Each row gets its date copied into the calendar column, and rows whose "archivo"
                ' is "0" show unfile.png instead of the default. An exception stops the loop
                ' silently, leaving later rows without these values.
                For Each row As DataGridViewRow In DataGridView1.Rows
                    row.Cells("fecha").Value = row.Cells("fecha2").Value
                    Dim ica As Image = Image.FromFile(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "img", "unfile.png"))
                    If row.Cells("archivo").Value = "0" Then
                        row.Cells("img").Value = ica
                    End If
                Next
            Catch ex As Exception
            End Try
            ' Hidden only; the double-click handler still reads "archivo" for the stored file
            ' name.
            DataGridView1.Columns("archivo").Visible = False
        End If
    End Sub

    Private Sub btnsavjustif_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsavjustif.Click

        ' Only levels "1" and "2" may add.
        If nivel = "1" Or nivel = "2" Then
        Else
            MsgBox("No tiene privilegios para modificar", MsgBoxStyle.Exclamation, Title)
            Exit Sub
        End If
        If codusuario = "" Then
            Exit Sub
        End If
        ' Both pickers carry the same fixed date, so this compares times; equal times are also
        ' rejected, e.g. 08:00 to 08:00.
        If dtpingjustif.Value >= dtpsaljustif.Value Then
            MsgBox("La hora inicial no puede ser mayor o igual a la hora final", MsgBoxStyle.Exclamation, Title)

            Exit Sub
        End If
        If txtdescjustif.Text = "" Then
            MsgBox("No ha ingresado una descripcion", MsgBoxStyle.Exclamation, "Agregar Justificacion")
            txtdescjustif.Focus()
            Return
        ElseIf txtdescjustif.Text.Length < 2 Then
            MsgBox("La descripcion es demasiado corta", MsgBoxStyle.Exclamation, "Agregar Justificacion")
            Exit Sub
        End If


        ' Loads the existing records of the chosen day only (val2 and val3 are the same date), and
        ' HayConflictoRango tests the new inicio-fin span against their fecha2, inicio and fin
        ' columns.
        Dim Consult As System.Data.DataTable = creardatatablews("justificaciones.lstjust&val1=" & codusuario & "&val2=" & dtpfjustif.Value.ToString("dd/MM/yyyy") & "&val3=" & dtpfjustif.Value.ToString("dd/MM/yyyy"))
        If HayConflictoRango(Consult, dtpfjustif.Value.Date, dtpingjustif.Value.TimeOfDay, dtpsaljustif.Value.TimeOfDay, "fecha2", "inicio", "fin") Then
            MsgBox("El rango de hoas ingresado se cruza con uno existente", MsgBoxStyle.Exclamation, "Agregar Justificacion")
            txtdescjustif.Focus()
            Exit Sub
        End If
        Try
            ' An upload happens only if a path was chosen and the file still exists; otherwise the
            ' record is saved without one after confirmation.
            If lblruta.Text <> "" AndAlso File.Exists(lblruta.Text) Then
                Dim extensionfile As String
                ' The extension is kept with its dot, so "a.pdf" gives ".pdf".
                extensionfile = Path.GetExtension(lblruta.Text)
                ' The remote name is the date as yyyy-dd-MM-HHmmss, a dash, the user code and the
                ' extension, for example "...-123.pdf"; the same name goes in val6 so the record
                ' points to the uploaded file. Content is Base64, then URL-safe encoded.
                escribirfilews(Format(dtpfjustif.Value, "yyyy-dd-MM-HHmmss") & "-" & codusuario & extensionfile, UrlSafeBase64Encode(ConvertFileToBase64(lblruta.Text)))
                ' Times are sent with the fixed date 01/01/1900 in front, and the description is
                ' escaped so spaces or ampersands cannot break the parameter string.
                ejecutarcomandows("justificaciones.addjust&val1=" & codusuario & "&val2=" & Format(dtpfjustif.Value, "dd/MM/yyyy") & "&val3=01/01/1900 " & Format(dtpingjustif.Value, "HH:mm:ss") & "&val4=01/01/1900 " & Format(dtpsaljustif.Value, "HH:mm:ss") & "&val5=" & Uri.EscapeDataString(txtdescjustif.Text) & "&val6=" & Format(dtpfjustif.Value, "yyyy-dd-MM-HHmmss") & "-" & codusuario & extensionfile, "Justificacion agregado")
            Else
                If MsgBox("No se ha seleccionado imagen desea continuar?", MsgBoxStyle.YesNo, "Guardando Datos") = vbNo Then
                    Exit Sub
                End If
                ' val6 carries the literal text shown instead of a file name.
                ejecutarcomandows("justificaciones.addjust&val1=" & codusuario & "&val2=" & Format(dtpfjustif.Value, "dd/MM/yyyy") & "&val3=01/01/1900 " & Format(dtpingjustif.Value, "HH:mm:ss") & "&val4=01/01/1900 " & Format(dtpsaljustif.Value, "HH:mm:ss") & "&val5=" & Uri.EscapeDataString(txtdescjustif.Text) & "&val6=[nullarg.", "Justificacion agregado")
            End If
            ' Shows Msg after the command; if upload or command throws, the catch below reports it
            ' and the grid is not reloaded.
            MsgBox(Msg, MsgBoxStyle.Information, "Guardando Datos")
        Catch ex As Exception
            MsgBox(" Error:" & ex.Message, MsgBoxStyle.Information, "Guardando Datos")
            Exit Sub
        End Try
        btnlistarjustif_Click(sender, e)

    End Sub

    Private Sub DataGridView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.DoubleClick
        If DataGridView1.RowCount < 1 Then
            Exit Sub
        End If
        ' Acts only when the grid holds a justification listing (first column "idjustificacion")
        ' and the row has an id.
        If DataGridView1.Columns(0).HeaderText = "idjustificacion" And Convert.ToString(DataGridView1.CurrentRow.Cells(0).Value) <> "" Then
            Dim nombrearchivo As String = Convert.ToString(DataGridView1.CurrentRow.Cells("archivo").Value)
            ' An empty result from the service means there is nothing to open, so nothing happens.
            Dim datos As String = leerfilews(nombrearchivo)
            If datos <> "" Then
                Try
                    Dim nombrelocal As String = Path.GetFileName(nombrearchivo)
                    ' The stored name must be a bare file name with no directory parts or invalid
                    ' characters, otherwise the handler exits silently; this keeps the write
                    ' inside the working directory.
                    If nombrelocal = "" OrElse nombrelocal <> nombrearchivo OrElse nombrelocal.IndexOfAny(Path.GetInvalidFileNameChars()) >= 0 Then
                        Exit Sub
                    End If
                    ' Resolved against the process's current directory; the file is decoded there
                    ' and then opened with the application associated with its extension.
                    Dim rutalocal As String = Path.GetFullPath(nombrelocal)
                    ConvertBase64toFile(UrlSafeBase64Decode(datos), rutalocal)
                    System.Diagnostics.Process.Start(rutalocal)
                Catch ex As Exception
                    MsgBox(" Error:" & ex.Message, MsgBoxStyle.Exclamation, Title)
                End Try
            End If
        End If
    End Sub

    Private Sub btnguardarjust_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnguardarjust.Click
        ' Same privilege rule as adding, applied to saving edits made in the grid.
        If nivel = "1" Or nivel = "2" Then
        Else
            MsgBox("No tiene privilegios para modificar", MsgBoxStyle.Exclamation, Title)
            Exit Sub
        End If
        Dim clave As String
        Dim entradajust As String
        Dim salidajust As String
        Dim descjust As String
        Dim fechajust As String
        ' Needs a loaded grid with a selection; the values come from the current row as edited in
        ' the cells.
        If DataGridView1.ColumnCount > 0 And DataGridView1.SelectedCells.Count > 0 Then
            If DataGridView1.CurrentCell Is Nothing Then
                MsgBox("No ha seleccionado un registro", MsgBoxStyle.Exclamation, "Error")
                Exit Sub
            End If
            clave = DataGridView1.CurrentRow.Cells("idjustificacion").Value.ToString
            entradajust = DataGridView1.CurrentRow.Cells("inicio").Value.ToString
            salidajust = DataGridView1.CurrentRow.Cells("fin").Value.ToString
            descjust = DataGridView1.CurrentRow.Cells("descripcion").Value.ToString

            ' Each cell is checked against an allowed character pattern and numeric bounds; a
            ' non-empty result is text describing the problem, shown to the user before stopping.
            Dim resjustinicio As String = limitartextogridview("[0-9:]", entradajust, 8, 8, 0)
            Dim resjustfin As String = limitartextogridview("[0-9:]", salidajust, 8, 8, 0)
            Dim resdesjust As String = limitartextogridview("[0-9a-zA-ZñÑáéíóúÁÉÍÓÚ@\-_ ]", descjust, 2, 255, 0)

            If resjustinicio <> "" Then
                MsgBox("se ha detectado" & resjustinicio & ",Por favor revisar")
                Exit Sub
            End If

            If resjustfin <> "" Then
                MsgBox("se ha detectado" & resjustfin & ",Por favor revisar")
                Exit Sub
            End If

            If resdesjust <> "" Then
                MsgBox("se ha detectado" & resdesjust & ",Por favor revisar")
                Exit Sub
            End If

            If clave <> "" Then
                ' The edited calendar cell must parse as a date; it is resent as dd/MM/yyyy.
                If IsDate(DataGridView1.CurrentRow.Cells("fecha").Value) Then
                    fechajust = (Convert.ToDateTime(DataGridView1.CurrentRow.Cells("fecha").Value)).ToString("dd/MM/yyyy")
                Else
                    MsgBox("La fecha de justificacion no tiene el formato de fecha", MsgBoxStyle.Exclamation, Title)
                    fechajust = ""
                    Exit Sub
                End If

                ejecutarcomandows("justificaciones.updjust&val1=" & fechajust & "&val2=01/01/1900 " & entradajust & "&val3=01/01/1900 " & salidajust & "&val4=" & descjust & "&val5=" & clave, "Justificacion actualizada")
                MsgBox(Msg, MsgBoxStyle.Information, "Guardando Datos")

                ' Reloading rebuilds the grid from the service, discarding other unsaved cell
                ' edits.
                btnlistarjustif_Click(sender, e)
            End If
        End If
    End Sub

    Private Sub btnborrarjust_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnborrarjust.Click
        If nivel = "1" Or nivel = "2" Then
        Else
            MsgBox("No tiene privilegios para borrar", MsgBoxStyle.Exclamation, Title)
            Exit Sub
        End If
        ' Deletion needs the privilege check and an explicit Yes before the current row's id is
        ' sent.
        If MsgBox("¿Confirma que desea borrar la justificacion en seleccion?", MsgBoxStyle.YesNo, "Eliminando") = MsgBoxResult.Yes Then
            If DataGridView1.Rows.Count > 0 Then
                If DataGridView1.CurrentCell Is Nothing Then
                    MsgBox("No ha seleccionado un registro", MsgBoxStyle.Exclamation, "Error")
                    Exit Sub
                End If
                ' Only the current row is deleted, even if several cells across rows are selected.
                ejecutarcomandows("justificaciones.deljust&val1=" & Convert.ToString(DataGridView1.CurrentRow.Cells("idjustificacion").Value), "Justificacion eliminada")
                MsgBox(Msg, MsgBoxStyle.Information, "Borrando datos")
                btnlistarjustif_Click(sender, e)
            End If
        End If
    End Sub


End Class
