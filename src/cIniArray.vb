''' <summary>
''' Reads and writes a plain INI file ("[Section]" lines and "key=value" lines) in managed code.
''' </summary>
Public Class cIniArray

    ''' <summary>
    ''' Scans lines in order, remembering the latest section header. The first key in a matching
    ''' section wins, and section and key names match case-insensitively. A missing file or key
    ''' returns sDefault.
    ''' </summary>
    Public Function IniGet(ByVal sFileName As String, ByVal sSection As String, ByVal sKeyName As String, Optional ByVal sDefault As String = "") As String
        If Not IO.File.Exists(sFileName) Then Return sDefault
        Dim seccion As String = ""
        For Each linea As String In IO.File.ReadAllLines(sFileName)
            Dim l As String = linea.Trim()
            If l.StartsWith("[") AndAlso l.EndsWith("]") Then
                seccion = l.Substring(1, l.Length - 2).Trim()
            ElseIf String.Equals(seccion, sSection, StringComparison.OrdinalIgnoreCase) AndAlso l.Contains("=") Then
                If String.Equals(l.Substring(0, l.IndexOf("=")).Trim(), sKeyName, StringComparison.OrdinalIgnoreCase) Then
                    ' Everything after the first "=" is the value, trimmed, so "a = b=c" returns
                    ' "b=c".
                    Return l.Substring(l.IndexOf("=") + 1).Trim()
                End If
            End If
        Next
        Return sDefault
    End Function

    Public Sub IniWrite(ByVal sFileName As String, ByVal sSection As String, ByVal sKeyName As String, ByVal sValue As String)
        Dim lineas As New List(Of String)
        If IO.File.Exists(sFileName) Then lineas.AddRange(IO.File.ReadAllLines(sFileName))
        Dim seccion As String = ""
        ' Index just past the last non-blank line of the matching section, or -1 while that
        ' section has not been seen.
        Dim finSeccion As Integer = -1
        For i As Integer = 0 To lineas.Count - 1
            Dim l As String = lineas(i).Trim()
            If l.StartsWith("[") AndAlso l.EndsWith("]") Then
                seccion = l.Substring(1, l.Length - 2).Trim()
                If String.Equals(seccion, sSection, StringComparison.OrdinalIgnoreCase) Then finSeccion = i + 1
            ElseIf String.Equals(seccion, sSection, StringComparison.OrdinalIgnoreCase) AndAlso l <> "" Then
                finSeccion = i + 1
                If l.Contains("=") AndAlso String.Equals(l.Substring(0, l.IndexOf("=")).Trim(), sKeyName, StringComparison.OrdinalIgnoreCase) Then
                    ' Rewrites the whole line, so the stored spacing and key casing are replaced.
                    ' Only the first matching key is changed before the file is written.
                    lineas(i) = sKeyName & "=" & sValue
                    IO.File.WriteAllLines(sFileName, lineas)
                    Exit Sub
                End If
            End If
        Next
        If finSeccion < 0 Then
            lineas.Add("[" & sSection & "]")
            finSeccion = lineas.Count
        End If
        ' Example: the lines "[A]", "x=1", "", "[B]" give finSeccion 2, so the new key goes after
        ' "x=1" and before the blank line.
        lineas.Insert(finSeccion, sKeyName & "=" & sValue)
        IO.File.WriteAllLines(sFileName, lineas)
    End Sub

End Class
