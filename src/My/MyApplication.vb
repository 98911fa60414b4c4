' Application lifecycle handlers load saved settings into the shared GAppSetting global at startup
' and write them back at shutdown, using clsFLNSetupToolIni for file access. Startup creates the
' global logger GclsLogOutput before loading, because the error paths of GetMySetting and
' SetMySetting write to it. Shutdown saves before releasing that logger, for the same reason. Both
' helpers return 0 on success, the settings class's own code on a reported failure, or 9 on an
' exception, and pass a message back ByRef that the handlers show in a critical message box.
Namespace My
Partial Class MyApplication

    Private Const cModuleName As String = "MyApplication"

    ''' <summary>
    '''  終了処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub MyApplication_Shutdown(sender As Object, e As System.EventArgs) Handles Me.Shutdown
        Dim lngResultCode As Integer = 0
        Dim strErrMsg As String = String.Empty

        '**********************************************************************
        '終了処理
        '**********************************************************************
        '前回値を設定ファイルに保存
        lngResultCode = SetMySetting(strErrMsg)
        ' A failed save is only reported; shutdown goes on and the logger is released either way.
        If lngResultCode <> 0 Then
            'エラーメッセージ表示
            Fnc_DspMsgBox("", MsgBoxStyle.Critical, strErrMsg, "", "FL-net Ver3.00 設定ツール", "")
        End If

        '**********************************************************************
        'グローバル変数開放
        '**********************************************************************
        GclsLogOutput = Nothing

    End Sub

    ''' <summary>
    '''  起動時の初期処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub MyApplication_Startup(sender As Object, e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
        Dim lngResultCode As Integer = 0
        Dim strErrMsg As String = String.Empty

        ' This must come before GetMySetting, since its Catch block logs through GclsLogOutput.
        GclsLogOutput = New clsLog("SysLog")

        GboolExecFlg = False

        '**********************************************************************
        '前回値を設定ファイルから取得
        '**********************************************************************
        lngResultCode = GetMySetting(strErrMsg)
        ' A load failure is reported but startup continues, so GAppSetting keeps whatever values
        ' it already had, or the ones assigned before an exception.
        If lngResultCode <> 0 Then
            'エラーメッセージ表示
            Fnc_DspMsgBox("", MsgBoxStyle.Critical, strErrMsg, "", "FL-net Ver3.00 設定ツール", "")
        End If

    End Sub

    ''' <summary>
    ''' 設定ファイルから変数に値をセットする
    ''' </summary>
    ''' <param name="pErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetMySetting(ByRef pErrMsg As String) As Integer
        ' strFuncName only tags the log line written when an exception is caught.
        Dim strFuncName As String
        Dim clsFLNSetupToolIni As clsFLNSetupToolIni

        Dim intResultCode As Integer = 0
        Dim strErrMsg As String = String.Empty

        clsFLNSetupToolIni = New clsFLNSetupToolIni

        strFuncName = "GetMySetting"

        Try
            '値を取得
            intResultCode = clsFLNSetupToolIni.GetFLNSetting(strErrMsg)

            ' Fields are copied only when the read reports 0; on any other code GAppSetting is
            ' left as it was, and the code and message are passed back to the caller.
            If intResultCode = 0 Then
                'グローバル変数に設定
                'IP1
                If String.IsNullOrEmpty(clsFLNSetupToolIni.IP1) = True Then
                    ' A null or empty value becomes String.Empty and any other value is trimmed,
                    ' so later code such as SetMySetting's Trim calls never sees Nothing from a
                    ' successful load.
                    GAppSetting.strIP1 = String.Empty
                Else
                    GAppSetting.strIP1 = clsFLNSetupToolIni.IP1.Trim
                End If

                'IP2
                If String.IsNullOrEmpty(clsFLNSetupToolIni.IP2) = True Then
                    GAppSetting.strIP2 = String.Empty
                Else
                    GAppSetting.strIP2 = clsFLNSetupToolIni.IP2.Trim
                End If

                'IP3
                If String.IsNullOrEmpty(clsFLNSetupToolIni.IP3) = True Then
                    GAppSetting.strIP3 = String.Empty
                Else
                    GAppSetting.strIP3 = clsFLNSetupToolIni.IP3.Trim
                End If

                'IP4_1
                If String.IsNullOrEmpty(clsFLNSetupToolIni.IP4_1) = True Then
                    GAppSetting.strIP4_1 = String.Empty
                Else
                    GAppSetting.strIP4_1 = clsFLNSetupToolIni.IP4_1.Trim
                End If

                'IP4_2
                If String.IsNullOrEmpty(clsFLNSetupToolIni.IP4_2) = True Then
                    GAppSetting.strIP4_2 = String.Empty
                Else
                    GAppSetting.strIP4_2 = clsFLNSetupToolIni.IP4_2.Trim
                End If

                'MyNetwork
                GAppSetting.intUseMyNetwork = clsFLNSetupToolIni.MyNetwork

                'ResTimeOut
                GAppSetting.intResTimeOut = clsFLNSetupToolIni.ResTimeOut

                'KbnTokenHoldTime
                GAppSetting.intKbnTokenHoldTime = clsFLNSetupToolIni.KbnTokenHoldTime

                'KbnSendDatLog
                GAppSetting.intKbnSendDatLog = clsFLNSetupToolIni.KbnSendDatLog

                'CheckCycle
                GAppSetting.intCheckCycle = clsFLNSetupToolIni.CheckCycle

                'CheckCount
                GAppSetting.intCheckCount = clsFLNSetupToolIni.CheckCount

                'SelectNodeList
                If String.IsNullOrEmpty(clsFLNSetupToolIni.SelectNodeList) = True Then
                    GAppSetting.strSelectNodeList = String.Empty
                Else
                    GAppSetting.strSelectNodeList = clsFLNSetupToolIni.SelectNodeList.Trim
                End If

                ' strhNodeList is rebuilt from the comma list each load, e.g. "1,5,12" gives
                ' {"1","5","12"}. An empty list leaves it Nothing rather than the
                ' one-empty-element array Split returns for an empty string. Elements are not
                ' trimmed, so "1, 5" yields " 5".
                GAppSetting.strhNodeList = Nothing
                If String.IsNullOrEmpty(GAppSetting.strSelectNodeList) = False Then
                    GAppSetting.strhNodeList = Split(GAppSetting.strSelectNodeList, ",")
                End If

                'LastCheckDate
                GAppSetting.dateLastCheckDate = clsFLNSetupToolIni.LastCheckDate

                'MsgSeq
                GAppSetting.lngMsgSeq = clsFLNSetupToolIni.MsgSeq


            End If
        Catch ex As Exception
            ' Any exception while reading or copying gives code 9 and the exception text, logged
            ' as "MyApplication.GetMySetting ..."; fields copied before the exception stay set.
            intResultCode = 9
            strErrMsg = ex.Message
            GclsLogOutput.WriteLogString(ELogKbn.LOG_ERROR, ("MyApplication." & strFuncName & " " & strErrMsg))
        End Try

        'ｸﾗｽ解放
        clsFLNSetupToolIni = Nothing

        '戻り値をセット
        pErrMsg = strErrMsg

        GetMySetting = intResultCode
    End Function
    ''' <summary>
    ''' Copies GAppSetting into a fresh clsFLNSetupToolIni and saves it, returning 0, the save's own
    ''' code, or 9 on an exception. The five IP strings must not be Nothing, or Trim throws and the
    ''' result is 9.
    ''' </summary>
    Private Function SetMySetting(ByRef pErrMsg As String) As Integer
        Dim strFuncName As String
        Dim clsFLNSetupToolIni As clsFLNSetupToolIni

        Dim intResultCode As Integer = 0
        Dim strErrMsg As String = String.Empty

        clsFLNSetupToolIni = New clsFLNSetupToolIni

        strFuncName = "SetMySetting"
        Try
            '項目環境定義に値をセット
            'IP1
            clsFLNSetupToolIni.IP1 = GAppSetting.strIP1.Trim

            'IP2
            clsFLNSetupToolIni.IP2 = GAppSetting.strIP2.Trim

            'IP3
            clsFLNSetupToolIni.IP3 = GAppSetting.strIP3.Trim

            'IP4_1
            clsFLNSetupToolIni.IP4_1 = GAppSetting.strIP4_1.Trim

            'IP4_2
            clsFLNSetupToolIni.IP4_2 = GAppSetting.strIP4_2.Trim

            'MyNetwork
            clsFLNSetupToolIni.MyNetwork = GAppSetting.intUseMyNetwork

            'ResTimeOut
            If GAppSetting.intResTimeOut < 100 Then
                ' ResTimeOut is clamped to 100..30000 only in what is saved: 50 is stored as 100,
                ' 45000 as 30000, and 2500 unchanged. GAppSetting.intResTimeOut itself keeps the
                ' unclamped value.
                clsFLNSetupToolIni.ResTimeOut = 100
            ElseIf GAppSetting.intResTimeOut > 30000 Then
                clsFLNSetupToolIni.ResTimeOut = 30000
            Else
                clsFLNSetupToolIni.ResTimeOut = GAppSetting.intResTimeOut
            End If

            'KbnTokenHoldTime
            clsFLNSetupToolIni.KbnTokenHoldTime = GAppSetting.intKbnTokenHoldTime

            'KbnSendDatLog
            clsFLNSetupToolIni.KbnSendDatLog = GAppSetting.intKbnSendDatLog

            'CheckCycle
            clsFLNSetupToolIni.CheckCycle = GAppSetting.intCheckCycle

            'CheckCount
            clsFLNSetupToolIni.CheckCount = GAppSetting.intCheckCount

            'SelectNodeList
            clsFLNSetupToolIni.SelectNodeList = GAppSetting.strSelectNodeList

            'LastCheckDate
            clsFLNSetupToolIni.LastCheckDate = GAppSetting.dateLastCheckDate

            'MsgSeq
            clsFLNSetupToolIni.MsgSeq = GAppSetting.lngMsgSeq

            '設定を保存する
            intResultCode = clsFLNSetupToolIni.SetFLNSetting(strErrMsg)

        Catch ex As Exception
            ' Any exception, including one raised by SetFLNSetting, gives code 9 and is logged as
            ' "MyApplication.SetMySetting ..." along with its message.
            intResultCode = 9
            strErrMsg = ex.Message
            GclsLogOutput.WriteLogString(ELogKbn.LOG_ERROR, ("MyApplication." & strFuncName & " " & strErrMsg))
        End Try

        'ｸﾗｽ解放
        clsFLNSetupToolIni = Nothing

        '戻り値をセット
        pErrMsg = strErrMsg

        ' The comma string is what gets written for the node list; strhNodeList is not saved and
        ' is rebuilt from that string on the next load.
        SetMySetting = intResultCode

    End Function
    ''' <summary>
    '''  2度目の起動時の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub MyApplication_StartupNextInstance(sender As Object, e As Microsoft.VisualBasic.ApplicationServices.StartupNextInstanceEventArgs) Handles Me.StartupNextInstance
        ' This event is raised in the already running instance when another launch is attempted;
        ' it only shows the "already running" message and ignores the new launch's arguments.
        Dim strErrMsg As String = String.Empty

        '次回の起動を経たときのイベント
        strErrMsg = "システムは既に実行中です。"

        '「システムは既に実行中です。」メッセージ表示
        Fnc_DspMsgBox("", MsgBoxStyle.Critical, strErrMsg, "", "", "FL-net Ver3.00 設定ツール")

    End Sub
End Class
End Namespace
