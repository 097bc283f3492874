' Reads Excel workbooks into DataTables through the Jet OLE DB provider, edits one workbook
' through Excel automation, and calls an HTTP web service whose address is built from module-level
' strings plus an operation and its arguments. The workbook functions check that the file exists,
' and when it does not they show a message box and return an empty DataTable. Sheet names come
' either from the caller, with "$" appended, or from the provider's table schema. The web-service
' functions send GET requests with Basic authorization and redirects turned off, read the reply as
' UTF-8 text, and write failures to the efnlog file beside the executable. ejecutarcomandows also
' sets the shared msg text after each command.
#Region "Imports"

Imports zkemkeeper
Imports System.Data
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.IO
Imports System.Text
Imports System.Windows.Forms
Imports System.Data.Common
Imports Microsoft.Office.Interop
Imports System.Net

#End Region

Partial Module Module1

#Region "Variables WS"

#End Region

#Region "Libro"

    ''' <summary>
    ''' Lists the tables the Jet provider exposes for the workbook; each row's TABLE_NAME is a sheet
    ''' or named range, and datatable_desde_excel reads the first such row when no sheet is given.
    ''' </summary>
    Public Function hojas_excel(SLibro As String) As DataTable
        ' HDR=YES makes the first sheet row the column names rather than data; IMEX=1 has the
        ' provider read columns of mixed types as text.
        Dim cadena_conexion As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + SLibro + ";" + "Extended Properties=""Excel 8.0;HDR=YES;IMEX=1"""

        Dim dtHojas As New DataTable()
        If Not File.Exists(SLibro) Then
            MsgBox("No se encontró el Libro: " + SLibro, MsgBoxStyle.Exclamation, "Ruta inválida")
            Return New DataTable()
        End If
        Try
            Dim cnConn As OleDbConnection = New System.Data.OleDb.OleDbConnection(cadena_conexion)
            cnConn.Open()
            dtHojas = (cnConn.GetOleDbSchemaTable(System.Data.OleDb.OleDbSchemaGuid.Tables, Nothing))
            cnConn.Close()
            If dtHojas Is Nothing Then
                Return New DataTable()
            End If
            Return dtHojas 'devuelve un DataTable con la relación de Hojas del Archivo Excel.
        Catch ex As Exception
            ' If opening or reading the schema fails, the DataTable created above is returned, so
            ' the caller gets an empty table rather than an exception or a message.
            Return dtHojas
        End Try
    End Function


#Region "datatable_excel"


    ''' <summary>
    ''' Reads the sheet twice: once with IMEX=0, where date cells keep date values, and once with
    ''' IMEX=1. Every cell of the first read that IsDate accepts is written into the same row and
    ''' column of the second table as day-first text, so dates reach the caller in one fixed form
    ''' while other cells keep the IMEX=1 value.
    ''' </summary>
    Public Function excel_datatable(ByVal SLibro As String, sHoja As String) As DataTable
        If Not File.Exists(SLibro) Then
            MsgBox("No se encontró el Libro: " + SLibro, MsgBoxStyle.Exclamation, "Ruta inválida")
            Return New DataTable()
        End If
        Dim dtFechaTxt As DataTable, dtFechaNum As DataTable
        Dim Conexion As String
        Try
            Conexion = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + SLibro + ";" + "Extended Properties=""Excel 8.0;HDR=YES;IMEX=0"""
            ' The sheet name goes in brackets with "$" appended, so a caller passes the bare sheet
            ' name; the adapter opens and closes the connection itself.
            Dim da As New OleDbDataAdapter("Select * From [" + sHoja + "$]", Conexion)
            Dim ds As New DataSet()
            da.Fill(ds)

            dtFechaTxt = ds.Tables(0).Copy ' por si hay una fecha mal escrita. para mostrarle que no es una fecha válida

            ds.Clear()

            ds = New DataSet()
            Conexion = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + SLibro + ";" + "Extended Properties=""Excel 8.0;HDR=YES;IMEX=1"""
            Dim da1 As OleDbDataAdapter = New OleDbDataAdapter("Select * From [" + sHoja + "$]", Conexion)
            da1.Fill(ds)
            dtFechaNum = ds.Tables(0) ' devuelve el valor numérico de la hora guardada en excel

            ' Both reads cover the same sheet, so the row and column indexes of the first table
            ' are used directly on the second, which assumes both have the same shape.
            For c As Integer = 0 To dtFechaTxt.Columns.Count - 1
                For r As Integer = 0 To dtFechaTxt.Rows.Count - 1
                    If Not IsDBNull(dtFechaTxt.Rows(r)(c)) Then
                        If IsDate(dtFechaTxt.Rows(r)(c)) Then 'acá verifico si el valor es de tipo fecha
                            ' Example: a date cell with day 5, month 3 and hour 14 becomes text
                            ' starting "05/03/" with a time part starting "14:", since HH is the
                            ' 24-hour clock.
                            dtFechaNum.Rows(r)(c) = Format(dtFechaTxt.Rows(r)(c), "dd/MM/yyyy HH:mm:ss")
                        End If

                    End If
                Next
            Next
        Catch ex As Exception
            ' Any provider or conversion error is shown with the module Title and an empty table
            ' is returned, so a failed read looks like an empty sheet to the caller.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, Title)
            Return New DataTable()
        End Try
        Return dtFechaNum 'devuelve un DataTable
    End Function

    ''' <summary>
    ''' Makes the same two reads as excel_datatable, but copies every cell of the IMEX=0 read over
    ''' the IMEX=1 table, so the result has the second read's columns filled with the first read's
    ''' values.
    ''' </summary>
    Public Function excel_datatable2(ByVal SLibro As String, sHoja As String) As DataTable
        Dim SQL As String = "" ' sentencia
        If Not File.Exists(SLibro) Then
            MsgBox("No se encontró el Libro: " + SLibro, MsgBoxStyle.Exclamation, "Ruta inválida")
            Return New DataTable()
        End If
        Dim dtFechaTxt As DataTable, dtFechaNum As DataTable
        Dim Cnn As OleDbConnection, Cnn2 As OleDbConnection
        Dim Conexion As String
        Try
            Conexion = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + SLibro + ";" + "Extended Properties=""Excel 8.0;HDR=YES;IMEX=0"""
            Dim Ds As New DataSet()
            Cnn = New OleDbConnection(Conexion)
            Cnn.Open()
            SQL = "Select * From [" + sHoja + "$]"
            ' Removes every single quote from the whole statement, sheet name included, so a sheet
            ' whose name contains a quote is looked up without it.
            SQL = SQL.Replace("'", "")

            Dim da As New OleDbDataAdapter(SQL, Cnn)
            ' Closing before Fill is allowed: a DataAdapter opens a closed connection for the Fill
            ' and closes it again.
            Cnn.Close()
            da.Fill(Ds)
            dtFechaTxt = Ds.Tables(0).Copy ' por si hay una fecha mal escrita. para mostrarle que no es una fecha válida

            Ds.Clear()

            Ds = New DataSet()
            Conexion = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + SLibro + ";" + "Extended Properties=""Excel 8.0;HDR=YES;IMEX=1"""
            Cnn2 = New OleDbConnection(Conexion)
            Cnn2.Open()
            Dim da1 As OleDbDataAdapter = New OleDbDataAdapter(SQL, Cnn2)
            Cnn2.Close()

            da1.Fill(Ds)
            dtFechaNum = Ds.Tables(0) ' devuelve el valor numérico de la hora guardada en excel

            For c As Integer = 0 To dtFechaTxt.Columns.Count - 1
                For r As Integer = 0 To dtFechaTxt.Rows.Count - 1
                    ' No check is made here, so DBNull and non-date cells are copied as well.
                    dtFechaNum.Rows(r)(c) = dtFechaTxt.Rows(r)(c)
                Next
            Next
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, Title)
            Return New DataTable()
        End Try
        Return dtFechaNum 'devuelve un DataTable
    End Function


    ''' <summary>
    ''' Inserts one row of fixed values into the columns Columna1 and Columna2 of the sheet; it
    ''' returns True after the insert and an empty DataTable when the file is missing.
    ''' </summary>
    Private Function insertarEnXls(ByVal SLibro As String, sHoja As String)
        If Not File.Exists(SLibro) Then
            MsgBox("No se encontró el Libro: " + SLibro, MsgBoxStyle.Exclamation, "Ruta inválida")
            Return New DataTable()
        End If
        Dim connStr As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + SLibro + ";" + "Extended Properties='Excel 8.0;HDR=YES;IMEX=1';"
        ' Crear una conexión a la hoja de Excel
        Using conn As New OleDbConnection(connStr)
            conn.Open()
            ' Insertar datos en la hoja de Excel
            Dim sql As String = "INSERT INTO [" + sHoja + "$] (Columna1, Columna2) VALUES (?, ?)"
            Using cmd As New OleDbCommand(sql, conn)
                ' OLE DB binds the ? placeholders by position, not by these names, so the
                ' AddWithValue calls must follow the column order in the statement.
                cmd.Parameters.AddWithValue("@Columna1", "Valor1")
                cmd.Parameters.AddWithValue("@Columna2", "Valor2")
                cmd.ExecuteNonQuery()
            End Using
        End Using
        Return True
    End Function

    ''' <summary>
    ''' Opens the workbook in a new Excel instance, works on its first sheet (Sheets is 1-based) and
    ''' saves the file back to the same path.
    ''' </summary>
    Public Function prepararexcel(ByVal SLibro As String, sHoja As String)
        Dim xlappre As Microsoft.Office.Interop.Excel.Application = New Microsoft.Office.Interop.Excel.ApplicationClass
        Dim workbook1 As Excel.Workbook = xlappre.Workbooks.Open(SLibro)
        Dim xlHoja As Excel.Worksheet
        xlHoja = workbook1.Sheets(1)

        ' Each cell is read as text, so a blank cell counts as empty and a number or date is
        ' compared without a cast.
        If Not (Convert.ToString(xlHoja.Cells(2, 1).Value) = "") Then
            ' The checks run left to right across row 2, and each one reads the cell the previous
            ' check may have just filled, so values cascade. If A2 holds anything, B2 through H2
            ' all become "a"; if only C2 is set, D2 to H2 are filled. A target cell that already
            ' holds data is overwritten with "a".
            xlHoja.Cells(2, 2).Value = "a"
        End If
        If Not (Convert.ToString(xlHoja.Cells(2, 2).Value) = "") Then
            xlHoja.Cells(2, 3).Value = "a"
        End If
        If Not (Convert.ToString(xlHoja.Cells(2, 3).Value) = "") Then
            xlHoja.Cells(2, 4).Value = "a"
        End If
        If Not (Convert.ToString(xlHoja.Cells(2, 4).Value) = "") Then
            xlHoja.Cells(2, 5).Value = "a"
        End If
        If Not (Convert.ToString(xlHoja.Cells(2, 5).Value) = "") Then
            xlHoja.Cells(2, 6).Value = "a"
        End If
        If Not (Convert.ToString(xlHoja.Cells(2, 6).Value) = "") Then
            xlHoja.Cells(2, 7).Value = "a"
        End If
        If Not (Convert.ToString(xlHoja.Cells(2, 7).Value) = "") Then
            xlHoja.Cells(2, 8).Value = "a"
        End If
        workbook1.Save()
        workbook1.Close()
        xlappre.Quit()
        ' The worksheet, workbook and application COM references are released in that order, after
        ' the save, close and quit.
        System.Runtime.InteropServices.Marshal.ReleaseComObject(xlHoja)
        System.Runtime.InteropServices.Marshal.ReleaseComObject(workbook1)
        System.Runtime.InteropServices.Marshal.ReleaseComObject(xlappre)
        Return True
    End Function
#End Region


#Region "data_table_excel_"
    ''' <summary>
    ''' Reads one sheet into a DataTable: the named sheet when sHoja is given, otherwise the first
    ''' table the provider lists. Nothing is read when the schema has no rows, and errors are shown
    ''' in a message box; either way the table, possibly empty, is returned.
    ''' </summary>
    Public Function datatable_desde_excel(SLibro As String, Optional sHoja As String = "") As DataTable
        Dim cadena_conexion As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + SLibro + ";" + "Extended Properties=""Excel 8.0;HDR=YES;IMEX=1"""
        If Not File.Exists(SLibro) Then
            MsgBox("No se encontró el Libro: " + SLibro, MsgBoxStyle.Exclamation, "Ruta inválida")
            Return New DataTable()
        End If
        Dim dt As New DataTable()

        Try
            Dim cn As New OleDbConnection(cadena_conexion)
            cn.Open()
            Dim dtHojas As DataTable = cn.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, Nothing)
            If dtHojas IsNot Nothing AndAlso dtHojas.Rows.Count > 0 Then
                Dim NombreHoja = ""
                If sHoja = "" Then
                    ' The schema name is used as returned, without adding "$", because it is
                    ' already the provider's own table name; a caller's sHoja instead gets "$"
                    ' appended.
                    Dim PrimeraHoja As String = dtHojas.Rows(0)("TABLE_NAME").ToString()
                    NombreHoja = "SELECT * FROM [" + PrimeraHoja + "]"

                Else
                    NombreHoja = "SELECT * FROM [" + sHoja + "$]"
                End If

                Dim cmd As New OleDbCommand(NombreHoja, cn)
                Dim da As New OleDbDataAdapter(cmd)
                da.Fill(dt)
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, Nothing)
        End Try
        Return dt
    End Function
#End Region

#End Region


#Region "Web Services"

    ''' <summary>
    ''' Prepares a POST request with JSON content and accept headers and a bearer authorization
    ''' header, and builds a JSON text with three string properties; any exception is caught and
    ''' ignored.
    ''' </summary>
    Public Sub Try01(URL As String)
        Try
            Dim request As HttpWebRequest = HttpWebRequest.Create(URL)
            request.Method = "POST"
            request.ContentType = "application/json"
            request.Accept = "application/json"

            request.Headers.Add("Authorization", "Bearer <token>")

            Dim beeTeeCeeWareInformation As String = ""

            beeTeeCeeWareInformation = "{" & """" & "riskLevelStatus" & """" & ":" & """" & "0001" & """" & "," & """" & "userId" & """" & ":" & """" & "10000004030" & """" & "," & """" & "applicationName" & """" & ":" & """" & "MyTestRESTAPI" & """" & "}"

            Dim getWebResponse As HttpWebResponse
            Dim sR As New StreamReader(getWebResponse.GetResponseStream())

        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Sends the file argument to the service as the bfile query value after the name. It returns
    ''' True when a response arrives and False when the request raises a WebException, which
    ''' HttpWebRequest does for failure status codes and connection errors.
    ''' </summary>
    Function escribirfilews(nombre As String, ByVal file As String) As Boolean

        Dim HttpWReq As HttpWebRequest = HttpWebRequest.Create(urlbasews + opfile + nombre + "&bfile=" + file)
        HttpWReq.Headers.Add("Authorization", "Basic <credentials>")
        ' With redirects off, a 3xx reply comes back here as a response instead of being followed.
        HttpWReq.AllowAutoRedirect = False
        HttpWReq.Method = "GET"
        HttpWReq.ContentType = "application/json"
        Dim resp As String = ""
        Try
            Dim getResponse As HttpWebResponse = CType(HttpWReq.GetResponse(), HttpWebResponse)
            Dim newStream As Stream = getResponse.GetResponseStream
            Dim sr As StreamReader = New StreamReader(newStream, System.Text.Encoding.GetEncoding("utf-8"))
            Dim Mensaje = sr.ReadToEnd()
            getResponse.Close()
        Catch WebException As WebException
            ' Only WebException is caught; any other exception from the request or from reading
            ' the stream reaches the caller.
            escribirlog(My.Application.Info.DirectoryPath + "\efnlog", "error:" + WebException.Message)
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Returns the reply body for the named file as text, or "" when the request fails with a
    ''' WebException, which is logged.
    ''' </summary>
    Function leerfilews(nombre As String)
        Dim HttpWReq As HttpWebRequest = HttpWebRequest.Create(urlbasews + opfile + nombre)
        HttpWReq.Headers.Add("Authorization", "Basic <credentials>")
        HttpWReq.AllowAutoRedirect = False
        HttpWReq.Method = "GET"
        HttpWReq.ContentType = "application/json"
        Dim resp As String = ""
        Try
            Dim getResponse As HttpWebResponse = CType(HttpWReq.GetResponse(), HttpWebResponse)
            Dim newStream As Stream = getResponse.GetResponseStream
            Dim sr As StreamReader = New StreamReader(newStream, System.Text.Encoding.GetEncoding("utf-8"))
            Dim Mensaje = sr.ReadToEnd()
            getResponse.Close()
            resp = Mensaje
        Catch WebException As WebException
            escribirlog(My.Application.Info.DirectoryPath + "\efnlog", "error:" + WebException.Message)
        End Try
        Return resp
    End Function


    ''' <summary>
    ''' Sends huella under the name nomhuella as the binhuella query value; nothing is returned to
    ''' the caller.
    ''' </summary>
    Sub escribirhuellaws(nomhuella As String, huella As String)
        ' Percent-encodes +, / and =, so a + is not decoded as a space and an = is not read as a
        ' separator; other characters go out unchanged. Example: "ab+c/d==" becomes
        ' "ab%2Bc%2Fd%3D%3D". The % signs this adds are not touched by the later replacements.
        Dim huella2 As String = huella.Replace("+", "%2B")
        huella2 = huella2.Replace("/", "%2F")
        huella2 = huella2.Replace("=", "%3D")
        Dim HttpWReq As HttpWebRequest = HttpWebRequest.Create(urlbasews + ophuella + nomhuella + "&binhuella=" + huella2)
        HttpWReq.Headers.Add("Authorization", "Basic <credentials>")
        HttpWReq.AllowAutoRedirect = False
        HttpWReq.Method = "GET"
        HttpWReq.ContentType = "application/json"
        Dim resp As String = ""
        Try
            Dim getResponse As HttpWebResponse = CType(HttpWReq.GetResponse(), HttpWebResponse)
            Dim newStream As Stream = getResponse.GetResponseStream
            Dim sr As StreamReader = New StreamReader(newStream, System.Text.Encoding.GetEncoding("utf-8"))
            Dim Mensaje = sr.ReadToEnd()
            getResponse.Close()
        Catch WebException As WebException
            ' Failures are only logged, so the caller cannot tell whether the value was stored.
            escribirlog(My.Application.Info.DirectoryPath + "\efnlog", "error:" + WebException.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Works like leerfilews, but under the huella operation and keyed by idusu: it returns the
    ''' reply text, or "" after logging a WebException.
    ''' </summary>
    Function leerhuellaws(idusu As String)
        Dim HttpWReq As HttpWebRequest = HttpWebRequest.Create(urlbasews + ophuella + idusu)
        HttpWReq.Headers.Add("Authorization", "Basic <credentials>")
        HttpWReq.AllowAutoRedirect = False
        HttpWReq.Method = "GET"
        HttpWReq.ContentType = "application/json"
        Dim resp As String = ""
        Try
            Dim getResponse As HttpWebResponse = CType(HttpWReq.GetResponse(), HttpWebResponse)
            Dim newStream As Stream = getResponse.GetResponseStream
            Dim sr As StreamReader = New StreamReader(newStream, System.Text.Encoding.GetEncoding("utf-8"))
            Dim Mensaje = sr.ReadToEnd()
            getResponse.Close()
            resp = Mensaje
        Catch WebException As WebException
            escribirlog(My.Application.Info.DirectoryPath + "\efnlog", "error:" + WebException.Message)
        End Try
        Return resp
    End Function

    ''' <summary>
    ''' Reads a list from the service: GETs the method like ejecutarcomandows and turns the reply's
    ''' "items" into a DataTable. An empty, failed or itemless reply gives an empty DataTable.
    ''' </summary>
    Function creardatatablews(method As String) As DataTable
        Try
            Dim HttpWReq As HttpWebRequest = HttpWebRequest.Create(urlbasews + consulta + method)
            HttpWReq.Headers.Add("Authorization", "Basic <credentials>")
            HttpWReq.AllowAutoRedirect = False
            HttpWReq.Method = "GET"
            HttpWReq.ContentType = "application/json"
            Dim getResponse As HttpWebResponse = CType(HttpWReq.GetResponse(), HttpWebResponse)
            Using newStream As Stream = getResponse.GetResponseStream
                Using sr As StreamReader = New StreamReader(newStream, System.Text.Encoding.GetEncoding("utf-8"))
                    Dim Mensaje = sr.ReadToEnd()
                    ' This is a plain substring test, so any reply containing "items" anywhere is
                    ' passed to the converter.
                    If Mensaje.Contains("items") Then
                        Return New JsonToDataTable().ConvertJsonToDataTable(Mensaje)
                    End If
                    escribirlog(My.Application.Info.DirectoryPath + "\efnlog", "error: No se encontraron datos")
                End Using
            End Using
        Catch ex As Exception
            ' Unlike the other calls, this one catches every exception, including one from the
            ' converter, so a malformed reply also yields an empty table.
            escribirlog(My.Application.Info.DirectoryPath + "\efnlog", "error:" + ex.Message)
        End Try
        Return New DataTable
    End Function

    ''' <summary>
    ''' Runs a command on the service and judges success from the second line of the reply, then
    ''' sets the module's msg text to match.
    ''' </summary>
    Function ejecutarcomandows(method As String, Optional message As String = "view") As Boolean
        Dim flgpaso As Boolean = False

        Dim HttpWReq As HttpWebRequest = HttpWebRequest.Create(urlbasews + consulta + method)
        HttpWReq.Headers.Add("Authorization", "Basic <credentials>")
        HttpWReq.AllowAutoRedirect = False
        HttpWReq.Method = "GET"
        HttpWReq.ContentType = "application/json"
        Dim resp As String = ""
        Dim status
        Try
            Dim getResponse As HttpWebResponse = CType(HttpWReq.GetResponse(), HttpWebResponse)
            Using newStream As Stream = getResponse.GetResponseStream
                Using sr As StreamReader = New StreamReader(newStream, System.Text.Encoding.GetEncoding("utf-8"))
                    Dim Mensaje = sr.ReadToEnd()
                    status = False
                    Dim errorws As String = ""
                    ' Splits on Environment.NewLine, which is CR LF on Windows, so a reply on one
                    ' line or with other line endings gives one element and is logged as having no
                    ' data.
                    Dim words As String() = Mensaje.Split(New String() {Environment.NewLine}, StringSplitOptions.None)

                    If words.Length > 1 Then

                        ' Takes the text after the first colon of the second line and strips
                        ' commas, spaces and double quotes; success means that text equals "0".
                        ' Example: the line   "code": 0, gives " 0," and then "0", so flgpaso is
                        ' True, while "code": "12", gives "12" and False. A second line without a
                        ' colon leaves no element 1, and the resulting exception is not a
                        ' WebException, so it is not caught here.
                        If words(1).Split(":")(1).Replace(",", "").Replace(" ", "").Replace("""", "") = "0" Then
                            flgpaso = True
                        Else
                            flgpaso = False
                        End If
                    Else
                        escribirlog(My.Application.Info.DirectoryPath + "\efnlog", "error: No se encontraron datos")
                    End If
                End Using
            End Using
        Catch WebException As WebException
            ' Grabar error en Log Interno
            MsgBox("error:" + WebException.Message, MsgBoxStyle.Exclamation, Title)
            escribirlog(My.Application.Info.DirectoryPath + "\efnlog", "error:" + WebException.Message)

        End Try
        ' msg is module-level text for the caller to show. With message "Guardado" it becomes
        ' "Guardado exitosamente", with the default "view" only " exitosamente", and on any
        ' failure it is the fixed failure text.
        If flgpaso Then
            If message <> "view" Then
                msg = message + " exitosamente"
            Else
                msg = " exitosamente"
            End If
        Else
            msg = "No se pudo ejecutar la sentencia"
        End If
        Return flgpaso
    End Function

#End Region

End Module
