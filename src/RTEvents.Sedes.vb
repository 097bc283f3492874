' Event handlers of the RTEvents form that list, add, edit and delete sede records, save a cargo
' name, and add jornada records, all through text commands sent with ejecutarcomandows and lookups
' read back as DataTables from creardatatablews. Every write handler first checks the shared nivel
' value, then validates the typed name with limitartextogridview, then sends its command, shows
' the shared msg text and refreshes the relevant list by calling the matching list handler
' directly. DataGridView1 is shared by the listings, so save and delete handlers read the key of
' whichever row is current.
Imports zkemkeeper
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports System.io
Partial Public Class RTEvents
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Saves the edited cargo name of the current grid row. Only nivel "1" or "2" may do this.
    ''' </summary>
    Private Sub btnguardarcargo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnguardarcargo.Click
        If Not (nivel = "1" Or nivel = "2") Then
            MsgBox("No tiene privilegios para modificar", MsgBoxStyle.Exclamation, Title)
            Exit Sub
        End If
        ' The update runs only when the grid has columns and at least one selected cell. The
        ' CurrentCell check then guards the CurrentRow reads below.
        If (DataGridView1.ColumnCount > 0) And (DataGridView1.SelectedCells.Count > 0) Then
            If DataGridView1.CurrentCell Is Nothing Then
                MsgBox("No ha seleccionado un registro", MsgBoxStyle.Exclamation, "Error")
                Exit Sub
            End If
            Dim codcargo As String, cargo As String, querytextlimitvalid As String
            codcargo = Convert.ToString(DataGridView1.CurrentRow.Cells("ID_Cargo").Value)
            cargo = Convert.ToString(DataGridView1.CurrentRow.Cells("Cargo").Value)
            ' A non-empty result means the name broke the allowed-character rule, and the returned
            ' text is placed inside the warning.
            querytextlimitvalid = limitartextogridview("[0-9a-zA-ZñÑáéíóúÁÉÍÓÚ ]", cargo, 2, 100, 0)
            If Not querytextlimitvalid = "" Then
                MsgBox("Se ha detectado" & querytextlimitvalid & " en la columna Nombre de cargo, por favor revisar")
                Exit Sub
            End If
            ' Nothing is sent when either the name or the ID_Cargo value is empty. The command
            ' carries the name as val1 and the code as val2.
            If Not (cargo = "") And Not (codcargo = "") Then
                ejecutarcomandows("cargos.updcargo&val1=" & cargo & "&val2=" & codcargo, "Cargo actualizado")
                MsgBox(msg, MsgBoxStyle.Information, "Guardando Datos")
                btnlstcargo_Click(sender, e)
            End If
        End If
    End Sub

    Private Sub btnlistarsedes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnlistarsedes.Click
        ' llenardatagrid returns the row count as text. That count is shown in the label and then
        ' compared numerically to decide whether to reconfigure the grid.
        Dim registros As String = llenardatagrid(DataGridView1, creardatatablews("sedes.listsed"))
        label1.Text = "Total de registros " & registros
        If registros > 0 Then
            allbuttondisable()
            btnborrarsedes.Enabled = True
            btnguardarsedes.Enabled = True
            ' These steps look up columns by name, so the sedes.listsed result has to contain
            ' codsede, Sede and "Lector asociado".
            DataGridView1.Columns("codsede").Visible = False
            DataGridView1.Columns("Lector asociado").ReadOnly = True
            DataGridView1.Columns("Lector asociado").Width = 130
            DataGridView1.Columns("Sede").Width = 130
            DataGridView1.Columns("Sede").HeaderText = "Nombre de sede"

            ' The third cell by position, not by name, is styled blue and underlined on every row.
            ' This depends on the column order the listing returns.
            For i As Int16 = 0 To DataGridView1.Rows.Count - 1 Step 1
                DataGridView1.Rows(i).Cells(2).Style.ForeColor = Color.Blue
                DataGridView1.Rows(i).Cells(2).Style.Font = New Font(DataGridView1.Font, FontStyle.Underline)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Adds a sede and can link it to the readers checked in chelstmarcadores2. Validation order
    ''' is: permission, empty name, duplicate lookup, minimum length of 2, then the character rule.
    ''' </summary>
    Private Sub btnagsedes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnagsedes.Click
        If Not (nivel = "1" Or nivel = "2") Then
            MsgBox("No tiene privilegios para modificar", MsgBoxStyle.Exclamation, Title)
            Exit Sub
        End If
        If txtagsede.Text = "" Then
            MsgBox("Ingrese el nombre de la Sede", MsgBoxStyle.Exclamation, "Agregando Sede")
            Exit Sub
        End If
        ' A name is treated as repeated if the lookup returns any row at all.
        If creardatatablews("sedes.lstsedes&val1=[sede." & txtagsede.Text & "&val2=[likearg]").Rows.Count.ToString > 0 Then
            MsgBox("Nombre de Sede repetido", MsgBoxStyle.Exclamation, "Agregando Sede")
            Exit Sub
        End If
        If txtagsede.Text.Length < 2 Then
            MsgBox("La longitud minima del nombre de sede es de 2 carateres", MsgBoxStyle.Exclamation, "Agregando Sede")
            Exit Sub
        End If
        Dim querytextlimitvalid As String, codsede As String, marcadores As String, marcado As String
        querytextlimitvalid = limitartextogridview("[0-9a-zA-ZñÑáéíóúÁÉÍÓÚ ]", txtagsede.Text, 2, 100, 0)
        If querytextlimitvalid <> "" Then
            MsgBox("se ha detectado" & querytextlimitvalid & " en el Nombre de la sede, por favor revisar", MsgBoxStyle.Exclamation, Title)
            Exit Sub
        End If
        codsede = "" : marcadores = "" : marcado = ""
        ' The sede is created with an empty val2, and reader links are added afterwards as a
        ' separate command.
        ejecutarcomandows("sedes.addsed&val1=" & txtagsede.Text & "&val2=", "Sede agregada")
        ' Each checked item exposes a Row, and the value in its second column is collected. For
        ' checked values 3 and 7 this builds "3,7,", which the TrimEnd turns into "3,7".
        For i As Integer = 0 To chelstmarcadores2.CheckedItems.Count - 1 Step 1
            marcadores = marcadores & chelstmarcadores2.CheckedItems(i).Row.ItemArray(1).ToString & ","
        Next
        marcadores = marcadores.TrimEnd(",")
        If marcadores <> "" Then
            Try
                ' The code used for the links is taken from the first row of sedes.ultcodsede. A
                ' lookup that returns no rows also ends up in the Catch.
                codsede = creardatatablews("sedes.ultcodsede").Rows(0)("codsede").ToString
            Catch ex As Exception
                ' If the code lookup fails, readers are not linked.
                codsede = ""
            End Try
            If codsede <> "" Then
                ' Every checked reader is linked in one command by passing the comma list after
                ' the "[inarg." prefix.
                ejecutarcomandows("marcadorxsede.addmarcxsed&codsed=" & codsede & "&idmar=[inarg." & marcadores, "Sede agregada")
            End If
        End If
        ' msg is shown once, after the last command sent, so it reflects whichever command ran
        ' last.
        MsgBox(msg, MsgBoxStyle.Information, "Guardando Datos")
        btnlistarsedes_Click(sender, e)    'REFRESCA EL LISTADO DE SEDES 
    End Sub

    Private Sub btnborrarsedes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnborrarsedes.Click
        If Not (nivel = "1" Or nivel = "2") Then
            MsgBox("No tiene privilegios para borrar", MsgBoxStyle.Exclamation, Title)
            Exit Sub
        End If
        ' Confirmation is asked before the grid is checked for rows or a current cell.
        If MsgBox("¿Confirma que desea borrar la sede selecionada?", MsgBoxStyle.YesNo, "Eliminando") = MsgBoxResult.Yes Then
            If DataGridView1.Rows.Count > 0 Then
                If DataGridView1.CurrentCell Is Nothing Then
                    MsgBox("No ha seleccionado un registro", MsgBoxStyle.Exclamation, "Error")
                    Exit Sub
                End If
                ' The sede row goes first, then its reader links. Both commands read codsede from
                ' the same current row before the list is refreshed.
                ejecutarcomandows("sedes.dlsed&codsed=" & Convert.ToString(DataGridView1.CurrentRow.Cells("codsede").Value), "Sede eliminada") 'elimina la sede
                ejecutarcomandows("marcadorxsede.dlmarcxsed2&codsed=" & Convert.ToString(DataGridView1.CurrentRow.Cells("codsede").Value), "Sede eliminada") 'borra los marcadores de la sede
                MsgBox(msg, MsgBoxStyle.Information, "Borrando datos")
                btnlistarsedes_Click(sender, e)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Saves the current sede row. Pending reader changes are applied first, and the name is
    ''' updated after them.
    ''' </summary>
    Private Sub btnguardarsedes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnguardarsedes.Click
        If Not (nivel = "1" Or nivel = "2") Then
            MsgBox("No tiene privilegios para modificar", MsgBoxStyle.Exclamation, Title)
            Exit Sub
        End If
        If (DataGridView1.ColumnCount > 0) And (DataGridView1.SelectedCells.Count > 0) Then
            If DataGridView1.CurrentCell Is Nothing Then
                MsgBox("No ha seleccionado un registro", MsgBoxStyle.Exclamation, "Error")
                Exit Sub
            End If
            Dim codsede As String, nombresede As String, marcaxsede As String(), marcadores As String()
            Dim querytextlimitvalid As String
            codsede = Convert.ToString(DataGridView1.CurrentRow.Cells("codsede").Value)
            nombresede = Convert.ToString(DataGridView1.CurrentRow.Cells("Sede").Value)
            querytextlimitvalid = limitartextogridview("[0-9a-zA-ZñÑáéíóúÁÉÍÓÚ ]", nombresede, 2, 100, 0)
            If querytextlimitvalid <> "" Then
                MsgBox("Se ha detectado" & querytextlimitvalid & " en la columna Nombre de sede, por favor revisar")
                Exit Sub
            End If
            If DataGridView1.Columns.Contains("upd_marcadxsede") Then
                If Not DataGridView1.CurrentRow.Cells("upd_marcadxsede").Value Is Nothing Then
                    ' The cell text has the form "adds|removes", with comma-separated reader ids
                    ' on each side. For "4,5|2", addmarcxsed is sent once for 4 and once for 5,
                    ' and dlmarcxsed is sent once with "[inarg.2".
                    marcaxsede = DataGridView1.CurrentRow.Cells("upd_marcadxsede").Value.ToString.Split("|".ToCharArray)
                    If Not marcaxsede(0) = "" Then 'INSERTAR
                        marcadores = marcaxsede(0).Split(",".ToCharArray)
                        For Each marcador As String In marcadores
                            ejecutarcomandows("marcadorxsede.addmarcxsed&codsed=" & codsede & "&idmar=" & marcador, "view")
                        Next
                    End If
                    ' The length test covers text with no "|" at all, where only the add part
                    ' exists.
                    If marcaxsede.Length > 1 AndAlso Not marcaxsede(1) = "" Then 'DELETE
                        ejecutarcomandows("marcadorxsede.dlmarcxsed&codsed=" & codsede & "&idmar=[inarg." & marcaxsede(1), "view")
                    End If
                End If
            End If

            ' Reader changes above are sent whatever these values are. Only the rename and the
            ' refresh require both the name and the code to be non-empty.
            If Not (nombresede = "") And Not (codsede = "") Then
                ejecutarcomandows("sedes.updmarcxsed&nom=" & nombresede & "&codsed=" & codsede, "Sede actualizada")
                MsgBox(msg, MsgBoxStyle.Information, "Guardando Datos")
                btnlistarsedes_Click(sender, e)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Despite its name, this handles Click. Every click clears the binding and reloads the sede
    ''' list with the sede and codsede columns, passing "Todas" as the extra text.
    ''' </summary>
    Private Sub cbosede_DropDown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbosede.Click
        cbosede.DataSource = Nothing
        llenarcbo_id(cbosede, creardatatablews("sedes.lstsedes&val1=[nullarg]&val2=[nullarg]"), "sede", "codsede", True, 0, "Todas")
    End Sub

    ''' <summary>
    ''' With no Handles clause, this runs only if it is attached with AddHandler. When the text is
    ''' empty, the combo is rebound to an empty DataTable.
    ''' </summary>
    Private Sub cbosede_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If cbosede.Text = "" Then
            llenarcbo_id(cbosede, New DataTable, "sede", "codsede", True, 0, "Todas")
        End If
    End Sub
    Private Sub btnagjornada_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnagjornada.Click
        ' The checkbox state becomes "1" or "0" and is sent as val4.
        Dim autobreak As String = "0"
        If chkautobreak.Checked = True Then
            autobreak = "1"
        End If
        ' Adding a jornada is also allowed for nivel "3", unlike the sede and cargo handlers.
        If Not (nivel = "1" Or nivel = "2" Or nivel = "3") Then
            MsgBox("No tiene privilegios para modificar", MsgBoxStyle.Exclamation, Title)
            Exit Sub
        End If
        If cbonomjornada.Text = "" Then
            MsgBox("Ingrese el nombre de Jornada", MsgBoxStyle.Exclamation, "Agregar Jornada")
            Exit Sub
        End If
        If cbonomjornada.Text.Length < 2 Then
            MsgBox("La longitud minima es de 2 carateres", MsgBoxStyle.Exclamation, "Agregando Feriado")
            Exit Sub
        End If
        ' Text that matches an entry already loaded in the list (in any case) counts as repeated.
        If cbonomjornada.FindStringExact(cbonomjornada.Text) >= 0 Then
            MsgBox("Nombre de jornada repetido", MsgBoxStyle.Exclamation, "Agregar Jornada")
            Exit Sub
        End If
        Dim codjor As String, defjornada As DataTable, querytextlimitvalid As String, strnomjor2 As String
        querytextlimitvalid = limitartextogridview("[0-9a-zA-ZñÑáéíóúÁÉÍÓÚ ]", cbonomjornada.Text, 2, 100, 0)
        If Not querytextlimitvalid = "" Then
            MsgBox("se ha detectado" & querytextlimitvalid & " en el Nombre de la jornada, por favor revisar", MsgBoxStyle.Exclamation, Title)
            Exit Sub
        End If
        ' codjor holds "]" so that the lookup after saving ends with "[codjor.]".
        strnomjor2 = cbonomjornada.Text : codjor = "]"
        If cbonomjornada.Text.Contains("-") Then
            ' For a name like "12-Mañana", the part before the first "-" is "12", which is
            ' numeric. The name is then compared with both codnom and nombre of every existing
            ' jornada.
            If IsNumeric(Microsoft.VisualBasic.Left(cbonomjornada.Text, InStr(1, cbonomjornada.Text, "-") - 1)) Then
                defjornada = creardatatablews("jornadas.lstjor&val1=[nullarg]&val2=[nullarg]")
                For int As Integer = 0 To defjornada.Rows.Count - 1 Step 1
                    If defjornada.Rows(int)("codnom") = cbonomjornada.Text Or defjornada.Rows(int)("nombre") = cbonomjornada.Text Then
                        MsgBox("Nombre de jornada repetido", MsgBoxStyle.Exclamation, "Agregar Jornada")
                        Exit Sub
                    End If
                Next
            End If
        End If

        ' val2 is the interval index plus one, so the first entry sends 1. val3 packs Panel2's
        ' colour as A|R|G|B; opaque red, for example, sends "255|255|0|0".
        ejecutarcomandows("jornadas.addjor&val1=" & strnomjor2 & "&val2=" & cbointervalo.SelectedIndex + 1 & "&val3=" & Panel2.BackColor.A & "|" & Panel2.BackColor.R & "|" & Panel2.BackColor.G & "|" & Panel2.BackColor.B & "&val4=" & autobreak, "Jornada agregada")
        MsgBox(msg, MsgBoxStyle.Information, "Agregar Jornada")
        ' The combo is reloaded first. Its text is then set to the codnom of the first row found
        ' for the saved name, and the jornada list is refreshed.
        cbonomjornada_DropDown(sender, e)
        strnomjor2 = creardatatablews("jornadas.lstjor&val1=[nomjor." & strnomjor2 & "&val2=[codjor." & codjor).Rows(0)("codnom")
        cbonomjornada.Text = strnomjor2
        btnlstjornada_Click(sender, e)    'REFRESCA EL LISTADO DE jornadas 
    End Sub

    Private Sub cbonomjornadadet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbonomjornadadet.Click
        ' Items are cleared before llenarcbo refills them, so repeated clicks do not add duplicate
        ' entries.
        cbonomjornadadet.Items.Clear()
        llenarcbo(cbonomjornadadet, creardatatablews("tipjornada.lisnomtipjor"), "", False)
    End Sub

    Private Sub cbonomjornada_DropDown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbonomjornada.DropDown
        ' The DataSource is cleared before rebinding, so each drop-down reloads jornadas with the
        ' codnom and codjornada columns and "Seleccione" as the extra text.
        cbonomjornada.DataSource = Nothing
        llenarcbo_id(cbonomjornada, creardatatablews("jornadas.lstjor&val1=[nullarg]&val2=[nullarg]"), "codnom", "codjornada", True, 0, "Seleccione")
    End Sub

End Class
