''' <summary>
''' Asks for a node number from 1 to 254, offers the nodes in GclsNodeList as choices, and returns
''' the number with its two Com address and size pairs. Load copies each node from GclsNodeList into
''' mstcNodeInfo and lists the numbers in lstNodeList. Picking a row writes its number into
''' txtNodeNo, and a double-click also runs the OK handler. OK checks the text and looks it up in
''' mstcNodeInfo, then fills the public Gstr and Gint fields from the match. If there is no match
''' and the user answers Yes to the warning, it fills them from the typed number with empty
''' addresses and zero sizes.
''' </summary>
Public Class frmSelectNode
    Const cModuleName As String = "frmSelectNode"                    'モジュール名(エラー表示用)

    Private mstcNodeInfo() As stcNodeInfo                            'ネットワーク情報用変数

    'ユーザーが選択したIP情報が設定される文字列
    Public GstrNodeNo As String
    Public GstrCom1Adress As String
    Public GintCom1Size As Integer
    Public GstrCom2Adress As String
    Public GintCom2Size As Integer

#Region "フォームメソッド"

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Dim intCnt As Integer
        Dim intNo As Integer
        Dim intRet As Integer = 0

        If String.IsNullOrEmpty(Me.txtNodeNo.Text) Then
            Call Fnc_DspMsgBox("", vbCritical, "No.に値を入力してください。", , , Me.Text)
            Exit Sub
        End If

        '入力値チェック
        If Integer.TryParse(Me.txtNodeNo.Text, intNo) = False OrElse _
           (intNo < 1 Or 254 < intNo) Then
            ' Reached for non-numeric text such as "12a" and for numbers such as 0 or 255; the
            ' fields are left untouched and the dialog stays open.
            Call Fnc_DspMsgBox("", vbCritical, "No.が範囲外の値です。" & vbNewLine & _
                                               "1～254の範囲で入力してください。", , , Me.Text)
            Exit Sub
        End If


        '現在のノードリストのチェック

        For intCnt = 0 To UBound(mstcNodeInfo)
            ' Compared as integers, so a typed "007" matches a stored "7"; the first match ends
            ' the scan and its address strings are returned trimmed.
            If CInt(Me.txtNodeNo.Text) = CInt(mstcNodeInfo(intCnt).strNodeNo) Then
                GstrNodeNo = mstcNodeInfo(intCnt).strNodeNo.Trim
                GstrCom1Adress = mstcNodeInfo(intCnt).strCom1Adress.Trim
                GintCom1Size = mstcNodeInfo(intCnt).intCom1Size
                GstrCom2Adress = mstcNodeInfo(intCnt).strCom2Adress.Trim
                GintCom2Size = mstcNodeInfo(intCnt).intCom2Size
                intRet = 1
                Exit For
            End If
        Next intCnt
        
        If intRet = 1 Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Else
            ' 確認メッセージ
            intRet = Fnc_DspMsgBox("", vbYesNo Or vbCritical Or vbDefaultButton2, "入力したNo.は現在認識されていないﾉｰﾄﾞNo.です。" & vbCrLf & "続行してよろしいですか？", , , Me.Text)
            ' intRet no longer flags a match here; it now holds the button answer from
            ' Fnc_DspMsgBox.
            If intRet = vbYes Then
                ' 処理を続行
                Me.DialogResult = Windows.Forms.DialogResult.OK
                '現在のノードに無いNoを入力された場合
                GstrNodeNo = Me.txtNodeNo.Text.Trim
                ' An unlisted number has no Com data, so addresses are cleared and sizes zeroed;
                ' the number is kept as typed, e.g. " 007 " becomes "007", not "7".
                GstrCom1Adress = String.Empty
                GintCom1Size = 0
                GstrCom2Adress = String.Empty
                GintCom2Size = 0
                Me.Close()
            Else
                ' Answering No keeps the dialog open so the number can be edited.
                Exit Sub
            End If
        End If
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub frmSelectNode_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim intCnt As Integer

        Erase mstcNodeInfo
        ' ReDim takes an upper bound, so 3 nodes give 4 slots; the loop below fills indexes 0 to 2
        ' and leaves index 3 at default values.
        ReDim mstcNodeInfo(GclsNodeList.NodeListCountA)
        ' IPリストへ追加
        Me.txtNodeNo.Text = String.Empty
        Me.lstNodeList.Items.Clear()

        For intCnt = 0 To GclsNodeList.NodeListCountA - 1
            mstcNodeInfo(intCnt).strNodeNo = GclsNodeList.NodeNoA(intCnt)
            ' ノードリストから取得した情報を格納
            mstcNodeInfo(intCnt).strCom1Adress = GclsNodeList.Com1AdressA(intCnt)
            mstcNodeInfo(intCnt).intCom1Size = GclsNodeList.Com1SizeA(intCnt)

            mstcNodeInfo(intCnt).strCom2Adress = GclsNodeList.Com2AdressA(intCnt)
            mstcNodeInfo(intCnt).intCom2Size = GclsNodeList.Com2SizeA(intCnt)

            ' Each row shows the node number text, which the selection handlers copy into
            ' txtNodeNo for OK to parse.
            Me.lstNodeList.Items.Add(mstcNodeInfo(intCnt).strNodeNo)
        Next intCnt

    End Sub

    Private Sub lstNodeList_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstNodeList.DoubleClick
        If Me.lstNodeList.SelectedIndex > -1 Then
            Me.txtNodeNo.Text = Me.lstNodeList.SelectedItem.ToString
            ' Runs the full OK check on the picked number, so a double-click confirms without
            ' pressing OK.
            Me.cmdOK_Click(sender, e)
        End If
    End Sub

    Private Sub lstNodeList_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstNodeList.SelectedIndexChanged
        If Me.lstNodeList.SelectedIndex > -1 Then
            Me.txtNodeNo.Text = Me.lstNodeList.SelectedItem.ToString
        End If
    End Sub

#End Region


#Region "構造"

    Private Structure stcNodeInfo
        Dim strNodeNo As String
        Dim strCom1Adress As String
        Dim intCom1Size As Integer
        Dim strCom2Adress As String
        Dim intCom2Size As Integer

    End Structure

#End Region

End Class
