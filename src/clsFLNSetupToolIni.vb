''' <summary>
''' Holds the FLN setup values kept in FLNSetupTool.INI beside the application and moves them
''' between that file and its private fields. GetFLNSetting reads each key from the NODELIST,
''' NODECHECK and SENDRECEIVE sections into the fields and supplies defaults for absent keys. The
''' properties then expose those fields, and SetFLNSetting writes every field back to the same keys.
''' Both methods rebuild the file path from GetAppPath on each call, and both return 0 on success or
''' 9 with the exception message in pErrMsg. The string fields stay Nothing until GetFLNSetting or a
''' setter assigns them, so loading is expected to come first.
''' </summary>
Public Class clsFLNSetupToolIni

    ''' <summary>
    ''' Only a file name; both GetFLNSetting and SetFLNSetting join it to the folder returned by
    ''' GetAppPath, so the file is always looked for and written in that folder.
    ''' </summary>
    Private Const C_INIFILE_NAME As String = "FLNSetupTool.INI"

    'プロパティ変数定義
    Private m_IP1 As String               'IP情報(1)
    Private m_IP2 As String               'IP情報(2)
    Private m_IP3 As String               'IP情報(3)
    Private m_IP4_1 As String              'IP情報(4下-1)
    Private m_IP4_2 As String              'IP情報(4下-2)
    Private m_MyNetwork As Integer        'FLNのネットワーク番地、1～4(無し)
    ''' <summary>
    ''' Defaults to 500 both when the INI file is missing and when the ResTimeOut key is absent or
    ''' empty.
    ''' </summary>
    Private m_ResTimeOut As Integer       'FLNの応答待ちタイムアウト(ms)
    Private m_KbnTokenHoldTime As Integer 'データ未送信チェック区分
    Private m_KbnSendDatLog As Integer    '応答が無かったノードのID送信区分
    Private m_CheckCycle As Integer       'データ未送信をチェックする周期
    Private m_CheckCount As Integer       'データ未送信をチェックする時間
    Private m_SelectNodeList As String    'IDを送信する指定ノード
    ''' <summary>
    ''' Falls back to the Date given by TimeSerial(0, 0, 0) when absent; saved in yyyy/MM/dd
    ''' HH:mm:ss form and parsed back with CDate.
    ''' </summary>
    Private m_LastCheckDate As Date       '最終送信日時
    ''' <summary>
    ''' Unlike the other fields, this one lives in the SENDRECEIVE section; it is held as Long and
    ''' parsed with CLng.
    ''' </summary>
    Private m_MsgSeq As Long              '電文通番

    'プロパティ定義
#Region " プロパティ"

    ''' --------------------------------------------------
    ''' <summary>
    '''     IP情報(1) のプロパティ
    ''' </summary>
    ''' <param name="Value">設定値</param>
    ''' <remarks></remarks>
    ''' --------------------------------------------------
    Public Property IP1() As String
        Get
            ' Trim is applied on both get and set, so the stored text never carries outer spaces;
            ' the getter calls Trim on the field, so it expects GetFLNSetting or the setter to
            ' have assigned it first.
            Return m_IP1.Trim
        End Get
        Set(ByVal value As String)
            m_IP1 = value.Trim
        End Set
    End Property

    ''' --------------------------------------------------
    ''' <summary>
    '''     IP情報(2) のプロパティ
    ''' </summary>
    ''' <param name="Value">設定値</param>
    ''' <remarks></remarks>
    ''' --------------------------------------------------
    Public Property IP2() As String
        Get
            Return m_IP2.Trim
        End Get
        Set(ByVal value As String)
            m_IP2 = value.Trim
        End Set
    End Property

    ''' --------------------------------------------------
    ''' <summary>
    '''     IP情報(3) のプロパティ
    ''' </summary>
    ''' <param name="Value">設定値</param>
    ''' <remarks></remarks>
    ''' --------------------------------------------------
    Public Property IP3() As String
        Get
            Return m_IP3.Trim
        End Get
        Set(ByVal value As String)
            m_IP3 = value.Trim
        End Set
    End Property

    ''' --------------------------------------------------
    ''' <summary>
    '''     IP情報(4-1) のプロパティ
    ''' </summary>
    ''' <param name="Value">設定値</param>
    ''' <remarks></remarks>
    ''' --------------------------------------------------
    Public Property IP4_1() As String
        Get
            Return m_IP4_1.Trim
        End Get
        Set(ByVal value As String)
            m_IP4_1 = value.Trim
        End Set
    End Property

    ''' --------------------------------------------------
    ''' <summary>
    '''     IP情報(4-2) のプロパティ
    ''' </summary>
    ''' <param name="Value">設定値</param>
    ''' <remarks></remarks>
    ''' --------------------------------------------------
    Public Property IP4_2() As String
        Get
            Return m_IP4_2.Trim
        End Get
        Set(ByVal value As String)
            m_IP4_2 = value.Trim
        End Set
    End Property

    ''' --------------------------------------------------
    ''' <summary>
    '''     FLNのネットワーク番地 のプロパティ
    ''' </summary>
    ''' <param name="Value">設定値</param>
    ''' <remarks></remarks>
    ''' --------------------------------------------------
    Public Property MyNetwork() As Integer
        Get
            Return m_MyNetwork
        End Get
        Set(ByVal value As Integer)
            ' No range or validity check is made; whatever is set here is written unchanged by
            ' SetFLNSetting through ToString.
            m_MyNetwork = value
        End Set
    End Property

    ''' --------------------------------------------------
    ''' <summary>
    '''     FLNの応答待ちタイムアウト のプロパティ
    ''' </summary>
    ''' <param name="Value">設定値</param>
    ''' <remarks></remarks>
    ''' --------------------------------------------------
    Public Property ResTimeOut() As Integer
        Get
            Return m_ResTimeOut
        End Get
        Set(ByVal value As Integer)
            m_ResTimeOut = value
        End Set
    End Property

    ''' --------------------------------------------------
    ''' <summary>
    '''     データ未送信チェック区分 のプロパティ
    ''' </summary>
    ''' <param name="Value">設定値</param>
    ''' <remarks></remarks>
    ''' --------------------------------------------------
    Public Property KbnTokenHoldTime() As Integer
        Get
            Return m_KbnTokenHoldTime
        End Get
        Set(ByVal value As Integer)
            m_KbnTokenHoldTime = value
        End Set
    End Property

    ''' --------------------------------------------------
    ''' <summary>
    '''     応答が無かったノードのID送信区分 のプロパティ
    ''' </summary>
    ''' <param name="Value">設定値</param>
    ''' <remarks></remarks>
    ''' --------------------------------------------------
    Public Property KbnSendDatLog() As Integer
        Get
            Return m_KbnSendDatLog
        End Get
        Set(ByVal value As Integer)
            m_KbnSendDatLog = value
        End Set
    End Property

    ''' --------------------------------------------------
    ''' <summary>
    '''     データ未送信をチェックする周期 のプロパティ
    ''' </summary>
    ''' <param name="Value">設定値</param>
    ''' <remarks></remarks>
    ''' --------------------------------------------------
    Public Property CheckCycle() As Integer
        Get
            Return m_CheckCycle
        End Get
        Set(ByVal value As Integer)
            m_CheckCycle = value
        End Set
    End Property

    ''' --------------------------------------------------
    ''' <summary>
    '''     データ未送信をチェックする時間 のプロパティ
    ''' </summary>
    ''' <param name="Value">設定値</param>
    ''' <remarks></remarks>
    ''' --------------------------------------------------
    Public Property CheckCount() As Integer
        Get
            Return m_CheckCount
        End Get
        Set(ByVal value As Integer)
            m_CheckCount = value
        End Set
    End Property

    ''' --------------------------------------------------
    ''' <summary>
    '''     IDを送信する指定ノード のプロパティ
    ''' </summary>
    ''' <param name="Value">設定値</param>
    ''' <remarks></remarks>
    ''' --------------------------------------------------
    Public Property SelectNodeList() As String
        Get
            Return m_SelectNodeList.Trim
        End Get
        Set(ByVal value As String)
            m_SelectNodeList = value.Trim
        End Set
    End Property

    ''' --------------------------------------------------
    ''' <summary>
    '''     最終送信日時 のプロパティ
    ''' </summary>
    ''' <param name="Value">設定値</param>
    ''' <remarks></remarks>
    ''' --------------------------------------------------
    Public Property LastCheckDate() As Date
        Get
            Return m_LastCheckDate
        End Get
        Set(ByVal value As Date)
            ' Any Date is accepted, but SetFLNSetting keeps only whole seconds because it formats
            ' the value as yyyy/MM/dd HH:mm:ss.
            m_LastCheckDate = value
        End Set
    End Property

    ''' --------------------------------------------------
    ''' <summary>
    '''     電文通番 のプロパティ
    ''' </summary>
    ''' <param name="Value">設定値</param>
    ''' <remarks></remarks>
    ''' --------------------------------------------------
    Public Property MsgSeq() As Long
        Get
            Return Me.m_MsgSeq
        End Get
        Set(ByVal value As Long)
            ' SetFLNSetting saves this through ToString and GetFLNSetting reads it back with CLng,
            ' so the full Long range survives a save and reload.
            Me.m_MsgSeq = value
        End Set
    End Property

#End Region

    ''' --------------------------------------------------
    ''' <summary>
    '''     FLN設定を取得する
    ''' </summary>
    ''' <param name="pErrMsg">エラー原因の判別用メッセージ</param>
    ''' <return>復帰情報</return>
    ''' <remarks></remarks>
    ''' --------------------------------------------------
    Public Function GetFLNSetting(ByRef pErrMsg As String) As Integer
        '戻り値
        Dim rtnVal As Integer = 0

        ' A new buffer of capacity 255 is created for each key, so text from an earlier read
        ' cannot carry into the next one.
        Dim sbux As System.Text.StringBuilder
        ' Receives the character count returned by each profile read; the code tests the buffer
        ' text for emptiness instead of this count.
        Dim id As Integer
        Dim strCommonPath As String
        Dim strINIFilePath As String
        Dim mErrMsg As String = String.Empty

        ' Any exception below, such as CInt, CLng or CDate failing on text that is not a number or
        ' date, makes the result 9. Fields read before the failure keep their new values, and the
        ' rest keep whatever they held before.
        Try
            ' アプリケーションパスの取得
            strCommonPath = GetAppPath()

            With My.Computer
                ' INIパスの取得
                strINIFilePath = .FileSystem.CombinePath(strCommonPath, C_INIFILE_NAME)

                ' INIファイルの存在チェック
                If Not ChkFileExists(strINIFilePath) Then
                    ' 存在しない場合は、プロパティ初期化して、処理終了
                    m_IP1 = String.Empty
                    m_IP2 = String.Empty
                    m_IP3 = String.Empty
                    m_IP4_1 = String.Empty
                    m_IP4_2 = String.Empty
                    m_MyNetwork = 0
                    m_ResTimeOut = 500
                    m_KbnTokenHoldTime = 0
                    m_KbnSendDatLog = 0
                    m_CheckCycle = 0
                    m_CheckCount = 0
                    m_SelectNodeList = String.Empty
                    m_LastCheckDate = TimeSerial(0, 0, 0)
                    m_MsgSeq = 0
                    ' Marks the missing-file case so that every read below is skipped. After the
                    ' Try it is turned back into 0, so a missing file counts as success with the
                    ' defaults just set.
                    rtnVal = 1    ' 処理結果 > 異常
                End If

                ' Each read is guarded by rtnVal = 0, and only the missing-file branch changes it
                ' before this point, so either all reads run or none do.
                If rtnVal = 0 Then
                    ' IP情報(1)取得処理
                    sbux = New System.Text.StringBuilder(255)
                    ' The Windows profile API copies the IP1 value from section NODELIST into the
                    ' buffer, or the empty default when the key or section is absent. Passing
                    ' Capacity as the size limit means a value longer than 254 characters comes
                    ' back cut short.
                    id = GetPrivateProfileString("NODELIST", "IP1", "", sbux, sbux.Capacity, strINIFilePath)
                    m_IP1 = sbux.ToString.Trim
                End If

                If rtnVal = 0 Then
                    ' IP情報(2)取得処理
                    sbux = New System.Text.StringBuilder(255)
                    id = GetPrivateProfileString("NODELIST", "IP2", "", sbux, sbux.Capacity, strINIFilePath)
                    m_IP2 = sbux.ToString.Trim
                End If

                If rtnVal = 0 Then
                    ' IP情報(3)取得処理
                    sbux = New System.Text.StringBuilder(255)
                    id = GetPrivateProfileString("NODELIST", "IP3", "", sbux, sbux.Capacity, strINIFilePath)
                    m_IP3 = sbux.ToString.Trim
                End If

                If rtnVal = 0 Then
                    ' IP情報(4)-1取得処理
                    sbux = New System.Text.StringBuilder(255)
                    id = GetPrivateProfileString("NODELIST", "IP4_1", "", sbux, sbux.Capacity, strINIFilePath)
                    m_IP4_1 = sbux.ToString.Trim
                End If

                If rtnVal = 0 Then
                    ' IP情報(4)-2取得処理
                    sbux = New System.Text.StringBuilder(255)
                    id = GetPrivateProfileString("NODELIST", "IP4_2", "", sbux, sbux.Capacity, strINIFilePath)
                    m_IP4_2 = sbux.ToString.Trim
                End If

                If rtnVal = 0 Then
                    ' FLNのネットワーク番地取得処理
                    sbux = New System.Text.StringBuilder(255)
                    ' Windows profile key names are matched without regard to case, so this read
                    ' finds the MyNetWork key that SetFLNSetting writes.
                    id = GetPrivateProfileString("NODELIST", "MyNetwork", "", sbux, sbux.Capacity, strINIFilePath)
                    ' An absent or empty key gives 0. Non-empty text goes through CInt, so "3"
                    ' becomes 3, while "x" raises and ends the whole load with result 9.
                    If Not String.IsNullOrEmpty(sbux.ToString) Then
                        m_MyNetwork = CInt(sbux.ToString)
                    Else
                        m_MyNetwork = 0
                    End If
                End If

                If rtnVal = 0 Then
                    ' FLNの応答待ちタイムアウト取得処理
                    sbux = New System.Text.StringBuilder(255)
                    id = GetPrivateProfileString("NODELIST", "ResTimeOut", "", sbux, sbux.Capacity, strINIFilePath)
                    If Not String.IsNullOrEmpty(sbux.ToString) Then
                        ' Example: ResTimeOut=1000 in the file gives 1000; with the key missing,
                        ' the default 500 applies, the same value the missing-file branch uses.
                        m_ResTimeOut = CInt(sbux.ToString)
                    Else
                        m_ResTimeOut = 500
                    End If
                End If

                If rtnVal = 0 Then
                    ' データ未送信チェック区分取得処理
                    sbux = New System.Text.StringBuilder(255)
                    id = GetPrivateProfileString("NODECHECK", "KbnTokenHoldTime", "", sbux, sbux.Capacity, strINIFilePath)
                    If Not String.IsNullOrEmpty(sbux.ToString) Then
                        m_KbnTokenHoldTime = CInt(sbux.ToString)
                    Else
                        m_KbnTokenHoldTime = 0
                    End If
                End If

                If rtnVal = 0 Then
                    ' 応答が無かったノードのID送信区分取得処理
                    sbux = New System.Text.StringBuilder(255)
                    id = GetPrivateProfileString("NODECHECK", "KbnSendDatLog", "", sbux, sbux.Capacity, strINIFilePath)
                    If Not String.IsNullOrEmpty(sbux.ToString) Then
                        m_KbnSendDatLog = CInt(sbux.ToString)
                    Else
                        m_KbnSendDatLog = 0
                    End If
                End If

                If rtnVal = 0 Then
                    ' データ未送信をチェックする周期取得処理
                    sbux = New System.Text.StringBuilder(255)
                    id = GetPrivateProfileString("NODECHECK", "CheckCycle", "", sbux, sbux.Capacity, strINIFilePath)
                    If Not String.IsNullOrEmpty(sbux.ToString) Then
                        m_CheckCycle = CInt(sbux.ToString)
                    Else
                        m_CheckCycle = 0
                    End If
                End If

                If rtnVal = 0 Then
                    ' データ未送信をチェックする時間取得処理
                    sbux = New System.Text.StringBuilder(255)
                    id = GetPrivateProfileString("NODECHECK", "CheckCount", "", sbux, sbux.Capacity, strINIFilePath)
                    If Not String.IsNullOrEmpty(sbux.ToString) Then
                        m_CheckCount = CInt(sbux.ToString)
                    Else
                        m_CheckCount = 0
                    End If
                End If

                If rtnVal = 0 Then
                    ' IDを送信する指定ノード取得処理
                    sbux = New System.Text.StringBuilder(255)
                    id = GetPrivateProfileString("NODECHECK", "SelectNodeList", "", sbux, sbux.Capacity, strINIFilePath)
                    ' Kept as the raw trimmed text; nothing here splits it into separate node
                    ' entries.
                    m_SelectNodeList = sbux.ToString.Trim
                End If

                If rtnVal = 0 Then
                    ' 最終送信日時取得処理
                    sbux = New System.Text.StringBuilder(255)
                    id = GetPrivateProfileString("NODECHECK", "LastCheckDate", "", sbux, sbux.Capacity, strINIFilePath)
                    If Not String.IsNullOrEmpty(sbux.ToString) Then
                        ' CDate parses the text under the current culture's rules; SetFLNSetting
                        ' writes it in yyyy/MM/dd HH:mm:ss form.
                        m_LastCheckDate = CDate(sbux.ToString)
                    Else
                        m_LastCheckDate = TimeSerial(0, 0, 0)
                    End If
                End If

                If rtnVal = 0 Then
                    ' 電文通番取得処理
                    sbux = New System.Text.StringBuilder(255)
                    id = GetPrivateProfileString("SENDRECEIVE", "MsgSeq", "", sbux, sbux.Capacity, strINIFilePath)
                    If Not String.IsNullOrEmpty(sbux.ToString) Then
                        ' CLng lets the sequence number go beyond the Integer range used for the
                        ' other numeric keys.
                        m_MsgSeq = CLng(sbux.ToString)
                    Else
                        m_MsgSeq = 0
                    End If
                End If

            End With

        Catch ex As Exception
            ' 9 is the only failure code this method returns; the exception message goes back to
            ' the caller through pErrMsg.
            rtnVal = 9
            mErrMsg = ex.Message
        End Try

        ' Folds the missing-file marker into success, so callers see 0 whether the file was loaded
        ' or the defaults were applied.
        If rtnVal = 1 Then
            rtnVal = 0
        End If
        ' pErrMsg is always assigned, and is String.Empty when no exception occurred, so any
        ' message the caller held before is cleared.
        pErrMsg = mErrMsg
        Return rtnVal
    End Function

    ''' --------------------------------------------------
    ''' <summary>
    '''     FLN設定を設定する
    ''' </summary>
    ''' <param name="pErrMsg">エラー原因の判別用メッセージ</param>
    ''' <return>復帰情報</return>
    ''' <remarks></remarks>
    ''' --------------------------------------------------
    Public Function SetFLNSetting(ByRef pErrMsg As String) As Integer
        '戻り値
        Dim rtnVal As Integer = 0

        'Windows APIの戻値
        Dim WinApiRtn As Integer
        Dim strCommonPath As String
        Dim strINIFilePath As String
        Dim mErrMsg As String = String.Empty

        ' Every field is written in turn; the Windows profile API creates the file, section or key
        ' as needed and replaces an existing value. Only an exception sets the result to 9.
        Try
            ' アプリケーションパスの取得
            strCommonPath = GetAppPath()

            ' Keys and sections mirror GetFLNSetting so a saved file loads back; the network key
            ' is spelled MyNetWork here, which still matches because key lookup ignores case.
            ' LastCheckDate is written as yyyy/MM/dd HH:mm:ss, which drops fractions of a second.
            With My.Computer
                ' INIパスの取得
                strINIFilePath = .FileSystem.CombinePath(strCommonPath, C_INIFILE_NAME)

                ' IP情報(1)設定処理
                WinApiRtn = WritePrivateProfileString("NODELIST", "IP1", m_IP1, strINIFilePath)

                ' IP情報(2)設定処理
                WinApiRtn = WritePrivateProfileString("NODELIST", "IP2", m_IP2, strINIFilePath)

                ' IP情報(3)設定処理
                WinApiRtn = WritePrivateProfileString("NODELIST", "IP3", m_IP3, strINIFilePath)

                ' IP情報(4)-1設定処理
                WinApiRtn = WritePrivateProfileString("NODELIST", "IP4_1", m_IP4_1, strINIFilePath)

                ' IP情報(4)-2設定処理
                WinApiRtn = WritePrivateProfileString("NODELIST", "IP4_2", m_IP4_2, strINIFilePath)

                ' FLNのネットワーク番地設定処理
                WinApiRtn = WritePrivateProfileString("NODELIST", "MyNetWork", m_MyNetwork.ToString, strINIFilePath)

                ' FLNの応答待ちタイムアウト設定処理
                WinApiRtn = WritePrivateProfileString("NODELIST", "ResTimeOut", m_ResTimeOut.ToString, strINIFilePath)

                ' データ未送信チェック区分設定処理
                WinApiRtn = WritePrivateProfileString("NODECHECK", "KbnTokenHoldTime", m_KbnTokenHoldTime.ToString, strINIFilePath)

                ' 応答が無かったノードのID送信区分設定処理
                WinApiRtn = WritePrivateProfileString("NODECHECK", "KbnSendDatLog", m_KbnSendDatLog.ToString, strINIFilePath)

                ' データ未送信をチェックする周期設定処理
                WinApiRtn = WritePrivateProfileString("NODECHECK", "CheckCycle", m_CheckCycle.ToString, strINIFilePath)

                ' データ未送信をチェックする時間設定処理
                WinApiRtn = WritePrivateProfileString("NODECHECK", "CheckCount", m_CheckCount.ToString, strINIFilePath)

                ' IDを送信する指定ノード設定処理
                WinApiRtn = WritePrivateProfileString("NODECHECK", "SelectNodeList", m_SelectNodeList, strINIFilePath)

                ' 最終送信日時設定処理
                WinApiRtn = WritePrivateProfileString("NODECHECK", "LastCheckDate", Format(m_LastCheckDate, "yyyy/MM/dd HH:mm:ss"), strINIFilePath)

                ' 電文通番設定処理
                WinApiRtn = WritePrivateProfileString("SENDRECEIVE", "MsgSeq", m_MsgSeq.ToString, strINIFilePath)

            End With

        Catch ex As Exception
            ' Keys written before the exception stay in the file, so a failure can leave it partly
            ' updated.
            rtnVal = 9
            mErrMsg = ex.Message
        End Try

        pErrMsg = mErrMsg
        Return rtnVal
    End Function

End Class
