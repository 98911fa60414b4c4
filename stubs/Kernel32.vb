''' <summary>
''' STAND-IN for the Windows kernel32 profile functions GetPrivateProfileString and
''' WritePrivateProfileString, which cannot be had off Windows. The .vbproj compiles this file in
''' place of src/Kernel32.vb when not building on Windows. It reads and writes the sections and
''' keys of the INI file for real; section and key names match without regard to case.
''' </summary>
Module Kernel32

    ''' <summary>
    ''' Copies the key's value (or lpDefault) into lpReturnedString, at most nSize - 1 characters,
    ''' and returns the number of characters copied.
    ''' </summary>
    Public Function GetPrivateProfileString(ByVal lpAppName As String, ByVal lpKeyName As String,
        ByVal lpDefault As String, ByVal lpReturnedString As System.Text.StringBuilder, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
        Dim strValue As String = lpDefault
        Dim lines As New List(Of String)
        If System.IO.File.Exists(lpFileName) Then
            lines.AddRange(System.IO.File.ReadAllLines(lpFileName))
        End If
        Dim intKey As Integer = FindKey(lines, lpAppName, lpKeyName, Nothing)
        If intKey >= 0 Then
            strValue = lines(intKey).Substring(lines(intKey).IndexOf("="c) + 1).Trim
        End If
        If strValue.Length > nSize - 1 Then
            strValue = strValue.Substring(0, nSize - 1)
        End If
        lpReturnedString.Length = 0
        lpReturnedString.Append(strValue)
        Return strValue.Length
    End Function

    ''' <summary>
    ''' Sets the key's value, adding the section and the key when missing. Returns 1 when written.
    ''' </summary>
    Public Function WritePrivateProfileString(ByVal lpAppName As String, ByVal lpKeyName As String,
        ByVal lpString As String, ByVal lpFileName As String) As Integer
        Dim lines As New List(Of String)
        If System.IO.File.Exists(lpFileName) Then
            lines.AddRange(System.IO.File.ReadAllLines(lpFileName))
        End If
        Dim intSectionEnd As Integer
        Dim intKey As Integer = FindKey(lines, lpAppName, lpKeyName, intSectionEnd)
        Dim strLine As String = lpKeyName & "=" & lpString
        If intKey >= 0 Then
            lines(intKey) = strLine
        ElseIf intSectionEnd >= 0 Then
            lines.Insert(intSectionEnd, strLine)
        Else
            lines.Add("[" & lpAppName & "]")
            lines.Add(strLine)
        End If
        System.IO.File.WriteAllLines(lpFileName, lines)
        Return 1
    End Function

    ''' <summary>
    ''' Index of the key's line in the section, or -1; pSectionEnd gets the index after the
    ''' section's last key line, or -1 when there is no such section.
    ''' </summary>
    Private Function FindKey(ByVal lines As List(Of String), ByVal pSection As String, ByVal pKey As String,
                             ByRef pSectionEnd As Integer) As Integer
        Dim blnInSection As Boolean = False
        pSectionEnd = -1
        For i As Integer = 0 To lines.Count - 1
            Dim strLine As String = lines(i).Trim
            If strLine.StartsWith("[") AndAlso strLine.EndsWith("]") Then
                blnInSection = String.Equals(strLine.Substring(1, strLine.Length - 2).Trim, pSection, StringComparison.OrdinalIgnoreCase)
                If blnInSection Then
                    pSectionEnd = i + 1
                End If
            ElseIf blnInSection AndAlso strLine.Contains("=") Then
                pSectionEnd = i + 1
                If String.Equals(strLine.Substring(0, strLine.IndexOf("="c)).Trim, pKey, StringComparison.OrdinalIgnoreCase) Then
                    Return i
                End If
            End If
        Next
        Return -1
    End Function

End Module
