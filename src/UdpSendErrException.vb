''' <summary>
''' Exception built from a message, an optional inner exception and an integer code, and both
''' constructors place that code in the public OrgResult field.
''' </summary>
Public Class UdpSendErrException
    Inherits System.ApplicationException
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
