' Exports a DataTable to a new Excel workbook through COM interop, writing every cell value and,
' when the table carries one of two title texts, drawing a repeating bordered layout with an
' optional logo for each fixed-size block of rows. Guardardatatablexls does the whole export: it
' trims columns, starts Excel, writes the logo to a temp file, fills the sheet column by column
' and then saves and quits. cerrarExcel is its cleanup path on failure. It closes the workbook
' unsaved, quits Excel and passes each COM object to releaseObject.
Imports System.IO
Imports Excel = Microsoft.Office.Interop.Excel

Partial Module Module1

    ''' <summary>
    ''' The caller's table is changed here, because columns are removed from dtusu itself. Data row
    ''' r lands on sheet row r + 2, so sheet row 1 stays empty. Every failure ends in a message box,
    ''' and nothing is returned or rethrown.
    ''' </summary>
    Sub Guardardatatablexls(ByVal dtusu As DataTable, ByVal rutaxls As String, Optional ByVal logo As String = "")

        ' An empty path stops before Excel is started, so no cleanup is needed on this path.
        If rutaxls = "" Then
            MsgBox("Nose pudo obtener la ubicacion para almacenar la boleta", MsgBoxStyle.Exclamation, Title)
            Exit Sub
        End If

        Dim oExcel As Excel.Application = Nothing
        Dim oLibro As Excel.Workbook = Nothing
        Dim oHoja As Excel.Worksheet = Nothing

        Try
            ' The first column is always dropped, and a table with no columns throws here, which
            ' leads to the outer handler's message. After the removals, each remaining column's
            ' position becomes its sheet column number.
            dtusu.Columns.RemoveAt(0)
            If dtusu.Columns.Contains("i") = True Then
                dtusu.Columns.Remove("i")
            End If

            ' y is the 1-based sheet column of the DataColumn being written. z counts the layout
            ' blocks drawn so far and is shared by both layouts, so each new logo is placed one
            ' block further down.
            Dim x As Integer = 0
            Dim y As Integer = 0

            Dim z As Integer = 0

            Dim boolencabezado As Boolean = False

            Dim misValue As Object

            ' Missing.Value fills the optional template argument of Workbooks.Add, so Excel
            ' creates a default blank workbook.
            misValue = System.Reflection.Missing.Value
            oExcel = New Excel.Application
            oLibro = oExcel.Workbooks.Add(misValue)
            ' The sheet is looked up by the name "hoja1", so the export depends on Excel naming
            ' the first sheet that way.
            oHoja = oLibro.Sheets("hoja1")
            oExcel.ActiveWindow.DisplayGridlines = False


            ' All eight columns start at width 20. The second layout later narrows columns 2 and
            ' 4.
            oHoja.Columns(1).ColumnWidth = 20
            oHoja.Columns(2).ColumnWidth = 20
            oHoja.Columns(3).ColumnWidth = 20
            oHoja.Columns(4).ColumnWidth = 20
            oHoja.Columns(5).ColumnWidth = 20
            oHoja.Columns(6).ColumnWidth = 20
            oHoja.Columns(7).ColumnWidth = 20
            oHoja.Columns(8).ColumnWidth = 20

            ' Any failure while reading, decoding or writing the logo is swallowed and leaves
            ' logoguardado empty. The sheet is then built without a picture instead of aborting
            ' the export.
            Dim logoguardado As String = ""
            Try
                If logo <> "" Then
                    Dim strimagen As String
                    Dim bytesimagen As Byte()
                    ' The string returned by leerfilews goes through UrlSafeBase64Decode before
                    ' standard Base64 decoding. The bytes go to a fixed temp file name, which is
                    ' overwritten on every export.
                    strimagen = leerfilews(Convert.ToString(logo))
                    bytesimagen = Convert.FromBase64String(UrlSafeBase64Decode(strimagen))
                    logoguardado = Path.Combine(Path.GetTempPath(), "tempImage.jpg")
                    File.WriteAllBytes(logoguardado, bytesimagen)
                End If
            Catch ex As Exception
                logoguardado = ""
            End Try

            ' The sheet is filled column by column, and each column makes a full pass over the
            ' rows. Layout formatting only happens during the pass over the column named "h", so a
            ' table without that column gets plain values only.
            For Each columnaa As DataColumn In dtusu.Columns

                y = y + 1

                ' cont2 is the 0-based data row index within the current column and restarts at 0
                ' for every column.
                Dim cont2 As Integer = 0

                For Each filaaa As DataRow In dtusu.Rows

                    If columnaa.ColumnName = "h" Then
                        ' The first layout is chosen by the text in row 0, column 3, compared in
                        ' upper case. This column index counts after the removals above.
                        If dtusu.Rows(0)(3).ToString.ToUpper = "BOLETA DE PAGO" Then
                            ' A block starts every 26 data rows. For example, cont2 = 26 begins
                            ' the second block, whose borders run from sheet row 28 to row 53.
                            If cont2 Mod 26 = 0 Then
                                If logoguardado <> "" Then
                                    ' The picture is embedded rather than linked, at left 770
                                    ' points and 90 by 50 in size. Its top is z * 468 + 18, so for
                                    ' the second block (z = 1) it sits at 486 points.
                                    oHoja.Shapes.AddPicture(logoguardado, Microsoft.Office.Core.MsoTriState.msoTrue, Microsoft.Office.Core.MsoTriState.msoTrue, 770, (z * (156 * 3)) + 18, 90, 50)
                                End If
                                oHoja.Cells(cont2 + 3, 1).Font.Bold = True
                                oHoja.Cells(cont2 + 3, 1).Font.Size = 14
                                ' A thick top, left and bottom frame spans sheet rows cont2 + 2 to
                                ' cont2 + 27 across columns 1 to 8.
                                oHoja.Range(oHoja.Cells(cont2 + 2, 1), oHoja.Cells(cont2 + 2, 8)).Borders(Excel.XlBordersIndex.xlEdgeTop).LineStyle = Excel.XlLineStyle.xlContinuous
                                oHoja.Range(oHoja.Cells(cont2 + 2, 1), oHoja.Cells(cont2 + 2, 8)).Borders(Excel.XlBordersIndex.xlEdgeTop).Weight = Excel.XlBorderWeight.xlThick

                                oHoja.Range(oHoja.Cells(cont2 + 2, 1), oHoja.Cells(cont2 + 27, 1)).Borders(Excel.XlBordersIndex.xlEdgeLeft).LineStyle = Excel.XlLineStyle.xlContinuous
                                oHoja.Range(oHoja.Cells(cont2 + 2, 1), oHoja.Cells(cont2 + 27, 1)).Borders(Excel.XlBordersIndex.xlEdgeLeft).Weight = Excel.XlBorderWeight.xlThick

                                oHoja.Range(oHoja.Cells(cont2 + 27, 1), oHoja.Cells(cont2 + 27, 8)).Borders(Excel.XlBordersIndex.xlEdgeBottom).LineStyle = Excel.XlLineStyle.xlContinuous
                                oHoja.Range(oHoja.Cells(cont2 + 27, 1), oHoja.Cells(cont2 + 27, 8)).Borders(Excel.XlBordersIndex.xlEdgeBottom).Weight = Excel.XlBorderWeight.xlThick

                                ' This range covers columns 7 to 8, so its right edge is the right
                                ' side of column 8, which closes the frame.
                                oHoja.Range(oHoja.Cells(cont2 + 27, 7), oHoja.Cells(cont2 + 2, 8)).Borders(Excel.XlBordersIndex.xlEdgeRight).LineStyle = Excel.XlLineStyle.xlContinuous
                                oHoja.Range(oHoja.Cells(cont2 + 27, 7), oHoja.Cells(cont2 + 2, 8)).Borders(Excel.XlBordersIndex.xlEdgeRight).Weight = Excel.XlBorderWeight.xlThick

                                oHoja.Range(oHoja.Cells(cont2 + 13, 1), oHoja.Cells(cont2 + 13, 8)).Borders(Excel.XlBordersIndex.xlEdgeBottom).LineStyle = Excel.XlLineStyle.xlContinuous

                                ' These ranges show two decimals without changing the stored
                                ' values, and they follow the block's fixed row offsets.
                                oHoja.Range(oHoja.Cells(cont2 + 15, 2), oHoja.Cells(cont2 + 20, 2)).NumberFormat = "0.00"
                                oHoja.Range(oHoja.Cells(cont2 + 15, 4), oHoja.Cells(cont2 + 25, 4)).NumberFormat = "0.00"
                                oHoja.Range(oHoja.Cells(cont2 + 14, 6), oHoja.Cells(cont2 + 23, 6)).NumberFormat = "0.00"
                                oHoja.Range(oHoja.Cells(cont2 + 15, 8), oHoja.Cells(cont2 + 19, 8)).NumberFormat = "0.00"

                                oHoja.Cells(cont2 + 25, 4).Borders.LineStyle = Excel.XlLineStyle.xlContinuous
                                oHoja.Cells(cont2 + 21, 4).Borders(Excel.XlBordersIndex.xlEdgeTop).LineStyle = Excel.XlLineStyle.xlContinuous
                                oHoja.Cells(cont2 + 23, 4).Borders(Excel.XlBordersIndex.xlEdgeTop).LineStyle = Excel.XlLineStyle.xlContinuous
                                oHoja.Cells(cont2 + 23, 6).Borders(Excel.XlBordersIndex.xlEdgeTop).LineStyle = Excel.XlLineStyle.xlContinuous
                                oHoja.Cells(cont2 + 19, 7).Borders(Excel.XlBordersIndex.xlEdgeTop).LineStyle = Excel.XlLineStyle.xlContinuous
                                oHoja.Cells(cont2 + 19, 8).Borders(Excel.XlBordersIndex.xlEdgeTop).LineStyle = Excel.XlLineStyle.xlContinuous


                                ' z increases only when a block is actually drawn, so the logo
                                ' position follows the number of blocks rather than cont2.
                                z = z + 1
                            End If
                            ' This runs for every data row in the first layout, not just at block
                            ' starts, so each used sheet row gets height 18. That includes row 1.
                            oHoja.Rows(cont2 + 1 & ":" & cont2 + 1).rowheight = 18
                        End If
                    End If

                    If columnaa.ColumnName = "h" Then
                        ' The second layout reads row index 3, so the table needs at least four
                        ' rows when column "h" exists. With fewer rows, the exception reaches the
                        ' outer handler and its spreadsheet-engine message.
                        If dtusu.Rows(3)(3).ToString.ToUpper = "BOLETA DE REMUNERACIONES" Then
                            ' Blocks here are 34 data rows tall. For example, cont2 = 34 sets
                            ' heights on sheet rows 35 to 68.
                            If cont2 Mod 34 = 0 Then
                                ' Columns 2 and 4 shrink to width 1. Values written to them stay
                                ' in the cells but are barely visible.
                                oHoja.Columns(4).ColumnWidth = 1
                                oHoja.Columns(2).ColumnWidth = 1
                                If logoguardado <> "" Then
                                    ' The logo's top is z * 438 + 12, which is 450 points for the
                                    ' second block, with left at 580.
                                    oHoja.Shapes.AddPicture(logoguardado, Microsoft.Office.Core.MsoTriState.msoTrue, Microsoft.Office.Core.MsoTriState.msoTrue, 580, (z * (146 * 3)) + 12, 90, 50)
                                End If
                                oHoja.Cells(cont2 + 2, 1).Font.Bold = True
                                oHoja.Cells(cont2 + 2, 1).Font.Size = 16
                                oHoja.Cells(cont2 + 5, 4).Font.Bold = True
                                oHoja.Cells(cont2 + 6, 5).Font.Bold = True
                                oHoja.Cells(cont2 + 6, 5).HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter

                                oHoja.Range(oHoja.Cells(cont2 + 2, 6), oHoja.Cells(cont2 + 2, 8)).Font.Bold = True
                                oHoja.Range(oHoja.Cells(cont2 + 8, 1), oHoja.Cells(cont2 + 12, 1)).Font.Bold = True
                                oHoja.Range(oHoja.Cells(cont2 + 8, 5), oHoja.Cells(cont2 + 14, 5)).Font.Bold = True
                                oHoja.Range(oHoja.Cells(cont2 + 8, 7), oHoja.Cells(cont2 + 15, 7)).Font.Bold = True
                                oHoja.Range(oHoja.Cells(cont2 + 16, 2), oHoja.Cells(cont2 + 16, 7)).Font.Bold = True
                                oHoja.Range(oHoja.Cells(cont2 + 25, 1), oHoja.Cells(cont2 + 26, 8)).Font.Bold = True
                                oHoja.Range(oHoja.Cells(cont2 + 27, 1), oHoja.Cells(cont2 + 29, 1)).Font.Bold = True


                                oHoja.Cells(cont2 + 34, 2).Font.Bold = True
                                oHoja.Cells(cont2 + 34, 7).Font.Bold = True
                                oHoja.Cells(cont2 + 35, 7).Font.Bold = True

                                oHoja.Range(oHoja.Cells(cont2 + 8, 3), oHoja.Cells(cont2 + 12, 3)).HorizontalAlignment = Excel.XlHAlign.xlHAlignLeft
                                oHoja.Range(oHoja.Cells(cont2 + 8, 6), oHoja.Cells(cont2 + 12, 6)).HorizontalAlignment = Excel.XlHAlign.xlHAlignLeft


                                oHoja.Range(oHoja.Cells(cont2 + 8, 8), oHoja.Cells(cont2 + 15, 8)).HorizontalAlignment = Excel.XlHAlign.xlHAlignLeft


                                oHoja.Range(oHoja.Cells(cont2 + 2, 1), oHoja.Cells(cont2 + 2, 8)).Borders(Excel.XlBordersIndex.xlEdgeTop).LineStyle = Excel.XlLineStyle.xlContinuous
                                oHoja.Range(oHoja.Cells(cont2 + 2, 1), oHoja.Cells(cont2 + 2, 8)).Borders(Excel.XlBordersIndex.xlEdgeTop).Weight = Excel.XlBorderWeight.xlThick
                                oHoja.Range(oHoja.Cells(cont2 + 2, 1), oHoja.Cells(cont2 + 25, 1)).Borders(Excel.XlBordersIndex.xlEdgeLeft).LineStyle = Excel.XlLineStyle.xlContinuous
                                oHoja.Range(oHoja.Cells(cont2 + 2, 1), oHoja.Cells(cont2 + 25, 1)).Borders(Excel.XlBordersIndex.xlEdgeLeft).Weight = Excel.XlBorderWeight.xlThick
                                oHoja.Range(oHoja.Cells(cont2 + 25, 8), oHoja.Cells(cont2 + 2, 8)).Borders(Excel.XlBordersIndex.xlEdgeRight).LineStyle = Excel.XlLineStyle.xlContinuous
                                oHoja.Range(oHoja.Cells(cont2 + 25, 8), oHoja.Cells(cont2 + 2, 8)).Borders(Excel.XlBordersIndex.xlEdgeRight).Weight = Excel.XlBorderWeight.xlThick

                                oHoja.Range(oHoja.Cells(cont2 + 25, 1), oHoja.Cells(cont2 + 25, 8)).Borders(Excel.XlBordersIndex.xlEdgeBottom).LineStyle = Excel.XlLineStyle.xlContinuous
                                oHoja.Range(oHoja.Cells(cont2 + 25, 1), oHoja.Cells(cont2 + 25, 8)).Borders(Excel.XlBordersIndex.xlEdgeBottom).Weight = Excel.XlBorderWeight.xlThick

                                oHoja.Range(oHoja.Cells(cont2 + 24, 1), oHoja.Cells(cont2 + 24, 8)).Borders(Excel.XlBordersIndex.xlEdgeBottom).LineStyle = Excel.XlLineStyle.xlContinuous
                                oHoja.Range(oHoja.Cells(cont2 + 24, 1), oHoja.Cells(cont2 + 24, 8)).Borders(Excel.XlBordersIndex.xlEdgeBottom).Weight = Excel.XlBorderWeight.xlThick

                                oHoja.Range(oHoja.Cells(cont2 + 15, 1), oHoja.Cells(cont2 + 15, 8)).Borders(Excel.XlBordersIndex.xlEdgeBottom).LineStyle = Excel.XlLineStyle.xlContinuous
                                oHoja.Range(oHoja.Cells(cont2 + 15, 1), oHoja.Cells(cont2 + 15, 8)).Borders(Excel.XlBordersIndex.xlEdgeBottom).Weight = Excel.XlBorderWeight.xlThick

                                oHoja.Range(oHoja.Cells(cont2 + 16, 1), oHoja.Cells(cont2 + 16, 8)).Borders(Excel.XlBordersIndex.xlEdgeBottom).LineStyle = Excel.XlLineStyle.xlContinuous
                                oHoja.Range(oHoja.Cells(cont2 + 16, 1), oHoja.Cells(cont2 + 16, 8)).Borders(Excel.XlBordersIndex.xlEdgeBottom).Weight = Excel.XlBorderWeight.xlThick

                                oHoja.Range(oHoja.Cells(cont2 + 16, 1), oHoja.Cells(cont2 + 16, 8)).Borders(Excel.XlBordersIndex.xlEdgeBottom).LineStyle = Excel.XlLineStyle.xlContinuous
                                oHoja.Range(oHoja.Cells(cont2 + 16, 1), oHoja.Cells(cont2 + 16, 8)).Borders(Excel.XlBordersIndex.xlEdgeBottom).Weight = Excel.XlBorderWeight.xlThick

                                oHoja.Range(oHoja.Cells(cont2 + 16, 4), oHoja.Cells(cont2 + 25, 4)).Borders(Excel.XlBordersIndex.xlEdgeLeft).LineStyle = Excel.XlLineStyle.xlContinuous
                                oHoja.Range(oHoja.Cells(cont2 + 16, 4), oHoja.Cells(cont2 + 25, 4)).Borders(Excel.XlBordersIndex.xlEdgeLeft).Weight = Excel.XlBorderWeight.xlThick

                                oHoja.Range(oHoja.Cells(cont2 + 16, 7), oHoja.Cells(cont2 + 25, 7)).Borders(Excel.XlBordersIndex.xlEdgeLeft).LineStyle = Excel.XlLineStyle.xlContinuous
                                oHoja.Range(oHoja.Cells(cont2 + 16, 7), oHoja.Cells(cont2 + 25, 7)).Borders(Excel.XlBordersIndex.xlEdgeLeft).Weight = Excel.XlBorderWeight.xlThick

                                oHoja.Range(oHoja.Cells(cont2 + 23, 1), oHoja.Cells(cont2 + 25, 8)).Borders(Excel.XlBordersIndex.xlEdgeBottom).LineStyle = Excel.XlLineStyle.xlContinuous
                                oHoja.Range(oHoja.Cells(cont2 + 23, 1), oHoja.Cells(cont2 + 25, 8)).Borders(Excel.XlBordersIndex.xlEdgeBottom).Weight = Excel.XlBorderWeight.xlThick

                                oHoja.Cells(cont2 + 27, 7).Borders.LineStyle = Excel.XlLineStyle.xlContinuous
                                oHoja.Cells(cont2 + 27, 7).Borders.Weight = Excel.XlBorderWeight.xlThick

                                ' Row heights are set in order: all 34 rows get 12 first, and rows
                                ' 2, 16 and 25 of the block then override it with 22. Reversing
                                ' these steps would flatten the taller rows.
                                oHoja.Rows(cont2 + 1 & ":" & cont2 + 34).rowheight = 12
                                oHoja.Rows(cont2 + 2 & ":" & cont2 + 2).rowheight = 22

                                oHoja.Rows(cont2 + 16 & ":" & cont2 + 16).rowheight = 22
                                oHoja.Rows(cont2 + 16 & ":" & cont2 + 16).VerticalAlignment = Excel.XlHAlign.xlHAlignCenter

                                oHoja.Rows(cont2 + 25 & ":" & cont2 + 25).rowheight = 22
                                oHoja.Rows(cont2 + 16 & ":" & cont2 + 25).VerticalAlignment = Excel.XlHAlign.xlHAlignCenter

                                z = z + 1
                            End If
                        End If
                    End If

                    ' A cell whose text is exactly this dash string is left blank instead of being
                    ' written.
                    If filaaa(columnaa).ToString <> "---------------" Then
                        ' The raw field value goes to the cell, and a DBNull field leaves the cell
                        ' empty.
                        oHoja.Cells(cont2 + 2, y) = filaaa(columnaa)
                    End If


                    If y = 1 Then
                        If columnaa.ColumnName = "Id_Usuario" Then
                            Try

                            Catch ex As Exception

                            End Try

                        End If
                    End If

                    ' cont2 increases after the layout checks, so the mod tests above see the
                    ' 0-based index of the current row.
                    cont2 = cont2 + 1

                Next

            Next

            Try


                ' The sheet's SaveAs writes the whole workbook to rutaxls.
                oHoja.SaveAs(rutaxls)
                oExcel.Quit()

                ' The COM references are released only after Quit. On this success path the
                ' workbook is not closed explicitly before Excel quits.
                releaseObject(oExcel)
                releaseObject(oLibro)
                releaseObject(oHoja)

                MsgBox("Archivo Guardado en " & rutaxls)

            Catch ex As Exception
                ' A save failure still closes and releases Excel here, so no hidden instance is
                ' left running, and the error text is shown to the user.
                cerrarExcel(oExcel, oLibro, oHoja)
                MsgBox("No se pudo guardar el archivo en " & rutaxls & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, Title)
            End Try

        Catch ex As Exception
            ' Any earlier error, including a bad column index or a missing Excel installation,
            ' ends here. The same spreadsheet-engine message is shown whatever the cause.
            cerrarExcel(oExcel, oLibro, oHoja)
            MsgBox("No se encuentra un motor de hoja de calculo para poder realizar la exportacion", MsgBoxStyle.Exclamation, Title)
        End Try

    End Sub

    ''' <summary>
    ''' Each parameter may be Nothing, which happens when the failure came before that object was
    ''' created, and such steps are skipped.
    ''' </summary>
    Private Sub cerrarExcel(ByVal oExcel As Excel.Application, ByVal oLibro As Excel.Workbook, ByVal oHoja As Excel.Worksheet)
        ' Close and Quit each have their own Try, so a failing Close still lets Quit and the
        ' releases run. False discards unsaved changes without prompting.
        Try
            If oLibro IsNot Nothing Then oLibro.Close(False)
        Catch ex As Exception
        End Try
        Try
            If oExcel IsNot Nothing Then oExcel.Quit()
        Catch ex As Exception
        End Try
        ' References are released from the innermost object outward: the sheet, then the workbook,
        ' then the application.
        If oHoja IsNot Nothing Then releaseObject(oHoja)
        If oLibro IsNot Nothing Then releaseObject(oLibro)
        If oExcel IsNot Nothing Then releaseObject(oExcel)
    End Sub

End Module
