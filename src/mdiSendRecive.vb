'------------------------------------------------------------------------------------
'   FAリンク対応機器用 FLNセットアップツール 汎用コマンド送受信画面 コードビハインドファイル
'
'   クラス名：mdiSendRecive
'       機能：画面制御
'
'       新規作成　2010.08.xx
'------------------------------------------------------------------------------------
Imports System.IO
Imports System.Text
'------------------------------------------------------------------------------------
'   Dim宣言
'------------------------------------------------------------------------------------
Public Class mdiSendRecive
    '画面名称
    Private Const cModuleName As String = "mdiSendRecive"
    ''' <summary>
    ''' Characters per text line when a loaded file is reflowed into the send box. Sixteen bytes
    ''' written as two hex digits plus a separating space take 16 × 3 = 48 characters, so each full
    ''' reflowed line holds 16 bytes.
    ''' </summary>
    Private Const C_LINECHAR_COUNT As Integer = 48  'CSV出力時の１行当たりの文字数
    ''' <summary>
    ''' Title lines that CmdRecv places in the received box above the header dump and above the
    ''' data-part dump. They are not blank, so Fnc_OutputRecData writes them to the file too.
    ''' </summary>
    Private Const C_RECIVE_HEADER_TITLE As String = "ＦＡリンクヘッダ"
    Private Const C_RECIVE_DATA_TITLE As String = "データ部"
    ''' <summary>
    ''' Operator log texts written at level 1: the _S, _OK and _NG suffixes mark the start, success
    ''' and failure of each operation. Some handlers pass the same wording as literals instead of
    ''' these constants.
    ''' </summary>
    Private Const C_LOGMSG_CLOSE_S As String = "汎用ｺﾏﾝﾄﾞ送受信画面を終了します。"
    Private Const C_LOGMSG_SIN_S As String = "CSVﾌｧｲﾙより送信ﾃﾞｰﾀの読込を実行します。"
    Private Const C_LOGMSG_SIN_OK As String = "CSVﾌｧｲﾙより送信ﾃﾞｰﾀの読込に成功しました。"
    Private Const C_LOGMSG_SIN_NG As String = "CSVﾌｧｲﾙより送信ﾃﾞｰﾀの読込に失敗しました。"
    Private Const C_LOGMSG_SOUT_S As String = "送信ﾃﾞｰﾀのCSV出力を実行します。"
    Private Const C_LOGMSG_SOUT_OK As String = "送信ﾃﾞｰﾀのCSV出力に成功しました。"
    Private Const C_LOGMSG_SOUT_NG As String = "送信ﾃﾞｰﾀのCSV出力に失敗しました。"
    Private Const C_LOGMSG_ROUT_S As String = "受信ﾃﾞｰﾀのCSV出力を実行します。"
    Private Const C_LOGMSG_ROUT_OK As String = "受信ﾃﾞｰﾀのCSV出力に成功しました。"
    Private Const C_LOGMSG_ROUT_NG As String = "受信ﾃﾞｰﾀのCSV出力に失敗しました。"
    Private Const C_LOGMSG_SET_S As String = "汎用ｺﾏﾝﾄﾞの送受信を実行します。"
    Private Const C_LOGMSG_SET_OK As String = "汎用ｺﾏﾝﾄﾞの送受信に成功しました。"
    Private Const C_LOGMSG_SET_NG As String = "汎用ｺﾏﾝﾄﾞの送受信に失敗しました。"
    ''' <summary>
    ''' Highest index of the command table, not its size. InitCboCommand dimensions
    ''' m_TransCommandList(CMD_COUNT) and loops 0 To CMD_COUNT, giving 23 entries numbered 0 to 22.
    ''' </summary>
    Private Const CMD_COUNT As Integer = 22

    ''' <summary>
    ''' Kept parallel to cboCommand, so entry n describes combo item n and SelectedIndex indexes it
    ''' directly. Indexes 0 to 3 are the block read/write commands, the only ones for which address
    ''' and size are taken from the screen.
    ''' </summary>
    Private m_TransCommandList() As stcTransCmamand 'コマンド変換リスト（コマンドコンボボックスのインデックスと関連付け⇒列挙型で付ければよかった）
    Private m_SendDataBytes() As Byte       '送信データ作成用バイト配列
    ''' <summary>
    ''' IP of the node chosen in cboNodeNo, set by cboNodeNo_SelectedIndexChanged. cmdSend sends to
    ''' it, and CmdRecv rejects a reply whose IP does not parse to an equal address.
    ''' </summary>
    Private m_IPAddress As String           '送信先のIPアドレス
    ''' <summary>
    ''' Command code of the request in flight, parsed from strSendCommand in cmdSend. CmdRecv
    ''' compares the reply's CommandCd against it.
    ''' </summary>
    Private m_CommandCd As Integer          '送信時のコマンドコード
    ''' <summary>
    ''' Created at the start of each CmdRecv to hold the reply header and set to Nothing in its
    ''' Finally, so it lives for one reply only.
    ''' </summary>
    Private m_clsDataFormat As clsDataFormat

    '--構造体定義--
    Private Structure stcTransCmamand
        ''' <summary>
        ''' Holds the code sent, the code expected in reply and the display name. InitCboCommand
        ''' joins the three, two spaces apart, into the combo text; cmdSend converts strSendCommand
        ''' with CInt, so it must hold a number.
        ''' </summary>
        Public strSendCommand As String
        Public strRecCommand As String
        Public strCommandName As String
    End Structure

    ''' <summary>
    ''' Declared WithEvents, so each instance assigned here gets CmdRecv attached to its CmdRecv
    ''' event, and assigning Nothing detaches it. A non-Nothing value means a request is waiting for
    ''' its reply.
    ''' </summary>
    Private WithEvents m_FLNSetupTool As clsFLNSetupTool
    '------------------------------------------------------------------------------------
    '   機能：閉じる
    '------------------------------------------------------------------------------------
    Private Sub mdiSendRecive_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        Dim FncName As String = "mdiSendRecive_Disposed"        ' 関数名取得
        'ログ出力
        GclsLogOutput.WriteLogString(1, C_LOGMSG_CLOSE_S)

        ' Clears the global GbDispSendRecive, so it reads False once this form has been disposed.
        If GbDispSendRecive Then
            GbDispSendRecive = False
        End If

    End Sub
    Private Sub mdiSendRecive_FormClosing(ByVal sender As Object, _
             ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim FncName As String = "mdiSendRecive_FormClosing"
        ' m_FLNSetupTool is set only from a send until CmdRecv or a failed send releases it, so
        ' this question appears only while a reply is awaited. Answering Yes closes the link and
        ' clears GboolExecFlg; No cancels the close.
        If Not IsNothing(m_FLNSetupTool) Then
            'メッセージ設定
            Dim bufMsg As String = "汎用ｺﾏﾝﾄﾞ送受信中です。通信を終了し画面を閉じますか？"
            Dim ret As Integer
            ' Fnc_DspMsgBox returns the pressed button. DefaultButton2 makes No the default, so
            ' pressing Enter keeps the form open.
            ret = Fnc_DspMsgBox("", MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, bufMsg, C_EMPTY_STRING, C_EMPTY_STRING, Me.Text)
            '===============================================
            '## メッセージダイアログの「何番目のボタンが押されたか」を
            '## フラグとして返す
            If ret = vbYes Then
                ' Closing the tool and dropping the reference detaches CmdRecv, so no reply
                ' reaches this form any more. GboolExecFlg is cleared here because CmdRecv, which
                ' normally clears it, will not run.
                Me.m_FLNSetupTool.Close()
                Me.m_FLNSetupTool = Nothing
                GboolExecFlg = False
            Else
                ' Cancelling the close leaves the request pending; CmdRecv later unlocks the
                ' screen when the reply arrives.
                e.Cancel = True
            End If
            '===============================================
        End If

    End Sub

    ''' <summary>
    ''' Fills the node combo, then the command combo, and each sets SelectedIndex 0, which raises
    ''' its SelectedIndexChanged handler. The node labels, m_IPAddress and the address/size
    ''' enablement are therefore set before the form is shown.
    ''' </summary>
    Private Sub mdiSendRecive_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim FncName As String = "mdiSendRecive_Load"        ' 関数名取得
        '   画面の位置、大きさの設定を行う
        Me.Size = New Size(800, 600)

        'ノードNo.　コンボボックス初期化
        Call InitCboNodeNo()

        'コマンドコンボボックス初期化
        Call InitCboCommand()

        'テキストボックス初期化
        Call InitSendReciveData()
    End Sub

#Region " ボタンイベント "

    'CMD 閉じる
    Private Sub cmdColse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        ' Me.Close goes through mdiSendRecive_FormClosing, which asks for confirmation while a
        ' reply is still awaited.
        Dim FncName As String = "cmdColse_Click"        ' 関数名取得

        '// ウィンドウを閉じる
        Me.Close()
    End Sub

    'CMD 送信データ入力　--　送信データ取込
    Private Sub cmdInputSD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdInputSD.Click
        ' Loads a text file into the send box: the dialog picks the file, ChkFileExists guards it,
        ' and Fnc_ReadSendData reflows its hex into 48-character lines. Result carries the outcome
        ' to Finally: 0 for success or cancel, 998 for a missing file, and 10001 for a read
        ' failure or any other exception.
        Dim FncName As String = "cmdInputSD_Click"
        Dim Result As Integer
        Dim ErrMsg As String = String.Empty
        Dim LogMsg As String = String.Empty
        Dim strFile As String = String.Empty
        ' Separates a cancelled dialog from a real load, both of which leave Result at 0, so only
        ' a real load writes the success log.
        Dim IsCancel As Boolean = False

        Dim intRtn As Integer       '--戻り値取得用
        Dim intRes As Integer       '--関数結果取得用

        '## 関数処理開始 ##
        GboolExecFlg = True

        '########################################
        '入力チェック処理
        Result = 0
        Try
            '2009/02/23 No.15 ADD-S-------------------------------
            '終了ボタンを押下できなくする
            Call SetEnabledCmd(False)
            Me.cmdClose.Enabled = False
            '2009/02/23 No.15 ADD-E-------------------------------

            'openfrodrクラス設定
            With Me.OpenFileDialog
                .Title = "送信データ読込"
                .DefaultExt = "txt"
                .Filter = ("Textﾌｧｲﾙ (*.txt)|*.txt|すべて (*.*)|*.*")
                .FileName = ""

                'ファイル選択ダイアログの表示
                intRtn = .ShowDialog()
            End With

            ' Any dialog result other than OK counts as a cancel; nothing is read and no error is
            ' shown.
            If intRtn = DialogResult.OK Then
                'OKボタンがクリックされたとき、選択されたファイルを読み込む
                '   Readログ出力
                GclsLogOutput.WriteLogString(1, "CSVﾌｧｲﾙより送信ﾃﾞｰﾀの読込を実行します。" & _
                                             " [ﾌｧｲﾙ名:" & Me.OpenFileDialog.FileName & "]")

                strFile = Me.OpenFileDialog.FileName
                ' Throwing IO_NoFindFileException with 998 sends control to its own Catch, which
                ' copies OrgResult into Result. Finally then shows the missing-file message naming
                ' strFile.
                If Not ChkFileExists(strFile) Then
                    Throw New IO_NoFindFileException(998, "")
                End If
                'マウスカーソル操作(砂時計表示）
                Call MouseOFF()
                'CSVの読込
                Result = Fnc_ReadSendData(strFile, LogMsg)

            Else
                'キャンセルされた時
                IsCancel = True
                Result = 0
            End If
        Catch ex As IO_NoFindFileException
            'ファイル存在せず
            Result = ex.OrgResult
        Catch ex As Exception
            ErrMsg = "mdiSendRecive." & FncName & " " & _
                    ex.Message
            GclsLogOutput.WriteLogString(2, ErrMsg)
            Result = 10001
            LogMsg = ex.Message
        Finally
            'マウスカーソル操作(矢印表示）
            Call MouseON()
            ' Cursor and controls are restored before any message box, so the screen is usable
            ' again whether the load worked, failed or was cancelled.
            Call SetEnabledCmd(True)
            Me.cmdClose.Enabled = True


            If Result = 0 Then
                If Not IsCancel Then
                    GclsLogOutput.WriteLogString(1, "CSVﾌｧｲﾙより送信ﾃﾞｰﾀの読込に成功しました。")
                End If
                ' After a successful or cancelled load, focus moves to the send button.
                Me.cmdSend.Focus()

            Else
                '   画面表示メッセージ設定
                intRes = MsgBoxStyle.Critical

                ' Result picks the dialog text. 10001 shows the generic abort text and logs
                ' LogMsg, 998 names the missing file, and any other non-zero code reports a read
                ' failure with the file name.
                Select Case Result
                    Case Is = 10001
                        ErrMsg = "続行不能な異常が発生した為、処理を中止しました。"
                        GclsLogOutput.WriteLogString(2, "mdiSendRecive." & FncName & " " & _
                                LogMsg)
                    Case Is = 998
                        ErrMsg = "指定されたﾌｧｲﾙが存在しません。" & vbCrLf & _
                                 "[ﾌｧｲﾙ名称:" & strFile & "]"
                        GclsLogOutput.WriteLogString(2, "mdiSendRecive." & FncName & _
                            " CSVﾌｧｲﾙ存在せず[ﾌｧｲﾙ名:" & strFile & "]")

                    Case Else
                        ErrMsg = "送信データの読込に失敗しました。" & vbCrLf & _
                                 "[ﾌｧｲﾙ名称:" & strFile & "]"
                        GclsLogOutput.WriteLogString(2, "mdiSendRecive." & FncName & _
                            " CSVﾌｧｲﾙ読込失敗[ﾌｧｲﾙ名:" & strFile & "]" & LogMsg)

                End Select
                GclsLogOutput.WriteLogString(1, "CSVﾌｧｲﾙより送信ﾃﾞｰﾀの読込に失敗しました。")
                '処理結果画面表示
                Call Fnc_DspMsgBox(C_EMPTY_STRING, intRes, ErrMsg, C_EMPTY_STRING, C_EMPTY_STRING, Me.Text)
            End If

            'グローバル変数：処理中フラグをOFFする
            GboolExecFlg = False
        End Try
    End Sub

    'CMD 送信データ出力　--　送信データ出力（CSV出力）
    Private Sub cmdOutputSD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOutputSD.Click
        ' Saves the send box to a file chosen in the save dialog. Fnc_OutputSendData returns 0 or
        ' 9, and any exception in this handler becomes 10001. Finally reports a non-zero Result,
        ' logs success only when the dialog was not cancelled, and clears GboolExecFlg on every
        ' path.
        Dim FncName As String = "cmdOutputSD_Click"
        Dim Result As Integer
        Dim ErrMsg As String = String.Empty
        Dim LogMsg As String = String.Empty
        Dim strFile As String = String.Empty
        Dim IsCancel As Boolean = False
        Dim Buf As String       '--汎用文字列バッファ
        Dim intRtn As Integer       '--戻り値取得用

        GboolExecFlg = True
        Try

            'saveファイルダイアログ設定
            With Me.SaveFileDialog
                .Title = ("送信ﾃﾞｰﾀ出力")
                .DefaultExt = "txt"
                .Filter = ("Textﾌｧｲﾙ (*.txt)|*.txt|すべて (*.*)|*.*")
                ' The proposed name ends in a stamp of two digits each for year, month, day, hour,
                ' minute and second, twelve digits in all. Saves in different seconds therefore
                ' get different default names, and DefaultExt adds .txt when no extension is
                ' typed.
                .FileName = ("送信データ_" & Format(Now(), "yyMMddHHmmss"))

                '/// ﾌｧｲﾙ選択ダイアログの表示
                intRtn = .ShowDialog()
            End With
            If intRtn = DialogResult.OK Then
                'ログ出力
                GclsLogOutput.WriteLogString(1, "送信ﾃﾞｰﾀのCSV出力を実行します。" & _
                                         " [ﾌｧｲﾙ名:" & Me.SaveFileDialog.FileName & "]")

                strFile = Me.SaveFileDialog.FileName


                'マウスカーソル操作(砂時計表示）
                Call MouseOFF()
                'ファイル書き込み処理
                SetEnabledCmd(False)
                ' On failure ErrMsg receives the exception text, which Finally appends to the
                ' error log line.
                Result = Fnc_OutputSendData(strFile, ErrMsg)

                If Result = 0 Then
                    Buf = "送信データの出力に成功しました。" & vbCrLf & _
                             "[ﾌｧｲﾙ名:" & strFile & "]"

                    Call Fnc_DspMsgBox(C_EMPTY_STRING, MsgBoxStyle.Information, Buf, C_EMPTY_STRING, C_EMPTY_STRING, Me.Text)

                End If
            Else
                'キャンセルされた時
                IsCancel = True
                Result = 0
            End If

        Catch ex As Exception
            Buf = "mdiSendRecive." & FncName & " " & _
                    ex.Message
            GclsLogOutput.WriteLogString(2, Buf)
            Result = 10001
            ErrMsg = ex.Message

        Finally
            'マウスカーソル操作(矢印表示）
            Call MouseON()
            SetEnabledCmd(True)
            ' Only a non-zero Result reaches the error log and the Critical dialog. On 0, IsCancel
            ' decides whether the success line is logged.
            If Result <> 0 Then
                Buf = "送信データの出力に失敗しました。" & vbCrLf & _
                    "[ﾌｧｲﾙ名:" & strFile & "]"
                GclsLogOutput.WriteLogString(2, "mdiSendRecive." & FncName & _
                    " CSVﾌｧｲﾙ出力失敗[ﾌｧｲﾙ名:" & strFile & "]" & ErrMsg)
                GclsLogOutput.WriteLogString(1, C_LOGMSG_SOUT_NG)
                Call Fnc_DspMsgBox(C_EMPTY_STRING, MsgBoxStyle.Critical, Buf, C_EMPTY_STRING, C_EMPTY_STRING, Me.Text)
            Else
                If Not IsCancel Then
                    GclsLogOutput.WriteLogString(1, C_LOGMSG_SOUT_OK)
                End If
            End If

            'グローバル変数：処理中フラグをOFFする
            GboolExecFlg = False
        End Try

    End Sub

    'CMD 送信
    Private Sub cmdSend_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSend.Click
        ' Validates the send box and the address/size fields, builds the request bytes and hands
        ' them to a new clsFLNSetupTool. Success here only means the request went out: Finally
        ' then does nothing, so the busy cursor, disabled controls and GboolExecFlg stay set until
        ' CmdRecv handles the reply. Every failure becomes a Result code that Finally maps to a
        ' message.
        Dim FncName As String = "cmdSend_Click"
        Dim WkisWideChar As Boolean
        Dim WkhBuffer As Byte()
        Dim reqdata As Byte()
        Dim ResBuf() As String
        Dim recData() As String
        Dim i As Integer
        Dim j As Integer
        Dim Result As Integer
        Dim ErrMsg As String = String.Empty
        Dim LogMsg As String = String.Empty
        Dim WkstrLog As String = String.Empty

        '1-9.引数設定
        '3.送信コマンド
        Dim wkuintMsgSeq As UInt32
        '4.送信データのサイズ(バイト単位)
        '5.送信データの先頭アドレス
        Dim wkintSendDataLen As Integer
        '6.受信データの先頭アドレス
        '7.受信データの格納可能サイズ
        '8.タイムアウト値(秒単位)
        Dim wkintAddress As UInteger
        Dim wkintSize As Integer
        Dim wkintReqTimeOut As Integer

        GboolExecFlg = True

        Result = 0
        reqdata = Nothing
        WkhBuffer = Nothing

        ResBuf = Nothing
        recData = Nothing
        ' The log line below calls SelectedItem.ToString; with no node selected that throws and
        ' ends in the general Catch as 10001.
        Try
            'ログ出力
            GclsLogOutput.WriteLogString(1, "汎用ｺﾏﾝﾄﾞの送受信を実行します。" & _
                                             " 対象ﾉｰﾄﾞ=" & Me.cboNodeNo.SelectedItem.ToString & _
                                             " 送信ｺﾏﾝﾄﾞ=" & m_TransCommandList(Me.cboCommand.SelectedIndex).strSendCommand)

            'マウスカーソル設定
            Call MouseOFF()
            ' Controls go off before validation. On failure Finally turns them back on; on success
            ' CmdRecv does.
            SetEnabledCmd(False)

            '送信データ取得
            If Me.txtSendData.TextLength > 0 Then
                ' Lines gives one string per text line, without line breaks. The checks below
                ' rewrite these entries in place.
                ResBuf = Me.txtSendData.Lines

                '1行づつ読込、文字チェック
                If Result = 0 Then
                    ' A line for which ChkIsWideChar returns True stops all checking with 16101
                    ' before any hex check runs.
                    For j = 0 To ResBuf.Length - 1
                        WkisWideChar = ChkIsWideChar(ResBuf(j))
                        If WkisWideChar Then
                            Result = 16101
                            Exit For
                        End If
                    Next
                End If
                If Result = 0 Then
                    ' Fnc_ChkStrSendData takes its argument ByRef, so passing ResBuf(j) replaces
                    ' the entry with its upper-cased hex digits, spaces removed. For example ' 0a
                    ' 1B' becomes '0A1B'; a non-hex character returns non-zero and leaves the
                    ' entry as it was.
                    For j = 0 To ResBuf.Length - 1
                        i = Me.Fnc_ChkStrSendData(ResBuf(j))
                        If i <> 0 Then
                            Result = 16101
                            Exit For
                        End If
                    Next
                End If
                '送信データをバイト配列へ
                If Result = 0 Then
                    ' Fnc_SetSendDataBytes pairs the cleaned digits into bytes, so '0A1B' yields
                    ' 0x0A and 0x1B. An empty send box skips this whole block and leaves WkhBuffer
                    ' Nothing.
                    i = Me.Fnc_SetSendDataBytes(WkhBuffer, ResBuf)

                    If i <> 0 Then
                        Result = 16101
                    End If

                End If
            End If

            'コマンドパケット用パラメータ設定
            If Result = 0 Then
                ' CInt parses the table's send code. The same value is passed to CmdSend as a
                ' UShort and compared in CmdRecv.
                m_CommandCd = CInt(Me.m_TransCommandList(Me.cboCommand.SelectedIndex).strSendCommand)

                'アドレス・サイズは特定のコマンドのみ有効
                Select Case Me.cboCommand.SelectedIndex
                    ' Only indexes 0 to 3 read address and size. This list must stay in step with
                    ' SetEnabledCmd, cboCommand_SelectedIndexChanged and txtSize_Leave.
                    Case Is = 0, 1          'BIT READ/WRITE
                        ' IsNullOrEmpty tests the untrimmed text, so an address of only spaces
                        ' passes this test and then fails in Convert.
                        If Not String.IsNullOrEmpty(Me.txtAddress.Text) Then
                            ' Base-16 Convert.ToUInt32 accepts up to eight hex digits, giving 0 to
                            ' FFFFFFFF. Non-hex or longer text throws and ends in the general
                            ' Catch as 10001, not 16102.
                            wkintAddress = Convert.ToUInt32(Me.txtAddress.Text.Trim, 16)
                        Else
                            '未入力エラー
                            Throw New InputValueErrException(16102, "")
                        End If
                        If Not String.IsNullOrEmpty(Me.txtSize.Text) Then
                            ' Convert.ToUInt16 limits the entry to 0..65535 before the range
                            ' check; larger or non-numeric text throws and becomes 10001. An empty
                            ' field and an out-of-range value both report 16103.
                            wkintSize = Convert.ToUInt16(Me.txtSize.Text.Trim, 10)
                            ' For the two byte-block commands the upper bound is GC_DATA_LEN.
                            If wkintSize < 1 Or wkintSize > GC_DATA_LEN Then
                                '範囲外
                                Throw New InputValueErrException(16103, "")
                            End If
                        Else
                            '未入力エラー
                            Throw New InputValueErrException(16103, "")
                        End If
                    Case Is = 2, 3          'WORD READ/WRITE
                        If Not String.IsNullOrEmpty(Me.txtAddress.Text) Then
                            wkintAddress = Convert.ToUInt32(Me.txtAddress.Text.Trim, 16)
                        Else
                            '未入力エラー
                            Throw New InputValueErrException(16102, "")
                        End If
                        If Not String.IsNullOrEmpty(Me.txtSize.Text) Then
                            wkintSize = Convert.ToUInt16(Me.txtSize.Text.Trim, 10)
                            ' The word-block commands cap the size at 512; for example, 600 fails
                            ' here with 16104.
                            If wkintSize < 1 Or wkintSize > 512 Then
                                '範囲外
                                Throw New InputValueErrException(16104, "")
                            End If
                        Else
                            '未入力エラー
                            Throw New InputValueErrException(16104, "")
                        End If
                    ' Every other command sends address 0 and size 0, whatever the disabled fields
                    ' contain.
                    Case Else           'その他のコマンドはアドレス・サイズには特定の値(0）を渡す
                        wkintAddress = 0
                        wkintSize = 0
                End Select

                'タイムアウト
                wkintReqTimeOut = GAppSetting.intResTimeOut

                '送信データサイズ
                If Not IsNothing(WkhBuffer) Then
                    ' Clone gives reqdata its own array, whose Length becomes the send size. With
                    ' no send data, reqdata is Nothing and the size is 0.
                    reqdata = DirectCast(WkhBuffer.Clone, Byte())
                    wkintSendDataLen = reqdata.Length
                Else
                    reqdata = Nothing
                    wkintSendDataLen = 0
                End If


            End If

            ' Assigning the new tool to the WithEvents field attaches CmdRecv before Open and
            ' CmdSend run, so the reply handler is in place before the request goes out.
            If Result = 0 Then
                'オープン
                Me.m_FLNSetupTool = New clsFLNSetupTool
                ' Open must return 0. Any other value is logged as a port-open system error and
                ' becomes 10001.
                i = Me.m_FLNSetupTool.Open(0)
                If i = 0 Then
                    'メッセージシーケンス値取得
                    wkuintMsgSeq = IncMsgSeq()
                    'コマンド送信
                    i = Me.m_FLNSetupTool.CmdSend( _
                                m_IPAddress, CUShort(m_CommandCd), _
                                wkintReqTimeOut, wkintSendDataLen, _
                                reqdata, wkuintMsgSeq, _
                                wkintAddress, CUShort(wkintSize))
                    '*******************************
                    '★★ 送信時にエラーが返された場合
                    '*******************************
                    If i <> 0 Then
                        ' CmdSend's return codes 1, 2, 3, 4 and 999 map to log labels. Another
                        ' non-zero code leaves WkstrLog empty but still fails with 10001, and the
                        ' log line records IP, command, timeout and message sequence.
                        Select Case i
                            Case Is = 1
                                WkstrLog = "ｺｰﾄﾞ=001:ｼｽﾃﾑｴﾗｰ"
                            Case Is = 2
                                WkstrLog = "ｺｰﾄﾞ=002:ﾊﾟﾗﾒﾀｴﾗｰ"
                            Case Is = 3
                                WkstrLog = "ｺｰﾄﾞ=003:送信ｴﾗｰ"
                            Case Is = 4
                                WkstrLog = "ｺｰﾄﾞ=004:受信ｴﾗｰ"
                            Case Is = 999
                                WkstrLog = "ｺｰﾄﾞ=999:ﾀｲﾑｱｳﾄｴﾗｰ"
                        End Select
                        Result = 10001
                        LogMsg = WkstrLog & " IP:" & Me.m_IPAddress & " ｺﾏﾝﾄﾞ:" & m_CommandCd.ToString & " ﾀｲﾑｱｳﾄ:" & wkintReqTimeOut.ToString & " ﾒｯｾｰｼﾞ連番:" & wkuintMsgSeq.ToString
                        GclsLogOutput.WriteLogString(2, "mdiSendRecive." & FncName & " " & LogMsg)

                    End If
                Else
                    Result = 10001
                    WkstrLog = "ｺｰﾄﾞ=001:ｼｽﾃﾑｴﾗｰ ﾎﾟｰﾄｵｰﾌﾟﾝ失敗"
                    GclsLogOutput.WriteLogString(2, "mdiSendRecive." & FncName & " " & WkstrLog)

                End If
            End If

        Catch ex As InputValueErrException
            ' Input errors carry their 16102 to 16104 code in OrgResult and write no error-log
            ' line. Only the dialog and the level-1 failure line report them.
            Result = ex.OrgResult
            '*******************************
            '★★ その他の異常
            '*******************************
        Catch ex As Exception
            Result = 10001
            WkstrLog = ex.Message
            GclsLogOutput.WriteLogString(2, "mdiSendRecive." & FncName & " " & WkstrLog)

        Finally
            ' Runs only for failures. A tool already created is closed and released so CmdRecv
            ' cannot fire, and the screen is unlocked; on success CmdRecv does this work later.
            If Result <> 0 Then
                If Not IsNothing(Me.m_FLNSetupTool) Then
                    Me.m_FLNSetupTool.Close()
                    Me.m_FLNSetupTool = Nothing
                End If
                Call MouseON()
                SetEnabledCmd(True)
                '   画面表示メッセージ設定
                Select Case Result
                    ' 16101 covers wide characters, non-hex characters and byte-conversion
                    ' failures alike.
                    Case Is = 10001
                        ErrMsg = "続行不能な異常が発生した為、処理を中止しました。"
                    Case Is = 16101
                        ErrMsg = "送信ﾃﾞｰﾀが範囲外の値です。" & vbCrLf & _
                               "16進値0～F、半角ｽﾍﾟｰｽ、改行の範囲で入力してください。"
                    Case Is = 16102
                        ErrMsg = "仮想ﾒﾓﾘ空間のｱﾄﾞﾚｽが範囲外の値です。" & _
                                    "16進値0 ～ FFFFFFFF の範囲で入力してください。"
                    Case Is = 16103 'サイズエラー(BITリード/ライト時）圏外のとき
                        ErrMsg = "仮想ﾒﾓﾘ空間のｻｲｽﾞが範囲外の値です。" & _
                                    "1 ～ 1024 の範囲で入力してください。"
                    Case Is = 16104 'サイズエラー(WORDリード/ライト時）圏外のとき
                        ErrMsg = "仮想ﾒﾓﾘ空間のｻｲｽﾞが範囲外の値です。" & _
                                    "1 ～ 512 の範囲で入力してください。"
                End Select
                'ログ出力
                GclsLogOutput.WriteLogString(1, "汎用ｺﾏﾝﾄﾞの送受信に失敗しました。")
                '処理結果画面表示
                Call Fnc_DspMsgBox(C_EMPTY_STRING, MsgBoxStyle.Critical, ErrMsg, C_EMPTY_STRING, C_EMPTY_STRING, Me.Text)
                'グローバル変数：処理中フラグをOFFする
                GboolExecFlg = False
            End If
        End Try

    End Sub

    'CMD 受信データ出力　--　受信データ出力（CSV出力)
    Private Sub cmdOutputRD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOutputRD.Click
        ' Same flow as cmdOutputSD, but writes the received box through Fnc_OutputRecData with the
        ' received-data titles and log texts.
        Dim IsCancel As Boolean = False
        Dim FncName As String = "cmdOutputRD_Click"
        Dim Result As Integer
        Dim ErrMsg As String = String.Empty
        Dim LogMsg As String = String.Empty
        Dim strFile As String = String.Empty
        Dim Buf As String       '--汎用文字列バッファ
        Dim intRtn As Integer       '--戻り値取得用

        GboolExecFlg = True
        Try

            'saveファイルダイアログ設定
            With Me.SaveFileDialog
                .Title = ("受信ﾃﾞｰﾀ出力")
                .DefaultExt = "txt"
                .Filter = ("Textﾌｧｲﾙ (*.txt)|*.txt|すべて (*.*)|*.*")
                .FileName = ("受信データ_" & Format(Now(), "yyMMddHHmmss"))

                '/// ﾌｧｲﾙ選択ダイアログの表示
                intRtn = .ShowDialog()
            End With
            If intRtn = DialogResult.OK Then
                'ログ出力
                GclsLogOutput.WriteLogString(1, "受信ﾃﾞｰﾀのCSV出力を実行します。" & _
                                         " [ﾌｧｲﾙ名:" & Me.SaveFileDialog.FileName & "]")

                strFile = Me.SaveFileDialog.FileName


                'マウスカーソル操作(砂時計表示）
                Call MouseOFF()
                'ファイル出力
                '----------------------------テスト当日変更---------------------------------------------

                SetEnabledCmd(False)
                ' Returns 0 or 9, with the exception text in ErrMsg.
                Result = Fnc_OutputRecData(strFile, ErrMsg)
                '----------------------------テスト当日変更 end-----------------------------------------
                If Result = 0 Then
                    Buf = "受信データの出力に成功しました。" & vbCrLf & _
                             "[ﾌｧｲﾙ名:" & strFile & "]"

                    Call Fnc_DspMsgBox(C_EMPTY_STRING, MsgBoxStyle.Information, Buf, C_EMPTY_STRING, C_EMPTY_STRING, Me.Text)

                End If
            Else
                'キャンセルされた時
                IsCancel = True
                Result = 0
            End If

        Catch ex As Exception
            Buf = "mdiSendRecive.cmdOutputRD_Click " & _
                    ex.Message
            GclsLogOutput.WriteLogString(2, Buf)
            Result = 10001
            ErrMsg = ex.Message

        Finally
            'マウスカーソル操作(矢印表示）
            Call MouseON()
            SetEnabledCmd(True)
            If Result <> 0 Then
                Buf = "受信データの出力に失敗しました。" & vbCrLf & _
                    "[ﾌｧｲﾙ名:" & strFile & "]"
                GclsLogOutput.WriteLogString(2, "mdiSendRecive." & FncName & _
                    " CSVﾌｧｲﾙ出力失敗[ﾌｧｲﾙ名:" & strFile & "]" & ErrMsg)
                GclsLogOutput.WriteLogString(1, C_LOGMSG_ROUT_NG)
                Call Fnc_DspMsgBox(C_EMPTY_STRING, MsgBoxStyle.Critical, Buf, C_EMPTY_STRING, C_EMPTY_STRING, Me.Text)
            Else
                If Not IsCancel Then
                    GclsLogOutput.WriteLogString(1, C_LOGMSG_ROUT_OK)
                End If
            End If
            'グローバル変数：処理中フラグをOFFする
            GboolExecFlg = False
        End Try
    End Sub

#End Region

#Region " 汎用処理郡 "

    '機能:画面初期化処理（設定追加待ち
    Private Sub InitSendReciveData()
        ' Empties both data boxes; Load calls it after the combos are filled.
        Dim FncName As String = "InitSendReciveData"        ' 関数名取得

        'テキスト初期化
        Me.txtSendData.Text = String.Empty
        Me.txtReciveData.Text = String.Empty
    End Sub

    '機能：ノードＮＯ・コンボボックス初期化処理
    Private Sub InitCboNodeNo()
        Dim FncName As String = "InitCboNodeNo"        ' 関数名取得

        Dim wkLoop As Integer

        ' Node numbers are added in GclsNodeList order. The selection handler finds the node again
        ' by comparing the value, not the index.
        Me.cboNodeNo.Items.Clear()
        For wkLoop = 0 To GclsNodeList.NodeListCountA - 1
            Me.cboNodeNo.Items.Add(GclsNodeList.NodeNoA(wkLoop))
        Next
        ' Needs at least one node in the list. Setting index 0 raises
        ' cboNodeNo_SelectedIndexChanged, which fills the node labels and m_IPAddress.
        Me.cboNodeNo.SelectedIndex = 0

    End Sub

    '機能：コマンド・コンボボックス初期化処理
    Private Sub InitCboCommand()
        Dim FncName As String = "InitCboCommand"        ' 関数名取得

        Dim wkLoop As Integer
        Dim data As String = String.Empty

        Me.cboCommand.Items.Clear()
        m_TransCommandList = Nothing
        ' ReDim with CMD_COUNT as upper bound gives CMD_COUNT + 1 entries. The loop below has a
        ' Case for every index 0 to 22, so every entry is filled.
        ReDim m_TransCommandList(CMD_COUNT)

        For wkLoop = 0 To CMD_COUNT

            Select Case wkLoop

                ' The table uses the CMD_ constants with suffixes 03 to 11, 13 to 15 and 18 to 28,
                ' in that order, and the Case number becomes each command's combo index.
                Case 0 'バイトブロックリード
                    m_TransCommandList(wkLoop).strSendCommand = CMD_S03
                    m_TransCommandList(wkLoop).strRecCommand = CMD_R03
                    m_TransCommandList(wkLoop).strCommandName = CMD_NAME03
                Case 1 'バイトブロックライト
                    m_TransCommandList(wkLoop).strSendCommand = CMD_S04
                    m_TransCommandList(wkLoop).strRecCommand = CMD_R04
                    m_TransCommandList(wkLoop).strCommandName = CMD_NAME04
                Case 2 'ワードブロックリード
                    m_TransCommandList(wkLoop).strSendCommand = CMD_S05
                    m_TransCommandList(wkLoop).strRecCommand = CMD_R05
                    m_TransCommandList(wkLoop).strCommandName = CMD_NAME05
                Case 3 'ワードブロックライト
                    m_TransCommandList(wkLoop).strSendCommand = CMD_S06
                    m_TransCommandList(wkLoop).strRecCommand = CMD_R06
                    m_TransCommandList(wkLoop).strCommandName = CMD_NAME06
                Case 4 'ネットワークパラメータリード
                    m_TransCommandList(wkLoop).strSendCommand = CMD_S07
                    m_TransCommandList(wkLoop).strRecCommand = CMD_R07
                    m_TransCommandList(wkLoop).strCommandName = CMD_NAME07
                Case 5 'ネットワークパラメータライト
                    m_TransCommandList(wkLoop).strSendCommand = CMD_S08
                    m_TransCommandList(wkLoop).strRecCommand = CMD_R08
                    m_TransCommandList(wkLoop).strCommandName = CMD_NAME08
                Case 6 '停止指令
                    m_TransCommandList(wkLoop).strSendCommand = CMD_S09
                    m_TransCommandList(wkLoop).strRecCommand = CMD_R09
                    m_TransCommandList(wkLoop).strCommandName = CMD_NAME09
                Case 7 '運転指令
                    m_TransCommandList(wkLoop).strSendCommand = CMD_S10
                    m_TransCommandList(wkLoop).strRecCommand = CMD_R10
                    m_TransCommandList(wkLoop).strCommandName = CMD_NAME10
                Case 8 'プロファイルリード
                    m_TransCommandList(wkLoop).strSendCommand = CMD_S11
                    m_TransCommandList(wkLoop).strRecCommand = CMD_R11
                    m_TransCommandList(wkLoop).strCommandName = CMD_NAME11
                Case 9 'ログデータリード
                    m_TransCommandList(wkLoop).strSendCommand = CMD_S13
                    m_TransCommandList(wkLoop).strRecCommand = CMD_R13
                    m_TransCommandList(wkLoop).strCommandName = CMD_NAME13
                Case 10 'ログデータクリア
                    m_TransCommandList(wkLoop).strSendCommand = CMD_S14
                    m_TransCommandList(wkLoop).strRecCommand = CMD_R14
                    m_TransCommandList(wkLoop).strCommandName = CMD_NAME14
                Case 11 'メッセージ折返し
                    m_TransCommandList(wkLoop).strSendCommand = CMD_S15
                    m_TransCommandList(wkLoop).strRecCommand = CMD_R15
                    m_TransCommandList(wkLoop).strCommandName = CMD_NAME15
                Case 12 'ＩＯ割付設定
                    m_TransCommandList(wkLoop).strSendCommand = CMD_S18
                    m_TransCommandList(wkLoop).strRecCommand = CMD_R18
                    m_TransCommandList(wkLoop).strCommandName = CMD_NAME18
                Case 13 'ＩＯ割付読み出し
                    m_TransCommandList(wkLoop).strSendCommand = CMD_S19
                    m_TransCommandList(wkLoop).strRecCommand = CMD_R19
                    m_TransCommandList(wkLoop).strCommandName = CMD_NAME19
                Case 14 'トークン保持時間測定開始
                    m_TransCommandList(wkLoop).strSendCommand = CMD_S20
                    m_TransCommandList(wkLoop).strRecCommand = CMD_R20
                    m_TransCommandList(wkLoop).strCommandName = CMD_NAME20
                Case 15 'トークン保持時間測定終了
                    m_TransCommandList(wkLoop).strSendCommand = CMD_S21
                    m_TransCommandList(wkLoop).strRecCommand = CMD_R21
                    m_TransCommandList(wkLoop).strCommandName = CMD_NAME21
                Case 16 '汎用通信データ送信元ログ測定開始
                    m_TransCommandList(wkLoop).strSendCommand = CMD_S22
                    m_TransCommandList(wkLoop).strRecCommand = CMD_R22
                    m_TransCommandList(wkLoop).strCommandName = CMD_NAME22
                Case 17 '汎用通信データ送信元ログ測定終了
                    m_TransCommandList(wkLoop).strSendCommand = CMD_S23
                    m_TransCommandList(wkLoop).strRecCommand = CMD_R23
                    m_TransCommandList(wkLoop).strCommandName = CMD_NAME23
                Case 18 'コンフィギュレーション用パラメータ設定
                    m_TransCommandList(wkLoop).strSendCommand = CMD_S24
                    m_TransCommandList(wkLoop).strRecCommand = CMD_R24
                    m_TransCommandList(wkLoop).strCommandName = CMD_NAME24
                Case 19 '参加ノード管理情報パラメータ読出し
                    m_TransCommandList(wkLoop).strSendCommand = CMD_S25
                    m_TransCommandList(wkLoop).strRecCommand = CMD_R25
                    m_TransCommandList(wkLoop).strCommandName = CMD_NAME25
                Case 20 '自ノード管理情報パラメータ読出し
                    m_TransCommandList(wkLoop).strSendCommand = CMD_S26
                    m_TransCommandList(wkLoop).strRecCommand = CMD_R26
                    m_TransCommandList(wkLoop).strCommandName = CMD_NAME26
                Case 21 '自ノード設定情報パラメータ読出し
                    m_TransCommandList(wkLoop).strSendCommand = CMD_S27
                    m_TransCommandList(wkLoop).strRecCommand = CMD_R27
                    m_TransCommandList(wkLoop).strCommandName = CMD_NAME27
                Case 22 'ノードリセット
                    m_TransCommandList(wkLoop).strSendCommand = CMD_S28
                    m_TransCommandList(wkLoop).strRecCommand = CMD_R28
                    m_TransCommandList(wkLoop).strCommandName = CMD_NAME28

            End Select
        Next

        ' Combo text is send code, receive code and name joined by two spaces. Items are added in
        ' table order, so the combo index equals the table index.
        For wkLoop = 0 To CMD_COUNT
            data = m_TransCommandList(wkLoop).strSendCommand
            data = data & "  " & m_TransCommandList(wkLoop).strRecCommand
            data = data & "  " & m_TransCommandList(wkLoop).strCommandName
            Me.cboCommand.Items.Add(data)
        Next

        ' Selecting item 0 raises cboCommand_SelectedIndexChanged, which enables address and size
        ' because item 0 is a block command.
        Me.cboCommand.SelectedIndex = 0

    End Sub

    '機能：ノードNo変更による動作変化
    Private Sub cboNodeNo_SelectedIndexChanged(ByVal sender As Object, _
                                          ByVal e As System.EventArgs) Handles cboNodeNo.SelectedIndexChanged
        ' Looks up the selected node number in GclsNodeList and copies the first match's details
        ' to the labels and its IP to m_IPAddress. Numeric fields go through LibNumNullChg before
        ' display.
        Dim FncName As String = "cboNodeNo_SelectedIndexChanged"        ' 関数名取得
        Dim wkLoop As Integer

        'ノード情報フィールド設定
        For wkLoop = 0 To GclsNodeList.NodeListCountA - 1

            ' SelectedItem is an Object, so = compares it late-bound with the node number. The
            ' first equal entry wins, and a later duplicate number is never shown.
            If Me.cboNodeNo.SelectedItem = GclsNodeList.NodeNoA(wkLoop) Then
                Me.lblNodeName.Text = GclsNodeList.NodeNameA(wkLoop)
                Me.lblVenderName.Text = GclsNodeList.VenderNameA(wkLoop)
                Me.lblVenderStyle.Text = GclsNodeList.VenderStyleA(wkLoop)
                Me.lblCommon1Adress.Text = LibNumNullChg(GclsNodeList.Com1AdressA(wkLoop))
                Me.lblCommon1Size.Text = LibNumNullChg(GclsNodeList.Com1SizeA(wkLoop))
                Me.lblCommon2Adress.Text = LibNumNullChg(GclsNodeList.Com2AdressA(wkLoop))
                Me.lblCommon2Size.Text = LibNumNullChg(GclsNodeList.Com2SizeA(wkLoop))
                Me.lblTokenHoldTime.Text = LibNumNullChg(GclsNodeList.TokenHoldTimeA(wkLoop))
                Me.lblMinFrame.Text = LibNumNullChg(GclsNodeList.MinFrameA(wkLoop))
                Me.m_IPAddress = GclsNodeList.IPAdressA(wkLoop)
                Exit For
            End If
        Next
        'フィールド初期化
        If String.IsNullOrEmpty(Me.cboNodeNo.SelectedItem) Then
            ' With no selection, every label is emptied and m_IPAddress holds an empty string.
            Me.lblNodeName.Text = String.Empty
            Me.lblVenderName.Text = String.Empty
            Me.lblVenderStyle.Text = String.Empty
            Me.lblCommon1Adress.Text = String.Empty
            Me.lblCommon1Size.Text = String.Empty
            Me.lblCommon2Adress.Text = String.Empty
            Me.lblCommon2Size.Text = String.Empty
            Me.lblTokenHoldTime.Text = String.Empty
            Me.lblMinFrame.Text = String.Empty
            Me.m_IPAddress = String.Empty
        End If
    End Sub

    '機能：実行中ボタン属性変更
    Private Sub SetEnabledCmd(ByVal pBool As Boolean)
        ' Turns every input and button on or off together around long operations. Address and size
        ' take pBool only for command indexes 0 to 3; for the rest they stay off even when pBool
        ' is True.
        Dim FncName As String = "SetEnabledCmd"        ' 関数名取得

        '入力エリアのON/OFF
        Me.cboNodeNo.Enabled = pBool
        Me.cboCommand.Enabled = pBool
        'コマンドによるエリア属性変更
        Select Case cboCommand.SelectedIndex
            ' These indexes match the block commands for which cmdSend reads address and size.
            Case Is = 0, 1, 2, 3
                Me.txtAddress.Enabled = pBool
                Me.txtSize.Enabled = pBool
            Case Else
                Me.txtAddress.Enabled = False
                Me.txtSize.Enabled = False
        End Select
        Me.txtSendData.Enabled = pBool

        'ボタン非活性処理
        Me.cmdClose.Enabled = pBool
        Me.cmdInputSD.Enabled = pBool
        Me.cmdOutputRD.Enabled = pBool
        Me.cmdOutputSD.Enabled = pBool
        Me.cmdSend.Enabled = pBool

    End Sub
#End Region

#Region " CSV入出力処理 "

    '機能:CSV出力関数
    Private Function Fnc_OutputRecData(ByVal pFileName As String, ByRef pErrMsg As String) As Integer
        ' Writes the received box to pFileName in Encoding.Default and replaces any existing file,
        ' since append is False. Returns 0, or 9 with the exception text in pErrMsg.
        Dim FncName As String = "Fnc_OutputRecData"
        Dim ErrCode As Integer = 0
        Dim fs As System.IO.StreamWriter
        Dim LogMsg As String = String.Empty
        Dim i As Integer = 0

        Try
            fs = New System.IO.StreamWriter(pFileName, False, System.Text.Encoding.Default)

            'テキスト１行読込
            For i = 0 To Me.txtReciveData.Lines.Length - 1
                LogMsg = Me.txtReciveData.Lines(i)
                ' The blank test uses the trimmed text, but the line is written untrimmed. The
                ' one-space separator line CmdRecv puts before the data title is therefore left
                ' out of the file.
                If Not String.IsNullOrEmpty(LogMsg.Trim) Then
                    fs.WriteLine(LogMsg)
                End If
            Next
            fs.Close()  'ファイルを閉じる
            fs = Nothing

        Catch ex As Exception
            ErrCode = 9
            pErrMsg = ex.Message
            ' The file is closed on this path too, so that it is not left open and locked.
            Call CloseWriter(fs)
        End Try

        Return ErrCode

    End Function

    '機能:送信データをCSV出力する関数
    Private Function Fnc_OutputSendData(ByVal pFileName As String, ByRef pErrMsg As String) As Integer
        ' Same as Fnc_OutputRecData for the send box: non-blank lines only, existing file
        ' replaced, 0 on success, 9 with pErrMsg on failure.
        Dim FncName As String = "Fnc_OutputSendData"
        Dim ErrCode As Integer = 0
        Dim fs As System.IO.StreamWriter
        Dim LogMsg As String = String.Empty
        Dim i As Integer = 0

        Try
            fs = New System.IO.StreamWriter(pFileName, False, System.Text.Encoding.Default)

            'テキスト１行読込
            For i = 0 To Me.txtSendData.Lines.Length - 1
                LogMsg = Me.txtSendData.Lines(i)
                If Not String.IsNullOrEmpty(LogMsg.Trim) Then
                    fs.WriteLine(LogMsg)
                End If
            Next
            fs.Close()  'ファイルを閉じる
            fs = Nothing

        Catch ex As Exception
            ErrCode = 9
            pErrMsg = ex.Message
            ' The file is closed on this path too, so that it is not left open and locked.
            Call CloseWriter(fs)
        End Try

        Return ErrCode
    End Function

    '機能:送信データ一括取込関数
    Private Function Fnc_ReadSendData(ByVal pFileName As String, _
                        ByRef pErrMsg As String) As Integer
        ' Reads the file line by line and rebuilds its text as two-character groups separated by
        ' single spaces, cut into lines of C_LINECHAR_COUNT characters, then replaces the send box
        ' with them. Characters are not checked for hex here; cmdSend does that. Returns 0, or
        ' 10001 with the exception text in pErrMsg.
        Dim FncName As String = "Fnc_ReadSendData"
        Dim RecData() As String
        Dim LineIndex As Integer
        Dim charLoop As Integer
        Dim i As Integer
        Dim RecCount As Integer
        Dim ErrCode As Integer = 0
        Dim fs As StreamReader = Nothing
        RecData = Nothing
        Dim tmpData As String
        Dim RecLine As String
        Dim CsvString As String
        Try
            'Encodingは日本語（既定値）
            fs = New StreamReader(pFileName, Encoding.Default)

            '取込データの行数
            RecCount = 0
            CsvString = String.Empty
            '内部用ループカウンタ
            LineIndex = 0

            ' ReadLine returns Nothing at end of file, which ends the loop. Empty lines are
            ' skipped without changing LineIndex.
            Do
                RecLine = fs.ReadLine 'CSVから1行読込

                If Not String.IsNullOrEmpty(RecLine) Then
                    '１行内の解析
                    For charLoop = 1 To RecLine.Length
                        tmpData = Mid(RecLine, charLoop, 1)

                        Select Case LineIndex

                            '1バイト目の1文字目：先頭部が“ ”なら破棄
                            Case 0
                                ' Spaces before a byte's first character are dropped.
                                If tmpData = " " Then
                                    LineIndex = 0
                                    tmpData = String.Empty
                                Else
                                    LineIndex = 1
                                End If
                            '1バイト目の2文字目：“ ”なら破棄
                            Case 1
                                ' Spaces between a byte's two characters are dropped, so 'A B'
                                ' becomes 'AB'.
                                If tmpData = " " Then
                                    LineIndex = 1
                                    tmpData = String.Empty
                                Else
                                    LineIndex = 2
                                End If
                            '次のバイトの1文字目：区切りの“ ”を付ける
                            Case 2
                                ' After a complete byte, one space from the file is kept as the
                                ' separator, and a character arriving instead gets a space put in
                                ' front. For example, both '0A1B' and '0A  1B' become '0A 1B'.
                                If tmpData = " " Then
                                    LineIndex = 0
                                Else
                                    tmpData = " " & tmpData
                                    LineIndex = 1
                                End If

                        End Select

                        If Not String.IsNullOrEmpty(tmpData) Then
                            For i = 1 To tmpData.Length
                                CsvString = CsvString & Mid(tmpData, i, 1)
                                ' Characters are moved one at a time, so a line breaks at exactly
                                ' 48 characters. With 16 bytes per line, the 48th character is the
                                ' separator before byte 17, so each full line ends with a space.
                                If CsvString.Length >= C_LINECHAR_COUNT Then

                                    ReDim Preserve RecData(RecCount)
                                    RecData(RecCount) = CsvString

                                    CsvString = String.Empty
                                    RecCount = RecCount + 1
                                End If
                            Next
                        End If
                    Next
                End If
            Loop Until RecLine Is Nothing

            '残りの解析データを配列に追加
            If Not String.IsNullOrEmpty(CsvString) Then
                ' The tail shorter than 48 characters becomes the last line.
                ReDim Preserve RecData(RecCount)
                RecData(RecCount) = CsvString
                CsvString = String.Empty
            End If

            '配列の解析データをテキストボックスに置き換える
            If Not IsNothing(RecData) Then
                ' If the file gave no characters, RecData stays Nothing and the send box keeps its
                ' old text.
                Me.txtSendData.Lines = RecData
            End If

        Catch ex As Exception
            ErrCode = 10001
            pErrMsg = ex.Message
        End Try
        ' The reader is closed after the Try on both the success and failure paths. A constructor
        ' failure leaves fs Nothing and skips this.
        If Not IsNothing(fs) Then
            fs.Close()  'ファイルを閉じる
            fs = Nothing
        End If
        Return ErrCode
    End Function

#End Region

#Region " 16進⇒10進変換処理 "

    '機能:１バイト16進文字列を10進数値（バイト型）にして返す
    Private Function Fnc_ConvHexToDecimal(ByVal pValue As String, _
                                ByRef pResult As Byte) As Integer
        ' Parses one or two hex digits by prefixing &H for CByte: '0A' gives 10, 'FF' gives 255
        ' and a lone 'C' gives 12. Text that CByte rejects returns 1 with pResult 0.
        Dim FncName As String = "Fnc_ConvHexToDecimal"
        Dim ErrCode As Integer = 0

        Try
            pResult = CByte("&H" & pValue)
        Catch ex As Exception
            ErrCode = 1
            pResult = 0
        End Try

        Return ErrCode

    End Function

    '機能:送信データテキストに格納された値をチェック
    '     ＯＫであればCSV出力時の文字列で置換え
    Private Function Fnc_ChkStrSendData(ByRef pStrSendData As String) As Integer
        ' Checks one line on its upper-cased form. Digits and A to F are kept, CR, LF and space
        ' are dropped, and anything else stops with 1. The caller's string is replaced by the kept
        ' digits only on success; an empty input becomes an empty string, and an exception returns
        ' 9 after logging.
        Dim FncName As String = "Fnc_ChkStrSendData"
        Dim i As Integer
        Dim ErrCode As Integer = 0
        Dim tmpStrSendData As String    '一時格納送信データ
        Dim tmpStr As String = String.Empty    '一時格納文字列
        tmpStrSendData = String.Empty

        Try
            If Not String.IsNullOrEmpty(pStrSendData) Then
                For i = 1 To pStrSendData.Length
                    tmpStr = Mid(pStrSendData.ToUpper, i, 1)
                    ' Asc gives the character code: 48 to 57 are '0' to '9' and 65 to 70 are 'A'
                    ' to 'F'. Lower-case a to f pass because of the ToUpper above.
                    Select Case Asc(tmpStr)
                        Case 48 To 57   '0～9(16進表記だから、10進扱いで対応）
                            tmpStrSendData = tmpStrSendData & tmpStr
                        Case 65 To 70   'A～F
                            tmpStrSendData = tmpStrSendData & tmpStr
                        Case 10 'LF(ラインフィード 半角改行
                        Case 13 'CR(キャリッジリターン 半角改行
                        Case 32 '半角スペース
                        Case Else
                            ErrCode = 1
                    End Select

                    If ErrCode <> 0 Then
                        Exit For
                    End If
                Next
            Else
                tmpStrSendData = String.Empty

            End If
            If ErrCode = 0 Then
                pStrSendData = tmpStrSendData
            End If
        Catch ex As Exception
            ErrCode = 9
            GclsLogOutput.WriteLogString(2, "mdiSendRecive." & FncName & " " & ex.Message)
        End Try

        Return ErrCode
    End Function

    '機能:送信データテキストに格納された値をバイト配列に格納する
    '
    Private Function Fnc_SetSendDataBytes(ByRef pBytes() As Byte, ByVal pStrSendData() As String) As Integer
        ' Sizes pBytes from the total digit count, then converts each line two characters at a
        ' time through Fnc_ConvHexToDecimal. Pairing restarts on every line, so lines '0A1' and
        ' 'B2' give 0x0A, 0x01 and 0xB2. Returns 0, 2 if a pair does not convert, or 1 on an
        ' exception.
        Dim ResultBuf As Byte
        Dim FncName As String = "Fnc_SetSendDataBytes"
        Dim WkintCnt As Integer
        Dim [lib] As Integer
        Dim i As Integer
        Dim j As Integer
        Dim ErrCode As Integer = 0
        [lib] = 0
        Dim WkintLen As Integer
        Dim WkcharBuf As String
        Try
            'めもり確保
            pBytes = Nothing

            '単純に16進×2でバイト数にする。
            WkintLen = 0
            For i = 0 To pStrSendData.Length - 1
                WkintLen = WkintLen + pStrSendData(i).Length
            Next

            ' '/' is floating-point division, rounded when assigned to Integer. Four digits give 4
            ' / 2 - 1 = 1, an upper bound for two bytes; five digits give 1.5, which rounds to 2,
            ' room for three.
            WkintLen = (WkintLen / 2) - 1
            ReDim pBytes(WkintLen)

            WkintCnt = 0
            For i = 0 To pStrSendData.Length - 1

                For j = 1 To pStrSendData(i).Length Step 2

                    WkcharBuf = Mid(pStrSendData(i), j, 2)

                    [lib] = Fnc_ConvHexToDecimal(WkcharBuf, ResultBuf)
                    If [lib] = 0 Then
                        pBytes(WkintCnt) = ResultBuf
                        WkintCnt = WkintCnt + 1
                    Else
                        ErrCode = 2
                        Exit For
                    End If
                Next
                If ErrCode <> 0 Then
                    Exit For
                End If

            Next
        Catch ex As Exception
            ErrCode = 1
            GclsLogOutput.WriteLogString(2, "mdiSendRecive." & FncName & " " & ex.Message)
        End Try

        Return ErrCode

    End Function

#End Region

#Region " 16進⇒文字変換処理または10進変換処理 "

    '受信データをCSV用テキスト格納配列に展開する処理
    Private Function Fnc_SetDspRecData(ByVal pRecDataBytes() As Byte, _
                            ByRef pStrRecBuffer() As String) As Integer
        ' Formats bytes as a dump, 16 per line: each byte as two upper-case hex digits and a
        ' space, then ':' and a text column. Full lines are emitted inside the loop, and a final
        ' partial line is padded to 16 columns after it. pStrRecBuffer is rebuilt from Nothing;
        ' the return is 0, or 9 after logging an exception.
        Dim isSecondByte As Boolean
        Dim FncName As String = "Fnc_SetDspRecData"
        Dim WkhBuffer() As Byte
        Dim MBOnPairByte() As Byte
        Dim l_intLoop_Line As Integer
        Dim l_intLoop_OneLine As Integer
        Dim i As Integer
        Dim WkintCnt As Integer
        Dim ret As Integer
        'データバッファ
        Dim strBuf As String = String.Empty
        Dim strDspBuf As String = String.Empty
        Dim DspBufLine As String = String.Empty
        Dim spaceBuf As String = String.Empty
        ReDim MBOnPairByte(1)

        '引数の配列を初期化
        pStrRecBuffer = Nothing
        WkhBuffer = Nothing
        ret = 0
        ' isSecondByte means the previous byte opened a two-byte character. It carries across
        ' lines, so a pair split at a line end shows its character in the next line's text column.
        isSecondByte = False


        'データを１行１行表示する
        Try

            l_intLoop_Line = 0
            WkintCnt = 0

            For l_intLoop_OneLine = 0 To pRecDataBytes.Length - 1

                'リザルトデータバッファに1バイト追加
                ReDim Preserve WkhBuffer(l_intLoop_Line)
                ' WkhBuffer holds the current line. ReDim Preserve at index 0, right after a full
                ' line, shrinks it back to one element.
                WkhBuffer(l_intLoop_Line) = pRecDataBytes(l_intLoop_OneLine)

                '## 1行は16バイト

                If l_intLoop_Line >= 15 Then

                    ' Reached when the 16th byte of a line has been stored at index 15.
                    For i = 0 To l_intLoop_Line

                        ' Every branch writes the same hex text and differs only in the text
                        ' column. Bytes 0 to 31, 127 and 253 to 255 show '.'; 32 to 126, 128 and
                        ' 161 to 223 show Chr of the byte; 129 to 160 and 224 to 252 open a pair.
                        ' Any byte that arrives while a pair is open closes it, and both bytes are
                        ' decoded together with Encoding.Default.
                        Select Case WkhBuffer(i)

                            Case 0 To 31 'NULL～US
                                strBuf = Hex(WkhBuffer(i))
                                If strBuf.Length = 1 Then
                                    strBuf = "0" & strBuf
                                End If
                                If Not isSecondByte Then
                                    strDspBuf = "."
                                Else
                                    isSecondByte = False
                                    MBOnPairByte(1) = WkhBuffer(i)
                                    strDspBuf = Encoding.Default.GetString(MBOnPairByte)
                                    ' After each decoded pair the buffer is reset to two zero
                                    ' bytes for the next one.
                                    ReDim MBOnPairByte(1)
                                End If

                            Case 32 To 126 'SP～～
                                strBuf = Hex(WkhBuffer(i))
                                If strBuf.Length = 1 Then
                                    strBuf = "0" & strBuf
                                End If
                                If Not isSecondByte Then
                                    strDspBuf = Chr(WkhBuffer(i))
                                Else
                                    isSecondByte = False
                                    MBOnPairByte(1) = WkhBuffer(i)
                                    strDspBuf = Encoding.Default.GetString(MBOnPairByte)
                                    ReDim MBOnPairByte(1)
                                End If

                            Case Is = 127, 253, 254, 255  '	DEL ～～
                                strBuf = Hex(WkhBuffer(i))
                                If strBuf.Length = 1 Then
                                    strBuf = "0" & strBuf
                                End If
                                If Not isSecondByte Then
                                    strDspBuf = "."
                                Else
                                    isSecondByte = False
                                    MBOnPairByte(1) = WkhBuffer(i)
                                    strDspBuf = Encoding.Default.GetString(MBOnPairByte)
                                    ReDim MBOnPairByte(1)
                                End If

                            Case Is = 128
                                strBuf = Hex(WkhBuffer(i))
                                If strBuf.Length = 1 Then
                                    strBuf = "0" & strBuf
                                End If
                                If Not isSecondByte Then
                                    strDspBuf = Chr(WkhBuffer(i))
                                Else
                                    isSecondByte = False
                                    MBOnPairByte(1) = WkhBuffer(i)
                                    strDspBuf = Encoding.Default.GetString(MBOnPairByte)
                                    ReDim MBOnPairByte(1)
                                End If

                            Case 129 To 160  '漢字 ～～
                                strBuf = Hex(WkhBuffer(i))
                                If strBuf.Length = 1 Then
                                    strBuf = "0" & strBuf
                                End If
                                If Not isSecondByte Then
                                    ' A lead byte adds no text yet; its character appears when the
                                    ' next byte completes the pair.
                                    isSecondByte = True
                                    MBOnPairByte(0) = WkhBuffer(i)
                                Else
                                    isSecondByte = False
                                    MBOnPairByte(1) = WkhBuffer(i)
                                    strDspBuf = Encoding.Default.GetString(MBOnPairByte)
                                    ReDim MBOnPairByte(1)
                                End If

                            Case 161 To 223 'JISｶﾅ～～
                                strBuf = Hex(WkhBuffer(i))
                                If strBuf.Length = 1 Then
                                    strBuf = "0" & strBuf
                                End If
                                If Not isSecondByte Then
                                    strDspBuf = Chr(WkhBuffer(i))
                                Else
                                    isSecondByte = False
                                    MBOnPairByte(1) = WkhBuffer(i)
                                    strDspBuf = Encoding.Default.GetString(MBOnPairByte)
                                    ReDim MBOnPairByte(1)
                                End If

                            Case 224 To 252   '～～
                                strBuf = Hex(WkhBuffer(i))
                                If strBuf.Length = 1 Then
                                    strBuf = "0" & strBuf
                                End If
                                If Not isSecondByte Then
                                    isSecondByte = True

                                    MBOnPairByte(0) = WkhBuffer(i)
                                Else
                                    isSecondByte = False

                                    MBOnPairByte(1) = WkhBuffer(i)
                                    strDspBuf = Encoding.Default.GetString(MBOnPairByte)
                                    ReDim MBOnPairByte(1)
                                End If

                        End Select

                        DspBufLine = DspBufLine & strBuf & " "
                        ' While a pair is open nothing is added to the text column, so one decoded
                        ' character stands under two hex columns. For example, 0x41 shows 'A',
                        ' while 0x82 then 0xA0 show a single character decoded from both.
                        If Not isSecondByte Then
                            spaceBuf = spaceBuf & strDspBuf
                        End If

                    Next

                    '＊解析データが１６バイトに達した場合の処理
                    '１６バイトに達した場合に1行文字列をテキストボックスデータ用
                    'テキスト格納用配列にセットする
                    ReDim Preserve pStrRecBuffer(WkintCnt)
                    ' A full line is 16 × 3 = 48 characters of hex ending in a space, then ':' and
                    ' the text.
                    pStrRecBuffer(WkintCnt) = DspBufLine & ":" & spaceBuf

                    WkintCnt = WkintCnt + 1
                    l_intLoop_Line = 0
                    DspBufLine = String.Empty
                    spaceBuf = String.Empty
                Else
                    l_intLoop_Line = l_intLoop_Line + 1
                End If

            Next
            ' After the loop WkhBuffer holds the last line's bytes. If the count was a multiple of
            ' 16 it still has 16 elements from the last full line, so no extra line is added; 20
            ' bytes leave 4 here and give one padded line. An empty input leaves WkhBuffer
            ' Nothing, so reading Length ends in the Catch with 9.
            If WkhBuffer.Length < 16 Then
                For i = 0 To 15
                    If i < WkhBuffer.Length Then

                        Select Case WkhBuffer(i)

                            Case 0 To 31 'NULL～US
                                strBuf = Hex(WkhBuffer(i))
                                If strBuf.Length = 1 Then
                                    strBuf = "0" & strBuf
                                End If
                                If Not isSecondByte Then
                                    strDspBuf = "."
                                Else
                                    isSecondByte = False
                                    MBOnPairByte(1) = WkhBuffer(i)
                                    strDspBuf = Encoding.Default.GetString(MBOnPairByte)
                                    ReDim MBOnPairByte(1)
                                End If

                            Case 32 To 126 'SP～～
                                strBuf = Hex(WkhBuffer(i))
                                If strBuf.Length = 1 Then
                                    strBuf = "0" & strBuf
                                End If
                                If Not isSecondByte Then
                                    strDspBuf = Chr(WkhBuffer(i))
                                Else
                                    isSecondByte = False
                                    MBOnPairByte(1) = WkhBuffer(i)
                                    strDspBuf = Encoding.Default.GetString(MBOnPairByte)
                                    ReDim MBOnPairByte(1)
                                End If

                            Case Is = 127, 253, 254, 255  '	DEL ～～
                                strBuf = Hex(WkhBuffer(i))
                                If strBuf.Length = 1 Then
                                    strBuf = "0" & strBuf
                                End If
                                If Not isSecondByte Then
                                    strDspBuf = "."
                                Else
                                    isSecondByte = False
                                    MBOnPairByte(1) = WkhBuffer(i)
                                    strDspBuf = Encoding.Default.GetString(MBOnPairByte)
                                    ReDim MBOnPairByte(1)
                                End If

                            Case Is = 128
                                strBuf = Hex(WkhBuffer(i))
                                If strBuf.Length = 1 Then
                                    strBuf = "0" & strBuf
                                End If
                                If Not isSecondByte Then
                                    strDspBuf = Chr(WkhBuffer(i))
                                Else
                                    isSecondByte = False
                                    MBOnPairByte(1) = WkhBuffer(i)
                                    strDspBuf = Encoding.Default.GetString(MBOnPairByte)
                                    ReDim MBOnPairByte(1)
                                End If

                            Case 129 To 160  '漢字 ～～
                                strBuf = Hex(WkhBuffer(i))
                                If strBuf.Length = 1 Then
                                    strBuf = "0" & strBuf
                                End If
                                If Not isSecondByte Then
                                    isSecondByte = True
                                    MBOnPairByte(0) = WkhBuffer(i)
                                Else
                                    isSecondByte = False
                                    MBOnPairByte(1) = WkhBuffer(i)
                                    strDspBuf = Encoding.Default.GetString(MBOnPairByte)
                                    ReDim MBOnPairByte(1)
                                End If

                            Case 161 To 223 'JISｶﾅ～～
                                strBuf = Hex(WkhBuffer(i))
                                If strBuf.Length = 1 Then
                                    strBuf = "0" & strBuf
                                End If
                                If Not isSecondByte Then
                                    strDspBuf = Chr(WkhBuffer(i))
                                Else
                                    isSecondByte = False
                                    MBOnPairByte(1) = WkhBuffer(i)
                                    strDspBuf = Encoding.Default.GetString(MBOnPairByte)
                                    ReDim MBOnPairByte(1)
                                End If

                            Case 224 To 252   '～～
                                strBuf = Hex(WkhBuffer(i))
                                If strBuf.Length = 1 Then
                                    strBuf = "0" & strBuf
                                End If
                                If Not isSecondByte Then
                                    isSecondByte = True

                                    MBOnPairByte(0) = WkhBuffer(i)
                                Else
                                    isSecondByte = False

                                    MBOnPairByte(1) = WkhBuffer(i)
                                    strDspBuf = Encoding.Default.GetString(MBOnPairByte)
                                    ReDim MBOnPairByte(1)
                                End If

                        End Select
                    Else
                        ' Columns past the data get two spaces of hex and one space of text, so
                        ' the ':' lines up with the full lines above.
                        strBuf = "  "
                        strDspBuf = " "
                    End If

                    DspBufLine = DspBufLine & strBuf & " "
                    If Not isSecondByte Then
                        spaceBuf = spaceBuf & strDspBuf
                    End If
                Next
                ReDim Preserve pStrRecBuffer(WkintCnt)
                pStrRecBuffer(WkintCnt) = DspBufLine & ":" & spaceBuf

            End If
        Catch ex As Exception
            ret = 9
            GclsLogOutput.WriteLogString(2, "mdiSendRecive." & FncName & " " & ex.Message)
        End Try

        Return ret
    End Function

#End Region

#Region " イベント発生で各入力フィールドの属性を変更する処理 "

    '機能:コマンドコンボボックス変更イベント発生時の処理
    Private Sub cboCommand_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboCommand.SelectedIndexChanged
        ' Enables address and size only for the block commands 0 to 3, the ones whose address and
        ' size cmdSend reads.
        Dim FncName As String = "cboCommand_SelectedIndexChanged"        ' 関数名取得

        Select Case cboCommand.SelectedIndex
            Case Is = 0, 1, 2, 3    'BLOCK READ/WRITE
                Me.txtAddress.Enabled = True
                Me.txtSize.Enabled = True
            Case Else
                Me.txtAddress.Enabled = False
                Me.txtSize.Enabled = False
        End Select

    End Sub

    'アドレステキストのチェック
    Private Sub txtAddress_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtAddress.KeyDown, txtSize.KeyDown
        Dim FncName As String = "txtAddress_KeyDown"        ' 関数名取得
        'キーイベントの設定
        If e.KeyCode = Keys.Enter Then                    'エンターキーならば
            ' Handles both the address and size boxes: Enter moves focus to the next tab stop,
            ' which raises the Leave check of the box left.
            Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
        End If
    End Sub

    'アドレステキストのチェック
    Private Sub txtAddress_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAddress.Leave
        ' Checks only the hex format when focus leaves the address box, and an empty box passes.
        ' Base-16 Convert.ToInt32 takes up to eight digits, so 'FFFFFFFF' is accepted (as -1),
        ' while nine digits or a non-hex character set Result 1. On error the message is shown and
        ' focus goes back to the box.
        Dim FncName As String = "txtAddress_Leave"        ' 関数名取得
        Dim WorkVal As Integer
        Dim Result As Integer
        Dim ErrMsg As String = String.Empty
        Result = 0

        Try
            If Not String.IsNullOrEmpty(Me.txtAddress.Text) Then
                WorkVal = Convert.ToInt32(Me.txtAddress.Text.Trim, 16)
            Else
                Result = 0
            End If
        Catch ex As Exception
            'OverFlowException
            Result = 1
        Finally
            Select Case Result
                Case Is = 1, 2
                    ErrMsg = "仮想ﾒﾓﾘ空間のｱﾄﾞﾚｽが範囲外の値です。" & _
                                    "16進値0 ～ FFFFFFFF の範囲で入力してください。"
                Case Is = 0
                Case Else

            End Select
            '   エラーメッセージを表示する
            If Result <> 0 Then
                Call Fnc_DspMsgBox(C_EMPTY_STRING, MsgBoxStyle.Critical, ErrMsg, C_EMPTY_STRING, C_EMPTY_STRING, Me.Text)
                ' sender is an Object, so Focus is resolved late-bound and returns focus to the
                ' box that raised Leave.
                sender.Focus()
            End If
        End Try
    End Sub

    'サイズテキストのチェック
    Private Sub txtSize_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSize.Leave
        ' Checks the size box on leaving it, with the ranges cmdSend applies. Exit Sub inside the
        ' Try still runs Finally, so a non-numeric entry shows the message. Result 1 is not
        ' numeric or not convertible, 2 is outside 1 to GC_DATA_LEN for commands 0 and 1, and 3 is
        ' outside 1 to 512 for 2 and 3; the wording follows the selected command, not Result.
        Dim FncName As String = "txtSize_Leave"        ' 関数名取得
        Dim WorkVal As Integer
        Dim Result As Integer
        Dim ErrMsg As String = String.Empty
        Result = 0

        Try
            If Not String.IsNullOrEmpty(Me.txtSize.Text) Then
                If Not IsNumeric(Me.txtSize.Text.Trim) Then
                    Result = 1
                    Exit Sub
                End If
                ' CInt rounds a decimal entry instead of rejecting it, so '2.5' gives 2. A value
                ' beyond the Integer range throws and gives Result 1.
                WorkVal = CInt(Me.txtSize.Text.Trim)
                Select Case cboCommand.SelectedIndex
                    Case Is = 0, 1                  'BIT READ/WRITE
                        If WorkVal < 1 Or WorkVal > GC_DATA_LEN Then
                            Result = 2
                        End If
                    Case Is = 2, 3
                        If WorkVal < 1 Or WorkVal > 512 Then
                            Result = 3
                        End If
                End Select
            Else
                Result = 0
            End If
        Catch ex As Exception
            Result = 1
            'OverFlowException

        Finally
            Select Case Result
                Case Is = 1, 2, 3
                    Select Case cboCommand.SelectedIndex
                        Case Is = 0, 1  'BIT READ/WRITE
                            ErrMsg = "仮想ﾒﾓﾘ空間のｻｲｽﾞが範囲外の値です。" & _
                                        "1 ～ 1024 の範囲で入力してください。"
                        Case Is = 2, 3
                            ErrMsg = "仮想ﾒﾓﾘ空間のｻｲｽﾞが範囲外の値です。" & _
                                        "1 ～ 512 の範囲で入力してください。"
                        Case Else
                    End Select
                Case Is = 0

            End Select
            '   エラーメッセージを表示する
            If Result <> 0 Then
                Call Fnc_DspMsgBox(C_EMPTY_STRING, MsgBoxStyle.Critical, ErrMsg, C_EMPTY_STRING, C_EMPTY_STRING, Me.Text)
                sender.Focus()
            End If
        End Try
    End Sub

#End Region

#Region " Event Received "

    ''' <summary>
    ''' Handles the reply to the request cmdSend sent, and on success it is what unlocks the screen.
    ''' It checks the end code, command code and IP, splits the response into header and data part,
    ''' and dumps both under their titles in the received box. Finally closes the tool if still set,
    ''' unlocks the screen, logs and shows the outcome and clears GboolExecFlg.
    ''' </summary>
    Private Sub CmdRecv(ByVal sender As Object, ByVal e As CmdRecvEventArgs) _
        Handles m_FLNSetupTool.CmdRecv
        Dim FncName As String = "CmdRecv"        ' 関数名取得
        Dim WkhBuffer() As Byte
        'ＨEADER DATA BUFFER
        Dim HDBuffer() As Byte
        Dim recData() As String
        Dim ResBuf() As String
        Dim intRtn As Integer
        Dim ReqBufSize As Integer
        Dim i As Integer
        Dim j As Integer
        Dim Result As Integer = 0
        Dim LogMsg As String = String.Empty
        Dim WkstrLog As String = String.Empty
        Dim WkstrResult As String = String.Empty
        intRtn = 0

        ' Turns off the WinForms cross-thread check for all controls, so the control updates below
        ' do not throw if the event is raised on a thread other than the UI thread.
        System.Windows.Forms.Control.CheckForIllegalCrossThreadCalls = False
        ' Header buffer of GC_HEADER_LEN bytes, indexes 0 to GC_HEADER_LEN - 1.
        ReDim HDBuffer(GC_HEADER_LEN - 1)
        WkhBuffer = Nothing
        recData = Nothing
        ResBuf = Nothing

        Try
            'clsDataFormatインスタンス作成（処理後デストラクト ⇒ Event-reciveのclassとして作成はNG）
            m_clsDataFormat = New clsDataFormat
            ' A non-zero EndCd skips all parsing and is thrown as CommandRecvErrException carrying
            ' that code, so the log labels for 1, 2, 3, 4 and 999 apply to it as well.
            If e.EndCd = 0 Then

                'コマンドコード不一致
                If e.CommandCd <> m_CommandCd Then
                    ' Command-code and IP mismatches are reported with code 4, the receive-error
                    ' label.
                    Throw New CommandRecvErrException(4, "ﾄﾗﾝｻﾞｸｼｮﾝｺｰﾄﾞが不一致")
                End If
                'IPアドレス不一致
                If Not System.Net.IPAddress.Parse(e.IpAddr).Equals(System.Net.IPAddress.Parse(m_IPAddress)) Then
                    ' Parsed addresses are compared, not text, so two spellings of the same
                    ' address match. Text that does not parse throws and is handled by the general
                    ' Catch.
                    Throw New CommandRecvErrException(4, "IPｱﾄﾞﾚｽが不一致")
                End If

                '受信ﾃﾞｰﾀバッファよりデータを取得
                If Not IsNothing(e.RspData) Then

                    'ヘッダー分64バイト以上の大きさがあれば
                    If e.RspData.Length >= GC_HEADER_LEN Then
                        'ＨＥＡＤＥＲ 64バイトを取得 -------------------
                        Array.Copy(e.RspData, 0, HDBuffer, 0, GC_HEADER_LEN)
                        m_clsDataFormat.RspHData = HDBuffer

                        'データ部取得 --------------------------------------------------------------
                        'データ長が64バイトを超えていればデータを取得
                        If e.RspData.Length > GC_HEADER_LEN Then
                            ' Everything after the header is the data part. A response
                            ' GC_HEADER_LEN + 20 bytes long gives a 20-byte WkhBuffer; a response
                            ' of exactly the header length leaves it Nothing, and only the data
                            ' title is shown.
                            ReqBufSize = e.RspData.Length - GC_HEADER_LEN
                            'データバッファ取得
                            ReDim WkhBuffer(ReqBufSize - 1)
                            Array.Copy(e.RspData, GC_HEADER_LEN, WkhBuffer, 0, ReqBufSize)
                        Else
                            WkhBuffer = Nothing
                        End If
                        'サイズが異常な場合ここでエラーアウト
                    Else
                        '受信ﾃﾞｰﾀ不足エラー
                        Throw New CommandRecvErrException(4, "受信ﾃﾞｰﾀが不足しています")
                    End If
                Else
                    '受信ﾃﾞｰﾀなしエラー
                    Throw New CommandRecvErrException(4, "受信ﾃﾞｰﾀがありません")
                End If

                'ヘッダ部の解析データのテキストテキストへ解析
                i = 0
                ' recData becomes the received box's text in this order: header title, header dump
                ' lines, a one-space line, data title, data dump lines.
                ReDim recData(i)
                recData(i) = C_RECIVE_HEADER_TITLE
                'ダイジェスト
                Result = Fnc_SetDspRecData(HDBuffer, ResBuf)

                ' Fnc_SetDspRecData returns 9 on failure, which becomes a receive error here.
                If Result = 0 Then
                    If Not IsNothing(ResBuf) Then
                        'データをテキストボックスへ置き換え
                        i = recData.Length

                        ' Each dump line is appended by growing recData one element past its
                        ' current last index.
                        For j = 0 To ResBuf.Length - 1
                            ReDim Preserve recData(i + j)
                            recData(i + j) = ResBuf(j)

                        Next
                    End If
                Else
                    Throw New CommandRecvErrException(4, "FAﾘﾝｸﾍｯﾀﾞ部の読込に失敗しました")
                End If
                'データ部の解析データのテキストボックスへの表示
                'データ部との間に空行を入れる
                i = recData.Length + 1
                ' Setting i to Length + 1 makes ReDim Preserve grow the array by two. With 5 lines
                ' so far, i is 6 and the array gets indexes 0 to 6: index 5 gets ' ' and index 6
                ' the data title.
                ReDim Preserve recData(i)
                recData(i - 1) = " "
                recData(i) = C_RECIVE_DATA_TITLE

                If Not IsNothing(WkhBuffer) Then
                    'ダイジェスト
                    Result = Fnc_SetDspRecData(WkhBuffer, ResBuf)

                    If Result = 0 Then
                        If Not IsNothing(ResBuf) Then
                            'データをテキストボックスへ置き換え
                            i = recData.Length

                            For j = 0 To ResBuf.Length - 1
                                ReDim Preserve recData(i + j)
                                recData(i + j) = ResBuf(j)

                            Next
                        End If
                    Else
                        Throw New CommandRecvErrException(4, "FAﾘﾝｸﾃﾞｰﾀ部の読込に失敗しました")
                    End If
                End If

                '読込データを画面表示
                Me.txtReciveData.Lines = recData

                ' Success only picks the Information message and icon here; Finally shows them.
                LogMsg = "ｺﾏﾝﾄﾞ送受信が終了しました。受信ﾃﾞｰﾀを確認してください。"
                intRtn = MsgBoxStyle.Information

            Else
                ' EndCd travels as OrgResult, so the Catch below labels it like a CmdSend return
                ' code.
                Throw New CommandRecvErrException(e.EndCd, "")
            End If

        Catch ex As CommandRecvErrException

            ' The log gets the code label and message, with IP and command taken from the event.
            ' When a response exists, its bytes follow in a second log line through
            ' Fnc_ConvHexByteToStr.
            Result = 10001
            '   画面表示メッセージ設定
            intRtn = MsgBoxStyle.Critical
            LogMsg = "続行不能な異常が発生した為、処理を中止しました。"

            Select Case ex.OrgResult
                Case Is = 1
                    WkstrLog = "ｺｰﾄﾞ=001:ｼｽﾃﾑｴﾗｰ " & ex.Message
                Case Is = 2
                    WkstrLog = "ｺｰﾄﾞ=002:ﾊﾟﾗﾒﾀｴﾗｰ " & ex.Message
                Case Is = 3
                    WkstrLog = "ｺｰﾄﾞ=003:送信ｴﾗｰ " & ex.Message
                Case Is = 4
                    WkstrLog = "ｺｰﾄﾞ=004:受信ｴﾗｰ " & ex.Message
                Case Is = 999
                    WkstrLog = "ｺｰﾄﾞ=999:ﾀｲﾑｱｳﾄｴﾗｰ " & ex.Message
            End Select
            WkstrResult = WkstrLog & " IP:" & e.IpAddr & " ｺﾏﾝﾄﾞ:" & e.CommandCd.ToString
            If Not IsNothing(e.RspData) Then
                GclsLogOutput.WriteLogString(2, "mdiSendRecive." & FncName & " " & WkstrResult)
                'データ出力の場合はデータを続けて
                '受信ﾃﾞｰﾀ
                WkstrResult = "受信ﾃﾞｰﾀ:" & Fnc_ConvHexByteToStr(e.RspData)
                GclsLogOutput.WriteLogString(2, "mdiSendRecive." & FncName & " " & WkstrResult)
            Else
                WkstrResult = WkstrResult & " 受信ﾃﾞｰﾀ:Nothing"
                GclsLogOutput.WriteLogString(2, "mdiSendRecive." & FncName & " " & WkstrResult)
            End If

        '*******************************
        '★★ その他の異常
        '*******************************
        Catch ex As Exception
            ' Any other exception is logged with its own message in the same way, and the operator
            ' sees the same generic dialog.
            Result = 10001
            '   画面表示メッセージ設定
            intRtn = MsgBoxStyle.Critical
            LogMsg = "続行不能な異常が発生した為、処理を中止しました。"
            WkstrLog = ex.Message
            WkstrResult = WkstrLog & " IP:" & e.IpAddr & " ｺﾏﾝﾄﾞ:" & e.CommandCd.ToString
            If Not IsNothing(e.RspData) Then
                GclsLogOutput.WriteLogString(2, "mdiSendRecive." & FncName & " " & WkstrResult)
                'データ出力の場合はデータを続けて
                '受信ﾃﾞｰﾀ
                WkstrResult = "受信ﾃﾞｰﾀ:" & Fnc_ConvHexByteToStr(e.RspData)
                GclsLogOutput.WriteLogString(2, "mdiSendRecive." & FncName & " " & WkstrResult)
            Else
                WkstrResult = WkstrResult & " 受信ﾃﾞｰﾀ:Nothing"
                GclsLogOutput.WriteLogString(2, "mdiSendRecive." & FncName & " " & WkstrResult)
            End If
        Finally
            ' Releasing the tool detaches this handler and tells FormClosing that no reply is
            ' pending any more.
            If Not IsNothing(Me.m_FLNSetupTool) Then
                Me.m_FLNSetupTool.Close()
                Me.m_FLNSetupTool = Nothing
            End If
            Call MouseON()
            SetEnabledCmd(True)

            ' Result stays 0 only when the reply passed every check; the path taken has already
            ' chosen the dialog icon and text.
            If Result = 0 Then
                'ログ出力
                GclsLogOutput.WriteLogString(1, "汎用ｺﾏﾝﾄﾞの送受信に成功しました。")
            Else
                'ログ出力
                GclsLogOutput.WriteLogString(1, "汎用ｺﾏﾝﾄﾞの送受信に失敗しました。")
            End If
            '処理結果画面表示
            Call Fnc_DspMsgBox(C_EMPTY_STRING, intRtn, LogMsg, C_EMPTY_STRING, C_EMPTY_STRING, Me.Text)
            GboolExecFlg = False
            ' The clsDataFormat instance is dropped after each reply; the next CmdRecv creates a
            ' new one.
            m_clsDataFormat = Nothing

        End Try

    End Sub

#End Region


End Class
