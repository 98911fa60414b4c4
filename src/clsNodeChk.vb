' Keeps a list of network nodes and, for each node, a history of token-hold-time measurements and
' send-data-log readings, and drives both measurements by sending commands to the nodes one at a
' time. AddNode builds two parallel arrays, one with node identity and read flags and one with
' measurement history, which share an index per node. Each start or stop routine walks the node
' list, opens a new clsFLNSetupTool for one node, sends a command code, and spins with Sleep and
' DoEvents until the CmdRecv handler sets m_RecvFlg. The handler checks the reply against
' m_CommandCd and m_IPAddress, parses it through clsDataFormat, writes a history row at
' m_NowIndex, sets that node's read flag and bumps m_OKCounter. Those three fields must therefore
' be set before each send. A start call is expected before the matching stop call, and
' SelectNodeDataRow copies one node's rows into the Sel properties for display.
Option Strict Off
Option Explicit On

Public Class clsNodeChk

    '------------------------------------------------------------------------------------------------------------------------
    '　　機能：モジュール名
    '------------------------------------------------------------------------------------------------------------------------
    Private Const cModuleName As String = "clsNodeChk"

#Region "クラスモジュール変数'----IFNｺﾏﾝﾄﾞ情報格納インスタンス"
    '----NODECHKｺﾏﾝﾄﾞ情報格納インスタンス
    Private m_clsDataFormat As clsDataFormat

    '----処理結果フラグ
    Private Const MC_NODECHK_TRUE As Integer = 1
    ''' <summary>
    ''' Read-flag values used in stcChkNodeList: 1 (the constant above) marks a node whose last
    ''' command of that kind succeeded, and 2 marks a failed one. The stop routines send only to
    ''' nodes still at 1, and they report every node at 2.
    ''' </summary>
    Private Const MC_NODECHK_FALSE As Integer = 2

#End Region

    '------------------------------------------------------------------------------------------------------------------------
    '　　機能：コマンド送信変数宣言
    '　引数：なし
    '　戻値：なし
    '　機能：コマンド送信に使用する変数の宣言を行う
    '------------------------------------------------------------------------------------------------------------------------
#Region "コマンド送信用変数宣言"
    ''' <summary>
    ''' Address of the node currently being commanded. CmdRecv compares the reply address with this
    ''' value after parsing both, so spellings that parse to the same address still match.
    ''' </summary>
    Private m_IPAddress As String
    ''' <summary>
    ''' Command code of the request in flight. The handler rejects any reply whose code differs and
    ''' uses this value in the send-failure log text.
    ''' </summary>
    Private m_CommandCd As Integer
    ''' <summary>
    ''' Handshake between the send loops and the CmdRecv handler. A loop sets it to 0 before sending
    ''' and waits while it stays 0. The handler sets it to 100 on success, or to a nonzero error
    ''' code on failure.
    ''' </summary>
    Private m_RecvFlg As Integer
    ''' <summary>
    ''' Row in mChkNodeList and mChkNodeData that the handler writes into. It must point at the node
    ''' just sent to, or the reply lands on the wrong node.
    ''' </summary>
    Private m_NowIndex As Integer
    ''' <summary>
    ''' Number of nodes that answered successfully in the current start or stop pass. Each routine
    ''' resets it, and only the handler increments it. A zero after the loop makes the routine
    ''' return an error.
    ''' </summary>
    Private m_OKCounter As Integer
    ''' <summary>
    ''' Pass number stamped into new TokenHoldTime rows. ChkStartTokenHoldTime increments it, and
    ''' AddNode and ResetChkNodeData reset it. After a reset, the first start gives Count 1 and the
    ''' second gives Count 2.
    ''' </summary>
    Private m_THTCounter As Integer
    ''' <summary>
    ''' Same as m_THTCounter, but for SendDataLog rows and ChkStartSendDataLog.
    ''' </summary>
    Private m_SDLCounter As Integer
#End Region

#Region "クラスモジュール変数'----NODEｺﾏﾝﾄﾞ送受信実行"
    '----FLNｺﾏﾝﾄﾞ送受信実行インスタンス
    Private WithEvents m_FLNSetupTool As clsFLNSetupTool
#End Region

    ''' <summary>
    ''' One entry per node. Index i here describes the same node as index i of mChkNodeData.
    ''' </summary>
    Public Structure stcChkNodeList
        Dim NodeNo As String                                   'ﾉｰﾄﾞNo.
        Dim IPAddress As String                                'IPアドレス
        Dim THTReadFlg As Integer                              'ﾄｰｸﾝ保持時間測定処理済フラグ
        Dim SDLReadFlg As Integer                              '汎用通信ﾃﾞｰﾀ送信元ﾛｸﾞ処理済フラグ
    End Structure

    ''' <summary>
    ''' Per-node history. AddNode and ResetChkNodeData leave each array with a single unused element
    ''' 0, so real rows start at index 1.
    ''' </summary>
    Public Structure stcChkNodeData
        Dim TokenHoldTime() As stcTokenHoldTime                'ﾄｰｸﾝ保持時間測定データ
        Dim SendDataLog() As stcSendDataLog                    '汎用通信ﾃﾞｰﾀ送信元ﾛｸﾞデータ
    End Structure

    ''' <summary>
    ''' One token-hold-time row. The start reply fills NodeNo, Count and ChkStartDate. The stop
    ''' reply fills the end time and the counters from the CMD221 properties of clsDataFormat, and
    ''' it sets MaxAverage and MinAverage to zero.
    ''' </summary>
    Public Structure stcTokenHoldTime
        Dim NodeNo As String                                    'ﾉｰﾄﾞNo.
        Dim Count As UInt32                                     '連番
        Dim ChkStartDate As String                              '測定開始時間
        Dim ChkEndDate As String                                '測定終了時間
        Dim MaxTime As UInt32                                   '最大トークン保持時間
        Dim MinTime As UInt32                                   '最小トークン保持時間
        Dim MaxAverage As UInt32                                '最大トークン保持時間（平均)[10ms]
        Dim MinAverage As UInt32                                '最小トークン保持時間（平均)[10ms]
        Dim TokenDesCount As UInt32                             'トークン消失数
        Dim TokenDesTime As UInt32                              'トークン消失数（時間)[ｻｲｸﾙ]
        Dim TokenCreCount As UInt32                             '重複トークン生成数
        Dim TokenCreTime As UInt32                              '重複トークン生成数（時間)[ｻｲｸﾙ]  
        Dim TokenHoldTimeoutCount As UInt32                     'タイムアウト_ﾄｰｸﾝ保持
        Dim TokenHoldTimeoutTime As UInt32                      'タイムアウト_ﾄｰｸﾝ保持（ﾃﾞｰﾀ受信時刻)[0.1s]
        Dim TokenWatchTimeoutCount As UInt32                    'タイムアウト_ﾄｰｸﾝ生存確認
        Dim TokenWatchTimeoutTime As UInt32                     'タイムアウト_ﾄｰｸﾝ生存確認（ﾃﾞｰﾀ受信時刻)[0.1s]
        Dim TokenHoldTimeMaxTime As UInt32                      'ﾄｰｸﾝ保持時間最大値検出時の時間[0.1s]
        Dim TokenHoldTimeCheckTime As UInt32                    'ﾄｰｸﾝ保持時間測定時間[0.1s]
        Dim TokenHoldTimeCheckCount As UInt32                   'ﾄｰｸﾝ保持時間測定時間内ｻｲｸﾙ数[ｻｲｸﾙ]
        Dim RecycleMaxTime As UInt32                            '最大ｻｲｸﾙﾀｲﾑ[10ms]
        Dim CyclickReceiveCount As UInt32                       '循環通信異常受信数
        Dim CyclickReceiveErrCount As UInt32                    '循環通信異常_遅延応答ﾀｲﾑ受信数
        Dim CyclickReceiveErrTime As UInt32                     '循環通信異常_遅延応答ﾀｲﾑ受信数（時刻）[0.1s]
        Dim MsgReceiveErrCount As UInt32                        'ﾒｯｾｰｼﾞ通信異常受信数
        Dim MsgReceiveErrTime As UInt32                         'ﾒｯｾｰｼﾞ通信異常受信数（時刻）[0.1s]
    End Structure

    ''' <summary>
    ''' One send-data-log row. It is filled in the same two stages as stcTokenHoldTime, with ten
    ''' address and receive-count pairs taken from the CMD223 properties of clsDataFormat.
    ''' </summary>
    Public Structure stcSendDataLog
        Dim NodeNo As String                                    'ﾉｰﾄﾞNo.
        Dim Count As Integer                                    '連番
        Dim ChkStartDate As String                              '測定開始時間
        Dim ChkEndDate As String                                '測定終了時間
        Dim IP1 As String                                       'IPｱﾄﾞﾚｽ_1
        Dim IP1ReceiveCount As UInt32                           '受信数_1
        Dim IP2 As String                                       'IPｱﾄﾞﾚｽ_2
        Dim IP2ReceiveCount As UInt32                           '受信数_2
        Dim IP3 As String                                       'IPｱﾄﾞﾚｽ_3
        Dim IP3ReceiveCount As UInt32                           '受信数_3
        Dim IP4 As String                                       'IPｱﾄﾞﾚｽ_4
        Dim IP4ReceiveCount As UInt32                           '受信数_4
        Dim IP5 As String                                       'IPｱﾄﾞﾚｽ_5
        Dim IP5ReceiveCount As UInt32                           '受信数_5
        Dim IP6 As String                                       'IPｱﾄﾞﾚｽ_6
        Dim IP6ReceiveCount As UInt32                           '受信数_6
        Dim IP7 As String                                       'IPｱﾄﾞﾚｽ_7
        Dim IP7ReceiveCount As UInt32                           '受信数_7
        Dim IP8 As String                                       'IPｱﾄﾞﾚｽ_8
        Dim IP8ReceiveCount As UInt32                           '受信数_8
        Dim IP9 As String                                       'IPｱﾄﾞﾚｽ_9
        Dim IP9ReceiveCount As UInt32                           '受信数_9
        Dim IP10 As String                                       'IPｱﾄﾞﾚｽ_10
        Dim IP10ReceiveCount As UInt32                           '受信数_10
    End Structure

#Region "クラスモジュール変数'----表示用データ"

    ''' <summary>
    ''' Display copies set by SelectNodeDataRow. Structure assignment copies the fields, but the
    ''' arrays inside stcChkNodeData are copied by reference, so later ReDim calls on the live row
    ''' are not reflected here.
    ''' </summary>
    Private mChkNodeListSel As stcChkNodeList
    Private mChkNodeDataSel As stcChkNodeData

    ''' <summary>
    ''' Parallel arrays that grow together in AddNode. Both stay Nothing until the first node is
    ''' added.
    ''' </summary>
    Private mChkNodeList() As stcChkNodeList
    Private mChkNodeData() As stcChkNodeData

#End Region

#Region "プロパティ定義"
    ''' <summary>
    ''' Returns a copy of the selected node entry, so changes made by the caller do not reach the
    ''' stored selection.
    ''' </summary>
    Public ReadOnly Property SelNodeList() As stcChkNodeList
        Get
            SelNodeList = mChkNodeListSel
        End Get
    End Property

    Public ReadOnly Property SelNodeData() As stcChkNodeData
        Get
            SelNodeData = mChkNodeDataSel
        End Get
    End Property


#End Region

    '------------------------------------------------------------------------------------------------------------------------
    '　　機能：メソッド定義
    '------------------------------------------------------------------------------------------------------------------------
#Region "メソッド定義"

    ''' <summary>
    ''' Appends a node at index Length, or at 0 when the list is still Nothing. For example, with
    ''' two nodes stored, the new node goes to index 2 and both arrays grow to length 3.
    ''' </summary>
    Public Sub AddNode(ByVal pNodeNo As String, _
                       ByVal pIpAddr As String)

        'ﾛｰｶﾙ変数
        Dim cFuncName As String
        ' Index of the new entry, which equals the old array length.
        Dim lngMaxRowcnt As Integer

        '変数初期化
        lngMaxRowcnt = 0

        '関数名の設定(エラーログ出力用)
        cFuncName = "AddNode"

        'ｴﾗｰﾄﾗｯﾌﾟ設定
        Try

            'ﾃﾞｰﾀが取得されているかをﾁｪｯｸ
            If Not IsNothing(mChkNodeList) Then
                '最大行数を取得
                lngMaxRowcnt = mChkNodeList.Length
            Else
                lngMaxRowcnt = 0
            End If

            '配列の追加
            ReDim Preserve mChkNodeList(lngMaxRowcnt)

            '項目のｾｯﾄ
            With mChkNodeList(lngMaxRowcnt)

                'ノード情報をｾｯﾄ
                .NodeNo = pNodeNo
                ' Both flags start at 1, so a new node is eligible for the stop routines even
                ' before any start has run.
                .IPAddress = pIpAddr
                .THTReadFlg = MC_NODECHK_TRUE
                .SDLReadFlg = MC_NODECHK_TRUE

            End With

            '配列の追加
            ReDim Preserve mChkNodeData(lngMaxRowcnt)

            'ﾄｰｸﾝ保持時間測定データ
            ReDim mChkNodeData(lngMaxRowcnt).TokenHoldTime(0)
            '汎用通信ﾃﾞｰﾀ送信元ﾛｸﾞデータ
            ReDim mChkNodeData(lngMaxRowcnt).SendDataLog(0)

            '計測中を示すカウンタを初期化
            m_THTCounter = 0
            ' Resetting both counters restarts pass numbering for every node, not only the new
            ' one.
            m_SDLCounter = 0

            'ｴﾗｰ時処理
        Catch ex As Exception

            ' Any failure discards the whole node list and history, not just the entry being
            ' added, so callers must add all nodes again.
            mChkNodeList = Nothing
            mChkNodeData = Nothing

            'ﾛｸﾞ出力
            GclsLogOutput.WriteLogString(2, cModuleName & "." & cFuncName & " " & ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' Clears measurement history for every node while keeping the node list and its read flags. It
    ''' returns 0 on success and 9 if an exception occurred.
    ''' </summary>
    Public Function ResetChkNodeData() As Integer

        'ﾛｰｶﾙ変数
        Dim cFuncName As String
        Dim lngMaxRowcnt As Integer                 '最大行数
        Dim lngRowcnt As Integer                 'カウンタ(行)
        Dim intRtn As Integer                   '戻り値

        'ｴﾗｰ時処理設定
        intRtn = 0                       '正常

        ' Stays 0 when no data exists, so the loop below does not run.
        lngMaxRowcnt = 0
        lngRowcnt = 0

        '関数名の設定(エラーログ出力用)
        cFuncName = "ResetChkNodeList"

        Try
            'ﾃﾞｰﾀが取得されているかをﾁｪｯｸ
            If Not IsNothing(mChkNodeData) Then

                '最大行数を取得
                lngMaxRowcnt = mChkNodeData.Length

                'ﾃﾞｰﾀ分ｸﾘｱ
                For lngRowcnt = 0 To lngMaxRowcnt - 1

                    ' With on an array element edits the stored structure in place, so each node's
                    ' arrays are replaced by a fresh one-element placeholder.
                    With mChkNodeData(lngRowcnt)

                        'ﾄｰｸﾝ保持時間測定データ
                        ReDim .TokenHoldTime(0)
                        '汎用通信ﾃﾞｰﾀ送信元ﾛｸﾞデータ
                        ReDim .SendDataLog(0)

                    End With

                Next

            End If

            '計測中を示すカウンタを初期化
            m_THTCounter = 0
            ' Pass counters restart, so rows added after this call begin again at Count 1.
            m_SDLCounter = 0

        Catch ex As Exception
            intRtn = 9
            ' Logged under the function name set above.
            GclsLogOutput.WriteLogString(2, cModuleName & "." & cFuncName & " " & ex.Message)
        End Try

        ResetChkNodeData = intRtn

    End Function

    '------------------------------------------------------------------------------------------------------------------------
    '　　機能：選択された行のデータを画面表示変数に移し変える
    '　引数：pIdx     =選択された行数
    '------------------------------------------------------------------------------------------------------------------------
    Public Function SelectNodeDataRow(ByVal pIdx As Integer) As Integer

        ' Returns 0 after copying row pIdx of both arrays into the Sel fields. It returns 9 if
        ' pIdx is out of range or no node exists. If the first assignment throws, both Sel fields
        ' keep their previous values.
        Dim cFuncName As String
        Dim intRtn As Integer                       '実行結果
        intRtn = 0                                  '初期化

        cFuncName = "SelectNodeDataRow"

        Try

            mChkNodeListSel = mChkNodeList(pIdx)
            mChkNodeDataSel = mChkNodeData(pIdx)

        Catch ex As Exception
            intRtn = 9

            'ﾛｸﾞ出力
            GclsLogOutput.WriteLogString(2, cModuleName & "." & cFuncName & " " & ex.Message)

        End Try

        SelectNodeDataRow = intRtn

    End Function

    '------------------------------------------------------------------------------------------------------------------------
    '　　機能：ﾄｰｸﾝ保持時間測定開始
    '　引数：pFirstFlg = 初回確認フラグ(1:初回)
    '　引数：pErrMsg   = エラーメッセージ
    '　引数：pNodeNo   = 対象ノードNo.
    '　戻値：関数処理結果
    '　機能：[ｺﾏﾝﾄﾞ(65020)]AP→NODEを送信する
    '------------------------------------------------------------------------------------------------------------------------
    Public Function ChkStartTokenHoldTime(ByVal pFirstFlg As Integer, _
                                          ByRef pErrMsg As String, _
                                          ByRef pNodeNo() As String) As Integer

        'ローカル変数
        Dim cFuncName As String
        ' Sends command 65020 to every node in turn and returns 0 when at least one node accepted
        ' it. With pFirstFlg = 1, the first failing node stops the pass: its last address byte
        ' goes back in pNodeNo and the error code is returned. Otherwise pNodeNo lists the last
        ' address byte of each node whose THTReadFlg is 1, and pErrMsg is empty on success.
        Dim lngResult As Integer                     '処理結果
        Dim objSndData() As Byte      '送信付加情報
        Dim lngRowCnt As Integer            '行数

        '送信情報格納変数
        Dim intTImeOut As Integer           'ﾀｲﾑｱｳﾄ設定
        Dim intNodeKind As Integer          '機種ｺｰﾄﾞ
        Dim uintMsgSeq As UInt32            'ﾒｯｾｰｼﾞSEQNo
        Dim intTrkNo As Integer             'TRK番号(0x00～0x07)
        Dim intBlkNo As Integer             'BLOCK番号(0x00～0x63)

        '関数用エラーコード
        Dim intFncRtn As Integer
        Dim strErrMsg As String
        Dim strFncErrMsg1 As String

        '変数初期化
        lngResult = 0

        '関数戻り値初期化
        intFncRtn = 0
        strErrMsg = ""
        strFncErrMsg1 = ""

        '関数名の設定(エラーログ出力用)
        cFuncName = "ChkStartTokenHoldTime"

        Try

            '対象数ｶｳﾝﾄ初期化
            m_OKCounter = 0
            '計測中を示すカウンタをインクリメント
            m_THTCounter += 1

            ' Cleared so the caller gets Nothing when no node qualifies for the list.
            pNodeNo = Nothing

            'ｸﾗｽﾓｼﾞｭｰﾙへのリターン値設定用変数初期化
            'ｺﾏﾝﾄﾞｺｰﾄﾞを設定
            m_CommandCd = 65020
            'ﾀｲﾑｱｳﾄを取得
            intTImeOut = GAppSetting.intResTimeOut
            'その他引数を初期化
            intTrkNo = 0
            intBlkNo = 0
            ' This command carries no payload.
            objSndData = Nothing
            intNodeKind = 0

            '個数分ループし、ﾍｯﾀﾞ情報作成
            For lngRowCnt = 0 To mChkNodeList.Length - 1

                '画面表示用通し番号をキープ
                m_NowIndex = lngRowCnt

                'IPアドレスを変換
                m_IPAddress = mChkNodeList(lngRowCnt).IPAddress

                ' A fresh tool is created for every node. Because the field is declared
                ' WithEvents, assigning it moves the CmdRecv handler onto the new instance.
                m_FLNSetupTool = New clsFLNSetupTool

                ' Open returns 0 on success. Any other value skips the send and is treated as a
                ' failure for this node.
                intFncRtn = m_FLNSetupTool.Open(0)
                If intFncRtn = 0 Then
                    '----戻り値初期化
                    m_RecvFlg = 0      '----戻り値初期化
                    '----コマンド送信
                    uintMsgSeq = IncMsgSeq()
                    ' A zero return means the send was accepted and a reply is expected through
                    ' CmdRecv. A nonzero return is logged below and marks the node as failed.
                    intFncRtn = m_FLNSetupTool.CmdSend(m_IPAddress, _
                                                        m_CommandCd, _
                                                        intTImeOut, _
                                                        intNodeKind, _
                                                        objSndData, _
                                                        uintMsgSeq, _
                                                        intTrkNo, _
                                                        intBlkNo)

                    If intFncRtn <> 0 Then
                        ' Codes not in this list keep whatever text strFncErrMsg1 already held.
                        Select Case intFncRtn
                            Case 1
                                strFncErrMsg1 = "ｺｰﾄﾞ=001:ｼｽﾃﾑｴﾗｰ"  'ｼｽﾃﾑｴﾗｰ
                            Case 2
                                strFncErrMsg1 = "ｺｰﾄﾞ=002:ﾊﾟﾗﾒﾀｴﾗｰ"  'ﾊﾟﾗﾒﾀｴﾗｰ
                            Case 3
                                strFncErrMsg1 = "ｺｰﾄﾞ=003:送信ｴﾗｰ"  '送信ｴﾗｰ
                            Case 4
                                strFncErrMsg1 = "ｺｰﾄﾞ=004:受信ｴﾗｰ"  '受信ｴﾗｰ
                            Case 999
                                strFncErrMsg1 = "ｺｰﾄﾞ=999:ﾀｲﾑｱｳﾄｴﾗｰ"  'ﾀｲﾑｱｳﾄ
                        End Select

                        strFncErrMsg1 = strFncErrMsg1 & " " & _
                                            "IP:" & m_IPAddress & " " & _
                                            "ｺﾏﾝﾄﾞ:" & m_CommandCd.ToString & " " & _
                                            "ﾀｲﾑｱｳﾄ:" & intTImeOut.ToString & " " & _
                                            "ﾒｯｾｰｼﾞ連番:" & uintMsgSeq.ToString

                        'ﾛｸﾞ出力
                        GclsLogOutput.WriteLogString(2, cModuleName & "." & cFuncName & " " & strFncErrMsg1)
                    End If
                Else
                    strFncErrMsg1 = "ｺｰﾄﾞ=001:ｼｽﾃﾑｴﾗｰ ﾎﾟｰﾄｵｰﾌﾟﾝ失敗"
                    'ﾛｸﾞ出力
                    GclsLogOutput.WriteLogString(2, cModuleName & "." & cFuncName & " " & strFncErrMsg1)
                End If

                ' Waits only when the send succeeded. DoEvents pumps window messages so the
                ' CmdRecv handler can run, and the loop ends only once the handler writes a
                ' nonzero value to m_RecvFlg.
                If intFncRtn = 0 Then
                    '----応答受信待ち
                    While (m_RecvFlg = 0)
                        System.Threading.Thread.Sleep(10)                          'スレッド待ち(約10ms)
                        System.Windows.Forms.Application.DoEvents()                  'ﾒｯｾｰｼﾞを処理
                    End While
                Else
                    'エラー時は、読込み済みフラグをエラーにする
                    mChkNodeList(lngRowCnt).THTReadFlg = MC_NODECHK_FALSE

                End If

                'ポートを閉じる
                If Not IsNothing(m_FLNSetupTool) Then
                    ' The port is closed per node so the next node gets its own tool instance.
                    m_FLNSetupTool.Close()
                    m_FLNSetupTool = Nothing
                End If

                '測定開始の失敗を２度確認する為、初回の失敗時に終了
                '失敗局を表示する為、エラーも出力する
                If pFirstFlg = 1 Then

                    '初回確認時
                    If mChkNodeList(lngRowCnt).THTReadFlg = MC_NODECHK_FALSE Then
                        '失敗局を取得し戻す
                        ReDim pNodeNo(0)
                        ' GetAddressBytes(3) is the fourth byte of the parsed address, written in
                        ' decimal. For example, a node whose address ends in 12 is reported as
                        ' "12".
                        pNodeNo(0) = Net.IPAddress.Parse(mChkNodeList(lngRowCnt).IPAddress).GetAddressBytes(3).ToString

                        ' A handler failure leaves m_RecvFlg at an error code other than 100, and
                        ' that code is returned. Otherwise the failure came from Open or CmdSend,
                        ' so intFncRtn is used. For example, a reply with EndCd 3 makes the
                        ' function return 3.
                        If (m_RecvFlg <> 0) And (m_RecvFlg <> 100) Then
                            ' Throwing leaves the loop, so nodes after this one receive no command
                            ' in this pass. The Finally block still closes the tool.
                            Throw New NodeChkErrException(m_RecvFlg, "ﾉｰﾄﾞNo." & pNodeNo(0) & " ﾄｰｸﾝ保持時間測定、初回開始時にエラーが発生しました。")
                        Else
                            Throw New NodeChkErrException(intFncRtn, "ﾉｰﾄﾞNo." & pNodeNo(0) & " ﾄｰｸﾝ保持時間測定、初回開始時にエラーが発生しました。")
                        End If
                    End If

                Else
                    '初回以降は対象数をカウント
                    If mChkNodeList(lngRowCnt).THTReadFlg = MC_NODECHK_TRUE Then
                        ' The list grows by one for each successful node. For example, if only
                        ' nodes 0 and 2 succeed, pNodeNo ends with two elements in list order.
                        If pNodeNo Is Nothing Then
                            '対象局を取得し戻す
                            ReDim pNodeNo(0)
                            pNodeNo(0) = Net.IPAddress.Parse(mChkNodeList(lngRowCnt).IPAddress).GetAddressBytes(3).ToString
                        Else
                            '対象局を取得し戻す
                            ReDim Preserve pNodeNo(pNodeNo.Length)
                            pNodeNo(pNodeNo.Length - 1) = Net.IPAddress.Parse(mChkNodeList(lngRowCnt).IPAddress).GetAddressBytes(3).ToString
                        End If
                    End If
                End If

            Next

            '正常数が1行もない場合はエラー
            If m_OKCounter = 0 Then
                ' In first-pass mode, any failure has already thrown, so this catches a pass with
                ' no successful replies. In later passes it is the only error return, and the code
                ' is 1.
                Throw New NodeChkErrException(1, "ﾄｰｸﾝ保持時間測定を開始できませんでした。")
            End If

        Catch ex As NodeChkErrException
            ' Carries the code from the throw, which is either the handler's error code or the
            ' send failure code.
            lngResult = ex.OrgResult
            strErrMsg = ex.Message
        Catch ex As Exception
            ' Any other exception, including a NullReferenceException when no node was ever added,
            ' returns 1 with that exception's message.
            lngResult = 1
            strErrMsg = ex.Message
        Finally
            ' Closes a tool left open when an exception skipped the per-node close.
            If Not IsNothing(m_FLNSetupTool) Then
                m_FLNSetupTool.Close()
                m_FLNSetupTool = Nothing
            End If
        End Try

        ' Assigned after the Try so the caller gets an empty string on success.
        pErrMsg = strErrMsg

        'この関数の呼び出し元に戻る
        ChkStartTokenHoldTime = lngResult

    End Function

    '------------------------------------------------------------------------------------------------------------------------
    '　　機能：ﾄｰｸﾝ保持時間測定停止
    '　引数：pErrMsg   = エラーメッセージ
    '　引数：pNodeNo   = 失敗ノードNo.
    '　戻値：関数処理結果
    '　機能：[ｺﾏﾝﾄﾞ(65021)]AP→NODEを送信する
    '------------------------------------------------------------------------------------------------------------------------
    Public Function ChkStopTokenHoldTime(ByRef pErrMsg As String, _
                                         ByRef pNodeNo() As String) As Integer

        'ローカル変数
        Dim cFuncName As String
        ' Sends command 65021 to each node whose THTReadFlg is still 1 and stores the returned
        ' measurement through the handler. pNodeNo collects the last address byte of every node
        ' whose flag ends at 2, including nodes skipped because their start failed. No single node
        ' failure aborts the loop. The function returns 1 only when no node answered successfully.
        Dim lngResult As Integer                     '処理結果
        Dim objSndData() As Byte      '送信付加情報
        Dim lngRowCnt As Integer            '行数

        '送信情報格納変数
        Dim intTImeOut As Integer           'ﾀｲﾑｱｳﾄ設定
        Dim intNodeKind As Integer          '機種ｺｰﾄﾞ
        Dim uintMsgSeq As UInt32            'ﾒｯｾｰｼﾞSEQNo
        Dim intTrkNo As Integer             'TRK番号(0x00～0x07)
        Dim intBlkNo As Integer             'BLOCK番号(0x00～0x63)

        '関数用エラーコード
        Dim intFncRtn As Integer
        Dim strErrMsg As String
        Dim strFncErrMsg1 As String

        '変数初期化
        lngResult = 0

        '関数戻り値初期化
        intFncRtn = 0
        strErrMsg = ""
        strFncErrMsg1 = ""

        '関数名の設定(エラーログ出力用)
        cFuncName = "ChkStopTokenHoldTime"

        Try

            '対象数ｶｳﾝﾄ初期化
            m_OKCounter = 0

            ' Nothing means no node failed.
            pNodeNo = Nothing

            'ｸﾗｽﾓｼﾞｭｰﾙへのリターン値設定用変数初期化
            'ｺﾏﾝﾄﾞｺｰﾄﾞを設定
            m_CommandCd = 65021
            'ﾀｲﾑｱｳﾄを取得
            intTImeOut = GAppSetting.intResTimeOut
            'その他引数を初期化
            intTrkNo = 0
            intBlkNo = 0
            ' The stop command carries no payload.
            objSndData = Nothing
            intNodeKind = 0

            '個数分ループし、ﾍｯﾀﾞ情報作成
            For lngRowCnt = 0 To mChkNodeList.Length - 1

                '測定開始出来てない場合は、測定停止をかけない
                If mChkNodeList(lngRowCnt).THTReadFlg = MC_NODECHK_TRUE Then

                    '画面表示用通し番号をキープ
                    m_NowIndex = lngRowCnt

                    'IPアドレスを変換
                    m_IPAddress = mChkNodeList(lngRowCnt).IPAddress

                    ' A fresh tool is created per node, so the WithEvents handler is bound to this
                    ' instance.
                    m_FLNSetupTool = New clsFLNSetupTool

                    intFncRtn = m_FLNSetupTool.Open(0)
                    ' A failed Open is logged, and the node's flag is set to 2 below.
                    If intFncRtn = 0 Then
                        '----戻り値初期化
                        m_RecvFlg = 0      '----戻り値初期化
                        '----コマンド送信
                        uintMsgSeq = IncMsgSeq()
                        ' The reply is handled by CmdRecv case 65021, which fills the latest row
                        ' of this node's TokenHoldTime history.
                        intFncRtn = m_FLNSetupTool.CmdSend(m_IPAddress, _
                                                            m_CommandCd, _
                                                            intTImeOut, _
                                                            intNodeKind, _
                                                            objSndData, _
                                                            uintMsgSeq, _
                                                            intTrkNo, _
                                                            intBlkNo)

                        If intFncRtn <> 0 Then
                            ' Same code-to-text mapping as in the start routines.
                            Select Case intFncRtn
                                Case 1
                                    strFncErrMsg1 = "ｺｰﾄﾞ=001:ｼｽﾃﾑｴﾗｰ"  'ｼｽﾃﾑｴﾗｰ
                                Case 2
                                    strFncErrMsg1 = "ｺｰﾄﾞ=002:ﾊﾟﾗﾒﾀｴﾗｰ"  'ﾊﾟﾗﾒﾀｴﾗｰ
                                Case 3
                                    strFncErrMsg1 = "ｺｰﾄﾞ=003:送信ｴﾗｰ"  '送信ｴﾗｰ
                                Case 4
                                    strFncErrMsg1 = "ｺｰﾄﾞ=004:受信ｴﾗｰ"  '受信ｴﾗｰ
                                Case 999
                                    strFncErrMsg1 = "ｺｰﾄﾞ=999:ﾀｲﾑｱｳﾄｴﾗｰ"  'ﾀｲﾑｱｳﾄ
                            End Select

                            strFncErrMsg1 = strFncErrMsg1 & " " & _
                                                "IP:" & m_IPAddress & " " & _
                                                "ｺﾏﾝﾄﾞ:" & m_CommandCd.ToString & " " & _
                                                "ﾀｲﾑｱｳﾄ:" & intTImeOut.ToString & " " & _
                                                "ﾒｯｾｰｼﾞ連番:" & uintMsgSeq.ToString

                            'ﾛｸﾞ出力
                            GclsLogOutput.WriteLogString(2, cModuleName & "." & cFuncName & " " & strFncErrMsg1)

                        End If
                    Else
                        strFncErrMsg1 = "ｺｰﾄﾞ=001:ｼｽﾃﾑｴﾗｰ ﾎﾟｰﾄｵｰﾌﾟﾝ失敗"
                        'ﾛｸﾞ出力
                        GclsLogOutput.WriteLogString(2, cModuleName & "." & cFuncName & " " & strFncErrMsg1)
                    End If

                    ' Waits for the handler to set m_RecvFlg. A handler error also sets THTReadFlg
                    ' to 2, so such nodes appear in pNodeNo.
                    If intFncRtn = 0 Then
                        '----応答受信待ち
                        While (m_RecvFlg = 0)
                            System.Threading.Thread.Sleep(10)                          'スレッド待ち(約10ms)
                            System.Windows.Forms.Application.DoEvents()                  'ﾒｯｾｰｼﾞを処理
                        End While
                    Else
                        'エラー時は、読込み済みフラグをエラーにする
                        mChkNodeList(lngRowCnt).THTReadFlg = MC_NODECHK_FALSE
                    End If

                    'ポートを閉じる
                    If Not IsNothing(m_FLNSetupTool) Then
                        ' Closed before moving to the next node.
                        m_FLNSetupTool.Close()
                        m_FLNSetupTool = Nothing
                    End If

                End If
                '測定終了の失敗を確認する為、初回以降は必ず失敗を記録する
                '失敗局を表示する為、エラーも出力する
                If mChkNodeList(lngRowCnt).THTReadFlg = MC_NODECHK_FALSE Then
                    ' This runs for every node, not only those sent to this pass, so a node whose
                    ' start failed is reported here too.
                    If IsNothing(pNodeNo) Then
                        '失敗局を取得し戻す
                        ReDim pNodeNo(0)
                        ' The reported number is the decimal value of the address's fourth byte.
                        pNodeNo(0) = Net.IPAddress.Parse(mChkNodeList(lngRowCnt).IPAddress).GetAddressBytes(3).ToString
                    Else
                        '失敗局を取得し戻す
                        ReDim Preserve pNodeNo(pNodeNo.Length)
                        pNodeNo(pNodeNo.Length - 1) = Net.IPAddress.Parse(mChkNodeList(lngRowCnt).IPAddress).GetAddressBytes(3).ToString
                    End If
                End If

            Next

            '正常数が1行もない場合はエラー
            If m_OKCounter = 0 Then
                ' Counts only replies handled successfully in this pass. Returns 1 when none
                ' arrived, even if pNodeNo is empty because no node was eligible.
                Throw New NodeChkErrException(1, "ﾄｰｸﾝ保持時間測定を終了できませんでした")
            End If

        Catch ex As NodeChkErrException
            ' The code comes from NodeChkErrException, and only the zero-success check above
            ' throws it in this routine.
            lngResult = ex.OrgResult
            strErrMsg = ex.Message
        Catch ex As Exception
            lngResult = 1
            strErrMsg = ex.Message
        Finally
            ' Releases the tool if an exception interrupted the loop.
            If Not IsNothing(m_FLNSetupTool) Then
                m_FLNSetupTool.Close()
                m_FLNSetupTool = Nothing
            End If
        End Try

        ' Empty on success.
        pErrMsg = strErrMsg

        'この関数の呼び出し元に戻る
        ChkStopTokenHoldTime = lngResult

    End Function
    '------------------------------------------------------------------------------------------------------------------------
    '　　機能：汎用通信ﾃﾞｰﾀ送信元ﾛｸﾞ開始
    '　引数：pFirstFlg = 初回確認フラグ(1:初回)
    '　引数：pErrMsg   = エラーメッセージ
    '　引数：pNodeNo   = 対象ノードNo.
    '　戻値：関数処理結果
    '　機能：[ｺﾏﾝﾄﾞ(65022)]AP→NODEを送信する
    '------------------------------------------------------------------------------------------------------------------------
    Public Function ChkStartSendDataLog(ByVal pFirstFlg As Integer, _
                                        ByRef pErrMsg As String, _
                                        ByRef pNodeNo() As String) As Integer

        'ローカル変数
        Dim cFuncName As String
        ' Mirrors ChkStartTokenHoldTime for command 65022, using SDLReadFlg and m_SDLCounter. With
        ' pFirstFlg = 1 the first failure aborts the pass. Otherwise pNodeNo lists the nodes whose
        ' SDLReadFlg is 1, and the return is 0 when at least one node answered.
        Dim lngResult As Integer                     '処理結果
        Dim objSndData() As Byte      '送信付加情報
        Dim lngRowCnt As Integer            '行数

        '送信情報格納変数
        Dim intTImeOut As Integer           'ﾀｲﾑｱｳﾄ設定
        Dim intNodeKind As Integer          '機種ｺｰﾄﾞ
        Dim uintMsgSeq As UInt32            'ﾒｯｾｰｼﾞSEQNo
        Dim intTrkNo As Integer             'TRK番号(0x00～0x07)
        Dim intBlkNo As Integer             'BLOCK番号(0x00～0x63)

        '関数用エラーコード
        Dim intFncRtn As Integer
        Dim strErrMsg As String
        Dim strFncErrMsg1 As String

        '変数初期化
        lngResult = 0

        '関数戻り値初期化
        intFncRtn = 0
        strErrMsg = ""
        strFncErrMsg1 = ""

        '関数名の設定(エラーログ出力用)
        cFuncName = "ChkStartSendDataLog"

        Try

            '対象数ｶｳﾝﾄ初期化
            m_OKCounter = 0
            '計測中を示すカウンタをインクリメント
            m_SDLCounter += 1

            ' Nothing when no node is listed.
            pNodeNo = Nothing

            'ｸﾗｽﾓｼﾞｭｰﾙへのリターン値設定用変数初期化
            'ｺﾏﾝﾄﾞｺｰﾄﾞを設定
            m_CommandCd = 65022
            'ﾀｲﾑｱｳﾄを取得
            intTImeOut = GAppSetting.intResTimeOut
            'その他引数を初期化
            intTrkNo = 0
            intBlkNo = 0
            ' No payload is sent with this command.
            objSndData = Nothing
            intNodeKind = 0

            '個数分ループし、ﾍｯﾀﾞ情報作成
            For lngRowCnt = 0 To mChkNodeList.Length - 1

                '画面表示用通し番号をキープ
                m_NowIndex = lngRowCnt

                'IPアドレスを変換
                m_IPAddress = mChkNodeList(lngRowCnt).IPAddress

                ' A new tool per node rebinds the WithEvents handler to it.
                m_FLNSetupTool = New clsFLNSetupTool

                intFncRtn = m_FLNSetupTool.Open(0)
                ' A failed Open skips the send, and SDLReadFlg becomes 2 below.
                If intFncRtn = 0 Then
                    '----戻り値初期化
                    m_RecvFlg = 0      '----戻り値初期化
                    '----コマンド送信
                    uintMsgSeq = IncMsgSeq()
                    ' A successful reply goes to CmdRecv case 65022, which appends a new
                    ' SendDataLog row stamped with m_SDLCounter.
                    intFncRtn = m_FLNSetupTool.CmdSend(m_IPAddress, _
                                                        m_CommandCd, _
                                                        intTImeOut, _
                                                        intNodeKind, _
                                                        objSndData, _
                                                        uintMsgSeq, _
                                                        intTrkNo, _
                                                        intBlkNo)

                    If intFncRtn <> 0 Then
                        ' Codes outside this list keep the earlier message text.
                        Select Case intFncRtn
                            Case 1
                                strFncErrMsg1 = "ｺｰﾄﾞ=001:ｼｽﾃﾑｴﾗｰ"  'ｼｽﾃﾑｴﾗｰ
                            Case 2
                                strFncErrMsg1 = "ｺｰﾄﾞ=002:ﾊﾟﾗﾒﾀｴﾗｰ"  'ﾊﾟﾗﾒﾀｴﾗｰ
                            Case 3
                                strFncErrMsg1 = "ｺｰﾄﾞ=003:送信ｴﾗｰ"  '送信ｴﾗｰ
                            Case 4
                                strFncErrMsg1 = "ｺｰﾄﾞ=004:受信ｴﾗｰ"  '受信ｴﾗｰ
                            Case 999
                                strFncErrMsg1 = "ｺｰﾄﾞ=999:ﾀｲﾑｱｳﾄｴﾗｰ"  'ﾀｲﾑｱｳﾄ
                        End Select

                        strFncErrMsg1 = strFncErrMsg1 & " " & _
                                            "IP:" & m_IPAddress & " " & _
                                            "ｺﾏﾝﾄﾞ:" & m_CommandCd.ToString & " " & _
                                            "ﾀｲﾑｱｳﾄ:" & intTImeOut.ToString & " " & _
                                            "ﾒｯｾｰｼﾞ連番:" & uintMsgSeq.ToString

                        'ﾛｸﾞ出力
                        GclsLogOutput.WriteLogString(2, cModuleName & "." & cFuncName & " " & strFncErrMsg1)

                    End If
                Else
                    strFncErrMsg1 = "ｺｰﾄﾞ=001:ｼｽﾃﾑｴﾗｰ ﾎﾟｰﾄｵｰﾌﾟﾝ失敗"
                    'ﾛｸﾞ出力
                    GclsLogOutput.WriteLogString(2, cModuleName & "." & cFuncName & " " & strFncErrMsg1)
                End If

                ' Spins until the handler writes m_RecvFlg. DoEvents lets the CmdRecv event be
                ' processed meanwhile.
                If intFncRtn = 0 Then
                    '----応答受信待ち
                    While (m_RecvFlg = 0)
                        System.Threading.Thread.Sleep(10)                          'スレッド待ち(約10ms)
                        System.Windows.Forms.Application.DoEvents()                  'ﾒｯｾｰｼﾞを処理
                    End While
                Else
                    'エラー時は、読込み済みフラグをエラーにする
                    mChkNodeList(lngRowCnt).SDLReadFlg = MC_NODECHK_FALSE

                End If

                'ポートを閉じる
                If Not IsNothing(m_FLNSetupTool) Then
                    ' The port is released before the next node is handled.
                    m_FLNSetupTool.Close()
                    m_FLNSetupTool = Nothing
                End If

                '測定開始の失敗を２度確認する為、初回の失敗時に終了
                If pFirstFlg = 1 Then

                    '初回確認時
                    If mChkNodeList(lngRowCnt).SDLReadFlg = MC_NODECHK_FALSE Then
                        '失敗局を取得し戻す
                        ReDim pNodeNo(0)
                        ' The failing node is reported by the fourth byte of its address.
                        pNodeNo(0) = Net.IPAddress.Parse(mChkNodeList(lngRowCnt).IPAddress).GetAddressBytes(3).ToString

                        ' A handler error code, meaning anything other than 0 or 100, takes
                        ' priority over the send result as the returned code.
                        If (m_RecvFlg <> 0) And (m_RecvFlg <> 100) Then
                            ' The throw ends the pass at this node, and Finally closes any open
                            ' tool.
                            Throw New NodeChkErrException(m_RecvFlg, "ﾉｰﾄﾞNo." & pNodeNo(0) & " 汎用通信ﾃﾞｰﾀ送信元ﾛｸﾞ測定、初回開始時にエラーが発生しました。")
                        Else
                            Throw New NodeChkErrException(intFncRtn, "ﾉｰﾄﾞNo." & pNodeNo(0) & " 汎用通信ﾃﾞｰﾀ送信元ﾛｸﾞ測定、初回開始時にエラーが発生しました。")
                        End If
                    End If

                Else
                    '初回以降は対象数をカウント
                    If mChkNodeList(lngRowCnt).SDLReadFlg = MC_NODECHK_TRUE Then
                        ' Each later successful node extends the list by one element.
                        If pNodeNo Is Nothing Then
                            '対象局を取得し戻す
                            ReDim pNodeNo(0)
                            pNodeNo(0) = Net.IPAddress.Parse(mChkNodeList(lngRowCnt).IPAddress).GetAddressBytes(3).ToString
                        Else
                            '対象局を取得し戻す
                            ReDim Preserve pNodeNo(pNodeNo.Length)
                            pNodeNo(pNodeNo.Length - 1) = Net.IPAddress.Parse(mChkNodeList(lngRowCnt).IPAddress).GetAddressBytes(3).ToString
                        End If

                    End If
                End If

            Next

            '正常数が1行もない場合はエラー
            If m_OKCounter = 0 Then
                ' Returns 1 when no node answered successfully in this pass.
                Throw New NodeChkErrException(1, "汎用通信ﾃﾞｰﾀ送信元ﾛｸﾞ測定を開始できませんでした")
            End If

        Catch ex As NodeChkErrException
            ' Result code taken from the exception.
            lngResult = ex.OrgResult
            strErrMsg = ex.Message

        Catch ex As Exception
            ' Unexpected exceptions, such as an empty node list, return 1.
            lngResult = 1
            strErrMsg = ex.Message

        Finally
            ' Ensures no tool stays open after an exception.
            If Not IsNothing(m_FLNSetupTool) Then
                m_FLNSetupTool.Close()
                m_FLNSetupTool = Nothing
            End If
        End Try

        ' Empty string when no error occurred.
        pErrMsg = strErrMsg

        'この関数の呼び出し元に戻る
        ChkStartSendDataLog = lngResult

    End Function

    '------------------------------------------------------------------------------------------------------------------------
    '　　機能：汎用通信ﾃﾞｰﾀ送信元ﾛｸﾞ停止
    '　引数：pErrMsg   = エラーメッセージ
    '　引数：pNodeNo   = 失敗ノードNo.
    '　戻値：関数処理結果
    '　機能：[ｺﾏﾝﾄﾞ(65023)]AP→NODEを送信する
    '------------------------------------------------------------------------------------------------------------------------
    Public Function ChkStopSendDataLog(ByRef pErrMsg As String, _
                                       ByRef pNodeNo() As String) As Integer

        'ローカル変数
        Dim cFuncName As String
        ' Mirrors ChkStopTokenHoldTime for command 65023. It sends only to nodes with SDLReadFlg
        ' 1, lists every node whose flag ends at 2 in pNodeNo, and returns 1 only when no node
        ' replied successfully.
        Dim lngResult As Integer                     '処理結果
        Dim objSndData() As Byte      '送信付加情報
        Dim lngRowCnt As Integer            '行数

        '送信情報格納変数
        Dim intTImeOut As Integer           'ﾀｲﾑｱｳﾄ設定
        Dim intNodeKind As Integer          '機種ｺｰﾄﾞ
        Dim uintMsgSeq As UInt32            'ﾒｯｾｰｼﾞSEQNo
        Dim intTrkNo As Integer             'TRK番号(0x00～0x07)
        Dim intBlkNo As Integer             'BLOCK番号(0x00～0x63)

        '関数用エラーコード
        Dim intFncRtn As Integer
        Dim strErrMsg As String
        Dim strFncErrMsg1 As String

        '変数初期化
        lngResult = 0

        '関数戻り値初期化
        intFncRtn = 0
        strErrMsg = ""
        strFncErrMsg1 = ""

        '関数名の設定(エラーログ出力用)
        cFuncName = "ChkStopSendDataLog"

        Try

            '対象数ｶｳﾝﾄ初期化
            m_OKCounter = 0

            ' Nothing means every node kept SDLReadFlg at 1.
            pNodeNo = Nothing

            'ｸﾗｽﾓｼﾞｭｰﾙへのリターン値設定用変数初期化
            'ｺﾏﾝﾄﾞｺｰﾄﾞを設定
            m_CommandCd = 65023
            'ﾀｲﾑｱｳﾄを取得
            intTImeOut = GAppSetting.intResTimeOut
            'その他引数を初期化
            intTrkNo = 0
            intBlkNo = 0
            ' No payload is sent with the stop command.
            objSndData = Nothing
            intNodeKind = 0

            '個数分ループし、ﾍｯﾀﾞ情報作成
            For lngRowCnt = 0 To mChkNodeList.Length - 1

                '測定開始出来てない場合は、測定停止をかけない
                If mChkNodeList(lngRowCnt).SDLReadFlg = MC_NODECHK_TRUE Then

                    '画面表示用通し番号をキープ
                    m_NowIndex = lngRowCnt

                    'IPアドレスを変換
                    m_IPAddress = mChkNodeList(lngRowCnt).IPAddress

                    ' A new tool per node moves the WithEvents handler binding to it.
                    m_FLNSetupTool = New clsFLNSetupTool

                    intFncRtn = m_FLNSetupTool.Open(0)
                    ' An Open failure is logged, and the flag is set to 2 further down.
                    If intFncRtn = 0 Then
                        '----戻り値初期化
                        m_RecvFlg = 0      '----戻り値初期化
                        '----コマンド送信
                        uintMsgSeq = IncMsgSeq()
                        ' The reply is processed by CmdRecv case 65023, which fills the latest
                        ' SendDataLog row from the CMD223 values.
                        intFncRtn = m_FLNSetupTool.CmdSend(m_IPAddress, _
                                                            m_CommandCd, _
                                                            intTImeOut, _
                                                            intNodeKind, _
                                                            objSndData, _
                                                            uintMsgSeq, _
                                                            intTrkNo, _
                                                            intBlkNo)

                        If intFncRtn <> 0 Then
                            ' Same error-code texts as the other routines.
                            Select Case intFncRtn
                                Case 1
                                    strFncErrMsg1 = "ｺｰﾄﾞ=001:ｼｽﾃﾑｴﾗｰ"  'ｼｽﾃﾑｴﾗｰ
                                Case 2
                                    strFncErrMsg1 = "ｺｰﾄﾞ=002:ﾊﾟﾗﾒﾀｴﾗｰ"  'ﾊﾟﾗﾒﾀｴﾗｰ
                                Case 3
                                    strFncErrMsg1 = "ｺｰﾄﾞ=003:送信ｴﾗｰ"  '送信ｴﾗｰ
                                Case 4
                                    strFncErrMsg1 = "ｺｰﾄﾞ=004:受信ｴﾗｰ"  '受信ｴﾗｰ
                                Case 999
                                    strFncErrMsg1 = "ｺｰﾄﾞ=999:ﾀｲﾑｱｳﾄｴﾗｰ"  'ﾀｲﾑｱｳﾄ
                            End Select

                            strFncErrMsg1 = strFncErrMsg1 & " " & _
                                                "IP:" & m_IPAddress & " " & _
                                                "ｺﾏﾝﾄﾞ:" & m_CommandCd.ToString & " " & _
                                                "ﾀｲﾑｱｳﾄ:" & intTImeOut.ToString & " " & _
                                                "ﾒｯｾｰｼﾞ連番:" & uintMsgSeq.ToString

                            'ﾛｸﾞ出力
                            GclsLogOutput.WriteLogString(2, cModuleName & "." & cFuncName & " " & strFncErrMsg1)

                        End If
                    Else
                        strFncErrMsg1 = "ｺｰﾄﾞ=001:ｼｽﾃﾑｴﾗｰ ﾎﾟｰﾄｵｰﾌﾟﾝ失敗"
                        'ﾛｸﾞ出力
                        GclsLogOutput.WriteLogString(2, cModuleName & "." & cFuncName & " " & strFncErrMsg1)
                    End If

                    ' Waits until the handler sets m_RecvFlg. A handler failure also sets
                    ' SDLReadFlg to 2.
                    If intFncRtn = 0 Then
                        '----応答受信待ち
                        While (m_RecvFlg = 0)
                            System.Threading.Thread.Sleep(10)                          'スレッド待ち(約10ms)
                            System.Windows.Forms.Application.DoEvents()                  'ﾒｯｾｰｼﾞを処理
                        End While
                    Else
                        'エラー時は、読込み済みフラグをエラーにする
                        mChkNodeList(lngRowCnt).SDLReadFlg = MC_NODECHK_FALSE
                    End If

                    'ポートを閉じる
                    If Not IsNothing(m_FLNSetupTool) Then
                        ' Closed per node before the loop continues.
                        m_FLNSetupTool.Close()
                        m_FLNSetupTool = Nothing
                    End If

                End If
                '測定終了の失敗を確認する為、初回以降は必ず失敗を記録する
                '失敗局を表示する為、エラーも出力する
                If mChkNodeList(lngRowCnt).SDLReadFlg = MC_NODECHK_FALSE Then
                    ' Runs for every node, including those skipped because their start failed.
                    If IsNothing(pNodeNo) Then
                        '失敗局を取得し戻す
                        ReDim pNodeNo(0)
                        ' The node is identified by the decimal fourth byte of its address.
                        pNodeNo(0) = Net.IPAddress.Parse(mChkNodeList(lngRowCnt).IPAddress).GetAddressBytes(3).ToString
                    Else
                        '失敗局を取得し戻す
                        ReDim Preserve pNodeNo(pNodeNo.Length)
                        pNodeNo(pNodeNo.Length - 1) = Net.IPAddress.Parse(mChkNodeList(lngRowCnt).IPAddress).GetAddressBytes(3).ToString
                    End If
                End If

            Next

            '正常数が1行もない場合はエラー
            If m_OKCounter = 0 Then
                ' A pass with no successful reply returns 1 with this message.
                Throw New NodeChkErrException(1, "汎用通信ﾃﾞｰﾀ送信元ﾛｸﾞ測定を終了できませんでした")
            End If

        Catch ex As NodeChkErrException
            ' Code carried by the exception thrown above.
            lngResult = ex.OrgResult
            strErrMsg = ex.Message
        Catch ex As Exception
            ' Any other exception returns 1.
            lngResult = 1
            strErrMsg = ex.Message
        Finally
            ' Closes a tool left open by an exception.
            If Not IsNothing(m_FLNSetupTool) Then
                m_FLNSetupTool.Close()
                m_FLNSetupTool = Nothing
            End If
        End Try

        ' Empty when the pass succeeded.
        pErrMsg = strErrMsg

        'この関数の呼び出し元に戻る
        ChkStopSendDataLog = lngResult

    End Function

#End Region

    '------------------------------------------------------------------------------------------------------------------------
    '　　機能：ノードチェックコマンド送受信実行　コマンド受信完了時コールバック関数
    '　引数：sender : in : Object
    '　引数：e : in : CmdRecvEventArgs
    '　戻値：なし
    '　機能：ノードチェックコマンドの応答 AP←NODE を受信する
    '　補足：イベントである。
    '------------------------------------------------------------------------------------------------------------------------
    Private Sub m_FLNSetupTool_CmdRecv(ByVal sender As Object, ByVal e As CmdRecvEventArgs) Handles m_FLNSetupTool.CmdRecv

        '----インスタンス作成とヘッダー
        Dim intRecvHLen As Integer  '受信ヘッダーレングス

        '----ローカル変数
        Dim cFuncName As String
        ' Runs when the tool raises CmdRecv for a reply. It checks the end code, command code and
        ' address, splits the reply into header and body, stores data for the node at m_NowIndex,
        ' and in Finally sets the read flag and m_RecvFlg. Setting m_RecvFlg last is what releases
        ' the waiting send loop.
        Dim intFncRtn As Integer
        Dim strFncErrMsg1 As String
        Dim intRtnErr As Integer    'ｴﾗｰコード
        Dim strErrMsg As String     'ｴﾗｰ表示メッセージ

        Dim lngRowcnt As Integer

        'ｴﾗｰ時処理設定
        intRtnErr = 0                       '正常
        strErrMsg = ""                      '正常
        strFncErrMsg1 = ""                  '正常
        intFncRtn = 0
        lngRowcnt = 0

        '関数名の設定(エラーログ出力用)
        cFuncName = "m_FLNSetupTool_CmdRecv"

        'ｽﾚｯﾄﾞ例外処理を呼び出し元へ移行
        System.Windows.Forms.Control.CheckForIllegalCrossThreadCalls = False  'ｼｽﾃﾑのスレッド例外処理を続ける。

        'ライブラリ自信が解放するためのバッファは初期化する必要はない
        '----受信応答データ初期化
        Dim recvHData(GC_HEADER_LEN - 1) As Byte
        ' Before this, CheckForIllegalCrossThreadCalls is set to False, which turns off the
        ' framework's cross-thread check on controls for the whole process. The header buffer is
        ' sized to GC_HEADER_LEN, and the body buffer stays Nothing until a body is present.
        Dim recvBData() As Byte = Nothing

        Try

            'FLN受信クラスｲﾝｽﾀﾝｽ生成
            m_clsDataFormat = New clsDataFormat

            '----応答Ｏ：Ｋ
            If e.EndCd = 0 Then

                'コマンドの不一致
                If e.CommandCd <> m_CommandCd Then
                    ' A reply for a different command than the one in flight is rejected with code
                    ' 4, so the node is marked failed.
                    Throw New CommandRecvErrException(4, "ﾄﾗﾝｻﾞｸｼｮﾝｺｰﾄﾞが不一致")
                End If

                'アドレス情報の不一致
                If System.Net.IPAddress.Parse(e.IpAddr).Equals(System.Net.IPAddress.Parse(m_IPAddress)) = False Then
                    ' The comparison uses parsed addresses, so only a reply from the node
                    ' currently addressed is accepted.
                    Throw New CommandRecvErrException(4, "IPｱﾄﾞﾚｽが不一致")
                End If

                '受信データ解析
                If Not IsNothing(e.RspData) Then

                    ' The reply must hold at least a full header. The first GC_HEADER_LEN bytes
                    ' are passed to clsDataFormat as the header, and its result field is read
                    ' after that.
                    If e.RspData.Length >= GC_HEADER_LEN Then

                        '受信データヘッダー部格納
                        System.Array.Copy(e.RspData, 0, recvHData, 0, GC_HEADER_LEN)
                        m_clsDataFormat.RspHData = recvHData

                        'レスポンスデータの格納
                        If e.RspData.Length > GC_HEADER_LEN Then

                            ' The body length is the total minus the header. For example, a reply
                            ' of GC_HEADER_LEN + 40 bytes yields a 40-byte body.
                            intRecvHLen = e.RspData.Length - GC_HEADER_LEN

                            '取得データサイズ分、ｴﾘｱを確保
                            ReDim recvBData(intRecvHLen - 1)

                            'データ部格納
                            System.Array.Copy(e.RspData, GC_HEADER_LEN, recvBData, 0, intRecvHLen)
                        Else
                            '配列をクリア
                            recvBData = Nothing

                        End If

                    Else
                        ' A reply shorter than the header fails with code 4.
                        Throw New CommandRecvErrException(4, "受信ﾃﾞｰﾀが不足しています")
                    End If
                    '----正常応答ﾃﾞｰﾀなしは、エラーとする。
                Else
                    ' A successful end code with no data is still treated as a failure, with code
                    ' 4.
                    Throw New CommandRecvErrException(4, "受信ﾃﾞｰﾀがありません")
                End If

                'エラーコードの確認
                If m_clsDataFormat.RecH_M_RLT = 0 Then

                    '----応答データ読込み
                    Select Case e.CommandCd

                        ' Start reply for token hold time: appends a row after the current last
                        ' one. After a reset the array has length 1, so the first start writes row
                        ' 1, and a second start before a reset writes row 2. Count takes the
                        ' current m_THTCounter.
                        Case 65020

                            With mChkNodeData(m_NowIndex)
                                'ﾃﾞｰﾀ数を取得
                                If Not IsNothing(.TokenHoldTime) Then
                                    lngRowcnt = .TokenHoldTime.Length
                                Else
                                    lngRowcnt = 0
                                End If
                                'ﾃﾞｰﾀの格納
                                ReDim Preserve .TokenHoldTime(lngRowcnt)

                                .TokenHoldTime(lngRowcnt).NodeNo = mChkNodeList(m_NowIndex).NodeNo
                                .TokenHoldTime(lngRowcnt).Count = m_THTCounter
                                .TokenHoldTime(lngRowcnt).ChkStartDate = Format(Now, "yyyy/MM/dd HH:mm:ss")
                            End With

                            ' Restores the flag to 1 even if an earlier pass had set it to 2.
                            mChkNodeList(m_NowIndex).THTReadFlg = MC_NODECHK_TRUE

                            ' Tells the waiting start routine that this node succeeded.
                            m_OKCounter += 1

                        ' Stop reply for token hold time. The body is given to clsDataFormat
                        ' before any CMD221 property is read.
                        Case 65021
                            '応答データ取得
                            m_clsDataFormat.RspData = recvBData
                            ' Reading Length here throws if the array is Nothing, which is caught
                            ' as a general error with code 9. AddNode and ResetChkNodeData leave
                            ' at least one element.
                            With mChkNodeData(m_NowIndex)
                                '再測定でなければ、データを追加
                                If .TokenHoldTime.Length = 1 Then

                                    'ﾃﾞｰﾀ数を取得
                                    lngRowcnt = 1
                                    'ﾃﾞｰﾀの格納
                                    ReDim Preserve .TokenHoldTime(lngRowcnt)

                                    ' Only the placeholder exists, meaning no start row was
                                    ' stored, so row 1 is created with Count 1 and a start time
                                    ' taken from GAppSetting.dateLastCheckDate.
                                    .TokenHoldTime(lngRowcnt).NodeNo = mChkNodeList(m_NowIndex).NodeNo
                                    .TokenHoldTime(lngRowcnt).Count = lngRowcnt
                                    .TokenHoldTime(lngRowcnt).ChkStartDate = Format(GAppSetting.dateLastCheckDate, "yyyy/MM/dd HH:mm:ss")
                                Else
                                    'ﾃﾞｰﾀ数を取得('増やさない)
                                    lngRowcnt = .TokenHoldTime.Length - 1
                                End If

                                ' Otherwise the last row, which the most recent start created,
                                ' receives the results.
                                .TokenHoldTime(lngRowcnt).ChkEndDate = Format(Now, "yyyy/MM/dd HH:mm:ss")
                                .TokenHoldTime(lngRowcnt).MaxTime = m_clsDataFormat.CMD221_TokenHoldTimeMax
                                .TokenHoldTime(lngRowcnt).MinTime = m_clsDataFormat.CMD221_TokenHoldTimeMin
                                ' The averages are not taken from the reply and are stored as
                                ' zero.
                                .TokenHoldTime(lngRowcnt).MaxAverage = 0
                                .TokenHoldTime(lngRowcnt).MinAverage = 0
                                .TokenHoldTime(lngRowcnt).TokenDesCount = m_clsDataFormat.CMD221_TokenDesCount
                                .TokenHoldTime(lngRowcnt).TokenDesTime = m_clsDataFormat.CMD221_TokenDesTime
                                .TokenHoldTime(lngRowcnt).TokenCreCount = m_clsDataFormat.CMD221_TokenCreCount
                                .TokenHoldTime(lngRowcnt).TokenCreTime = m_clsDataFormat.CMD221_TokenCreTime
                                .TokenHoldTime(lngRowcnt).TokenHoldTimeoutCount = m_clsDataFormat.CMD221_TokenHoldTimeoutCount
                                .TokenHoldTime(lngRowcnt).TokenHoldTimeoutTime = m_clsDataFormat.CMD221_TokenHoldTimeoutTime
                                .TokenHoldTime(lngRowcnt).TokenWatchTimeoutCount = m_clsDataFormat.CMD221_TokenWatchTimeoutCount
                                .TokenHoldTime(lngRowcnt).TokenWatchTimeoutTime = m_clsDataFormat.CMD221_TokenWatchTimeoutTime
                                .TokenHoldTime(lngRowcnt).TokenHoldTimeMaxTime = m_clsDataFormat.CMD221_TokenHoldTimeMaxTime
                                .TokenHoldTime(lngRowcnt).TokenHoldTimeCheckTime = m_clsDataFormat.CMD221_TokenHoldTimeCheckTime
                                .TokenHoldTime(lngRowcnt).TokenHoldTimeCheckCount = m_clsDataFormat.CMD221_TokenHoldTimeCheckCount
                                .TokenHoldTime(lngRowcnt).RecycleMaxTime = m_clsDataFormat.CMD221_RecycleMaxTime
                                .TokenHoldTime(lngRowcnt).CyclickReceiveCount = m_clsDataFormat.CMD221_CyclickReceiveCount
                                .TokenHoldTime(lngRowcnt).CyclickReceiveErrCount = m_clsDataFormat.CMD221_CyclickReceiveErrCount
                                .TokenHoldTime(lngRowcnt).CyclickReceiveErrTime = m_clsDataFormat.CMD221_CyclickReceiveErrTime
                                .TokenHoldTime(lngRowcnt).MsgReceiveErrCount = m_clsDataFormat.CMD221_MsgReceiveErrCount
                                .TokenHoldTime(lngRowcnt).MsgReceiveErrTime = m_clsDataFormat.CMD221_MsgReceiveErrTime
                            End With

                            ' Success keeps the node eligible for later stop passes.
                            mChkNodeList(m_NowIndex).THTReadFlg = MC_NODECHK_TRUE

                            ' Counted toward the stop routine's success total.
                            m_OKCounter += 1

                        ' Start reply for the send data log. It appends a row stamped with
                        ' m_SDLCounter, in the same way as case 65020.
                        Case 65022

                            With mChkNodeData(m_NowIndex)
                                'ﾃﾞｰﾀ数を取得
                                If Not IsNothing(.SendDataLog) Then
                                    lngRowcnt = .SendDataLog.Length
                                Else
                                    lngRowcnt = 0
                                End If
                                'ﾃﾞｰﾀの格納
                                ReDim Preserve .SendDataLog(lngRowcnt)

                                ' The new row gets the node number, the pass number and the
                                ' current time, and the stop reply fills in the rest.
                                .SendDataLog(lngRowcnt).NodeNo = mChkNodeList(m_NowIndex).NodeNo
                                .SendDataLog(lngRowcnt).Count = m_SDLCounter
                                .SendDataLog(lngRowcnt).ChkStartDate = Format(Now, "yyyy/MM/dd HH:mm:ss")
                            End With

                            ' Marks the node as started so the stop routine will send to it.
                            mChkNodeList(m_NowIndex).SDLReadFlg = MC_NODECHK_TRUE

                            ' Counted toward the start routine's success total.
                            m_OKCounter += 1

                        ' Stop reply for the send data log. The body goes to clsDataFormat before
                        ' the CMD223 properties are read.
                        Case 65023
                            '応答データ取得
                            m_clsDataFormat.RspData = recvBData

                            ' Length on a Nothing array would raise a general error with code 9.
                            ' AddNode and ResetChkNodeData prevent that by leaving one element.
                            With mChkNodeData(m_NowIndex)

                                '再測定でなければ、データを追加
                                If .SendDataLog.Length = 1 Then

                                    'ﾃﾞｰﾀ数を取得
                                    lngRowcnt = 1
                                    'ﾃﾞｰﾀの格納
                                    ReDim Preserve .SendDataLog(lngRowcnt)

                                    ' No start row exists, so row 1 is created with its start time
                                    ' taken from GAppSetting.dateLastCheckDate.
                                    .SendDataLog(lngRowcnt).NodeNo = mChkNodeList(m_NowIndex).NodeNo
                                    .SendDataLog(lngRowcnt).Count = lngRowcnt
                                    .SendDataLog(lngRowcnt).ChkStartDate = Format(GAppSetting.dateLastCheckDate, "yyyy/MM/dd HH:mm:ss")
                                Else
                                    'ﾃﾞｰﾀ数を取得('増やさない)
                                    lngRowcnt = .SendDataLog.Length - 1
                                End If

                                ' The end time and the ten address and count pairs overwrite the
                                ' last row.
                                .SendDataLog(lngRowcnt).ChkEndDate = Format(Now, "yyyy/MM/dd HH:mm:ss")
                                .SendDataLog(lngRowcnt).IP1 = m_clsDataFormat.CMD223_IP1
                                .SendDataLog(lngRowcnt).IP1ReceiveCount = m_clsDataFormat.CMD223_IP1ReceiveCount
                                .SendDataLog(lngRowcnt).IP2 = m_clsDataFormat.CMD223_IP2
                                .SendDataLog(lngRowcnt).IP2ReceiveCount = m_clsDataFormat.CMD223_IP2ReceiveCount
                                .SendDataLog(lngRowcnt).IP3 = m_clsDataFormat.CMD223_IP3
                                .SendDataLog(lngRowcnt).IP3ReceiveCount = m_clsDataFormat.CMD223_IP3ReceiveCount
                                .SendDataLog(lngRowcnt).IP4 = m_clsDataFormat.CMD223_IP4
                                .SendDataLog(lngRowcnt).IP4ReceiveCount = m_clsDataFormat.CMD223_IP4ReceiveCount
                                .SendDataLog(lngRowcnt).IP5 = m_clsDataFormat.CMD223_IP5
                                .SendDataLog(lngRowcnt).IP5ReceiveCount = m_clsDataFormat.CMD223_IP5ReceiveCount
                                .SendDataLog(lngRowcnt).IP6 = m_clsDataFormat.CMD223_IP6
                                .SendDataLog(lngRowcnt).IP6ReceiveCount = m_clsDataFormat.CMD223_IP6ReceiveCount
                                .SendDataLog(lngRowcnt).IP7 = m_clsDataFormat.CMD223_IP7
                                .SendDataLog(lngRowcnt).IP7ReceiveCount = m_clsDataFormat.CMD223_IP7ReceiveCount
                                .SendDataLog(lngRowcnt).IP8 = m_clsDataFormat.CMD223_IP8
                                .SendDataLog(lngRowcnt).IP8ReceiveCount = m_clsDataFormat.CMD223_IP8ReceiveCount
                                .SendDataLog(lngRowcnt).IP9 = m_clsDataFormat.CMD223_IP9
                                .SendDataLog(lngRowcnt).IP9ReceiveCount = m_clsDataFormat.CMD223_IP9ReceiveCount
                                .SendDataLog(lngRowcnt).IP10 = m_clsDataFormat.CMD223_IP10
                                .SendDataLog(lngRowcnt).IP10ReceiveCount = m_clsDataFormat.CMD223_IP10ReceiveCount

                            End With

                            ' Keeps the node eligible for the next stop pass.
                            mChkNodeList(m_NowIndex).SDLReadFlg = MC_NODECHK_TRUE

                            ' Counted toward the stop routine's success total.
                            m_OKCounter += 1

                        ' Other command codes store nothing and leave m_OKCounter unchanged, but
                        ' m_RecvFlg still becomes 100.
                        Case Else
                    End Select
                Else
                    ' A nonzero result field in the reply header becomes 10 plus that value, so 1,
                    ' 2 and 9 map to the 11, 12 and 19 texts below. A nonzero end code from the
                    ' tool is passed through unchanged.
                    Throw New CommandRecvErrException(10 + m_clsDataFormat.RecH_M_RLT, "")
                End If

            Else
                '応答が０Ｋ以外の場合の処理
                Throw New CommandRecvErrException(e.EndCd, "")

            End If

        Catch ex As CommandRecvErrException
            'エラーコードを保持するのに例外処理
            intRtnErr = ex.OrgResult
            ' Set here but not used after this point.
            intFncRtn = 16
            strErrMsg = "ﾃﾞｰﾀ受信処理中にｴﾗｰが発生しました。"
            '応答データ解析中にエラーが発生した場合、処理を一時抜けする為catchにて詳細分岐

            '個別エラー処理
            Select Case ex.OrgResult
                ' Codes with no label here, such as 13, leave the text empty before the address
                ' and command are appended.
                Case 1
                    strFncErrMsg1 = "ｺｰﾄﾞ=001:ｼｽﾃﾑｴﾗｰ " & ex.Message   'ｼｽﾃﾑｴﾗｰ
                Case 2
                    strFncErrMsg1 = "ｺｰﾄﾞ=002:ﾊﾟﾗﾒﾀｴﾗｰ " & ex.Message   'ﾊﾟﾗﾒﾀｴﾗｰ
                Case 3
                    strFncErrMsg1 = "ｺｰﾄﾞ=003:送信ｴﾗｰ " & ex.Message   '送信ｴﾗｰ
                Case 4
                    strFncErrMsg1 = "ｺｰﾄﾞ=004:受信ｴﾗｰ " & ex.Message   '受信ｴﾗｰ
                Case 999
                    strFncErrMsg1 = "ｺｰﾄﾞ=999:ﾀｲﾑｱｳﾄｴﾗｰ " & ex.Message   'ﾀｲﾑｱｳﾄ
                Case 11
                    strFncErrMsg1 = "ｺｰﾄﾞ=011:応答異常" & ex.Message  '応答異常
                Case 12
                    strFncErrMsg1 = "ｺｰﾄﾞ=012:未実装" & ex.Message  '未実装
                Case 19
                    strFncErrMsg1 = "ｺｰﾄﾞ=019:応答値取得不可" & ex.Message '応答値取得不可
            End Select

            '共通部編集
            strFncErrMsg1 = strFncErrMsg1 & " " & _
                            "IP:" & e.IpAddr & " " & _
                            "ｺﾏﾝﾄﾞ:" & e.CommandCd.ToString

            '共通部編集
            If Not IsNothing(e.RspData) Then
                'ﾛｸﾞ出力
                GclsLogOutput.WriteLogString(2, cModuleName & "." & cFuncName & " " & strFncErrMsg1)

                ' When data exists, the whole reply is logged as hex on a second line after the
                ' summary line.
                strFncErrMsg1 = "受信ﾃﾞｰﾀ:" & Fnc_ConvHexByteToStr(e.RspData)

                'ﾛｸﾞ出力
                GclsLogOutput.WriteLogString(2, cModuleName & "." & cFuncName & " " & strFncErrMsg1)
            Else
                ' Without data the summary and a marker are logged on one line.
                strFncErrMsg1 = strFncErrMsg1 & " " & "受信ﾃﾞｰﾀ:Nothing"
                'ﾛｸﾞ出力
                GclsLogOutput.WriteLogString(2, cModuleName & "." & cFuncName & " " & strFncErrMsg1)
            End If

        Catch ex As Exception
            '共通エラー
            intRtnErr = 9
            ' Any unexpected exception uses code 9, which also marks the node as failed in
            ' Finally.
            strFncErrMsg1 = ex.Message

            strFncErrMsg1 = strFncErrMsg1 & " " & _
                            "IP:" & e.IpAddr & " " & _
                            "ｺﾏﾝﾄﾞ:" & e.CommandCd.ToString

            '共通部編集
            If Not IsNothing(e.RspData) Then
                'ﾛｸﾞ出力
                GclsLogOutput.WriteLogString(2, cModuleName & "." & cFuncName & " " & strFncErrMsg1)

                strFncErrMsg1 = "受信ﾃﾞｰﾀ:" & Fnc_ConvHexByteToStr(e.RspData)

                'ﾛｸﾞ出力
                GclsLogOutput.WriteLogString(2, cModuleName & "." & cFuncName & " " & strFncErrMsg1)
            Else
                strFncErrMsg1 = strFncErrMsg1 & " " & "受信ﾃﾞｰﾀ:Nothing"
                'ﾛｸﾞ出力
                GclsLogOutput.WriteLogString(2, cModuleName & "." & cFuncName & " " & strFncErrMsg1)
            End If

        Finally

            'ｴﾗｰ時処理フラグを設定
            If intRtnErr <> 0 Then

                ' Picks the flag from the reply's own command code rather than m_CommandCd, so a
                ' mismatched reply marks the flag for its own command group.
                Select Case e.CommandCd

                    Case 65020, _
                         65021

                        ' Token-hold-time failure, so the stop routine will skip this node and
                        ' report it.
                        mChkNodeList(m_NowIndex).THTReadFlg = MC_NODECHK_FALSE

                    Case 65022, _
                         65023

                        ' Send-data-log failure, handled the same way by its routines.
                        mChkNodeList(m_NowIndex).SDLReadFlg = MC_NODECHK_FALSE

                    Case Else

                End Select

            Else

                '正常終了の場合
                intRtnErr = 100

            End If

            'メモリー解放
            m_clsDataFormat = Nothing

            ' Written last so the send loop resumes only after the history row, the flag and
            ' m_OKCounter are final. The value is 100 on success or the error code on failure.
            m_RecvFlg = intRtnErr                     '終了

        End Try

    End Sub

End Class
