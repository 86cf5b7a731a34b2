''' <summary>
''' The profile functions that ConnMain calls, in managed code: a file of [section] blocks holding
''' key=value lines, section and key names matched without regard to case, text in the system's
''' default encoding.
''' </summary>
Public Module IniEdit

    ''' <summary>
    ''' The program's folder with a trailing separator, so AppPath &amp; "Config.ini" sits beside the exe.
    ''' </summary>
    Public AppPath As String = AppDomain.CurrentDomain.BaseDirectory.TrimEnd(IO.Path.DirectorySeparatorChar) & IO.Path.DirectorySeparatorChar

    ''' <summary>
    ''' Sets key to value in section, replacing the key's value or adding the key, the section and
    ''' the file as needed.
    ''' </summary>
    Public Function WritePrivateProfileString(ByVal section As String, ByVal key As String, ByVal value As String, ByVal file As String) As Boolean
        Dim lines As New List(Of String)
        If IO.File.Exists(file) Then lines.AddRange(IO.File.ReadAllLines(file, System.Text.Encoding.Default))
        Dim s As Integer = FindSection(lines, section)
        If s < 0 Then
            lines.Add("[" & section & "]")
            s = lines.Count - 1
        End If
        Dim k As Integer = FindKey(lines, s, key)
        If k >= 0 Then
            lines(k) = key & "=" & value
        Else
            k = s + 1
            Do While k < lines.Count AndAlso Not lines(k).Trim.StartsWith("[")
                k += 1
            Loop
            lines.Insert(k, key & "=" & value)
        End If
        IO.File.WriteAllBytes(file, System.Text.Encoding.Default.GetBytes(String.Join(Environment.NewLine, lines) & Environment.NewLine))
        Return True
    End Function

    ''' <summary>
    ''' Clears buffer and puts in it the key's value (at most size - 1 characters), or default where
    ''' the file, the section or the key is missing. Returns the length of what it put there.
    ''' </summary>
    Public Function GetPrivateProfileString(ByVal section As String, ByVal key As String, ByVal [default] As String, ByVal buffer As System.Text.StringBuilder, ByVal size As Integer, ByVal file As String) As Integer
        Dim value As String = [default]
        If IO.File.Exists(file) Then
            Dim lines As New List(Of String)(IO.File.ReadAllLines(file, System.Text.Encoding.Default))
            Dim k As Integer = FindKey(lines, FindSection(lines, section), key)
            If k >= 0 Then value = lines(k).Substring(lines(k).IndexOf("=") + 1).Trim
        End If
        If value.Length > size - 1 Then value = value.Substring(0, Math.Max(size - 1, 0))
        buffer.Clear()
        buffer.Append(value)
        Return value.Length
    End Function

    Private Function FindSection(ByVal lines As List(Of String), ByVal section As String) As Integer
        Return lines.FindIndex(Function(l) String.Equals(l.Trim, "[" & section & "]", StringComparison.OrdinalIgnoreCase))
    End Function

    ''' <summary>
    ''' The index of key's line in the section that starts at line s, or -1.
    ''' </summary>
    Private Function FindKey(ByVal lines As List(Of String), ByVal s As Integer, ByVal key As String) As Integer
        If s < 0 Then Return -1
        For i As Integer = s + 1 To lines.Count - 1
            Dim l As String = lines(i).Trim
            If l.StartsWith("[") Then Exit For
            If l.IndexOf("=") > 0 AndAlso String.Equals(l.Substring(0, l.IndexOf("=")).Trim, key, StringComparison.OrdinalIgnoreCase) Then Return i
        Next
        Return -1
    End Function

End Module
