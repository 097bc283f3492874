Imports System.Collections.Generic
Imports System.Data

Public Class JsonToDataTable

    ''' <summary>
    ''' Makes one text column per distinct key in the objects after "items", then fills rows. Keys
    ''' and values must not contain commas or colons, because fields are split on them.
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
                ' If "items" is missing, IndexOf gives -1, so the search starts at 0.
                jSize = jsonString.IndexOf("items", jSize) + 1
            End If

            jStartPosition = jsonString.IndexOf("{", jSize) + 1
            jEndPosition = jsonString.IndexOf("}", jStartPosition)
            ' Takes the text between the braces: "{"a":1}" at index 10 gives start 11 and end 16.
            strColumnName = jsonString.Substring(jStartPosition, jEndPosition - jStartPosition)
            arrColumnName = strColumnName.Trim().Split(",".ToCharArray, StringSplitOptions.None)

            For i As Int16 = 0 To arrColumnName.Length - 1
                columnName = arrColumnName(i).Trim().Split(":")(0)

                If Not ColumnsName.Contains(columnName) Then
                    ColumnsName.Add(columnName)
                    jsonTable.Columns.Add(columnName)
                End If

            Next

            jSize = jsonString.IndexOf("]", jEndPosition) + 5
        End While

        ' Find Rows dAta
        jStartPosition = jsonString.IndexOf("[") + 1
        jEndPosition = jsonString.LastIndexOf("]")
        strJsonStringArray = jsonString.Substring(jStartPosition, jEndPosition - jStartPosition)
        jsonStringArray = strJsonStringArray.Split(",")

        For Each singleJsonString As String In jsonStringArray
            arrSingleJsonStringArray = singleJsonString.Trim().Split(",")
            jRow = jsonTable.NewRow()
            For Each singleJsonPart As String In arrSingleJsonStringArray
                singleJsonStringArray = singleJsonPart.Trim().Split(":")
                ' A name that matches no column makes the row assignment throw.
                columnName = singleJsonStringArray(0).Trim().TrimStart(""""c).TrimEnd(""""c)
                ' A part without a colon has no second element and throws.
                columnValue = singleJsonStringArray(1).Trim().TrimStart(""""c).TrimEnd(""""c)
                jRow(columnName) = columnValue
            Next
            jsonTable.Rows.Add(jRow)
        Next

        Return jsonTable
    End Function
End Class
