' Finds responding nodes by sending a status request (command 65026) to every address in a range
' that shares three fixed octets, then keeps the replies as rows that callers read by index.
' SearchNodeList splits the last-octet range across up to ten BackgroundWorkers. Each worker
' drives its own communication object, sends one request per address and waits until that object's
' CmdRecv event sets the worker's received flag. The CmdRecv handler parses each reply into a work
' array indexed by last octet. A separate checker worker waits until all search workers stop, then
' compacts that array into the All list and sets progress to 100. Callers poll SearchState, then
' read the A properties or copy chosen rows into the Sel list with InitSelNodeList and
' SetAllToSel.
Option Strict On
''' <summary>
''' Holds two tables of node rows: All, filled only when a search finishes, and Sel, sized and
''' filled by the caller. It also holds the range, timeout and per-worker state of one search. A
''' second search cannot start while any worker from the previous one is still busy.
''' </summary>
Public Class clsNodeList

#Region "定数宣言"

    ''' <summary>
    ''' Prefix for every log line written here, joined with the method name as Module.Func.
    ''' </summary>
    Private Const cModuleName As String = "clsNodeList"                 'モジュール名
    ''' <summary>
    ''' Lowest last octet searched when the caller leaves both range ends blank.
    ''' </summary>
    Private Const NODE_MIN As Integer = 1                               '取り扱いノードNo_Min
    ''' <summary>
    ''' Highest default last octet and also the top index of the work list, so mNodeListWork has 255
    ''' slots (0 to 254) addressed directly by last octet.
    ''' </summary>
    Private Const NODE_MAX As Integer = 254                             '取り扱いノードNo_Max   

#End Region

#Region "変数宣言"

    ''' <summary>
    ''' Result of the last finished search, in ascending last-octet order. It is Erased when a
    ''' search starts, so it stays Nothing, and NodeListCountA returns -1, until the checker's
    ''' completion handler rebuilds it.
    ''' </summary>
    Private mNodeListAll() As stcNodeList                               '状態格納リスト（すべて）
    ''' <summary>
    ''' Caller-managed selection. The search never touches it; only InitSelNodeList, SetAllToSel and
    ''' the S properties do.
    ''' </summary>
    Private mNodeListSel() As stcNodeList                               '状態格納リスト（選択）
    ''' <summary>
    ''' Progress from 0 to 100, read through SearchState. Worker reports stay below 100, so only the
    ''' checker's completion handler or the blank-octet check sets exactly 100, which makes 100 the
    ''' completion signal.
    ''' </summary>
    Private mSearchPercent As Integer = 0                               '進捗状態（ﾉｰﾄﾞ検索）

    ''' <summary>
    ''' First three octets as text. Fnc_ReturnIP joins them with the searched last octet, and all
    ''' three must be non-empty for a search to start.
    ''' </summary>
    Private mstrIP1 As String                                           'IPAdress1
    Private mstrIP2 As String                                           'IPAdress2
    Private mstrIP3 As String                                           'IPAdress3
    ''' <summary>
    ''' Lower and upper last octet of the range, as text. SearchNodeList fills blanks and swaps
    ''' reversed ends, writing the result back here.
    ''' </summary>
    Private mstrIP4_1 As String                                         'IPAdress4
    Private mstrIP4_2 As String                                         'IPAdress4
    Private mIPStart As String                                          'IPAdressStart
    Private mIPEnd As String                                            'IPAdressEnd

    ''' <summary>
    ''' Response timeout handed to each CmdSend call. Each worker reads it once when its scan
    ''' starts.
    ''' </summary>
    Private mResTimeout As Integer                                      '応答待ち時間（ｿｹｯﾄ通信）

    ''' <summary>
    ''' Ten search workers, each scanning one slice of the range. WithEvents binds them to the
    ''' shared DoWork, ProgressChanged and RunWorkerCompleted handlers. Slot numbers 01 to 10 match
    ''' the ThreadIndex in their parameter.
    ''' </summary>
    Private WithEvents mBgWorker01 As System.ComponentModel.BackgroundWorker       'ﾊﾞｯｸｸﾞﾗｳﾝﾄﾞﾜｰｶｰ01
    Private WithEvents mBgWorker02 As System.ComponentModel.BackgroundWorker       'ﾊﾞｯｸｸﾞﾗｳﾝﾄﾞﾜｰｶｰ02
    Private WithEvents mBgWorker03 As System.ComponentModel.BackgroundWorker       'ﾊﾞｯｸｸﾞﾗｳﾝﾄﾞﾜｰｶｰ03
    Private WithEvents mBgWorker04 As System.ComponentModel.BackgroundWorker       'ﾊﾞｯｸｸﾞﾗｳﾝﾄﾞﾜｰｶｰ04
    Private WithEvents mBgWorker05 As System.ComponentModel.BackgroundWorker       'ﾊﾞｯｸｸﾞﾗｳﾝﾄﾞﾜｰｶｰ05
    Private WithEvents mBgWorker06 As System.ComponentModel.BackgroundWorker       'ﾊﾞｯｸｸﾞﾗｳﾝﾄﾞﾜｰｶｰ06
    Private WithEvents mBgWorker07 As System.ComponentModel.BackgroundWorker       'ﾊﾞｯｸｸﾞﾗｳﾝﾄﾞﾜｰｶｰ07
    Private WithEvents mBgWorker08 As System.ComponentModel.BackgroundWorker       'ﾊﾞｯｸｸﾞﾗｳﾝﾄﾞﾜｰｶｰ08
    Private WithEvents mBgWorker09 As System.ComponentModel.BackgroundWorker       'ﾊﾞｯｸｸﾞﾗｳﾝﾄﾞﾜｰｶｰ09
    Private WithEvents mBgWorker10 As System.ComponentModel.BackgroundWorker       'ﾊﾞｯｸｸﾞﾗｳﾝﾄﾞﾜｰｶｰ10
    ''' <summary>
    ''' Polls the ten search workers. When none is busy, its completion handler builds mNodeListAll.
    ''' </summary>
    Private WithEvents mBgWorkerChk As System.ComponentModel.BackgroundWorker      'ﾊﾞｯｸｸﾞﾗｳﾝﾄﾞﾜｰｶｰ（終了確認）

    ''' <summary>
    ''' One communication object per worker slot, recreated in DoWork and closed in
    ''' RunWorkerCompleted. The CmdRecv handler tells which worker a reply belongs to by comparing
    ''' the sender with these fields.
    ''' </summary>
    Private WithEvents mFLNSetupTool01 As FLNSetupTool.clsFLNSetupTool            '通信クラス01
    Private WithEvents mFLNSetupTool02 As FLNSetupTool.clsFLNSetupTool            '通信クラス02
    Private WithEvents mFLNSetupTool03 As FLNSetupTool.clsFLNSetupTool            '通信クラス03
    Private WithEvents mFLNSetupTool04 As FLNSetupTool.clsFLNSetupTool            '通信クラス04
    Private WithEvents mFLNSetupTool05 As FLNSetupTool.clsFLNSetupTool            '通信クラス05
    Private WithEvents mFLNSetupTool06 As FLNSetupTool.clsFLNSetupTool            '通信クラス06
    Private WithEvents mFLNSetupTool07 As FLNSetupTool.clsFLNSetupTool            '通信クラス07
    Private WithEvents mFLNSetupTool08 As FLNSetupTool.clsFLNSetupTool            '通信クラス08
    Private WithEvents mFLNSetupTool09 As FLNSetupTool.clsFLNSetupTool            '通信クラス09
    Private WithEvents mFLNSetupTool10 As FLNSetupTool.clsFLNSetupTool            '通信クラス10

    ''' <summary>
    ''' Reply parser shared by all handler calls. It is created and cleared inside the mListMutex
    ''' lock, so concurrent replies cannot overwrite each other's header or data in it.
    ''' </summary>
    Private mclsDataFormat As clsDataFormat                             'ﾃﾞｰﾀフォーマットクラス
    ''' <summary>
    ''' Count of parsed replies, used as a provisional NodeIndex in arrival order. The checker later
    ''' renumbers rows by position.
    ''' </summary>
    Private mNodeCount As Integer                                       '応答ノード数（有効）
    ''' <summary>
    ''' Number of addresses to scan; it is the denominator of the progress percentage.
    ''' </summary>
    Private mTotalNodeCount As Integer                                  '検索ノード数（有効）
    ''' <summary>
    ''' Addresses finished across all workers. Workers increment it under mPerMutex.
    ''' </summary>
    Private mChkNodeCount As Integer                                    '確認ノード数（有効）
    ''' <summary>
    ''' Per-worker range slices, indexed 1 to ThreadCount. Slot 0 is never filled.
    ''' </summary>
    Private mParamIP() As stcParamIP                                    'ﾊﾟﾗﾒｰﾀ配列（BgWork渡し用）
    ''' <summary>
    ''' Handshake between a worker and the CmdRecv handler. The worker stores 0 before each send and
    ''' waits until the handler stores 1 (handled) or 9 (timeout).
    ''' </summary>
    Private mRecvFlg() As Integer                                       '受信済フラグ（ｽﾚｯﾄﾞｲﾝﾃﾞｯｸｽ）
    ''' <summary>
    ''' Address each worker is currently waiting on. The CmdRecv handler rejects a reply whose
    ''' source address differs from its worker's entry.
    ''' </summary>
    Private mstrIpAddress() As String                                   'IPAddress（ｽﾚｯﾄﾞｲﾝﾃﾞｯｸｽ）   
    ''' <summary>
    ''' Replies indexed by last octet (0 to 254). Empty slots keep a Nothing NodeNo, which the
    ''' checker skips.
    ''' </summary>
    Private mNodeListWork() As stcNodeList                              '状態格納リスト（検索中作業用）

    'ｲﾍﾞﾝﾄキュー制御用
    Private Shared mListMutex As New System.Threading.Mutex()             'ﾐｭｰﾃｯｸｽｵﾌﾞｼﾞｪｸﾄ   
    ''' <summary>
    ''' Both mutexes are Shared, so every instance of this class uses the same pair. mListMutex
    ''' serializes reply handling; mPerMutex serializes the progress counter and its report.
    ''' </summary>
    Private Shared mPerMutex As New System.Threading.Mutex()              'ﾐｭｰﾃｯｸｽｵﾌﾞｼﾞｪｸﾄ   

    '型宣言ノード状態格納リスト
    Private Structure stcNodeList
        ''' <summary>
        ''' Provisional arrival order during a search, then the row's position in mNodeListAll after
        ''' compaction.
        ''' </summary>
        Dim NodeIndex As Integer                                        'ノードｲﾝﾃﾞｯｸｽ(0ｵﾘｼﾞﾝ）
        ''' <summary>
        ''' Last octet as text. An unused work slot leaves it Nothing, and the _NodeNo lookups
        ''' convert it with CInt.
        ''' </summary>
        Dim NodeNo As String                                            'ノードNo
        Dim NodeName As String                                          'ノード名称
        Dim ClassName As String                                         'クラス名称
        Dim VenderName As String                                        'ベンダー名称
        Dim VenderStyle As String                                       'ベンダー型式名称
        Dim UpState As String                                           'ｱｯﾌﾟ状態
        Dim FAState As String                                           'FA状態名称
        Dim MyState As String                                           '自局状態名称
        Dim Com1Adress As String                                        '通信量(小分類)
        Dim Com1Size As Integer                                         '通信容量(小分類)
        Dim Com2Adress As String                                        '通信量(中分類)
        Dim Com2Size As Integer                                         '通信容量(中分類)
        Dim TokenHoldTime As Integer                                    'ﾄｰｸﾝ保持時間(Ms)
        Dim MinFrame As Integer                                         '運転率フレーム数
        ''' <summary>
        ''' Source address text exactly as carried by the reply event.
        ''' </summary>
        Dim IPAdress As String                                          'IPAddress
    End Structure

    'ﾊﾟﾗﾒｰﾀIP（BgWork渡し用）
    Private Structure stcParamIP
        ''' <summary>
        ''' Inclusive last-octet bounds of one worker's slice.
        ''' </summary>
        Dim StartIP As Integer                                          'ｽﾀｰﾄIP  
        Dim EndIP As Integer                                            'エンドIP
        ''' <summary>
        ''' One-based index that selects the worker's communication object and its entries in
        ''' mRecvFlg and mstrIpAddress.
        ''' </summary>
        Dim ThreadIndex As Integer                                      'ｽﾚｯﾄﾞｲﾝﾃﾞｯｸｽ(1オリジン）
    End Structure

#End Region

#Region "ﾌﾟﾛﾊﾟﾃｨ設定"

    '状態格納リスト（すべて）
    ''' <summary>
    ''' 状態格納リスト（すべて）
    ''' </summary>
    ''' <value>ListIndex</value>
    ''' <returns>NodeIndex:ﾉｰﾄﾞｲﾝﾃﾞｯｸｽ(0ｵﾘｼﾞﾝ）</returns>
    ''' <remarks></remarks>
    Default Public ReadOnly Property NodeIndexA(ByVal pIndex As Integer) As Integer
        Get
            ' Default property, so instance(i) yields the NodeIndex of row i of the All list;
            ' after a finished search this equals i.
            Return mNodeListAll(pIndex).NodeIndex
        End Get
    End Property
    ''' <summary>
    ''' 状態格納リスト（選択）
    ''' </summary>
    ''' <param name="pIndex">ListIndex</param>
    ''' <value>NodeIndex:ﾉｰﾄﾞｲﾝﾃﾞｯｸｽ(0ｵﾘｼﾞﾝ）</value>
    ''' <returns>NodeIndex:ﾉｰﾄﾞｲﾝﾃﾞｯｸｽ(0ｵﾘｼﾞﾝ）</returns>
    ''' <remarks></remarks>
    Public Property NodeIndexS(ByVal pIndex As Integer) As Integer
        Get
            ' The S properties read and write mNodeListSel rows in place. The caller must size the
            ' list with InitSelNodeList first, or indexing raises.
            Return mNodeListSel(pIndex).NodeIndex
        End Get
        Set(ByVal value As Integer)
            ' Overwrites only the Sel copy; the matching All row keeps its own index.
            mNodeListSel(pIndex).NodeIndex = value
        End Set
    End Property
    ''' <summary>
    ''' 状態格納リスト（すべて）
    ''' </summary>
    ''' <param name="pIndex">ListIndex</param>
    ''' <returns>NodeNo:ﾉｰﾄﾞNo</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property NodeNoA(ByVal pIndex As Integer) As String
        Get
            Return mNodeListAll(pIndex).NodeNo
        End Get
    End Property
    ''' <summary>
    ''' 状態格納リスト（選択）
    ''' </summary>
    ''' <param name="pIndex">ListIndex</param>
    ''' <value>NodeNo:ﾉｰﾄﾞNo</value>
    ''' <returns>NodeNo:ﾉｰﾄﾞNo</returns>
    ''' <remarks></remarks>
    Public Property NodeNoS(ByVal pIndex As Integer) As String
        Get
            Return mNodeListSel(pIndex).NodeNo
        End Get
        Set(ByVal value As String)
            mNodeListSel(pIndex).NodeNo = value
        End Set
    End Property
    ''' <summary>
    ''' 状態格納リスト（すべて）
    ''' </summary>
    ''' <param name="pIndex">ListIndex</param>
    ''' <value>NodeName:ﾉｰﾄﾞ名称</value>
    ''' <returns>NodeName:ﾉｰﾄﾞ名称</returns>
    ''' <remarks></remarks>
    Public Property NodeNameA(ByVal pIndex As Integer) As String
        Get
            Return mNodeListAll(pIndex).NodeName
        End Get
        Set(ByVal value As String)
            ' Only values written through this setter are trimmed. Names stored by the search are
            ' kept exactly as the parser returned them.
            mNodeListAll(pIndex).NodeName = value.Trim()
        End Set
    End Property
    ''' <summary>
    ''' 状態格納リスト（選択）
    ''' </summary>
    ''' <param name="pIndex">ListIndex</param>
    ''' <value>NodeName:ﾉｰﾄﾞ名称</value>
    ''' <returns>NodeName:ﾉｰﾄﾞ名称</returns>
    ''' <remarks></remarks>
    Public Property NodeNameS(ByVal pIndex As Integer) As String
        Get
            Return mNodeListSel(pIndex).NodeName
        End Get
        Set(ByVal value As String)
            mNodeListSel(pIndex).NodeName = value.Trim()
        End Set
    End Property
    ''' <summary>
    ''' 状態格納リスト（すべて）
    ''' </summary>
    ''' <param name="pIndex">ListIndex</param>
    ''' <returns>ClassName:ｸﾗｽ名称</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ClassNameA(ByVal pIndex As Integer) As String
        Get
            Return mNodeListAll(pIndex).ClassName
        End Get
    End Property
    ''' <summary>
    ''' 状態格納リスト（選択）
    ''' </summary>
    ''' <param name="pIndex">ListIndex</param>
    ''' <value>ClassName:ｸﾗｽ名称</value>
    ''' <returns>ClassName:ｸﾗｽ名称</returns>
    ''' <remarks></remarks>
    Public Property ClassNameS(ByVal pIndex As Integer) As String
        Get
            Return mNodeListSel(pIndex).ClassName
        End Get
        Set(ByVal value As String)
            mNodeListSel(pIndex).ClassName = value
        End Set
    End Property
    ''' <summary>
    ''' 状態格納リスト（すべて）
    ''' </summary>
    ''' <param name="pIndex">ListIndex</param>
    ''' <returns>VenderName:ﾍﾞﾝﾀﾞｰ名称</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property VenderNameA(ByVal pIndex As Integer) As String
        Get
            Return mNodeListAll(pIndex).VenderName
        End Get
    End Property
    ''' <summary>
    ''' 状態格納リスト（選択）
    ''' </summary>
    ''' <param name="pIndex">ListIndex</param>
    ''' <value>VenderName:ﾍﾞﾝﾀﾞｰ名称</value>
    ''' <returns>VenderName:ﾍﾞﾝﾀﾞｰ名称</returns>
    ''' <remarks></remarks>
    Public Property VenderNameS(ByVal pIndex As Integer) As String
        Get
            Return mNodeListSel(pIndex).VenderName
        End Get
        Set(ByVal value As String)
            mNodeListSel(pIndex).VenderName = value
        End Set
    End Property
    ''' <summary>
    ''' 状態格納リスト（すべて）
    ''' </summary>
    ''' <param name="pIndex">ListIndex</param>
    ''' <returns>VenderStyle:ﾍﾞﾝﾀﾞｰ型式名称</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property VenderStyleA(ByVal pIndex As Integer) As String
        Get
            Return mNodeListAll(pIndex).VenderStyle
        End Get
    End Property
    ''' <summary>
    ''' 状態格納リスト（選択）
    ''' </summary>
    ''' <param name="pIndex">ListIndex</param>
    ''' <value>VenderStyle:ﾍﾞﾝﾀﾞｰ型式名称</value>
    ''' <returns>VenderStyle:ﾍﾞﾝﾀﾞｰ型式名称</returns>
    ''' <remarks></remarks>
    Public Property VenderStyleS(ByVal pIndex As Integer) As String
        Get
            Return mNodeListSel(pIndex).VenderStyle
        End Get
        Set(ByVal value As String)
            mNodeListSel(pIndex).VenderStyle = value
        End Set
    End Property
    ''' <summary>
    ''' 状態格納リスト（すべて）
    ''' </summary>
    ''' <param name="pIndex">ListIndex</param>
    ''' <returns>UpState:ｱｯﾌﾟ状態</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property UpStateA(ByVal pIndex As Integer) As String
        Get
            Return mNodeListAll(pIndex).UpState
        End Get
    End Property
    ''' <summary>
    ''' 状態格納リスト（選択）
    ''' </summary>
    ''' <param name="pIndex">ListIndex</param>
    ''' <value>UpState:ｱｯﾌﾟ状態</value>
    ''' <returns>UpState:ｱｯﾌﾟ状態</returns>
    ''' <remarks></remarks>
    Public Property UpStateS(ByVal pIndex As Integer) As String
        Get
            Return mNodeListSel(pIndex).UpState
        End Get
        Set(ByVal value As String)
            mNodeListSel(pIndex).UpState = value
        End Set
    End Property
    ''' <summary>
    ''' 状態格納リスト（すべて）
    ''' </summary>
    ''' <param name="pIndex">ListIndex</param>
    ''' <returns>FAState:FA状態名称</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property FAStateA(ByVal pIndex As Integer) As String
        Get
            Return mNodeListAll(pIndex).FAState
        End Get
    End Property
    ''' <summary>
    ''' 状態格納リスト（選択）
    ''' </summary>
    ''' <param name="pIndex">ListIndex</param>
    ''' <value>FAState:FA状態名称</value>
    ''' <returns>FAState:FA状態名称</returns>
    ''' <remarks></remarks>
    Public Property FAStateS(ByVal pIndex As Integer) As String
        Get
            Return mNodeListSel(pIndex).FAState
        End Get
        Set(ByVal value As String)
            mNodeListSel(pIndex).FAState = value
        End Set
    End Property
    ''' <summary>
    ''' 状態格納リスト（すべて）
    ''' </summary>
    ''' <param name="pIndex">ListIndex</param>
    ''' <returns>MyState:自局状態名称</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property MyStateA(ByVal pIndex As Integer) As String
        Get
            Return mNodeListAll(pIndex).MyState
        End Get
    End Property
    ''' <summary>
    ''' 状態格納リスト（選択）
    ''' </summary>
    ''' <param name="pIndex">ListIndex</param>
    ''' <value>MyState:自局状態名称</value>
    ''' <returns>MyState:自局状態名称</returns>
    ''' <remarks></remarks>
    Public Property MyStateS(ByVal pIndex As Integer) As String
        Get
            Return mNodeListSel(pIndex).MyState
        End Get
        Set(ByVal value As String)
            mNodeListSel(pIndex).MyState = value
        End Set
    End Property
    ''' <summary>
    ''' 状態格納リスト（すべて）
    ''' </summary>
    ''' <param name="pIndex">ListIndex</param>
    ''' <value>Com1Adress:通信量(小分類)</value>
    ''' <returns>Com1Adress:通信量(小分類)</returns>
    ''' <remarks></remarks>
    Public Property Com1AdressA(ByVal pIndex As Integer) As String
        Get
            Return mNodeListAll(pIndex).Com1Adress
        End Get
        Set(ByVal value As String)
            mNodeListAll(pIndex).Com1Adress = value.Trim()
        End Set
    End Property
    ''' <summary>
    ''' 状態格納リスト（すべて）
    ''' </summary>
    ''' <param name="pNodeNo">NodeNo</param>
    ''' <returns>Com1Adress:通信量(小分類)一致しない場合はString.Empty</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Com1AdressA_NodeNo(ByVal pNodeNo As String) As String
        Get
            ' Linear scan that matches by numeric value, so a NodeNo of "5" matches "005". When
            ' nothing matches, the For counter ends at Length; for example, three rows with no hit
            ' leave NodeIndex = 3 and the property returns String.Empty.
            Dim NodeIndex As Integer = 0
            For NodeIndex = 0 To mNodeListAll.Length - 1
                If CInt(mNodeListAll(NodeIndex).NodeNo) = CInt(pNodeNo) Then
                    Exit For
                End If
            Next
            If NodeIndex = mNodeListAll.Length Then
                Return String.Empty
            End If
            Return mNodeListAll(NodeIndex).Com1Adress
        End Get
    End Property
    ''' <summary>
    ''' 状態格納リスト（選択）
    ''' </summary>
    ''' <param name="pIndex">ListIndex</param>
    ''' <value>Com1Adress:通信量(小分類)</value>
    ''' <returns>Com1Adress:通信量(小分類)</returns>
    ''' <remarks></remarks>
    Public Property Com1AdressS(ByVal pIndex As Integer) As String
        Get
            Return mNodeListSel(pIndex).Com1Adress
        End Get
        Set(ByVal value As String)
            mNodeListSel(pIndex).Com1Adress = value.Trim()
        End Set
    End Property
    ''' <summary>
    ''' 状態格納リスト（すべて）
    ''' </summary>
    ''' <param name="pIndex">ListIndex</param>
    ''' <value>Com1Size:通信容量(小分類)</value>
    ''' <returns>Com1Size:通信容量(小分類)</returns>
    ''' <remarks></remarks>
    Public Property Com1SizeA(ByVal pIndex As Integer) As Integer
        Get
            Return mNodeListAll(pIndex).Com1Size
        End Get
        Set(ByVal value As Integer)
            mNodeListAll(pIndex).Com1Size = value
        End Set
    End Property
    ''' <summary>
    ''' 状態格納リスト（すべて）
    ''' </summary>
    ''' <param name="pNodeNo">NodeNo</param>
    ''' <returns>Com1Size:通信容量(小分類)一致しない場合は0</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Com1SizeA_NodeNo(ByVal pNodeNo As String) As Integer
        Get
            ' Same scan as Com1AdressA_NodeNo, but returns 0 on no match. A non-numeric pNodeNo or
            ' stored NodeNo makes CInt raise, and the All list must already exist.
            Dim NodeIndex As Integer = 0
            For NodeIndex = 0 To mNodeListAll.Length - 1
                If CInt(mNodeListAll(NodeIndex).NodeNo) = CInt(pNodeNo) Then
                    Exit For
                End If
            Next
            If NodeIndex = mNodeListAll.Length Then
                Return 0
            End If
            Return mNodeListAll(NodeIndex).Com1Size
        End Get
    End Property
    ''' <summary>
    ''' 状態格納リスト（選択）
    ''' </summary>
    ''' <param name="pIndex">ListIndex</param>
    ''' <value>Com1Size:通信容量(小分類)</value>
    ''' <returns>Com1Size:通信容量(小分類)</returns>
    ''' <remarks></remarks>
    Public Property Com1SizeS(ByVal pIndex As Integer) As Integer
        Get
            Return mNodeListSel(pIndex).Com1Size
        End Get
        Set(ByVal value As Integer)
            mNodeListSel(pIndex).Com1Size = value
        End Set
    End Property
    ''' <summary>
    ''' 状態格納リスト（すべて）
    ''' </summary>
    ''' <param name="pIndex">ListIndex</param>
    ''' <value>Com2Adress:通信量(中分類)</value>
    ''' <returns>Com2Adress:通信量(中分類)</returns>
    ''' <remarks></remarks>
    Public Property Com2AdressA(ByVal pIndex As Integer) As String
        Get
            Return mNodeListAll(pIndex).Com2Adress
        End Get
        Set(ByVal value As String)
            mNodeListAll(pIndex).Com2Adress = value.Trim()
        End Set
    End Property
    ''' <summary>
    ''' 状態格納リスト（すべて）
    ''' </summary>
    ''' <param name="pNodeNo">NodeNo</param>
    ''' <returns>Com2Adress:通信量(中分類)一致しない場合はString.Empty</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Com2AdressA_NodeNo(ByVal pNodeNo As String) As String
        Get
            ' Same numeric scan as the other _NodeNo lookups; no match gives String.Empty.
            Dim NodeIndex As Integer = 0
            For NodeIndex = 0 To mNodeListAll.Length - 1
                If CInt(mNodeListAll(NodeIndex).NodeNo) = CInt(pNodeNo) Then
                    Exit For
                End If
            Next
            If NodeIndex = mNodeListAll.Length Then
                Return String.Empty
            End If
            Return mNodeListAll(NodeIndex).Com2Adress
        End Get
    End Property
    ''' <summary>
    ''' 状態格納リスト（選択）
    ''' </summary>
    ''' <param name="pIndex">ListIndex</param>
    ''' <value>Com2Adress:通信量(中分類)</value>
    ''' <returns>Com2Adress:通信量(中分類)</returns>
    ''' <remarks></remarks>
    Public Property Com2AdressS(ByVal pIndex As Integer) As String
        Get
            Return mNodeListSel(pIndex).Com2Adress
        End Get
        Set(ByVal value As String)
            mNodeListSel(pIndex).Com2Adress = value.Trim()
        End Set
    End Property
    ''' <summary>
    ''' 状態格納リスト（すべて）
    ''' </summary>
    ''' <param name="pIndex">ListIndex</param>
    ''' <value>Com2Size:通信容量(中分類)</value>
    ''' <returns>Com2Size:通信容量(中分類)</returns>
    ''' <remarks></remarks>
    Public Property Com2SizeA(ByVal pIndex As Integer) As Integer
        Get
            Return mNodeListAll(pIndex).Com2Size
        End Get
        Set(ByVal value As Integer)
            mNodeListAll(pIndex).Com2Size = value
        End Set
    End Property
    ''' <summary>
    ''' 状態格納リスト（すべて）
    ''' </summary>
    ''' <param name="pNodeNo">NodeNo</param>
    ''' <returns>Com2Size:通信容量(中分類)一致しない場合は0</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Com2SizeA_NodeNo(ByVal pNodeNo As String) As Integer
        Get
            ' Same numeric scan as the other _NodeNo lookups; no match gives 0.
            Dim NodeIndex As Integer = 0
            For NodeIndex = 0 To mNodeListAll.Length - 1
                If CInt(mNodeListAll(NodeIndex).NodeNo) = CInt(pNodeNo) Then
                    Exit For
                End If
            Next
            If NodeIndex = mNodeListAll.Length Then
                Return 0
            End If
            Return mNodeListAll(NodeIndex).Com2Size
        End Get
    End Property
    ''' <summary>
    ''' 状態格納リスト（選択）
    ''' </summary>
    ''' <param name="pIndex">ListIndex</param>
    ''' <value>Com2Size:通信容量(中分類)</value>
    ''' <returns>Com2Size:通信容量(中分類)</returns>
    ''' <remarks></remarks>
    Public Property Com2SizeS(ByVal pIndex As Integer) As Integer
        Get
            Return mNodeListSel(pIndex).Com2Size
        End Get
        Set(ByVal value As Integer)
            mNodeListSel(pIndex).Com2Size = value
        End Set
    End Property
    ''' <summary>
    ''' 状態格納リスト（すべて）
    ''' </summary>
    ''' <param name="pIndex">ListIndex</param>
    ''' <value>TokenHoldTime:ﾄｰｸﾝ保持時間(Ms)</value>
    ''' <returns>TokenHoldTime:ﾄｰｸﾝ保持時間(Ms)</returns>
    ''' <remarks></remarks>
    Public Property TokenHoldTimeA(ByVal pIndex As Integer) As Integer
        Get
            Return mNodeListAll(pIndex).TokenHoldTime
        End Get
        Set(ByVal value As Integer)
            mNodeListAll(pIndex).TokenHoldTime = value
        End Set
    End Property
    ''' <summary>
    ''' 状態格納リスト（選択）
    ''' </summary>
    ''' <param name="pIndex">ListIndex</param>
    ''' <value>TokenHoldTime:ﾄｰｸﾝ保持時間(Ms)</value>
    ''' <returns>TokenHoldTime:ﾄｰｸﾝ保持時間(Ms)</returns>
    ''' <remarks></remarks>
    Public Property TokenHoldTimeS(ByVal pIndex As Integer) As Integer
        Get
            Return mNodeListSel(pIndex).TokenHoldTime
        End Get
        Set(ByVal value As Integer)
            mNodeListSel(pIndex).TokenHoldTime = value
        End Set
    End Property
    ''' <summary>
    ''' 状態格納リスト（すべて）
    ''' </summary>
    ''' <param name="pIndex">ListIndex</param>
    ''' <value>MinFrame:運転率フレーム数</value>
    ''' <returns>MinFrame:運転率フレーム数</returns>
    ''' <remarks></remarks>
    Public Property MinFrameA(ByVal pIndex As Integer) As Integer
        Get
            Return mNodeListAll(pIndex).MinFrame
        End Get
        Set(ByVal value As Integer)
            mNodeListAll(pIndex).MinFrame = value
        End Set
    End Property
    ''' <summary>
    ''' 状態格納リスト（選択）
    ''' </summary>
    ''' <param name="pIndex">ListIndex</param>
    ''' <value>MinFrame:運転率フレーム数</value>
    ''' <returns>MinFrame:運転率フレーム数</returns>
    ''' <remarks></remarks>
    Public Property MinFrameS(ByVal pIndex As Integer) As Integer
        Get
            Return mNodeListSel(pIndex).MinFrame
        End Get
        Set(ByVal value As Integer)
            mNodeListSel(pIndex).MinFrame = value
        End Set
    End Property
    ''' <summary>
    ''' 状態格納リスト（すべて）
    ''' </summary>
    ''' <param name="pIndex">ListIndex</param>
    ''' <value>IPAdress:IP設定</value>
    ''' <returns>IPAdress:IP設定</returns>
    ''' <remarks></remarks>
    Public Property IPAdressA(ByVal pIndex As Integer) As String
        Get
            Return mNodeListAll(pIndex).IPAdress
        End Get
        Set(ByVal value As String)
            mNodeListAll(pIndex).IPAdress = value.Trim()
        End Set
    End Property
    ''' <summary>
    ''' 状態格納リスト（選択）
    ''' </summary>
    ''' <param name="pIndex">ListIndex</param>
    ''' <value>IPAdress:IP設定</value>
    ''' <returns>IPAdress:IP設定</returns>
    ''' <remarks></remarks>
    Public Property IPAdressS(ByVal pIndex As Integer) As String
        Get
            Return mNodeListSel(pIndex).IPAdress
        End Get
        Set(ByVal value As String)
            mNodeListSel(pIndex).IPAdress = value.Trim()
        End Set
    End Property
    ''' <summary>
    ''' 状態格納リスト（すべて）の要素数
    ''' </summary>
    ''' <value></value>
    ''' <returns>要素数</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property NodeListCountA As Integer
        Get
            Try
                ' Reading Length on a Nothing array raises, which is caught and turned into -1. So
                ' -1 appears before any search, while a search runs, and when a finished search
                ' found no nodes, because the checker allocates the list only on its first hit.
                Return mNodeListAll.Length
            Catch ex As Exception
                Return -1
            End Try
        End Get
    End Property
    ''' <summary>
    ''' 状態格納リスト（選択）の要素数
    ''' </summary>
    ''' <value></value>
    ''' <returns>要素数</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property NodeListCountS As Integer
        Get
            Try
                ' Returns -1 while the Sel list is Nothing, which includes after InitSelNodeList
                ' with 0 or less.
                Return mNodeListSel.Length
            Catch ex As Exception
                Return -1
            End Try
        End Get
    End Property
    ''' <summary>
    ''' 進捗状態（ﾉｰﾄﾞ検索）
    ''' </summary>
    ''' <value></value>
    ''' <returns>進捗状態(%)</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property SearchState As Integer
        Get
            ' Callers poll this. 100 marks a finished search or a blank-octet failure, while
            ' worker reports top out at 99. A start that fails for other reasons leaves it at 0.
            Return mSearchPercent
        End Get
    End Property

    Public Property IP1() As String
        Get
            Return mstrIP1

        End Get
        Set(ByVal value As String)
            ' Trimmed on store. SearchNodeList refuses to start when this, IP2 or IP3 is null or
            ' empty.
            mstrIP1 = value.Trim()
        End Set
    End Property
    ''' <summary>
    ''' IPアドレス2（ﾉｰﾄﾞ検索用)
    ''' </summary>
    ''' <value>IPアドレス2</value>
    ''' <returns>IPアドレス2</returns>
    ''' <remarks></remarks>
    Public Property IP2() As String
        Get
            Return mstrIP2
        End Get
        Set(ByVal value As String)
            mstrIP2 = value.Trim()
        End Set
    End Property
    Public Property IP3() As String
        Get
            Return mstrIP3
        End Get
        Set(ByVal value As String)
            mstrIP3 = value.Trim()
        End Set
    End Property
    Public Property IP4_1() As String
        Get
            Return mstrIP4_1
        End Get
        Set(ByVal value As String)
            ' Blank means use the default or the other end. SearchNodeList may overwrite this and
            ' IP4_2 when it fills or swaps the range.
            mstrIP4_1 = value.Trim()
        End Set
    End Property
    Public Property IP4_2() As String
        Get
            Return mstrIP4_2
        End Get
        Set(ByVal value As String)
            mstrIP4_2 = value.Trim()
        End Set
    End Property

    ''' <summary>
    ''' 応答待ち時間（ｿｹｯﾄ通信）
    ''' </summary>
    ''' <value>応答時間(mSec)</value>
    ''' <returns>応答時間(mSec)</returns>
    ''' <remarks></remarks>
    Public Property TimeOut As Integer
        Get
            Return mResTimeout
        End Get
        Set(ByVal value As Integer)
            ' Passed unchanged as the CmdSend response timeout, in milliseconds.
            mResTimeout = value
        End Set
    End Property

#End Region

#Region "ノードリスト検索"
    ''' <summary>
    ''' Starts with both lists Nothing, so both count properties return -1 until a search finishes
    ''' or the caller sizes the Sel list.
    ''' </summary>
    Public Sub New()
        mNodeListAll = Nothing                                          '状態格納リスト（すべて）
        mNodeListSel = Nothing                                          '状態格納リスト（選択）
        mSearchPercent = 0                                              '進捗状態（ﾉｰﾄﾞ検索）
    End Sub

    ''' <summary>
    ''' 有効ﾉｰﾄﾞ検索
    ''' </summary>
    ''' <param name="pStrMsg">エラーメッセージ</param>
    ''' <remarks></remarks>
    Public Function SearchNodeList(ByRef pStrMsg As String) As Integer

        '-----------------------------------------------
        'ローカル変数宣言
        '-----------------------------------------------
        Dim Func As String = "SearchNodeList"
        ' Returns as soon as the workers are started, not when the search ends. It returns 0 on a
        ' good start, 11001 for a blank network octet, 11011 when a worker is still busy, and
        ' 10001 for any other exception, such as non-numeric range text. pStrMsg gets the message
        ' on failure and String.Empty on success; completion is signalled later through
        ' SearchState.
        Dim ThreadCount As Integer                                      '検索ｽﾚｯﾄﾞ数  
        Dim SearchNodeCount As Integer                                  '検索ﾉｰﾄﾞ数（全体）
        Dim SearchCount As Integer                                      '検索数（1ｽﾚｯﾄﾞ）
        Dim i As Integer                                                'ループカウンタ      
        Dim ResultCd As Integer = 0                                     '処理結果
        Dim MsgStr As String = String.Empty                             'エラーメッセージ
        Dim StartIP As Integer                                          'ノード検索開始IP
        Dim EndIP As Integer                                            'ノード検索終了IP
        Dim swap As String = String.Empty

        '-----------------------------------------------
        '初期化
        '-----------------------------------------------
        mSearchPercent = 0                                               '進捗状態（ﾉｰﾄﾞ検索）
        Try
            '-----------------------------------------------
            'パラメータ妥当性チェック
            '-----------------------------------------------
            If String.IsNullOrEmpty(IP1) Then mSearchPercent = 100
            ' Setting 100 before throwing lets a caller polling SearchState treat the rejected
            ' search as finished at once.
            If String.IsNullOrEmpty(IP2) Then mSearchPercent = 100
            If String.IsNullOrEmpty(IP3) Then mSearchPercent = 100
            If mSearchPercent = 100 Then
                Throw New NodeListErrException(11001, "検索ﾈｯﾄﾜｰｸに値を入力してください。")
            End If
            ' Range rules: both ends blank gives 1 to 254; one blank copies the other, giving a
            ' single address; reversed ends are swapped, so "200" and "10" become 10 to 200. The
            ' final values are written back through IP4_1 and IP4_2.
            If String.IsNullOrEmpty(IP4_1) And String.IsNullOrEmpty(IP4_2) Then
                IP4_1 = NODE_MIN.ToString()
                IP4_2 = NODE_MAX.ToString()
            ElseIf String.IsNullOrEmpty(IP4_1) Then
                IP4_1 = IP4_2
            ElseIf String.IsNullOrEmpty(IP4_2) Then
                IP4_2 = IP4_1
            Else
                If CInt(IP4_1) > CInt(IP4_2) Then
                    swap = IP4_2
                    IP4_2 = IP4_1
                    IP4_1 = swap
                End If
            End If

            ' CInt raises on non-numeric text, which the generic handler turns into result 10001.
            StartIP = CInt(IP4_1)                                        'IP開始ノード取得
            EndIP = CInt(IP4_2)                                          'IP終点取得
            ' Ends are inclusive, so 1 to 254 gives 254 addresses and 7 to 7 gives 1.
            SearchNodeCount = EndIP - StartIP + 1                        '検索ﾉｰﾄﾞ数（全体）
            ' Caps the workers at ten and never uses more workers than addresses, so each worker
            ' gets at least one address.
            If SearchNodeCount < 10 Then
                ThreadCount = SearchNodeCount                            '検索ｽﾚｯﾄﾞ数
            Else
                ThreadCount = 10                                         '検索ｽﾚｯﾄﾞ数
            End If
            ' Each worker gets the truncated share, and the last one also takes the remainder.
            ' Example: 254 addresses over 10 workers gives 25 each with 254 Mod 10 = 4 left over.
            ' Workers 1 to 9 scan 1-25 through 201-225, and worker 10 scans 226-254 (29
            ' addresses).
            SearchCount = CInt(Math.Truncate(SearchNodeCount / ThreadCount))   '検索数（1ｽﾚｯﾄﾞ）
            Dim remainCount = SearchNodeCount Mod ThreadCount                  '検索数（最後のｽﾚｯﾄﾞ）の余り
            Dim RangeStart = StartIP

            'ﾊﾟﾗﾒｰﾀｾｯﾄ  
            For i = 1 To ThreadCount
                ' Grows the parameter array one slot at a time. Index 0 stays unused so slot i
                ' matches worker i.
                ReDim Preserve mParamIP(i)
                mParamIP(i).StartIP = RangeStart                         'BgWorkパラメータIP（開始値）
                '最後のｽﾚｯﾄﾞならば余りを加える
                If i = ThreadCount Then
                    SearchCount = SearchCount + remainCount
                End If
                ' Slices are contiguous: the next slice starts one past this slice's end.
                mParamIP(i).EndIP = RangeStart + SearchCount - 1         'BgWorkパラメータIP（終了値）
                RangeStart = mParamIP(i).EndIP + 1
                mParamIP(i).ThreadIndex = i                              'BgWorkパラメータ（ｽﾚｯﾄﾞ番号：1ｵﾘｼﾞﾝ）        
            Next

            ' ThreadCount+1 elements, so the 1-based worker indices fit directly.
            ReDim mRecvFlg(ThreadCount)                                  '受信済フラグ（ｽﾚｯﾄﾞインデックス）
            ReDim mstrIpAddress(ThreadCount)                             'IPAddress（ｽﾚｯﾄﾞインデックス）   
            ' A fresh 255-slot work list for each search, so replies from an earlier search cannot
            ' carry over.
            ReDim mNodeListWork(NODE_MAX)                                '状態格納リスト（検索中作業用）
            mNodeCount = 0                                               '応答ノード数（有効）
            mChkNodeCount = 0                                            '確認ノード数（有効）
            mTotalNodeCount = SearchNodeCount                            '検索ノード数（有効）
            ' The All list is dropped now and rebuilt only by the checker's completion handler
            ' once every search worker has stopped.
            Erase mNodeListAll                                           '状態格納リスト（すべて）

            ' Each slot refuses to start while its previous worker is still running. Otherwise it
            ' creates a new BackgroundWorker, and assigning it to the WithEvents field attaches
            ' the shared handlers before RunWorkerAsync. The stcParamIP value travels boxed in
            ' e.Argument.
            For i = 1 To ThreadCount
                Select Case i
                    Case 1
                        If Not IsNothing(mBgWorker01) AndAlso mBgWorker01.IsBusy Then
                            ' Workers for lower slots started in this same call are already
                            ' running when this is thrown; the catch below cancels every busy
                            ' worker.
                            Throw New NodeListErrException(11011, "ﾉｰﾄﾞ検索は既に実行中です。")
                        Else
                            mBgWorker01 = Nothing
                            mBgWorker01 = New System.ComponentModel.BackgroundWorker()
                            mBgWorker01.WorkerSupportsCancellation = True
                            mBgWorker01.WorkerReportsProgress = True
                            mBgWorker01.RunWorkerAsync(mParamIP(i)) 'CmmWorker.RunWorkerAsync(pParamIP)で受け渡しするとエラー発生）
                        End If
                    Case 2
                        If Not IsNothing(mBgWorker02) AndAlso mBgWorker02.IsBusy Then
                            Throw New NodeListErrException(11011, "ﾉｰﾄﾞ検索は既に実行中です。")
                        Else
                            mBgWorker02 = Nothing
                            mBgWorker02 = New System.ComponentModel.BackgroundWorker()
                            mBgWorker02.WorkerSupportsCancellation = True
                            mBgWorker02.WorkerReportsProgress = True
                            mBgWorker02.RunWorkerAsync(mParamIP(i)) 'CmmWorker.RunWorkerAsync(pParamIP)で受け渡しするとエラー発生）
                        End If
                    Case 3
                        If Not IsNothing(mBgWorker03) AndAlso mBgWorker03.IsBusy Then
                            Throw New NodeListErrException(11011, "ﾉｰﾄﾞ検索は既に実行中です。")
                        Else
                            mBgWorker03 = Nothing
                            mBgWorker03 = New System.ComponentModel.BackgroundWorker()
                            mBgWorker03.WorkerSupportsCancellation = True
                            mBgWorker03.WorkerReportsProgress = True
                            mBgWorker03.RunWorkerAsync(mParamIP(i)) 'CmmWorker.RunWorkerAsync(pParamIP)で受け渡しするとエラー発生）
                        End If
                    Case 4
                        If Not IsNothing(mBgWorker04) AndAlso mBgWorker04.IsBusy Then
                            Throw New NodeListErrException(11011, "ﾉｰﾄﾞ検索は既に実行中です。")
                        Else
                            mBgWorker04 = Nothing
                            mBgWorker04 = New System.ComponentModel.BackgroundWorker()
                            mBgWorker04.WorkerSupportsCancellation = True
                            mBgWorker04.WorkerReportsProgress = True
                            mBgWorker04.RunWorkerAsync(mParamIP(i)) 'CmmWorker.RunWorkerAsync(pParamIP)で受け渡しするとエラー発生）
                        End If
                    Case 5
                        If Not IsNothing(mBgWorker05) AndAlso mBgWorker05.IsBusy Then
                            Throw New NodeListErrException(11011, "ﾉｰﾄﾞ検索は既に実行中です。")
                        Else
                            mBgWorker05 = Nothing
                            mBgWorker05 = New System.ComponentModel.BackgroundWorker()
                            mBgWorker05.WorkerSupportsCancellation = True
                            mBgWorker05.WorkerReportsProgress = True
                            mBgWorker05.RunWorkerAsync(mParamIP(i)) 'CmmWorker.RunWorkerAsync(pParamIP)で受け渡しするとエラー発生）
                        End If
                    Case 6
                        If Not IsNothing(mBgWorker06) AndAlso mBgWorker06.IsBusy Then
                            Throw New NodeListErrException(11011, "ﾉｰﾄﾞ検索は既に実行中です。")
                        Else
                            mBgWorker06 = Nothing
                            mBgWorker06 = New System.ComponentModel.BackgroundWorker()
                            mBgWorker06.WorkerSupportsCancellation = True
                            mBgWorker06.WorkerReportsProgress = True
                            mBgWorker06.RunWorkerAsync(mParamIP(i)) 'CmmWorker.RunWorkerAsync(pParamIP)で受け渡しするとエラー発生）
                        End If
                    Case 7
                        If Not IsNothing(mBgWorker07) AndAlso mBgWorker07.IsBusy Then
                            Throw New NodeListErrException(11011, "ﾉｰﾄﾞ検索は既に実行中です。")
                        Else
                            mBgWorker07 = Nothing
                            mBgWorker07 = New System.ComponentModel.BackgroundWorker()
                            mBgWorker07.WorkerSupportsCancellation = True
                            mBgWorker07.WorkerReportsProgress = True
                            mBgWorker07.RunWorkerAsync(mParamIP(i)) 'CmmWorker.RunWorkerAsync(pParamIP)で受け渡しするとエラー発生）
                        End If
                    Case 8
                        If Not IsNothing(mBgWorker08) AndAlso mBgWorker08.IsBusy Then
                            Throw New NodeListErrException(11011, "ﾉｰﾄﾞ検索は既に実行中です。")
                        Else
                            mBgWorker08 = Nothing
                            mBgWorker08 = New System.ComponentModel.BackgroundWorker()
                            mBgWorker08.WorkerSupportsCancellation = True
                            mBgWorker08.WorkerReportsProgress = True
                            mBgWorker08.RunWorkerAsync(mParamIP(i)) 'CmmWorker.RunWorkerAsync(pParamIP)で受け渡しするとエラー発生）
                        End If
                    Case 9
                        If Not IsNothing(mBgWorker09) AndAlso mBgWorker09.IsBusy Then
                            Throw New NodeListErrException(11011, "ﾉｰﾄﾞ検索は既に実行中です。")
                        Else
                            mBgWorker09 = Nothing
                            mBgWorker09 = New System.ComponentModel.BackgroundWorker()
                            mBgWorker09.WorkerSupportsCancellation = True
                            mBgWorker09.WorkerReportsProgress = True
                            mBgWorker09.RunWorkerAsync(mParamIP(i)) 'CmmWorker.RunWorkerAsync(pParamIP)で受け渡しするとエラー発生）
                        End If
                    Case 10
                        If Not IsNothing(mBgWorker10) AndAlso mBgWorker10.IsBusy Then
                            Throw New NodeListErrException(11011, "ﾉｰﾄﾞ検索は既に実行中です。")
                        Else
                            mBgWorker10 = Nothing
                            mBgWorker10 = New System.ComponentModel.BackgroundWorker()
                            mBgWorker10.WorkerSupportsCancellation = True
                            mBgWorker10.WorkerReportsProgress = True
                            mBgWorker10.RunWorkerAsync(mParamIP(i)) 'CmmWorker.RunWorkerAsync(pParamIP)で受け渡しするとエラー発生）
                        End If
                    Case Else

                End Select
            Next

            ' Started after the search workers, so its first IsBusy poll already sees them
            ' running. It too must not still be busy from an earlier search.
            If Not IsNothing(mBgWorkerChk) AndAlso mBgWorkerChk.IsBusy Then
                Throw New NodeListErrException(11011, "ﾉｰﾄﾞ検索は既に実行中です。")
            Else
                mBgWorkerChk = Nothing
                mBgWorkerChk = New System.ComponentModel.BackgroundWorker()
                mBgWorkerChk.WorkerSupportsCancellation = True
                mBgWorkerChk.WorkerReportsProgress = True
                mBgWorkerChk.RunWorkerAsync()
            End If

        Catch ex As NodeListErrException
            ' Known failures carry their own result code in OrgResult and their message text.
            ResultCd = ex.OrgResult
            MsgStr = ex.Message

            mdlGlobal.GclsLogOutput.WriteLogString(2, cModuleName & "." & Func & " " & MsgStr)
            'キャンセル処理
            If ex.OrgResult = 11011 Then
                ' For 11011, cancellation is requested on every busy worker: 1 to 10 are the
                ' search workers and 11 is the checker. CancelAsync only sets CancellationPending,
                ' which the search loop checks between addresses and while waiting for a reply.
                For cnt As Integer = 1 To 11
                    Select Case cnt
                        Case 1
                            If Not IsNothing(mBgWorker01) Then
                                If mBgWorker01.IsBusy Then
                                    mBgWorker01.CancelAsync()
                                End If
                            End If
                        Case 2
                            If Not IsNothing(mBgWorker02) Then
                                If mBgWorker02.IsBusy Then
                                    mBgWorker02.CancelAsync()
                                End If
                            End If
                        Case 3
                            If Not IsNothing(mBgWorker03) Then
                                If mBgWorker03.IsBusy Then
                                    mBgWorker03.CancelAsync()
                                End If
                            End If
                        Case 4
                            If Not IsNothing(mBgWorker04) Then
                                If mBgWorker04.IsBusy Then
                                    mBgWorker04.CancelAsync()
                                End If
                            End If
                        Case 5
                            If Not IsNothing(mBgWorker05) Then
                                If mBgWorker05.IsBusy Then
                                    mBgWorker05.CancelAsync()
                                End If
                            End If
                        Case 6
                            If Not IsNothing(mBgWorker06) Then
                                If mBgWorker06.IsBusy Then
                                    mBgWorker06.CancelAsync()
                                End If
                            End If
                        Case 7
                            If Not IsNothing(mBgWorker07) Then
                                If mBgWorker07.IsBusy Then
                                    mBgWorker07.CancelAsync()
                                End If
                            End If
                        Case 8
                            If Not IsNothing(mBgWorker08) Then
                                If mBgWorker08.IsBusy Then
                                    mBgWorker08.CancelAsync()
                                End If
                            End If
                        Case 9
                            If Not IsNothing(mBgWorker09) Then
                                If mBgWorker09.IsBusy Then
                                    mBgWorker09.CancelAsync()
                                End If
                            End If
                        Case 10
                            If Not IsNothing(mBgWorker10) Then
                                If mBgWorker10.IsBusy Then
                                    mBgWorker10.CancelAsync()
                                End If
                            End If
                        Case 11
                            If Not IsNothing(mBgWorkerChk) Then
                                If mBgWorkerChk.IsBusy Then
                                    mBgWorkerChk.CancelAsync()
                                End If
                            End If
                    End Select
                Next
            End If
        Catch ex As Exception
            ' Any other exception, such as a CInt conversion failure, maps to 10001.
            ResultCd = 10001
            MsgStr = ex.Message
            mdlGlobal.GclsLogOutput.WriteLogString(2, cModuleName & "." & Func & " " & MsgStr)
        Finally
            If ResultCd = 0 Then
                pStrMsg = String.Empty
            Else
                pStrMsg = MsgStr
            End If
        End Try
        Return ResultCd
    End Function

    ''' <summary>
    ''' 状態格納リスト（選択）初期化
    ''' </summary>
    ''' <param name="pCount">要素数</param>
    ''' <remarks>Add筆などしたい時に実行</remarks>
    Public Sub InitSelNodeList(ByVal pCount As Integer)

        'ローカル変数宣言 
        Dim Func As String

        Func = "InitSelNodeList"

        ' Discards the old selection. pCount of 0 or less leaves it Nothing; otherwise it
        ' allocates rows 0 to pCount-1 with default field values.
        Erase mNodeListSel
        If pCount > 0 Then
            ReDim mNodeListSel(pCount - 1)
        End If

    End Sub

    ''' <summary>
    ''' AllリストをSelリストに移動
    ''' </summary>
    ''' <param name="pIndexA">Allリストインデックス</param>
    ''' <param name="pIndexS">Selリストインデックス</param>
    ''' <remarks></remarks>
    Public Sub SetAllToSel(ByVal pIndexA As Integer _
                         , ByVal pIndexS As Integer)

        'ローカル変数宣言 
        Dim Func As String

        Func = "SetAllToSel"

        ' stcNodeList is a structure, so this copies the whole row, and later S setter changes do
        ' not alter the All list. Both indices must be in range, and the Sel list must be
        ' allocated first.
        mNodeListSel(pIndexS) = mNodeListAll(pIndexA)

    End Sub

    ''' <summary>
    ''' Runs on a pool thread for each search worker. It picks the slot's communication object by
    ''' ThreadIndex and recreates it, so its CmdRecv event is hooked through the WithEvents field.
    ''' It then scans the slice with NodeSearchBgWork, whose return code becomes e.Result.
    ''' </summary>
    Private Sub mBgWorker_DoWork(ByVal sender As Object _
                               , ByVal e As System.ComponentModel.DoWorkEventArgs) Handles mBgWorker01.DoWork, mBgWorker02.DoWork, mBgWorker03.DoWork, mBgWorker04.DoWork _
                                                                                         , mBgWorker05.DoWork, mBgWorker06.DoWork, mBgWorker07.DoWork, mBgWorker08.DoWork _
                                                                                         , mBgWorker09.DoWork, mBgWorker10.DoWork

        'サーバーまたは実メッセージ通信
        Dim recvWorker As System.ComponentModel.BackgroundWorker
        Dim ParamIP As stcParamIP
        Dim ThreadIndex As Integer

        'ローカル変数宣言 
        Dim Func As String

        Func = "mBgWorker_DoWork"

        ' The sender is the worker itself; it is passed on so the scan can check
        ' CancellationPending and report progress.
        recvWorker = DirectCast(sender, System.ComponentModel.BackgroundWorker)
        ' Unboxing yields a private copy of the slice, so later changes to mParamIP do not affect
        ' this worker.
        ParamIP = DirectCast(e.Argument, stcParamIP)
        ThreadIndex = ParamIP.ThreadIndex

        Select Case ThreadIndex
            Case 1
                ' Replacing the field rather than reusing an object means the CmdRecv handler's
                ' sender comparison matches the object used for this scan.
                mFLNSetupTool01 = Nothing
                mFLNSetupTool01 = New FLNSetupTool.clsFLNSetupTool()

                e.Result = NodeSearchBgWork(recvWorker, ParamIP, mFLNSetupTool01)
            Case 2
                mFLNSetupTool02 = Nothing
                mFLNSetupTool02 = New FLNSetupTool.clsFLNSetupTool()

                e.Result = NodeSearchBgWork(recvWorker, ParamIP, mFLNSetupTool02)
            Case 3
                mFLNSetupTool03 = Nothing
                mFLNSetupTool03 = New FLNSetupTool.clsFLNSetupTool()

                e.Result = NodeSearchBgWork(recvWorker, ParamIP, mFLNSetupTool03)
            Case 4
                mFLNSetupTool04 = Nothing
                mFLNSetupTool04 = New FLNSetupTool.clsFLNSetupTool()

                e.Result = NodeSearchBgWork(recvWorker, ParamIP, mFLNSetupTool04)
            Case 5
                mFLNSetupTool05 = Nothing
                mFLNSetupTool05 = New FLNSetupTool.clsFLNSetupTool()

                e.Result = NodeSearchBgWork(recvWorker, ParamIP, mFLNSetupTool05)
            Case 6
                mFLNSetupTool06 = Nothing
                mFLNSetupTool06 = New FLNSetupTool.clsFLNSetupTool()

                e.Result = NodeSearchBgWork(recvWorker, ParamIP, mFLNSetupTool06)
            Case 7
                mFLNSetupTool07 = Nothing
                mFLNSetupTool07 = New FLNSetupTool.clsFLNSetupTool()

                e.Result = NodeSearchBgWork(recvWorker, ParamIP, mFLNSetupTool07)
            Case 8
                mFLNSetupTool08 = Nothing
                mFLNSetupTool08 = New FLNSetupTool.clsFLNSetupTool()

                e.Result = NodeSearchBgWork(recvWorker, ParamIP, mFLNSetupTool08)
            Case 9
                mFLNSetupTool09 = Nothing
                mFLNSetupTool09 = New FLNSetupTool.clsFLNSetupTool()

                e.Result = NodeSearchBgWork(recvWorker, ParamIP, mFLNSetupTool09)
            Case 10
                mFLNSetupTool10 = Nothing
                mFLNSetupTool10 = New FLNSetupTool.clsFLNSetupTool()

                e.Result = NodeSearchBgWork(recvWorker, ParamIP, mFLNSetupTool10)
        End Select

        ' Reports the run as cancelled whenever CancelAsync was requested, even if the whole slice
        ' had already been scanned.
        If recvWorker.CancellationPending Then
            e.Cancel = True
        End If

    End Sub

    ''' <summary>
    ''' Scans one slice address by address. For each last octet it opens the port, sends command
    ''' 65026 to IP1.IP2.IP3.octet, waits until this worker's flag turns non-zero, then advances the
    ''' shared progress. Returns 9 on cancellation or an exception; otherwise it returns the Result
    ''' of the last address (0 when the port opened, 2 when it did not).
    ''' </summary>
    Private Function NodeSearchBgWork(ByRef pBgWork As System.ComponentModel.BackgroundWorker _
                                      , ByVal pParamIP As stcParamIP _
                                      , ByRef pFLNSetupTool As FLNSetupTool.clsFLNSetupTool) As Integer

        'ローカル変数宣言
        Dim Func As String
        Dim OutMsg As String = String.Empty
        Dim Result As Integer = 0                               '処理結果
        Dim subRet As Integer = 0
        Dim TgtIpAddress As String = String.Empty
        Dim SearchIPRangeStart As Integer = 0                   'ノード検索開始IP
        Dim SearchIPRangeEnd As Integer = 0                     'ノード検索終了IP
        Dim SearchNodeCount As Integer = 0                      '検索ノード数
        Dim Cmd As Integer = 0                                  'コマンド
        Dim ResTimeout As Integer = 0                           '応答タイムアウト（ﾐﾘｾｯｸ）
        Dim idx As Integer = 0                                  'インデックス
        Dim Seq As UInt32 = 0                                   'メッセージシーケンス

        '-----------------------------------------------
        '初期化
        '-----------------------------------------------
        Func = "NodeSearchBgWork"
        OutMsg = String.Empty
        Result = 0
        subRet = 0
        TgtIpAddress = String.Empty
        SearchIPRangeStart = 0
        SearchIPRangeEnd = 0
        SearchNodeCount = 0
        Cmd = 0
        ResTimeout = 0
        idx = 0

        Try

            SearchIPRangeStart = pParamIP.StartIP                      'IP開始ノード取得
            SearchIPRangeEnd = pParamIP.EndIP                          'IP終点取得
            SearchNodeCount = SearchIPRangeEnd - SearchIPRangeStart + 1
            ' 65026 is the request code; the CmdRecv handler rejects replies carrying any other
            ' command code.
            Cmd = 65026                                                '応答要求コマンド
            ' Read once per scan, so a TimeOut change during a search does not reach a worker
            ' already in its loop.
            ResTimeout = Me.TimeOut                                    '応答待ち時間
            Dim RspTime = 0                                            'ノード応答時間（デフォルト）
            ' The request has no payload: it is sent with size 0 and a Nothing buffer.
            Dim SendData As Byte() = Nothing                           '送信データ
            Dim SendDataSize As Integer = 0                            'データ長
            mRecvFlg(pParamIP.ThreadIndex) = 0                         '受信済フラグ（ｽﾚｯﾄﾞインデックス）

            For idx = SearchIPRangeStart To SearchIPRangeEnd
                '-----------------------------------------------
                'ソケット通信（ポートオープン）
                '-----------------------------------------------
                Result = pFLNSetupTool.Open(0)
                ' Flag and target address are set before CmdSend, because the reply may be handled
                ' as soon as the request goes out. It must be matched against this address, and
                ' its flag write must not be overwritten by this reset.
                mRecvFlg(pParamIP.ThreadIndex) = 0
                ' Fnc_ReturnIP parses the joined text. Text that does not parse raises here and
                ' ends this worker through the catch with result 9.
                mstrIpAddress(pParamIP.ThreadIndex) = Fnc_ReturnIP(idx).ToString()
                '-----------------------------------------------
                'ソケット通信（ポートオープン成功）
                '-----------------------------------------------
                If Result = 0 Then
                    '-----------------------------------------------
                    '送信処理
                    '-----------------------------------------------
                    Seq = IncMsgSeq()                                  'メッセージシーケンスインクリメント
                    ' The Seq value from IncMsgSeq goes into the request and also into any failure
                    ' log line.
                    subRet = pFLNSetupTool.CmdSend(mstrIpAddress(pParamIP.ThreadIndex) _
                                                      , CUShort(Cmd), ResTimeout, SendDataSize, SendData, Seq, 0, 0)
                    '-----------------------------------------------
                    '送信処理失敗
                    '-----------------------------------------------
                    If subRet <> 0 Then
                        ' Send codes 1 to 4 and 999 get a label, then the address, command,
                        ' timeout and sequence are appended for the log.
                        Select Case subRet
                            Case 1
                                OutMsg = "ｺｰﾄﾞ=001:ｼｽﾃﾑｴﾗｰ"
                            Case 2
                                OutMsg = "ｺｰﾄﾞ=002:ﾊﾟﾗﾒﾀｴﾗｰ"
                            Case 3
                                OutMsg = "ｺｰﾄﾞ=003:送信ｴﾗｰ"
                            Case 4
                                OutMsg = "ｺｰﾄﾞ=004:受信ｴﾗｰ"
                            Case 999
                                OutMsg = "ｺｰﾄﾞ=999:ﾀｲﾑｱｳﾄｴﾗｰ"
                        End Select
                        OutMsg = OutMsg _
                                            & " IP:" & mstrIpAddress(pParamIP.ThreadIndex) _
                                            & " ｺﾏﾝﾄﾞ:" & Cmd.ToString() _
                                            & " ﾀｲﾑｱｳﾄ:" & ResTimeout.ToString() _
                                            & " ﾒｯｾｰｼﾞ連番:" & Seq.ToString()
                        mdlGlobal.GclsLogOutput.WriteLogString(2, cModuleName & "." & Func & " " & OutMsg)
                    End If
                Else
                    '-----------------------------------------------
                    'ソケット通信（ポートオープン失敗）
                    '-----------------------------------------------
                    Result = 2
                    ' A port-open failure is logged and the receive wait is skipped, but the
                    ' address still counts toward progress.
                    OutMsg = "ｺｰﾄﾞ=001:ｼｽﾃﾑｴﾗｰ ﾎﾟｰﾄｵｰﾌﾟﾝ失敗"
                    mdlGlobal.GclsLogOutput.WriteLogString(2, cModuleName & "." & Func & " " & OutMsg)
                End If

                '-----------------------------------------------
                '受信処理
                '-----------------------------------------------
                If Result = 0 AndAlso subRet = 0 Then
                    ' Waits in 10 ms steps until the CmdRecv handler stores a non-zero flag for
                    ' this worker (1 handled, 9 timeout) or cancellation is requested. Without the
                    ' reset above, the previous address's flag would end this wait at once.
                    While mRecvFlg(pParamIP.ThreadIndex) = 0
                        Threading.Thread.Sleep(10)
                        Application.DoEvents()
                        If pBgWork.CancellationPending Then
                            Exit While
                        End If
                    End While
                End If

                '-----------------------------------------------
                'プログレスバーWork
                '-----------------------------------------------
                mPerMutex.WaitOne()
                ' The increment and the report happen under mPerMutex, so concurrent workers do
                ' not lose counts. Subtracting one keeps worker progress below 100: with 254
                ' addresses the last one reports 253/254*100 = 99.6, truncated to 99.
                mChkNodeCount = mChkNodeCount + 1
                pBgWork.ReportProgress(CInt(Math.Truncate((mChkNodeCount - 1) / mTotalNodeCount * 100)))
                mPerMutex.ReleaseMutex()

                '-----------------------------------------------
                'キャンセル処理 
                '-----------------------------------------------
                If pBgWork.CancellationPending Then
                    ' Cancellation is honoured between addresses. The communication object is
                    ' closed afterwards in RunWorkerCompleted.
                    Result = 9
                    Return Result
                End If
            Next

        Catch ex As Exception
            ' Any exception, for example an unparsable address, ends this slice with 9, and its
            ' remaining addresses are neither scanned nor counted toward progress.
            Result = 9
            OutMsg = ex.Message _
                     & " IP:" & mstrIpAddress(pParamIP.ThreadIndex) _
                     & " ｺﾏﾝﾄﾞ:" & Cmd.ToString() _
                     & " ﾀｲﾑｱｳﾄ:" & ResTimeout.ToString() _
                     & " ﾒｯｾｰｼﾞ連番:" & Seq.ToString()
            mdlGlobal.GclsLogOutput.WriteLogString(2, cModuleName & "." & Func & " " & OutMsg)
        End Try
        Return Result
    End Function

    ''' <summary>
    ''' Closes and releases the communication object of the worker that finished, matched by
    ''' comparing the sender with each worker field. A failure while closing is only logged.
    ''' </summary>
    Private Sub mBgWorker_RunWorkerCompleted(ByVal sender As Object _
                                           , ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles mBgWorker01.RunWorkerCompleted, mBgWorker02.RunWorkerCompleted, mBgWorker03.RunWorkerCompleted, mBgWorker04.RunWorkerCompleted _
                                                                                                , mBgWorker05.RunWorkerCompleted, mBgWorker06.RunWorkerCompleted, mBgWorker07.RunWorkerCompleted, mBgWorker08.RunWorkerCompleted _
                                                                                                , mBgWorker09.RunWorkerCompleted, mBgWorker10.RunWorkerCompleted

        Dim Func As String
        Dim WorkerName As String
        Dim OutMsg As String

        Func = "mBgWorker_RunWorkerCompleted"
        OutMsg = String.Empty
        Try
            '-----------------------------------------------
            'ｻｰﾊﾞｰWork01 正常終了
            '-----------------------------------------------
            If sender.Equals(mBgWorker01) Then
                If Not IsNothing(mFLNSetupTool01) Then
                    mFLNSetupTool01.Close()
                    ' Clearing the field means a late CmdRecv from the closed object can no longer
                    ' match this slot.
                    mFLNSetupTool01 = Nothing
                End If
                '-----------------------------------------------
                'ｻｰﾊﾞｰWork02 正常終了
                '-----------------------------------------------
            ElseIf sender.Equals(mBgWorker02) Then
                If Not IsNothing(mFLNSetupTool02) Then
                    mFLNSetupTool02.Close()
                    mFLNSetupTool02 = Nothing
                End If
                '-----------------------------------------------
                'ｻｰﾊﾞｰWork03 正常終了
                '-----------------------------------------------
            ElseIf sender.Equals(mBgWorker03) Then
                If Not IsNothing(mFLNSetupTool03) Then
                    mFLNSetupTool03.Close()
                    mFLNSetupTool03 = Nothing
                End If
                '-----------------------------------------------
                'ｻｰﾊﾞｰWork04 正常終了
                '-----------------------------------------------
            ElseIf sender.Equals(mBgWorker04) Then
                If Not IsNothing(mFLNSetupTool04) Then
                    mFLNSetupTool04.Close()
                    mFLNSetupTool04 = Nothing
                End If
                '-----------------------------------------------
                'ｻｰﾊﾞｰWork05 正常終了
                '-----------------------------------------------
            ElseIf sender.Equals(mBgWorker05) Then
                If Not IsNothing(mFLNSetupTool05) Then
                    mFLNSetupTool05.Close()
                    mFLNSetupTool05 = Nothing
                End If
                '-----------------------------------------------
                'ｻｰﾊﾞｰWork06 正常終了
                '-----------------------------------------------
            ElseIf sender.Equals(mBgWorker06) Then
                If Not IsNothing(mFLNSetupTool06) Then
                    mFLNSetupTool06.Close()
                    mFLNSetupTool06 = Nothing
                End If
                '-----------------------------------------------
                'ｻｰﾊﾞｰWork07 正常終了
                '-----------------------------------------------
            ElseIf sender.Equals(mBgWorker07) Then
                If Not IsNothing(mFLNSetupTool07) Then
                    mFLNSetupTool07.Close()
                    mFLNSetupTool07 = Nothing
                End If
                '-----------------------------------------------
                'ｻｰﾊﾞｰWork08 正常終了
                '-----------------------------------------------
            ElseIf sender.Equals(mBgWorker08) Then
                If Not IsNothing(mFLNSetupTool08) Then
                    mFLNSetupTool08.Close()
                    mFLNSetupTool08 = Nothing
                End If
                '-----------------------------------------------
                'ｻｰﾊﾞｰWork09 正常終了
                '-----------------------------------------------
            ElseIf sender.Equals(mBgWorker09) Then
                If Not IsNothing(mFLNSetupTool09) Then
                    mFLNSetupTool09.Close()
                    mFLNSetupTool09 = Nothing
                End If
                '-----------------------------------------------
                'ｻｰﾊﾞｰWork10 正常終了
                '-----------------------------------------------
            ElseIf sender.Equals(mBgWorker10) Then
                If Not IsNothing(mFLNSetupTool10) Then
                    mFLNSetupTool10.Close()
                    mFLNSetupTool10 = Nothing
                End If
            End If
        Catch ex As Exception
            OutMsg = ex.Message
            mdlGlobal.GclsLogOutput.WriteLogString(2, cModuleName & "." & Func & " " & OutMsg)
        End Try

    End Sub

    ''' <summary>
    ''' Stores the latest report from whichever worker raised it. Every worker reports from the one
    ''' shared counter, so the value follows the total work done across all slices.
    ''' </summary>
    Private Sub mBgWorker_ProgressChanged(ByVal sender As Object _
                                        , ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles mBgWorker01.ProgressChanged _
                                                                                             , mBgWorker02.ProgressChanged _
                                                                                             , mBgWorker03.ProgressChanged _
                                                                                             , mBgWorker04.ProgressChanged _
                                                                                             , mBgWorker05.ProgressChanged _
                                                                                             , mBgWorker06.ProgressChanged _
                                                                                             , mBgWorker07.ProgressChanged _
                                                                                             , mBgWorker08.ProgressChanged _
                                                                                             , mBgWorker09.ProgressChanged _
                                                                                             , mBgWorker10.ProgressChanged

        Dim Func As String
        Func = "mBgWorker_ProgressChanged"
        ' Only this field changes; SearchState reads it.
        mSearchPercent = e.ProgressPercentage
    End Sub

    ''' <summary>
    ''' Handles a reply or failure from any worker's communication object. Under mListMutex it
    ''' identifies the worker by sender, checks the command code and source address, parses the
    ''' reply and stores it in mNodeListWork at the slot given by the last octet. On every path the
    ''' Finally writes 1 or 9 into that worker's flag, which releases the worker's wait.
    ''' </summary>
    Private Sub mFLNSetupTool_CmdRecv(ByVal sender As Object _
                                     , ByVal e As FLNSetupTool.CmdRecvEventArgs) Handles mFLNSetupTool01.CmdRecv, mFLNSetupTool02.CmdRecv _
                                                                                                      , mFLNSetupTool03.CmdRecv, mFLNSetupTool04.CmdRecv _
                                                                                                      , mFLNSetupTool05.CmdRecv, mFLNSetupTool06.CmdRecv _
                                                                                                      , mFLNSetupTool07.CmdRecv, mFLNSetupTool08.CmdRecv _
                                                                                                      , mFLNSetupTool09.CmdRecv, mFLNSetupTool10.CmdRecv

        Dim Func As String
        Dim i As Integer
        Dim Result As Integer = 0                                   '処理結果
        Dim ThreadIndex As Integer = 0                              'スレッドインデックス（1オリジン）
        Dim MsgStr As String = String.Empty                         'エラーメッセージ
        Dim MyIpAddress As System.Net.IPAddress                     'IPAddress
        Dim ByteIpAddress As Byte()                                 'IPAddress
        ' Header buffer of GC_HEADER_LEN bytes; the rest of the reply becomes RspData.
        Dim RspHData As Byte() = New Byte(GC_HEADER_LEN - 1) {}                    '応答ﾃﾞｰﾀ応答ヘッダー部
        Dim RspData As Byte() = Nothing                             '応答ﾃﾞｰﾀ応答データ部
        Dim headerlen As Integer = 0
        Dim datalen As Integer = 0
        Dim NodeNo As Integer = 0                                   'ﾉｰﾄﾞNo（ループ用）

        Func = "mFLNSetupTool_CmdRecv"
        Try
            ' Held for the whole handler, so replies from different workers are parsed one at a
            ' time. The single mclsDataFormat field, the shared work list and the counter are all
            ' used inside this lock.
            mListMutex.WaitOne()
            ' A new parser for each reply, so fields from the previous reply cannot leak into this
            ' one.
            mclsDataFormat = New clsDataFormat()

            ' If the sender matches none of the fields, ThreadIndex stays 0 and the flag goes to
            ' slot 0, which no worker waits on.
            If sender.Equals(mFLNSetupTool01) Then
                ThreadIndex = 1
            ElseIf sender.Equals(mFLNSetupTool02) Then
                ThreadIndex = 2
            ElseIf sender.Equals(mFLNSetupTool03) Then
                ThreadIndex = 3
            ElseIf sender.Equals(mFLNSetupTool04) Then
                ThreadIndex = 4
            ElseIf sender.Equals(mFLNSetupTool05) Then
                ThreadIndex = 5
            ElseIf sender.Equals(mFLNSetupTool06) Then
                ThreadIndex = 6
            ElseIf sender.Equals(mFLNSetupTool07) Then
                ThreadIndex = 7
            ElseIf sender.Equals(mFLNSetupTool08) Then
                ThreadIndex = 8
            ElseIf sender.Equals(mFLNSetupTool09) Then
                ThreadIndex = 9
            ElseIf sender.Equals(mFLNSetupTool10) Then
                ThreadIndex = 10
            End If

            '----------------------------------------
            '受信処理（ﾀｲﾑｱｳﾄなし）
            '----------------------------------------
            If e.EndCd = 0 Then
                'トランザクションコードチェック
                If Not e.CommandCd = 65026 Then 'CMD226:応答要求
                    ' Any other command code is treated as receive error 4; it still ends the
                    ' worker's wait with flag 1.
                    Throw New CommandRecvErrException(4, "ﾄﾗﾝｻﾞｸｼｮﾝｺｰﾄﾞが不一致")
                End If
                'IPAddressチェック
                MyIpAddress = System.Net.IPAddress.Parse(e.IpAddr)
                ' A reply from an address other than the one this worker awaits is rejected as
                ' receive error 4. It still writes flag 1 and so ends the current wait.
                If False = MyIpAddress.Equals(System.Net.IPAddress.Parse(mstrIpAddress(ThreadIndex))) Then
                    Throw New CommandRecvErrException(4, "IPｱﾄﾞﾚｽが不一致")
                End If

                'ヘッダーデータとデータ部を取得
                If Not IsNothing(e.RspData) Then
                    ' Replies shorter than the header are rejected. A reply of exactly header
                    ' length has no data part; it is accepted but adds no node.
                    If e.RspData.Length >= GC_HEADER_LEN Then
                        Array.Copy(e.RspData, 0, RspHData, 0, GC_HEADER_LEN)   '応答ﾃﾞｰﾀヘッダーデータ
                        mclsDataFormat.RspHData = RspHData          'ﾃﾞｰﾀﾌｫｰﾏｯﾄクラスにセット
                        If e.RspData.Length > GC_HEADER_LEN Then
                            ' For a reply of GC_HEADER_LEN + 40 bytes, datalen is 40, and RspData
                            ' gets the 40 bytes that follow the header.
                            datalen = e.RspData.Length - GC_HEADER_LEN
                            ReDim RspData(datalen - 1)
                            Array.Copy(e.RspData, GC_HEADER_LEN, RspData, 0, datalen)  '応答ﾃﾞｰﾀデータ部
                        Else
                            RspData = Nothing
                        End If
                    Else
                        Throw New CommandRecvErrException(4, "受信ﾃﾞｰﾀが不足しています")
                    End If
                Else
                    Throw New CommandRecvErrException(4, "受信ﾃﾞｰﾀがありません")
                End If
                'ノード状態格納リストに登録
                If mclsDataFormat.RecH_M_RLT = 0 Then
                    If Not IsNothing(RspData) Then
                        ' The data part is handed to the parser only after the header has reported
                        ' success, so the CMD226 fields below are read from this reply.
                        mclsDataFormat.RspData = RspData
                        ByteIpAddress = New Byte(3) {}
                        ByteIpAddress = MyIpAddress.GetAddressBytes()
                        ' The node number is the last address byte, so a reply from an address
                        ' ending in .25 fills slot 25. A repeat reply from the same address
                        ' overwrites the slot while mNodeCount still increases.
                        NodeNo = ByteIpAddress(3)                           'ﾉｰﾄﾞNoセット
                        With mNodeListWork(NodeNo)
                            ' Provisional index in arrival order; the checker overwrites it with
                            ' the final list position.
                            .NodeIndex = mNodeCount                         'ノードインデックス値
                            .NodeNo = CStr(NodeNo)                          'ノードNo
                            .NodeName = mclsDataFormat.CMD226_NodeName
                            ' Class codes 3 to 7 get fixed labels. Any other code is shown as その他
                            ' followed by the number in parentheses.
                            Select Case mclsDataFormat.CMD226_NodeClass
                                Case 3
                                    .ClassName = "ｺﾝﾄﾛｰﾗ+任意ﾏｽﾀ"
                                Case 4
                                    .ClassName = "任意ﾏｽﾀ"
                                Case 5
                                    .ClassName = "固定ﾏｽﾀ"
                                Case 6
                                    .ClassName = "任意ｽﾚｰﾌﾞ"
                                Case 7
                                    .ClassName = "固定ｽﾚｰﾌﾞ"
                                Case Else
                                    .ClassName = "その他(" & Format(mclsDataFormat.CMD226_NodeClass, "") & ")"
                            End Select
                            .VenderName = mclsDataFormat.CMD226_VenderName
                            .VenderStyle = mclsDataFormat.CMD226_VenderStyle
                            .UpState = mclsDataFormat.CMD226_UpState
                            .FAState = mclsDataFormat.CMD226_FAState
                            .MyState = mclsDataFormat.CMD226_MyState
                            .Com1Adress = mclsDataFormat.CMD226_Com1Address
                            .Com1Size = mclsDataFormat.CMD226_Com1Size
                            .Com2Adress = mclsDataFormat.CMD226_Com2Address
                            .Com2Size = mclsDataFormat.CMD226_Com2Size
                            .TokenHoldTime = mclsDataFormat.CMD226_TokenHoldTime
                            .MinFrame = mclsDataFormat.CMD226_MinFrame
                            ' Stored as the event's address text rather than the parsed form.
                            .IPAdress = e.IpAddr
                        End With

                        'ノード数をカウントアップ
                        mNodeCount = mNodeCount + 1

                    End If
                Else
                    ' A non-zero header result maps to 10 + code, so codes 1, 2 and 9 become the
                    ' 11, 12 and 19 cases in the catch below.
                    Throw New CommandRecvErrException(10 + mclsDataFormat.RecH_M_RLT, "")
                End If
                ' 1 means the reply was handled, whether or not a node was added.
                Result = 1
            Else
                ' Non-zero end codes from the communication layer, such as 999 for a timeout,
                ' reach the catch as their own codes.
                Throw New CommandRecvErrException(e.EndCd, "")
            End If

        Catch ex As CommandRecvErrException
            ' Only timeout 999 yields flag 9; every other code, including unknown ones, yields 1.
            ' Both release the worker equally, since it only waits for a non-zero flag.
            Select Case ex.OrgResult
                Case 1                                          '共通部　001:ｼｽﾃﾑｴﾗｰ
                    Result = 1
                    MsgStr = "ｺｰﾄﾞ=001:ｼｽﾃﾑｴﾗｰ " & ex.Message
                Case 2                                          '共通部　002:パラメータエラー
                    Result = 1
                    MsgStr = "ｺｰﾄﾞ=002:ﾊﾟﾗﾒﾀｴﾗｰ " & ex.Message
                Case 3                                          '共通部　003:送信エラー
                    Result = 1
                    MsgStr = "ｺｰﾄﾞ=003:送信ｴﾗｰ " & ex.Message
                Case 4                                          '共通部　004:受信エラー
                    Result = 1
                    MsgStr = "ｺｰﾄﾞ=004:受信ｴﾗｰ " & ex.Message
                Case 999                                        '共通部　999:タイムアウト
                    Result = 9
                    MsgStr = "ｺｰﾄﾞ=999:ﾀｲﾑｱｳﾄｴﾗｰ " & ex.Message
                Case 11                                         '応答異常;
                    Result = 1
                    MsgStr = "ｺｰﾄﾞ=011:応答異常" & ex.Message
                Case 12
                    Result = 1
                    MsgStr = "ｺｰﾄﾞ=012:未実装" & ex.Message
                Case 19                                        '応答値取得不可;
                    Result = 1
                    MsgStr = "ｺｰﾄﾞ=019:応答値取得不可" & ex.Message
                Case Else
                    Result = 1
                    MsgStr = "ｺｰﾄﾞ=" & ex.OrgResult & " " & ex.Message
            End Select
            MsgStr = MsgStr _
                                & " IP:" & e.IpAddr _
                                & " ｺﾏﾝﾄﾞ:" & e.CommandCd.ToString()
            ' With reply data, the message and a hex dump are logged as two lines; without it, one
            ' line ends in 受信ﾃﾞｰﾀ:Nothing.
            If Not IsNothing(e.RspData) Then
                mdlGlobal.GclsLogOutput.WriteLogString(2, cModuleName & "." & Func & " " & MsgStr)
                MsgStr = "受信ﾃﾞｰﾀ:" & Fnc_ConvHexByteToStr(e.RspData)
                mdlGlobal.GclsLogOutput.WriteLogString(2, cModuleName & "." & Func & " " & MsgStr)
            Else
                MsgStr = MsgStr & " " & "受信ﾃﾞｰﾀ:Nothing"
                mdlGlobal.GclsLogOutput.WriteLogString(2, cModuleName & "." & Func & " " & MsgStr)
            End If
        Catch ex As Exception
            ' Unexpected exceptions, such as an address that IPAddress.Parse rejects, also release
            ' the worker with flag 1.
            Result = 1
            MsgStr = ex.Message _
                                & " IP:" & e.IpAddr _
                                & " ｺﾏﾝﾄﾞ:" & e.CommandCd.ToString()
            If Not IsNothing(e.RspData) Then
                mdlGlobal.GclsLogOutput.WriteLogString(2, cModuleName & "." & Func & " " & MsgStr)
                MsgStr = "受信ﾃﾞｰﾀ:" & Fnc_ConvHexByteToStr(e.RspData)
                mdlGlobal.GclsLogOutput.WriteLogString(2, cModuleName & "." & Func & " " & MsgStr)
            Else
                MsgStr = MsgStr & " " & "受信ﾃﾞｰﾀ:Nothing"
                mdlGlobal.GclsLogOutput.WriteLogString(2, cModuleName & "." & Func & " " & MsgStr)
            End If
        Finally
            ' Written last, after parsing and storing, so the worker resumes only once this
            ' address's node data is in mNodeListWork.
            mRecvFlg(ThreadIndex) = Result      '受信済フラグ（ｽﾚｯﾄﾞインデックス）
            ' Cleared before the mutex is released, so the next handler starts with its own new
            ' parser.
            mclsDataFormat = Nothing
            mListMutex.ReleaseMutex()
        End Try

    End Sub

    ''' <summary>
    ''' Builds the full address from the three fixed octets and the given last octet and parses it;
    ''' for example, IP4 = 25 gives IP1.IP2.IP3.25. Text that does not parse raises to the caller.
    ''' </summary>
    Private Function Fnc_ReturnIP(ByVal IP4 As Integer) As System.Net.IPAddress

        'ローカル変数宣言
        Dim Func As String
        Dim MyIp As String

        '-----------------------------------------------
        '初期化
        '-----------------------------------------------
        Func = "Fnc_ReturnIP"

        ' The three octets are joined as stored, already trimmed by their setters.
        MyIp = IP1.ToString() + "." + IP2.ToString() + "." + IP3.ToString() + "." 'IP返還データ作成
        MyIp = MyIp + IP4.ToString()
        Return System.Net.IPAddress.Parse(MyIp)

    End Function

    ''' <summary>
    ''' Polls the ten search workers every 100 ms and returns once none of them reports IsBusy. Its
    ''' completion event then triggers the list compaction.
    ''' </summary>
    Private Sub mBgWorkerChk_DoWork(ByVal sender As Object _
                             , ByVal e As System.ComponentModel.DoWorkEventArgs) Handles mBgWorkerChk.DoWork

        Dim ProcessEnd As Boolean
        Dim Func As String
        Func = "mBgWorkerChk_DoWork"
        ' ProcessEnd is True while any search worker is still busy, which keeps the loop running;
        ' slots never created count as idle.
        Do
            ProcessEnd = False
            If Not IsNothing(mBgWorker01) Then
                If mBgWorker01.IsBusy Then
                    ProcessEnd = True
                End If
            End If
            If Not IsNothing(mBgWorker02) Then
                If mBgWorker02.IsBusy Then
                    ProcessEnd = True
                End If
            End If
            If Not IsNothing(mBgWorker03) Then
                If mBgWorker03.IsBusy Then
                    ProcessEnd = True
                End If
            End If
            If Not IsNothing(mBgWorker04) Then
                If mBgWorker04.IsBusy Then
                    ProcessEnd = True
                End If
            End If
            If Not IsNothing(mBgWorker05) Then
                If mBgWorker05.IsBusy Then
                    ProcessEnd = True
                End If
            End If
            If Not IsNothing(mBgWorker06) Then
                If mBgWorker06.IsBusy Then
                    ProcessEnd = True
                End If
            End If
            If Not IsNothing(mBgWorker07) Then
                If mBgWorker07.IsBusy Then
                    ProcessEnd = True
                End If
            End If
            If Not IsNothing(mBgWorker08) Then
                If mBgWorker08.IsBusy Then
                    ProcessEnd = True
                End If
            End If
            If Not IsNothing(mBgWorker09) Then
                If mBgWorker09.IsBusy Then
                    ProcessEnd = True
                End If
            End If
            If Not IsNothing(mBgWorker10) Then
                If mBgWorker10.IsBusy Then
                    ProcessEnd = True
                End If
            End If
            ' The sleep runs before each exit test, so completion is noticed at least 100 ms after
            ' the last worker stops.
            System.Threading.Thread.Sleep(100)
        Loop While ProcessEnd
    End Sub

    ''' <summary>
    ''' Runs when the checker ends. It copies every occupied work slot, in ascending last-octet
    ''' order, into a growing mNodeListAll and sets each NodeIndex to its list position. Then it
    ''' sets progress to 100 so pollers know the list is ready.
    ''' </summary>
    Private Sub mBgWorkerChk_RunWorkerCompleted(ByVal sender As Object _
                                              , ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles mBgWorkerChk.RunWorkerCompleted
        Dim Func As String
        Func = "mBgWorkerChk_RunWorkerCompleted"
        ' Next free row in mNodeListAll and the count of rows copied so far.
        Dim ListNo = 0
        For i As Integer = 0 To NODE_MAX
            ' Unused slots hold a Nothing NodeNo, which VB string equality treats as equal to
            ' String.Empty, so they are skipped.
            If mNodeListWork(i).NodeNo = String.Empty Then
                Continue For
            Else
                ' Grows by one row per hit; with no replies the loop never allocates, and
                ' mNodeListAll stays Nothing.
                ReDim Preserve mNodeListAll(ListNo)
                mNodeListAll(ListNo) = mNodeListWork(i)
                ' Example: replies from octets 3, 10 and 200 become rows 0, 1 and 2 with NodeIndex
                ' 0, 1 and 2, whatever order they arrived in.
                mNodeListAll(ListNo).NodeIndex = ListNo
                ListNo = ListNo + 1
            End If
        Next
        ' Set only after the list is complete, so a caller seeing 100 can read the A properties at
        ' once.
        mSearchPercent = 100
    End Sub

#End Region
End Class
