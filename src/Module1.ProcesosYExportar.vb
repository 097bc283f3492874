' Turns a grid, a text file or a workbook into a table or an Excel file, and runs commands and
' CMail through cmd. The helpers show a timed message box, send mail and convert cell values. The
' two Excel export routines share the same sequence: create the application, fill one sheet from
' the grid's visible columns, save, quit, then release each COM object through releaseObject. The
' mail sender and ejecutar_CMD_Process read a child process's streams in the same way.
Imports System.Data.Odbc
Imports System.IO
Imports System.Data.OleDb

Partial Module Module1

    ''' <summary>
    ''' Only rewrites the URL-safe alphabet to the standard one and pads to a multiple of four; the
    ''' result is still Base64 text, not decoded bytes. For example, "ab-_c" (length 5, remainder 1)
    ''' becomes "ab+/c" with no padding, while "ab-" (remainder 3) becomes "ab+=".
    ''' </summary>
    Public Function UrlSafeBase64Decode(input As String) As String
        Dim output As String = input.Replace("-", "+").Replace("_", "/")
        Select Case output.Length Mod 4
            Case 2
                output += "=="
                Exit Select
            Case 3
                output += "="
                Exit Select
        End Select
        Return output
    End Function
    ''' <summary>
    ''' Starts from a type default (0 for tipedata 1, "" for 2, otherwise DBNull). It returns the
    ''' cell when it is non-null and differs from that default. Otherwise it writes textlog to both
    ''' the filelog and errorlog files under the application's log folder and returns the default.
    ''' </summary>
    Public Function ValidarIndexDt(dtcell As Object, tipedata As Integer, filelog As String, errorlog As String, Optional textlog As String = "")
        Dim cellvalue As Object = DBNull.Value
        Select Case (tipedata)
            Case 1
                cellvalue = 0
                Exit Select
            Case 2
                cellvalue = ""
                Exit Select
        End Select
        If Not IsDBNull(dtcell) AndAlso Not dtcell = cellvalue Then
            Try
                cellvalue = dtcell
            Catch e As Exception
                escribirlog(My.Application.Info.DirectoryPath + "\log\" & filelog, textlog)
                escribirlog(My.Application.Info.DirectoryPath + "\log\" & errorlog, textlog)
            End Try

        Else
            escribirlog(My.Application.Info.DirectoryPath + "\log\" & filelog, textlog)
            escribirlog(My.Application.Info.DirectoryPath + "\log\" & errorlog, textlog)
        End If
        Return cellvalue
    End Function
    ''' <summary>
    ''' Returns today's date with the hour, minute and second taken from dtcell. Milliseconds are
    ''' still those of Now. For example, with the clock at 14:00:00.500 and a cell of 08:15:30, the
    ''' result is today at 08:15:30.500. A null or unconvertible cell is logged to both files, and
    ''' the current time is returned.
    ''' </summary>
    Public Function ValidarIndexTimeDt(dtcell As Object, tipedata As Integer, filelog As String, errorlog As String, Optional textlog As String = "")
        Dim cellvaluetime As DateTime
        Dim cellvalue As DateTime = Now()
        If Not IsDBNull(dtcell) Then
            Try
                cellvaluetime = dtcell
                ' The day, month and year offsets compare Now with a value that was itself read
                ' from Now, so they are normally zero. Only the time parts actually move the
                ' value.
                cellvalue = cellvalue.AddDays(Now.Day - cellvalue.Day).AddMonths(Now.Month - cellvalue.Month).AddYears(Now.Year - cellvalue.Year).AddHours(cellvaluetime.Hour - cellvalue.Hour).AddMinutes(cellvaluetime.Minute - cellvalue.Minute).AddSeconds(cellvaluetime.Second - cellvalue.Second)
            Catch e As Exception
                escribirlog(My.Application.Info.DirectoryPath + "\log\" & filelog, textlog)
                escribirlog(My.Application.Info.DirectoryPath + "\log\" & errorlog, textlog)
            End Try
        Else
            escribirlog(My.Application.Info.DirectoryPath + "\log\" & filelog, textlog)
            escribirlog(My.Application.Info.DirectoryPath + "\log\" & errorlog, textlog)
        End If

        Return cellvalue
    End Function

#Region "Procesar"

    ''' <summary>
    ''' Shell starts the command and returns without waiting for it. True only means that no
    ''' exception was raised while launching, not that the command succeeded.
    ''' </summary>
    Function ejecutar_CMD_Shell(cmando As String)
        Dim idproceso As String
        Dim ejecutado As Boolean = False
        idproceso = ""
        Try
            Dim comando As Object = "cmd.exe /C"
            idproceso = Shell(comando & cmando, AppWinStyle.MinimizedFocus)
            ejecutado = True
        Catch ex As Exception
            MsgBox("Error" & ex.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Error")
        End Try
        Return ejecutado
    End Function
    ''' <summary>
    ''' Returns only what the command wrote to standard error. An empty string means nothing was
    ''' written there, whatever the exit code.
    ''' </summary>
    Function ejecutar_CMD_Process(cmando As String)
        Dim salida As String = ""
        Dim processConsole As Process

        Dim cmd = "/C " + cmando
        ' Creamos un proceso:
        processConsole = New Process()
        processConsole.StartInfo.FileName = "cmd.exe"
        processConsole.StartInfo.Arguments = cmd
        processConsole.StartInfo.CreateNoWindow = True
        processConsole.StartInfo.UseShellExecute = False
        processConsole.StartInfo.RedirectStandardOutput = True
        processConsole.StartInfo.RedirectStandardError = True
        ' Iniciamos el proceso:
        processConsole.Start()
        ' Standard output is drained asynchronously, and no handler is attached, so it is
        ' discarded. It must still be read so that a full output pipe cannot block the child while
        ' this thread waits on StandardError.ReadToEnd.
        processConsole.BeginOutputReadLine()

        salida = processConsole.StandardError.ReadToEnd
        processConsole.WaitForExit()
        Return salida
    End Function

    ''' <summary>
    ''' Feeds the command to an interactive cmd through standard input, followed by "exit".
    ''' ReadToEnd therefore returns once cmd ends. The text includes everything cmd printed, such as
    ''' its banner and prompts, not just the command's output.
    ''' </summary>
    Function ejecutar_CMD_SystemProcess(cmando As String)
        Dim p As New Process()
        Dim output As String
        Dim pStartInfo As New System.Diagnostics.ProcessStartInfo()
        pStartInfo.FileName = "cmd"
        pStartInfo.RedirectStandardInput = True
        pStartInfo.RedirectStandardOutput = True
        pStartInfo.UseShellExecute = False
        pStartInfo.CreateNoWindow = True
        p.StartInfo = pStartInfo
        p.Start()
        Dim sout As System.IO.StreamReader = p.StandardOutput
        Dim sin As System.IO.StreamWriter = p.StandardInput
        sin.WriteLine(cmando)
        sin.WriteLine("exit")
        output = sout.ReadToEnd()
        sin.Close()
        sout.Close()
        Return output
    End Function

    ''' <summary>
    ''' Builds a CMail command line from the module-level mail settings. It writes a copy with the
    ''' password masked to prueba.txt, runs CMail, and stores any standard-error text in correolog.
    ''' A port other than 25, 465 or 587 gets no security flag, just like 25.
    ''' </summary>
    Sub enviarmail(asunto As String, mensage As String)
        Dim paramssl As String
        paramssl = ""
        Select Case (portmail)
            Case "25"
                paramssl = ""
                Exit Select
            Case "465"
                paramssl = " -secureport"
                Exit Select
            Case "587"
                paramssl = " -starttls"
                Exit Select
        End Select
        mensage = mensage + "\n\nEste correo fue enviado por la Plataforma Veltavia"
        Dim argsubject As String = argumentoentrecomillas(asunto)
        Dim argbody As String = argumentoentrecomillas(mensage)
        ' This copy of the command line has the password replaced by asterisks. It is kept
        ' separate from the real arguments built below.
        escribirtxt("prueba.txt", "CMail.exe" + paramssl + " -host:" + usumail + ":" + "********" + "@" + hostmail + ":" + portmail + " -from:" + usumail + " -to:@correos.txt -subject:" + argsubject + " -body:" + argbody + " -dd")
        Dim salida1 As String = ""
        Using procesomail As New Process()
            procesomail.StartInfo.FileName = "CMail.exe"
            ' TrimStart removes the leading space of " -secureport" or " -starttls", or of "
            ' -host" when paramssl is empty. Recipients come from correos.txt rather than from a
            ' parameter.
            procesomail.StartInfo.Arguments = (paramssl + " -host:" + usumail + ":" + passmail + "@" + hostmail + ":" + portmail + " -from:" + usumail + " -to:@correos.txt -subject:" + argsubject + " -body:" + argbody + " -dd").TrimStart()
            procesomail.StartInfo.CreateNoWindow = True
            procesomail.StartInfo.UseShellExecute = False
            procesomail.StartInfo.RedirectStandardOutput = True
            procesomail.StartInfo.RedirectStandardError = True
            procesomail.Start()
            ' Standard output is drained and discarded so that CMail cannot block on a full pipe
            ' while standard error is read to the end.
            procesomail.BeginOutputReadLine()
            salida1 = procesomail.StandardError.ReadToEnd
            procesomail.WaitForExit()
        End Using
        If salida1 <> "" Then
            escribirtxt("correolog", salida1)
        End If
    End Sub

    ''' <summary>
    ''' Wraps a value in double quotes for a command line. Null becomes "" and embedded quotes are
    ''' removed. Trailing backslashes are doubled so the closing quote is not read as escaped under
    ''' the usual Windows argument rules. For example, C:\dir\ becomes "C:\dir\\".
    ''' </summary>
    Private Function argumentoentrecomillas(valor As String) As String
        Dim texto As String = If(valor, "").Replace("""", "")
        Dim finales As Integer = texto.Length - texto.TrimEnd("\"c).Length
        Return """" & texto & New String("\"c, finales) & """"
    End Function

#End Region

#Region "Exportar"
    ''' <summary>
    ''' Reads the file at folder\log\efnlog_e plus file, with every line becoming a data row; no
    ''' header row is taken. The column count, with columns named "0", "1" and so on, comes from the
    ''' first line only. An empty file gives a table with no columns.
    ''' </summary>
    Function datatable_from_csv_io(folder As String, file As String, Optional delimiter As String = ";") As DataTable
        Dim output As New DataTable
        Dim streamReader As StreamReader
        Dim line As String
        Dim allLines As New List(Of String)
        streamReader = New StreamReader(folder & "\log\efnlog_e" & file)
        line = Nothing
        line = streamReader.ReadLine()
        Do Until line Is Nothing
            allLines.Add(line)
            line = streamReader.ReadLine()
        Loop
        streamReader.Close()
        If allLines.Count = 0 Then
            Return output
        End If

        ' The separator array holds Nothing, which converts to the zero character, plus the first
        ' character of delimiter, so NUL also splits fields. For example, "a;b;c" yields columns
        ' "0", "1" and "2".
        For ic = 0 To allLines.Item(0).Split({Nothing, CChar(delimiter)}).Length - 1
            output.Columns.Add(ic.ToString())
        Next
        For Each fila As String In allLines
            ' A later line with more fields than the first line makes Rows.Add throw; a line with
            ' fewer fields leaves the remaining columns unset.
            output.Rows.Add(fila.Split({Nothing, CChar(delimiter)}))
        Next
        Return output
    End Function
    ''' <summary>
    ''' Lets the ODBC text driver parse the file, with the folder as the database and the file name
    ''' as the table. HDR=No keeps the first line as data. Removing "]" stops the name from closing
    ''' the bracketed identifier early.
    ''' </summary>
    Function datatable_from_csv_odbc(folder As String, file As String, Optional delimiter As String = ";") As DataTable
        Dim output As New DataTable
        Dim sConnectionString As String
        sConnectionString = "Driver={Microsoft Text Driver (*.txt; *.csv)};Dbq=" & folder & ";Extended Properties=""Text;HDR=No;FMT=Delimited(" & delimiter & ")"""
        Using objConn = New OdbcConnection(sConnectionString.Trim)
            Using myDataAdapter As New System.Data.Odbc.OdbcDataAdapter("SELECT * FROM [" & Replace(file, "]", "") & "]", objConn)
                myDataAdapter.Fill(output)
            End Using
        End Using

        Return output
    End Function
#End Region

#Region "Metodos"

    ''' <summary>
    ''' Sizes frmmensaje from the text length, shows it centred, records the start time and duration
    ''' in inimsg and timemsg, and starts RTEvents.UserIDTimer. For 10 characters, vall is 80, so
    ''' the width is 90-4+80=166 and the height is 5+15=20. For 25 characters, the width is 221, and
    ''' the height is 12.5 rounded to even, plus 15, giving 27.
    ''' </summary>
    Public Function mostrarmensaje(msgtext As String, Optional tiempo As Integer = 2500, Optional kc As KnownColor = KnownColor.Black)

        inimsg = DateTime.Now
        timemsg = tiempo
        Dim vall As Integer = 0
        If msgtext.Length < 20 Then
            vall = 80
        End If
        frmmensaje.Width = Convert.ToUInt32(msgtext.Length * 9) - 4 + vall
        frmmensaje.Height = Convert.ToUInt32(msgtext.Length / 2) + 15
        frmmensaje.lblmsg.Width = Convert.ToUInt32(msgtext.Length * 9) - 2 + vall
        frmmensaje.lblmsg.Height = Convert.ToUInt32(msgtext.Length / 2) + 13
        frmmensaje.lblmsg.TextAlign = ContentAlignment.MiddleCenter
        frmmensaje.Text = "Mensaje"
        frmmensaje.Show()
        frmmensaje.lblmsg.Text = msgtext

        ' Centring runs after Show and after the text is set, so it uses the sizes just assigned.
        frmmensaje.lblmsg.Left = (frmmensaje.lblmsg.Parent.Width \ 2) - (frmmensaje.lblmsg.Width \ 2)

        frmmensaje.lblmsg.Top = (frmmensaje.lblmsg.Parent.Height \ 2) - (frmmensaje.lblmsg.Height \ 2)
        RTEvents.UserIDTimer.Start()
        Return True
    End Function

    ''' <summary>
    ''' Loads one worksheet through the Jet provider into the grid. HDR=YES takes column names from
    ''' the first row, and IMEX=1 makes the provider read mixed-type columns as text. Any failure is
    ''' shown in a message box and the grid is left as it was.
    ''' </summary>
    Public Sub Cargar(dgView As DataGridView, SLibro As String, sHoja As String)
        Dim SConector As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & SLibro & ";Extended Properties=""Excel 8.0;HDR=YES;IMEX=1"""

        Try
            Dim cnExcel As New OleDbConnection(SConector)
            If Not System.IO.File.Exists(SLibro) Then
                MsgBox("No se encontró el Libro: " & SLibro, MsgBoxStyle.Critical, "Ruta inválida")
            Else
                ' "]" is removed from the sheet name and "$" is appended because Jet addresses a
                ' whole worksheet as [Name$].
                Dim daLibro As New OleDbDataAdapter("Select * From [" & Replace(sHoja, "]", "") & "$]", SConector)
                Dim dsHoja As New DataSet
                daLibro.Fill(dsHoja)
                With dgView
                    .DataSource = dsHoja.Tables(0)
                    If .Columns.Contains("Fecha") And .Columns.Contains("Hora") Then
                        .Columns("Fecha").DefaultCellStyle.Format = "dd/MM/yyyy"
                        .Columns("Hora").DefaultCellStyle.Format = "HH:mm:ss"
                    End If
                    ' The eight shift time columns are formatted only when all of them and Fecha
                    ' exist; a partial set is left unformatted.
                    If .Columns.Contains("Fecha") And .Columns.Contains("Ingreso1") And .Columns.Contains("Inicio Refrigerio1") And .Columns.Contains("Fin Refrigerio1") And .Columns.Contains("Salida1") And .Columns.Contains("Ingreso2") And .Columns.Contains("Inicio Refrigerio2") And .Columns.Contains("Fin Refrigerio2") And .Columns.Contains("Salida2") Then
                        .Columns("Ingreso1").DefaultCellStyle.Format = "HH:mm:ss"
                        .Columns("Inicio Refrigerio1").DefaultCellStyle.Format = "HH:mm:ss"
                        .Columns("Fin Refrigerio1").DefaultCellStyle.Format = "HH:mm:ss"
                        .Columns("Salida1").DefaultCellStyle.Format = "HH:mm:ss"
                        .Columns("Ingreso2").DefaultCellStyle.Format = "HH:mm:ss"
                        .Columns("Inicio Refrigerio2").DefaultCellStyle.Format = "HH:mm:ss"
                        .Columns("Fin Refrigerio2").DefaultCellStyle.Format = "HH:mm:ss"
                        .Columns("Salida2").DefaultCellStyle.Format = "HH:mm:ss"
                    End If
                End With
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Title)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the visible columns into a new workbook, with headers in row 1 and grid row n in
    ''' sheet row n+2. Hidden columns leave no gap because colcont only counts visible ones. Any
    ''' exception before the save, including during the copy, reaches the outer handler and shows
    ''' the missing-engine message.
    ''' </summary>
    Public Sub Guardarcomo(dgv As DataGridView, ruta1 As String)
        Dim exapp As Microsoft.Office.Interop.Excel.ApplicationClass = Nothing
        Dim exbook As Microsoft.Office.Interop.Excel.Workbook = Nothing
        Try
            Dim colcont As Integer = 0
            Dim opt = Type.Missing
            exapp = New Microsoft.Office.Interop.Excel.ApplicationClass()
            exbook = exapp.Workbooks.Add(opt)
            Dim exsheet As Microsoft.Office.Interop.Excel.Worksheet = exbook.Sheets("hoja1")

            For Each opc As DataGridViewColumn In dgv.Columns
                If opc.Visible Then
                    colcont = colcont + 1
                    exsheet.Cells(1, colcont) = opc.HeaderText
                    For Each ditem As DataGridViewRow In dgv.Rows
                        exsheet.Cells(ditem.Index + 2, colcont) = ditem.Cells(opc.Index).Value
                    Next
                End If
            Next
            Try
                exapp.Visible = True
                ' The old file is deleted first so that SaveAs does not find an existing file at
                ' that path.
                If (System.IO.File.Exists(ruta1)) Then
                    System.IO.File.Delete(ruta1)
                End If
                exsheet.SaveAs(ruta1)
                exbook.Close()
                exapp.Quit()
                exapp.Application.Quit()
                releaseObject(exapp)
                releaseObject(exbook)
                releaseObject(exsheet)
                MsgBox("Archivo Guardado en " & ruta1, MsgBoxStyle.Information, Title)
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, Title)
                releaseObject(exsheet)
                releaseObject(exbook)
                releaseObject(exapp)
            End Try
        Catch ex As Exception
            cerrarExcel(exapp, exbook, Nothing)
            MsgBox("No se encuentra un motor de hoja de calculo para poder realizar la exportacion", MsgBoxStyle.Critical, Title)
        End Try

    End Sub
    ''' <summary>
    ''' Same export as Guardarcomo, but rows 1 to 3 hold bold labels with nombre, dni and cargo.
    ''' Column headers go in row 4, and grid row n goes in sheet row n+5.
    ''' </summary>
    Public Sub Guardarcomotemp(dgv As DataGridView, ruta1 As String, Optional nombre As String = "", Optional dni As String = "", Optional cargo As String = "", Optional addcolor As Boolean = False)
        Dim exapp As Microsoft.Office.Interop.Excel.ApplicationClass = Nothing
        Dim exbook As Microsoft.Office.Interop.Excel.Workbook = Nothing
        Try
            Dim colcont As Integer = 0
            Dim opt = Type.Missing
            exapp = New Microsoft.Office.Interop.Excel.ApplicationClass()
            exbook = exapp.Workbooks.Add(opt)
            Dim exsheet As Microsoft.Office.Interop.Excel.Worksheet = exbook.Sheets("hoja1")
            exsheet.Cells(1, 1) = "Nombre"
            exsheet.Cells(1, 1).Font.Bold = True
            exsheet.Cells(1, 2) = nombre
            exsheet.Cells(2, 1) = "Dni"
            exsheet.Cells(2, 1).Font.Bold = True
            ' The leading apostrophe makes Excel store the DNI as text, keeping any leading zeros.
            exsheet.Cells(2, 2) = "'" & dni
            exsheet.Cells(3, 1) = "Cargo"
            exsheet.Cells(3, 1).Font.Bold = True
            exsheet.Cells(3, 2) = cargo
            For Each opc As DataGridViewColumn In dgv.Columns
                If opc.Visible Then
                    colcont = colcont + 1
                    exsheet.Cells(4, colcont) = opc.HeaderText
                    For Each ditem As DataGridViewRow In dgv.Rows
                        exsheet.Cells(ditem.Index + 5, colcont) = ditem.Cells(opc.Index).Value
                    Next
                End If
            Next
            ' Rows.Count+4 is the sheet row of the last grid row (index Count-1 plus 5). With 10
            ' grid rows, the data fills rows 5 to 14 and row 14 is bolded.
            exsheet.Cells(dgv.Rows.Count + 4, 1).Font.Bold = True
            If addcolor Then
                exsheet.Cells(dgv.Rows.Count + 4, 3).Interior.ColorIndex = 43
            End If
            Try
                exapp.Visible = True
                If (System.IO.File.Exists(ruta1)) Then
                    System.IO.File.Delete(ruta1)
                End If
                exsheet.SaveAs(ruta1)
                exbook.Close()
                exapp.Quit()
                exapp.Application.Quit()
                releaseObject(exapp)
                releaseObject(exbook)
                releaseObject(exsheet)
                MsgBox("Archivo Guardado en " & ruta1, MsgBoxStyle.Information, Title)
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, Title)
                releaseObject(exsheet)
                releaseObject(exbook)
                releaseObject(exapp)
            End Try
        Catch ex As Exception
            cerrarExcel(exapp, exbook, Nothing)
            MsgBox("No se encuentra un motor de hoja de calculo para poder realizar la exportacion", MsgBoxStyle.Critical, Title)
        End Try

    End Sub

#End Region

#Region "Release COM Object"

    ''' <summary>
    ''' Releases the runtime wrapper of a COM object and forces a collection on every call, even
    ''' when the release throws. Assigning Nothing only clears this ByVal parameter, not the
    ''' caller's variable.
    ''' </summary>
    Private Sub releaseObject(obj As Object)
        Try
            Runtime.InteropServices.Marshal.ReleaseComObject(obj)
            obj = Nothing
        Catch ex As Exception
            obj = Nothing
        Finally
            GC.Collect()
        End Try
    End Sub

#End Region

End Module
