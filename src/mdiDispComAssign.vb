' Shows which node occupies each byte of two common-memory areas, built from the global node list
' and displayed in two text boxes. Load clears the boxes, sets the first-view flag and disables
' the close button. The first Activated event then runs three steps in order: Fnc_ReadComMemInfo
' fills two byte grids, Fnc_SetStrComMem turns each grid into one text line per 16 bytes, and the
' lines are shown. The grids and line arrays are form fields shared by these steps, so the grids
' must be filled before they are formatted. A nonzero code from any step skips the later steps and
' ends in a message box, and the close button is re-enabled either way.
Option Strict On
Option Explicit On

Public Class mdiDispComAssign
    '───────────────────────────────────────
    ' 定数宣言
    '───────────────────────────────────────
    Private Const cModuleName As String = "mdiDispComAssign"    ' モジュール名

#Region "表示項目個数"
    ''' <summary>
    ''' These are upper bounds, not counts: ReDim with 31 and 15 gives 32 rows by 16 columns, so
    ''' area 1 covers byte addresses 0 to &amp;H1FF (512 bytes).
    ''' </summary>
    Private Const MC_COMMEM1_COL As Integer = 15        ' ｺﾓﾝﾒﾓﾘ1列数 2008/08/04 31から変更
    Private Const MC_COMMEM1_ROW As Integer = 31        ' ｺﾓﾝﾒﾓﾘ1行数
    ''' <summary>
    ''' Area 2 gets 512 rows by 16 columns, covering addresses 0 to &amp;H1FFF (8192 bytes); in both
    ''' areas one row stands for 16 consecutive addresses.
    ''' </summary>
    Private Const MC_COMMEM2_COL As Integer = 15        ' ｺﾓﾝﾒﾓﾘ2列数 2008/08/04 31から変更
    Private Const MC_COMMEM2_ROW As Integer = 511       ' ｺﾓﾝﾒﾓﾘ2行数
#End Region


#Region "ログメッセージ"
    Private Const C_LOGMSG_CLOSE_S As String = "ｺﾓﾝﾒﾓﾘ割付状況画面を終了します。"
    Private Const C_LOGMSG_DISP_S As String = "ｺﾓﾝﾒﾓﾘ割付状況を表示します。"
    Private Const C_LOGMSG_DISP_OK As String = "ｺﾓﾝﾒﾓﾘ割付状況の表示に成功しました。"
    Private Const C_LOGMSG_DISP_NG As String = "ｺﾓﾝﾒﾓﾘ割付状況の表示に失敗しました。"
#End Region

#Region "ﾊﾞｲﾄ型"
    ''' <summary>
    ''' Indexed (row, column) = (address \ 16, address Mod 16); each cell holds the number of the
    ''' node that owns that byte, with 0 meaning unassigned.
    ''' </summary>
    Private m_hByteComMem1(,) As Byte               ' ｺﾓﾝﾒﾓﾘ1(ﾊﾞｲﾄ)
    Private m_hByteComMem2(,) As Byte               ' ｺﾓﾝﾒﾓﾘ2(ﾊﾞｲﾄ)
#End Region

#Region "文字列型"
    ''' <summary>
    ''' One display line per grid row, filled by Fnc_SetStrComMem and handed to the text boxes
    ''' through their Lines property.
    ''' </summary>
    Private m_hStrComMem1() As String               ' ｺﾓﾝﾒﾓﾘ1(文字列)
    Private m_hStrComMem2() As String               ' ｺﾓﾝﾒﾓﾘ2(文字列)
#End Region


    ''' <summary>
    ''' Set in Load and cleared at the end of the first Activated pass, so reactivating the form
    ''' does not rebuild the display; an exception skips the clearing, so the next activation tries
    ''' again.
    ''' </summary>
    Private m_bFirstViewFlg As Boolean              ' 初回表示フラグ


    '───────────────────────────────────────
    ' 関数名    : mdiDispComAssign_Activated
    ' 機能説明  : 画面アクティブイベント
    ' 返り値    : 
    ' 機能詳細  : 共有メモリ割付状況表示(ｺﾓﾝ定義情報より作成)
    ' 備考      : 
    '───────────────────────────────────────
    Private Sub mdiDispComAssign_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Const cFncName As String = "mdiDispComAssign_Activated" ' 関数名
        Dim bLogWrite As Boolean        ' 開始/終了ログ出力フラグ
        Dim nCount As Integer           ' ｶｳﾝﾀ用
        Dim rNo As Integer              ' ﾘﾀｰﾝ№
        Dim nRtn As Integer             ' 処理結果
        Dim strMsg As String = ""       ' MSGBOX出力用メッセージ
        Dim strErrDetail As String = "" ' エラー詳細

        ' 初期処理
        bLogWrite = False ' 開始/終了ログ出力フラグを初期化
        ' rNo records the first failing step (1 reading, 2 area 1 formatting, 3 area 2 formatting,
        ' 10001 exception), and each later step runs only while it is still 0.
        rNo = 0 ' 初期値は正常終了

        ' 初期処理
        Try

            ' === 初回実行時のみ 起動処理を実行 === '
            If m_bFirstViewFlg Then
                ' フォーム表示時処理
                ' 処理開始ﾛｸﾞ
                GclsLogOutput.WriteLogString(LogCommon.csLogMode.MODE_INNER, C_LOGMSG_DISP_S)
                ' Records that the start message was written, so Finally writes a matching end
                ' message only on a pass that entered this branch.
                bLogWrite = True

                ' フラグの設定
                GboolExecFlg = True

                ' マウスポインタをビジー状態に設定
                MouseOFF()

                ' The arrays are freshly allocated and zeroed on each build, so Fnc_ReadComMemInfo
                ' sees every cell as free; it writes into these fields directly rather than
                ' through parameters.
                ReDim m_hByteComMem1(MC_COMMEM1_ROW, MC_COMMEM1_COL)  ' ｺﾓﾝﾒﾓﾘ1
                ReDim m_hByteComMem2(MC_COMMEM2_ROW, MC_COMMEM2_COL)   ' ｺﾓﾝﾒﾓﾘ2
                ReDim m_hStrComMem1(MC_COMMEM1_ROW)  ' ｺﾓﾝﾒﾓﾘ1
                ReDim m_hStrComMem2(MC_COMMEM2_ROW)  ' ｺﾓﾝﾒﾓﾘ2

                ' === ｺﾓﾝ定義情報(NODEﾘｽﾄ)より共有メモリ割付状況取得していく ===

                ' 各ｺﾓﾝの使用状況を取得するために、ｺﾓﾝ定義情報読込
                If rNo = 0 Then
                    nRtn = Fnc_ReadComMemInfo()
                    If nRtn <> 0 Then
                        rNo = 1 ' ｺﾓﾝ定義情報読込異常
                    End If
                End If

                ' ｺﾓﾝ定義情報をもとに、m_hByteComMem1配列にセット
                If rNo = 0 Then
                    ' Formats the grid just filled by Fnc_ReadComMemInfo; flag 1 selects area 1's
                    ' row count, and any other value selects area 2's.
                    nRtn = Fnc_SetStrComMem(1, m_hByteComMem1, m_hStrComMem1)
                    If nRtn <> 0 Then
                        rNo = 2 ' ｺﾓﾝﾒﾓﾘ1表示異常
                    End If
                End If
                ' ｺﾓﾝ定義情報をもとに、m_hByteComMem2配列にセット
                If rNo = 0 Then
                    nRtn = Fnc_SetStrComMem(2, m_hByteComMem2, m_hStrComMem2)
                    If nRtn <> 0 Then
                        rNo = 3 ' ｺﾓﾝﾒﾓﾘ2表示異常
                    End If
                End If

                ' ｺﾓﾝﾒﾓﾘ1,2にセット
                If rNo = 0 Then
                    ' Each array element becomes one text box line, giving 32 lines for area 1 and
                    ' 512 for area 2.
                    txtComMem1.Lines = m_hStrComMem1
                    txtComMem2.Lines = m_hStrComMem2
                End If


                ' フラグの設定
                m_bFirstViewFlg = False  ' 初回起動フラグ
            End If


            '----------------------------------------------------------------------
            ' 例外発生時処理
            '----------------------------------------------------------------------
        Catch ex As Exception
            ' 異常発生
            rNo = 10001
            ' Only the message text is kept here; the log line below also carries the module and
            ' function name.
            strErrDetail = ex.Message

            ' 例外エラー出力
            GclsLogOutput.WriteLogString(LogCommon.csLogMode.MODE_ERROR, cModuleName & "." & cFncName & " " & ex.Message)

            '----------------------------------------------------------------------
            ' 終了処理
            '----------------------------------------------------------------------
        Finally
            ' マウスポインタをビジー状態解除
            MouseON()

            ' ボタンを押せる様にする
            cmdColse.Enabled = True

            ' 正常終了の場合
            If rNo = 0 Then

                ' 終了時ログ出力
                If bLogWrite = True Then
                    GclsLogOutput.WriteLogString(LogCommon.csLogMode.MODE_INNER, C_LOGMSG_DISP_OK)
                End If

            Else
                ' 終了時ログ出力
                If bLogWrite = True Then
                    GclsLogOutput.WriteLogString(LogCommon.csLogMode.MODE_INNER, C_LOGMSG_DISP_NG)
                End If

                ' ﾒｯｾｰｼﾞ出力
                Select Case rNo
                    ' 10001 means an unexpected exception; codes 1 to 3 all get the same
                    ' read-failure text.
                    Case 10001
                        strMsg = "続行不能な異常が発生した為、処理を中止しました。"

                    Case Else
                        strMsg = "ｺﾓﾝﾒﾓﾘ割付情報の読込に失敗しました。"
                End Select

                ' Shown from Finally on every failed pass, after the cursor has been restored and
                ' the close button enabled.
                Call Fnc_DspMsgBox("", nCount, strMsg, _
                                   "", "", Me.Text)
            End If

            ' フラグの設定
            GboolExecFlg = False ' 処理中フラグ

        End Try

    End Sub

    '───────────────────────────────────────
    ' 関数名    : mdiDispComAssign_Disposed
    ' 機能説明  : 破棄イベント
    ' 返り値    : なし
    ' 機能詳細  : ｺﾓﾝﾒﾓﾘ割付状況表示に関する終了処理を行う
    ' 備考      : 
    '───────────────────────────────────────
    Private Sub mdiDispComAssign_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        Const cFncName As String = "mdiDispComAssign_Disposed"    ' 関数名

        ' === ロギング処理 === '
        ' 画面終了ログ出力
        GclsLogOutput.WriteLogString(LogCommon.csLogMode.MODE_INNER, C_LOGMSG_CLOSE_S)

        ' ｺﾓﾝﾒﾓﾘ割付状況画面 表示中フラグ
        If GbDispComAssign = True Then
            ' Resets the global GbDispComAssign flag once this form is disposed.
            GbDispComAssign = False
        End If

    End Sub

    '───────────────────────────────────────
    ' 関数名    : mdiDispComAssign_Load
    ' 機能説明  : ロードイベント
    ' 返り値    : なし
    ' 機能詳細  : ｺﾓﾝﾒﾓﾘ割付状況表示に関する初期処理を行う
    ' 備考      : 
    '───────────────────────────────────────
    Private Sub mdiDispComAssign_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The close button stays disabled until the first Activated pass re-enables it in its
        ' Finally block, so it cannot be used while the display is being built.
        Const cFncName As String = "mdiDispComAssign_Load"   ' 関数名

        ' 画面ｻｲｽﾞ設定
        Me.Size = New Size(800, 600)

        ' 共有メモリ割付状況を初期化
        Call InitDspCommonMem()

        ' 初回起動ﾌﾗｸﾞを設定
        m_bFirstViewFlg = True

        ' ボタンを押せなくする
        cmdColse.Enabled = False

    End Sub

    '───────────────────────────────────────
    ' 関数名    : cmdColse_Click
    ' 機能説明  : 閉じるボタンイベント
    ' 返り値    : 
    ' 機能詳細  : ｺﾓﾝﾒﾓﾘ割付状況表示の終了処理を行う
    ' 備考      : 
    '───────────────────────────────────────
    Private Sub cmdColse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdColse.Click
        Const cFncName As String = "cmdColse_Click" ' 関数名

        Me.Close()
    End Sub

    '───────────────────────────────────────
    ' 関数名    : InitDspCommonMem
    ' 機能説明  : ｺﾓﾝﾒﾓﾘ割付状況表示を初期化する
    ' 返り値    : なし
    ' 機能詳細  : ｺﾓﾝﾒﾓﾘ割付状況を表示用Textを空にする
    ' 備考      : 
    '───────────────────────────────────────
    Private Sub InitDspCommonMem()
        ' Leaves both boxes empty until the first Activated pass fills them.
        Const cFncName As String = "InitDspCommonMem"   ' 関数名

        ' ｺﾓﾝﾒﾓﾘ1
        txtComMem1.Text = ""
        ' ｺﾓﾝﾒﾓﾘ2
        txtComMem2.Text = ""

    End Sub

    '───────────────────────────────────────
    ' 関数名    : Fnc_SetStrComMem
    ' 機能説明  : ｺﾓﾝﾒﾓﾘ割付状況表示用にデータをセットする
    ' 返り値    : pInputBytes   ···  IN  共有メモリ割付状況
    ' 機能詳細  : 取得した共有メモリ割付状況を取得する
    '           : 
    '           : pOutputStr    ···  IN/OUT  表示用ｺﾓﾝﾒﾓﾘ割付状況
    ' 備考      : 
    '───────────────────────────────────────
    Private Function Fnc_SetStrComMem(ByVal pFlag As Integer, _
                                     ByVal pInputBytes(,) As Byte, _
                                     ByRef pOutputStr() As String) As Integer
        ' Returns 0 on success or 9 if any exception occurs; pOutputStr must already hold
        ' nRowCount + 1 elements, which the ReDim in Activated provides.
        Const cFncName As String = "Fnc_SetStrComMem"   ' 関数名


        ' Each row is the start address i * 16 as four hex digits plus a space, then 16 cells of 5
        ' characters (85 characters in all); for example, row 31 begins "01F0 ".
        Dim strRowData As String        ' 1行のディスプレイUnit
        Dim strColadata As String       ' 1桁データを編集
        Dim i As Integer                ' カウンタ用(ROW)
        Dim j As Integer                ' カウンタ用(COL)
        Dim nRowCount As Integer        ' 行数
        Dim nColCount As Integer        ' 列数

        ' 初期処理
        Fnc_SetStrComMem = 0          ' 初期値は正常終了
        strRowData = ""
        strColadata = ""

        ' ｺﾓﾝﾒﾓﾘ関する処理を実施
        If pFlag = 1 Then
            ' Both branches use MC_COMMEM1_COL as the column bound; it has the same value as
            ' MC_COMMEM2_COL (15), so each row formats 16 cells.
            nColCount = MC_COMMEM1_COL            ' MAXｺﾓﾝﾒﾓﾘ1Unit数をセット
            nRowCount = MC_COMMEM1_ROW            ' ｺﾓﾝﾒﾓﾘ1行数をセット
        Else
            nColCount = MC_COMMEM1_COL            ' MAXｺﾓﾝﾒﾓﾘ1Unit数をセット
            nRowCount = MC_COMMEM2_ROW            ' ｺﾓﾝﾒﾓﾘ2行数をセット
        End If

        ' エラー処理開始
        Try

            ' pInputBytesのROW分ループ
            For i = 0 To nRowCount

                ' 行番号をセット(16進の0000形式へ)
                strRowData = (i * 16).ToString("X4") & " "

                ' pInputBytesのCOL分ループ
                For j = 0 To nColCount

                    ' pInputBytesに値が入っていなければ
                    Select Case pInputBytes(i, j)

                            ' ﾃﾞｰﾀがセットされていない場合
                        Case 0
                            ' Every case yields exactly five characters so the columns line up,
                            ' and together the cases cover all byte values 0 to 255, so
                            ' strColadata is set for every cell.
                            strColadata = "     "

                            ' 1桁の場合
                        Case 1 To 9
                            ' For example, node 7 becomes "[ 7 ]".
                            strColadata = "[ " & Format$(pInputBytes(i, j), "0") & " ]"

                            ' 2桁の場合
                        Case 10 To 99
                            ' For example, 42 becomes "[ 42]".
                            strColadata = "[ " & Format$(pInputBytes(i, j), "00") & "]"

                            ' 3桁の場合
                        Case 100 To &HFF
                            ' For example, 200 becomes "[200]".
                            strColadata = "[" & Format$(pInputBytes(i, j), "000") & "]"
                    End Select

                    ' 1桁ごとのデータをﾕﾆｯﾄにセット
                    strRowData = strRowData & strColadata
                Next j

                ' バイト配列に設定
                pOutputStr(i) = strRowData
            Next i

        Catch ex As Exception
            ' 異常発生
            Fnc_SetStrComMem = 9

            ' 例外エラー出力
            GclsLogOutput.WriteLogString(LogCommon.csLogMode.MODE_ERROR, cModuleName & "." & cFncName & " " & ex.Message)
        End Try

    End Function

    '───────────────────────────────────────
    ' 関数名    : Fnc_ReadComMemInfo
    ' 機能説明  : ｺﾓﾝﾒﾓﾘ割付状況を取得して行く
    ' 返り値    : 
    ' 機能詳細  : コモン定義情報よりコモンの使用状況を取得して行く
    ' 備考      : 
    '───────────────────────────────────────
    Private Function Fnc_ReadComMemInfo() As Integer
        ' Returns 0, or 9 if any exception occurs; cells marked before the exception keep their
        ' values, but Activated then skips formatting.
        Const cFncName As String = "Fnc_ReadComMemInfo"  ' 関数名

        Dim nRtn As Integer             ' 戻り値
        Dim hex_Com1Adress As Integer   ' COM1アドレス(Adress-A)
        Dim hex_Com2Adress As Integer   ' COM2アドレス(Adress-B)
        Dim nIndex As Integer           ' ｲﾝﾃﾞｯｸｽ
        Dim i As Integer                ' カウンタ用
        Dim nRow_Index As Integer       ' コモン使用状況 行index
        Dim nCol_Index As Integer       ' コモン使用状況 列index
        Dim nCom1Size As Integer        ' COM1データサイズ
        Dim nCom2Size As Integer        ' COM2データサイズ
        Dim strNodeNo As String         ' ノード№(一時)

        ' 初期処理
        nRtn = 0              ' 初期値 = 正常終了

        ' エラー処理開始
        Try

            ' Nodes are processed in list order, and a cell is written only while it is still 0,
            ' so where two nodes' ranges overlap the earlier node is shown.
            For nIndex = 0 To GclsNodeList.NodeListCountA - 1
                ' ノード№を取得
                strNodeNo = GclsNodeList.NodeNoA(nIndex)

                ' 16進に変換する
                hex_Com1Adress = Convert.ToInt32(GclsNodeList.Com1AdressA(nIndex), 16)
                ' Addresses are hex strings parsed with base 16; for example, "1A3" becomes 419,
                ' which maps to row 26 (419 / 16 truncated) and column 3 (419 Mod 16).
                hex_Com2Adress = Convert.ToInt32(GclsNodeList.Com2AdressA(nIndex), 16)

                ' データサイズを取得
                nCom1Size = GclsNodeList.Com1SizeA(nIndex)
                ' A size of 0 or less makes the loops below run zero times, so that node marks
                ' nothing.
                nCom2Size = GclsNodeList.Com2SizeA(nIndex)

                ' ｺﾓﾝ1使用状況を表すデータからROW/COLを算出して使用状況を設定
                For i = hex_Com1Adress To hex_Com1Adress + nCom1Size - 1

                    ' 行数を求める(Adress / 16)
                    nRow_Index = CInt(Math.Truncate(i / 16))
                    ' 列数を求める(Adress Mod 16)
                    nCol_Index = i Mod 16


                    ' An address above &H1FF raises IndexOutOfRangeException, and CByte throws on
                    ' a node number that is not numeric or lies outside 0 to 255; both end in the
                    ' Catch with 9, and a node number of 0 leaves the cell looking free.
                    If m_hByteComMem1(nRow_Index, nCol_Index) = 0 Then
                        ' ノード№を設定
                        m_hByteComMem1(nRow_Index, nCol_Index) = CByte(strNodeNo)
                    End If

                Next


                ' ｺﾓﾝ2使用状況を表すデータからROW/COLを算出して使用状況を設定
                For i = hex_Com2Adress To hex_Com2Adress + nCom2Size - 1

                    ' 行数を求める(Adress / 16)
                    nRow_Index = CInt(Math.Truncate(i / 16))
                    ' 列数を求める(Adress Mod 16)
                    nCol_Index = i Mod 16


                    ' Uses the same mapping as area 1, but the 512 rows accept addresses up to
                    ' &H1FFF.
                    If m_hByteComMem2(nRow_Index, nCol_Index) = 0 Then
                        ' ノード№を設定
                        m_hByteComMem2(nRow_Index, nCol_Index) = CByte(strNodeNo)
                    End If


                Next
            Next


        Catch ex As Exception
            ' ｺﾓﾝ定義情報読込異常
            nRtn = 9

            ' 例外エラー出力
            GclsLogOutput.WriteLogString(LogCommon.csLogMode.MODE_ERROR, cModuleName & "." & cFncName & " " & ex.Message)
        End Try

        Return nRtn

    End Function

End Class
