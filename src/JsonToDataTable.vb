' Turns JSON text holding arrays of flat objects into a DataTable of text columns using index
' searches and regex splits instead of a JSON parser. A first pass collects column names from the
' object after "items" and then from the object after each closing bracket. A second pass cuts out
' the text between the first "[" and the last "]" and fills one row per object.
Imports System.Collections.Generic
Imports System.Data

Public Class JsonToDataTable

    ''' <summary>
    ''' Makes one text column per key of the first object after "items", in key order, then fills
    ''' one row per object. Every value is a JSON string, so fields are split only at a quote, comma,
    ''' quote, and a field only at its first colon: values keep their commas and colons.
    ''' </summary>
    Public Function ConvertJsonToDataTable(jsonString As String) As DataTable
        Dim jsonTable As New DataTable()
        Dim ColumnsName As New List(Of String)()
        Dim jSize As Integer = 0, jStartPosition As Integer = 0, jEndPosition As Integer = 0

        Dim strColumnName As String = Nothing
        Dim arrColumnName As String() = Nothing

        Dim jsonStringArray As String() = Nothing
        Dim strJsonStringArray As String = Nothing

        Dim singleJsonStringArray As String() = Nothing
        Dim arrSingleJsonStringArray As String() = Nothing

        Dim columnName As String = Nothing
        Dim columnValue As String = Nothing
        Dim jRow As DataRow = Nothing

        ' Find Columns Name
        While jSize < jsonString.Length
            If jSize = 0 Then
                ' If "items" is absent, IndexOf gives -1, so jSize stays 0 and the search starts
                ' at the beginning of the text.
                jSize = jsonString.IndexOf("items", jSize) + 1
            End If

            If jsonString.IndexOf("{", jSize) < 0 Then Exit While
            jStartPosition = jsonString.IndexOf("{", jSize) + 1
            jEndPosition = jsonString.IndexOf("}", jStartPosition)
            strColumnName = jsonString.Substring(jStartPosition, jEndPosition - jStartPosition)
            arrColumnName = Text.RegularExpressions.Regex.Split(strColumnName.Trim(), """\s*,\s*""")

            For i As Int16 = 0 To arrColumnName.Length - 1
                ' The name is the text before the first colon with its quotes stripped; for
                ' example "id":"7" gives id.
                columnName = arrColumnName(i).Trim().Split(":")(0).Trim().Trim(""""c)

                ' A key that appears in several objects adds only one column.
                If Not ColumnsName.Contains(columnName) Then
                    ColumnsName.Add(columnName)
                    jsonTable.Columns.Add(columnName)
                End If

            Next

            If jsonString.IndexOf("]", jEndPosition) < 0 Then Exit While
            ' The search resumes 5 characters past the bracket; for example, "]" at 40 resumes at
            ' 45.
            jSize = jsonString.IndexOf("]", jEndPosition) + 5
        End While

        ' Find Rows dAta
        If jsonTable.Columns.Count = 0 Then Return jsonTable
        jStartPosition = jsonString.IndexOf("[") + 1
        jEndPosition = jsonString.LastIndexOf("]")
        strJsonStringArray = jsonString.Substring(jStartPosition, jEndPosition - jStartPosition)
        ' The quotes and braces left on the outer ends of each piece are trimmed on the next line.
        jsonStringArray = Text.RegularExpressions.Regex.Split(strJsonStringArray, "\}\s*,\s*\{")

        For Each singleJsonString As String In jsonStringArray
            arrSingleJsonStringArray = Text.RegularExpressions.Regex.Split(singleJsonString.Trim().TrimStart("{"c).TrimEnd("}"c), """\s*,\s*""")
            jRow = jsonTable.NewRow()
            For Each singleJsonPart As String In arrSingleJsonStringArray
                ' A limit of 2 keeps later colons in the value; for example "t":"10:30" gives t
                ' and 10:30.
                singleJsonStringArray = singleJsonPart.Trim().Split(New Char() {":"c}, 2)

                columnName = singleJsonStringArray(0).Trim().TrimStart(""""c).TrimEnd(""""c)
                columnValue = singleJsonStringArray(1).Trim().TrimStart(""""c).TrimEnd(""""c)
                jRow(columnName) = columnValue
            Next
            jsonTable.Rows.Add(jRow)
        Next

        Return jsonTable
    End Function
End Class
