' Shows the stored measurement results for the node picked in a combo box in two grids: token
' hold-time statistics with a summary row, and per-node send-log receive counters for IP1 to IP10.
' Picking a node calls GclsNodeChk.SelectNodeDataRow. The check button then reads
' GclsNodeChk.SelNodeData and fills both grids at once. The radio buttons only decide which of the
' two grids, placed at the same size and position, is visible, and which one the CSV export
' writes. The export button stays disabled after Load until the first display attempt finishes.
Imports System.IO
Imports System.Text

Public Class frmResultNodeCheck

    '***************************************
    '定数定義
    '***************************************
    Const cModuleName As String = "frmResultNodeCheck"  'このモジュール名

    ''' <summary>
    ''' Log texts written through GclsLogOutput.WriteLogString when the form closes, and before and
    ''' after a CSV export.
    ''' </summary>
    Const C_LOGMSG_CLOSE_S As String = "ﾉｰﾄﾞ測定結果表示画面を終了します。"
    Const C_LOGMSG_DISP_OK As String = "ﾉｰﾄﾞ測定結果を表示しました。"
    Const C_LOGMSG_DISP_NG As String = "ﾉｰﾄﾞ測定結果を表示できませんでした。"
    Const C_LOGMSG_OUTPUT_S As String = "ﾉｰﾄﾞ測定結果のCSV出力を実行します。"
    Const C_LOGMSG_OUTPUT_OK As String = "ﾉｰﾄﾞ測定結果のCSV出力に成功しました。"
    Const C_LOGMSG_OUTPUT_NG As String = "ﾉｰﾄﾞ測定結果のCSV出力に失敗しました。"

    ''' <summary>
    ''' Column indexes of dgvResult1, in the same order the grid's columns must have; Fnc_OutputCsv
    ''' writes columns by index, so the CSV follows this order too.
    ''' </summary>
    Const CON_R1_NO As Integer = 0
    Const CON_R1_COUNT As Integer = 1
    Const CON_R1_STARTDATE As Integer = 2
    Const CON_R1_ENDDATE As Integer = 3
    Const CON_R1_TOKENHOLDTIMEMAX As Integer = 4
    Const CON_R1_TOKENHOLDTIMEMIN As Integer = 5
    Const CON_R1_MAXAVERAGE As Integer = 6
    Const CON_R1_MINAVERAGE As Integer = 7
    Const CON_R1_TOKENDESCOUNT As Integer = 8
    Const CON_R1_TOKENDESTIME As Integer = 9
    Const CON_R1_TOKENCRECOUNT As Integer = 10
    Const CON_R1_TOKENCRETIME As Integer = 11
    Const CON_R1_TOKENHOLDTIMEOUTCOUNT As Integer = 12
    Const CON_R1_TOKENHOLDTIMEOUTTIME As Integer = 13
    Const CON_R1_TOKENWATCHTIMEOUTCOUNT As Integer = 14
    Const CON_R1_TOKENWATCHTIMEOUTTIME As Integer = 15
    Const CON_R1_TOKENHOLDTIMEMAXTIME As Integer = 16
    Const CON_R1_TOKENHOLDTIMECHECKTIME As Integer = 17
    Const CON_R1_TOKENHOLDTIMECHECKCOUNT As Integer = 18
    Const CON_R1_RECYCLEMAXTIME As Integer = 19
    Const CON_R1_CYCLICKRECIVECOUNT As Integer = 20
    Const CON_R1_CYCLICKRECIVEERRCOUNT As Integer = 21
    Const CON_R1_CYCLICKRECIVEERRTIME As Integer = 22
    Const CON_R1_MSGRECIVEERRCOUNT As Integer = 23
    Const CON_R1_MSGRECIVEERRTIME As Integer = 24

    ''' <summary>
    ''' Column indexes of dgvResult2: four header columns, then an address and receive-count pair
    ''' for each of IP1 to IP10.
    ''' </summary>
    Const CON_R2_NO As Integer = 0
    Const CON_R2_COUNT As Integer = 1
    Const CON_R2_STARTDATE As Integer = 2
    Const CON_R2_ENDDATE As Integer = 3
    Const CON_R2_IP1 As Integer = 4
    Const CON_R2_IP1RECIVECOUNT As Integer = 5
    Const CON_R2_IP2 As Integer = 6
    Const CON_R2_IP2RECIVECOUNT As Integer = 7
    Const CON_R2_IP3 As Integer = 8
    Const CON_R2_IP3RECIVECOUNT As Integer = 9
    Const CON_R2_IP4 As Integer = 10
    Const CON_R2_IP4RECIVECOUNT As Integer = 11
    Const CON_R2_IP5 As Integer = 12
    Const CON_R2_IP5RECIVECOUNT As Integer = 13
    Const CON_R2_IP6 As Integer = 14
    Const CON_R2_IP6RECIVECOUNT As Integer = 15
    Const CON_R2_IP7 As Integer = 16
    Const CON_R2_IP7RECIVECOUNT As Integer = 17
    Const CON_R2_IP8 As Integer = 18
    Const CON_R2_IP8RECIVECOUNT As Integer = 19
    Const CON_R2_IP9 As Integer = 20
    Const CON_R2_IP9RECIVECOUNT As Integer = 21
    Const CON_R2_IP10 As Integer = 22
    Const CON_R2_IP10RECIVECOUNT As Integer = 23

    '***************************************
    'イベントプロシージャ
    '***************************************
    Private Sub frmResultNodeCheck_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Dim cThisMethodName As String = "frmResultNodeCheck_FormClosed"
        ' Logged on every close, whether the close came from cmdClose or any other way.
        GclsLogOutput.WriteLogString(1, C_LOGMSG_CLOSE_S)

    End Sub

    Private Sub frmResultNodeCheck_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The grids are reset and hidden before the radio buttons are set, so the CheckedChanged
        ' handler can make the matching grid visible.
        Dim cThisMethodName As String = "frmResultNodeCheck_Load"
        Call InitDgvResult()
        Call InitcboNodeNo()
        ' Setting this raises radResult1_CheckedChanged only if the value actually changes.
        radResult1.Checked = True
        radResult2.Checked = False
        ' There is nothing to export until cmdCheckResult_Click has run at least once; its Finally
        ' block turns this back on.
        cmdOutputCSV.Enabled = False
    End Sub

    '***************************************
    'サブプロシージャ
    '***************************************
    Private Sub InitDgvResult()
        Dim cThisMethodName As String = "InitDgvResult"
        ' Both grids start hidden; radResult1_CheckedChanged or cmdCheckResult_Click makes one of
        ' them visible again.
        dgvResult1.Visible = False
        dgvResult2.Visible = False
        ' Both grids get the same size and origin, so they overlay each other and the visible one
        ' fills the area.
        dgvResult1.Size = New Size(776, 364)
        dgvResult2.Size = New Size(776, 364)
        dgvResult1.Location = New System.Drawing.Point(4, 24) ' x, y
        dgvResult2.Location = New System.Drawing.Point(4, 24) ' x, y
        ' Clears only the rows; the column layout that the CON_R1_ and CON_R2_ indexes rely on is
        ' kept.
        dgvResult1.Rows.Clear()
        dgvResult2.Rows.Clear()

    End Sub

    Private Sub InitcboNodeNo()
        Dim cThisMethodName As String = "InitcboNodeNo"
        cboNodeNo.Items.Clear()
        ' Fills the combo box in the order of GclsNodeList, so a combo index can be passed
        ' straight to GclsNodeChk.SelectNodeDataRow.
        For intCount = 0 To GclsNodeList.NodeListCountS - 1
            cboNodeNo.Items.Add(GclsNodeList.NodeNoS(intCount))
        Next
        ' Selecting the first entry raises cboNodeNo_SelectedIndexChanged, so the first node's
        ' data is selected during Load.
        cboNodeNo.SelectedIndex = 0
    End Sub

    '***************************************
    '関数
    '***************************************
    Private Sub radResult1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radResult1.CheckedChanged, radResult2.CheckedChanged
        Dim cThisMethodName As String = "radResult1_CheckedChanged"
        ' One handler serves both radio buttons. It picks the button by its control name through
        ' late binding on sender.
        Select Case sender.Name
            Case "radResult1"
                ' The handler also runs for the button being unchecked; the Checked test lets only
                ' the newly checked button swap the grids.
                If radResult1.Checked Then
                    dgvResult1.Visible = True
                    dgvResult2.Visible = False
                End If
            Case "radResult2"
                If radResult2.Checked Then
                    dgvResult2.Visible = True
                    dgvResult1.Visible = False
                End If
        End Select

    End Sub

    '---------------------------------------------------------------------------
    '   機能：ﾉｰﾄﾞ結果表示
    '   引数：なし
    '   戻値：なし
    '   備考：なし
    '---------------------------------------------------------------------------
    Private Sub cmdCheckResult_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCheckResult.Click

        Dim cThisMethodName As String = "cmdCheckResult_Click"
        ' ErrCode stays 0 unless the Try block throws; the Finally block uses it to pick which log
        ' line to write.
        Dim ErrCode As Integer = 0, ErrMsg As String = String.Empty
        Dim lngRow1 As Integer = 0, lngRow2 As Integer = 0
        ' UInt64 accumulators, so adding many MaxTime and MinTime values is unlikely to overflow.
        Dim ulngAccTokenHoldTimeMax As System.UInt64 = 0
        Dim ulngAccTokenHoldTimeMin As System.UInt64 = 0
        Dim ulngTokenHoldTimeMaxAve As System.UInt64 = 0
        Dim ulngTokenHoldTimeMinAve As System.UInt64 = 0
        Dim ulngTokenHoldTimeMax As System.UInt64 = 0
        Dim ulngTokenHoldTimeMin As System.UInt64 = 0
        Dim strChkEndDate As String, strChkStartDate As String = String.Empty, strNodeNo As String = String.Empty
        strChkEndDate = String.Empty : strChkStartDate = String.Empty

        Try
            ' Paired with MouseON in the Finally block, so MouseON runs even when filling the
            ' grids throws.
            Call MouseOFF()

            '結果の表示エリアのクリア
            InitDgvResult()
            ' All three buttons are disabled while the grids are filled; the Finally block enables
            ' them again, export included, even after an error.
            cmdOutputCSV.Enabled = False
            cmdCheckResult.Enabled = False
            cmdClose.Enabled = False
            ' Reads the data chosen by the last SelectNodeDataRow call in
            ' cboNodeNo_SelectedIndexChanged.
            Dim stcChkNodeDats As clsNodeChk.stcChkNodeData = GclsNodeChk.SelNodeData
            Dim intRcd As Integer = stcChkNodeDats.TokenHoldTime.Length '結果件数
            ' Element 0 of TokenHoldTime is never displayed, so a length of 0 or 1 means there are
            ' no records and no rows.
            If intRcd <= 1 Then
                dgvResult1.RowCount = 0
            Else
                ' One row per record (elements 1 to intRcd-1) plus one extra summary row at index
                ' intRcd-1. For example, a length of 4 gives 3 record rows at indexes 0 to 2 and
                ' the summary row at index 3.
                dgvResult1.RowCount = intRcd    ' テーブルのレコード数
                For n = 1 To (intRcd - 1)
                    dgvResult1.Item(CON_R1_NO, n - 1).Value = stcChkNodeDats.TokenHoldTime(n).NodeNo                 ' NO
                    dgvResult1.Item(CON_R1_COUNT, n - 1).Value = stcChkNodeDats.TokenHoldTime(n).Count                  ' 検出回数
                    dgvResult1.Item(CON_R1_STARTDATE, n - 1).Value = stcChkNodeDats.TokenHoldTime(n).ChkStartDate      ' 測定開始時刻
                    dgvResult1.Item(CON_R1_ENDDATE, n - 1).Value = stcChkNodeDats.TokenHoldTime(n).ChkEndDate          ' 測定終了時刻
                    dgvResult1.Item(CON_R1_TOKENHOLDTIMEMAX, n - 1).Value = stcChkNodeDats.TokenHoldTime(n).MaxTime    ' トークン保持時間最大値
                    dgvResult1.Item(CON_R1_TOKENHOLDTIMEMIN, n - 1).Value = stcChkNodeDats.TokenHoldTime(n).MinTime    ' トークン保持時間最小値
                    ' The average columns stay blank on record rows and are filled only in the
                    ' summary row.
                    dgvResult1.Item(CON_R1_MAXAVERAGE, n - 1).Value = ""                 ' トークン保持時間最大値の平均
                    dgvResult1.Item(CON_R1_MINAVERAGE, n - 1).Value = "" ' トークン保持時間最小値の平均
                    dgvResult1.Item(CON_R1_TOKENDESCOUNT, n - 1).Value = stcChkNodeDats.TokenHoldTime(n).TokenDesCount        ' トークン破棄回数
                    dgvResult1.Item(CON_R1_TOKENDESTIME, n - 1).Value = stcChkNodeDats.TokenHoldTime(n).TokenDesTime           ' トークン破棄検出時間
                    dgvResult1.Item(CON_R1_TOKENCRECOUNT, n - 1).Value = stcChkNodeDats.TokenHoldTime(n).TokenCreCount        ' トークン再発行回数
                    dgvResult1.Item(CON_R1_TOKENCRETIME, n - 1).Value = stcChkNodeDats.TokenHoldTime(n).TokenCreTime           ' トークン再発行検出時間
                    dgvResult1.Item(CON_R1_TOKENHOLDTIMEOUTCOUNT, n - 1).Value = stcChkNodeDats.TokenHoldTime(n).TokenHoldTimeoutCount   ' トークン保持ﾀｲﾑｱｳﾄ回数
                    dgvResult1.Item(CON_R1_TOKENHOLDTIMEOUTTIME, n - 1).Value = stcChkNodeDats.TokenHoldTime(n).TokenHoldTimeoutTime     ' トークン保持ﾀｲﾑｱｳﾄ回数検出時間
                    dgvResult1.Item(CON_R1_TOKENWATCHTIMEOUTCOUNT, n - 1).Value = stcChkNodeDats.TokenHoldTime(n).TokenWatchTimeoutCount   ' トークン監視ﾀｲﾑｱｳﾄ回数
                    dgvResult1.Item(CON_R1_TOKENWATCHTIMEOUTTIME, n - 1).Value = stcChkNodeDats.TokenHoldTime(n).TokenWatchTimeoutTime     ' トークン監視ﾀｲﾑｱｳﾄ回数検出時間
                    dgvResult1.Item(CON_R1_TOKENHOLDTIMEMAXTIME, n - 1).Value = stcChkNodeDats.TokenHoldTime(n).TokenHoldTimeMaxTime       ' トークン保持時間最大値検出時間
                    dgvResult1.Item(CON_R1_TOKENHOLDTIMECHECKTIME, n - 1).Value = stcChkNodeDats.TokenHoldTime(n).TokenHoldTimeCheckTime   ' トークン保持時間測定時間
                    dgvResult1.Item(CON_R1_TOKENHOLDTIMECHECKCOUNT, n - 1).Value = stcChkNodeDats.TokenHoldTime(n).TokenHoldTimeCheckCount ' トークン保持時間測定中のトークン回数
                    dgvResult1.Item(CON_R1_RECYCLEMAXTIME, n - 1).Value = stcChkNodeDats.TokenHoldTime(n).RecycleMaxTime             ' リフレッシュサイクル最大値検出時の時間
                    dgvResult1.Item(CON_R1_CYCLICKRECIVECOUNT, n - 1).Value = stcChkNodeDats.TokenHoldTime(n).CyclickReceiveCount         ' サイクリックフレーム受信回数
                    dgvResult1.Item(CON_R1_CYCLICKRECIVEERRCOUNT, n - 1).Value = stcChkNodeDats.TokenHoldTime(n).CyclickReceiveErrCount     ' サイクリック伝送受信エラー回数
                    dgvResult1.Item(CON_R1_CYCLICKRECIVEERRTIME, n - 1).Value = stcChkNodeDats.TokenHoldTime(n).CyclickReceiveErrTime     ' サイクリック伝送受信エラー検出時間
                    dgvResult1.Item(CON_R1_MSGRECIVEERRCOUNT, n - 1).Value = stcChkNodeDats.TokenHoldTime(n).MsgReceiveErrCount          ' メッセージ伝送受信エラー回数
                    dgvResult1.Item(CON_R1_MSGRECIVEERRTIME, n - 1).Value = stcChkNodeDats.TokenHoldTime(n).MsgReceiveErrTime           ' メッセージ伝送受信エラー検出時間
                    ' The first shown record sets the node number, start date and running max and
                    ' min. Later records only move the end date and widen the max and min, so the
                    ' summary covers the first record's start to the last record's end.
                    If n = 1 Then
                        strNodeNo = stcChkNodeDats.TokenHoldTime(n).NodeNo
                        strChkStartDate = stcChkNodeDats.TokenHoldTime(n).ChkStartDate
                        strChkEndDate = stcChkNodeDats.TokenHoldTime(n).ChkEndDate
                        ulngTokenHoldTimeMax = stcChkNodeDats.TokenHoldTime(n).MaxTime
                        ulngTokenHoldTimeMin = stcChkNodeDats.TokenHoldTime(n).MinTime
                    Else
                        strChkEndDate = stcChkNodeDats.TokenHoldTime(n).ChkEndDate
                        ' For example, MaxTime values 10, 20 and 31 leave 31 as the maximum, and
                        ' MinTime values 5, 3 and 4 leave 3 as the minimum.
                        If ulngTokenHoldTimeMax < stcChkNodeDats.TokenHoldTime(n).MaxTime Then
                            ulngTokenHoldTimeMax = stcChkNodeDats.TokenHoldTime(n).MaxTime
                        End If
                        If ulngTokenHoldTimeMin > stcChkNodeDats.TokenHoldTime(n).MinTime Then
                            ulngTokenHoldTimeMin = stcChkNodeDats.TokenHoldTime(n).MinTime
                        End If
                    End If
                    ' Both sums include every shown record, the first one too, so the averages
                    ' below divide by intRcd-1 records.
                    ulngAccTokenHoldTimeMax += stcChkNodeDats.TokenHoldTime(n).MaxTime
                    ulngAccTokenHoldTimeMin += stcChkNodeDats.TokenHoldTime(n).MinTime
                Next
                ' "/" on UInt64 and Integer gives a Double, and Math.Round rounds halves to even.
                ' For example, 10+20+31 = 61 over 3 records gives 20.33, stored as 20, and 20.5
                ' would also give 20.
                ulngTokenHoldTimeMaxAve = Convert.ToUInt64(Math.Round((ulngAccTokenHoldTimeMax / (intRcd - 1))))
                ulngTokenHoldTimeMinAve = Convert.ToUInt64(Math.Round((ulngAccTokenHoldTimeMin / (intRcd - 1))))

                '最大値と平均値を格納する
                dgvResult1.Item(CON_R1_NO, intRcd - 1).Value = strNodeNo                 ' NO
                ' The summary row's count column and the other event columns are left empty; only
                ' node, dates, max, min and the two averages are written.
                dgvResult1.Item(CON_R1_STARTDATE, intRcd - 1).Value = strChkStartDate      ' 測定開始時刻
                dgvResult1.Item(CON_R1_ENDDATE, intRcd - 1).Value = strChkEndDate          ' 測定終了時刻
                dgvResult1.Item(CON_R1_TOKENHOLDTIMEMAX, intRcd - 1).Value = ulngTokenHoldTimeMax    ' トークン保持時間最大値
                dgvResult1.Item(CON_R1_TOKENHOLDTIMEMIN, intRcd - 1).Value = ulngTokenHoldTimeMin   ' トークン保持時間最小値
                dgvResult1.Item(CON_R1_MAXAVERAGE, intRcd - 1).Value = ulngTokenHoldTimeMaxAve       ' トークン保持時間最大値の平均
                dgvResult1.Item(CON_R1_MINAVERAGE, intRcd - 1).Value = ulngTokenHoldTimeMinAve      ' トークン保持時間最小値の平均
            End If

            ' The data is read again from SelNodeData for the send-log grid. This grid has no
            ' summary row, so it gets exactly intRcd-1 rows.
            Dim stcChkNodeDat As clsNodeChk.stcChkNodeData = GclsNodeChk.SelNodeData
            intRcd = stcChkNodeDat.SendDataLog.Length 'チェック件数
            If intRcd <= 1 Then
                dgvResult2.RowCount = 0
            Else
                ' Records 1 to intRcd-1 go to rows 0 to intRcd-2; element 0 is skipped the same
                ' way as for TokenHoldTime.
                dgvResult2.RowCount = intRcd - 1    ' テーブルのレコード数
                For n = 1 To (intRcd - 1)
                    dgvResult2.Item(CON_R2_NO, n - 1).Value = stcChkNodeDat.SendDataLog(n).NodeNo                                ' NO
                    dgvResult2.Item(CON_R2_COUNT, n - 1).Value = stcChkNodeDat.SendDataLog(n).Count                              ' 検出回数
                    dgvResult2.Item(CON_R2_STARTDATE, n - 1).Value = stcChkNodeDat.SendDataLog(n).ChkStartDate                   ' 測定開始時刻
                    dgvResult2.Item(CON_R2_ENDDATE, n - 1).Value = stcChkNodeDat.SendDataLog(n).ChkEndDate                       ' 測定終了時刻
                    dgvResult2.Item(CON_R2_IP1, n - 1).Value = stcChkNodeDat.SendDataLog(n).IP1                                  ' IP1
                    dgvResult2.Item(CON_R2_IP1RECIVECOUNT, n - 1).Value = stcChkNodeDat.SendDataLog(n).IP1ReceiveCount           ' IP1受信ｶｳﾝﾀ
                    dgvResult2.Item(CON_R2_IP2, n - 1).Value = stcChkNodeDat.SendDataLog(n).IP2                                  ' IP2
                    dgvResult2.Item(CON_R2_IP2RECIVECOUNT, n - 1).Value = stcChkNodeDat.SendDataLog(n).IP2ReceiveCount           ' IP2受信ｶｳﾝﾀ
                    dgvResult2.Item(CON_R2_IP3, n - 1).Value = stcChkNodeDat.SendDataLog(n).IP3                                  ' IP3
                    dgvResult2.Item(CON_R2_IP3RECIVECOUNT, n - 1).Value = stcChkNodeDat.SendDataLog(n).IP3ReceiveCount           ' IP3受信ｶｳﾝﾀ
                    dgvResult2.Item(CON_R2_IP4, n - 1).Value = stcChkNodeDat.SendDataLog(n).IP4                                  ' IP4
                    dgvResult2.Item(CON_R2_IP4RECIVECOUNT, n - 1).Value = stcChkNodeDat.SendDataLog(n).IP4ReceiveCount           ' IP4受信ｶｳﾝﾀ
                    dgvResult2.Item(CON_R2_IP5, n - 1).Value = stcChkNodeDat.SendDataLog(n).IP5                                  ' IP5
                    dgvResult2.Item(CON_R2_IP5RECIVECOUNT, n - 1).Value = stcChkNodeDat.SendDataLog(n).IP5ReceiveCount           ' IP5受信ｶｳﾝﾀ
                    dgvResult2.Item(CON_R2_IP6, n - 1).Value = stcChkNodeDat.SendDataLog(n).IP6                                  ' IP6
                    dgvResult2.Item(CON_R2_IP6RECIVECOUNT, n - 1).Value = stcChkNodeDat.SendDataLog(n).IP6ReceiveCount           ' IP6受信ｶｳﾝﾀ
                    dgvResult2.Item(CON_R2_IP7, n - 1).Value = stcChkNodeDat.SendDataLog(n).IP7                                  ' IP7
                    dgvResult2.Item(CON_R2_IP7RECIVECOUNT, n - 1).Value = stcChkNodeDat.SendDataLog(n).IP7ReceiveCount           ' IP7受信ｶｳﾝﾀ
                    dgvResult2.Item(CON_R2_IP8, n - 1).Value = stcChkNodeDat.SendDataLog(n).IP8                                  ' IP8
                    dgvResult2.Item(CON_R2_IP8RECIVECOUNT, n - 1).Value = stcChkNodeDat.SendDataLog(n).IP8ReceiveCount           ' IP8受信ｶｳﾝﾀ
                    dgvResult2.Item(CON_R2_IP9, n - 1).Value = stcChkNodeDat.SendDataLog(n).IP9                                  ' IP9
                    dgvResult2.Item(CON_R2_IP9RECIVECOUNT, n - 1).Value = stcChkNodeDat.SendDataLog(n).IP9ReceiveCount           ' IP9受信ｶｳﾝﾀ
                    dgvResult2.Item(CON_R2_IP10, n - 1).Value = stcChkNodeDat.SendDataLog(n).IP10                                 ' IP10
                    dgvResult2.Item(CON_R2_IP10RECIVECOUNT, n - 1).Value = stcChkNodeDat.SendDataLog(n).IP10ReceiveCount          ' IP10受信ｶｳﾝﾀ
                Next
            End If
            ' The grids were hidden by InitDgvResult above, so the one matching the current radio
            ' button is shown again here.
            If radResult1.Checked Then
                dgvResult1.Visible = True
                dgvResult2.Visible = False
            Else
                dgvResult2.Visible = True
                dgvResult1.Visible = False
            End If

        Catch ex As Exception
            ' Any exception ends the fill part way. The rows already written stay in the grids,
            ' hidden, and the error text is only logged.
            ErrCode = 9
            ErrMsg = ex.Message
        Finally
            Call MouseON()
            ' Export is enabled even after a failure; cmdOutputCSV_Click then only checks whether
            ' the chosen grid has rows.
            cmdOutputCSV.Enabled = True
            cmdCheckResult.Enabled = True
            cmdClose.Enabled = True
            If ErrCode = 0 Then
                ' The node number in the log is taken from the combo box at this moment, not from
                ' the displayed data.
                GclsLogOutput.WriteLogString(1, "ﾉｰﾄﾞ測定結果を表示しました。 " & "ﾉｰﾄﾞNo=" & Me.cboNodeNo.SelectedItem)
            Else
                GclsLogOutput.WriteLogString(1, "ﾉｰﾄﾞ測定結果を表示できませんでした。 " & ErrMsg)
            End If
        End Try


    End Sub

    '---------------------------------------------------------------------------
    '   機能：閉じるボタン
    '   引数：なし
    '   戻値：なし
    '   備考：なし
    '---------------------------------------------------------------------------
    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click

        Dim cThisMethodName As String = "cmdClose_Click"
        Dim intRtn As Integer
        ' DefaultButton2 makes No the default answer, so pressing Enter keeps the form open.
        intRtn = Fnc_DspMsgBox("", MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, "測定結果を消去します。よろしいですか？", "", "", Me.Text)
        ' The MsgBoxResult value is compared with the Integer returned by Fnc_DspMsgBox. On Yes
        ' the form closes and frmResultNodeCheck_FormClosed logs the close.
        If intRtn = MsgBoxResult.Yes Then
            '終了
            Me.Close()
        Else
            Exit Sub
        End If

    End Sub
    '---------------------------------------------------------------------------
    '   機能：ﾃﾞｰﾀ出力
    '   引数：なし
    '   戻値：なし
    '   備考：
    '---------------------------------------------------------------------------
    Private Sub cmdOutputCSV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOutputCSV.Click
        Dim cThisMethodName As String = "cmdOutputCSV_Click"
        Dim intRtn As Integer, intRet As Integer
        Dim strFilePath As String = String.Empty, strMsg As String, strErrMsg As String = String.Empty
        Dim strTitle As String = String.Empty, dgv As DataGridView = New DataGridView
        ' The export takes whichever grid the radio buttons currently select, matching what is on
        ' screen.
        If radResult1.Checked Then
            dgv = dgvResult1
        Else
            dgv = dgvResult2
        End If
        ' A grid has no rows before any display, or when its data had one element or none; the
        ' user is then asked to display results first.
        If dgv.RowCount > 0 Then
            'CSVﾌｧｲﾙ指定処理
            With SaveFileDialog
                .Title = "測定結果一覧CSV出力"
                .DefaultExt = "CSV"
                .Filter = "CSVﾌｧｲﾙ (*.CSV)|*.CSV|すべて (*.*)|*.*"

                ' The default file name and the title used in the log text depend on which grid is
                ' being exported.
                If radResult1.Checked Then
                    .FileName = "ﾄｰｸﾝ保持時間測定結果一覧"
                    strTitle = "ﾄｰｸﾝ保持時間測定結果"
                Else
                    .FileName = "汎用通信ﾃﾞｰﾀ送信元ﾛｸﾞ結果一覧"
                    strTitle = "汎用通信ﾃﾞｰﾀ送信元ﾛｸﾞ測定結果"
                End If

                ' ShowDialog returns DialogResult.OK, whose numeric value equals MsgBoxResult.Ok,
                ' so a cancel skips the export without any message.
                intRet = .ShowDialog()
                If intRet = MsgBoxResult.Ok Then
                    GclsLogOutput.WriteLogString(1, C_LOGMSG_OUTPUT_S & "(" & strTitle & ") [ﾌｧｲﾙ名:" & .FileName & "]")
                    strFilePath = .FileName
                    Call MouseOFF()

                    ' Returns 0 on success and 9 on failure; on failure strErrMsg gets the
                    ' exception text.
                    intRtn = Fnc_OutputCsv(strFilePath, dgv, strErrMsg)

                    Call MouseON()

                    ' On failure the detailed line with module, method, file and exception goes to
                    ' the log with the first argument 2, then the short failure text with 1, and
                    ' the user sees an error box.
                    If intRtn <> 0 Then
                        strMsg = "CSVﾌｧｲﾙ出力に失敗しました。" & vbCrLf & "[ﾌｧｲﾙ名:" & strFilePath & "]"
                        GclsLogOutput.WriteLogString(2, cModuleName & "." & cThisMethodName & " CSVﾌｧｲﾙ出力失敗[ﾌｧｲﾙ名:" & strFilePath & "]" & strErrMsg)
                        GclsLogOutput.WriteLogString(1, C_LOGMSG_OUTPUT_NG)
                        Call Fnc_DspMsgBox("", MsgBoxStyle.Critical, strMsg, "", "", Me.Text)

                    Else
                        strMsg = "CSVﾌｧｲﾙ出力に成功しました。" & vbCrLf & "[ﾌｧｲﾙ名:" & strFilePath & "]"
                        GclsLogOutput.WriteLogString(1, C_LOGMSG_OUTPUT_OK)
                        Call Fnc_DspMsgBox("", MsgBoxStyle.Information, strMsg, "", "", Me.Text)
                    End If
                End If
            End With
        Else
            ' Shown when the selected grid is empty, also when the other grid has rows.
            strMsg = "測定結果を表示してください。"
            Call Fnc_DspMsgBox("", MsgBoxStyle.Exclamation, strMsg, "", "", Me.Text)
        End If

    End Sub
    '---------------------------------------------------------------------------
    '   機能：CSV出力処理
    '   引数：pFileName - IN - 出力ファイル名（フルパス）
    '       ：pDataGridView - IN - 設定値
    '       ：pErrMsg - OUT - エラーメッセージ
    '   戻値：処理結果
    '   備考：
    '---------------------------------------------------------------------------
    Private Function Fnc_OutputCsv( _
            ByVal pFileName As String, _
            ByVal pDataGridView As System.Windows.Forms.DataGridView, _
            ByRef pErrMsg As String _
        ) As Integer

        Dim cThisMethodName As String = "Fnc_OutputCsv"
        Dim tRow As Integer
        Dim tCol As Integer
        Dim strLine As String
        Dim tStlmStreamWriter As IO.StreamWriter
        Dim ErrCode As Integer = 0
        Try
            ' Passing False overwrites any existing file. Encoding.Default is the system's ANSI
            ' code page, not UTF-8.
            tStlmStreamWriter = New StreamWriter(pFileName, False, System.Text.Encoding.Default)
            'ヘッダ
            strLine = String.Empty
            ' The header line is the trimmed column header texts joined by commas, in column index
            ' order.
            strLine = pDataGridView.Columns(0).HeaderText.Trim()
            For tCol = 1 To (pDataGridView.ColumnCount - 1)
                strLine = strLine & "," & pDataGridView.Columns(tCol).HeaderText.Trim()
            Next
            tStlmStreamWriter.WriteLine(strLine)
            'ヘッダ以後の行を出力
            For tRow = 0 To (pDataGridView.RowCount - 1)
                strLine = String.Empty
                ' Cell values are written as they are with no quoting. A cell with no value
                ' becomes empty text when joined with &.
                strLine = pDataGridView.Item(0, tRow).Value
                For tCol = 1 To (pDataGridView.ColumnCount - 1)
                    strLine = strLine & "," & pDataGridView.Item(tCol, tRow).Value
                Next
                tStlmStreamWriter.WriteLine(strLine)
            Next
            ' Closed here on success; the Catch block closes it through CloseWriter when something
            ' fails.
            tStlmStreamWriter.Close()
            tStlmStreamWriter = Nothing

        Catch ex As Exception

            ' Any exception, from opening the file to writing a row, gives the same code 9; the
            ' caller tells them apart only by pErrMsg.
            ErrCode = 9
            pErrMsg = ex.Message
            ' The file is closed on this path too, so that it is not left open and locked.
            Call CloseWriter(tStlmStreamWriter)
        End Try
        Return ErrCode

    End Function

    Private Sub cboNodeNo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboNodeNo.SelectedIndexChanged
        Dim cThisMethodName As String = "cboNodeNo_SelectedIndexChanged"
        Dim intRet As Integer
        Dim strMsg As String
        ' The combo index is used as the row index in GclsNodeChk. Results already shown in the
        ' grids are not refreshed until cmdCheckResult is pressed.
        intRet = GclsNodeChk.SelectNodeDataRow(cboNodeNo.SelectedIndex)
        ' A nonzero return only brings up a warning; the selection stays, and a later display
        ' reads whatever SelNodeData then holds.
        If intRet <> 0 Then
            strMsg = "測定結果が存在しません"
            Fnc_DspMsgBox("", MsgBoxStyle.Exclamation, strMsg, "", "", Me.Text)
        End If
    End Sub
End Class
