' Lists workers on the RTEvents form, either from the web-service database or from one biometric
' reader, and marks rows whose contract has ended or is close to ending. It also imports a worker
' or only a fingerprint, and deletes workers from the checked readers and from the database. The
' list button either calls listarusubd or opens the single checked reader, reads it and closes it;
' it then colours every row and calls marcarvencimiento when the all-rows box is off. listarusubd
' builds a query string from the company, site, area and worker filters and fills DataGridView1.
' It then inserts editable columns that take their values from hidden columns whose names end in
' 2. Deletion depends on the grid, the checked readers and the all-rows box together.
Imports System.Data.SqlClient
Imports System.Net.Mail
Imports zkemkeeper
Imports System.IO.Ports
Imports System.Media
Imports System.Runtime.InteropServices

Partial Public Class RTEvents
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' One of the two radio buttons must be chosen. The database path needs no reader, while the
    ''' reader path needs exactly one checked reader.
    ''' </summary>
    Public Sub btnlistarusuarios_Click(sender As Object, e As EventArgs) Handles btnlistarusuarios.Click
        If rdbbd.Checked = False And rdblector.Checked = False Then
            MsgBox("No ha seleccionado un opcion", MsgBoxStyle.Exclamation, Title)
            Exit Sub
        End If
        If rdbbd.Checked = True Then
            'CONSULTA BD()
            listarusubd()
            'lector es la columna que devuele la consulta anterior
            If DataGridView1.Columns.Contains("Marcador") Then
                ' The database listing returns the reader under Marcador, and only its header text
                ' is changed here.
                DataGridView1.Columns("Marcador").HeaderText = "Lector"
            End If
            ''CONSULTA FH11 FH4
        ElseIf rdblector.Checked = True Then
            ' The checked list is bound to this table, and connection data is read from Rows(x) by
            ' list index. The list order must therefore match the table's row order.
            Dim dtmarcadores As DataTable = chelstmarcadores.DataSource
            If chelstmarcadores.CheckedIndices.Count = 0 Then
                MsgBox("No ha seleccionado un marcador", MsgBoxStyle.Exclamation, Title)
                Exit Sub
            ElseIf chelstmarcadores.CheckedIndices.Count > 1 Then
                MsgBox("Debe seleccionar solo 1 marcador", MsgBoxStyle.Exclamation, Title)
                Exit Sub
            End If
            For x = 0 To chelstmarcadores.Items.Count - 1
                If chelstmarcadores.GetItemCheckState(x) = CheckState.Checked Then
                    'validar si nombre de item existe en el datatable
                    If dtmarcadores.Select("nombre like '" & chelstmarcadores.GetItemText(chelstmarcadores.Items(x)).Replace("'", "''") & "'").Length <> 0 Then
                        ' The grid is replaced only after a successful connection. Otherwise the
                        ' earlier contents stay and the loop moves on.
                        If con_lector(dtmarcadores.Rows(x).Item("ip"), dtmarcadores.Rows(x).Item("puerto"), dtmarcadores.Rows(x).Item("tipo")) = True Then
                            DataGridView1.DataSource = Nothing
                            ' Unbound columns inserted by listarusubd survive a DataSource change,
                            ' so the columns are cleared before the reader's data is bound.
                            DataGridView1.Columns.Clear()
                            DataGridView1.DataSource = listarusulector(dtmarcadores.Rows(x).Item("tipo"))
                            If DataGridView1.Columns.Contains("Id Trabajador") Then
                                DataGridView1.Columns("Id Trabajador").HeaderText = "Id Trabajador"
                            End If
                            If DataGridView1.Columns.Contains("Huella2") Then
                                DataGridView1.Columns("Huella2").Visible = False
                            End If
                            If DataGridView1.Columns.Contains("Nombre") Then
                                DataGridView1.Columns("Nombre").Visible = False
                            End If
                            btnborrarusulector.Enabled = True
                            chelstmarcadores.SetItemChecked(x, False)
                            ' After the reader is read, its item is unchecked and the result of
                            ' disconnecting is kept in the form-level bIsConnected.
                            bIsConnected = discon_lector(dtmarcadores.Rows(x).Item("tipo"))
                        End If
                    End If
                End If
            Next
        End If


        'validacion para vencimientos
        For i = 0 To DataGridView1.RowCount - 1
            ' With the all-rows box checked, every row turns light green and expiry marking is
            ' skipped. Otherwise each row is reset to white first, so the red or orange from
            ' marcarvencimiento is the only highlight.
            If chkallgrid.Checked = True Then
                DataGridView1.Rows(i).DefaultCellStyle.BackColor = Color.LightGreen
            Else
                DataGridView1.Rows(i).DefaultCellStyle.BackColor = Color.White
            End If
            If chkallgrid.Checked = False Then
                'validacion de fecha cese
                marcarvencimiento(DataGridView1.Rows(i))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Marks a worker row by its contract end date, in the listing and again after a sort.
    ''' </summary>
    Private Sub marcarvencimiento(ByVal fila As DataGridViewRow)
        ' Only grids that carry the hidden Fecha Cese2 column are checked. The reader listing
        ' normally lacks it, so its rows stay white.
        If DataGridView1.Columns.Contains("Fecha Cese2") Then
            If fila.Cells("Fecha Cese2").Value <> "" Then
                ' The text must be in dd/MM/yyyy form, or ParseExact throws.
                Dim fechacese As Date = Date.ParseExact(fila.Cells("Fecha Cese2").Value, "dd/MM/yyyy", Nothing)
                ' Date.Now carries the time of day while the parsed date is midnight, so on the
                ' end date itself the contract already counts as expired.
                If Date.Now > fechacese Then
                    fila.Cells("Observaciones").Value = "| El contrato ha vencido"
                    fila.DefaultCellStyle.BackColor = Color.Red
                Else
                    ' DateDiff by day counts day boundaries. An end date four days ahead gives
                    ' dias = 4, which is under 6, so the row turns orange; six days ahead gives 6
                    ' and leaves the row unmarked.
                    Dim dias As Long = DateDiff(DateInterval.Day, Date.Now, fechacese)
                    If dias < 6 Then
                        fila.DefaultCellStyle.BackColor = Color.Orange
                        fila.Cells("Observaciones").Value = "| El contrato esta por vencer"
                    End If
                End If
            End If
        End If
    End Sub

    Public Sub listarusubd()
        ' Filters are appended to this command name as name=[value pieces, and the whole string
        ' goes to creardatatablews.
        Dim query = "usuarios.listusu2"
        If cboempresa.SelectedValue IsNot Nothing Then
            ' A selected id above 0 makes the join inner and filters on that id, while 0 keeps a
            ' left join with an empty filter. For example, company 3 gives
            ' &jnemp=[joininner&jnwhereemp=[joinemp.3, and company 0 gives
            ' &jnemp=[joinleft&jnwhereemp=[joinemp.].
            query = query & "&jnemp=[" & IIf(cboempresa.SelectedValue > 0, "joininner", "joinleft")
            query = query & "&jnwhereemp=[joinemp." & IIf(cboempresa.SelectedValue = 0, "]", cboempresa.SelectedValue.ToString)
        Else
            query += "&jnemp=[joinleft"
            query += "&jnwhereemp=[joinemp.]"
        End If
        If cbosede.SelectedValue IsNot Nothing Then

            ' Site follows the same rule as company: an id above 0 gives an inner join filtered on
            ' that id.
            query = query & "&jnsed=[" & IIf(cbosede.SelectedValue > 0, "joininner", "joinleft")
            query = query & "&jnwheresede=[joinsede." & IIf(cbosede.SelectedValue = 0, "]", cbosede.SelectedValue.ToString)
        Else
            query += "&jnsed=[joinleft"
            query += "&jnwheresede=[joinsede.]"
        End If
        If cboagarea.SelectedValue IsNot Nothing Then
            ' Area follows the same rule as company and site.
            query = query & "&jnar=[" & IIf(cboagarea.SelectedValue > 0, "joininner", "joinleft")
            query = query & "&jnwherear=[joinarea." & IIf(cboagarea.SelectedValue = 0, "]", cboagarea.SelectedValue.ToString)
        Else
            query += "&jnar=[joinleft"
            query += "&jnwherear=[joinarea.]"
        End If
        If cbotrabajador.Text <> "Seleccione" And cbotrabajador.Text <> "" Then
            If cbotrabajador.Text.Contains("-") Then
                ' Only the code before the first hyphen is kept, so "1234-Perez" becomes
                ' codusu.1234.
                query = query & "&usu=[codusu." & Microsoft.VisualBasic.Left(cbotrabajador.Text, InStr(1, cbotrabajador.Text, "-", CompareMethod.Binary) - 1)
            Else
                query = query & "&usu=[codusu." & cbotrabajador.Text
            End If
        Else
            ' When no worker is picked, the fixed value codusu.1] is sent.
            query += "&usu=[codusu.1]"
        End If
        ' llenardatagrid returns the row count, which is held as a string and compared numerically
        ' with 0. An empty result exits before any column setup.
        Dim registros As String = llenardatagrid(Me.DataGridView1, creardatatablews(query))
        If registros = 0 Then
            Exit Sub
        End If
        label1.Text = "Total de registros " & registros


        ' These lookups assume the service returned every named column; a missing one throws.
        DataGridView1.Columns("codusuario").Visible = False
        DataGridView1.Columns("Id Trabajador").Width = 110
        DataGridView1.Columns("Nombre").Width = 80
        DataGridView1.Columns("Ind Huella").Width = 80
        DataGridView1.Columns("Contraseña").Width = 80
        DataGridView1.Columns("Huella").Width = 60
        DataGridView1.Columns("Id Trabajador").HeaderText = "Id Trabajador"
        DataGridView1.Columns("DNI").HeaderText = "DOI"
        ' For levels above 2, the salary column is hidden.
        If nivel > 2 Then
            If DataGridView1.Columns.Contains("Sueldo") Then
                DataGridView1.Columns("Sueldo").Visible = False
                DataGridView1.Columns("Sueldo").ReadOnly = True
            End If
        End If
        DataGridView1.Columns("Ind Huella").ReadOnly = True
        DataGridView1.Columns("Sede").ReadOnly = True
        DataGridView1.Columns("Area").ReadOnly = True
        DataGridView1.Columns("Empresa").ReadOnly = True
        DataGridView1.Columns("Marcador").ReadOnly = True
        DataGridView1.Columns("Sueldo").ReadOnly = True
        DataGridView1.Columns("Contrato").ReadOnly = True
        DataGridView1.Columns("Fecha Ing.").ReadOnly = True
        DataGridView1.Columns("Fecha Cese").ReadOnly = True
        ' Each hide runs only if every earlier column in the chain exists, so the chain stops at
        ' the first missing one.
        If DataGridView1.Columns.Contains("Sexo2") Then
            DataGridView1.Columns("Sexo2").Visible = False
            If DataGridView1.Columns.Contains("Estado Civ.2") Then
                DataGridView1.Columns("Estado Civ.2").Visible = False
                If DataGridView1.Columns.Contains("Fecha Nac.2") Then
                    DataGridView1.Columns("Fecha Nac.2").Visible = False
                    If DataGridView1.Columns.Contains("Cargo2") Then
                        DataGridView1.Columns("Cargo2").Visible = False
                        If DataGridView1.Columns.Contains("Activo2") Then
                            DataGridView1.Columns("Activo2").Visible = False
                            If DataGridView1.Columns.Contains("asigfam") Then
                                DataGridView1.Columns("asigfam").Visible = False
                            End If
                        End If
                    End If
                End If
            End If
        End If
        'datagrid sexo,estcivil,cargos,estado usuario editable
        allbuttondisable()

        ' These two buttons are re-enabled after allbuttondisable has turned everything off.
        btnborrarusulector.Enabled = True
        btnguardarus.Enabled = True
        'añadiendo columna check box
        Dim objchkfam As New DataGridViewCheckBoxCell
        Dim colchkfam As New DataGridViewColumn(objchkfam)
        colchkfam.HeaderText = "Asig.Fam."
        colchkfam.Name = "Asig.Fam."
        ' Insert positions count columns already inserted, because each Insert shifts later
        ' columns to the right. So Activo at 21 lands after the five columns inserted before it.
        DataGridView1.Columns.Insert(7, colchkfam)
        'objeto sexo
        Dim objcbosexo As New DataGridViewComboBoxCell
        Dim objcboestcivil As New DataGridViewComboBoxCell
        Dim objcbocargo As New DataGridViewComboBoxCell
        Dim objcboactivo As New DataGridViewComboBoxCell
        ' Each combo cell is filled from a web-service list with a Seleccione entry, and the
        ' columns built below use these cells as templates.
        llenarcbodatagrid(creardatatablews("sexo.lissxo"), objcbosexo, True, "Seleccione", 0, "")
        llenarcbodatagrid(creardatatablews("estcivil.lisestc"), objcboestcivil, True, "Seleccione", 0, "")
        llenarcbodatagrid(creardatatablews("cargos.lstcargo2"), objcbocargo, True, "Seleccione", 0, "")
        llenarcbodatagrid_id(creardatatablews("estadousuario.listestusu"), objcboactivo, "descripcion", "codigo", False, "1", "Seleccione")
        'objeto fecha de nacimiento
        Dim objfechanac As New CalendarColumn
        objfechanac.HeaderText = "Fecha Nac."
        objfechanac.Name = "Fecha Nac."
        ' The calendar column holds the editable birth date that is copied from Fecha Nac.2
        ' further down.
        DataGridView1.Columns.Insert(8, objfechanac)
        'fin objeto fecha de nacimiento

        Dim colcboSexo As New DataGridViewColumn(objcbosexo)
        colcboSexo.HeaderText = "Sexo"
        colcboSexo.Name = "Sexo"
        DataGridView1.Columns.Insert(9, colcboSexo)
        Dim colcboestcivil As New DataGridViewColumn(objcboestcivil)
        colcboestcivil.HeaderText = "Estado Civ."
        colcboestcivil.Name = "Estado Civ."
        DataGridView1.Columns.Insert(10, colcboestcivil)
        Dim colcbocargo As New DataGridViewColumn(objcbocargo)
        colcbocargo.HeaderText = "Cargo"
        colcbocargo.Name = "Cargo"
        DataGridView1.Columns.Insert(11, colcbocargo)
        Dim colcboactivo As New DataGridViewColumn(objcboactivo)
        colcboactivo.HeaderText = "Activo"
        colcboactivo.Name = "Activo"
        DataGridView1.Columns.Insert(21, colcboactivo)
        'objeto imagen
        Dim objimage As New DataGridViewImageColumn
        ' The icon is loaded from img\doc.png under the application folder, and Image.FromFile
        ' throws if that file is absent.
        Dim img As Image = Image.FromFile(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "img", "doc.png"))
        objimage.Image = img
        DataGridView1.Columns.Add(objimage)
        objimage.HeaderText = "Firma"
        objimage.Name = "Firma"
        ' marcarvencimiento writes to Observaciones, so the column is added when the service did
        ' not return it.
        If Not DataGridView1.Columns.Contains("Observaciones") Then
            DataGridView1.Columns.Add("Observaciones", "Observaciones")
        End If

        'validar llenado de los cbo en datagridview
        For Each dr As DataGridViewRow In DataGridView1.Rows

            'validando sexo2
            If DataGridView1.Columns.Contains("Sexo2") Then
                ' Values are copied from the hidden columns ending in 2 into the editable columns,
                ' so the combos and calendar show stored data. Empty values leave the cell at its
                ' default.
                If dr.Cells("Sexo2").Value <> "" Then
                    dr.Cells("Sexo").Value = dr.Cells("Sexo2").Value
                End If
            End If
            'validando estado civ2
            If DataGridView1.Columns.Contains("Estado Civ.2") Then
                If dr.Cells("Estado Civ.2").Value <> "" Then
                    dr.Cells("Estado Civ.").Value = dr.Cells("Estado Civ.2").Value
                End If
            End If
            'validando cargo2
            If DataGridView1.Columns.Contains("Cargo2") Then
                If dr.Cells("Cargo2").Value <> "" Then
                    dr.Cells("Cargo").Value = dr.Cells("Cargo2").Value
                End If
            End If
            'validando activo2
            If DataGridView1.Columns.Contains("Cargo2") Then
                If dr.Cells("Activo2").Value <> "" Then
                    dr.Cells("Activo").Value = dr.Cells("Activo2").Value
                End If
            End If
            'validando fecha nac2
            If DataGridView1.Columns.Contains("Fecha Nac.2") Then
                If dr.Cells("Fecha Nac.2").Value <> "" Then
                    dr.Cells("Fecha Nac.").Value = dr.Cells("Fecha Nac.2").Value
                End If
            End If
            'validando asignacion familiar
            If DataGridView1.Columns.Contains("asigfam") Then
                ' Convert.ToString keeps DBNull and empty values away from the comparison with 1.
                If Convert.ToString(dr.Cells("asigfam").Value) <> "" Then
                    ' Only a stored value of 1 ticks the family-allowance box; any other value
                    ' leaves it clear.
                    If dr.Cells("asigfam").Value = 1 Then
                        dr.Cells("Asig.Fam.").Value = True
                    End If
                End If
            End If

            'Estilos
            dr.Cells("Nombre").Style.ForeColor = Color.Blue
            ' These cells are drawn blue and underlined, which changes only their appearance.
            dr.Cells("Nombre").Style.Font = New Drawing.Font(DataGridView1.Font, FontStyle.Underline)
            dr.Cells("Contrato").Style.ForeColor = Color.Blue
            dr.Cells("Contrato").Style.Font = New Drawing.Font(DataGridView1.Font, FontStyle.Underline)
            dr.Cells("Sueldo").Style.ForeColor = Color.Blue
            dr.Cells("Sueldo").Style.Font = New Drawing.Font(DataGridView1.Font, FontStyle.Underline)
            dr.Cells("Fecha Ing.").Style.ForeColor = Color.Blue
            dr.Cells("Fecha Ing.").Style.Font = New Drawing.Font(DataGridView1.Font, FontStyle.Underline)
            dr.Cells("Fecha Cese").Style.ForeColor = Color.Blue
            dr.Cells("Fecha Cese").Style.Font = New Drawing.Font(DataGridView1.Font, FontStyle.Underline)

            dr.Cells("Sede").Style.ForeColor = Color.Blue
            dr.Cells("Sede").Style.Font = New Drawing.Font(DataGridView1.Font, FontStyle.Underline)
            dr.Cells("Area").Style.ForeColor = Color.Blue
            dr.Cells("Area").Style.Font = New Drawing.Font(DataGridView1.Font, FontStyle.Underline)
            dr.Cells("Empresa").Style.ForeColor = Color.Blue
            dr.Cells("Empresa").Style.Font = New Drawing.Font(DataGridView1.Font, FontStyle.Underline)

        Next

    End Sub
    ''' <summary>
    ''' The full path returns the error text when the template is empty and an empty string
    ''' otherwise, even though the worker is still added. The fingerprint-only path returns either
    ''' the error or a fixed success text.
    ''' </summary>
    Public Function importarusuario(ByVal enrollnum As String, ByVal dni As String, ByVal nombr As String, ByVal passw As String, ByVal solohuella As Boolean, ByVal consmb As Boolean, ByVal indhue As String, Optional ByVal huella As String = "") As String
        Dim msg As String = ""
        If huella = "" Then
            msg &= "Error: Huella invalida o en blanco"
        End If
        ' In the fingerprint-only path, the template is written and the worker's fingerprint flag
        ' is set to 1; the worker record itself is not added. An empty template writes nothing.
        If solohuella = True Then
            If msg <> "" Then Return msg
            escribirhuellaws(enrollnum, huella)
            ' val1=1 sets the fingerprint flag for the worker whose enroll number is passed in
            ' val2.
            ejecutarcomandows("usuarios.updhuella&val1=1&val2=" & enrollnum, "")
            Return "Se Actualizo huella"
        Else
            ' In the full path, the template is written even when empty, and this happens before
            ' the worker record is added.
            escribirhuellaws(enrollnum, huella)
            Dim op
            op = "&val1=" & enrollnum & "&val2=" & dni & "&val3=" & nombr
            ' An empty optional value is sent as a nullarg marker instead of a blank parameter.
            If passw = "" Then
                op += "&val4=[nullarg"
            Else
                op += "&val4=" & passw
            End If
            If indhue <> "" Then
                op += "&val5=" & indhue
            Else
                op += "&val5=[nullarg]"
            End If
            ' val6 is 1 only when consmb is set and a template was given; otherwise it is sent as
            ' nullarg.
            If consmb = True AndAlso Not huella = "" Then
                op += "&val6=1"
            Else
                op += "&val6=[nullarg]"
            End If
            ejecutarcomandows("usuarios.addusu2" & op, "Trabajador agregado")
        End If
        Return msg
    End Function
    Private Sub btnborrarusulector_Click(sender As Object, e As EventArgs) Handles btnborrarusulector.Click
        ' Only levels 1 and 2 may delete, and here nivel is compared as text.
        If nivel = "1" Or nivel = "2" Then
            Dim dtunilector As DataTable

            Dim b As String = ""
            Dim c As String = ""
            Dim vardtunilector As Integer = 0
            'creando el dtunilector
            dtunilector = New DataTable
            dtunilector.Clear()
            ' This two-column table is replaced inside the reader loop by datatable_from_griduser
            ' whenever a reader is checked.
            dtunilector.Columns.Add("Id Trabajador", GetType(System.String))
            dtunilector.Columns.Add("Ind Huella", GetType(System.String))
            ' A failed grid validation stops the method before any confirmation or deletion.
            If validardatagrid(Me.DataGridView1, Me.chkallgrid.Checked) = False Then
                Exit Sub
            End If
            'pidiendo permiso,mensaje
            If chelstmarcadores.CheckedItems.Count <= 0 Then
                c = "se eliminara(n) trabajador(es) de la Base de datos desea continuar?"
            Else
                c = "se eliminara(n) trabajador(es) del Lector y BD desea continuar?"
            End If
            If MsgBox(c, MsgBoxStyle.YesNo, "Eliminando") = MsgBoxResult.No Then
                Exit Sub
            End If
            'borrando usuarios del biometrico
            For x = vardtunilector To chelstmarcadores.CheckedItems.Count - 1
                'obtener el total de filas q teiene 1 item chekado
                If chelstmarcadores.CheckedItems.Item(x).Row.ItemArray.Length > 0 Then
                    dtunilector = datatable_from_griduser(chkallgrid.Checked, False)
                    ' For each checked reader, the list of workers is rebuilt from the grid. The
                    ' connection values are taken from positions 2, 3 and 4 of the bound row, so
                    ' the reader table's column order must not change.
                    borrarusulector(dtunilector, chelstmarcadores.CheckedItems.Item(x).Row.ItemArray(2), chelstmarcadores.CheckedItems.Item(x).Row.ItemArray(3), chelstmarcadores.CheckedItems.Item(x).Row.ItemArray(4))
                End If
            Next
            'borrando usuarios de la bd
            If DataGridView1.Columns.Contains("Id Trabajador") Then
                For Each dr As DataGridViewRow In DataGridView1.Rows
                    ' All rows are deleted when the all-rows box is checked, otherwise only the
                    ' current row, and each deletion is its own service call. CurrentRow must
                    ' exist when the box is clear.
                    If chkallgrid.Checked = True OrElse dr.Index = DataGridView1.CurrentRow.Index Then
                        'mandar parametro querystring idtrabajador
                        ejecutarcomandows("usuarios.delusu&val1=" & Convert.ToString(dr.Cells("Id Trabajador").Value), "Trabajadores eliminados")
                    End If
                Next
            End If
            ' The form's general worker table is reloaded so that later uses see the deletions.
            Me.dtusugral = creardatatablews("usuarios.listusu")
            ' msg here is the form-level message, not a local of this method.
            MsgBox(msg, MsgBoxStyle.OkOnly, "Eliminando")
            If chkallgrid.Checked = True Then
                chkallgrid.Checked = False
            End If
            For x = 0 To chelstmarcadores.Items.Count - 1
                chelstmarcadores.SetItemChecked(x, False)
            Next
            ' Only the current grid row is removed from the display, even when every row was
            ' deleted from the database.
            DataGridView1.Rows.RemoveAt(DataGridView1.CurrentRow.Index)
        Else
            MsgBox("No tiene privilegios para borrar", MsgBoxStyle.Exclamation, Title)
        End If
    End Sub
End Class
