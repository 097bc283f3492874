Partial Module Module1
    Public inimsg As DateTime
    Public mINI As New cIniArray
    ''' <summary>
    ''' Character table used by cambiartexto and regretexto, which swap each character for the one
    ''' four places before or after it here, so changing the order or length of this string changes
    ''' how every stored value reads back.
    ''' </summary>
    Public diccionario As String = "`^¨Ç;<>?@$-AaBbCcDdEeFfGgHhIiJjKkLlMmNnOoPpQqRrSsTtUuVvWwXxYyZz1234567890#!_.+`^¨Ç"
    Public timemsg As Short = 5
    ''' <summary>
    ''' Default only; leerconexion replaces it with the Webservice value from configuracion.ini.
    ''' </summary>
    Public urlbasews As String = "http://203.0.113.10:37002/velmetec/efnwsBiometrixPS/"
    ''' <summary>
    ''' The three fragments below end in "=" so a value can be appended straight after them.
    ''' </summary>
    Public consulta As String = "api.php?method="
    Public ophuella As String = "ophuella.php?idusu="
    Public opfile As String = "opfile.php?nfile="

    Public debug As Boolean = False
    Public idlogin As String
    Public rutafirma As String
    Public nivel As String
    Public modoDeteccionAsistencia As Short = 0

    ''' <summary>
    ''' All of these are String; leerconexion fills the path and SMB credential fields.
    ''' </summary>
    Public cusu, msg, strComputer, strUsername, strPassword, ruta, rutahuella, rutajustif As String
    Public usumail, passmail, hostmail, portmail, sslmail, corenvmail As String
    Public Title As String = "VeltaVia"

    ''' <summary>
    ''' Form1 is shown without blocking, and Application.Run ties the message loop to Form2, so
    ''' closing Form2 ends the program while closing Form1 does not.
    ''' </summary>
    Sub Main()
        Form1.Show()
        Application.Run(Form2)
    End Sub

    ''' <summary>
    ''' Shows the text on the button for about segundos seconds and then hides it again. The loop
    ''' pumps messages with DoEvents so the form keeps repainting, and it sleeps 500 ms per pass, so
    ''' the wait overshoots by up to half a second (5 gives roughly 5 to 5.5 s). The declaration has
    ''' no return type, so the True is returned as Object.
    ''' </summary>
    Public Function mostrarmensaje(btn As Button, mensaje As String, Optional segundos As Short = 5)
        Dim inicio As Object = DateTime.Now
        Dim limite As Object = DateTime.Now.AddSeconds(segundos)
        btn.Text = mensaje
        btn.Visible = True
        btn.Show()
        btn.Refresh()
        ' The loop ends at the first check made after limite.
        While inicio <= limite
            Application.DoEvents()
            System.Threading.Thread.Sleep(500)
            inicio = DateTime.Now
        End While
        btn.Visible = False
        Return True
    End Function

    Public Sub leerconexion()
        ' The file is read from next to the executable. Each value falls back to "" when IniGet
        ' gives its default.
        Dim file As String = Application.StartupPath & "\configuracion.ini"
        urlbasews = mINI.IniGet(file, "Conexion", "Webservice", "")
        ' Host, user and both passwords are run through regretexto, so in the file they are
        ' written in the shifted form that cambiartexto produces.
        strComputer = regretexto(mINI.IniGet(file, "Aut_smb", "win_host", ""))
        strUsername = regretexto(mINI.IniGet(file, "Aut_smb", "win_us", ""))
        strPassword = regretexto(mINI.IniGet(file, "Aut_smb", "win_ps", ""))
        rutahuella = mINI.IniGet(file, "Ruta_smb", "Huella", "")
        ruta = mINI.IniGet(file, "Ruta_smb", "Boleta", "")
        rutajustif = mINI.IniGet(file, "Ruta_smb", "Carpeta", "")
        usumail = mINI.IniGet(file, "Aut_smtp", "mail_us", "")
        passmail = regretexto(mINI.IniGet(file, "Aut_smtp", "mail_ps", ""))
        hostmail = mINI.IniGet(file, "Aut_smtp", "mail_host", "")
        portmail = mINI.IniGet(file, "Aut_smtp", "mail_prt", "")
        sslmail = mINI.IniGet(file, "Aut_smtp", "mail_ssl", "")
        corenvmail = mINI.IniGet(file, "Aut_smtp", "mail_env", "")
        Dim dbgTexto As String = mINI.IniGet(file, "Comportamiento", "DbgApp", "")
        ' An empty value means debug stays off. Any other text goes through CBool, so it has to
        ' read as a Boolean or a number.
        debug = (dbgTexto <> "") AndAlso CBool(dbgTexto)

        ' Text that is not a number, or a number that does not fit in a Short, throws and is
        ' swallowed, so the mode keeps its previous value (0 at start).
        Try
            modoDeteccionAsistencia = Convert.ToInt32(mINI.IniGet(file, "Comportamiento", "ModoDeteccion", ""))
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Fills the dictionary only when it holds at most one entry, so a repeat call does not add
    ''' everything again. The key comes from column codigo and the value from column display. A key
    ''' that repeats in the table makes Add throw.
    ''' </summary>
    Public Sub llenardict(dict As Dictionary(Of String, String), dt2 As DataTable, Optional codigo As Short = 0, Optional display As Short = 1)
        If dict.Count <= 1 Then
            For a As Integer = 0 To dt2.Rows.Count - 1
                dict.Add(dt2.Rows(a)(codigo), dt2.Rows(a)(display))
            Next
        End If
    End Sub

    ''' <summary>
    ''' Adds column 0 of every row as an item. When a second column exists, a row is checked when
    ''' that column equals 1. With one column every item is unchecked. Any failure is written to the
    ''' monthly efnlog file through escribirlog instead of being raised.
    ''' </summary>
    Public Sub llenarchklstbox(cbox As CheckedListBox, dt2 As DataTable)
        Dim checkb As Boolean = False
        If cbox.Items.Count <= 1 Then
            Try
                For a As Integer = 0 To dt2.Rows.Count - 1
                    If dt2.Columns.Count > 1 Then
                        If dt2.Rows(a)(1) = 1 Then
                            checkb = True
                        Else
                            checkb = False
                        End If
                    End If
                    cbox.Items.Add(dt2.Rows(a)(0), checkb)
                Next
            Catch ex As Exception
                escribirlog(My.Application.Info.DirectoryPath + "\efnlog", "error:" + ex.Message)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' With two or more columns the list is bound to the table, so item a is row a. Rows whose
    ''' selected column equals "1" are then checked by that index. With one column the values are
    ''' added as plain items.
    ''' </summary>
    Public Sub llenarchklstbox_id(cbox As CheckedListBox, dt2 As DataTable, display As String, value As String, Optional selected As String = "")
        ' A list that already has more than one item is taken as filled and left alone.
        If cbox.Items.Count > 1 Then
            Exit Sub
        End If
        Dim checkb As Boolean = False
        If dt2.Columns.Count > 1 Then
            cbox.DataSource = dt2
            cbox.DisplayMember = display
            cbox.ValueMember = value
            If selected <> "" Then
                For a As Integer = 0 To dt2.Rows.Count - 1
                    If dt2.Rows(a)(selected) = "1" Then
                        cbox.SetItemChecked(a, True)
                    End If
                Next
            End If
        Else
            For a As Integer = 0 To dt2.Rows.Count - 1
                If dt2.Rows(a)(0) IsNot Nothing Then
                    cbox.Items.Add(dt2.Rows(a)(0))
                End If
            Next
        End If


    End Sub

    ''' <summary>
    ''' Adds the named display column, or column 0 when none is given, as plain items. It skips the
    ''' work if the box already has more than one item.
    ''' </summary>
    Public Sub llenarcbo(cbox As ComboBox, dt2 As DataTable, Optional display As String = "", Optional autocom As Boolean = False)
        If cbox.Items.Count > 1 Then
            Exit Sub
        End If
        For a As Integer = 0 To dt2.Rows.Count - 1
            If display <> "" Then
                If dt2.Rows(a)(0) IsNot Nothing Then
                    cbox.Items.Add(dt2.Rows(a)(display))
                End If
            Else
                If dt2.Rows(a)(0) IsNot Nothing Then
                    cbox.Items.Add(dt2.Rows(a)(0))
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Binds the combo to a table with a placeholder row first, so a caller can spot "no choice
    ''' made" by its value (blankval, "1" by default). Nothing happens when the table is empty or
    ''' the combo already has items.
    ''' </summary>
    Public Sub llenarcbo_id(cbox As ComboBox, dt2 As DataTable, display As String, value As String, Optional blank As Boolean = True, Optional blankval As String = "1", Optional blankdisplay As String = "Seleccione")
        If dt2.Rows.Count <= 0 Then
            Exit Sub
        End If

        If cbox.Items.Count > 0 Then
            Exit Sub
        End If

        Dim fila = dt2.NewRow()
        ' A one-column list (display = value, e.g. jornadaxusuario.lstjxugr) is bound as it is too.
        If dt2.Columns.Count > 1 OrElse dt2.Columns.Contains(display) AndAlso display = value Then
            fila(display) = blankdisplay
            fila(value) = blankval
            If blank = True Then
                ' The placeholder goes into the caller's own table at index 0. Every row index the
                ' caller holds afterwards is shifted by one.
                dt2.Rows.InsertAt(fila, 0)
            End If
            cbox.DataSource = dt2
            cbox.DisplayMember = display
            cbox.ValueMember = value
        Else
            ' Otherwise the combo is bound to a separate two-column table that holds only the
            ' placeholder (its value column is Short), or no rows when blank is False.
            Dim dtBlank As New DataTable
            Dim fila2 = dtBlank.NewRow()
            dtBlank.Columns.Add(display, GetType(String))
            dtBlank.Columns.Add(value, GetType(Short))

            fila2(display) = blankdisplay
            fila2(value) = blankval
            If blank = True Then
                dtBlank.Rows.InsertAt(fila2, 0)
            End If
            cbox.DataSource = dtBlank
            cbox.DisplayMember = display
            cbox.ValueMember = value
        End If


    End Sub

    ''' <summary>
    ''' Because cbox is ByRef, the caller's variable may afterwards point to a new CeldaComboLista
    ''' cell. The caller must place that cell in the grid for the items set here to show. A table
    ''' with several columns is bound with the placeholder inserted into dt2 itself. A single column
    ''' is copied in as plain items after the placeholder text.
    ''' </summary>
    Public Sub llenarcbodatagrid_id(dt2 As DataTable, ByRef cbox As DataGridViewComboBoxCell, display As String, value As String, Optional blank As Boolean = True, Optional blankval As String = "1", Optional blankdisplay As String = "Seleccione")
        ' A cell that already has more than one item is left as it is.
        If cbox.Items.Count > 1 Then
            Exit Sub
        End If
        ' The caller's cell becomes one that shows the name and stores the code under Mono too.
        If TypeOf cbox IsNot CeldaComboLista Then cbox = New CeldaComboLista With {.FlatStyle = cbox.FlatStyle}

        Dim fila = dt2.NewRow()
        If dt2.Columns.Count > 1 Then
            fila(display) = blankdisplay
            fila(value) = blankval
            If blank = True Then
                dt2.Rows.InsertAt(fila, 0)
            End If
            cbox.DataSource = dt2
            cbox.DisplayMember = display
            cbox.ValueMember = value
        Else
            cbox.Items.Add(blankdisplay)
            For a As Integer = 0 To dt2.Rows.Count - 1
                If dt2.Rows(a)(0) IsNot Nothing Then
                    cbox.Items.Add(dt2.Rows(a)(0))
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Appends items without clearing first, so a second call repeats them. namerowdisplay, when
    ''' given, wins over the column index indxrowdisplay.
    ''' </summary>
    Public Sub llenarcbodatagrid(dt2 As DataTable, cbox As DataGridViewComboBoxCell, Optional blank As Boolean = True, Optional blankdisplay As String = "Seleccione", Optional indxrowdisplay As Short = 0, Optional namerowdisplay As String = "")
        If blank = True Then
            cbox.Items.Add(blankdisplay)
        End If

        For a As Integer = 0 To dt2.Rows.Count - 1
            If namerowdisplay <> "" Then
                cbox.Items.Add(dt2.Rows(a)(namerowdisplay))
            Else
                cbox.Items.Add(dt2.Rows(a)(indxrowdisplay))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Binds the table directly, so edits in the grid go into dt2. The result is the row count. A
    ''' table with no columns or no rows clears the grid and returns 0.
    ''' </summary>
    Public Function llenardatagrid(dgView As DataGridView, dt2 As DataTable) As Integer
        Dim total As Integer = 0
        If dt2.Columns.Count <= 0 Then
            dgView.DataSource = Nothing
            dgView.Columns.Clear()
            Return 0
        End If
        If dt2.Rows.Count <= 0 Then
            dgView.DataSource = Nothing
            dgView.Columns.Clear()
            Return 0
        End If

        dgView.DataSource = Nothing
        ' Under Mono the current cell outlives the rows Columns.Clear removes, and leaving it then
        ' throws; it is let go first (also in llenardatagrid2).
        dgView.CurrentCell = Nothing
        dgView.Columns.Clear()
        dgView.DataSource = dt2

        total = dt2.Rows.Count
        If total > 0 Then
            dgView.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        End If

        Return total

    End Function

    ''' <summary>
    ''' Copies values into an unbound grid cell by cell, turning DBNull into "", so the grid no
    ''' longer tracks dt2. An empty table still gets its columns and returns 0.
    ''' </summary>
    Public Function llenardatagrid3(dgView As DataGridView, dt2 As DataTable) As Integer
        Dim total As Integer = 0
        dgView.DataSource = Nothing
        dgView.Columns.Clear()
        dgView.Rows.Clear()
        dgView.SuspendLayout()
        Dim countrow As Integer = 0

        Dim arreglospr As String() = New String(dt2.Columns.Count) {}

        For Each columns As DataColumn In dt2.Columns
            dgView.Columns.Add(columns.ColumnName, columns.ColumnName)
        Next

        For Each row As DataRow In dt2.Rows
            ' Rows are added one at a time, and countrow follows the index of the row just added.
            dgView.Rows.Add()
            For Each columns As DataColumn In dt2.Columns
                If row(columns) Is DBNull.Value Then
                    dgView.Rows(countrow).Cells(columns.ColumnName).Value = ""
                Else
                    dgView.Rows(countrow).Cells(columns.ColumnName).Value = row(columns)
                End If
            Next
            countrow += 1
        Next

        total = dt2.Rows.Count
        If total > 0 Then
            dgView.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        End If

        dgView.ResumeLayout()

        Return total

    End Function

    ''LLENAR UN DATAGRID CON UN TABLE
    Public Function llenardatagrid2(dgView As DataGridView, dt2 As DataTable) As Integer
        If dt2.Rows.Count > 0 Then
            dgView.SuspendLayout()

            'Eliminamos todas las filas y columnas
            dgView.DataSource = Nothing
            dgView.CurrentCell = Nothing
            dgView.Columns.Clear()
            dgView.Rows.Clear()
            Dim total As Integer = 0
            For Each columns As DataColumn In dt2.Columns
                dgView.Columns.Add(columns.ColumnName, columns.ColumnName)
            Next

            'Creamos una lista de filas y las llenamos
            Dim filas As New List(Of DataGridViewRow)

            For Each row As DataRow In dt2.Rows
                Dim gridRow As New DataGridViewRow()
                ' CreateCells shapes the new row after the columns just added, so cell x lines up
                ' with table column x.
                gridRow.CreateCells(dgView)

                For x As Integer = 0 To dt2.Columns.Count - 1
                    gridRow.Cells(x).Value = row(x)
                Next

                filas.Add(gridRow)
            Next

            dgView.Rows.AddRange(filas.ToArray())

            total = dt2.Rows.Count
            If total > 0 Then
                dgView.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
            End If

            dgView.ResumeLayout()

            Return total
        End If

    End Function

    ''' <summary>
    ''' Appends one line per call to a monthly file: the name gets the year and month plus ".txt".
    ''' The line holds a 12-hour timestamp with AM/PM, a tab, then the text.
    ''' </summary>
    Public Sub escribirlog(archivo As String, texto As String)
        archivo += Now.ToString("yyyy-MM") + ".txt"
        Dim texto0 = Now.ToString("dd/MM/yyyy hh:mm:ss tt") + vbTab & texto
        Dim sw As System.IO.StreamWriter
        If System.IO.File.Exists(archivo) Then
            sw = New System.IO.StreamWriter(archivo, True)
        Else
            sw = System.IO.File.CreateText(archivo)
        End If
        sw.WriteLine(texto0)
        sw.Close()
        sw = Nothing
    End Sub

    ''' <summary>
    ''' Case-insensitive substring search over each item's display text. An empty search string
    ''' matches any item, so it returns True whenever the combo has items.
    ''' </summary>
    Public Function ComboBoxContieneStringEnDisplay(comboBox As ComboBox, searchString As String) As Boolean
        For Each item As Object In comboBox.Items
            Dim displayText As String = comboBox.GetItemText(item)
            ' Verificar si el texto del elemento contiene la cadena de búsqueda.
            If displayText.ToLower().Contains(searchString.ToLower()) Then
                Return True
            End If
        Next

        Return False
    End Function

    ''' <summary>
    ''' Unlike escribirlog, this replaces the whole file with the one line each time.
    ''' </summary>
    Public Sub escribirtxt(archivo As String, texto As String)
        archivo += ".txt"
        Dim sw As System.IO.StreamWriter
        If System.IO.File.Exists(archivo) Then
            sw = New System.IO.StreamWriter(archivo, False)
        Else
            sw = System.IO.File.CreateText(archivo)
        End If
        sw.WriteLine(texto)
        sw.Close()
        sw = Nothing
    End Sub

    ''' <summary>
    ''' Replaces each character with the one four places earlier in diccionario, so "C" becomes "A".
    ''' Characters not in diccionario are dropped. regretexto shifts four places later, so for
    ''' characters away from the ends of the table each one undoes the other.
    ''' </summary>
    Public Function cambiartexto(pass0 As String) As String
        Dim letra As String
        Dim pass = ""
        For a As Integer = 1 To Len(pass0)
            For c As Integer = 1 To Len(diccionario)
                letra = Mid(pass0, a, 1)
                If letra = Mid(diccionario, c, 1) Then
                    pass = pass & Mid(diccionario, c - 4, 1)
                End If
            Next
        Next
        Return pass
    End Function

    Public Function regretexto(pass0 As String) As String
        Dim letra As String
        Dim pass = ""
        For a As Integer = 1 To Len(pass0)
            For c As Integer = 1 To Len(diccionario)
                letra = Mid(pass0, a, 1)
                If letra = Mid(diccionario, c, 1) Then
                    pass = pass & Mid(diccionario, c + 4, 1)
                End If
            Next
        Next
        Return pass
    End Function


    ''' <summary>
    ''' Values that do not parse as Integer, such as "" or "3.5", are skipped. Negative values never
    ''' replace the starting 0.
    ''' </summary>
    Public Function ObtenerMaximo(dt As DataTable, nombreColumna As String) As Integer
        ' Starts at 0, so an empty table gives 0 (the first new code is then 1).
        Dim maximo As Integer = 0

        ' Iterar a través de las filas en el DataTable
        For Each fila As DataRow In dt.Rows
            ' Obtener el valor de la columna y compararlo con el máximo
            Dim valorActual As Integer
            If Integer.TryParse(fila(nombreColumna).ToString(), valorActual) Then
                If valorActual > maximo Then
                    maximo = valorActual
                End If
            End If
        Next

        Return maximo
    End Function


    '    -----------------------
    '  comparador de tablas
    '-----------------------

    '    Descripción del problema
    '    Se tiene el objetivo de guardar en una tabla en base de datos los siguientes casos:

    '    Se debe guardar los registros de la Tabla B que tengan un valor distinto en una de las columnas pre - definidas comparadas con los de la Tabla A.
    '    Se debe guardar los registros de la Tabla B que no existen en la Tabla A. Cualquier conjunto de valores no distinto será tomado como nuevo.
    '    Si el registro existe en la Tabla A y B, sólo debe tener no comparado.
    '    Si el registro esta en la tabla A y no en la B, debe insertarse con un valor de delete.
    '    Datos de entrada
    '    Tabla A
    '    Tabla B
    '    Columnas de comparación
    '    Columna de actualización

    '    Datos de salida
    '    Tabla C que contiene:
    '    Todos los registros que se deberan insertar (con valor delete, nothing).

    '    Reglas de negocio
    '    Si no se definió la columna de actualización, esta será igual

    '    Se deberán calcular los 4 casos descritos a continuación:

    '    Se debe guardar los registros de la Tabla B que tengan un valor distinto en una de las columnas pre - definidas comparadas con los de la Tabla A.
    '    Se debe guardar los registros de la Tabla B que no existen en la Tabla A.Cualquier conjunto de valores no distinto será tomado como nuevo.

    '    Si el registro existe en la Tabla A y B, sólo debe tener no comparado.

    '    Si el registro esta en la tabla A y no en la B, debe insertarse con un valor de delete.

    'dt1:ramos   dt2:asignaciondetalle
    Public Function compararParaDB(dt1 As DataTable, dt2 As DataTable, indxcampos() As Integer, Optional indxactualizar As Short = 0) As DataTable
        If dt1.Rows.Count <= 0 And dt2.Rows.Count <= 0 Then
            Return New DataTable

        End If
        Dim where As String = ""
        Dim count, i, j As Short
        Dim fila As Integer
        count = 0
        ' count ends as the highest key index, which is checked against dt2's column count.
        For Each val As Integer In indxcampos
            count = Math.Max(count, val)
        Next
        ' A dt2 with no columns takes dt1's column names, all as String, so the key checks below
        ' can run.
        If dt2.Columns.Count = 0 Then
            For Each col As DataColumn In dt1.Columns
                dt2.Columns.Add(col.ColumnName, GetType(String))
            Next
        End If
        If dt2.Columns.Count < count Then
            MsgBox("El Numero de columnas no puede ser menos a: " & count.ToString, MsgBoxStyle.Exclamation, Title)
            Return New DataTable
        End If

        ' A dt1 with no columns and no rows means everything is new, so every dt2 row is INSERT.
        If dt1.Columns.Count <= 0 And dt1.Rows.Count <= 0 Then
            dt2.Columns.Add("observacion", GetType(String))
            For m As Integer = 0 To dt2.Rows.Count - 1

                dt2.Rows(m)("observacion") = "INSERT"
            Next
            Return dt2
        End If

        dt2.Columns.Add("observacion", GetType(String))
        dt1.Columns.Add("observacion", GetType(String))

        ' Key columns must have the same names at the same indexes in both tables, or nothing is
        ' compared.
        For i = 0 To indxcampos.Length - 1
            If dt2.Columns(indxcampos(i)).ColumnName <> dt1.Columns(indxcampos(i)).ColumnName Then
                MsgBox("Las tablas no tienen similitud en las columna N: " & i.ToString, MsgBoxStyle.Exclamation, Title)
                Return New DataTable
            End If
        Next
        '--- recorrer la infmacion de dt2 para verifica si existe en dt1 ----
        For fila = 0 To dt2.Rows.Count - 1
            For j = 0 To indxcampos.Length - 1
                ' Builds a DataTable.Select filter such as "codigo = '5' AND nombre = 'O''Brien'".
                ' String values get their quotes doubled. Integer and DateTime values use plain
                ' ToString. Other types use invariant culture so decimals keep a dot.
                If dt2.Columns(indxcampos(j)).DataType = GetType(String) Then where = where & dt2.Columns(indxcampos(j)).ColumnName & " = '" & dt2.Rows(fila)(dt2.Columns(indxcampos(j)).ColumnName).ToString.Replace("'", "''") & "'"
                If dt2.Columns(indxcampos(j)).DataType = GetType(Integer) Then where = where & dt2.Columns(indxcampos(j)).ColumnName & " = '" & dt2.Rows(fila)(dt2.Columns(indxcampos(j)).ColumnName).ToString & "'"
                If dt2.Columns(indxcampos(j)).DataType = GetType(DateTime) Then where = where & dt2.Columns(indxcampos(j)).ColumnName & " = '" & dt2.Rows(fila)(dt2.Columns(indxcampos(j)).ColumnName).ToString & "'"
                If dt2.Columns(indxcampos(j)).DataType IsNot GetType(String) AndAlso dt2.Columns(indxcampos(j)).DataType IsNot GetType(Integer) AndAlso dt2.Columns(indxcampos(j)).DataType IsNot GetType(DateTime) Then where = where & dt2.Columns(indxcampos(j)).ColumnName & " = '" & Convert.ToString(dt2.Rows(fila)(dt2.Columns(indxcampos(j)).ColumnName), System.Globalization.CultureInfo.InvariantCulture).Replace("'", "''") & "'"

                If j < indxcampos.Length - 1 Then where = where & " AND "
            Next

            If dt1.Select(where).Length > 0 Then
                ' An empty codusuarioaut in dt2 is filled from the matching dt1 row. This requires
                ' dt1 to have that column.
                If dt2.Columns.Contains("codusuarioaut") AndAlso dt2.Rows(fila)("codusuarioaut").ToString = "" Then
                    dt2.Rows(fila)("codusuarioaut") = dt1.Select(where)(0).ItemArray(dt1.Columns("codusuarioaut").Ordinal)
                End If
                If indxactualizar > 0 Then

                    If dt1.Select(where)(0).ItemArray(indxactualizar) = dt2.Rows(fila)(indxactualizar) Then
                        dt2.Rows(fila)("observacion") = "NOTHING"
                    Else
                        dt2.Rows(fila)("observacion") = "UPDATE"
                    End If
                Else
                    dt2.Rows(fila)("observacion") = "UPDATE"
                End If
            Else
                dt2.Rows(fila)("observacion") = "INSERT"
            End If
            ' where is reset here because the next row builds its filter by appending.
            where = ""
        Next

        ' Second pass over dt1: each key is quoted and escaped the same way whatever its type.
        For fila = 0 To dt1.Rows.Count - 1
            For j = 0 To indxcampos.Length - 1
                where = where & dt1.Columns(indxcampos(j)).ColumnName & " = '" & dt1.Rows(fila)(dt1.Columns(indxcampos(j)).ColumnName).ToString.Replace("'", "''") & "'"
                If j < indxcampos.Length - 1 Then where = where & " AND "
            Next
            If dt2.Select(where).Length = 0 Then
                dt1.Rows(fila)("observacion") = "DELETE"
                ' The new dt2 row takes dt1's values by position, so both tables need the same
                ' column order. It also carries observacion = "DELETE", since that was just set on
                ' the dt1 row.
                Dim var As Object = dt2.Rows.Add()
                var.ItemArray = dt1.Rows(fila).ItemArray
            End If
            where = ""
        Next

        Return dt2
    End Function

    ''' <summary>
    ''' Shows the matching message and returns False on the first failed check: no rows, no columns,
    ''' then (only when allrows is False) no selected cell or no current row.
    ''' </summary>
    Public Function validardatagrid(dgView As DataGridView, allrows As Boolean) As Boolean
        If dgView.Rows.Count <= 0 Then
            MsgBox("No hay registros en la tabla", MsgBoxStyle.Exclamation, "Error")
            Return False
        End If

        If dgView.ColumnCount <= 0 Then
            MsgBox("La tabla no tiene el formato correcto", MsgBoxStyle.Exclamation, "Error")
            Return False
        End If

        If allrows = False AndAlso dgView.SelectedCells.Count <= 0 Then
            MsgBox("No ha seleccionado registros", MsgBoxStyle.Exclamation, "Error")
            Return False
        End If

        If allrows = False AndAlso dgView.CurrentRow Is Nothing Then
            MsgBox("No ha seleccionado registros", MsgBoxStyle.Exclamation, "Error")
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Returns the index of the first item whose display text equals item and that is checked. A
    ''' matching but unchecked item is passed over, and -1 means none. There is no declared return
    ''' type, so the index comes back as Object.
    ''' </summary>
    Public Function searchchklistbox(cbox As CheckedListBox, item As String)
        For a As Integer = 0 To cbox.Items.Count - 1
            If cbox.GetItemText(cbox.Items(a)) = item Then
                If cbox.GetItemCheckState(a) = CheckState.Checked Then
                    Return a
                End If
            End If
        Next
        Return -1

    End Function

    ''' <summary>
    ''' Meant for a KeyPress handler: a key is blocked unless it is a control key such as Backspace
    ''' or matches the pattern as a single character. With "[0-9]" only digits get through.
    ''' </summary>
    Public Sub limitartextotextbox(RegularExpressions As String, ev As System.Windows.Forms.KeyPressEventArgs)
        ev.Handled = (Char.IsControl(ev.KeyChar) = False) And (New System.Text.RegularExpressions.Regex(RegularExpressions).IsMatch(ev.KeyChar) = False)
    End Sub

    'Funcion que limta los valores de la celda de un datagrid pero recibiendo los valores por parametros para
    'mejorar la validacion y no enceparse con los campos del datagridview
    Public Function limitartextogridview(RegularExpressions As String, texto As String, min As String, max As String, Optional obligario As Integer = 0)
        Dim mensaje = ""
        If obligario = 1 AndAlso texto = "" Then
            Return " un valor vacio"
        End If
        If texto <> "" Then
            If texto.Length < min Or texto.Length > max Then
                mensaje = " una longitud no permitida"
                Return mensaje
            End If
            For Each letra In texto
                If (Not System.Text.RegularExpressions.Regex.IsMatch(letra, RegularExpressions)) Then
                    mensaje = " un caracter no permitido"
                    Exit For
                End If
            Next
        End If
        Return mensaje
    End Function

    'FUNCIONES PARA MANEJAR ARCHIVOS EN RED Y BASE64
    Public Function ConvertFileToBase64(fileName As String) As String
        ' The whole file is read into memory before encoding.
        Return Convert.ToBase64String(System.IO.File.ReadAllBytes(fileName))
    End Function

    ''' <summary>
    ''' CreateNew fails when the file already exists. That error, like invalid base64, is swallowed,
    ''' so the call can end with nothing written and no signal to the caller.
    ''' </summary>
    Public Sub ConvertBase64toFile(base64str As String, nombre As String)
        Try
            Dim bytesCreatedImage As Byte() = Convert.FromBase64String(base64str)
            Dim newImage As New System.IO.FileStream(nombre, System.IO.FileMode.CreateNew)
            newImage.Write(bytesCreatedImage, 0, bytesCreatedImage.Length)
            newImage.Close()
        Catch ex As Exception
        End Try
    End Sub
    '/// Methode der text quoting und replace chars anpassung 
    Function UrlSafeBase64Encode(ByVal base64String As String) As String
        Dim result As String = [base64String].Replace("+"c, "-"c).Replace("/"c, "_"c)
        result = result.TrimEnd("="c)
        Return result
    End Function

End Module
