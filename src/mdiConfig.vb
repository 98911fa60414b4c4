' Provides the configuration screen for one node: the user picks a node number and edits the node
' name, common 1 and 2 address and size, token hold time and minimum frame interval. The user can
' then write these values to the node, read them back, or save and load them as a one-row CSV
' file. Reading and writing are asynchronous: cmdRead_Click and cmdSetup_Click open a
' clsFLNSetupTool and send CMD_S27 or CMD_S24 to the address chosen in
' cboNodeNo_SelectedIndexChanged, leaving the buttons disabled, and the CmdRecv event handler then
' checks the reply, fills the text boxes and restores the screen. While a command waits for its
' reply, m_FLNSetupTool is non-Nothing, and FormClosing relies on that. The global GboolExecFlg is
' set True when an operation starts and cleared when it ends; for a command that was sent, that
' happens in CmdRecv.
Imports System
Imports System.IO
Imports System.Collections.Generic
Imports System.Text

Public Class mdiConfig

#Region "定数定義"

    Private Const cModuleName As String = "mdiConfig"

    'ログメッセージ
    Private Const C_LOGMSG_CLOSE_S As String = "ｺﾝﾌｨｷﾞｭﾚｰｼｮﾝ設定画面を終了します。"
    ''' <summary>
    ''' Start, success and failure log texts for read, write, CSV input and CSV output; the _OK and
    ''' _NG texts are written with level 1 when an operation ends, while error details go out
    ''' separately with level 2.
    ''' </summary>
    Private Const C_LOGMSG_READ_S As String = "ｺﾝﾌｨｷﾞｭﾚｰｼｮﾝ設定の読込を実行します。"
    Private Const C_LOGMSG_READ_OK As String = "ｺﾝﾌｨｷﾞｭﾚｰｼｮﾝ設定の読込に成功しました。"
    Private Const C_LOGMSG_READ_NG As String = "ｺﾝﾌｨｷﾞｭﾚｰｼｮﾝ設定の読込に失敗しました。"
    Private Const C_LOGMSG_SET_S As String = "ｺﾝﾌｨｷﾞｭﾚｰｼｮﾝ設定の書込を実行します。"
    Private Const C_LOGMSG_SET_OK As String = "ｺﾝﾌｨｷﾞｭﾚｰｼｮﾝ設定の書込に成功しました。"
    Private Const C_LOGMSG_SET_NG As String = "ｺﾝﾌｨｷﾞｭﾚｰｼｮﾝ設定の書込に失敗しました。"
    Private Const C_LOGMSG_INPUT_S As String = "CSVﾌｧｲﾙよりｺﾝﾌｨｷﾞｭﾚｰｼｮﾝ設定の読込を実行します。"
    Private Const C_LOGMSG_INPUT_OK As String = "CSVﾌｧｲﾙよりのｺﾝﾌｨｷﾞｭﾚｰｼｮﾝ設定の読込に成功しました。"
    Private Const C_LOGMSG_INPUT_NG As String = "CSVﾌｧｲﾙよりのｺﾝﾌｨｷﾞｭﾚｰｼｮﾝ設定の読込に失敗しました。"
    Private Const C_LOGMSG_OUTPUT_S As String = "ｺﾝﾌｨｷﾞｭﾚｰｼｮﾝ設定のCSV出力を実行します。"
    Private Const C_LOGMSG_OUTPUT_OK As String = "ｺﾝﾌｨｷﾞｭﾚｰｼｮﾝ設定のCSV出力に成功しました。"
    Private Const C_LOGMSG_OUTPUT_NG As String = "ｺﾝﾌｨｷﾞｭﾚｰｼｮﾝ設定のCSV出力に失敗しました。"

#End Region

#Region "変数定義"

    ''' <summary>
    ''' Non-Nothing from the Open call in cmdRead_Click or cmdSetup_Click until the command ends.
    ''' WithEvents wires its CmdRecv event to the CmdRecv handler, and assigning Nothing detaches
    ''' that handler, so every end path closes the tool and then sets the field back to Nothing.
    ''' </summary>
    Private WithEvents m_FLNSetupTool As clsFLNSetupTool    'FLNｾｯﾄｱｯﾌﾟｸﾗｽ

    Private m_SendDataBytes() As Byte
    Private m_ReadDataBytes() As Byte
    ''' <summary>
    ''' Address of the selected node, assigned only in cboNodeNo_SelectedIndexChanged; it is the
    ''' CmdSend destination and is compared by value with the responder's address in CmdRecv.
    ''' </summary>
    Private m_IPAddress As String
    ''' <summary>
    ''' Code of the command last sent; it must be assigned before CmdSend because CmdRecv rejects
    ''' any reply whose CommandCd differs from it.
    ''' </summary>
    Private m_CommandCd As Integer

    ''' <summary>
    ''' Created fresh for each reply in CmdRecv and released in its Finally; the header must be
    ''' assigned through RspHData before RecH_M_RLT is read, and RspData before the CMD224_ or
    ''' CMD227_ properties.
    ''' </summary>
    Private m_clsDataFormat As clsDataFormat


#End Region

#Region "mdiConfig_Disposed"
    ''' <summary>
    ''' Runs after the form is disposed: logs the close and resets GbDispConfig to False.
    ''' </summary>
    Private Sub mdiConfig_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        Const cFncName As String = "mdiConfig_Disposed"

        GclsLogOutput.WriteLogString(1, C_LOGMSG_CLOSE_S)

        '画面表示フラグを戻す
        If GbDispConfig = True Then
            GbDispConfig = False
        End If
    End Sub
#End Region

#Region "mdiConfig_FormClosing"
    Private Sub mdiConfig_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Const cFncName As String = "mdiConfig_FormClosing"
        Dim intRet As Integer                   'MsgBox Yes,No値
        Dim strMsg As String

        ' m_FLNSetupTool is non-Nothing only while a read or write is waiting for its reply, so
        ' the confirmation appears only then and an idle screen closes without asking.
        If Not IsNothing(m_FLNSetupTool) Then
            strMsg = "ｺﾏﾝﾄﾞ送受信中です。通信を終了し画面を閉じますか？"
            ' DefaultButton2 makes No the default, so pressing Enter keeps the screen open and the
            ' command running.
            intRet = Fnc_DspMsgBox("", MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, strMsg, "", "", Me.Text)
            If intRet = MsgBoxResult.Yes Then

                ' Closing the tool and assigning Nothing to the WithEvents field detaches CmdRecv,
                ' so a later reply no longer reaches this form; the flag is cleared here because
                ' that handler's Finally will not do it for this command.
                m_FLNSetupTool.Close()
                m_FLNSetupTool = Nothing

                'コマンド実行中フラグ解除
                GboolExecFlg = False
            Else
                '画面を閉じない
                e.Cancel = True
            End If
        End If
    End Sub
#End Region

#Region "mdiConfig_Load"
    Private Sub mdiConfig_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Const cFncName As String = "mdiConfig_Load"

        Me.Size = New Size(800, 600)

        '画面初期化
        InitCboNodeNo()
        ' InitCboNodeNo sets index 0, which raises SelectedIndexChanged and already calls
        ' InitConfigInfo; this second call leaves the same cleared state.
        InitConfigInfo()

    End Sub
#End Region

#Region "cmdClose_Click"
    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Const cFncName As String = "cmdClose_Click"

        Me.Close()
    End Sub
#End Region

#Region "InitCboNodeNo"
    ''' <summary>
    ''' Fills the combo with node numbers in GclsNodeList order; SelectedIndexChanged later matches
    ''' the chosen value back into the same lists to find the node's attributes and address.
    ''' </summary>
    Private Sub InitCboNodeNo()
        Const cFncName As String = "InitCboNodeNo"
        Dim intCntA As Integer

        'cboNodeNo初期化
        cboNodeNo.Items.Clear()
        '表示
        For intCntA = 0 To GclsNodeList.NodeListCountA - 1

            cboNodeNo.Items.Add(GclsNodeList.NodeNoA(intCntA))
        Next

        ' Setting index 0 raises SelectedIndexChanged, which loads the labels and m_IPAddress.
        ' This requires at least one node in GclsNodeList, because index 0 on an empty combo
        ' raises ArgumentOutOfRangeException.
        cboNodeNo.SelectedIndex = 0

    End Sub
#End Region

#Region "cboNodeNo_SelectedIndexChanged"
    ''' <summary>
    ''' Finds the first entry whose NodeNoA equals the selected item by linear search and copies its
    ''' attributes to the labels, so with duplicate node numbers the earliest entry wins.
    ''' m_IPAddress is replaced only on a match; with no match it keeps the previous node's address.
    ''' </summary>
    Private Sub cboNodeNo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboNodeNo.SelectedIndexChanged
        Const cFncName As String = "cboNodeNo_SelectedIndexChanged"
        Dim intCntA As Integer
        '　ﾃﾞｰﾀセット
        For intCntA = 0 To GclsNodeList.NodeListCountA - 1
            'キーに該当するデータあり
            If cboNodeNo.SelectedItem = GclsNodeList.NodeNoA(intCntA) Then

                'ノード設定情報表示
                lblNodeName.Text = GclsNodeList.NodeNameA(intCntA)
                lblVenderName.Text = GclsNodeList.VenderNameA(intCntA)
                lblVenderStyle.Text = GclsNodeList.VenderStyleA(intCntA)

                lblCommon1Adress.Text = LibNumNullChg(GclsNodeList.Com1AdressA(intCntA))
                lblCommon1Size.Text = LibNumNullChg(GclsNodeList.Com1SizeA(intCntA))
                lblCommon2Adress.Text = LibNumNullChg(GclsNodeList.Com2AdressA(intCntA))
                lblCommon2Size.Text = LibNumNullChg(GclsNodeList.Com2SizeA(intCntA))
                lblTokenHoldTime.Text = LibNumNullChg(GclsNodeList.TokenHoldTimeA(intCntA))
                lblMinFrame.Text = LibNumNullChg(GclsNodeList.MinFrameA(intCntA))

                m_IPAddress = GclsNodeList.IPAdressA(intCntA)

                Exit For
            End If

        Next

        'Coboの中が無い場合
        If String.IsNullOrEmpty(cboNodeNo.SelectedItem) Then
            ' Reached when nothing is selected: the labels are blanked, but m_IPAddress keeps
            ' whatever value it had.
            lblNodeName.Text = String.Empty
            lblVenderName.Text = String.Empty
            lblVenderStyle.Text = String.Empty
            lblCommon1Adress.Text = String.Empty
            lblCommon1Size.Text = String.Empty
            lblCommon2Adress.Text = String.Empty
            lblCommon2Size.Text = String.Empty
            lblTokenHoldTime.Text = String.Empty
            lblMinFrame.Text = String.Empty
        End If

        'イニシャライズ
        InitConfigInfo()

    End Sub
#End Region

#Region "InitConfigInfo"
    ''' <summary>
    ''' Clears every check box and entry field, so values edited for one node are never carried into
    ''' a write for another; cmdInputCSV_Click also calls it before loading a file.
    ''' </summary>
    Private Sub InitConfigInfo()
        Const cFncName As String = "InitConfigInfo"

        'チェックボックス OFF
        ChkNodeName.Checked = False
        chkCommon.Checked = False
        chkTokenHoldTime.Checked = False
        ChkMinFrame.Checked = False

        ''テキストボックス クリア
        txtNodeName.Text = String.Empty
        txtCommon1Adress.Text = String.Empty
        txtCommon1Size.Text = String.Empty
        txtCommon2Adress.Text = String.Empty
        txtCommon2Size.Text = String.Empty
        txtTokenHoldTime.Text = String.Empty
        txtMinFrame.Text = String.Empty


    End Sub
#End Region

#Region "SetEnabledCmd"
    ''' <summary>
    ''' コマンドボタンの使用の設定
    ''' </summary>
    ''' <param name="pBool">True:使用可/False:使用不可</param>
    ''' <remarks></remarks>
    Private Sub SetEnabledCmd(ByVal pBool As Boolean)
        Const cFncName As String = "SetEnabledCmd"

        ' Called with False while a command is outstanding, so the user cannot change node (and
        ' thereby m_IPAddress) or start a second command until CmdRecv or an error path calls it
        ' with True.
        cboNodeNo.Enabled = pBool
        cmdRead.Enabled = pBool
        cmdSetup.Enabled = pBool
        cmdOutputCSV.Enabled = pBool
        cmdInputCSV.Enabled = pBool

        cmdClose.Enabled = pBool
    End Sub
#End Region

#Region "ChkNodeName_KeyDown"
    ''' <summary>
    ''' Enter moves focus to the next control in tab order, wrapping at the end; the text boxes
    ''' below share the same behavior.
    ''' </summary>
    Private Sub ChkNodeName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkNodeName.KeyDown, chkCommon.KeyDown, chkTokenHoldTime.KeyDown, ChkMinFrame.KeyDown
        Const cFncName As String = "ChkNodeName_KeyDown"

        If e.KeyCode = Keys.Enter Then
            Call SelectNextControl(Me.ActiveControl, True, True, True, True)
        End If

    End Sub
#End Region

#Region "txtNodeName_KeyDown"
    Private Sub txtNodeName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNodeName.KeyDown, txtCommon1Size.KeyDown, txtCommon1Adress.KeyDown, txtCommon2Size.KeyDown, txtCommon2Adress.KeyDown, txtTokenHoldTime.KeyDown, txtMinFrame.KeyDown
        Const cFncName As String = "txtNodeName_KeyDown"

        If e.KeyCode = Keys.Enter Then
            Call SelectNextControl(Me.ActiveControl, True, True, True, True)
        End If

    End Sub
#End Region

#Region "txtNodeName_Leave"
    ''' <summary>
    ''' Validates when focus leaves the box. An empty name passes here and is caught only when
    ''' writing with the node-name box checked (15001).
    ''' </summary>
    Private Sub txtNodeName_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNodeName.Leave
        Const cFncName As String = "txtNodeName_Leave"
        Dim strMsg As String

        strMsg = String.Empty

        If (Not String.IsNullOrEmpty(txtNodeName.Text) AndAlso ChkIsWideChar(txtNodeName.Text) = True) Then
            strMsg = "ﾉｰﾄﾞ名が範囲外の値です。" & Chr(13) & Chr(10) & _
                     "半角(英字、数字、カナ)で入力してください。"

            Call Fnc_DspMsgBox("", MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, strMsg, String.Empty, String.Empty, Me.Text)

            ' Putting focus back on the box keeps the user there until the text passes or is
            ' cleared.
            sender.Focus()
        End If


    End Sub
#End Region

#Region "txtCommon1Adress_Leave"
    ''' <summary>
    ''' Empty text is accepted; otherwise ChkHexdecimal must accept it within the hex bounds 0–1FF
    ''' (0–511 decimal), the same check cmdSetup_Click repeats as 15102.
    ''' </summary>
    Private Sub txtCommon1Adress_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCommon1Adress.Leave
        Const cFncName As String = "txtCommon1Adress_Leave"
        Dim booIsHex As Boolean
        Dim strMsg As String

        strMsg = String.Empty

        If (Not String.IsNullOrEmpty(sender.Text)) Then
            booIsHex = ChkHexdecimal(sender.Text, "0", "1FF")

            If booIsHex = False Then
                strMsg = "ｺﾓﾝ1ｱﾄﾞﾚｽが範囲外の値です。" & Chr(13) & Chr(10) & _
                         "16進値0～1FFの範囲で入力してください。"

                Call Fnc_DspMsgBox("", MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, strMsg, String.Empty, String.Empty, Me.Text)

                sender.Focus()
            End If
        End If
    End Sub
#End Region

#Region "txtCommon2Adress_Leave"
    ''' <summary>
    ''' Same as common 1 address but bounded at hex 1FFF (8191); cmdSetup_Click repeats the check as
    ''' 15104.
    ''' </summary>
    Private Sub txtCommon2Adress_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCommon2Adress.Leave
        Const cFncName As String = "txtCommon2Adress_Leave"
        Dim booIsHex As Boolean
        Dim strMsg As String

        strMsg = String.Empty

        If (Not String.IsNullOrEmpty(sender.Text)) Then
            booIsHex = ChkHexdecimal(sender.Text, "0", "1FFF")

            If booIsHex = False Then
                strMsg = "ｺﾓﾝ2ｱﾄﾞﾚｽが範囲外の値です。" & Chr(13) & Chr(10) & _
                         "16進値0～1FFFの範囲で入力してください。"

                Call Fnc_DspMsgBox("", MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, strMsg, String.Empty, String.Empty, Me.Text)

                sender.Focus()
            End If
        End If
    End Sub
#End Region

#Region "txtCommon1Size_Leave"
    ''' <summary>
    ''' Sorts the text into 0 valid, 1 out of range, 2 non-numeric or 3 empty. Codes 1 and 2 share
    ''' one message; 0 and 3 pass silently.
    ''' </summary>
    Private Sub txtCommon1Size_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCommon1Size.Leave
        Const cFncName As String = "txtCommon1Size_Leave"

        Dim intResult As Integer
        Dim intChkNum As Integer

        Dim strMsg As String

        'ｺﾓﾝ1ｻｲｽﾞ範囲チェック（10進値0～512）
        strMsg = String.Empty
        If (Not String.IsNullOrEmpty(sender.Text)) Then
            If IsNumeric(sender.Text) = True Then
                ' The string is converted implicitly to Integer, so decimal text that IsNumeric
                ' accepts is rounded first; e.g. 511.6 becomes 512 and passes the range test.
                intChkNum = sender.Text
                If intChkNum >= 0 AndAlso intChkNum <= 512 Then
                    intResult = 0           '正常
                Else
                    intResult = 1           '範囲外
                End If
            Else
                intResult = 2               '数値以外
            End If
        Else
            intResult = 3                   '未入力
        End If

        Select Case intResult
            Case 0, 3

            Case 1, 2
                strMsg = "ｺﾓﾝ1ｻｲｽﾞが範囲外の値です。" & Chr(13) & Chr(10) & _
                         "0～512の範囲で入力してください。"

                Call Fnc_DspMsgBox("", MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, strMsg, String.Empty, String.Empty, Me.Text)

                sender.Focus()
        End Select

    End Sub
#End Region

#Region "txtCommon2Size_Leave"
    ''' <summary>
    ''' Same classification as common 1 size, with the range 0–8192.
    ''' </summary>
    Private Sub txtCommon2Size_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCommon2Size.Leave
        Const cFncName As String = "txtCommon2Size_Leave"

        Dim intResult As Integer
        Dim intChkNum As Integer

        Dim strMsg As String

        'ｺﾓﾝ2サイズ範囲チェック（10進値0～8192）
        strMsg = String.Empty
        If (Not String.IsNullOrEmpty(sender.Text)) Then
            If IsNumeric(sender.Text) = True Then
                intChkNum = sender.Text
                If intChkNum >= 0 AndAlso intChkNum <= 8192 Then
                    intResult = 0           '正常
                Else
                    intResult = 1           '範囲外
                End If
            Else
                intResult = 2               '数値以外
            End If
        Else
            intResult = 3                   '未入力
        End If

        Select Case intResult
            Case 0, 3

            Case 1, 2
                strMsg = "ｺﾓﾝ2ｻｲｽﾞが範囲外の値です。" & Chr(13) & Chr(10) & _
                         "0～8192の範囲で入力してください。"

                Call Fnc_DspMsgBox("", MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, strMsg, String.Empty, String.Empty, Me.Text)

                sender.Focus()
        End Select

    End Sub
#End Region

#Region "txtTokenHoldTime_Leave"
    ''' <summary>
    ''' The range is 1–255, so 0 is rejected here while the other numeric fields accept it; a write
    ''' sends this value as a single byte.
    ''' </summary>
    Private Sub txtTokenHoldTime_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTokenHoldTime.Leave
        Const cFncName As String = "txtTokenHoldTime_Leave"

        Dim intResult As Integer
        Dim intChkNum As Integer

        Dim strMsg As String

        'ﾄｰｸﾝ監視時間範囲チェック（10進値1～255）
        strMsg = String.Empty
        If (Not String.IsNullOrEmpty(sender.Text)) Then
            If IsNumeric(sender.Text) = True Then
                intChkNum = sender.Text
                If intChkNum >= 1 AndAlso intChkNum <= 255 Then
                    intResult = 0           '正常
                Else
                    intResult = 1           '範囲外
                End If
            Else
                intResult = 2               '数値以外
            End If
        Else
            intResult = 3                   '未入力
        End If

        Select Case intResult
            Case 0, 3

            Case 1, 2
                strMsg = "ﾄｰｸﾝ監視時間が範囲外の値です。" & Chr(13) & Chr(10) & _
                         "1～255の範囲で入力してください。"

                Call Fnc_DspMsgBox("", MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, strMsg, String.Empty, String.Empty, Me.Text)

                sender.Focus()
        End Select

    End Sub
#End Region

#Region "txtMinFrame_Leave"
    ''' <summary>
    ''' The range is 0–50; a write later sends the value as one byte of the payload.
    ''' </summary>
    Private Sub txtMinFrame_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMinFrame.Leave
        Const cFncName As String = "txtMinFrame_Leave"
        Dim intResult As Integer
        Dim intChkNum As Integer
        Dim strMsg As String

        '最小許容ﾌﾚｰﾑ間隔範囲チェック（10進値0～50）
        strMsg = String.Empty
        If (Not String.IsNullOrEmpty(sender.Text)) Then
            If IsNumeric(sender.Text) = True Then
                intChkNum = sender.Text
                If intChkNum >= 0 AndAlso intChkNum <= 50 Then
                    intResult = 0           '正常
                Else
                    intResult = 1           '範囲外
                End If
            Else
                intResult = 2               '数値以外
            End If
        Else
            intResult = 3                   '未入力
        End If

        Select Case intResult
            Case 0, 3
            Case 1, 2
                strMsg = "最小許容ﾌﾚｰﾑ間隔が範囲外の値です。" & Chr(13) & Chr(10) & _
                         "0～50の範囲で入力してください。"
                Call Fnc_DspMsgBox("", MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, strMsg, String.Empty, String.Empty, Me.Text)
                sender.Focus()
        End Select
    End Sub
#End Region

#Region "cmdOutputCSV_Click"
    ''' <summary>
    ''' Saves the current text-box contents, not values read from the node, so whatever is on
    ''' screen, validated or not, goes into the file.
    ''' </summary>
    Private Sub cmdOutputCSV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOutputCSV.Click
        Const cFncName As String = "cmdOutputCSV_Click"

        Dim intRet As Integer
        Dim intRes As Integer
        Dim strWkSaveFlNm As String
        Dim strMsg As String
        Dim strErrMsg As String

        strWkSaveFlNm = String.Empty
        strMsg = String.Empty
        strErrMsg = String.Empty

        'コマンド実行中
        GboolExecFlg = True

        ' AddExtension defaults to True, so the proposed name gets the .CSV DefaultExt; cancelling
        ' skips everything except the final flag reset.
        With SaveFileDialog
            .Title = "ｺﾝﾌｨｷﾞｭﾚｰｼｮﾝ情報CSV出力"
            .DefaultExt = "CSV"
            .Filter = "CSVﾌｧｲﾙ (*.CSV)|*.CSV|すべて (*.*)|*.*"
            .FileName = "ｺﾝﾌｨｷﾞｭﾚｰｼｮﾝ情報"

            '### CSVファイル指定
            intRet = .ShowDialog

            If intRet = DialogResult.OK Then

                GclsLogOutput.WriteLogString(1, "ｺﾝﾌｨｷﾞｭﾚｰｼｮﾝ設定のCSV出力を実行します。 [ﾌｧｲﾙ名:" & .FileName & "]")

                strWkSaveFlNm = .FileName

                Call MouseOFF()

                ' CSVファイル出力処理呼出
                intRes = Fnc_OutputCsv(strWkSaveFlNm, strErrMsg)

                Call MouseON()

                ' Any nonzero result from Fnc_OutputCsv, which returns 9 on failure, counts as a
                ' failure. The exception text goes only to the level-2 log; the dialog shows just
                ' the file name.
                If intRes <> 0 Then
                    '****************************************************************
                    ' CSVファイル出力に失敗
                    '****************************************************************
                    strMsg = "CSVﾌｧｲﾙ出力に失敗しました。" & Chr(13) & Chr(10) & "[ﾌｧｲﾙ名:" & strWkSaveFlNm & "]"


                    GclsLogOutput.WriteLogString(2, "mdiConfig." & cFncName & " CSVﾌｧｲﾙ出力失敗[ﾌｧｲﾙ名:" & strWkSaveFlNm & "]" & strErrMsg)
                    GclsLogOutput.WriteLogString(1, C_LOGMSG_OUTPUT_NG)

                    Call Fnc_DspMsgBox("", MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, strMsg, String.Empty, String.Empty, Me.Text)

                Else
                    '****************************************************************
                    ' CSVファイル出力に成功
                    '****************************************************************
                    strMsg = "CSVﾌｧｲﾙ出力に成功しました。" & Chr(13) & Chr(10) & "[ﾌｧｲﾙ名:" & strWkSaveFlNm & "]"

                    GclsLogOutput.WriteLogString(1, C_LOGMSG_OUTPUT_OK)

                    Call Fnc_DspMsgBox("", MsgBoxStyle.Information Or MsgBoxStyle.OkOnly, strMsg, String.Empty, String.Empty, Me.Text)

                End If
            End If
        End With

        'コマンド実行中フラグ解除
        GboolExecFlg = False

    End Sub
#End Region

#Region "Fnc_OutputCsv"
    ''' <summary>
    ''' Overwrites pFileName (append False) in the system default ANSI encoding with a fixed header
    ''' row and one data row. Returns 0 on success, or 9 with the exception message in pErrMsg.
    ''' </summary>
    Private Function Fnc_OutputCsv(ByVal pFileName As String, ByRef pErrMsg As String) As Integer
        Const cFncName As String = "Fnc_OutputCsv"

        Dim sw As System.IO.StreamWriter
        Dim strOutPutDt As String
        Dim intRet As Integer

        intRet = 0

        Try
            sw = New StreamWriter(pFileName, False, System.Text.Encoding.Default)

            strOutPutDt = String.Empty
            ' The column order must match the indexes Fnc_InputCSV reads: name, common 1 address,
            ' common 1 size, common 2 address, common 2 size, token hold time, minimum frame
            ' interval.
            strOutPutDt = "ﾉｰﾄﾞ名" & "," & _
                          "ｺﾓﾝ1ｱﾄﾞﾚｽ" & "," & _
                          "ｺﾓﾝ1ｻｲｽﾞ" & "," & _
                          "ｺﾓﾝ2ｱﾄﾞﾚｽ" & "," & _
                          "ｺﾓﾝ2ｻｲｽﾞ" & "," & _
                          "ﾄｰｸﾝ監視時間" & "," & _
                          "最小許容ﾌﾚｰﾑ間隔"

            sw.WriteLine(strOutPutDt)

            strOutPutDt = String.Empty
            ' Values are joined with commas without quoting, so a comma typed into a field adds a
            ' column and shifts the later values when the file is read back.
            strOutPutDt = strOutPutDt & txtNodeName.Text & ","
            strOutPutDt = strOutPutDt & txtCommon1Adress.Text & ","
            strOutPutDt = strOutPutDt & txtCommon1Size.Text & ","
            strOutPutDt = strOutPutDt & txtCommon2Adress.Text & ","
            strOutPutDt = strOutPutDt & txtCommon2Size.Text & ","
            strOutPutDt = strOutPutDt & txtTokenHoldTime.Text & ","
            strOutPutDt = strOutPutDt & txtMinFrame.Text


            sw.WriteLine(strOutPutDt)

            sw.Close()
            sw = Nothing

        Catch ex As Exception
            intRet = 9
            pErrMsg = ex.Message
            ' The file is closed on this path too, so that it is not left open and locked.
            Call CloseWriter(sw)
        End Try

        Return intRet

    End Function
#End Region

#Region "cmdInputCSV_Click"
    ''' <summary>
    ''' Result codes: 0 for success or cancel, 998 when the chosen file does not exist, and 10001
    ''' for any exception or a Fnc_InputCSV failure. Every nonzero code is reported in the Finally,
    ''' which on all paths also restores the cursor and clears GboolExecFlg.
    ''' </summary>
    Private Sub cmdInputCSV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdInputCSV.Click
        Const cFncName As String = "cmdInputCSV_Click"

        Dim intRet As Integer
        Dim intRes As Integer
        Dim strWkOpenFlNm As String
        Dim strMsg As String
        Dim strErrMsg As String
        Dim ibooCancelFlg As Boolean

        strWkOpenFlNm = String.Empty
        strMsg = String.Empty
        strErrMsg = String.Empty
        ibooCancelFlg = False

        intRes = 0

        'コマンド実行中
        GboolExecFlg = True

        Try

            With OpenFileDialog
                .Title = "ｺﾝﾌｨｷﾞｭﾚｰｼｮﾝ情報読込"
                .DefaultExt = "CSV"
                .Filter = "CSVﾌｧｲﾙ (*.CSV)|*.CSV|すべて (*.*)|*.*"
                .FileName = ""
                '### CSVファイル指定
                intRet = .ShowDialog()

                If intRet = DialogResult.OK Then


                    GclsLogOutput.WriteLogString(1, "CSVﾌｧｲﾙよりｺﾝﾌｨｷﾞｭﾚｰｼｮﾝ設定の読込を実行します。 [ﾌｧｲﾙ名:" & .FileName & "]")

                    strWkOpenFlNm = .FileName


                    'ﾌｧｲﾙ存在ﾁｪｯｸ
                    If ChkFileExists(strWkOpenFlNm) = False Then
                        ' Thrown so that the Catch takes the code from ex1.OrgResult, and the
                        ' Finally reports a missing file with its own message and log entry.
                        Throw New IO_NoFindFileException(998, "")
                    End If

                    ' The screen is cleared before reading, so a file holding only a header leaves
                    ' every field empty instead of keeping the old values.
                    Call MouseOFF()

                    '初期化（画面クリア）
                    Call InitConfigInfo()

                    ' CSVﾌｧｲﾙ
                    intRes = Fnc_InputCSV(strWkOpenFlNm, strErrMsg)

                Else
                    ' Cancelling keeps intRes at 0 so no error is shown, and the flag suppresses
                    ' the success log.
                    ibooCancelFlg = True
                    '戻り値設定
                    intRes = 0
                End If
            End With


        Catch ex1 As IO_NoFindFileException
            intRes = ex1.OrgResult

        Catch ex2 As Exception
            intRes = 10001
            strErrMsg = ex2.Message

        Finally

            ' MouseON runs even after a cancel or a missing file, where MouseOFF was never called.
            Call MouseON()

            If intRes = 0 Then
                If ibooCancelFlg <> True Then
                    GclsLogOutput.WriteLogString(1, C_LOGMSG_INPUT_OK)
                End If
            Else
                ' intRet is reused here as the message box style.
                intRet = MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly
                Select Case intRes
                    ' Fnc_InputCSV also reports its failures as 10001, so a malformed file ends in
                    ' this branch with the generic message, and the exception text goes to the
                    ' log.
                    Case 10001                      'システムエラー
                        strMsg = "続行不能な異常が発生した為、処理を中止しました。"
                        GclsLogOutput.WriteLogString(2, "mdiConfig." & cFncName & " " & strErrMsg)
                    Case 998                        'ファイル存在せず
                        strMsg = "指定されたﾌｧｲﾙが存在しません。" & Chr(13) & Chr(10) & "[ﾌｧｲﾙ名称:" & strWkOpenFlNm & "]"
                        GclsLogOutput.WriteLogString(2, "mdiConfig." & cFncName & " CSVﾌｧｲﾙ存在せず[ﾌｧｲﾙ名:" & strWkOpenFlNm & "]")
                    Case Else
                        strMsg = "指定されたﾌｧｲﾙの読込に失敗しました。" & Chr(13) & Chr(10) & "[ﾌｧｲﾙ名:" & strWkOpenFlNm & "]"
                        GclsLogOutput.WriteLogString(2, "mdiConfig." & cFncName & " CSVﾌｧｲﾙ読込失敗[ﾌｧｲﾙ名:" & strWkOpenFlNm & "]" & strErrMsg)
                End Select
                GclsLogOutput.WriteLogString(1, C_LOGMSG_INPUT_NG)

                Call Fnc_DspMsgBox("", intRet, strMsg, String.Empty, String.Empty, Me.Text)
            End If

            'コマンド実行中フラグ解除
            GboolExecFlg = False

        End Try
    End Sub
#End Region

#Region "Fnc_InputCSV"
    ''' <summary>
    ''' Treats the first line as a header, takes the first non-empty line after it, splits it on
    ''' commas and fills the seven text boxes; any further lines are ignored. Returns 0, or 10001
    ''' with the exception text in pErrMsg. The reader is closed after the Try whatever happened.
    ''' </summary>
    Private Function Fnc_InputCSV(ByVal pFileName As String, ByRef pErrMsg As String) As Integer

        Const cFncName As String = "Fnc_InputCSV"

        Dim sr As System.IO.StreamReader
        Dim strInputData As String
        Dim strData() As String
        Dim intRet As Integer
        Dim intNo As Integer

        Dim strErrMsg As String
        Dim strOutData As String

        strErrMsg = String.Empty
        strOutData = String.Empty
        intRet = 0

        intNo = 0
        ReDim strData(0)
        sr = Nothing

        Try
            sr = New StreamReader(pFileName, System.Text.Encoding.Default)

            '******************************************************
            '　　　先頭行はヘッダーの為、読み飛ばす。　
            '******************************************************
            Do
                strInputData = sr.ReadLine()


                ' intNo counts the lines read, and 0 is the header. Blank lines after it are
                ' skipped. With only a header the loop reaches end of file, where ReadLine returns
                ' Nothing, and returns 0 with nothing set.
                If intNo > 0 And (Not String.IsNullOrEmpty(strInputData)) Then

                    ReDim strData(6)
                    ' Split's result replaces the ReDim'd array. A row with fewer than seven
                    ' fields makes a later index out of range; the Catch reports that as 10001,
                    ' and the fields already assigned keep their new values. Extra fields are
                    ' ignored.
                    strData = Split(strInputData, ",")


                    'テキストボックスに各項目の設定

                    txtNodeName.Text = LibStrNullChg(strData(0))
                    txtCommon1Adress.Text = LibStrNullChg(strData(1))
                    txtCommon1Size.Text = LibStrNullChg(strData(2))
                    txtCommon2Adress.Text = LibStrNullChg(strData(3))
                    txtCommon2Size.Text = LibStrNullChg(strData(4))
                    txtTokenHoldTime.Text = LibStrNullChg(strData(5))
                    txtMinFrame.Text = LibStrNullChg(strData(6))

                    Exit Do
                End If

                intNo = intNo + 1
            Loop Until strInputData Is Nothing

        Catch ex As Exception
            intRet = 10001
            pErrMsg = ex.Message
        End Try

        ' sr is still Nothing when the StreamReader constructor itself failed.
        If Not (IsNothing(sr)) Then
            sr.Close()
            sr = Nothing
        End If

        Return intRet

    End Function
#End Region

#Region "cmdRead_Click"
    ''' <summary>
    ''' Sends the read command CMD_S27 with no payload to m_IPAddress. On success the method returns
    ''' with the buttons disabled, the wait cursor showing and m_FLNSetupTool still open, and
    ''' CmdRecv finishes the operation. Only failures, marked by intFunc = 10001, are cleaned up in
    ''' this method's Finally.
    ''' </summary>
    Private Sub cmdRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRead.Click
        Const cFncName As String = "cmdRead_Click"

        Dim SendDataBytes() As Byte
        Dim intResult As Integer
        Dim uintMsgSeq As UInteger
        Dim intDispNo As Integer
        Dim intFunc As Integer

        Dim strDispMsg As String
        Dim strErrMsg As String
        Dim strOrgmsg As String

        Dim intRegNum As Integer
        Dim intResTimeOut As Integer
        Dim intRecNum As Integer
        Dim intReqNum As Integer

        intFunc = 0
        intResult = 0

        strDispMsg = String.Empty
        strErrMsg = String.Empty
        strOrgmsg = String.Empty

        intResTimeOut = 0
        intRecNum = 0
        intReqNum = 0
        intRegNum = 0

        '設定値初期化
        intDispNo = 0

        'コマンド実行中
        GboolExecFlg = True

        Try
            ' SelectedItem.ToString throws when nothing is selected; the Catch turns that into
            ' 10001.
            GclsLogOutput.WriteLogString(1, "ｺﾝﾌｨｷﾞｭﾚｰｼｮﾝ設定の読込を実行します。" & " 対象ﾉｰﾄﾞ=" & cboNodeNo.SelectedItem.ToString)

            'マウスカーソルをサンドグラスへ変更
            Call MouseOFF()

            'コマンドボタンの使用を制御
            Call SetEnabledCmd(False)

            ' 引数の設定
            m_CommandCd = CInt(CMD_S27)                  'ｺﾏﾝﾄﾞｺｰﾄﾞｾｯﾄ
            ' The timeout comes from the application settings; zero counts, a Nothing payload and
            ' a length of 0 are the read command's arguments.
            intResTimeOut = GAppSetting.intResTimeOut    'ﾀｲﾑｱｳﾄ
            intRecNum = 0                                'ﾚﾎﾟｰﾄ受信件数
            intReqNum = 0                                'ｺﾏﾝﾄﾞ応答件数
            SendDataBytes = Nothing                      '送信ﾃﾞｰﾀなし
            intRegNum = 0                                '送信ﾃﾞｰﾀ長

            m_FLNSetupTool = New clsFLNSetupTool
            ' A nonzero result from Open(0) means the tool could not be opened; that path is
            ' logged as a port-open failure.
            intResult = m_FLNSetupTool.Open(0)

            If intResult = 0 Then
                'シーケンス番号を採番
                uintMsgSeq = IncMsgSeq()

                'ｺﾏﾝﾄﾞ送信
                intResult = m_FLNSetupTool.CmdSend(m_IPAddress, m_CommandCd, intResTimeOut, intRegNum, SendDataBytes, uintMsgSeq, intRecNum, intReqNum)

                ' A zero result means only that the command was handed over; the reply arrives
                ' later through CmdRecv.
                If intResult = 0 Then           'コール正常
                Else                            'コール異常

                    ' Maps the CmdSend result to a code text for the log. Any other nonzero value
                    ' leaves strDispMsg empty but is still treated as a failure.
                    Select Case intResult
                        Case 1   'システムエラー
                            strDispMsg = "ｺｰﾄﾞ=001:ｼｽﾃﾑｴﾗｰ"
                        Case 2   'パラメータエラー
                            strDispMsg = "ｺｰﾄﾞ=002:ﾊﾟﾗﾒﾀｴﾗｰ"
                        Case 3   '送信エラー
                            strDispMsg = "ｺｰﾄﾞ=003:送信ｴﾗｰ"
                        Case 4   '受信エラー
                            strDispMsg = "ｺｰﾄﾞ=004:受信ｴﾗｰ"
                        Case 999   'タイムアウト
                            strDispMsg = "ｺｰﾄﾞ=999:ﾀｲﾑｱｳﾄｴﾗｰ"
                    End Select

                    ' The log entry records the code text, destination, command, timeout and
                    ' sequence number so a failed send can be traced; the dialog shows only the
                    ' generic message.
                    strOrgmsg = strDispMsg & " IP:" & m_IPAddress & " ｺﾏﾝﾄﾞ:" & m_CommandCd.ToString & " ﾀｲﾑｱｳﾄ:" & intResTimeOut.ToString & " ﾒｯｾｰｼﾞ連番:" & uintMsgSeq.ToString
                    GclsLogOutput.WriteLogString(2, "mdiConfig." & cFncName & " " & strOrgmsg)

                    '異常設定
                    intFunc = 10001                                         'システムエラー
                    ' Return inside Try still runs the Finally, which does the cleanup because
                    ' intFunc is now nonzero.
                    Return

                End If
            Else
                'コール異常
                strDispMsg = "ｺｰﾄﾞ=001:ｼｽﾃﾑｴﾗｰ" & " ﾎﾟｰﾄｵｰﾌﾟﾝ失敗"
                GclsLogOutput.WriteLogString(2, "mdiConfig." & cFncName & " " & strDispMsg)

                '異常設定
                intFunc = 10001                                         'システムエラー
                Return
            End If

        Catch ex As Exception
            'コール異常
            intFunc = 10001
            ' The exception text goes only to the log; the dialog shows the fixed 10001 message.
            strDispMsg = ex.Message                                     '例外メッセージをダイアログ表示しない
            GclsLogOutput.WriteLogString(2, "mdiConfig." & cFncName & " " & strDispMsg)
        Finally
            ' intFunc stays 0 when the command was sent, so this block leaves the screen locked
            ' for CmdRecv to release.
            If intFunc <> 0 Then
                '最終処理（終了処理）
                If Not (IsNothing(m_FLNSetupTool)) Then
                    m_FLNSetupTool.Close()          ' FLN終了処理
                    m_FLNSetupTool = Nothing
                End If

                'MouseポインタをOFFに
                Call MouseON()

                'コマンドボタンの使用を解除
                Call SetEnabledCmd(True)

                'ｼｽﾃﾑｴﾗｰ
                Select Case intFunc
                    Case 10001
                        strErrMsg = "続行不能な異常が発生した為、処理を中止しました。"
                End Select
                GclsLogOutput.WriteLogString(1, C_LOGMSG_READ_NG)

                Call Fnc_DspMsgBox("", MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, strErrMsg, String.Empty, String.Empty, Me.Text)

                'コマンド実行中フラグ解除
                GboolExecFlg = False

            End If
        End Try

    End Sub
#End Region

#Region "cmdSetup_Click"
    ''' <summary>
    ''' Validates the checked items, packs them into a 28-byte payload and sends CMD_S24 to
    ''' m_IPAddress. intRChck holds the first problem found: 15001–15008 for an empty required
    ''' field, 15101–15107 for an invalid value, or 10001 for a send or system failure. Nonzero
    ''' codes are reported in the Finally; with 0 the command is outstanding and CmdRecv restores
    ''' the screen.
    ''' </summary>
    Private Sub cmdSetup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSetup.Click
        Const cFncName As String = "cmdSetup_Click"

        Dim tmpBitArrayData As Collections.BitArray  '変換用BitArray
        Dim BytesData() As Byte                ' Byte型配列 送信データ格納用
        Dim tmpBytesData() As Byte             'テンポラリ変換用Byte型変数

        Dim intResult As Integer
        Dim uintMsgSeq As UInteger
        Dim intMsgStyle As Integer

        Dim strDispMsg As String
        Dim strErrMsg As String
        Dim strOrgmsg As String

        Dim intResTimeOut As Integer
        Dim intRecNum As Integer
        Dim intReqNum As Integer
        Dim intRegNum As Integer

        intResTimeOut = 0
        intRecNum = 0
        intReqNum = 0
        intRegNum = 0

        strDispMsg = String.Empty
        strErrMsg = String.Empty
        strOrgmsg = String.Empty

        Dim strCommon1Adress As String                  'コモン1アドレス
        Dim strCommon1Size As String                    'コモン1サイズ
        Dim strCommon2Adress As String                  'コモン2アドレス
        Dim strCommon2Size As String                    'コモン2サイズ

        Dim strNodeName As String                       'ノード名
        Dim strTokenHoldTime As String                  'トークン監視時間
        Dim strMinFrame As String                       '最小許容フレーム間隔

        Dim intRChck As Integer
        Dim intChkNum As Integer

        strNodeName = String.Empty
        strCommon1Adress = String.Empty
        strCommon1Size = String.Empty
        strCommon2Adress = String.Empty
        strCommon2Size = String.Empty

        strTokenHoldTime = String.Empty
        strMinFrame = String.Empty

        '設定値初期化
        intRChck = 0

        'コマンド実行中
        GboolExecFlg = True

        Try

            GclsLogOutput.WriteLogString(1, "ｺﾝﾌｨｷﾞｭﾚｰｼｮﾝ設定の書込を実行します。" & " 対象ﾉｰﾄﾞ=" & cboNodeNo.SelectedItem.ToString)

            ' Each later check runs only while intRChck is 0, so only the first failure is
            ' reported, in this order: nothing checked, node name, common 1 address, common 1
            ' size, common 2 address, common 2 size, token hold time, minimum frame interval.
            If intRChck = 0 Then
                If ChkNodeName.Checked = False And chkCommon.Checked = False And _
                    chkTokenHoldTime.Checked = False And ChkMinFrame.Checked = False Then
                    ' With all four boxes unchecked nothing is sent, and the Finally shows the
                    ' 15002 message.
                    intRChck = 15002      '設定する項目がない
                End If
            End If

            ' Unchecked items are not validated; their values are replaced by fixed defaults when
            ' the payload is built.
            If ChkNodeName.Checked = True AndAlso intRChck = 0 Then

                If String.IsNullOrEmpty(txtNodeName.Text) Then
                    intRChck = 15001
                ElseIf ChkIsWideChar(txtNodeName.Text) = True Then
                    intRChck = 15101
                End If

            End If


            If chkCommon.Checked = True Then

                If intRChck = 0 Then

                    ' The common addresses use the same hex bounds as the Leave handlers: 0–1FF
                    ' and 0–1FFF.
                    If String.IsNullOrEmpty(txtCommon1Adress.Text) Then
                        intRChck = 15003
                    ElseIf ChkHexdecimal(txtCommon1Adress.Text, "0", "1FF") = False Then
                        intRChck = 15102
                    End If
                End If

                If intRChck = 0 Then
                    If String.IsNullOrEmpty(txtCommon1Size.Text) Then
                        intRChck = 15004
                    ElseIf Integer.TryParse(txtCommon1Size.Text, intChkNum) = False OrElse (intChkNum < 0 Or intChkNum > 512) Then
                        ' Integer.TryParse accepts only whole-number text, so 12.5 or 1E2 fails
                        ' here with 15103; 600 parses but exceeds 512 and fails as well.
                        intRChck = 15103
                    End If
                End If

                If intRChck = 0 Then
                    If String.IsNullOrEmpty(txtCommon2Adress.Text) Then
                        intRChck = 15005
                    ElseIf ChkHexdecimal(txtCommon2Adress.Text, "0", "1FFF") = False Then
                        intRChck = 15104
                    End If
                End If

                If intRChck = 0 Then
                    If String.IsNullOrEmpty(txtCommon2Size.Text) Then
                        intRChck = 15006
                    ElseIf Integer.TryParse(txtCommon2Size.Text, intChkNum) = False OrElse (intChkNum < 0 Or intChkNum > 8192) Then
                        intRChck = 15105
                    End If
                End If

            End If

            If chkTokenHoldTime.Checked = True Then

                If intRChck = 0 Then

                    If String.IsNullOrEmpty(txtTokenHoldTime.Text) Then
                        intRChck = 15007
                    ElseIf Integer.TryParse(txtTokenHoldTime.Text, intChkNum) = False OrElse (intChkNum < 1 Or intChkNum > 255) Then
                        ' e.g. 0 fails with 15106 because the token hold time must be at least 1.
                        intRChck = 15106
                    End If

                End If

            End If

            If ChkMinFrame.Checked = True Then

                If intRChck = 0 Then

                    If String.IsNullOrEmpty(txtMinFrame.Text) Then
                        intRChck = 15008
                    ElseIf Integer.TryParse(txtMinFrame.Text, intChkNum) = False OrElse (intChkNum < 0 Or intChkNum > 50) Then
                        intRChck = 15107
                    End If
                End If
            End If
            '****************************************************************
            '　入力チェック終了
            '****************************************************************

            If intRChck = 0 Then

                'マウスカーソルをサンドグラスへ変更
                Call MouseOFF()

                'コマンドボタンの使用を制御
                Call SetEnabledCmd(False)

            End If

            If intRChck = 0 Then

                ' 引数の設定

                m_CommandCd = CInt(CMD_S24)                  'ｺﾏﾝﾄﾞｺｰﾄﾞｾｯﾄ
                ' Uses the same timeout source and zero counts as the read command.
                intResTimeOut = GAppSetting.intResTimeOut    'ﾀｲﾑｱｳﾄ
                intRecNum = 0                                'ﾚﾎﾟｰﾄ受信件数
                intReqNum = 0                                'ｺﾏﾝﾄﾞ応答件数

                ' A one-byte array gives a BitArray of 8 bits, all False; bits 0–3 become the item
                ' flags written to payload byte 0.
                ReDim tmpBytesData(0)
                tmpBitArrayData = New Collections.BitArray(tmpBytesData)
                '****************************************************************
                ' ｺﾓﾝ1.2変更セット
                '****************************************************************
                If chkCommon.Checked Then
                    ' Bit 0 selects the common settings. When it is unchecked, the four values
                    ' become "0" so the conversions below still get valid text.
                    tmpBitArrayData.Set(0, True)
                    strCommon1Adress = txtCommon1Adress.Text
                    strCommon1Size = txtCommon1Size.Text
                    strCommon2Adress = txtCommon2Adress.Text
                    strCommon2Size = txtCommon2Size.Text
                Else
                    tmpBitArrayData.Set(0, False)
                    strCommon1Adress = "0"
                    strCommon1Size = "0"
                    strCommon2Adress = "0"
                    strCommon2Size = "0"
                End If
                '****************************************************************
                ' ノード名
                '****************************************************************
                If ChkNodeName.Checked Then
                    tmpBitArrayData.Set(1, True)
                    strNodeName = txtNodeName.Text
                Else
                    ' An unchecked name becomes an empty string, which encodes to zero bytes and
                    ' leaves offset 4 onward at 0.
                    tmpBitArrayData.Set(1, False)
                    strNodeName = String.Empty
                End If
                '****************************************************************
                ' トークン監視時間モード
                '****************************************************************
                If chkTokenHoldTime.Checked Then
                    tmpBitArrayData.Set(2, True)
                    strTokenHoldTime = txtTokenHoldTime.Text
                Else
                    ' An unchecked token hold time is sent as 0, and the same applies to the
                    ' minimum frame interval.
                    tmpBitArrayData.Set(2, False)
                    strTokenHoldTime = "0"
                End If

                '****************************************************************
                ' 最小許容フレーム間隔
                '****************************************************************
                If ChkMinFrame.Checked Then
                    tmpBitArrayData.Set(3, True)
                    strMinFrame = txtMinFrame.Text
                Else
                    tmpBitArrayData.Set(3, False)
                    strMinFrame = "0"
                End If

                ' ReDim BytesData(27) gives 28 zero bytes, and intRegNum passes that length to
                ' CmdSend. Offsets used: 0 flags, 4 name, 16–23 four 16-bit values, 24 token hold
                ' time, 26 minimum frame interval; the rest stay 0.
                ReDim BytesData(27)              '配列の再定義
                intRegNum = BytesData.Length                       '配列長さ取得

                '*********************************************************************************************
                '情報項目
                '*********************************************************************************************
                '1byte目 Bit0:コモン設定 Bit1:ノード名設定 Bit2:トークン監視時間設定 Bit3:最小許容フレーム間隔設定
                ReDim tmpBytesData(0)
                ' CopyTo packs bit 0 into the lowest bit of the byte; e.g. with common and token
                ' hold time checked, bits 0 and 2 are set, giving 0x05.
                tmpBitArrayData.CopyTo(tmpBytesData, 0)
                System.Array.Copy(tmpBytesData, 0, BytesData, 0, 1)                   '設定項目フラグ

                '5～14byte目 ノード名設定
                ReDim tmpBytesData(9)               'バイト配列定義
                ' ASCII encoding gives one byte per character and turns non-ASCII characters into
                ' '?' (0x3F). The copy length is the encoded length, so the name is neither padded
                ' nor cut to a fixed width.
                tmpBytesData = System.Text.Encoding.ASCII.GetBytes(strNodeName)
                System.Array.Copy(tmpBytesData, 0, BytesData, 4, tmpBytesData.Length)                  'ノード名

                ' コモンメモリのアドレス/サイズは、２バイトで指定する、ショートデータtype()をセットします。
                '17～18byte目 共通1アドレス設定
                ReDim tmpBytesData(1)               'バイト配列定義
                ' Convert.ToInt16 with base 16 parses the hex text, and BitConverter returns bytes
                ' in machine order, low byte first on little-endian hardware; e.g. "1FF" = 511
                ' gives FF 01 at offsets 16–17.
                tmpBytesData = BitConverter.GetBytes(Convert.ToInt16(strCommon1Adress, 16))    'ショート変換
                Array.Copy(tmpBytesData, 0, BytesData, 16, 2)                   '共通1アドレス設定

                '19～20byte目 共通1サイズ設定
                ReDim tmpBytesData(1)               'バイト配列定義
                ' The size is decimal text; e.g. 512 = 0x0200 gives 00 02 at offsets 18–19.
                tmpBytesData = BitConverter.GetBytes(Convert.ToInt16(strCommon1Size))    'ショート変換
                Array.Copy(tmpBytesData, 0, BytesData, 18, 2)                   '共通1サイズ設定

                '21～22byte目 共通2アドレス設定
                ReDim tmpBytesData(1)               'バイト配列定義
                ' e.g. "1FFF" = 8191 gives FF 1F at offsets 20–21.
                tmpBytesData = BitConverter.GetBytes(Convert.ToInt16(strCommon2Adress, 16))    'ショート変換
                Array.Copy(tmpBytesData, 0, BytesData, 20, 2)                   '共通2アドレス設定

                '23～24byte目 共通2サイズ設定
                ReDim tmpBytesData(1)               'バイト配列定義
                ' e.g. 8192 = 0x2000 gives 00 20 at offsets 22–23.
                tmpBytesData = BitConverter.GetBytes(Convert.ToInt16(strCommon2Size))    'ショート変換
                Array.Copy(tmpBytesData, 0, BytesData, 22, 2)
                '25byte目 トークン監視時間設定
                ReDim tmpBytesData(0)
                ' Convert.ToByte limits the text to 0–255. Only the first byte from GetBytes is
                ' copied, which on little-endian hardware is the value itself; e.g. 100 gives 0x64
                ' at offset 24.
                tmpBytesData = BitConverter.GetBytes(Convert.ToByte(strTokenHoldTime))    'バイト作成
                Array.Copy(tmpBytesData, 0, BytesData, 24, 1)                   'トークン監視時間
                '27byte目 最小許容フレーム間隔設定
                ReDim tmpBytesData(0)
                ' The same one-byte handling at offset 26; e.g. 50 gives 0x32.
                tmpBytesData = BitConverter.GetBytes(Convert.ToByte(strMinFrame)) 'バイト作成
                Array.Copy(tmpBytesData, 0, BytesData, 26, 1)                     '最小許容フレーム間隔

                '****************************************************************
                '　送信データの内容を文字列に変換する
                '****************************************************************
                Dim strGetSendDt As String
                Dim strGetOneByteData As String

                strGetSendDt = String.Empty
                strGetOneByteData = String.Empty

                For i As Integer = 0 To BytesData.Length - 1
                    '16進数に変換 

                    strGetOneByteData = Hex(BytesData(i))
                    '1桁の場合、頭に０を追加
                    If strGetOneByteData.Length = 1 Then
                        strGetOneByteData = "0" & strGetOneByteData
                    End If
                    strGetSendDt = strGetSendDt + strGetOneByteData
                Next

                '****************************************************************
                'ＦＬＮコマンド送信
                '****************************************************************
                m_FLNSetupTool = New clsFLNSetupTool
                ' The tool is stored in the field before Open, so FormClosing and every cleanup
                ' path can close it.
                intResult = m_FLNSetupTool.Open(0)

                If intResult = 0 Then
                    'シーケンス番号を採番
                    uintMsgSeq = IncMsgSeq()
                    'ｺﾏﾝﾄﾞ送信
                    intResult = m_FLNSetupTool.CmdSend(m_IPAddress, m_CommandCd, intResTimeOut, intRegNum, BytesData, uintMsgSeq, intRecNum, intReqNum)

                    ' Success here means only that the command was sent; the Finally then skips
                    ' cleanup and CmdRecv handles the reply.
                    If intResult = 0 Then           'コール正常
                    Else                            'コール異常

                        Select Case intResult
                            Case 1   'システムエラー
                                strDispMsg = "ｺｰﾄﾞ=001:ｼｽﾃﾑｴﾗｰ"
                            Case 2   'パラメータエラー
                                strDispMsg = "ｺｰﾄﾞ=002:ﾊﾟﾗﾒﾀｴﾗｰ"
                            Case 3   '送信エラー
                                strDispMsg = "ｺｰﾄﾞ=003:送信ｴﾗｰ"
                            Case 4   '受信エラー
                                strDispMsg = "ｺｰﾄﾞ=004:受信ｴﾗｰ"
                            Case 999   'タイムアウト
                                strDispMsg = "ｺｰﾄﾞ=999:ﾀｲﾑｱｳﾄｴﾗｰ"
                        End Select

                        strOrgmsg = strDispMsg & " IP:" & m_IPAddress & " ｺﾏﾝﾄﾞ:" & m_CommandCd.ToString & " ﾀｲﾑｱｳﾄ:" & intResTimeOut.ToString & " ﾒｯｾｰｼﾞ連番:" & uintMsgSeq.ToString
                        GclsLogOutput.WriteLogString(2, "mdiConfig." & cFncName & " " & strOrgmsg)

                        '異常設定
                        intRChck = 10001                                         'システムエラー

                    End If
                Else
                    'コール異常
                    strDispMsg = "ｺｰﾄﾞ=001:ｼｽﾃﾑｴﾗｰ" & " ﾎﾟｰﾄｵｰﾌﾟﾝ失敗"

                    ' Open failure is logged with the port-open text and then handled like any
                    ' system error.
                    GclsLogOutput.WriteLogString(2, "mdiConfig." & cFncName & " " & strDispMsg)

                    '異常設定
                    intRChck = 10001                                         'システムエラー
                End If

            End If
        Catch ex As Exception
            'コール異常
            intRChck = 10001
            strDispMsg = ex.Message

            GclsLogOutput.WriteLogString(2, "mdiConfig." & cFncName & " " & strDispMsg)

        Finally
            ' Also runs for validation errors; m_FLNSetupTool is still Nothing then, so only the
            ' screen state, the message and the flag are handled.
            If intRChck <> 0 Then
                If Not (IsNothing(m_FLNSetupTool)) Then
                    m_FLNSetupTool.Close()          ' FLN終了処理
                    m_FLNSetupTool = Nothing
                End If

                'MouseポインタをOFFに
                Call MouseON()

                'コマンドボタンの使用を解除
                Call SetEnabledCmd(True)

                ' ｸﾛｰｽﾞ制御
                cmdClose.Enabled = True

                ' MsgBox用
                intMsgStyle = MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly

                ' Each code maps to one message; for 10001 the exception text stays in the log and
                ' the dialog shows the generic text.
                Select Case intRChck
                    Case 10001                 'システムエラー
                        strErrMsg = "続行不能な異常が発生した為、処理を中止しました。"
                    Case 15001                 'ノード名必須
                        strErrMsg = "ﾉｰﾄﾞ名に値を入力してください。"
                    Case 15002                 '設定項目なし
                        strErrMsg = "設定する項目をﾁｪｯｸして下さい。"
                    Case 15003                 'コモン1アドレス必須
                        strErrMsg = "ｺﾓﾝ1ｱﾄﾞﾚｽに値を入力してください。"
                    Case 15004                 'コモン1サイズ必須
                        strErrMsg = "ｺﾓﾝ1ｻｲｽﾞに値を入力してください。"
                    Case 15005                 'コモン2アドレス必須
                        strErrMsg = "ｺﾓﾝ2ｱﾄﾞﾚｽに値を入力してください。"
                    Case 15006                 'コモン2サイズ必須
                        strErrMsg = "ｺﾓﾝ2ｻｲｽﾞに値を入力してください。"
                    Case 15007                 'トークン監視時間必須
                        strErrMsg = "ﾄｰｸﾝ監視時間に値を入力してください。"
                    Case 15008                 '最小許容フレーム間隔必須
                        strErrMsg = "最小許容ﾌﾚｰﾑ間隔に値を入力してください。"

                    Case 15101                 'ノード名範囲外エラー
                        strErrMsg = "ﾉｰﾄﾞ名が範囲外の値です。" & Chr(13) & Chr(10) & _
                                    "半角(英字、数字、カナ)で入力してください。"

                    Case 15102                 'コモン1アドレス_範囲外
                        strErrMsg = "ｺﾓﾝ1ｱﾄﾞﾚｽが範囲外の値です。" & Chr(13) & Chr(10) & _
                                    "16進値0～1FFの範囲で入力してください。"

                    Case 15103                 'コモン1サイズ_範囲外
                        strErrMsg = "ｺﾓﾝ1ｻｲｽﾞが範囲外の値です。" & Chr(13) & Chr(10) & _
                                    "0～512の範囲で入力してください。"

                    Case 15104                 'コモン2アドレス_範囲外
                        strErrMsg = "ｺﾓﾝ2ｱﾄﾞﾚｽが範囲外の値です。" & Chr(13) & Chr(10) & _
                                    "16進値0～1FFFの範囲で入力してください。"

                    Case 15105                 'コモン2サイズ_範囲外
                        strErrMsg = "ｺﾓﾝ2ｻｲｽﾞが範囲外の値です。" & Chr(13) & Chr(10) & _
                                    "0～8192の範囲で入力してください。"

                    Case 15106                 'トークン監視時間_範囲外
                        strErrMsg = "ﾄｰｸﾝ監視時間が範囲外の値です。" & Chr(13) & Chr(10) & _
                                    "1～255の範囲で入力してください。"

                    Case 15107                 '最小許容フレーム間隔_範囲外
                        strErrMsg = "最小許容ﾌﾚｰﾑ間隔が範囲外の値です。" & Chr(13) & Chr(10) & _
                                    "0～50の範囲で入力してください。"

                End Select

                GclsLogOutput.WriteLogString(1, C_LOGMSG_SET_NG)

                Call Fnc_DspMsgBox("", intMsgStyle, strErrMsg, String.Empty, String.Empty, Me.Text)

                'コマンド実行中フラグ解除
                GboolExecFlg = False
            End If

        End Try

    End Sub
#End Region

#Region "CmdRecv"
    ''' <summary>
    ''' Completes a read or write when m_FLNSetupTool raises CmdRecv. It checks, in order, the end
    ''' code, the command code against m_CommandCd, the responder against m_IPAddress, that RspData
    ''' holds a GC_HEADER_LEN header plus a non-empty data part, and then the header's result field.
    ''' Failures are thrown as CommandRecvErrException with a code; the Finally always closes the
    ''' tool and unlocks the screen. Setting CheckForIllegalCrossThreadCalls to False turns off the
    ''' cross-thread check for every control in the process, so the text boxes can be set from
    ''' whichever thread raises the event.
    ''' </summary>
    Private Sub CmdRecv(ByVal sender As Object, ByVal e As CmdRecvEventArgs) Handles m_FLNSetupTool.CmdRecv

        Const cFncName As String = "CmdRecv"
        Dim intRet As Integer
        Dim Recv_Buf() As Byte
        Dim Buffer() As Byte
        Dim intRLength As Integer
        Dim intBLength As Integer

        Dim ErrMsg As String
        Dim strOrgMsg As String

        Dim strMsg As String
        Dim intWklng As Integer


        'スレッドからのコントロール操作
        System.Windows.Forms.Control.CheckForIllegalCrossThreadCalls = False

        ReDim Buffer(GC_HEADER_LEN - 1)
        Recv_Buf = Nothing

        strMsg = String.Empty
        intRet = 0
        intWklng = 0

        ErrMsg = String.Empty
        strOrgMsg = String.Empty
        intRLength = 0

        Try
            m_clsDataFormat = New clsDataFormat
            '****************************************************************
            '　正常終了
            '****************************************************************
            If e.EndCd = 0 Then
                'トランザクションコードチェック
                If e.CommandCd <> m_CommandCd Then
                    ' A reply to a command other than the one last sent is rejected with code 4,
                    ' the receive-error text.
                    Throw New CommandRecvErrException(4, "ﾄﾗﾝｻﾞｸｼｮﾝｺｰﾄﾞが不一致")
                End If

                'IPアドレスチェック
                If Not System.Net.IPAddress.Parse(e.IpAddr).Equals(System.Net.IPAddress.Parse(m_IPAddress)) Then
                    ' IPAddress.Parse compares addresses by value, so different spellings of one
                    ' address match; an unparsable string throws FormatException, which is handled
                    ' as a general exception (10001).
                    Throw New CommandRecvErrException(4, "IPｱﾄﾞﾚｽが不一致")
                End If

                'レスポンースデータ格納ﾁｪｯｸ
                If (Not IsNothing(e.RspData)) Then
                    'レスポンースデータ長さチェック
                    If e.RspData.Length >= GC_HEADER_LEN Then
                        ' The first GC_HEADER_LEN bytes go to RspHData before RecH_M_RLT is read
                        ' from them.
                        Array.Copy(e.RspData, 0, Buffer, 0, GC_HEADER_LEN)
                        m_clsDataFormat.RspHData = Buffer


                        'データ部分のｻｲｽﾞﾁｪｯｸ
                        If e.RspData.Length > GC_HEADER_LEN Then
                            ' e.g. if GC_HEADER_LEN were 16 and 40 bytes arrived, intBLength would
                            ' be 24, and bytes 16–39 would go to Recv_Buf.
                            intBLength = e.RspData.Length - GC_HEADER_LEN
                            'データ部分のデータ格納
                            ReDim Recv_Buf((intBLength - 1))
                            Array.Copy(e.RspData, GC_HEADER_LEN, Recv_Buf, 0, intBLength)
                        Else
                            Recv_Buf = Nothing
                            ' A header-only reply is treated as an error even when its result
                            ' field is 0.
                            Throw New CommandRecvErrException(4, "受信ﾃﾞｰﾀ ﾃﾞｰﾀ部分がありません")
                        End If
                    Else
                        Throw New CommandRecvErrException(4, "受信ﾃﾞｰﾀが不足しています")
                    End If
                Else
                    Throw New CommandRecvErrException(4, "受信ﾃﾞｰﾀがありません")
                End If

                ' A nonzero result field becomes code 10 plus the result; e.g. result 2 gives 12,
                ' which is reported as a command not implemented by the selected node.
                If m_clsDataFormat.RecH_M_RLT = 0 Then

                    Select Case e.CommandCd
                        ' The write reply carries values that are shown back in the text boxes,
                        ' followed by a success message.
                        Case CInt(CMD_S24)          'ｺﾝﾌｨｷﾞｭﾚｰｼｮﾝ設定応答
                            '****************************************************************
                            '受信データの値を画面に設定する
                            '****************************************************************
                            m_clsDataFormat.RspData = Recv_Buf
                            Dim strGetWork As String

                            ' Address text of odd length gets a leading zero, e.g. "1FF" is shown
                            ' as "01FF".
                            strGetWork = m_clsDataFormat.CMD224_Com1Address

                            '文字長が奇数の場合
                            If strGetWork.Length Mod 2 = 1 Then strGetWork = "0" & strGetWork

                            txtCommon1Adress.Text = strGetWork
                            txtCommon1Size.Text = m_clsDataFormat.CMD224_Com1Size
                            strGetWork = m_clsDataFormat.CMD224_Com2Address

                            '文字長が奇数の場合
                            If strGetWork.Length Mod 2 = 1 Then strGetWork = "0" & strGetWork

                            txtCommon2Adress.Text = strGetWork
                            txtCommon2Size.Text = m_clsDataFormat.CMD224_Com2Size
                            txtTokenHoldTime.Text = m_clsDataFormat.CMD224_TokenHoldTime
                            txtMinFrame.Text = m_clsDataFormat.CMD224_MinFrame
                            txtNodeName.Text = m_clsDataFormat.CMD224_NodeName
                            ErrMsg = "ｺﾝﾌｨｷﾞｭﾚｰｼｮﾝ設定が成功しました。"

                            intWklng = MsgBoxStyle.Information
                        Case CInt(CMD_S27)          'ｺﾝﾌｨｷﾞｭﾚｰｼｮﾝ読込応答
                            '****************************************************************
                            '受信データの値を画面に設定する
                            '****************************************************************
                            m_clsDataFormat.RspData = Recv_Buf
                            Dim strGetWork As String

                            strGetWork = m_clsDataFormat.CMD227_Com1Address

                            '文字長が奇数の場合
                            If strGetWork.Length Mod 2 = 1 Then strGetWork = "0" & strGetWork

                            txtCommon1Adress.Text = strGetWork
                            txtCommon1Size.Text = m_clsDataFormat.CMD227_Com1Size
                            strGetWork = m_clsDataFormat.CMD227_Com2Address

                            '文字長が奇数の場合
                            If strGetWork.Length Mod 2 = 1 Then strGetWork = "0" & strGetWork

                            txtCommon2Adress.Text = strGetWork
                            txtCommon2Size.Text = m_clsDataFormat.CMD227_Com2Size
                            txtTokenHoldTime.Text = m_clsDataFormat.CMD227_TokenHoldTime
                            txtMinFrame.Text = m_clsDataFormat.CMD227_MinFrame
                            txtNodeName.Text = m_clsDataFormat.CMD227_NodeName
                            ' An empty ErrMsg means no dialog is shown after a successful read.
                            ErrMsg = String.Empty

                            intWklng = MsgBoxStyle.Information
                    End Select
                Else
                    Throw New CommandRecvErrException((10 + m_clsDataFormat.RecH_M_RLT), "")
                End If
            Else
                'コールエラー
                Throw New CommandRecvErrException(e.EndCd, "")
            End If


        Catch ex1 As CommandRecvErrException
            intWklng = MsgBoxStyle.Critical
            intRet = 10001
            ErrMsg = "続行不能な異常が発生した為、処理を中止しました。"

            '共通エラーコードをメッセージ変換
            Select Case ex1.OrgResult
                ' Codes 1–4 and 999 come from a nonzero e.EndCd, and 4 also comes from the checks
                ' above; 11, 12 and 19 are 10 plus header results 1, 2 and 9.
                Case 1
                    strOrgMsg = "ｺｰﾄﾞ=001:ｼｽﾃﾑｴﾗｰ" & " " & ex1.Message
                Case 2
                    strOrgMsg = "ｺｰﾄﾞ=002:ﾊﾟﾗﾒﾀｴﾗｰ" & " " & ex1.Message
                Case 3
                    strOrgMsg = "ｺｰﾄﾞ=003:送信ｴﾗｰ" & " " & ex1.Message
                Case 4
                    strOrgMsg = "ｺｰﾄﾞ=004:受信ｴﾗｰ" & " " & ex1.Message
                Case 999
                    strOrgMsg = "ｺｰﾄﾞ=999:ﾀｲﾑｱｳﾄｴﾗｰ" & " " & ex1.Message
                Case 11
                    strOrgMsg = "ｺｰﾄﾞ=011:応答異常" & ex1.Message
                Case 12
                    ' Code 12 replaces the generic dialog text with one that names the selected
                    ' node number.
                    intRet = 10002
                    ErrMsg = "ﾉｰﾄﾞNo." & cboNodeNo.SelectedItem & "はｺﾏﾝﾄﾞ未実装の為、処理を中止しました。"
                    strOrgMsg = "ｺｰﾄﾞ=012:未実装" & ex1.Message
                Case 19
                    strOrgMsg = "ｺｰﾄﾞ=019:応答値取得不可" & ex1.Message
            End Select

            ' intRet ends as the exception's code; any nonzero value selects the failure log in
            ' the Finally.
            intRet = ex1.OrgResult
            strMsg = strOrgMsg & " IP:" & e.IpAddr & " ｺﾏﾝﾄﾞ:" & e.CommandCd.ToString


            ' When reply data is present, the summary and a hex dump of the whole reply are logged
            ' as two separate entries.
            If Not IsNothing(e.RspData) Then
                Call GclsLogOutput.WriteLogString(2, "mdiConfig." & cFncName & " " & strMsg)

                'データ出力
                strMsg = "受信ﾃﾞｰﾀ:" & Fnc_ConvHexByteToStr(e.RspData)
                Call GclsLogOutput.WriteLogString(2, "mdiConfig." & cFncName & " " & strMsg)
            Else
                strMsg = strMsg & " 受信ﾃﾞｰﾀ:Nothing"
                Call GclsLogOutput.WriteLogString(2, "mdiConfig." & cFncName & " " & strMsg)
            End If

        Catch ex2 As Exception
            ' Unexpected exceptions, including an unparsable address string, get the same generic
            ' dialog text and the same logging.
            intWklng = MsgBoxStyle.Critical
            intRet = 10001
            ErrMsg = "続行不能な異常が発生した為、処理を中止しました。"
            strOrgMsg = ex2.Message
            strMsg = strOrgMsg & " IP:" & e.IpAddr & " ｺﾏﾝﾄﾞ:" & e.CommandCd.ToString

            If Not IsNothing(e.RspData) Then
                'ログ出力する場合
                Call GclsLogOutput.WriteLogString(2, "mdiConfig." & cFncName & " " & strMsg)

                'データ出力
                strMsg = "受信ﾃﾞｰﾀ:" & Fnc_ConvHexByteToStr(e.RspData)
                Call GclsLogOutput.WriteLogString(2, "mdiConfig." & cFncName & " " & strMsg)

            Else
                'データ出力
                strMsg = strMsg & " 受信ﾃﾞｰﾀ:Nothing"
                Call GclsLogOutput.WriteLogString(2, "mdiConfig." & cFncName & " " & strMsg)
            End If

        Finally
            '****************************************************************
            '　最終処理（終了処理）
            '****************************************************************
            If Not (IsNothing(m_FLNSetupTool)) Then
                ' Closed on every outcome, so each tool serves one command; the Nothing assignment
                ' also tells FormClosing that no command is in flight.
                m_FLNSetupTool.Close()      ' FLN切断
                m_FLNSetupTool = Nothing
            End If

            'MouseポインタをOFFに
            Call MouseON()

            'コマンドボタンの使用を解除
            Call SetEnabledCmd(True)

            ' The success or failure log is chosen by the replying command code; any other code
            ' writes neither.
            If intRet = 0 Then
                Select Case e.CommandCd
                    Case CInt(CMD_S24)
                        Call GclsLogOutput.WriteLogString(1, C_LOGMSG_SET_OK)
                    Case CInt(CMD_S27)
                        Call GclsLogOutput.WriteLogString(1, C_LOGMSG_READ_OK)
                End Select
            Else
                Select Case e.CommandCd
                    Case CInt(CMD_S24)
                        Call GclsLogOutput.WriteLogString(1, C_LOGMSG_SET_NG)
                    Case CInt(CMD_S27)
                        Call GclsLogOutput.WriteLogString(1, C_LOGMSG_READ_NG)
                End Select

            End If

            ''画面設定
            If Not String.IsNullOrEmpty(ErrMsg) Then
                ' Shown only when ErrMsg is set: after every error and after a successful write,
                ' but not after a successful read.
                Call Fnc_DspMsgBox("", intWklng, ErrMsg, String.Empty, String.Empty, Me.Text)
            End If

            'コマンド実行中フラグ解除
            GboolExecFlg = False


            m_clsDataFormat = Nothing

        End Try

    End Sub
#End Region

End Class
