''' <summary>
''' Stands in for the Windows kernel32 INI functions GetPrivateProfileString, GetPrivateProfileInt,
''' GetPrivateProfileSection and WritePrivateProfileString, which Config hands on to: they work here
''' on INI text files. Sections and keys match without regard to case, and "\" in a path is "/".
''' </summary>
Public Module Kernel32Ini
    Private Function ReadLines(fileName As String) As List(Of String)
        fileName = fileName.Replace("\", "/")
        Return If(IO.File.Exists(fileName), IO.File.ReadAllLines(fileName).ToList(), New List(Of String))
    End Function

    ' Line indexes of the section: its header, then its lines that are neither blank nor comments.
    ' Nothing when the section is absent.
    Private Function SectionLines(lines As List(Of String), section As String) As List(Of Integer)
        Dim i As Integer = lines.FindIndex(Function(l) String.Equals(l.Trim(), "[" & section & "]", StringComparison.OrdinalIgnoreCase))
        If i < 0 Then Return Nothing
        Dim found As New List(Of Integer) From {i}
        For i = i + 1 To lines.Count - 1
            Dim t As String = lines(i).Trim()
            If t.StartsWith("[") Then Exit For
            If t <> "" AndAlso Not t.StartsWith(";") Then found.Add(i)
        Next
        Return found
    End Function

    ' Line index of the key in the section, or -1.
    Private Function KeyLine(lines As List(Of String), section As String, key As String) As Integer
        For Each i In If(SectionLines(lines, section), New List(Of Integer)).Skip(1)
            Dim p As Integer = lines(i).IndexOf("="c)
            If p > 0 AndAlso String.Equals(lines(i).Substring(0, p).Trim(), key, StringComparison.OrdinalIgnoreCase) Then Return i
        Next
        Return -1
    End Function

    ' The key's value, or Nothing when the file, the section or the key is absent.
    Private Function Lookup(section As String, key As String, fileName As String) As String
        Dim lines = ReadLines(fileName)
        Dim i As Integer = KeyLine(lines, section, key)
        Return If(i < 0, Nothing, lines(i).Substring(lines(i).IndexOf("="c) + 1).Trim())
    End Function

    Public Function GetPrivateProfileString(section As String, key As String, lpDefault As String, returned As Text.StringBuilder, size As Integer, fileName As String) As Integer
        Dim v As String = Left(If(Lookup(section, key, fileName), lpDefault), size - 1)
        returned.Clear().Append(v)
        Return v.Length
    End Function

    ' The value's leading digits; 0 when it does not start with one.
    Public Function GetPrivateProfileInt(section As String, key As String, nDefault As Integer, fileName As String) As Integer
        Dim v As String = Lookup(section, key, fileName)
        If v Is Nothing Then Return nDefault
        Dim m = Text.RegularExpressions.Regex.Match(v, "^\d+")
        Return If(m.Success, CInt(m.Value), 0)
    End Function

    ' The section's lines, each ended by a NUL, cut to the buffer size less the two final NULs.
    Public Function GetPrivateProfileSection(section As String, ByRef returned As String, size As Integer, fileName As String) As Integer
        Dim lines = ReadLines(fileName)
        Dim s = SectionLines(lines, section)
        returned = If(s Is Nothing, "", Left(String.Concat(s.Skip(1).Select(Function(i) lines(i).Trim() & vbNullChar)), size - 2))
        Return returned.Length
    End Function

    ' Creates the file, the section or the key as needed; an existing key's value is replaced in place.
    ' Returns 0 when the file cannot be written, as the Windows function does.
    Public Function WritePrivateProfileString(section As String, key As String, value As String, fileName As String) As Integer
        Dim lines = ReadLines(fileName)
        Dim i As Integer = KeyLine(lines, section, key)
        If i >= 0 Then
            lines(i) = lines(i).Substring(0, lines(i).IndexOf("="c) + 1) & value
        Else
            Dim s = SectionLines(lines, section)
            If s Is Nothing Then lines.Add("[" & section & "]") : s = New List(Of Integer) From {lines.Count - 1}
            lines.Insert(s.Last() + 1, key & "=" & value)
        End If
        Try
            IO.File.WriteAllLines(fileName.Replace("\", "/"), lines)
        Catch ex As Exception
            Return 0
        End Try
        Return 1
    End Function
End Module
