' A Windows Forms MDI child window that searches a range of network nodes and lists the results in
' a grid. From the rows the user ticks, it can send a reset command to each node, open the
' measurement dialog, or write the list to a CSV file. Search inputs are loaded from and saved
' back to GAppSetting, and the search itself runs inside GclsNodeList, which this form polls for
' progress. Ticked rows are copied into GclsNodeList's selected list before a reset or
' measurement, so grid row indexes must still match search result indexes. A reset sends one
' command per node through mFLNSetupTool and waits, pumping messages, until the CmdRecv handler
' sets m_RecvFlg. The search, reset and measurement handlers each turn their outcome into one
' integer result code that the Finally block logs and shows.
Option Explicit On

Imports System.Net
Imports System.IO
Imports System.Text

Public Class mdiNodeList
#Region "定数/変数定義"

  'モジュール名
  Private Const cModuleName As String = "mdiNodeList"

  ''' <summary>
  ''' Start and failure texts for the search, reset, measurement and CSV actions, written at log
  ''' level 1 by the handlers below.
  ''' </summary>
  Private Const C_LOGMSG_SEARCH_S As String = "ﾉｰﾄﾞ検索を実行します。"
  Private Const C_LOGMSG_SEARCH_OK As String = "ﾉｰﾄﾞ検索に成功しました。"
  Private Const C_LOGMSG_SEARCH_NG As String = "ﾉｰﾄﾞ検索に失敗しました。"

  Private Const C_LOGMSG_RESET_S As String = "ﾉｰﾄﾞﾘｾｯﾄを実行します。"
  Private Const C_LOGMSG_RESET_OK As String = "ﾉｰﾄﾞﾘｾｯﾄに成功しました。"
  Private Const C_LOGMSG_RESET_NG As String = "ﾉｰﾄﾞﾘｾｯﾄに失敗しました。"

  Private Const C_LOGMSG_CHECK_S As String = "ﾉｰﾄﾞ測定を開始します。"
  Private Const C_LOGMSG_CHECK_NG As String = "ﾉｰﾄﾞ測定中止しました。"

  Private Const C_LOGMSG_OUTPUT_S As String = "ﾉｰﾄﾞ検索ﾘｽﾄをCSV出力します。"
  Private Const C_LOGMSG_OUTPUT_OK As String = "ﾉｰﾄﾞ検索ﾘｽﾄのCSV出力に成功しました。"
  Private Const C_LOGMSG_OUTPUT_NG As String = "ﾉｰﾄﾞ検索ﾘｽﾄのCSV出力に失敗しました。"

  ''' <summary>
  ''' Column indexes into dgvNodeList. Column 0 is the tick box that marks a node as selected, and
  ''' columns 1 to 14 hold the search result fields. Column 1, the node number, is also read by
  ''' index in Fnc_SelLastSelectNode, and the CSV export starts from it.
  ''' </summary>
  Private Const COL_SELECT_NODE As Integer = 0
  Private Const COL_NODE_NO As Integer = 1
  Private Const COL_NODE_NAME As Integer = 2
  Private Const COL_CLASS_NAME As Integer = 3
  Private Const COL_VENDER_NAME As Integer = 4
  Private Const COL_VENDER_STYLE As Integer = 5
  Private Const COL_UP_STATE As Integer = 6
  Private Const COL_FA_STATE As Integer = 7
  Private Const COL_MY_STATE As Integer = 8
  Private Const COL_COM1_ADRESS As Integer = 9
  Private Const COL_COM1_SIZE As Integer = 10
  Private Const COL_COM2_ADRESS As Integer = 11
  Private Const COL_COM2_SIZE As Integer = 12
  Private Const COL_TOKEN_TIME As Integer = 13
  Private Const COL_MIN_FRAME As Integer = 14

  ''' <summary>
  ''' Command sender used by the reset. Because it is declared WithEvents, each new instance
  ''' assigned in SendCommandReset is wired to mFLNSetupTool_CmdRecv, and assigning Nothing unhooks
  ''' it. A fresh instance is created and closed for every node.
  ''' </summary>
  Private WithEvents mFLNSetupTool As clsFLNSetupTool

  '使用クラス
  Private mClsNetIPInfo As New clsNetIPInfo
  ''' <summary>
  ''' Replaced with a new instance on every reply in mFLNSetupTool_CmdRecv and set to Nothing
  ''' afterwards, so its value between replies is not relied on.
  ''' </summary>
  Private mClsDataFormat As New clsDataFormat 'ｺﾏﾝﾄﾞデータAシリーズ

  '初期値取得済み
  Private mbFormActiveFirst As Boolean = False

  'コマンドパラメータ
  Private m_IPAddress As String      'ノードIPアドレス
  ''' <summary>
  ''' Command code sent by SendCommandReset and included in its failure log; it is set to CMD_S28
  ''' before the node loop.
  ''' </summary>
  Private m_CommandCd As Integer
  ''' <summary>
  ''' Handshake between SendCommandReset and mFLNSetupTool_CmdRecv. It is 0 while a reply is
  ''' awaited, and the handler's Finally block sets it to 1 on success or 9 on any failure. The
  ''' sender's wait loop ends only when the value leaves 0.
  ''' </summary>
  Private m_RecvFlg As Integer
  ''' <summary>
  ''' Index, within GclsNodeList's selected list, of the node currently being reset; written in
  ''' SendCommandReset.
  ''' </summary>
  Private m_NowIndex As Integer

#End Region

#Region "フォームイベント"

  ''' <summary>
  ''' フォームのアクティベート処理
  ''' </summary>
  ''' <param name="sender"></param>
  ''' <param name="e"></param>
  ''' <remarks></remarks>
  Private Sub mdiNodeList_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
    ' Runs its body only on the first activation, loading the saved search settings into the
    ' inputs. mbFormActiveFirst turns True only at the end, so setting chkMyNetwork.Checked here
    ' fires chkMyNetwork_CheckedChanged while the flag is still False. That handler then returns
    ' early instead of reading network addresses or opening the IP selection dialog, and the saved
    ' octets shown here are kept.
    Const cFncName As String = "mdiNodeList_Activated"

    If mbFormActiveFirst = False Then

      ' Blanks the progress labels; the percentage argument is ignored when the first argument is
      ' False.
      SetPrintSearchState(False, 0)

      txtIP1.Text = GAppSetting.strIP1
      txtIP2.Text = GAppSetting.strIP2
      txtIP3.Text = GAppSetting.strIP3
      txtIP4_1.Text = GAppSetting.strIP4_1
      txtIP4_2.Text = GAppSetting.strIP4_2
      ' A stored timeout of 0 is shown as an empty box, which Fnc_ChkSearchParam rejects with
      ' 11008 until a value is entered.
      If GAppSetting.intResTimeOut = 0 Then
        txtTimeOut.Text = String.Empty
      Else
        txtTimeOut.Text = GAppSetting.intResTimeOut.ToString
      End If
      If GAppSetting.intUseMyNetwork = 1 Then
        chkMyNetwork.Checked = True
      Else
        chkMyNetwork.Checked = False
      End If
      SetEnabledIP(Not chkMyNetwork.Checked)
      ' The window starts with an empty grid and with the node command buttons and menu disabled;
      ' only a successful search in cmdSearch_Click enables them.
      dgvNodeList.RowCount = 0
      SetEnabledCmd(False)
      SetEnabledMenu(False)
      mbFormActiveFirst = True
    End If

  End Sub

  ''' <summary>
  ''' フォームのクローズ処理
  ''' </summary>
  ''' <param name="sender"></param>
  ''' <param name="e"></param>
  ''' <remarks></remarks>
  Private Sub mdiNodeList_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
    ' Drops the shared node list and network info, and clears GbDispNodeList, only when that flag
    ' is True; disposing while it is already False leaves the globals as they are.
    Const cFncName As String = "mdiNodeList_Disposed"

    If GbDispNodeList = True Then
      mClsNetIPInfo = Nothing
      GclsNodeList = Nothing
      GbDispNodeList = False
    End If

  End Sub

  ''' <summary>
  ''' フォームのクローズ処理
  ''' </summary>
  ''' <param name="sender"></param>
  ''' <param name="e"></param>
  ''' <remarks></remarks>
  Private Sub mdiNodeList_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    ' Cancels a close requested by the user, so the window stays open. Closes with any other
    ' CloseReason, such as the parent form closing or application shutdown, go through.
    Const cFncName As String = "mdiNodeList_FormClosing"

    Select Case e.CloseReason

      Case CloseReason.UserClosing

        e.Cancel = True

      Case Else

        e.Cancel = False

    End Select

  End Sub

  ''' <summary>
  ''' フォームのオープン処理
  ''' </summary>
  ''' <param name="sender "></param>
  ''' <param name="e"></param>
  ''' <remarks></remarks>
  Private Sub mdiNodeList_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    ' Pins the window to the top-left corner at a fixed size. It then creates the shared
    ' GclsNodeList that search, reset and measurement all use; the Disposed handler clears it.
    Const cFncName As String = "mdiNodeList_Load"

    Me.StartPosition = FormStartPosition.Manual
    Me.Location = New Point(0, 0)
    Me.Size = New Size(994, 666)

    'ﾉｰﾄﾞ検索用クラスのｲﾝｽﾀﾝｽを作成
    GclsNodeList = New clsNodeList

  End Sub

  ''' <summary>
  ''' ﾉｰﾄﾞのｽﾃｰｸｽ測定ボタン押下
  ''' </summary>
  ''' <param name="sender"></param>
  ''' <param name="e"></param>
  ''' <remarks></remarks>
  Private Sub cmdCheckState_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCheckState.Click
    ' Decides the measurement mode before opening frmNodeCheck. When a last measurement time is
    ' recorded, mode 0 is kept only if the ticked nodes match the saved ones, or the user agrees
    ' to reselect them and all are still in the grid. Otherwise the user must confirm a forced
    ' release, which sets mode 1, or the action stops. With no recorded time, mode 1 is used
    ' directly, and mode 1 with nothing ticked ends with 11002.
    Const cFncName As String = "cmdCheckState_Click"

    Dim intRtn As Integer
    Dim intIdx As Integer
    Dim styleCd As Integer
    Dim strMsg1 As String = String.Empty
    Dim strMsg2 As String = String.Empty
    Dim strMsg3 As String = String.Empty
    Dim intResult As Integer = 0
    Dim intSelCount As Integer = 0

    Try

      GclsLogOutput.WriteLogString(1, C_LOGMSG_CHECK_S)

      '選択されているﾉｰﾄﾞ数を取得
      For intIdx = 0 To dgvNodeList.RowCount - 1
        If dgvNodeList.Item(COL_SELECT_NODE, intIdx).Value = True Then
          intSelCount += 1
        End If
      Next intIdx

      '選択ﾉｰﾄﾞを取込
      Call SetSelNodeList()

      ' The ticks were counted, then copied into the selected list, so Fnc_ChkLastSelectNode
      ' compares the current ticks with the saved list. intSelCount keeps the user's own count
      ' even after a previous selection is restored.
      If intResult = 0 Then

        ' TimeSerial(0, 0, 0) marks that no previous measurement is recorded; the success path
        ' writes it back when mode 1 is chosen.
        If Not GAppSetting.dateLastCheckDate = TimeSerial(0, 0, 0) Then
          '前回測定日時がある場合

          '測定ﾓｰﾄﾞを指定なし
          GintCheckNodeMode = 0
          '選択されている前回と同じﾉｰﾄﾞかチェック
          intRtn = Fnc_ChkLastSelectNode()

          ' Only results 2 (the counts differ) and 3 (a saved node is not selected) prompt the
          ' user. Results 0 (same set) and 1 (no saved list) fall through with mode 0 and no
          ' prompt.
          If intRtn > 1 Then

            strMsg1 = "手動測定中ですが、前回と同じﾉｰﾄﾞが選択されていません。" & vbCrLf & _
                      "前回選択ﾉｰﾄﾞ:"
            strMsg2 = GAppSetting.strSelectNodeList
            strMsg3 = vbCrLf & "前回と同じﾉｰﾄﾞを選択しますか？"

            styleCd = MsgBoxStyle.YesNo + MsgBoxStyle.Critical + MsgBoxStyle.DefaultButton2
            intRtn = Fnc_DspMsgBox("", styleCd, strMsg1, strMsg2, strMsg3, Me.Text)

            If intRtn = MsgBoxResult.Yes Then
              '前回と同じを選択する場合

              '最終選択ﾉｰﾄﾞを選択
              intRtn = Fnc_SelLastSelectNode()

              ' On 0, the selected list now holds the saved nodes in their saved order and mode
              ' stays 0, while the grid's tick boxes are not changed to match. A nonzero result
              ' means the saved list is empty or one of its nodes is missing from the grid; on 3,
              ' the list is left partly filled.
              If intRtn <> 0 Then
                '前回測定したノードがﾉｰﾄﾞ一覧にない場合

                strMsg1 = "ﾉｰﾄﾞﾘｽﾄにない為、前回と同じﾉｰﾄﾞが選択できません。" & vbCrLf & _
                          "手動測定ﾓｰﾄﾞを強制解除してよろしいですか？" & vbCrLf & _
                          "※ 各ﾉｰﾄﾞに終了通知は送られません。"
                strMsg2 = String.Empty
                strMsg3 = String.Empty
                styleCd = MsgBoxStyle.YesNo + MsgBoxStyle.Critical + MsgBoxStyle.DefaultButton2
                intRtn = Fnc_DspMsgBox("", styleCd, strMsg1, "", "", Me.Text)

                If intRtn = MsgBoxResult.Yes Then
                  '手動測定中を解除する場合

                  GintCheckNodeMode = 1
                  ' After forcing mode 1, the partly restored selection is replaced again by the
                  ' user's own ticks; with no ticks the action stops with 11002.
                  If intSelCount = 0 Then
                    'ノードが１件も選択されていない場合

                    '中止にする
                    intResult = 11002
                  Else
                    '最終選択ﾉｰﾄﾞを選択
                    Call SetSelNodeList()
                  End If

                Else
                  '処理を中止する場合

                  Throw New StopCheckNodeException(98, "測定を中止しました。")

                End If

              End If

            Else
              '前回と同じを選択しない場合

              '手動測定中を解除するか確認
              strMsg1 = "手動測定ﾓｰﾄﾞを強制解除してよろしいですか？" & vbCrLf & _
                        "※ 各ﾉｰﾄﾞに終了通知は送られません。"
              strMsg2 = String.Empty
              strMsg3 = String.Empty
              styleCd = MsgBoxStyle.YesNo + MsgBoxStyle.Critical + MsgBoxStyle.DefaultButton2

              intRtn = Fnc_DspMsgBox("", styleCd, strMsg1, "", "", Me.Text)

              If intRtn = MsgBoxResult.Yes Then

                GintCheckNodeMode = 1
                If intSelCount = 0 Then
                  '中止にする
                  intResult = 11002
                End If

              Else

                Throw New StopCheckNodeException(99, "測定を中止しました。")

              End If

            End If

          End If

        Else
          '前回測定日時がない場合

          '測定ﾓｰﾄﾞを手動にする
          GintCheckNodeMode = 1
          If intSelCount = 0 Then
            '中止にする
            intResult = 11002
          End If
        End If

      End If

    Catch ex As StopCheckNodeException
      ' A user cancel (98 or 99) clears the texts. The Finally block then logs the failure but
      ' shows no message box, because no case there sets strMsg1 for these codes.
      intResult = ex.OrgResult
      strMsg1 = String.Empty
      strMsg2 = String.Empty
    Catch ex As Exception
      intResult = 10001
      strMsg2 = ex.Message
    Finally

      '実行成功時
      If intResult = 0 Then

        ' Mode 1 clears the recorded last measurement time before the measurement dialog opens.
        If GintCheckNodeMode = 1 Then
          '前回測定時を破棄
          GAppSetting.dateLastCheckDate = TimeSerial(0, 0, 0)
        End If
        ' The dialog is modal, so this handler continues only after it closes. It is disposed
        ' explicitly because ShowDialog does not dispose the form on close.
        Dim frmNodeCheck As New frmNodeCheck
        frmNodeCheck.ShowDialog()
        frmNodeCheck.Dispose()
      Else

        '実行中止時
        styleCd = MsgBoxStyle.Critical

        Select Case intResult
          Case 10001
            strMsg1 = "続行不能な異常が発生した為、処理を中止しました。"
            GclsLogOutput.WriteLogString(2, cModuleName & "." & cFncName & " " & strMsg2)
          Case 11002
            strMsg1 = "対象のﾉｰﾄﾞのﾁｪｯｸをしてください。"
        End Select

        GclsLogOutput.WriteLogString(1, C_LOGMSG_CHECK_NG)

        If Not String.IsNullOrEmpty(strMsg1) Then

          Call Fnc_DspMsgBox("", styleCd, strMsg1, "", "", Me.Text)

        End If

      End If

    End Try

  End Sub

  ''' <summary>
  ''' ノードのリセットを行う
  ''' </summary>
  ''' <param name="sender"></param>
  ''' <param name="e"></param>
  ''' <remarks></remarks>
  Private Sub cmdReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReset.Click
    ' Sends the reset command to every ticked node; at least one tick is required, otherwise the
    ' result is 11002. The ticks are copied into the selected list, and the search inputs and node
    ' commands are disabled while SendCommandReset runs. The Finally block restores only the
    ' search inputs, search button and CSV button. After a reset that passed the tick check, the
    ' node command buttons stay disabled until a search succeeds.
    Const cFncName As String = "cmdReset_Click"

    Dim strMsg1 As String = String.Empty
    Dim strMsg2 As String = String.Empty
    Dim strMsg3 As String = String.Empty
    Dim intResult As Integer = 0
    Dim intIdx1 As Integer
    Dim intSelCount As Integer

    Try

      'ﾛｸﾞ書込
      GclsLogOutput.WriteLogString(1, C_LOGMSG_RESET_S)

      intSelCount = 0
      For intIdx1 = 0 To dgvNodeList.RowCount - 1
        If dgvNodeList.Item(COL_SELECT_NODE, intIdx1).Value = True Then
          intSelCount += 1
        End If
      Next intIdx1

      If intSelCount = 0 Then

        intResult = 11002

      Else
        '選択ﾉｰﾄﾞを取込
        Call SetSelNodeList()

      End If

      If intResult = 0 Then
        'ﾏｳｽについているｺﾝﾊﾟｼﾞｯｸｶｰｿﾙを回転中にする
        MouseOFF()

        cmdSearch.Enabled = False
        cmdOutputCSV.Enabled = False
        SetEnabledSearchParam(False)

        SetEnabledCmd(False)
      End If

      ' SendCommandReset stops at the first node that fails, so later nodes in the selected list
      ' get no reset. Its error text returns in strMsg2 and is logged under 10001 in the Finally
      ' block.
      If intResult = 0 Then

        '実行
        intResult = SendCommandReset(strMsg2)

      End If

    Catch ex As Exception

      intResult = 10001
      strMsg2 = ex.Message

    Finally

      'ﾏｳｽについているｺﾝﾊﾟｼﾞｯｸｶｰｿﾙを元に戻す
      MouseON()

      cmdSearch.Enabled = True
      cmdOutputCSV.Enabled = True
      SetEnabledSearchParam(True)
      If intResult = 0 Then

        GclsLogOutput.WriteLogString(1, C_LOGMSG_RESET_OK)

        Call Fnc_DspMsgBox("", MsgBoxStyle.Information, "ﾉｰﾄﾞのﾘｾｯﾄを実行しました。しばらく待った後、検索してください。", "", "", Me.Text)

      Else
        Select Case intResult
          Case 10001
            strMsg1 = "続行不能な異常が発生した為、処理を中止しました。"
            GclsLogOutput.WriteLogString(2, cModuleName & "." & cFncName & " " & strMsg2)
          Case 11002
            strMsg1 = "対象のﾉｰﾄﾞのﾁｪｯｸをしてください。"
        End Select

        GclsLogOutput.WriteLogString(1, C_LOGMSG_RESET_NG)

        Call Fnc_DspMsgBox("", MsgBoxStyle.Critical, strMsg1, "", "", Me.Text)

      End If

    End Try

  End Sub

  ''' <summary>
  ''' 一覧一括選択
  ''' </summary>
  ''' <param name="sender"></param>
  ''' <param name="e"></param>
  ''' <remarks></remarks>
  Private Sub cmdAllSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAllSelect.Click
    ' Ticks every row. Only the grid changes; the selected list in GclsNodeList is rebuilt from
    ' the ticks later, when a reset or measurement runs.
    Const cFncName As String = "cmdAllSelect_Click"

    Dim intIdx As Integer

    For intIdx = 0 To dgvNodeList.RowCount - 1
      dgvNodeList.Item(COL_SELECT_NODE, intIdx).Value = True
    Next

  End Sub

  ''' <summary>
  ''' 一覧一括解除
  ''' </summary>
  ''' <param name="sender"></param>
  ''' <param name="e"></param>
  ''' <remarks></remarks>
  Private Sub cmdAllOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAllOut.Click
    ' Clears every tick; like the select-all handler, it changes only the grid.
    Const cFncName As String = "cmdAllOut_Click"

    Dim intIdx As Integer

    For intIdx = 0 To dgvNodeList.RowCount - 1
      dgvNodeList.Item(COL_SELECT_NODE, intIdx).Value = False
    Next

  End Sub

  ''' <summary>
  ''' CSV出力ボタン押下
  ''' </summary>
  ''' <param name="sender"></param>
  ''' <param name="e"></param>
  ''' <remarks></remarks>
  Private Sub cmdOutputCSV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOutputCSV.Click
    ' Asks for a file name and writes the grid through Fnc_OutputCsv; an empty grid only produces
    ' a warning. ShowDialog's result is compared as an integer, where 1 is DialogResult.OK and 2
    ' is Cancel. Any result other than OK writes nothing.
    Const cFncName As String = "cmdOutputCSV_Click"

    Dim intRtn As Integer
    Dim intResult As Integer
    Dim strMsg As String = String.Empty
    Dim strErrMsg As String = String.Empty
    Dim strFileName As String = String.Empty

    If dgvNodeList.RowCount > 0 Then
      With SaveFileDialog

        'ﾀｲﾄﾙ設定
        .Title = "ノード一覧CSV出力"
        'ファイル名設定
        .DefaultExt = "CSV"
        'ファイルフィルタ
        .Filter = "CSVﾌｧｲﾙ (*.CSV)|*.CSV|すべて (*.*)|*.*"
        'デフォルトファイル名
        .FileName = "ノード一覧"

        'ﾌﾞﾗｳｻﾞ起動
        intRtn = .ShowDialog()

        Select Case intRtn

          Case 1
            GclsLogOutput.WriteLogString(1, C_LOGMSG_OUTPUT_S)

            'ﾌｧｲﾙ名を取得
            strFileName = .FileName

            ' The wait cursor covers only the file write. MouseON runs on both outcomes because
            ' Fnc_OutputCsv returns a code instead of throwing.
            MouseOFF()

            'csvファイルの作成
            intResult = Fnc_OutputCsv(strFileName, strErrMsg)

            'ﾏｳｽについているｺﾝﾊﾟｼﾞｯｸｶｰｿﾙを元に戻す
            MouseON()

            If intResult <> 0 Then

              strMsg = "CSVﾌｧｲﾙ出力に失敗しました。" & vbCrLf & _
                      "[ﾌｧｲﾙ名:" & strFileName & "]"

              ' When there is error text, two line breaks end the summary to set it apart from
              ' strErrMsg, which is passed as the next message part.
              If Not String.IsNullOrEmpty(strErrMsg) Then
                strMsg = strMsg & vbCrLf & vbCrLf
              End If

              Call GclsLogOutput.WriteLogString(2,
                      cModuleName & "." & cFncName & " CSVﾌｧｲﾙ出力失敗" & "[ﾌｧｲﾙ名:" & strFileName & "]" & strErrMsg)

              GclsLogOutput.WriteLogString(1, C_LOGMSG_OUTPUT_NG)

              intRtn = Fnc_DspMsgBox("", MsgBoxStyle.Critical, strMsg, strErrMsg, "", Me.Text)

            Else
              strMsg = "ﾌｧｲﾙ出力に成功しました。" & vbCrLf & _
                      "[ﾌｧｲﾙ名:" & strFileName & "]"
              GclsLogOutput.WriteLogString(1, "ﾉｰﾄﾞ検索ﾘｽﾄのCSV出力に成功しました。 [ﾌｧｲﾙ名:" & strFileName & "]")

              intRtn = Fnc_DspMsgBox("", MsgBoxStyle.Information, strMsg, "", "", Me.Text)

            End If

          Case 2

          Case Else


        End Select

      End With

    Else
      strMsg = "ノードが0件です。検索を実行してください。"

      intRtn = Fnc_DspMsgBox("", MsgBoxStyle.Exclamation, strMsg, "", "", Me.Text)

      Exit Sub

    End If

  End Sub

  ''' <summary>
  ''' 自ネットワークチェックボックスの値が変わった場合
  ''' </summary>
  ''' <param name="sender"></param>
  ''' <param name="e"></param>
  ''' <remarks></remarks>
  Private Sub chkMyNetwork_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMyNetwork.CheckedChanged
    ' When ticked after the first activation, fills the first three octet boxes from mClsNetIPInfo
    ' and clears the two last-octet boxes. Count is used as an upper index: -1 means no address,
    ' so the tick is undone; 0 means exactly one, which is used directly. Larger values open
    ' frmSelectIP for the user to pick one, and cancelling that dialog undoes the tick.
    Const cFncName As String = "chkMyNetwork_CheckedChanged"

    Dim intUBound As Integer

    If chkMyNetwork.Checked = True Then

      If mbFormActiveFirst = False Then

        Exit Sub

      End If

      intUBound = mClsNetIPInfo.Count

      If intUBound = -1 Then

        Call Fnc_DspMsgBox("", MsgBoxStyle.Critical, "ﾈｯﾄﾜｰｸｱﾄﾞﾚｽが設定されていません。", "", "", Me.Text)
        ' Unticking here re-enters this handler through CheckedChanged, whose Else branch enables
        ' the octet boxes again.
        chkMyNetwork.Checked = False

        Exit Sub
      ElseIf intUBound = 0 Then
        txtIP1.Text = Trim(mClsNetIPInfo(0))
        txtIP2.Text = Trim(mClsNetIPInfo.IP2(0))
        txtIP3.Text = Trim(mClsNetIPInfo.IP3(0))
        txtIP4_1.Text = String.Empty
        txtIP4_2.Text = String.Empty

      Else
        Dim frmNewIP As New frmSelectIP

        frmNewIP.ShowDialog()

        If frmNewIP.DialogResult = Windows.Forms.DialogResult.OK Then
          txtIP1.Text = Trim(frmNewIP.GstrIP1)
          txtIP2.Text = Trim(frmNewIP.GstrIP2)
          txtIP3.Text = Trim(frmNewIP.GstrIP3)
          txtIP4_1.Text = String.Empty
          txtIP4_2.Text = String.Empty
        Else
          chkMyNetwork.Checked = False
        End If
        frmNewIP.Dispose()

      End If

      ' After a successful fill, the first three boxes are locked; SetEnabledSearchParam keeps
      ' them locked for as long as the box stays ticked.
      SetEnabledIP(Not chkMyNetwork.Checked)

    Else
      SetEnabledIP(True)

    End If

  End Sub

  ''' <summary>
  ''' Enter moves focus forward to the next tab stop, wrapping past the last one.
  ''' </summary>
  Private Sub chkMyNetwork_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles chkMyNetwork.KeyDown
    Const cFncName As String = "chkMyNetwork_KeyDown"

    If e.KeyCode = Keys.Enter Then

      Call Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
    End If

  End Sub

  ''' <summary>
  ''' Covers only the first three octet boxes. SetEnabledSearchParam sets the two last-octet boxes
  ''' separately, since chkMyNetwork never locks them.
  ''' </summary>
  Private Sub SetEnabledIP(ByVal pBool As Boolean)
    Const cFncName As String = "SetEnabledIP"

    txtIP1.Enabled = pBool
    txtIP2.Enabled = pBool
    txtIP3.Enabled = pBool

  End Sub

  ''' <summary>
  ''' 検索
  ''' </summary>
  ''' <param name="sender"></param>
  ''' <param name="e"></param>
  ''' <remarks></remarks>
  Private Sub cmdSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSearch.Click
    ' Validates the inputs, saves them to GAppSetting, starts the search in GclsNodeList and polls
    ' it until done, then fills the grid. GboolExecFlg stays True for the whole run and is reset
    ' in the Finally block. Searching is refused with 11009 while GbDispIOAssign, GbDispConfig,
    ' GbDispSendRecive or GbDispComAssign is True.
    Const cFncName As String = "cmdSearch_Click"

    Dim intRtn As Integer
    Dim intIdx As Integer
    Dim intress As Integer
    Dim styleCd As Integer
    Dim strMsg As String = String.Empty
    Dim strMsg2 As String = String.Empty
    Dim strMsg3 As String = String.Empty
    Dim intResult As Integer = 0

    GboolExecFlg = True

    Try

      'ﾛｸﾞ書込
      GclsLogOutput.WriteLogString(1, C_LOGMSG_SEARCH_S)

      'パラメータ判定
      intResult = Fnc_ChkSearchParam(strMsg2)

      If intResult = 0 Then

        If GbDispIOAssign = True Or GbDispConfig = True Or GbDispSendRecive = True Or GbDispComAssign = True Then
          '各画面を表示中の場合

          intResult = 11009

        End If

      End If

      If intResult = 0 Then

        GAppSetting.strIP1 = txtIP1.Text.Trim
        GAppSetting.strIP2 = txtIP2.Text.Trim
        GAppSetting.strIP3 = txtIP3.Text.Trim
        GAppSetting.strIP4_1 = txtIP4_1.Text.Trim
        GAppSetting.strIP4_2 = txtIP4_2.Text.Trim
        If chkMyNetwork.Checked = True Then
          GAppSetting.intUseMyNetwork = 1
        Else
          GAppSetting.intUseMyNetwork = 0
        End If
        ' This is an implicit String to Integer conversion; Fnc_ChkSearchParam has already
        ' required a numeric value from 100 to 30000.
        GAppSetting.intResTimeOut = txtTimeOut.Text
      End If


      If intResult = 0 Then
        'ﾏｳｽについているｺﾝﾊﾟｼﾞｯｸｶｰｿﾙを回転中にする
        MouseOFF()

        cmdSearch.Enabled = False
        cmdOutputCSV.Enabled = False
        ' Clearing the grid before the search means a failed search leaves it empty. In that case
        ' the Finally block also leaves the node commands and menu disabled.
        dgvNodeList.RowCount = 0
        SetEnabledSearchParam(False)
        SetEnabledCmd(False)
        SetEnabledMenu(False)
        SetPrintSearchState(True)

      End If

      If intResult = 0 Then
        '各情報の設定

        GclsNodeList.IP1 = GAppSetting.strIP1
        GclsNodeList.IP2 = GAppSetting.strIP2
        GclsNodeList.IP3 = GAppSetting.strIP3
        GclsNodeList.IP4_1 = GAppSetting.strIP4_1
        GclsNodeList.IP4_2 = GAppSetting.strIP4_2
        GclsNodeList.TimeOut = GAppSetting.intResTimeOut

        ' A nonzero return means the search did not start, and the code is passed through as the
        ' result. Codes that nothing else in this method sets, such as 11011, can only come from
        ' this call.
        intRtn = GclsNodeList.SearchNodeList(strMsg2)

        If intRtn = 0 Then

          '検索開始
          intress = 0

          ' Polls progress every 10 ms and keeps the window painting with DoEvents; the loop ends
          ' only when SearchState reaches 100 or more. The search button, inputs, node commands
          ' and menu were disabled above, so those controls cannot start another action during the
          ' loop.
          Do While intress < 100
            intress = GclsNodeList.SearchState
            SetPrintSearchState(True, intress)
            Threading.Thread.Sleep(10)
            Application.DoEvents()
          Loop

          ' A NodeListCountA of -1 is reported as no node found (11004); any other value is used
          ' as the row count.
          If GclsNodeList.NodeListCountA = -1 Then

            intResult = 11004

          End If

        Else
          '検索パラメータ不正
          intResult = intRtn

        End If

      End If

      If intResult = 0 Then

        'Grid出力
        dgvNodeList.RowCount = GclsNodeList.NodeListCountA

        For intIdx = 0 To GclsNodeList.NodeListCountA - 1

          dgvNodeList.Item(COL_SELECT_NODE, intIdx).Value = False
          dgvNodeList.Item(COL_NODE_NO, intIdx).Value = GclsNodeList.NodeNoA(intIdx)
          dgvNodeList.Item(COL_NODE_NAME, intIdx).Value = GclsNodeList.NodeNameA(intIdx)
          dgvNodeList.Item(COL_CLASS_NAME, intIdx).Value = GclsNodeList.ClassNameA(intIdx)
          dgvNodeList.Item(COL_VENDER_NAME, intIdx).Value = GclsNodeList.VenderNameA(intIdx)
          dgvNodeList.Item(COL_VENDER_STYLE, intIdx).Value = GclsNodeList.VenderStyleA(intIdx)
          dgvNodeList.Item(COL_UP_STATE, intIdx).Value = GclsNodeList.UpStateA(intIdx)
          dgvNodeList.Item(COL_FA_STATE, intIdx).Value = GclsNodeList.FAStateA(intIdx)
          dgvNodeList.Item(COL_MY_STATE, intIdx).Value = GclsNodeList.MyStateA(intIdx)
          dgvNodeList.Item(COL_COM1_ADRESS, intIdx).Value = GclsNodeList.Com1AdressA(intIdx)
          dgvNodeList.Item(COL_COM1_SIZE, intIdx).Value = GclsNodeList.Com1SizeA(intIdx)
          dgvNodeList.Item(COL_COM2_ADRESS, intIdx).Value = GclsNodeList.Com2AdressA(intIdx)
          dgvNodeList.Item(COL_COM2_SIZE, intIdx).Value = GclsNodeList.Com2SizeA(intIdx)
          dgvNodeList.Item(COL_TOKEN_TIME, intIdx).Value = GclsNodeList.TokenHoldTimeA(intIdx)
          dgvNodeList.Item(COL_MIN_FRAME, intIdx).Value = GclsNodeList.MinFrameA(intIdx)

        Next intIdx
      End If

    Catch ex As Exception
      intResult = 10001
      strMsg2 = ex.Message
    Finally

      'ﾏｳｽについているｺﾝﾊﾟｼﾞｯｸｶｰｿﾙを元に戻す
      MouseON()

      cmdSearch.Enabled = True
      cmdOutputCSV.Enabled = True
      SetEnabledSearchParam(True)
      SetPrintSearchState(False)
      ' Only a successful search enables the node commands and menu. A failure after the grid was
      ' cleared leaves them disabled, while a validation failure leaves them as they were.
      If intResult = 0 Then
        SetEnabledCmd(True)
        SetEnabledMenu(True)

        GclsLogOutput.WriteLogString(1, "ﾉｰﾄﾞ検索に成功しました。 検索ﾉｰﾄﾞ数=" & GclsNodeList.NodeListCountA.ToString)

      Else

        styleCd = MsgBoxStyle.Critical
        ' Maps the result to a message. Codes 11101 to 11105 name the failing octet box and 11106
        ' names the timeout range, with the same texts the Leave handlers show.
        Select Case intResult
          Case 10001
            strMsg = "続行不能な異常が発生した為、処理を中止しました。"
            GclsLogOutput.WriteLogString(2, cModuleName & "." & cFncName & " " & strMsg2)
          Case 11001
            strMsg = "検索ﾈｯﾄﾜｰｸに値を入力してください。"
          Case 11004
            strMsg = "ﾉｰﾄﾞが見つかりませんでした。"
          Case 11008
            strMsg = "応答ﾀｲﾑｱｳﾄに値を入力してください。"
          Case 11009
            strMsg = "IO割付設定画面、ｺﾝﾌｨｷﾞｭﾚｰｼｮﾝ設定画面、汎用ｺﾏﾝﾄﾞ送受信画面、ｺﾓﾝﾒﾓﾘ割付状況画面" & vbCrLf & _
                     "の表示中は検索できません。再検索する場合、各画面を終了してください。"
          Case 11011
            strMsg = "ﾉｰﾄﾞ検索は既に実行中です。"
          Case 11101
            strMsg = "検索ﾈｯﾄﾜｰｸの1番目の項目が範囲外の値です。" & vbCrLf & "1～254の範囲で入力してください。"
          Case 11102
            strMsg = "検索ﾈｯﾄﾜｰｸの2番目の項目が範囲外の値です。" & vbCrLf & "0～254の範囲で入力してください。"
          Case 11103
            strMsg = "検索ﾈｯﾄﾜｰｸの3番目の項目が範囲外の値です。" & vbCrLf & "0～254の範囲で入力してください。"
          Case 11104
            strMsg = "検索ﾈｯﾄﾜｰｸの4番目の項目が範囲外の値です。" & vbCrLf & "1～254の範囲で入力してください。"
          Case 11105
            strMsg = "検索ﾈｯﾄﾜｰｸの5番目の項目が範囲外の値です。" & vbCrLf & "1～254の範囲で入力してください。"
          Case 11106
            strMsg = "応答ﾀｲﾑｱｳﾄが範囲外の値です。" & vbCrLf & "100～30000の範囲で入力してください。"
        End Select

        GclsLogOutput.WriteLogString(1, C_LOGMSG_SEARCH_NG)

        Call Fnc_DspMsgBox("", styleCd, strMsg, "", "", Me.Text)

      End If

      GboolExecFlg = False

    End Try

  End Sub

  ''' <summary>
  ''' Enables or disables the four buttons that act on the list: tick all, untick all, reset and
  ''' measurement.
  ''' </summary>
  Private Sub SetEnabledCmd(ByVal pBool As Boolean)
    Const cFncName As String = "SetEnabledCmd"

    cmdAllSelect.Enabled = pBool
    cmdAllOut.Enabled = pBool
    cmdReset.Enabled = pBool
    cmdCheckState.Enabled = pBool

  End Sub

  ''' <summary>
  ''' With chkMyNetwork ticked, the first three octet boxes stay disabled even when pBool is True,
  ''' because their values came from the chosen network address. The check box, the timeout box and
  ''' the last-octet boxes simply follow pBool.
  ''' </summary>
  Private Sub SetEnabledSearchParam(ByVal pBool As Boolean)
    Const cFncName As String = "SetEnabledSearchParam"


    chkMyNetwork.Enabled = pBool
    txtTimeOut.Enabled = pBool

    If chkMyNetwork.Checked = True Then
      SetEnabledIP(False)
    Else
      SetEnabledIP(pBool)
    End If

    txtIP4_1.Enabled = pBool
    txtIP4_2.Enabled = pBool

  End Sub

  ''' <summary>
  ''' pPercent is formatted with "#0", so 37 shows as "37%" and 0 as "0%".
  ''' </summary>
  Private Sub SetPrintSearchState(ByVal pBool As Boolean, Optional ByVal pPercent As Integer = 0)
    Const cFncName As String = "SetPrintSearchState"

    If pBool = True Then
      lblSearchState.Text = "※※※　ノード検索中　※※※"
      lblShinchoku.Text = "進捗："
      lblSearchPer.Text = Format(pPercent, "#0") & "%"
    Else

      lblSearchState.Text = String.Empty
      lblShinchoku.Text = String.Empty
      lblSearchPer.Text = String.Empty

    End If

  End Sub

  ''' <summary>
  ''' Checks the five octet boxes in order and then the timeout, stopping at the first failure and
  ''' returning its code, or 0 when all pass. ChkInputIP's first argument is 1 for the boxes whose
  ''' messages give a 1–254 range and 0 for the 0–254 ones. A return of 1 fails the first three
  ''' boxes with 11001 but is accepted for the last-octet boxes. Any other nonzero value gives that
  ''' box's range error.
  ''' </summary>
  Private Function Fnc_ChkSearchParam(ByRef pErrMsg As String) As Integer
    Const cFncName As String = "Fnc_ChkSearchParam"

    Dim intResult As Integer = 0
    Dim intRtn As Integer = 0
    Dim intIP4_1 As Integer = 0
    Dim intIP4_2 As Integer = 0


    Try

      'パラメータ判定
      If intResult = 0 Then

        'IP1の判定
        intRtn = ChkInputIP(1, txtIP1.Text)

        Select Case intRtn
          Case 0

          Case 1
            intResult = 11001
          Case Else
            intResult = 11101
        End Select

      End If

      If intResult = 0 Then

        intRtn = ChkInputIP(0, txtIP2.Text)

        Select Case intRtn
          Case 0

          Case 1
            intResult = 11001
          Case Else
            intResult = 11102
        End Select

      End If

      If intResult = 0 Then

        intRtn = ChkInputIP(0, txtIP3.Text)

        Select Case intRtn
          Case 0

          Case 1
            intResult = 11001
          Case Else
            intResult = 11103
        End Select

      End If

      ' A result of 0 or 1 is remembered so that the block below can fill one end of the range
      ' from the other.
      If intResult = 0 Then

        intRtn = ChkInputIP(1, txtIP4_1.Text)

        Select Case intRtn
          Case 0, 1
            intIP4_1 = intRtn
          Case Else
            intResult = 11104
        End Select

      End If

      If intResult = 0 Then

        intRtn = ChkInputIP(1, txtIP4_2.Text)

        Select Case intRtn
          Case 0, 1
            intIP4_2 = intRtn
          Case Else
            intResult = 11105
        End Select

      End If

      'タイムアウト判定
      If intResult = 0 Then

        ' An empty box gives 11008, and non-numeric text or a value outside 100–30000 gives 11106.
        ' Text such as "150.6" passes IsNumeric, and CInt rounds it to 151. A numeric value too
        ' large for Integer makes CInt throw, which the Catch turns into 9.
        If String.IsNullOrEmpty(txtTimeOut.Text) Then

          intResult = 11008

        Else

          If IsNumeric(txtTimeOut.Text) = True Then

            If CInt(txtTimeOut.Text) < 100 Or CInt(txtTimeOut.Text) > 30000 Then

              intResult = 11106

            End If

          Else

            intResult = 11106

          End If

        End If

      End If

      ' When exactly one last-octet box returned 1, it takes the other box's text. For example, if
      ' the first returned 1 and the second holds "20", both end up "20". When both returned 1,
      ' neither box changes.
      If intResult = 0 Then
        'Enable判定

        If intIP4_1 = 1 And intIP4_2 = 0 Then

          txtIP4_1.Text = txtIP4_2.Text

        ElseIf intIP4_1 = 0 And intIP4_2 = 1 Then

          txtIP4_2.Text = txtIP4_1.Text

        End If

      End If

    Catch ex As Exception

      ' Any exception ends validation with 9, and the exception text is logged at level 2.
      intResult = 9
      pErrMsg = ex.Message

      GclsLogOutput.WriteLogString(2, cModuleName & "." & cFncName & " " & pErrMsg)

    End Try

    Return intResult

  End Function

  ''' <summary>
  ''' Shared by the five octet boxes and the timeout box: Enter moves focus to the next tab stop.
  ''' </summary>
  Private Sub txtIP1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtIP1.KeyDown, txtIP2.KeyDown, txtIP3.KeyDown, txtIP4_1.KeyDown, txtIP4_2.KeyDown, txtTimeOut.KeyDown
    Const cFncName As String = "txtIP1_KeyDown"

    If e.KeyCode = Keys.Enter Then

      Call Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
    End If

  End Sub


  ''' <summary>
  ''' Shared Leave check for the five octet boxes; the box name picks the ChkInputIP mode the same
  ''' way Fnc_ChkSearchParam does. An accepted non-empty value is rewritten through CInt, so "007"
  ''' becomes "7". A range error shows that box's message and returns focus to it.
  ''' </summary>
  Private Sub txtIP1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtIP1.Leave, txtIP2.Leave, txtIP3.Leave, txtIP4_1.Leave, txtIP4_2.Leave
    Const cFncName As String = "txtIP1_Leave"

    Dim intResult As Integer
    Dim strMsg As String = String.Empty
    Dim intPart As Integer

    Select Case CType(sender, TextBox).Name
      Case "txtIP1", "txtIP4_1", "txtIP4_2"
        intPart = 1
      Case "txtIP2", "txtIP3"
        intPart = 0
    End Select

    intResult = ChkInputIP(intPart, sender.Text)

    Select Case intResult
      Case 0, 1
        If Not String.IsNullOrEmpty(sender.Text) Then
          sender.Text = CInt(sender.text).ToString
        End If
      Case 2, 3
        Select Case CType(sender, TextBox).Name
          Case "txtIP1"
            strMsg = "検索ﾈｯﾄﾜｰｸの1番目の項目が範囲外の値です。" & vbCrLf & "1～254の範囲で入力してください。"
          Case "txtIP2"
            strMsg = "検索ﾈｯﾄﾜｰｸの2番目の項目が範囲外の値です。" & vbCrLf & "0～254の範囲で入力してください。"
          Case "txtIP3"
            strMsg = "検索ﾈｯﾄﾜｰｸの3番目の項目が範囲外の値です。" & vbCrLf & "0～254の範囲で入力してください。"
          Case "txtIP4_1"
            strMsg = "検索ﾈｯﾄﾜｰｸの4番目の項目が範囲外の値です。" & vbCrLf & "1～254の範囲で入力してください。"
          Case "txtIP4_2"
            strMsg = "検索ﾈｯﾄﾜｰｸの5番目の項目が範囲外の値です。" & vbCrLf & "1～254の範囲で入力してください。"
        End Select

        Call Fnc_DspMsgBox("", MsgBoxStyle.Critical, strMsg, "", "", Me.Text)

        sender.Focus()

    End Select

  End Sub

  ''' <summary>
  ''' Applies the same range rule as Fnc_ChkSearchParam, except that an empty box (1) passes
  ''' silently here and is rejected only at search time with 11008. Non-numeric (2) and out-of-range
  ''' (3) values both show one message and return focus to the box.
  ''' </summary>
  Private Sub txtTimeOut_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTimeOut.Leave
    Const cFncName As String = "txtTimeOut_Leave"

    Dim intResult As Integer
    Dim strMsg As String = String.Empty

    'タイムアウト判定
    If String.IsNullOrEmpty(sender.text) Then

      intResult = 1

    Else

      If IsNumeric(sender.text) = True Then

        If CInt(sender.text) < 100 Or CInt(sender.text) > 30000 Then

          intResult = 3

        Else

          intResult = 0

        End If

      Else

        intResult = 2

      End If

    End If


    Select Case intResult
      Case 0, 1
      Case 2, 3
        strMsg = "応答ﾀｲﾑｱｳﾄが範囲外の値です。" & vbCrLf & "100～30000の範囲で入力してください。"
        Call Fnc_DspMsgBox("", MsgBoxStyle.Critical, strMsg, "", "", Me.Text)

        sender.Focus()

    End Select

  End Sub

  ''    <summary>
  ''CSV出力部分(Fnc_OutputCsv)
  ''    </summary>
  ''    <param name="pFileName">ファｲル名</param>
  ''    <returns>成功/失敗</returns>
  ''    <remarks></remarks>
  Private Function Fnc_OutputCsv(ByVal pFileName As String, ByRef pErrMsg As String) As Integer
    ' Writes the grid to pFileName using Encoding.Default, overwriting any existing file. Column
    ' 0, the tick box, is skipped: the header and every row start at column 1 and run to the last
    ' column, joined with commas. Returns 0, or 9 with the exception text in pErrMsg.
    Const cFncName As String = "Fnc_OutputCsv"

    Dim intResult As Integer = 0
    Dim intRow As Integer
    Dim intCol As Integer
    Dim strWriteBuff As String
    Dim sw As System.IO.StreamWriter

    Try

      'ﾌｧｲﾙを開く
      sw = New StreamWriter(pFileName, False, System.Text.Encoding.Default)

      'ヘッダー行書き込み
      strWriteBuff = String.Empty
      strWriteBuff = dgvNodeList.Columns(1).HeaderText.Trim

      For intCol = 2 To dgvNodeList.ColumnCount - 1
        strWriteBuff = strWriteBuff & "," & dgvNodeList.Columns(intCol).HeaderText.Trim
      Next intCol

      sw.WriteLine(strWriteBuff)

      For intRow = 0 To dgvNodeList.RowCount - 1

        strWriteBuff = String.Empty

        ' An empty cell's value is Nothing, which VB string concatenation treats as an empty
        ' string, so that field comes out blank.
        strWriteBuff = dgvNodeList.Item(1, intRow).Value

        For intCol = 2 To dgvNodeList.ColumnCount - 1
          strWriteBuff = strWriteBuff & "," & dgvNodeList.Item(intCol, intRow).Value
        Next intCol

        sw.WriteLine(strWriteBuff)

      Next intRow

      sw.Close()
      '破棄
      sw = Nothing

    Catch ex As Exception
      intResult = 9
      pErrMsg = ex.Message
      ' The file is closed on this path too, so that it is not left open and locked.
      Call CloseWriter(sw)

    End Try

    Return intResult

  End Function

  ''' <summary>
  ''' Rebuilds GclsNodeList's selected list from the ticked rows. It counts the ticks, sizes the
  ''' list with InitSelNodeList, then stores each ticked row in the next slot with SetAllToSel(row,
  ''' slot). With rows 0, 2 and 5 ticked, slots 0, 1 and 2 receive rows 0, 2 and 5. With no ticks,
  ''' it still calls InitSelNodeList with 0.
  ''' </summary>
  Private Sub SetSelNodeList()
    Const cFncName As String = "SetSelNodeList"

    Dim intIdx As Integer
    Dim intCount As Integer
    Dim intSelCount As Integer

    intSelCount = 0
    For intIdx = 0 To dgvNodeList.RowCount - 1
      If dgvNodeList.Item(COL_SELECT_NODE, intIdx).Value = True Then
        intSelCount += 1
      End If
    Next intIdx

    If intSelCount > 0 Then

      Call GclsNodeList.InitSelNodeList(intSelCount)
      'ノードリストからノードを読み込む

      intCount = 0
      For intIdx = 0 To dgvNodeList.RowCount - 1

        If dgvNodeList.Item(COL_SELECT_NODE, intIdx).Value = True Then
          Call GclsNodeList.SetAllToSel(intIdx, intCount)
          intCount += 1
        End If

      Next intIdx

    Else
      '検索ボタン押下前

      GclsNodeList.InitSelNodeList(intSelCount)

    End If

  End Sub

  ''' <summary>
  ''' Compares the saved previous selection in GAppSetting.strhNodeList with the current selected
  ''' list, which SetSelNodeList must already have built. Returns 1 when Fnc_hNodeListCount is -1, 2
  ''' when the counts differ, 3 when a saved node number is absent from the current list, and 0
  ''' otherwise. Only membership is checked, not order, and numbers are compared as integers, so
  ''' "05" matches "5".
  ''' </summary>
  Private Function Fnc_ChkLastSelectNode() As Integer
    Const cFncName As String = "Fnc_ChkLastSelectNode"

    Dim blnFind As Boolean
    Dim intResult As Integer = 0
    Dim intIdx1 As Integer
    Dim intIdx2 As Integer

    If GAppSetting.Fnc_hNodeListCount = -1 Then
      '現在の選択ノード、または前回の選択ノードにノードがない場合

      intResult = 1

    ElseIf GAppSetting.Fnc_hNodeListCount <> GclsNodeList.NodeListCountS Then
      '現在の選択ノード、と前回の選択ノードの数が違う場合

      intResult = 2

    Else
      '現在の選択ノードの数と、前回の選択ノードの数が同じの場合

      For intIdx1 = 0 To GAppSetting.Fnc_hNodeListCount - 1

        blnFind = False

        For intIdx2 = 0 To GclsNodeList.NodeListCountS - 1

          If CInt(GAppSetting.strhNodeList(intIdx1)) = CInt(GclsNodeList.NodeNoS(intIdx2)) Then
            blnFind = True
            Exit For
          End If

        Next

        If blnFind = False Then

          intResult = 3
          Exit For

        End If

      Next intIdx1

    End If

    Return intResult

  End Function

  ''' <summary>
  ''' Rebuilds the selected list from the saved previous selection instead of from the ticks. For
  ''' saved entry i, it finds the grid row whose column 1 holds the same node number and stores that
  ''' row in slot i, so the saved order is kept. Returns 1 with the list untouched when
  ''' Fnc_hNodeListCount is -1. Returns 3 at the first saved number missing from the grid, leaving
  ''' the later slots unfilled; otherwise it returns 0.
  ''' </summary>
  Private Function Fnc_SelLastSelectNode() As Integer
    Const cFncName As String = "Fnc_SelLastSelectNode"

    Dim blnFind As Boolean
    Dim intResult As Integer = 0
    Dim intIdx1 As Integer
    Dim intIdx2 As Integer

    If GAppSetting.Fnc_hNodeListCount = -1 Then
      '前回の選択ノードすべてにノードがない場合

      intResult = 1

    Else
      '前回の選択ノードの数がある場合

      'ノードリストを現在選択中のノードに設定
      GclsNodeList.InitSelNodeList(GAppSetting.Fnc_hNodeListCount)

      'NOの一致する項目があるかチェック
      For intIdx1 = 0 To GAppSetting.Fnc_hNodeListCount - 1

        blnFind = False

        For intIdx2 = 0 To dgvNodeList.RowCount - 1

          If CInt(GAppSetting.strhNodeList(intIdx1)) = CInt(dgvNodeList.Item(1, intIdx2).Value) Then
            blnFind = True
            GclsNodeList.SetAllToSel(intIdx2, intIdx1)
            Exit For
          End If

        Next

        If blnFind = False Then

          intResult = 3
          Exit For

        End If

      Next intIdx1

    End If

    Return intResult

  End Function

  ''' <summary>
  ''' Sends command CMD_S28 with no data to each node in the selected list, one at a time, using the
  ''' timeout from the settings. A new clsFLNSetupTool is opened for each node, and after a
  ''' successful send the method waits on m_RecvFlg until mFLNSetupTool_CmdRecv sets it. The first
  ''' open, send or reply failure throws NodeChkErrException, which skips the remaining nodes. The
  ''' code comes back as the return value and the message through pErrMsg.
  ''' </summary>
  Private Function SendCommandReset(ByRef pErrMsg As String) As Integer
    Const cFncName As String = "SendCommandReset"

    Dim intResult As Integer = 0   'ﾘﾀｰﾝ値
    Dim intRtn As Integer = 0      'ﾘﾀｰﾝ値
    Dim lngMsg As UInt32           'ﾒｯｾｰｼﾞ連番
    Dim intTimeOut As Integer = 0  'タイムアウト
    Dim intAppendTime As Integer = 0 '追加時間
    Dim intControlCd As Integer = 0 '制御コード
    Dim bytData() As Byte = Nothing 'ﾃﾞｰﾀ部(ﾃﾞｰﾀなし)
    Dim intDataSize As Integer = 0  'ﾃﾞｰﾀサイズ(ﾃﾞｰﾀなし)

    Dim strResultCd As String = String.Empty
    Dim strResult As String = String.Empty
    Dim intIdx As Integer

    Try
      'コマンドコードの決定
      m_CommandCd = CInt(CMD_S28)

      'オプションパラメータの設定
      intTimeOut = GAppSetting.intResTimeOut
      intAppendTime = 0
      intControlCd = 0

      bytData = Nothing
      intDataSize = 0

      For intIdx = 0 To GclsNodeList.NodeListCountS - 1

        m_NowIndex = intIdx

        'ノードIPアドレス
        m_IPAddress = GclsNodeList.IPAdressS(intIdx)

        'コマンド送信クラスのインスタンスの生成
        mFLNSetupTool = New clsFLNSetupTool

        'ライブラリのOpen
        intRtn = mFLNSetupTool.Open(0)
        ' If the port fails to open, intRtn stays nonzero, so the check below throws with the
        ' open-failure text.
        If intRtn = 0 Then

          ' Cleared before each send so that the wait loop below waits for this node's reply
          ' rather than seeing the previous node's 1.
          m_RecvFlg = 0

          'ﾒｯｾｰｼﾞ連番生成
          lngMsg = IncMsgSeq()

          '送信処理
          intRtn = mFLNSetupTool.CmdSend(m_IPAddress, m_CommandCd, intTimeOut, intControlCd, _
                                         bytData, lngMsg, intAppendTime, intDataSize)

          ' CmdSend codes 1–4 and 999 are turned into text and logged with the address, command,
          ' timeout and sequence number; the same text is thrown below.
          If intRtn <> 0 Then
            Select Case intRtn
              Case 1
                strResult = "ｺｰﾄﾞ=001:ｼｽﾃﾑｴﾗｰ"
              Case 2
                strResult = "ｺｰﾄﾞ=002:ﾊﾟﾗﾒﾀｴﾗｰ"
              Case 3
                strResult = "ｺｰﾄﾞ=003:送信ｴﾗｰ"
              Case 4
                strResult = "ｺｰﾄﾞ=004:受信ｴﾗｰ"
              Case 999
                strResult = "ｺｰﾄﾞ=999:ﾀｲﾑｱｳﾄｴﾗｰ"
            End Select

            strResult = strResult & " IP:" & m_IPAddress & " ｺﾏﾝﾄﾞ:" & m_CommandCd.ToString & " ﾀｲﾑｱｳﾄ:" & _
                        intTimeOut.ToString & " ﾒｯｾｰｼﾞ連番:" & lngMsg.ToString

            Call GclsLogOutput.WriteLogString(2, cModuleName & "." & cFncName & " " & strResult)

          End If
        Else
          '実行結果設定
          strResult = "ｺｰﾄﾞ=001:ｼｽﾃﾑｴﾗｰ ﾎﾟｰﾄｵｰﾌﾟﾝ失敗"

          Call GclsLogOutput.WriteLogString(2, cModuleName & "." & cFncName & " " & strResult)

        End If

        ' Waits here until the reply handler changes m_RecvFlg, sleeping 10 ms and pumping
        ' messages on each turn; this loop has no limit of its own.
        If intRtn = 0 Then
          '送信成功時
          Do While m_RecvFlg = 0
            System.Threading.Thread.Sleep(10)
            Application.DoEvents()
          Loop

          ' A 9 means the handler rejected the reply and has already logged the details, so only a
          ' generic receive error is thrown here.
          If m_RecvFlg = 9 Then

            Throw New NodeChkErrException(10001, "ｺｰﾄﾞ=004:受信ｴﾗｰ")

          End If
        Else
          '送信失敗時
          Throw New NodeChkErrException(10001, strResult)

        End If

        ' Closed and released for each node; assigning Nothing also unhooks the WithEvents handler
        ' before the next node's instance is assigned.
        If IsNothing(mFLNSetupTool) = False Then
          'ライブラリのClose
          mFLNSetupTool.Close()
          mFLNSetupTool = Nothing
        End If
      Next

    Catch ex As NodeChkErrException
      intResult = ex.OrgResult
      strResultCd = ex.Message

      GclsLogOutput.WriteLogString(2, cModuleName & "." & cFncName & " " & strResultCd)

    Catch ex As Exception
      intResult = 10001
      strResultCd = ex.Message

      GclsLogOutput.WriteLogString(2, cModuleName & "." & cFncName & " " & strResultCd)

    End Try

    ' Closes the instance left open when an exception skipped the per-node close.
    If IsNothing(mFLNSetupTool) = False Then
      'ライブラリのClose
      mFLNSetupTool.Close()
      mFLNSetupTool = Nothing
    End If

    pErrMsg = strResultCd

    Return intResult

  End Function

#End Region

#Region "FA-NET制御クラスのイベント"
  'FA-NET制御クラスにてﾒｯｾｰｼﾞ受信後、発生しますので後続処理を記述してください。
  '**********************************************
  'FA-NET制御クラス CmdSendイベント(mFLNSetupTool_CmdRecv）
  '  IpAddrData    ：IP Address
  '  CommandCd     ：ﾄﾗﾝｻﾞｸｼｮﾝｺｰﾄﾞ
  '  EndCd         ：終了コード
  '  RspData       ：応答データ
  '  reserve       ：予約
  '**********************************************
  ''' <summary>
  ''' FA-NET制御クラスのCmdSendイベント
  ''' </summary>
  ''' <param name="sender">システムから送信</param>
  ''' <param name="e">イベント内容</param>
  ''' <remarks></remarks>
  Private Sub mFLNSetupTool_CmdRecv(ByVal sender As Object, ByVal e As CmdRecvEventArgs) Handles mFLNSetupTool.CmdRecv
    ' Handles the reply to a reset command and always ends by setting m_RecvFlg, which releases
    ' the wait loop in SendCommandReset. The flag becomes 1 only when the end code is 0, the
    ' command is CMD_S28, the sender matches m_IPAddress, the data holds at least a full header
    ' and RecH_M_RLT is 0; otherwise it becomes 9. The Exit Sub on success still runs the Finally
    ' block, which is where the 1 is set. The handler also turns off the process-wide cross-thread
    ' control check, which then stays off for every form.
    Const cFncName As String = "mFLNSetupTool_CmdRecv"

    Dim strResult As String = String.Empty
    Dim strErrMsg As String = String.Empty
    Dim bytHData(GC_HEADER_LEN - 1) As Byte
    Dim bytMData() As Byte = Nothing
    Dim intMDataLength As Integer
    Dim intResult As Integer
    Dim intRtn As Integer


    'クロスｽﾚｯﾄﾞする
    Control.CheckForIllegalCrossThreadCalls = False

    Try

      ' A fresh clsDataFormat is created for each reply; it receives only the header bytes and is
      ' released in Finally.
      mClsDataFormat = New clsDataFormat 'ｺﾏﾝﾄﾞデータAシリーズ
      If e.EndCd = 0 Then

        '***************************
        '送信データ情報チェック
        '***************************

        '★コマンドコード判定
        If e.CommandCd <> CInt(CMD_S28) Then
          ' A command mismatch is reported as code 4, a receive error.
          Throw New CommandRecvErrException(4, "ﾄﾗﾝｻﾞｸｼｮﾝｺｰﾄﾞが不一致")
        End If

        '★ＩＰアドレス判定
        If Not IPAddress.Parse(e.IpAddr).Equals(IPAddress.Parse(Me.m_IPAddress)) Then
          ' Addresses are compared as parsed IPAddress values, so different textual forms of the
          ' same address match. Text that does not parse throws, ends in the general Catch with
          ' 10001, and still sets the flag to 9.
          Throw New CommandRecvErrException(4, "IPｱﾄﾞﾚｽが不一致")
        End If

        '**************************************
        '【受信データ情報チェック】
        '**************************************
        If Not IsNothing(e.RspData) Then

          'Header部とﾃﾞｰﾀ部を分けて取得
          If e.RspData.Length >= GC_HEADER_LEN Then
            'Header部取得
            Array.Copy(e.RspData, 0, bytHData, 0, GC_HEADER_LEN)
            ' Only the header goes to mClsDataFormat, and RecH_M_RLT below is read from it.
            mClsDataFormat.RspHData = bytHData

            'ﾃﾞｰﾀ部取得
            If e.RspData.Length > GC_HEADER_LEN Then
              '最小データ長を求めてやる
              intMDataLength = e.RspData.Length - GC_HEADER_LEN
              ' For example, with a GC_HEADER_LEN of 20 and a 30-byte reply, intMDataLength is 10
              ' and bytes 20 to 29 are copied.
              ReDim bytMData(intMDataLength - 1)
              Array.Copy(e.RspData, GC_HEADER_LEN, bytMData, 0, intMDataLength)
            Else
              bytMData = Nothing
            End If

          Else
            'ﾃﾞｰﾀが足らない
            Throw New CommandRecvErrException(4, "受信ﾃﾞｰﾀが不足しています")
          End If

        Else
          'ﾃﾞｰﾀがない
          Throw New CommandRecvErrException(4, "受信ﾃﾞｰﾀがありません")
        End If

        '★ﾘﾀｰﾝｺｰﾄﾞ判定
        If mClsDataFormat.RecH_M_RLT <> 0 Then
          ' A nonzero result becomes 10 plus its value, so 1 maps to 11, 2 to 12 and 9 to 19, the
          ' codes the Catch below names.
          Throw New CommandRecvErrException(10 + mClsDataFormat.RecH_M_RLT, "")
        End If

        Exit Sub

      Else
        ' A nonzero end code is thrown as it is, so codes 1–4 and 999 get the same names that
        ' CmdSend's return codes get in SendCommandReset.
        Throw New CommandRecvErrException(e.EndCd, "")
      End If

    Catch ex As CommandRecvErrException
      intResult = ex.OrgResult
      Select Case ex.OrgResult
        Case 1
          strErrMsg = "ｺｰﾄﾞ=001:ｼｽﾃﾑｴﾗｰ " & ex.Message
        Case 2
          strErrMsg = "ｺｰﾄﾞ=002:ﾊﾟﾗﾒﾀｴﾗｰ " & ex.Message
        Case 3
          strErrMsg = "ｺｰﾄﾞ=003:送信ｴﾗｰ " & ex.Message
        Case 4
          strErrMsg = "ｺｰﾄﾞ=004:受信ｴﾗｰ " & ex.Message
        Case 999
          strErrMsg = "ｺｰﾄﾞ=999:ﾀｲﾑｱｳﾄｴﾗｰ " & ex.Message
        Case 11
          strErrMsg = "ｺｰﾄﾞ=011:応答異常 " & ex.Message
        Case 12
          strErrMsg = "ｺｰﾄﾞ=012:未実装 " & ex.Message
        Case 19
          strErrMsg = "ｺｰﾄﾞ=019:応答値取得不可 " & ex.Message
      End Select

      '実行結果追加
      strErrMsg = strErrMsg & " IP:" & e.IpAddr & " ｺﾏﾝﾄﾞ:" & e.CommandCd.ToString

      ' With response data, the summary and a hex dump of the whole reply are logged as two
      ' entries; without it, a single entry ends with "Nothing".
      If Not IsNothing(e.RspData) Then
        Call GclsLogOutput.WriteLogString(2, cModuleName & "." & cFncName & " " & strErrMsg)

        strErrMsg = "受信ﾃﾞｰﾀ:" & Fnc_ConvHexByteToStr(e.RspData)

        Call GclsLogOutput.WriteLogString(2, cModuleName & "." & cFncName & " " & strErrMsg)
      Else
        strErrMsg = strErrMsg & " 受信ﾃﾞｰﾀ:Nothing"

        Call GclsLogOutput.WriteLogString(2, cModuleName & "." & cFncName & " " & strErrMsg)
      End If

    Catch ex As Exception
      intResult = 10001
      strErrMsg = ex.Message
      strErrMsg = strErrMsg & " IP:" & e.IpAddr & " ｺﾏﾝﾄﾞ:" & e.CommandCd.ToString

      If Not IsNothing(e.RspData) Then
        Call GclsLogOutput.WriteLogString(2, cModuleName & "." & cFncName & " " & strErrMsg)

        strErrMsg = "受信ﾃﾞｰﾀ:" & Fnc_ConvHexByteToStr(e.RspData)

        Call GclsLogOutput.WriteLogString(2, cModuleName & "." & cFncName & " " & strErrMsg)

      Else
        strErrMsg = strErrMsg & " 受信ﾃﾞｰﾀ:Nothing"

        Call GclsLogOutput.WriteLogString(2, cModuleName & "." & cFncName & " " & strErrMsg)

      End If
    Finally
      ' Every error path sets intResult to a nonzero value and so leaves 9. The success path never
      ' assigns intResult, so it stays 0 and the flag becomes 1.
      If intResult <> 0 Then
        m_RecvFlg = 9
      Else
        m_RecvFlg = 1
      End If

      mClsDataFormat = Nothing

    End Try

  End Sub
#End Region

End Class
