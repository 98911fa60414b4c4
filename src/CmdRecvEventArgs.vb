' Event data for a received command: the sender's IP address, the command code, the end code and
' the response bytes, each held in a private field behind a read-write property.
Imports Microsoft.VisualBasic

Public Class CmdRecvEventArgs
    Inherits EventArgs
    Private m_strIpAddr As String
    Private m_iCommandCd As Integer
    Private m_iEndCd As Integer
    Private m_byRspData() As Byte

    Public Property IpAddr() As String
        Set(ByVal Value As String)
            m_strIpAddr = Value
        End Set
        Get
            Return m_strIpAddr
        End Get
    End Property
    Public Property CommandCd() As Integer
        Set(ByVal value As Integer)
            m_iCommandCd = value
        End Set
        Get
            Return m_iCommandCd
        End Get
    End Property
    Public Property EndCd() As Integer
        Set(ByVal value As Integer)
            m_iEndCd = value
        End Set
        Get
            Return m_iEndCd
        End Get
    End Property
    ''' <summary>
    ''' The setter stores a clone, so later changes to the caller's array do not reach this copy,
    ''' and Nothing is stored as Nothing. The getter returns the stored array itself, not a copy.
    ''' </summary>
    Public Property RspData() As Byte()
        Set(ByVal Value() As Byte)
            If IsNothing(Value) = False Then
                m_byRspData = CType(Value.Clone, Byte())
            Else
                m_byRspData = Nothing
            End If
        End Set
        Get
            Return m_byRspData
        End Get
    End Property

End Class
