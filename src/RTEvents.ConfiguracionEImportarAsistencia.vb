' Handles the reader-merge, settings, grid and attendance-import actions of the RTEvents form.
' Users from every ticked reader are gathered into one de-duplicated table, each reader is
' cleared, and the merged table is then written back to all of them. Settings changes go through
' web-service commands that only levels "1" and "2" may run, and the shared msg text is shown
' afterwards. The attendance import fills codusuario from dtusugral, checks each grid row against
' existing time records, inserts rows that are new and colours each row by its outcome.
Imports System.Data.OleDb
Imports Excel = Microsoft.Office.Interop.Excel
Partial Public Class RTEvents
    Inherits System.Windows.Forms.Form

    ' Variables Globales


    Private Sub ordenarusuarios()

        ' The merge needs at least one ticked reader, since the reader list below is built only
        ' from checked items.
        If chlstlector.CheckedItems.Count <= 0 Then
            MsgBox("Debe seleccionar un lector")
            Exit Sub
        End If

        Dim dtlec As DataTable
        Dim dtusulector As New DataTable
        Dim dtusugeenral As New DataTable
        dtusugeenral.Clear()
        dtusugeenral.Columns.Add("Id Trabajador", GetType(String))
        dtusugeenral.Columns.Add("Nombre", GetType(String))
        dtusugeenral.Columns.Add("Ind Huella", GetType(String))
        dtusugeenral.Columns.Add("Huella", GetType(String))
        dtusugeenral.Columns.Add("Contraseña", GetType(String))
        dtusugeenral.Columns.Add("Activo", GetType(String))
        Dim Ind_Huella2 As Integer
        Dim Huella2 As String
        Dim lectores As String = ""
        ' Each checked reader id is quoted and comma-joined, giving for example '3','7' for ids 3
        ' and 7.
        For i As Integer = 0 To chlstlector.CheckedItems.Count - 1
            lectores = lectores & "'" & chlstlector.CheckedItems(i).Row.ItemArray(0).ToString & "'"
            If i < chlstlector.CheckedItems.Count - 1 Then
                lectores = lectores & ","
            End If
        Next
        ' The first and last characters are dropped, so '3','7' becomes 3','7 and one id '3'
        ' becomes 3.
        lectores = lectores.Substring(1, lectores.Length - 2)
        ' Each returned row supplies the ip, puerto and tipo that the connect, list, delete and
        ' write calls below use for that reader.
        dtlec = creardatatablews("marcadores.listar?val1=" & lectores)
        For i As Integer = 0 To dtlec.Rows.Count - 1
            bIsConnected = con_lector(dtlec.Rows(i)("ip"), dtlec.Rows(i)("puerto"), dtlec.Rows(i)("tipo"))
            ' The users are listed from the reader just connected, and the list is read into the
            ' merged table before that reader is cleared.
            dtusulector = listarusulector(dtlec.Rows(i)("tipo"))

            For j As Integer = 0 To dtusulector.Rows.Count - 1
                ' These are reset for every user so a fingerprint index or template from the
                ' previous row is not carried over.
                Ind_Huella2 = 0
                Huella2 = ""
                If Not dtusulector.Rows(j)("Id Trabajador") Is Nothing Or Not dtusulector.Rows(j)("Id Trabajador") = "" Then
                    Try
                        If (Not dtusulector.Rows(j)("Ind Huella") Is Nothing) Or (Not dtusulector.Rows(j)("Ind Huella").ToString = "") Then
                            ' Only a non-empty numeric Ind Huella is converted; anything else
                            ' leaves the index at 0.
                            If Not dtusulector.Rows(j)("Ind Huella").ToString = "" And IsNumeric(dtusulector.Rows(j)("Ind Huella")) Then
                                Ind_Huella2 = Convert.ToInt32(dtusulector.Rows(j)("Ind Huella"))
                            End If
                        End If
                        If Not dtusulector.Rows(j)("Huella2") Is Nothing Then Huella2 = dtusulector.Rows(j)("Huella2")
                        ' A row whose DNI already stands in the Nombre column is skipped, so a
                        ' user stored on several readers is added only once. Quotes are doubled
                        ' so a name like O'Neil stays a valid Select filter.
                        If dtusugeenral.Select("Nombre = '" & dtusulector.Rows(j)("DNI").ToString.Replace("'", "''") & "'").Length = 0 Then
                            ' Id Trabajador takes the user's position in the merged list, and
                            ' every merged user is marked active.
                            dtusugeenral.Rows.Add(dtusugeenral.Rows.Count.ToString, dtusulector.Rows(j)("DNI"), Ind_Huella2, Huella2, dtusulector.Rows(j)("Contraseña"), "Si")
                        End If
                    Catch ex As Exception
                        ' An error on one user is reported in a message box, and the loop then
                        ' goes on with the next user.
                        MsgBox("Error: " + ex.Message, MsgBoxStyle.Exclamation, "error")
                    End Try
                End If
            Next
            ' Deleting happens straight after collecting, before any reader is written. If the
            ' method stops between the two loops, the readers stay empty.
            borrarusulector(dtusulector, dtlec.Rows(i)("ip"), dtlec.Rows(i)("puerto"), dtlec.Rows(i)("tipo"))
            bIsConnected = discon_lector(dtlec.Rows(i)("tipo"))
        Next
        ' The write-back starts only after every reader has been read and cleared, so each reader
        ' receives the whole merged list, including users that came from other readers. Readers
        ' that fail to connect here are skipped.
        For i As Integer = 0 To dtlec.Rows.Count - 1
            If con_lector(dtlec.Rows(i)("ip"), dtlec.Rows(i)("puerto"), dtlec.Rows(i)("tipo")) Then
                tableusu_to_lector(dtusugeenral, dtlec.Rows(i)("ip"), dtlec.Rows(i)("puerto"), dtlec.Rows(i)("tipo"))
                bIsConnected = discon_lector(dtlec.Rows(i)("tipo"))
            End If
        Next
    End Sub


    Private Sub btnsaveconfjor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsaveconfjor.Click
        ' Users whose nivel is neither "1" nor "2" are stopped before any command is sent.
        If nivel <> "1" And nivel <> "2" Then MsgBox("No tiene privilegios para modificar", MsgBoxStyle.Exclamation, Title) : Exit Sub

        ' The spin-box value is sent unchanged as the new detection time.
        ejecutarcomandows("paramdeteccion.updseg&val1=" & NumericUpDown1.Value.ToString, " Tiempo de deteccion actualizado")
        MsgBox(msg, MsgBoxStyle.Information, Title)
    End Sub

    Private Sub chkallgrid_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkallgrid.CheckedChanged
        ' Ticking paints every grid row light green, and unticking resets every row to white.
        If chkallgrid.Checked = True Then
            For i As Integer = 0 To DataGridView1.RowCount - 1
                DataGridView1.Rows(i).DefaultCellStyle.BackColor = Color.LightGreen
            Next
        Else
            For i As Integer = 0 To DataGridView1.RowCount - 1
                DataGridView1.Rows(i).DefaultCellStyle.BackColor = Color.White
            Next
        End If
    End Sub

    Private Sub btncolor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncolor.Click

        Dim resultado As DialogResult = ColorDialog1.ShowDialog()

        ' Any result other than Cancel applies the chosen colour, so cancelling keeps the panel's
        ' current colour.
        If Not resultado = Windows.Forms.DialogResult.Cancel Then
            Panel2.BackColor = ColorDialog1.Color
        End If
    End Sub

    Private Sub btnlimittardanza_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnlimittardanza.Click
        If nivel <> "1" And nivel <> "2" Then MsgBox("No tiene privilegios para modificar", MsgBoxStyle.Exclamation, Title) : Exit Sub

        ' A company must be chosen whose id is above zero. The limit is sent as val2 and the
        ' company id as val1.
        If Not cboempresa.SelectedValue Is Nothing AndAlso cboempresa.SelectedValue > 0 Then
            ejecutarcomandows("configuracion.updlimite&val2=" & NumericUpDown2.Value.ToString & "&val1=" & cboempresa.SelectedValue.ToString, "Tiempo limite de tardanza actualizado")
        Else
            MsgBox("Debe Seleccionar una empresa", MsgBoxStyle.Exclamation, Title) : Exit Sub
        End If
        ' This is reached only after the command was sent; the early exits above return without
        ' it.
        MsgBox(msg, MsgBoxStyle.Information, Title)
    End Sub

    Private Sub ParametrosDelSistemaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ParametrosDelSistemaToolStripMenuItem.Click
        configuracion_usu.Show()
    End Sub

    Private Sub DataGridView1_Sorted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataGridView1.Sorted
        If DataGridView1.Rows.Count <= 0 Then Exit Sub
        ' The refill runs only when the grid holds the user listing (codusuario first, a Fecha
        ' Nac. column) and the current row has a code.
        If DataGridView1.Columns(0).HeaderText = "codusuario" And DataGridView1.Columns.Contains("Fecha Nac.") And Not Convert.ToString(DataGridView1.CurrentRow.Cells(0).Value) = "" Then
            For Each row As DataGridViewRow In DataGridView1.Rows
                ' Each display column is taken from its companion "2" column, but only when that
                ' column holds text.
                If DataGridView1.Columns.Contains("Sexo2") Then If row.Cells("Sexo2").Value <> "" Then row.Cells("Sexo").Value = row.Cells("Sexo2").Value
                If DataGridView1.Columns.Contains("Estado Civ.2") Then If row.Cells("Estado Civ.2").Value <> "" Then row.Cells("Estado Civ.").Value = row.Cells("Estado Civ.2").Value
                If DataGridView1.Columns.Contains("Cargo2") Then If row.Cells("Cargo2").Value <> "" Then row.Cells("Cargo").Value = row.Cells("Cargo2").Value
                If DataGridView1.Columns.Contains("Cargo2") Then If row.Cells("Activo2").Value <> "" Then row.Cells("Activo").Value = row.Cells("Activo2").Value
                If DataGridView1.Columns.Contains("Fecha Nac.2") Then If row.Cells("Fecha Nac.2").Value <> "" Then row.Cells("Fecha Nac.").Value = row.Cells("Fecha Nac.2").Value
                ' An asigfam value of 1 ticks the Asig.Fam. cell; other values leave it as it is.
                If DataGridView1.Columns.Contains("asigfam") Then If row.Cells("asigfam").Value <> "" AndAlso row.Cells("asigfam").Value = 1 Then row.Cells("Asig.Fam.").Value = True

                ' The end-date colouring of the listing is applied again.
                marcarvencimiento(row)
                ' Rows without an Id Trabajador keep their Huella cell untouched.
                If Not row.Cells("Id Trabajador").Value Is Nothing AndAlso Not row.Cells("Id Trabajador").Value.ToString = "" Then
                    ' Huella shows SI when reading <id> returns any text, and NO when it
                    ' returns nothing.
                    If Len(leerhuellaws(row.Cells("Id Trabajador").Value.ToString & "")) > 0 Then
                        row.Cells("Huella").Value = "SI"
                    Else
                        row.Cells("Huella").Value = "NO"
                    End If
                End If
            Next
        End If
    End Sub

    Private Sub btnimportar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnimportar.Click
        If nivel <> "1" And nivel <> "2" Then MsgBox("No tiene privilegios para modificar", MsgBoxStyle.Exclamation, Title) : Exit Sub

        ' These checks run in order: there must be rows, at least three columns, and a chosen
        ' import type.
        If DataGridView1.Rows.Count <= 0 Then MsgBox("No hay registros para cargar", MsgBoxStyle.Exclamation, Title) : Exit Sub
        If DataGridView1.Columns.Count < 3 Then MsgBox("Formato Invalido") : Exit Sub
        If rdbhextras.Checked = False And rdbasist.Checked = False And rdbformatoLyz.Checked = False Then MsgBox("No ha seleccionado un archivo para importar", MsgBoxStyle.Exclamation, Title) : Exit Sub
        ' importacion horas extras
        If rdbhextras.Checked Then
            ' The overtime and attendance imports both look rows up by Id Trabajador, so the
            ' column must be present first.
            If Not DataGridView1.Columns.Contains("Id Trabajador") Then MsgBox("El formato no contiene la columna Id Trabajador", MsgBoxStyle.Exclamation, Title) : Exit Sub
            importar_horasextras()
            ' importacion de asistencia
        ElseIf rdbasist.Checked Then
            If Not DataGridView1.Columns.Contains("Id Trabajador") Then MsgBox("El formato no contiene la columna Id Trabajador", MsgBoxStyle.Exclamation, Title) : Exit Sub
            importar_asistencia()
        ElseIf rdbformatoLyz.Checked Then
            ' The Lima format path runs without the Id Trabajador check.
            importar_formatoLima()
        End If
        MsgBox("Se ha completado el proceso de importacion de asistencia", MsgBoxStyle.Information, "Cargar datos")
    End Sub

    Sub importar_asistencia()
        ' Fecha and Segundos are both read for every row below, so a file lacking either is
        ' rejected.
        If Not DataGridView1.Columns.Contains("Fecha") Or Not DataGridView1.Columns.Contains("Segundos") Then MsgBox("Formato Invalido", MsgBoxStyle.Exclamation, Title) : Exit Sub
        Dim idusu, fechahora As String
        Dim estado As String = "0"
        ' codusuario is created when missing so every row can take the code matched from
        ' dtusugral.
        If Not DataGridView1.Columns.Contains("codusuario") Then DataGridView1.Columns.Add("codusuario", "codusuario")
        For i As Integer = 0 To DataGridView1.RowCount - 1
            If dtusugral.Select("enrollnumber='" & DataGridView1.Rows(i).Cells("Id Trabajador").Value & "'").Length <> 0 Then
                ' The matched user's third field becomes codusuario. When no enrollnumber matches,
                ' the cell stays empty.
                DataGridView1.Rows(i).Cells("codusuario").Value = dtusugral.Select("enrollnumber='" & DataGridView1.Rows(i).Cells("Id Trabajador").Value & "'")(0).ItemArray(2)
            End If
        Next

        ' Only the first row's Fecha is checked; blank dates in later rows fail one by one in the
        ' loop.
        If Convert.ToString(DataGridView1.Rows(0).Cells("Fecha").Value) = "" Then MsgBox("El archivo no contiene Fechas", MsgBoxStyle.Exclamation, Title) : Exit Sub
        If Not DataGridView1.Columns.Contains("Observaciones") Then DataGridView1.Columns.Add("Observaciones", "Observaciones")
        ' Answering No leaves the added codusuario and Observaciones columns in place but writes
        ' nothing.
        If MsgBox("¿Confirma que desea cargar el archivo a la base de datos?", MsgBoxStyle.YesNo, "Cargar datos") = MsgBoxResult.No Then Exit Sub
        For i As Integer = 0 To DataGridView1.RowCount - 1
            ' The matched code is sent as val1, so an unmatched worker is inserted with an empty
            ' val1.
            estado = Convert.ToString(DataGridView1.Rows(i).Cells("codusuario").Value)
            idusu = Convert.ToString(DataGridView1.Rows(i).Cells("Id Trabajador").Value)
            ' The Segundos cell is passed as val4 exactly as it stands.
            fechahora = Convert.ToString(DataGridView1.Rows(i).Cells("Segundos").Value)
            Try
                ' A Fecha that cannot be converted throws, and the catch marks that row red with
                ' the error text.
                Dim fechah As Date = Convert.ToDateTime(DataGridView1.Rows(i).Cells("Fecha").Value)
                ' The lookup uses the same day for both bounds, so any record for this worker on
                ' that date counts as a duplicate.
                If creardatatablews("tiempoextra.lstte&val1=[ermnum." & idusu & "&val2=[fecrsub1." & fechah.ToString("dd/MM/yyyy") & "&val3=[fecrsub2." & fechah.ToString("dd/MM/yyyy")).Rows.Count = 0 Then
                    ' A new record is added with val5 fixed at 1, and the row is then shaded blue
                    ' with the returned msg in Observaciones.
                    ejecutarcomandows("tiempoextra.addte&val1=" & estado & "&val2=" & idusu & "&val3=" & fechah.ToString("dd/MM/yyyy") & "&val4=" & fechahora & "&val5=1", "view")
                    DataGridView1.Rows(i).DefaultCellStyle.BackColor = Color.FromArgb(1, 227, 254)
                    DataGridView1.Rows(i).Cells("Observaciones").Value = msg
                Else
                    ' Duplicate rows keep their colour and are only annotated.
                    DataGridView1.Rows(i).Cells("Observaciones").Value = "Registro repetido"
                End If
            Catch ex As Exception
                DataGridView1.Rows(i).DefaultCellStyle.BackColor = Color.FromArgb(231, 76, 60)
                DataGridView1.Rows(i).Cells("Observaciones").Value = ex.Message
            End Try
        Next
    End Sub


End Class
