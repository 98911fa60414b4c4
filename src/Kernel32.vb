''' <summary>
''' The Windows profile functions that clsFLNSetupToolIni reads and writes FLNSetupTool.INI with.
''' Compiled on Windows only; elsewhere stubs/Kernel32.vb stands in its place.
''' </summary>
Module Kernel32

    Public Declare Auto Function GetPrivateProfileString Lib "kernel32" (ByVal lpAppName As String, ByVal lpKeyName As String,
        ByVal lpDefault As String, ByVal lpReturnedString As System.Text.StringBuilder, ByVal nSize As Integer, ByVal lpFileName As String) As Integer

    Public Declare Auto Function WritePrivateProfileString Lib "kernel32" (ByVal lpAppName As String, ByVal lpKeyName As String,
        ByVal lpString As String, ByVal lpFileName As String) As Integer

End Module
