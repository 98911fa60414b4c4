''' <summary>
''' Lets the user pick one entry from the IP list held by clsNetIPInfo and hands its three parts
''' back to the caller. On Load, each entry's IP1, IP2 and IP3 go into mIPInfo, and the joined
''' string goes into lstIP in the same order, so a list row index is also an array index. OK copies
''' the selected row's parts into GstrIP1 to GstrIP3 and returns DialogResult.OK. Cancel returns
''' DialogResult.Cancel and leaves those fields as they were.
''' </summary>
Public Class frmSelectIP
    Const cModuleName As String = "frmSelectIP"                    'モジュール名(エラー表示用)

    Private mIPInfo() As stcIPInfo                                 'ネットワーク情報用変数

    'ユーザーが選択したIP情報が設定される文字列
    Public GstrIP1 As String = String.Empty
    Public GstrIP2 As String = String.Empty
    Public GstrIP3 As String = String.Empty

    Private mClsNetIPInfo As New clsNetIPInfo                      'IP情報リストクラス

    Public Sub New()
        InitializeComponent()
    End Sub

#Region "フォームメソッド"

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' Row n of lstIP was filled from mIPInfo(n), so the selected index reads the matching
        ' parts directly; with no row selected the dialog stays open and the public fields keep
        ' their values.
        If lstIP.SelectedIndex > -1 Then
            GstrIP1 = mIPInfo(lstIP.SelectedIndex).IP1
            GstrIP2 = mIPInfo(lstIP.SelectedIndex).IP2
            GstrIP3 = mIPInfo(lstIP.SelectedIndex).IP3
        Else
            MsgBox("IPが選択されていません")
            Exit Sub
        End If
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub frmSelectIP_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        mClsNetIPInfo = Nothing
    End Sub

    Private Sub frmSelectIP_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Dim intCnt As Integer

            ' ネットワーク情報配列初期化
            Erase mIPInfo

            ' 現在のIP情報をセット
            For intCnt = 0 To mClsNetIPInfo.Count
                ' ReDim Preserve grows the array by one slot on each pass while keeping the parts
                ' already copied.
                ReDim Preserve mIPInfo(intCnt)

                mIPInfo(intCnt).IP1 = mClsNetIPInfo(intCnt)
                mIPInfo(intCnt).IP2 = mClsNetIPInfo.IP2(intCnt)
                mIPInfo(intCnt).IP3 = mClsNetIPInfo.IP3(intCnt)
            Next intCnt

            ' 全項目のクリア
            lstIP.Items.Clear()

            ' ListBoxに設定
            For intCnt = 0 To UBound(mIPInfo)
                lstIP.Items.Add(mIPInfo(intCnt).AllStr)
            Next intCnt

        Catch Ex As Exception
        End Try
    End Sub

#End Region

#Region "構造"

    Private Structure stcIPInfo
        Dim IP1 As String
        Dim IP2 As String
        Dim IP3 As String

        ReadOnly Property AllStr() 'IPアドレス文字列取得
            Get
                ' Joins the parts with dots, e.g. "10", "0" and "5" give "10.0.5".
                Return IP1 & "." & IP2 & "." & IP3
            End Get
        End Property
    End Structure

#End Region

End Class
