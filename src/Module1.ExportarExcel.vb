' Exports tabular data to Excel through COM interop, writing a title block, a header row and
' bordered data rows. MintrabGuardarcomo builds a fixed report layout from a DataGridView's
' visible columns, saves it to a path and reports the result in a message box. ExportarDatosExcel
' and ExportarDatosExcelDatatable share one layout, one reading a grid and the other a DataTable.
' In both, optional titles push the header row down, column letters are built by hand from
' character codes, and the workbook is left open and visible instead of saved. Each method creates
' its own Excel instance.
Imports System.Data.SqlClient
Imports System.Net.Mail

Partial Module Module1
    ''' <summary>
    ''' Layout: the title is merged across row 1, the company, RUC and date labels sit in column B
    ''' rows 4 to 6 with their values in column D, headers are in row 8, and grid row i goes to
    ''' sheet row i + 9. Only visible columns are written, packed left from column B in grid order,
    ''' so a hidden column leaves no gap. fech is written exactly as passed.
    ''' </summary>
    Sub MintrabGuardarcomo(ByVal dgv As DataGridView, ruc As String, empresa As String, fech As String, ruta1 As String)
        Dim contadorf As Integer
        Dim MiAppExcel As Microsoft.Office.Interop.Excel.Application = Nothing
        Dim MiLibro As Microsoft.Office.Interop.Excel.Workbook = Nothing
        Dim MiHoja As Microsoft.Office.Interop.Excel.Worksheet = Nothing


        Try
            Dim columnas As Integer = dgv.ColumnCount
            Dim renglones As Integer = dgv.RowCount

            ' contadorf counts the visible columns written so far, and each one goes to sheet
            ' column contadorf + 1, so the first visible column lands in B.
            contadorf = 0
            Dim SelectOpt As Object

            ' Missing.Value stands for an omitted optional COM argument, so Workbooks.Add uses its
            ' default.
            SelectOpt = Reflection.Missing.Value

            'Creo el libro para Excel
            MiAppExcel = New Microsoft.Office.Interop.Excel.Application

            'Creo la instancia 
            MiLibro = MiAppExcel.Workbooks.Add(SelectOpt)
            'indico que la hoja1 sera la abierta 
            MiHoja = MiLibro.Sheets("hoja1")
            ' Paints white one row and one column beyond the table, which hides the gridlines
            ' around it. For example, 10 rows and 5 columns paint A1:G18.
            MiHoja.Range(MiHoja.Cells(1, 1), MiHoja.Cells(renglones + 8, columnas + 2)).Interior.Color = ColorTranslator.ToOle(System.Drawing.Color.White)

            'escribimos el título y le damos formato
            With MiHoja
                ' The title spans columns B through columnas + 1, the same width as the data
                ' block. With 5 columns that is B1:F1.
                .Range(MiHoja.Cells(1, 2), MiHoja.Cells(1, columnas + 1)).Merge()
                .Range(MiHoja.Cells(1, 2), MiHoja.Cells(1, columnas + 1)).Value = "REPORTE MINISTERIO DE TRABAJO"
                .Range(MiHoja.Cells(1, 2), MiHoja.Cells(1, columnas + 1)).Font.Bold = True
                .Range(MiHoja.Cells(1, 2), MiHoja.Cells(1, columnas + 1)).Font.Size = 15
            End With
            '****MOSTRAR EMPRESA RUC Y FECHA*****
            With MiHoja
                .Cells(4, 2) = "Nombre de la empresa:"
                .Cells(4, 2).Font.Bold = True
            End With
            With MiHoja
                .Cells(5, 2) = "Ruc de la empresa Nº:"
                .Cells(5, 2).Font.Bold = True
            End With
            With MiHoja
                .Cells(6, 2) = "Fecha:"
                .Cells(6, 2).Font.Bold = True
            End With
            MiHoja.Cells(4, 4) = empresa
            ' The leading apostrophe makes Excel store the RUC as text, so leading zeros are kept
            ' and a long number is not turned into a numeric value.
            MiHoja.Cells(5, 4) = "'" & ruc
            MiHoja.Cells(6, 4) = fech
            '*************FIN************
            MiHoja.Range(MiHoja.Cells(8, 2), MiHoja.Cells(renglones + 7, columnas + 1)).Borders.LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous


            'escribimos los titulos de las columnas
            For Each columna As DataGridViewColumn In dgv.Columns
                If columna.Visible Then
                    contadorf = contadorf + 1
                    MiHoja.Cells(8, contadorf + 1) = columna.HeaderText
                    'recorremos todas las filas, y por cada fila todas las columnas
                    'e vamos rellenando
                    For Each row As DataGridViewRow In dgv.Rows
                        ' Grid row 0 lands in sheet row 9, directly under the headers in row 8.
                        ' Values are assigned as they are, so Excel decides each cell's type.
                        MiHoja.Cells(row.Index + 9, contadorf + 1) = row.Cells(columna.Index).Value
                    Next
                End If
            Next

            ' Any error while saving or releasing is reported here and Excel is closed. The outer message
            ' only follows failures before this point.
            Try
                ' The instance is made visible before saving, so the user sees the finished sheet
                ' while SaveAs runs.
                MiAppExcel.Visible = True

                MiHoja.SaveAs(ruta1)
                MiAppExcel.Quit()

                ' The COM references are handed to releaseObject only after Quit, in the order
                ' application, workbook, sheet.
                releaseObject(MiAppExcel)
                releaseObject(MiLibro)
                releaseObject(MiHoja)

                MsgBox("Archivo Guardado en " & ruta1, MsgBoxStyle.Information, Title)
            Catch ex As Exception
                MsgBox("No se pudo guardar el archivo en " & ruta1 & ": " & ex.Message, MsgBoxStyle.Exclamation, Title)
                cerrarExcel(MiAppExcel, MiLibro, MiHoja)
            End Try
        Catch ex As Exception
            MsgBox("No se encuentra un motor de hoja de calculo para poder realizar la exportacion", MsgBoxStyle.Exclamation, Title)
            cerrarExcel(MiAppExcel, MiLibro, MiHoja)
        End Try
    End Sub
    ''' <summary>
    ''' Builds the sheet in front of the user and leaves it open and unsaved. Titles go in rows 1
    ''' and 2 to 3, then the header row f, then one row per grid row. Only visible columns are
    ''' written, lettered A, B, ... Z, AA, AB in order.
    ''' </summary>
    Public Sub ExportarDatosExcel(ByVal Dgv1 As DataGridView, titulo1 As String, titulo2 As String)
        Dim ObjetoExcel As New Microsoft.Office.Interop.Excel.Application
        ' The wait cursor stays on while the sheet is built and is reset at the end of the method.
        ObjetoExcel.Cursor = Microsoft.Office.Interop.Excel.XlMousePointer.xlWait
        ObjetoExcel.Visible = True

        ''Creo el libro para Excel
        Dim misLibros As Microsoft.Office.Interop.Excel.Workbook = ObjetoExcel.Workbooks.Add()
        Dim MiHoja As Microsoft.Office.Interop.Excel.Worksheet = CType(misLibros.Worksheets(1), Microsoft.Office.Interop.Excel.Worksheet)
        With MiHoja
            .Visible = Microsoft.Office.Interop.Excel.XlSheetVisibility.xlSheetVisible
            .Activate()
            Dim ColumnaAFormatear, letras As String
            Dim LetraInicial2, recex As Byte
            Dim lngColumn As Int32
            Dim lngRow As Int32
            Dim t As Char
            Dim f As Integer
            Dim o As Microsoft.Office.Interop.Excel.Range
            ' recex holds the character code of the last letter and LetraInicial2 that of the
            ' prefix letter. 64 is one below "A", so the first increment gives column A.
            recex = 64
            ColumnaAFormatear = ""
            letras = ""
            LetraInicial2 = 64
            t = "A"c
            f = 1
            ' f is the header row: 1 with no titles, 2 with only the first title, 4 when the second title is given.
            If Not titulo1 = "" Then
                ' Both title ranges always cover columns A to L, whatever the number of data
                ' columns.
                .Range("A1:L1").Merge()
                .Range("A1:L1").Value = titulo1
                .Range("A1:L1").Font.Bold = True
                .Range("A1:L1").Font.Size = 15
                f = f + 1
            End If
            If Not titulo2 = "" Then
                .Range("A3:L2").Merge()
                .Range("A3:L2").Value = titulo2
                .Range("A3:L2").Font.Bold = True
                .Range("A3:L2").Font.Size = 12
                f = 4
            End If
            'Recorremos todas las filas, y para cada fila todas las columnas
            'y vamos escribiendo.
            For Each dc As DataGridViewColumn In Dgv1.Columns
                If dc.Visible = True Then
                    ' When the last letter was Z, the prefix advances and the last letter restarts
                    ' at A, so the 27th visible column is AA and the 28th is AB.
                    If t = "Z" Then
                        t = "A"c
                        recex = 65
                        LetraInicial2 += 1
                        letras = Chr(LetraInicial2)
                    Else
                        recex = recex + 1
                        t = Chr(recex)
                    End If
                    ' Header address such as "C4" when both titles are present and this is the
                    ' third visible column.
                    ColumnaAFormatear = letras & t & f.ToString
                    o = CType(.Range(ColumnaAFormatear), Microsoft.Office.Interop.Excel.Range)
                    o.Value = dc.HeaderText
                    ' Font size 8 is set on the whole sheet column, so the data cells below the
                    ' header get it too.
                    o.EntireColumn.Font.Size = 8


                    ' The number format is also set on the entire column, so it applies to the
                    ' data rows written later.
                    If (dc.ValueType Is GetType(Decimal) OrElse dc.ValueType Is GetType(Double)) Then
                        With o.EntireColumn
                            ' Invariant format codes; Excel shows them with its own separators,
                            ' so 1234.5 shows as 1,234.50 with "," and ".".
                            .NumberFormat = "#,0.00"
                        End With
                    End If
                End If
            Next
            ' After the loop, letras and t name the last visible column, so this range is the full
            ' header row. It is framed with a medium border.
            Dim startCell As Microsoft.Office.Interop.Excel.Range = CType(.Range("A" & f.ToString, letras & t & f.ToString), Microsoft.Office.Interop.Excel.Range)
            startCell.BorderAround(1, Microsoft.Office.Interop.Excel.XlBorderWeight.xlMedium,
                Microsoft.Office.Interop.Excel.XlColorIndex.xlColorIndexAutomatic)
            ' Fic and TRR keep the last header column because letras and t are reset for every
            ' data row below.
            Dim Fic As Char = t
            Dim TRR As String = letras
            lngRow = f + 1
            For Each dr As DataGridViewRow In Dgv1.Rows
                ' The letter state is reset so each data row starts again at column A.
                letras = ""
                LetraInicial2 = 64
                t = "A"c
                recex = 64
                For Each dc As DataGridViewColumn In Dgv1.Columns
                    If dc.Visible = True Then
                        If t = "Z" Then
                            t = "A"c
                            recex = 65
                            LetraInicial2 += 1
                            letras = Chr(LetraInicial2)
                        Else
                            recex = recex + 1
                            t = Chr(recex)
                        End If
                        ColumnaAFormatear = letras & t
                        ' Cells accepts a column letter string as its second argument. DBNull is
                        ' written as an empty string and any other value is passed as it is.
                        .Cells(lngRow, ColumnaAFormatear) = IIf(IsDBNull(dr.Cells(dc.Index).Value), "", dr.Cells(dc.Index).Value)
                    End If
                Next

                ' Range from A to the last column written in this row, given a thin outline.
                ' Select moves the selection along as rows are added.
                Dim thisCell As Microsoft.Office.Interop.Excel.Range = CType(.Range("A" & lngRow.ToString, ColumnaAFormatear & lngRow.ToString), Microsoft.Office.Interop.Excel.Range)
                thisCell.Rows.BorderAround(, Microsoft.Office.Interop.Excel.XlBorderWeight.xlThin,
                    Microsoft.Office.Interop.Excel.XlColorIndex.xlColorIndexAutomatic)
                thisCell.Select()
                lngRow = lngRow + 1
            Next

            ' lngRow is now one past the last data row. With both titles and 3 rows, the header is
            ' row 4, data rows 5 to 7 and lngRow 8, hence the "- 1" below.
            lngColumn = lngRow
            letras = ""
            ' This loop starts at A with an empty prefix but LetraInicial2 already at 65. It
            ' assigns letras before incrementing, so after Z it still gives AA, then AB, as the
            ' loops above do.
            LetraInicial2 = 65
            recex = 65
            t = "A"c
            For Each dc As DataGridViewColumn In Dgv1.Columns
                If dc.Visible = True Then
                    ' Each column gets an outline from row 1 to the last data row, so the title
                    ' rows fall inside it.
                    o = CType(.Range(letras & t & 1S.ToString, letras & t & (lngColumn - 1).ToString), Microsoft.Office.Interop.Excel.Range)
                    o.BorderAround(, Microsoft.Office.Interop.Excel.XlBorderWeight.xlThin,
                        Microsoft.Office.Interop.Excel.XlColorIndex.xlColorIndexAutomatic)
                    If t = "Z" Then
                        t = "A"c
                        recex = 65
                        letras = Chr(LetraInicial2)
                        LetraInicial2 = LetraInicial2 + 1
                    Else
                        recex = recex + 1
                        t = Chr(recex)
                    End If
                End If
            Next
            ' The block from A1 to the last header column and last data row is selected, its
            ' columns are auto-fitted, and it is framed with a medium border.
            Dim startCelle As Microsoft.Office.Interop.Excel.Range = CType(.Range("A" & 1S.ToString, TRR & Fic & (lngColumn - 1).ToString), Microsoft.Office.Interop.Excel.Range)
            startCelle.Select()
            startCelle.Columns.AutoFit()
            startCelle.Columns.BorderAround(1, Microsoft.Office.Interop.Excel.XlBorderWeight.xlMedium,
            Microsoft.Office.Interop.Excel.XlColorIndex.xlColorIndexAutomatic)
        End With
        ' The cursor is restored. The workbook remains open and unsaved for the user to keep or
        ' discard.
        ObjetoExcel.Cursor = Microsoft.Office.Interop.Excel.XlMousePointer.xlDefault
    End Sub
    ''' <summary>
    ''' Same layout and letter scheme as ExportarDatosExcel, but every DataTable column is written
    ''' with no visibility filter. Headers come from ColumnName and the numeric-format check uses
    ''' DataType.
    ''' </summary>
    Public Sub ExportarDatosExcelDatatable(ByVal dt1 As DataTable, titulo1 As String, titulo2 As String)
        Dim ObjetoExcel As New Microsoft.Office.Interop.Excel.Application
        ObjetoExcel.Cursor = Microsoft.Office.Interop.Excel.XlMousePointer.xlWait
        ObjetoExcel.Visible = True
        ''Creo el libro para Excel
        Dim misLibros As Microsoft.Office.Interop.Excel.Workbook = ObjetoExcel.Workbooks.Add()
        Dim MiHoja As Microsoft.Office.Interop.Excel.Worksheet = CType(misLibros.Worksheets(1), Microsoft.Office.Interop.Excel.Worksheet)
        With MiHoja
            .Visible = Microsoft.Office.Interop.Excel.XlSheetVisibility.xlSheetVisible
            .Activate()
            Dim ColumnaAFormatear, letras As String
            Dim LetraInicial2, recex As Byte
            Dim lngColumn As Int32
            Dim lngRow As Int32
            Dim t As Char
            Dim f As Integer
            Dim o As Microsoft.Office.Interop.Excel.Range
            recex = 64
            ColumnaAFormatear = ""
            letras = ""
            LetraInicial2 = 64
            t = "A"c
            f = 1
            If Not titulo1 = "" Then
                .Range("A1:L1").Merge()
                .Range("A1:L1").Value = titulo1
                .Range("A1:L1").Font.Bold = True
                .Range("A1:L1").Font.Size = 15
                f = f + 1
            End If
            If Not titulo2 = "" Then
                .Range("A3:L2").Merge()
                .Range("A3:L2").Value = titulo2
                .Range("A3:L2").Font.Bold = True
                .Range("A3:L2").Font.Size = 12
                f = 4
            End If

            ' Every column gets a letter here, so the header width equals dt1.Columns.Count.
            For Each dc As DataColumn In dt1.Columns             'recorremos todas las filas, y para cada fila todas las columnas
                If t = "Z" Then                                    'e vamos escribiendo.
                    t = "A"c
                    recex = 65
                    LetraInicial2 += 1
                    letras = Chr(LetraInicial2)
                Else
                    recex = recex + 1
                    t = Chr(recex)
                End If
                ColumnaAFormatear = letras & t & f.ToString
                o = CType(.Range(ColumnaAFormatear), Microsoft.Office.Interop.Excel.Range)
                o.Value = dc.ColumnName
                o.EntireColumn.Font.Size = 8


                ' Decimal and Double columns get the two-decimal thousands format on the whole
                ' sheet column, before any data is written.
                If (dc.DataType Is GetType(Decimal) OrElse dc.DataType Is GetType(Double)) Then
                    With o.EntireColumn
                        .NumberFormat = "#,0.00"
                    End With
                End If
            Next
            Dim startCell As Microsoft.Office.Interop.Excel.Range = CType(.Range("A" & f.ToString, letras & t & f.ToString), Microsoft.Office.Interop.Excel.Range)
            startCell.BorderAround(1, Microsoft.Office.Interop.Excel.XlBorderWeight.xlMedium,
                Microsoft.Office.Interop.Excel.XlColorIndex.xlColorIndexAutomatic)
            ' The last header column is kept here for the final block range, because the row loop
            ' below resets letras and t.
            Dim Fic As Char = t
            Dim TRR As String = letras
            lngRow = f + 1
            For Each dr As DataRow In dt1.Rows
                letras = ""
                LetraInicial2 = 64
                t = "A"c
                recex = 64
                For Each dc As DataColumn In dt1.Columns
                    If t = "Z" Then
                        t = "A"c
                        recex = 65
                        LetraInicial2 += 1
                        letras = Chr(LetraInicial2)
                    Else
                        recex = recex + 1
                        t = Chr(recex)
                    End If
                    ColumnaAFormatear = letras & t
                    ' dr(dc) reads the field by its DataColumn. DBNull becomes an empty string and
                    ' other values are passed as they are.
                    .Cells(lngRow, ColumnaAFormatear) = IIf(IsDBNull(dr(dc)), "", dr(dc))
                Next
                ' Outlines this data row from A to its last column, which matches the header width
                ' because every column is written.
                Dim thisCell As Microsoft.Office.Interop.Excel.Range = CType(.Range("A" & lngRow.ToString, ColumnaAFormatear & lngRow.ToString), Microsoft.Office.Interop.Excel.Range)
                thisCell.Rows.BorderAround(, Microsoft.Office.Interop.Excel.XlBorderWeight.xlThin,
                    Microsoft.Office.Interop.Excel.XlColorIndex.xlColorIndexAutomatic)
                thisCell.Select()
                lngRow = lngRow + 1
            Next
            ' lngRow is one past the last data row. With no titles and 2 rows, the header is row
            ' 1, the data is rows 2 to 3, and the outlines below end at row 3.
            lngColumn = lngRow
            letras = ""
            LetraInicial2 = 65
            recex = 65
            t = "A"c
            For Each dc As DataColumn In dt1.Columns
                o = CType(.Range(letras & t & 1S.ToString, letras & t & (lngColumn - 1).ToString), Microsoft.Office.Interop.Excel.Range)
                o.BorderAround(, Microsoft.Office.Interop.Excel.XlBorderWeight.xlThin,
                Microsoft.Office.Interop.Excel.XlColorIndex.xlColorIndexAutomatic)
                If t = "Z" Then
                    t = "A"c
                    recex = 65
                    letras = Chr(LetraInicial2)
                    LetraInicial2 = LetraInicial2 + 1
                Else
                    recex = recex + 1
                    t = Chr(recex)
                End If
            Next
            ' A1 through the saved last column and the last data row forms the block that gets
            ' auto-fit column widths and a medium outer border.
            Dim startCelle As Microsoft.Office.Interop.Excel.Range = CType(.Range("A" & 1S.ToString, TRR & Fic & (lngColumn - 1).ToString), Microsoft.Office.Interop.Excel.Range)
            startCelle.Select()
            startCelle.Columns.AutoFit()
            startCelle.Columns.BorderAround(1, Microsoft.Office.Interop.Excel.XlBorderWeight.xlMedium,
                Microsoft.Office.Interop.Excel.XlColorIndex.xlColorIndexAutomatic)

        End With
        ObjetoExcel.Cursor = Microsoft.Office.Interop.Excel.XlMousePointer.xlDefault
    End Sub
End Module
