' Lists the IP addresses that DNS reports for this computer's host name and returns their leading
' bytes as decimal text. The constructor resolves the host once and keeps the address array. The
' indexed properties pick an entry by zero-based position and return byte 0, 1 or 2 of its
' address, and Count gives the highest valid position. Failed lookups give an empty string or -1
' instead of raising.
Imports System
Imports System.Net
Imports System.Net.Sockets
Imports Microsoft.VisualBasic
''' <summary>
''' PCに設定しているIPアドレスの管理を行う
''' </summary>
''' <remarks></remarks>
''' --------------------------------------------------
Public Class clsNetIPInfo
    Private Const cModuleName As String = "clsNetIPInfo"
    ''' <summary>
    ''' Filled once in the constructor and never refreshed, so address changes after construction
    ''' are not seen by this instance.
    ''' </summary>
    Private hipAdressList() As IPAddress

    ''' --------------------------------------------------
    ''' <summary>
    '''     IPアドレス情報(1)取得
    ''' </summary>
    ''' <param name="pPoint">対象となるIPアドレスポイント</param>
    ''' <remarks>1次元の数値を指定する</remarks>
    ''' --------------------------------------------------
    Default Public ReadOnly Property IP1(ByVal pPoint As Integer) As String
        Get
            Dim tmpBinary() As Byte
            Dim tmpString As String

            Try
                ' IPアドレスを取得する
                tmpBinary = hipAdressList(pPoint).GetAddressBytes
                ' Example: for an entry whose first three bytes are 7, 8 and 9, IP1 (also the
                ' default indexer) returns 7, IP2 returns 8 and IP3 returns 9. A position below 0
                ' or past the end returns an empty string.
                tmpString = tmpBinary(0).ToString.Trim

            Catch ex As Exception
                tmpString = String.Empty
            End Try

            Return tmpString
        End Get
    End Property

    ''' --------------------------------------------------
    ''' <summary>
    '''     IPアドレス情報(2)取得
    ''' </summary>
    ''' <param name="pPoint">対象となるIPアドレスポイント</param>
    ''' <remarks>1次元の数値を指定する</remarks>
    ''' --------------------------------------------------
    Public ReadOnly Property IP2(ByVal pPoint As Integer) As String
        Get
            Dim tmpBinary() As Byte
            Dim tmpString As String

            Try
                ' IPアドレスを取得する
                tmpBinary = hipAdressList(pPoint).GetAddressBytes
                ' An IPv6 entry yields 16 bytes, and its leading bytes are returned in the same
                ' way.
                tmpString = tmpBinary(1).ToString.Trim

            Catch ex As Exception
                tmpString = String.Empty
            End Try

            Return tmpString
        End Get
    End Property

    ''' --------------------------------------------------
    ''' <summary>
    '''     IPアドレス情報(3)取得
    ''' </summary>
    ''' <param name="pPoint">対象となるIPアドレスポイント</param>
    ''' <remarks>1次元の数値を指定する</remarks>
    ''' --------------------------------------------------
    Public ReadOnly Property IP3(ByVal pPoint As Integer) As String
        Get
            Dim tmpBinary() As Byte
            Dim tmpString As String

            Try
                ' IPアドレスを取得する
                tmpBinary = hipAdressList(pPoint).GetAddressBytes
                tmpString = tmpBinary(2).ToString.Trim

            Catch ex As Exception
                tmpString = String.Empty
            End Try

            Return tmpString
        End Get
    End Property

    ''' --------------------------------------------------
    ''' <summary>
    '''     現在のマシンで使用中のIPアドレスの上限インデックスを返す
    ''' </summary>
    ''' <returns>IPアドレス配列の上限</returns>
    ''' <remarks>取得できない場合は -1</remarks>
    ''' --------------------------------------------------
    Public ReadOnly Property Count() As Integer
        Get
            ' Returns the upper bound, not the number of entries: three addresses give 2, so loops
            ' should run from 0 To Count.
            Return GetIPAdressCount()
        End Get
    End Property

    ''' --------------------------------------------------
    ''' <summary>
    '''     コンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    ''' --------------------------------------------------
    Public Sub New()
        ' IPアドレスをリスト化する
        Dim hostName As String = Dns.GetHostName()  ' ホスト名を取得する
        ' Exceptions from the DNS lookup are not caught here, so a failed lookup reaches the
        ' caller of New.
        Dim hipEntry As IPHostEntry = Dns.GetHostEntry(hostName)
        hipAdressList = Nothing
        hipAdressList = hipEntry.AddressList
    End Sub

    ''' --------------------------------------------------
    ''' <summary>
    '''     IPアドレス配列の上限インデックスを返す
    ''' </summary>
    ''' <returns>IPアドレス配列の上限</returns>
    ''' <remarks>取得できない場合は -1</remarks>
    ''' --------------------------------------------------
    Private Function GetIPAdressCount() As Integer
        Dim tmpValue As Integer
        Try
            ' 配列の上限を返す
            tmpValue = UBound(hipAdressList, 1)

        Catch ex As Exception
            ' Reached when the array is Nothing; an empty array already gives -1 from UBound.
            tmpValue = -1

        End Try

        GetIPAdressCount = tmpValue
    End Function

End Class
