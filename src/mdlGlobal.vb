''' <summary>
''' Globals shared by the screens and classes: the log, the node list and the measurement in use,
''' the settings kept in FLNSetupTool.INI, the busy flag, the screen-open flags, and the log-kind
''' and message-box enums.
''' </summary>
Module mdlGlobal

    Public Const C_EMPTY_STRING As String = ""

    'ログ出力クラス(起動時に MyApplication が作成)
    Public GclsLogOutput As clsLog
    'ノード検索結果
    Public GclsNodeList As clsNodeList
    '測定中のノードチェック
    Public GclsNodeChk As clsNodeChk
    '設定ファイルの前回値
    Public GAppSetting As stcAppSetting

    '処理中フラグ
    Public GboolExecFlg As Boolean
    '測定モード(0:手動 1:自動)
    Public GintCheckNodeMode As Integer

    '画面表示中フラグ
    Public GbDispNodeList As Boolean
    Public GbDispIOAssign As Boolean
    Public GbDispConfig As Boolean
    Public GbDispSendRecive As Boolean
    Public GbDispComAssign As Boolean
    Public GbDispVersion As Boolean

    ''' <summary>
    ''' The settings MyApplication loads from and saves to FLNSetupTool.INI.
    ''' </summary>
    Public Structure stcAppSetting
        Public strIP1 As String
        Public strIP2 As String
        Public strIP3 As String
        Public strIP4_1 As String
        Public strIP4_2 As String
        Public intUseMyNetwork As Integer
        Public intResTimeOut As Integer
        Public intKbnTokenHoldTime As Integer
        Public intKbnSendDatLog As Integer
        Public intCheckCycle As Integer
        Public intCheckCount As Integer
        Public strSelectNodeList As String
        '前回測定ノードNo(Nothing:なし)
        Public strhNodeList() As String
        Public dateLastCheckDate As Date
        Public lngMsgSeq As Long

        ''' <summary>
        ''' Number of nodes in strhNodeList, or -1 when it is Nothing.
        ''' </summary>
        Public Function Fnc_hNodeListCount() As Integer
            If strhNodeList Is Nothing Then
                Return -1
            End If
            Return strhNodeList.Length
        End Function
    End Structure

    'ログ区分(clsLog.WriteLogString の区分 1:情報 2:エラー)
    Public Enum ENUM_LOGMSG_LEVEL
        eInformation = 1
        eError = 2
    End Enum

    Public Enum ELogKbn
        LOG_ERROR = 2
    End Enum

    Public Class LogCommon
        Public Enum csLogMode
            MODE_INNER = 1
            MODE_ERROR = 2
        End Enum
    End Class

    'メッセージボックス(MsgBoxStyle / MsgBoxResult と同値)
    Public Enum ENUM_BTN_COMBINATION
        eYesNo = MsgBoxStyle.YesNo
    End Enum

    Public Enum ENUM_ICON_OPTION
        eQuestionIcon = MsgBoxStyle.Question
    End Enum

    Public Enum ENUM_BUTTON_DEFAULT
        etDefaultButton2 = MsgBoxStyle.DefaultButton2
    End Enum

    Public Enum ENUM_MESSAGE_RETURN
        eNo = MsgBoxResult.No
    End Enum

End Module
