' Drives node measurement for the nodes held in GclsNodeList. On load, each node is registered
' with a new GclsNodeChk, and the start button then starts, stops or cancels the enabled
' measurement items through that object. The Tag of cmdCheckStart carries the state: it moves from
' 測定開始 to 測定終了 for a manual run (no cycle or count entered) or to 測定中止 for an automatic run, and
' back again when the run ends. In automatic mode tmrAutoCheck_Tick stops and restarts the
' measurement each time the entered cycle in minutes has elapsed, until the entered count is
' passed. A successful stop or cancel, the end of the automatic count, and an automatic failure
' after the first cycle show frmResultNodeCheck and close the form. The shared GintCheckNodeMode
' holds the mode (0 manual, 1 automatic, 9 after failed validation), and a value of 0 on first
' activation reopens the form as a manual run still in progress.
Option Explicit On

Public Class frmNodeCheck
#Region "定数宣言"
    Private Const cModuleName As String = "frmNodeCheck"

    Private Const C_LOGMSG_CLOSE_S As String = "ﾉｰﾄﾞ測定画面を終了します。"
    '手動測定関連
    Private Const C_LOGMSG_CHKM_START As String = "手動測定ﾓｰﾄﾞでﾉｰﾄﾞ測定を開始しました。"
    Private Const C_LOGMSG_CHKM_END As String = "ﾉｰﾄﾞ測定(手動測定ﾓｰﾄﾞ)を終了しました。"
    Private Const C_LOGMSG_CHKM_NG As String = "ﾉｰﾄﾞ測定(手動測定ﾓｰﾄﾞ)を開始できませんでした。"
    '自動測定関連
    Private Const C_LOGMSG_CHKA_START As String = "自動測定ﾓｰﾄﾞでﾉｰﾄﾞ測定を開始しました。"
    Private Const C_LOGMSG_CHKA_END As String = "ﾉｰﾄﾞ測定(自動測定ﾓｰﾄﾞ)を終了しました。"
    Private Const C_LOGMSG_CHKA_STOP As String = "ﾉｰﾄﾞ測定(自動測定ﾓｰﾄﾞ)を中止しました。"
    Private Const C_LOGMSG_CHKA_NG As String = "ﾉｰﾄﾞ測定(自動測定ﾓｰﾄﾞ)を開始できませんでした。"
    '測定状態
    Private Const C_CHECK_FIRST As Integer = 1
    Private Const C_CHECK_SECOND As Integer = 2

#End Region
#Region "変数宣言"

    ''' <summary>
    ''' Guards frmNodeCheck_Activated so that its initial display runs once, although that handler
    ''' is bound to both Activated and Shown.
    ''' </summary>
    Private mbFormActiveFirst As Boolean = False
    ''' <summary>
    ''' Reference time for the automatic cycle: it is reset to Now by SetDspCheckState in automatic
    ''' mode, and tmrAutoCheck_Tick measures elapsed minutes from it.
    ''' </summary>
    Private mdStartCheckTime As DateTime
    ''' <summary>
    ''' Start time of the whole automatic run, set once when the start button begins it and shown
    ''' unchanged on every later cycle.
    ''' </summary>
    Private mdStartDispTime As DateTime
    ''' <summary>
    ''' Current cycle number: 0 for a manual run, 1 at the start of an automatic run, and
    ''' incremented by the timer after each completed stop.
    ''' </summary>
    Private mintCheckCount As Integer
    ''' <summary>
    ''' Snapshot of the two measurement checkboxes taken by Fnc_ChkCheckStateParam, so start, stop
    ''' and timer calls all use the items chosen at validation time.
    ''' </summary>
    Private mbChkTokenTime As Boolean
    Private mbChkSendDataLog As Boolean
    ''' <summary>
    ''' Cycle in minutes and requested count copied from the text boxes at validation; 0 stands for
    ''' an empty box.
    ''' </summary>
    Private mintInputCheckCycle As Integer
    Private mintInputCheckCount As Integer
    Private m_IPAddress As String
    Private m_CommandCd As Integer
    Private m_RecvFlg As Integer
#End Region
#Region "フォームイベント処理"
    '測定画面 フォームクローズイベントハンドラー
    Private Sub frmNodeCheck_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Dim strMethodName As String = "frmNodeCheck_FormClosed"

        'ログ出力
        GclsLogOutput.WriteLogString(1, C_LOGMSG_CLOSE_S)

    End Sub

    '閉じるボタン クリックイベントハンドラー
    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click

        Dim strMethodName As String = "cmdClose_Click"

        ' Closing raises FormClosing, which saves the settings and releases GclsNodeChk, before
        ' FormClosed writes the close log.
        Me.Close()

    End Sub

    '測定開始ボタン クリックイベントハンドラー
    Private Sub cmdCheckStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCheckStart.Click

        ' One button serves start, stop and cancel, and the branch is chosen by its Tag. The Try
        ' part issues the measurement calls, and the Finally part does all result handling, so a
        ' typed failure and a plain success are finished by the same code path.
        Dim strMethodName As String = "cmdCheckStart_Click"

        Dim intLoopCnt As Integer
        Dim intReturnCode As Integer
        Dim intTypeMsgBox As Integer
        Dim strMsgString As String = String.Empty
        Dim strErrReason As String = String.Empty
        Dim strTitle As String = String.Empty
        Dim careStartToken As ChkStartTokenHoldTimeException
        Dim careStopToken As ChkStopTokenHoldTimeException
        Dim careStartSend As ChkStartSendDataLogException
        Dim careStopSend As ChkStopSendDataLogException
        Dim exp As Exception
        Dim frmResult1 As frmResultNodeCheck
        Dim frmResult2 As frmResultNodeCheck
        Dim frmResult3 As frmResultNodeCheck
        Dim strNodeNo() As String

        Try

            ' One-element array passed to every measurement call. Afterwards each of its entries
            ' is reported as a node that could not complete, and entry 0 is named in the 10001 and
            ' 10002 messages.
            ReDim strNodeNo(0)
            '入力チェック
            intReturnCode = Me.Fnc_ChkCheckStateParam()

            '判定：測定有無
            Select Case cmdCheckStart.Tag

                ' Start branch. Validation has already run, and any nonzero code from it skips
                ' every step here and goes straight to the error path in Finally.
                Case "測定開始(&S)"
                    '◆測定開始処理

                    If intReturnCode = 0 Then
                        '測定情報初期化
                        intReturnCode = GclsNodeChk.ResetChkNodeData()
                    End If

                    ' The node data is reset only after validation passed. A nonzero return from
                    ' the reset also leaves the controls untouched and falls to the error path.
                    If intReturnCode = 0 Then

                        '開始処理

                        'マウスON→OFF
                        Call MouseOFF()

                        'コントロールをDisabled
                        Call Me.SetEnabledControl(False)

                        'カウント回数を初期化
                        If String.IsNullOrEmpty(txtChkCycle.Text) Then
                            ' The mode is chosen only by the cycle box. Validation has already
                            ' rejected a cycle without a count and a count without a cycle, so an
                            ' empty cycle here means a manual run.
                            mintCheckCount = 0
                            GintCheckNodeMode = 0
                            GAppSetting.dateLastCheckDate = Now()

                            'サブ関数呼び出し（測定情報の表示）
                            Me.SetDspCheckState(True, 0)

                        Else
                            ' An automatic run counts its first cycle as 1 from the moment it
                            ' starts. SetDspCheckState below also resets mdStartCheckTime, which
                            ' is the timer's reference.
                            mintCheckCount = 1
                            GintCheckNodeMode = 1
                            mdStartDispTime = Now()

                            'サブ関数呼び出し（測定情報の表示）
                            Me.SetDspCheckState(True, 1)

                        End If

                        '閉じるをDisabled
                        cmdClose.Enabled = False
                        '測定開始をDisabled
                        cmdCheckStart.Enabled = False

                        '測定処理
                        If mbChkTokenTime Then
                            ' Each enabled item is started in turn. A nonzero return is raised as
                            ' a typed exception carrying the reason, and intReturnCode keeps the
                            ' raw code, so the Catch below can still inspect it.
                            intReturnCode = GclsNodeChk.ChkStartTokenHoldTime(C_CHECK_FIRST, strErrReason, strNodeNo)
                            If intReturnCode <> 0 Then
                                Throw New ChkStartTokenHoldTimeException(intReturnCode, strErrReason)
                            End If
                        End If

                        If mbChkSendDataLog Then
                            intReturnCode = GclsNodeChk.ChkStartSendDataLog(C_CHECK_FIRST, strErrReason, strNodeNo)
                            If intReturnCode <> 0 Then
                                Throw New ChkStartSendDataLogException(intReturnCode, strErrReason)
                            End If
                        End If

                    End If

                ' Stop branch for both modes: 測定中止 is the Tag during an automatic run and 測定終了
                ' during a manual run. The stop calls take no cycle argument.
                Case "測定中止(&S)", "測定終了(&S)"
                    '◆測定終了処理

                    If intReturnCode = 0 Then
                        'マウスON→OFF
                        Call MouseOFF()

                        'コントロールをDisabled
                        Call Me.SetEnabledControl(False)

                        '測定開始をDisabled
                        cmdCheckStart.Enabled = False

                        '閉じるをDisabled
                        cmdClose.Enabled = False

                        '測定処理
                        If mbChkTokenTime Then
                            ' A failed stop of the first item throws before the second item is
                            ' stopped.
                            intReturnCode = GclsNodeChk.ChkStopTokenHoldTime(strErrReason, strNodeNo)
                            If intReturnCode <> 0 Then
                                Throw New ChkStopTokenHoldTimeException(intReturnCode, strErrReason)
                            End If

                        End If
                        If mbChkSendDataLog Then
                            intReturnCode = GclsNodeChk.ChkStopSendDataLog(strErrReason, strNodeNo)
                            If intReturnCode <> 0 Then
                                Throw New ChkStopSendDataLogException(intReturnCode, strErrReason)
                            End If

                        End If

                    End If

                Case Else
                    '無処理
            End Select

        Catch careStartToken
            '測定開始エラー（トークン保持時間）

            If intReturnCode = 12 Or intReturnCode = 13 Then
                ' A start failure whose raw code is 12 or 13 becomes 10002, which selects the
                ' message about an unimplemented command. Every other start failure becomes 10001.
                ' For example, a raw code of 5 gives 10001.
                intReturnCode = 10002
            Else
                intReturnCode = 10001
            End If
            strErrReason = careStartToken.Message

        Catch careStopToken
            '測定停止エラー（トークン保持時間）

            intReturnCode = 10001
            ' Stop failures are not split by raw code and always become 10001.
            strErrReason = careStopToken.Message

        Catch careStartSend
            '測定開始エラー（汎用データログ）

            If intReturnCode = 12 Or intReturnCode = 13 Then
                intReturnCode = 10002
            Else
                intReturnCode = 10001
            End If
            strErrReason = careStartSend.Message

        Catch careStopSend
            '測定停止エラー（汎用データログ）

            intReturnCode = 10001
            strErrReason = careStopSend.Message


        Catch exp
            ' Any other exception, including one from the reset or validation calls, is also
            ' reported as 10001 with its own message as the reason.
            intReturnCode = 10001
            strErrReason = exp.Message

        Finally

            'マウスON
            Call MouseON()

            ' The start button is re-enabled in every outcome. The close button stays disabled
            ' after a successful automatic start, so only cancel is offered while the timer runs.
            cmdCheckStart.Enabled = True

            '測定状態で処理分け
            If intReturnCode = 0 Then
                '正常処理時

                Select Case cmdCheckStart.Tag

                    Case "測定開始(&S)"

                        ' GintCheckNodeMode was set in the start branch above; it is 9 if
                        ' validation failed, but that case never reaches this success path.
                        Select Case GintCheckNodeMode

                            Case 0   '手動チェック時
                                'ログ出力
                                GclsLogOutput.WriteLogString(1, C_LOGMSG_CHKM_START & " 測定ﾉｰﾄﾞ=" & Me.txtNodeNo.Text)

                                'メッセージ設定／表示
                                Call Fnc_DspMsgBox(String.Empty, vbInformation, "測定を開始しました。任意時間経過後、測定終了ﾎﾞﾀﾝを押してください。", String.Empty, String.Empty, Me.Text)

                                ' A manual run has no timer. It stays open until the user presses
                                ' the button again, which now carries the 測定終了 Tag.
                                cmdCheckStart.Tag = "測定終了(&S)"
                                cmdCheckStart.Text = CStr(cmdCheckStart.Tag)
                                cmdClose.Enabled = True

                            Case 1   '自動チェック時
                                'ログ出力
                                GclsLogOutput.WriteLogString(1, C_LOGMSG_CHKA_START & " 測定ﾉｰﾄﾞ=" & Me.txtNodeNo.Text)

                                ' For an automatic run the Tag becomes 測定中止 so that the same
                                ' button cancels, and tmrAutoCheck takes over the cycling.
                                cmdCheckStart.Tag = "測定中止(&S)"
                                cmdCheckStart.Text = CStr(cmdCheckStart.Tag)
                                Me.tmrAutoCheck.Enabled = True

                            Case Else
                                '無処理

                        End Select

                    ' Cancelling an automatic run re-enables the inputs and stops the timer before
                    ' the summary, results dialog and close.
                    Case "測定中止(&S)"

                        Select Case GintCheckNodeMode

                            Case 0       '手動チェック時
                                '特になし

                            Case 1       '自動チェック時
                                'コントロールをENABLED
                                Call Me.SetEnabledControl(True)

                                '測定開始をENABLED
                                Me.cmdCheckStart.Enabled = True

                                'タイマー停止
                                Me.tmrAutoCheck.Enabled = False

                                'MsgBoxメッセージ
                                strMsgString = "測定を中止しました。"

                                ' Each entry left in strNodeNo is appended on its own line after a
                                ' blank line.
                                If Not IsNothing(strNodeNo) Then

                                    strMsgString = strMsgString & vbCrLf

                                    For intLoopCnt = 0 To strNodeNo.Length - 1
                                        strMsgString = strMsgString & vbCrLf
                                        strMsgString = strMsgString & "ﾉｰﾄﾞNo." & strNodeNo(intLoopCnt) & "は測定中に異常が発生した為、測定を完了できませんでした。"
                                    Next intLoopCnt
                                End If

                                'メッセージ設定／表示
                                Call Fnc_DspMsgBox(String.Empty, vbInformation, strMsgString, String.Empty, String.Empty, Me.Text)

                                cmdCheckStart.Tag = "測定開始(&S)"
                                cmdCheckStart.Text = CStr(cmdCheckStart.Tag)
                                cmdClose.Enabled = True

                                'ログ出力
                                GclsLogOutput.WriteLogString(1, C_LOGMSG_CHKA_STOP)

                                ' The results dialog is modal, so the form closes only after the
                                ' user dismisses it.
                                frmResult1 = New frmResultNodeCheck
                                frmResult1.ShowDialog(Me)
                                frmResult1 = Nothing

                                '終了処理（自画面終了）
                                Me.Close()

                            Case Else
                                '無処理

                        End Select

                    ' End of a manual run; the same Tag during an automatic run has nothing to do
                    ' here.
                    Case "測定終了(&S)"
                        Select Case GintCheckNodeMode

                            Case 0       '手動チェック時

                                'コントロールをENABLED
                                Call Me.SetEnabledControl(True)

                                '測定開始をENABLED
                                Me.cmdCheckStart.Enabled = True

                                ' Resetting dateLastCheckDate to the zero time from TimeSerial(0,
                                ' 0, 0) marks that no manual run is in progress; SetDspCheckState
                                ' treats that value as "no saved start".
                                GAppSetting.dateLastCheckDate = TimeSerial(0, 0, 0)

                                cmdCheckStart.Tag = "測定開始(&S)"
                                cmdCheckStart.Text = CStr(cmdCheckStart.Tag)
                                cmdClose.Enabled = True

                                ' The summary box is shown only when strNodeNo is not Nothing, but
                                ' the log, results dialog and close follow in either case.
                                If Not IsNothing(strNodeNo) Then
                                    strMsgString = "測定を終了しました。" & vbCrLf

                                    For intLoopCnt = 0 To strNodeNo.Length - 1
                                        strMsgString = strMsgString & vbCrLf
                                        strMsgString = strMsgString & "ﾉｰﾄﾞNo." & strNodeNo(intLoopCnt) & "は測定中に異常が発生した為、測定を完了できませんでした。"

                                    Next intLoopCnt

                                    'メッセージ設定／表示
                                    Call Fnc_DspMsgBox(String.Empty, vbInformation, strMsgString, String.Empty, String.Empty, Me.Text)
                                End If

                                'ログ出力
                                GclsLogOutput.WriteLogString(1, C_LOGMSG_CHKM_END)

                                frmResult2 = New frmResultNodeCheck
                                frmResult2.ShowDialog(Me)
                                frmResult2 = Nothing


                                '終了処理（自画面終了）
                                Me.Close()

                            Case 1       '自動チェック時
                                '特になし

                        End Select

                    Case Else
                        '無処理

                End Select

            Else
                '異常処理時

                intTypeMsgBox = vbCritical
                ' Failure messages by code. 10001 and 10002 name strNodeNo(0); 13001 and 13002
                ' come from Fnc_ChkCheckStateParam. Any other code leaves the message empty for
                ' the mode-specific text added below.
                Select Case intReturnCode
                    Case 10001
                        strMsgString = "ﾉｰﾄﾞNo." & strNodeNo(0) & "は続行不能な異常が発生した為、処理を中止しました。"
                    Case 10002
                        strMsgString = "ﾉｰﾄﾞNo." & strNodeNo(0) & "はｺﾏﾝﾄﾞ未実装の為、処理を中止しました。"
                    ' Validation failures set GintCheckNodeMode to 9, so the mode branches below
                    ' fall to Case Else and the message stays as set here.
                    Case 13001
                        strMsgString = "自動測定を行う場合は、測定ｻｲｸﾙ、測定回数に値を入力してください。"
                    Case 13002
                        strMsgString = "測定する項目をﾁｪｯｸしてください。"
                        Exit Select
                End Select

                '共通の表示制御（異常ありでも表示）

                'サブ関数呼び出し（測定情報の表示）
                Call Me.SetDspCheckState(False, 1)

                'コントロールをENABLED
                Call Me.SetEnabledControl(True)

                'ボタン表示をENABLED
                Me.cmdCheckStart.Enabled = True

                '閉じるをENABLED
                cmdClose.Enabled = True

                ' The Tag has not changed yet on this path, so it still tells whether the failure
                ' happened while starting or while stopping.
                Select Case cmdCheckStart.Tag

                    Case "測定開始(&S)"

                        Select Case GintCheckNodeMode

                            ' A failed manual start clears the saved start date and appends the
                            ' "could not start" line to the code-specific message.
                            Case 0
                                '手動チェック時
                                GAppSetting.dateLastCheckDate = TimeSerial(0, 0, 0)
                                'ログ出力
                                GclsLogOutput.WriteLogString(1, strErrReason & C_LOGMSG_CHKM_NG)

                                ' For example, code 10001 with node "3" yields the 10001 message
                                ' for node 3, a blank line, then the manual-mode "could not start"
                                ' line.
                                strMsgString = strMsgString & vbCrLf & vbCrLf & "ﾉｰﾄﾞ測定(手動測定ﾓｰﾄﾞ)を開始できませんでした。"

                            Case 1
                                '自動チェック時
                                'ログ出力
                                GclsLogOutput.WriteLogString(1, strErrReason & C_LOGMSG_CHKA_NG)

                                strMsgString = strMsgString & vbCrLf & vbCrLf & "ﾉｰﾄﾞ測定(自動測定ﾓｰﾄﾞ)を開始できませんでした。"

                            Case Else
                                '無処理

                        End Select

                    ' A failure while stopping replaces any code-specific message with the generic
                    ' abort text, and the Tag is reset so the next press starts a new run.
                    Case "測定中止(&S)", "測定終了(&S)"
                        '続行不能の異常
                        strMsgString = "続行不能な異常が発生した為、処理を中止しました。"

                        Select Case GintCheckNodeMode

                            Case 0
                                '手動チェック時
                                GAppSetting.dateLastCheckDate = TimeSerial(0, 0, 0)
                                'ログ出力
                                GclsLogOutput.WriteLogString(1, "ﾉｰﾄﾞ測定(手動測定ﾓｰﾄﾞ)を終了しました。(異常終了)")

                            Case 1
                                '自動チェック時
                                'タイマー停止
                                Me.tmrAutoCheck.Enabled = False
                                'ログ出力
                                GclsLogOutput.WriteLogString(1, "ﾉｰﾄﾞ測定(自動測定ﾓｰﾄﾞ)を終了しました。(異常終了)")

                            Case Else
                                '無処理

                        End Select

                        ' Unlike the start path, the stop-failure message also lists every node
                        ' left in strNodeNo.
                        If Not IsNothing(strNodeNo) Then

                            strMsgString = strMsgString & vbCrLf

                            For intLoopCnt = 0 To strNodeNo.Length - 1
                                strMsgString = strMsgString & vbCrLf
                                strMsgString = strMsgString & "ﾉｰﾄﾞNo." & strNodeNo(intLoopCnt) & "は測定中に異常が発生した為、測定を完了できませんでした。"
                            Next intLoopCnt
                        End If
                        ' The Tag goes back to 測定開始 only for stop failures. A failed start already
                        ' carries that Tag.
                        cmdCheckStart.Tag = "測定開始(&S)"
                        cmdCheckStart.Text = CStr(cmdCheckStart.Tag)

                    Case Else
                        '無処理

                End Select

                'メッセージ設定／表示
                Call Fnc_DspMsgBox(String.Empty, intTypeMsgBox, strMsgString, String.Empty, String.Empty, Me.Text)

                ' mintCheckCount is 1 during the first automatic cycle, so a failed automatic
                ' start keeps the form open. Results are shown and the form closed only once at
                ' least one restart has happened, for example when count is 2 or more.
                If GintCheckNodeMode = 1 Then
                    If mintCheckCount > 1 Then
                        frmResult3 = New frmResultNodeCheck
                        frmResult3.ShowDialog(Me)
                        frmResult3 = Nothing

                        '終了処理（自画面終了）
                        Me.Close()
                    End If
                End If

            End If

        End Try

    End Sub

    '測定画面 アクティブイベントハンドラー
    Private Sub frmNodeCheck_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated, Me.Shown

        ' Bound to both Activated and Shown. The flag limits the body to the first of these
        ' events, which comes after Load, so the values set here override the defaults from Load.
        Dim strMethodName As String = "frmNodeCheck_Activated"

        '初回のみ処理
        If mbFormActiveFirst = False Then
            mbFormActiveFirst = True

            '初期表示

            'トークン保持時間
            If GAppSetting.intKbnTokenHoldTime = 1 Then
                ' The checkbox states saved in GAppSetting replace the True defaults set in Load.
                chkTokenTime.Checked = True
            Else
                chkTokenTime.Checked = False
            End If

            '汎用通信データ送信元ログ測定
            If GAppSetting.intKbnSendDatLog = 1 Then
                Me.chkSendDataLog.Checked = True

            Else
                Me.chkSendDataLog.Checked = False
            End If

            ' A shared mode of 0 means a manual run was left running. The form reopens in that
            ' state: inputs empty and disabled, status shown with the saved start date, and the
            ' button ready to end the run.
            If GintCheckNodeMode = 0 Then

                txtChkCycle.Text = String.Empty
                txtChkCount.Text = String.Empty

                'サブ関数呼び出し（測定情報の表示）
                Call SetDspCheckState(True, 0)

                'コントロールをDisabled
                Call SetEnabledControl(False)

                ' This overrides the 測定開始 Tag set in Load, so the next press takes the stop
                ' branch.
                cmdCheckStart.Tag = "測定終了(&S)"
                cmdCheckStart.Text = CStr(cmdCheckStart.Tag)


            Else
                '測定サイクル
                If GAppSetting.intCheckCycle = 0 Then
                    ' A saved 0 is shown as an empty box, matching how FormClosing stores an empty
                    ' box as 0.
                    txtChkCycle.Text = String.Empty
                Else
                    txtChkCycle.Text = GAppSetting.intCheckCycle.ToString
                End If
                '測定回数
                If GAppSetting.intCheckCount = 0 Then
                    txtChkCount.Text = String.Empty
                Else
                    txtChkCount.Text = GAppSetting.intCheckCount.ToString
                End If


            End If
        End If
    End Sub

    '測定画面 フォームクロージングイベントハンドラー
    Private Sub frmNodeCheck_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Dim strMethodName As String = "frmNodeCheck_FormClosing"

        ' Saves the form's inputs into GAppSetting, which frmNodeCheck_Activated reads back on the
        ' next first activation.
        Dim intLoopCnt As Integer

        'ユーザ設定保存処理
        '測定ノードNo
        GAppSetting.strSelectNodeList = txtNodeNo.Text.Trim

        'ノードNo保存リスト作成
        GAppSetting.strhNodeList = Nothing
        ' The saved list is rebuilt from scratch, one element per node in GclsNodeList. With zero
        ' nodes it stays Nothing.
        For intLoopCnt = 0 To GclsNodeList.NodeListCountS - 1
            ReDim Preserve GAppSetting.strhNodeList(intLoopCnt)
            GAppSetting.strhNodeList(intLoopCnt) = GclsNodeList.NodeNoS(intLoopCnt)
        Next

        'トークン保持時間
        If chkTokenTime.Checked Then
            GAppSetting.intKbnTokenHoldTime = 1
        Else
            GAppSetting.intKbnTokenHoldTime = 0
        End If

        '汎用データ送信元ログDL設定
        If Me.chkSendDataLog.Checked Then
            GAppSetting.intKbnSendDatLog = 1

        Else
            GAppSetting.intKbnSendDatLog = 0
        End If

        '測定サイクル
        If txtChkCycle.Text.Trim = String.Empty Then
            GAppSetting.intCheckCycle = 0
        Else
            ' An empty or blank box is stored as 0; otherwise the text is converted with CInt.
            GAppSetting.intCheckCycle = CInt(txtChkCycle.Text)
        End If

        '測定回数
        If txtChkCount.Text.Trim = String.Empty Then
            GAppSetting.intCheckCount = 0
        Else
            GAppSetting.intCheckCount = CInt(txtChkCount.Text)
        End If


        ' Releases the measurement object created in Load, so a new one is created each time the
        ' form loads.
        GclsNodeChk = Nothing

    End Sub


#End Region
#Region "自Subルーチン"

    '測定画面 ローダーイベントハンドラー
    Private Sub frmNodeCheck_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Registers every node of GclsNodeList, with its number and IP address, in a new
        ' clsNodeChk, shows their numbers, and puts the form in its idle start state.
        Dim strMethodName As String = "frmNodeCheck_Load"

        Dim intLoopCnt As Integer
        Dim strNodeList As String = String.Empty

        ' The Close here does not return from Load, so the lines below still run after it.
        If GclsNodeList Is Nothing Then
            Me.Close()
        End If

        'ノード測定クラスを生成
        GclsNodeChk = New clsNodeChk

        '保存されている測定ノードNoのセット
        txtNodeNo.Text = String.Empty

        ' Node 0 is handled before the loop so that the joined text has no leading comma. For
        ' example, nodes "1", "2" and "3" give "1,2,3".
        strNodeList = GclsNodeList.NodeNoS(0)
        '(1)ノードNo配列のセット
        GclsNodeChk.AddNode(GclsNodeList.NodeNoS(0), GclsNodeList.IPAdressS(0))

        'ノードNo複数表示（カンマ区切り）
        For intLoopCnt = 1 To GclsNodeList.NodeListCountS - 1

            '(1)ノードNo配列のセット
            GclsNodeChk.AddNode(GclsNodeList.NodeNoS(intLoopCnt), GclsNodeList.IPAdressS(intLoopCnt))

            ' Each later node is added to clsNodeChk and appended after a comma, in the same order
            ' as GclsNodeList.
            strNodeList = strNodeList & "," & GclsNodeList.NodeNoS(intLoopCnt)

        Next intLoopCnt

        txtNodeNo.Text = strNodeList


        '測定項目のセット

        'トークン保持時間
        chkTokenTime.Checked = True

        '汎用通信データ送信元ログ測定
        Me.chkSendDataLog.Checked = True


        '自動測定項目のセット
        txtChkCycle.Text = String.Empty
        txtChkCount.Text = String.Empty



        'サブ関数呼び出し（測定情報の表示）
        Call SetDspCheckState(False, 1)

        ' Idle state: the next press takes the start branch, unless frmNodeCheck_Activated
        ' switches to a running manual run.
        cmdCheckStart.Tag = "測定開始(&S)"
        cmdCheckStart.Text = CStr(cmdCheckStart.Tag)

        '自動測定インターバル時間指定タイマーのセット
        tmrAutoCheck.Enabled = False

    End Sub

    '測定画面 測定項目のコントロールの有効／無効を切り替えるサブルーチン
    Private Sub SetEnabledControl(ByVal pBool As Boolean)

        ' Toggles only the four measurement-parameter inputs. The start and close buttons are
        ' enabled or disabled separately by each caller.
        Dim strMethodName As String = "SetEnabledControl"

        chkTokenTime.Enabled = pBool
        chkSendDataLog.Enabled = pBool
        txtChkCycle.Enabled = pBool
        txtChkCount.Enabled = pBool

    End Sub

    '測定画面　測定情報の状態を表示するサブルーチン
    Private Sub SetDspCheckState(ByVal pBool As Boolean, Optional ByVal pMode As Integer = 1)

        ' With pBool False all status labels are cleared. Otherwise pMode 0 shows the manual
        ' status and pMode 1 the automatic status, together with the current cycle count.
        Dim strMethodName As String = "SetDspCheckState"

        If pBool Then
            If pMode = 0 Then
                'メニューモード＝手動

                'ラベル設定
                lblCheckState.Text = "※※※　現在手動測定中　※※※"
                lblCheckDate.Text = "測定開始日時　："
                ' The zero time marks that no start date is saved, so the current time is shown
                ' instead. A reopened manual run shows its saved start date.
                If GAppSetting.dateLastCheckDate = TimeSerial(0, 0, 0) Then
                    lblCheckDateValue.Text = Format(Now(), "yyyy/MM/dd HH:mm:ss")

                Else
                    '保存されている測定開始日時を表示
                    lblCheckDateValue.Text = Format(GAppSetting.dateLastCheckDate, "yyyy/MM/dd HH:mm:ss")
                End If
                lblNowCheckCount.Text = "現在の測定回数："
                lblCheckCountValue.Text = mintCheckCount.ToString
            Else
                'メニューモード＝自動

                'ラベル設定
                lblCheckState.Text = "※※※　現在自動測定中　※※※"
                lblCheckDate.Text = "測定開始日時　："
                ' Showing the automatic status also restarts the cycle reference.
                ' tmrAutoCheck_Tick calls this at each restart, so every cycle's minutes count
                ' from that restart, while the displayed date stays the run's start.
                mdStartCheckTime = Now()
                lblCheckDateValue.Text = Format(mdStartDispTime, "yyyy/MM/dd HH:mm:ss")
                lblNowCheckCount.Text = "現在の測定回数："
                lblCheckCountValue.Text = mintCheckCount.ToString


            End If

        Else
            ' Clearing does not touch mdStartCheckTime or mintCheckCount.
            lblCheckState.Text = String.Empty
            lblCheckDate.Text = String.Empty
            lblCheckDateValue.Text = String.Empty
            lblNowCheckCount.Text = String.Empty
            lblCheckCountValue.Text = String.Empty

        End If

    End Sub

    '測定ｻｲｸﾙ KeyDownイベントハンドラー
    Private Sub txtChkCycle_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtChkCycle.KeyDown, txtChkCount.KeyDown

        ' Shared by both automatic-setting boxes: Enter acts like Tab.
        Dim strMethodName As String = "txtChkCycle_KeyDown"

        If e.KeyCode = Keys.Enter Then

            ' Moves forward to the next tab stop, searching nested controls and wrapping around.
            ' This also triggers the Leave validation of the box being left.
            Me.SelectNextControl(Me.ActiveControl, True, True, True, True)

        End If

    End Sub

    '測定ｻｲｸﾙ Leaveベントハンドラー
    Private Sub txtChkCycle_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtChkCycle.Leave

        ' An empty cycle is accepted as "no automatic run". Non-numeric text and numbers outside 1
        ' to 999 both show the same range message.
        Dim strMethodName As String = "txtChkCycle_Leave"

        Dim intReturnCode As Integer
        Dim strMsgString As String = String.Empty

        intReturnCode = 0

        If Not String.IsNullOrEmpty(txtChkCycle.Text) Then
            If Not IsNumeric(txtChkCycle.Text) Then
                intReturnCode = 1
            ElseIf CInt(txtChkCycle.Text) < 1 Or CInt(txtChkCycle.Text) > 999 Then
                intReturnCode = 2
            Else
                '0始まりなどを解消する為の処理
                txtChkCycle.Text = CInt(txtChkCycle.Text).ToString
            End If

        Else
            intReturnCode = 0
        End If

        If intReturnCode <> 0 Then
            strMsgString = "測定ｻｲｸﾙが範囲外の値です。" & vbCrLf & "1～999の範囲で入力してください。"
            'メッセージ設定／表示
            Call Fnc_DspMsgBox(String.Empty, vbCritical, strMsgString, String.Empty, String.Empty, Me.Text)

            ' Focus is returned to the box so that the user corrects it before moving on.
            sender.Focus()

        End If

    End Sub

    '測定回数 Leaveベントハンドラー
    Private Sub txtChkCount_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtChkCount.Leave

        ' Same rules as the cycle box, but the range is 1 to 100.
        Dim strMethodName As String = "txtChkCount_Leave"

        Dim intReturnCode As Integer
        Dim strMsgString As String = String.Empty

        intReturnCode = 0

        If Not String.IsNullOrEmpty(txtChkCount.Text) Then
            If Not IsNumeric(txtChkCount.Text) Then
                intReturnCode = 1
            ElseIf CInt(txtChkCount.Text) < 1 Or CInt(txtChkCount.Text) > 100 Then
                intReturnCode = 2
            Else
                '0始まりなどを解消する為の処理
                txtChkCount.Text = CInt(txtChkCount.Text).ToString
            End If

        Else
            intReturnCode = 0
        End If

        If intReturnCode <> 0 Then
            strMsgString = "測定回数が範囲外の値です。" & vbCrLf & "1～100の範囲で入力してください。"
            'メッセージ設定／表示
            Call Fnc_DspMsgBox(String.Empty, vbCritical, strMsgString, String.Empty, String.Empty, Me.Text)

            sender.Focus()

        End If


    End Sub

    '測定条件の入力チェックファンクション
    Private Function Fnc_ChkCheckStateParam() As Integer

        ' Returns 0 when the settings can be used, 13002 when no item is checked, and 13001 when
        ' only one of cycle and count is filled. On success it copies the settings into the fields
        ' that the measurement code reads.
        Dim strMethodName As String = "Fnc_ChkCheckStateParam"

        Dim intReturnCode As Integer

        intReturnCode = 0

        '測定項目未選択の場合
        If chkTokenTime.Checked = False And chkSendDataLog.Checked = False Then
            ' The item check comes first, so with nothing checked the result is 13002 even if the
            ' cycle and count are also inconsistent.
            intReturnCode = 13002
        End If

        If intReturnCode = 0 Then
            ' Cycle and count must be both filled or both empty. For example, cycle "5" with count
            ' "" gives 13001, and both empty gives a manual run.
            If Not String.IsNullOrEmpty(txtChkCycle.Text) Then
                If String.IsNullOrEmpty(txtChkCount.Text) Then
                    intReturnCode = 13001
                End If
            Else
                If Not String.IsNullOrEmpty(txtChkCount.Text) Then
                    intReturnCode = 13001
                End If

            End If


        End If

        If intReturnCode = 0 Then

            ' The snapshot is taken only on success, so a failed validation leaves the previous
            ' run's values in place.
            mbChkTokenTime = chkTokenTime.Checked
            mbChkSendDataLog = chkSendDataLog.Checked

            If String.IsNullOrEmpty(txtChkCycle.Text) Then
                mintInputCheckCycle = 0
            Else
                mintInputCheckCycle = CInt(txtChkCycle.Text)
            End If

            If String.IsNullOrEmpty(txtChkCount.Text) Then
                mintInputCheckCount = 0
            Else
                mintInputCheckCount = CInt(txtChkCount.Text)
            End If


        Else
            ' Mode 9 makes the mode-based branches in the start button's Finally fall to Case
            ' Else.
            GintCheckNodeMode = 9
            Return intReturnCode

        End If

        Return intReturnCode

    End Function

    '測定サイクル経過毎に測定の終了・開始を行う
    Private Sub tmrAutoCheck_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrAutoCheck.Tick

        ' Timer handler that decides whether the current cycle has run long enough; if so it stops
        ' the measurement and either starts the next cycle or ends the run.
        Dim strMethodName As String = "tmrAutoCheck_Tick"

        Dim blnExitFlg As Boolean = False
        Dim datCurrentDteTime As DateTime
        Dim intLoopCnt As Integer
        Dim intReturnCode As Integer
        Dim intTypeMsgBox As Integer
        Dim intTimeCheck As Long
        Dim strMsgString As String = String.Empty
        Dim strErrReason As String = String.Empty
        Dim strTitle As String = String.Empty
        Dim strNodeNo() As String
        Dim frmResult1 As frmResultNodeCheck
        Dim frmResult3 As frmResultNodeCheck

        'タイマー停止
        tmrAutoCheck.Stop()

        '現在時刻を取得
        datCurrentDteTime = Now

        '時間差を算出
        intTimeCheck = DateDiff(DateInterval.Minute, mdStartCheckTime, datCurrentDteTime)

        ' Reset for each tick so that only the nodes reported during this tick are listed.
        ReDim strNodeNo(0)

        '測定サイクル経過時間で処理分け
        If intTimeCheck >= mintInputCheckCycle Then
            '測定サイクル経過時
            intReturnCode = 0
            ' This block runs only when the elapsed minutes since mdStartCheckTime reach the
            ' cycle. For example, with cycle 5 and 4 minutes elapsed, the tick skips it,
            ' intReturnCode stays 0, and the timer restarts at the end.
            Try
                'マウスON→OFF
                Call MouseOFF()

                'コントロールをDiabled
                Call SetEnabledControl(False)
                Me.cmdCheckStart.Enabled = False

                Me.cmdClose.Enabled = False

                '測定処理

                If mbChkTokenTime Then
                    ' The current cycle is stopped before the count check, so the last cycle is
                    ' also stopped before the run ends.
                    intReturnCode = GclsNodeChk.ChkStopTokenHoldTime(strErrReason, strNodeNo)
                    If intReturnCode <> 0 Then
                        Throw New ChkStopTokenHoldTimeException(intReturnCode, strErrReason)
                    End If
                End If

                If mbChkSendDataLog Then
                    intReturnCode = GclsNodeChk.ChkStopSendDataLog(strErrReason, strNodeNo)
                    If intReturnCode <> 0 Then
                        Throw New ChkStopSendDataLogException(intReturnCode, strErrReason)
                    End If
                End If

                '回数チェック
                mintCheckCount = mintCheckCount + 1

                ' With a count of 3, the start sets 1, and later ticks raise it to 2 and 3, each
                ' restarting; the next tick raises it to 4, which exceeds 3 and ends the run after
                ' three cycles.
                If mintCheckCount > mintInputCheckCount Then
                    blnExitFlg = True
                    ' Exit Try still runs Finally, which finishes the run; the Close at the end of
                    ' the handler then closes the form.
                    Exit Try
                End If

                '測定回数がまだある時

                '初期化
                blnExitFlg = False

                'サブ関数呼び出し（測定情報の表示）
                Call SetDspCheckState(True, 1)

                '測定処理

                '測定処理
                If mbChkTokenTime Then
                    ' SetDspCheckState just reset mdStartCheckTime, so the next cycle's minutes
                    ' count from this restart. Restarts pass C_CHECK_SECOND instead of
                    ' C_CHECK_FIRST.
                    intReturnCode = GclsNodeChk.ChkStartTokenHoldTime(C_CHECK_SECOND, strErrReason, strNodeNo)
                    If intReturnCode <> 0 Then
                        Throw New ChkStartTokenHoldTimeException(intReturnCode, strErrReason)
                    End If
                End If

                If mbChkSendDataLog Then
                    intReturnCode = GclsNodeChk.ChkStartSendDataLog(C_CHECK_SECOND, strErrReason, strNodeNo)
                    If intReturnCode <> 0 Then
                        Throw New ChkStartSendDataLogException(intReturnCode, strErrReason)
                    End If
                End If

            Catch ex As ChkStartTokenHoldTimeException
                ' Unlike the start button, the timer does not check for raw codes 12 or 13; every
                ' failure becomes 10001.
                intReturnCode = 10001
                strErrReason = ex.Message

            Catch ex As ChkStopTokenHoldTimeException
                intReturnCode = 10001
                strErrReason = ex.Message

            Catch ex As ChkStartSendDataLogException
                intReturnCode = 10001
                strErrReason = ex.Message

            Catch ex As ChkStopSendDataLogException
                intReturnCode = 10001
                strErrReason = ex.Message

            Catch ex As Exception
                intReturnCode = 10001
                strErrReason = ex.Message

            Finally

                'マウスON
                Call MouseON()

                ' A cycle that merely restarts leaves the close button disabled; only the end or a
                ' failure enables it again.
                Me.cmdCheckStart.Enabled = True

                '正常処理時

                If intReturnCode = 0 Then

                    ' Reached only when the count was exceeded. A normal restart leaves blnExitFlg
                    ' False and does nothing more here.
                    If blnExitFlg = True Then

                        '自動測定を終了する時の処理
                        Me.tmrAutoCheck.Enabled = False
                        Me.cmdCheckStart.Tag = "測定開始(&S)"
                        Me.cmdCheckStart.Text = CStr(cmdCheckStart.Tag)

                        'コントロール・閉じるボタンをEnabledにする
                        Call SetEnabledControl(True)
                        Me.cmdClose.Enabled = True

                        'MsgBoxメッセージ
                        If Not IsNothing(strNodeNo) Then

                            strMsgString = "測定を終了しました。" & vbCrLf

                            For intLoopCnt = 0 To strNodeNo.Length - 1
                                strMsgString = strMsgString & vbCrLf
                                strMsgString = strMsgString & "ﾉｰﾄﾞNo." & strNodeNo(intLoopCnt) & "は測定中に異常が発生した為、測定を完了できませんでした。"

                            Next intLoopCnt

                            'メッセージ設定／表示
                            Call Fnc_DspMsgBox(String.Empty, vbInformation, strMsgString, String.Empty, String.Empty, Me.Text)

                        End If

                        'ログ出力
                        GclsLogOutput.WriteLogString(1, C_LOGMSG_CHKA_END)

                        ' After the modal results dialog the form is closed by the check at the
                        ' end of the handler, not here.
                        frmResult1 = New frmResultNodeCheck
                        frmResult1.ShowDialog(Me)
                        frmResult1 = Nothing

                    End If

                Else
                    'ログ出力
                    GclsLogOutput.WriteLogString(1, "ﾉｰﾄﾞ測定(自動測定ﾓｰﾄﾞ)を終了しました。(異常終了)")

                    ' On failure the timer is disabled and, with intReturnCode nonzero, is not
                    ' restarted below.
                    Me.tmrAutoCheck.Enabled = False

                    '異常処理時

                    intTypeMsgBox = vbCritical
                    ' Every caught failure is 10001, so the generic message always applies here
                    ' before the node lines are appended.
                    Select Case intReturnCode
                        Case 10001
                            strMsgString = "続行不能な異常が発生した為、処理を中止しました。"
                    End Select

                    'MsgBox表示
                    If Not IsNothing(strNodeNo) Then

                        strMsgString = strMsgString & vbCrLf

                        For intLoopCnt = 0 To strNodeNo.Length - 1
                            strMsgString = strMsgString & vbCrLf
                            strMsgString = strMsgString & "ﾉｰﾄﾞNo." & strNodeNo(intLoopCnt) & "は測定中に異常が発生した為、測定を完了できませんでした。"
                        Next intLoopCnt
                    End If

                    'メッセージ設定／表示
                    Call Fnc_DspMsgBox(String.Empty, intTypeMsgBox, strMsgString, String.Empty, String.Empty, Me.Text)

                    '共通の表示制御（異常ありでも表示）

                    'サブ関数呼び出し（測定情報の表示）
                    Call SetDspCheckState(False, 1)

                    'コントロールをENABLED
                    Call SetEnabledControl(True)

                    '閉じるをEnabledにする
                    cmdClose.Enabled = True

                    Select Case cmdCheckStart.Tag

                        Case "測定中止(&S)", "測定終了(&S)"

                            cmdCheckStart.Tag = "測定開始(&S)"
                            cmdCheckStart.Text = CStr(cmdCheckStart.Tag)

                        Case Else
                            '無処理

                    End Select


                    ' Results are shown only after at least one restart. Any failure in the timer
                    ' comes after mintCheckCount was raised to at least 2 by an earlier successful
                    ' stop, or happens in the stop of the first cycle while the count is still 1.
                    If mintCheckCount > 1 Then
                        frmResult3 = New frmResultNodeCheck
                        frmResult3.ShowDialog(Me)
                        frmResult3 = Nothing

                        '終了処理（自画面終了）
                        Me.Close()
                    End If


                End If

            End Try

        End If

        ' The exit flag is set only on the normal end of the count. The failure path has already
        ' closed the form itself when it showed results.
        If blnExitFlg = True Then

            '自動測定が終了する時
            Me.Close()

        Else
            '正常終了時のみ、タイマースタート
            If intReturnCode = 0 Then
                ' The timer was stopped at the top of the handler so that a slow tick with message
                ' boxes or dialogs cannot run twice. It resumes only after a tick that did not
                ' fail.
                tmrAutoCheck.Start()
            End If

        End If

    End Sub
#End Region

End Class
