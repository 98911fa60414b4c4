''' <summary>
''' Application exception that carries an integer result code with its message, optionally wrapping
''' an inner exception.
''' </summary>
Public Class NodeChkErrException
    Inherits ApplicationException

    ''' <summary>
    ''' Set from Rtc by both constructors.
    ''' </summary>
    Public OrgResult As Integer

    Public Sub New(ByVal Rtc As Integer, ByVal Message As String)
        MyBase.New(Message)
        OrgResult = Rtc
    End Sub

    Public Sub New(ByVal Rtc As Integer, ByVal Message As String, ByVal InnerEx As Exception)
        MyBase.New(Message, InnerEx)
        OrgResult = Rtc
    End Sub
End Class
