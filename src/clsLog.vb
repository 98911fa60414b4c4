' Appends timestamped entries to a fixed-record log file in a LOG folder under the application
' path, named from the constructor argument plus .log. The file uses 279-byte random-access
' records: record 1 is a header holding the number of the last slot written, and slot n is stored
' in record n + 1. The constructor creates the folder and an initial header when they are missing.
' WriteLogString reads the header through GetPutLineCount, advances the slot (wrapping after 5000)
' and rewrites the header and the entry together, so the newest entries overwrite the oldest.
Imports Microsoft.VisualBasic.FileIO
Imports Microsoft.VisualBasic

''' <summary>
''' ログ書込クラス
''' </summary>
''' <remarks></remarks>
''' --------------------------------------------------
Public Class clsLog

    'メンバー変数
    Private Const cModuleName As String = "clsLog"
    ''' <summary>
    ''' Record length in bytes. It must equal the size of both structures: 5 + 272 + 2 for the
    ''' header and 19 + 1 + 1 + 1 + 255 + 2 for an entry, each 279.
    ''' </summary>
    Private Const REC_COUNT As Integer = 279

    'ログの最大行数
    Private Const TRCLOG_MAX As Integer = 5000

    Private Const SPLIT_CHAR As String = ","

    Private mFileName As String = String.Empty
    Private mLogFilePath As String = String.Empty

    ''' --------------------------------------------------
    ''' <summary>
    '''     コンストラクタ
    ''' </summary>
    ''' <param name="pFileName">ログファイル名</param>
    ''' <remarks></remarks>
    ''' --------------------------------------------------
    Protected Friend Sub New(ByVal pFileName As String)
        mLogFilePath = String.Empty
        mFileName = pFileName & ".log"
        ' The path is fixed here, so the folder and the header of a new file are prepared once per
        ' instance.
        mLogFilePath = SetLogFilePath(mFileName)
    End Sub

    ''' --------------------------------------------------
    ''' <summary>
    '''     ログファイルパス取得
    ''' </summary>
    ''' <param name="pFileName">ファイル名</param>
    ''' <remarks></remarks>
    ''' --------------------------------------------------
    Private Function SetLogFilePath(ByVal pFileName As String) As String
        Dim mStrCommonPath As String = String.Empty
        Dim mStrLogPath As String = String.Empty
        Dim mStcLogHeader As New stcLogHeader
        Dim mBlnResult As Boolean

        ' 実行ファイルパスを取得する
        mStrCommonPath = GetAppPath()
        ' ログ格納パスの生成
        mStrLogPath = My.Computer.FileSystem.CombinePath(mStrCommonPath, "LOG")

        ' ログ格納フォルダの存在チェック
        mBlnResult = My.Computer.FileSystem.DirectoryExists(mStrLogPath)
        If mBlnResult = False Then
            ' 存在しない場合は作成する
            My.Computer.FileSystem.CreateDirectory(mStrLogPath)
        End If

        ' ログファイルパス生成
        mStrLogPath = My.Computer.FileSystem.CombinePath(mStrLogPath, pFileName)
        ' ログファイルの存在チェック
        mBlnResult = My.Computer.FileSystem.FileExists(mStrLogPath)
        ' A new file gets a header with counter 00000, which GetPutLineCount reads as 0, so the
        ' first entry lands in slot 1, record 2.
        If mBlnResult = False Then
            '存在しない場合はログ形式ファイル作成のため、ヘッダーイメージに書込
            mStcLogHeader.strH_Counter = Format(0, "00000")
            mStcLogHeader.strH_Crlf = vbCrLf

            Dim intFilePath_NO As Integer = FreeFile()
            ' Every open uses the same record length, so this FilePut writes the header as record
            ' 1.
            FileOpen(intFilePath_NO, mStrLogPath, OpenMode.Random, OpenAccess.Write, OpenShare.Default, REC_COUNT)
            FilePut(intFilePath_NO, mStcLogHeader)
            FileClose(intFilePath_NO)

            'クリア
            mStcLogHeader = New stcLogHeader

        End If

        Return mStrLogPath

    End Function

    ''' --------------------------------------------------
    ''' <summary>
    '''     ログファイルの現況行数を取得（番号）
    ''' </summary>
    ''' <param name="pFilePath">ログファイルのパス</param>
    ''' <returns>行数</returns>
    ''' <remarks></remarks>
    ''' --------------------------------------------------
    Private Function GetPutLineCount(ByVal pFilePath As String) As Integer
        Dim ReturnLineCount As Integer = 0
        Dim stcLogHeaderW As New stcLogHeader
        Dim intFilePath_NO As Integer

        Try
            intFilePath_NO = FreeFile()
            FileOpen(intFilePath_NO, pFilePath, OpenMode.Random, OpenAccess.Read, OpenShare.Default, REC_COUNT)

            'ログヘッダ情報を取得する(カウントを取得)
            FileGet(intFilePath_NO, stcLogHeaderW, 1)
            FileClose(intFilePath_NO)
            ' CInt of the five-digit counter, for example 00042 gives 42. An unreadable file or
            ' header falls to the Catch and yields 0, which restarts writing at slot 1.
            ReturnLineCount = CInt(stcLogHeaderW.strH_Counter)

        Catch ex As Exception
            ReturnLineCount = 0
            FileClose(intFilePath_NO)
        End Try
        Return ReturnLineCount

    End Function

    ''' --------------------------------------------------
    ''' <summary>
    '''     ログファイルの書き込み
    ''' </summary>
    ''' <param name="pKbn">区分</param>
    ''' <param name="pLogMessage">ログ内容</param>
    ''' <returns>0：正常、9：書込エラー</returns>
    ''' <remarks></remarks>
    ''' --------------------------------------------------
    Public Function WriteLogString(ByVal pKbn As Integer, ByVal pLogMessage As String) As Integer
        Dim intFilePath_NO As Integer           'ファイル番号（LOGDATA用）
        Dim intRtn As Integer                   '戻り値
        Dim lngLogCnt As Integer                '行数
        Dim lngPutLogCnt As Integer             '書込位置
        Dim LogWrite As New stcLogBody          'ログ書込項目
        Dim LogHeader As New stcLogHeader       'ログヘッダ項目
        Dim mRtnVal As Integer = 0

        Try
            'トレースログ格納番号の取得
            lngLogCnt = GetPutLineCount(mLogFilePath)
            ' Zero or a negative count starts at slot 1.
            If lngLogCnt <= 0 Then
                lngPutLogCnt = 1
            Else
                'トレースログ格納行数+1をセット（次の行数）
                lngPutLogCnt = lngLogCnt + 1
            End If

            '5000行目を超えたら set 1
            If lngPutLogCnt > TRCLOG_MAX Then
                ' Example: a counter of 5000 gives 5001, which wraps to 1, so record 2 is
                ' overwritten next.
                lngPutLogCnt = 1
            End If

            'ヘッダーの内容を構成
            LogHeader.strH_Counter = Format(lngPutLogCnt, "00000")
            LogHeader.strH_Filler = Space(272)
            LogHeader.strH_Crlf = vbCrLf

            'ログデータ情報の生成
            LogWrite.strB_DateTime = Format(Now, "yyyy/MM/dd HH:mm:ss")
            LogWrite.strB_Split1 = SPLIT_CHAR
            ' The fixed-length field holds one character, so a multi-digit value keeps only its
            ' first character (12 is stored as 1); messages longer than 255 characters are cut in
            ' the same way.
            LogWrite.strB_Kbn = pKbn.ToString
            LogWrite.strB_Split2 = SPLIT_CHAR
            LogWrite.strB_Body = pLogMessage
            LogWrite.strB_Crlf = vbCrLf

            'ディレクトリ,ファイル名
            intFilePath_NO = FreeFile()
            ' The header and the entry are written in one open, header first. The header records
            ' this slot as the last one written, so the next call continues after it.
            FileOpen(intFilePath_NO, mLogFilePath, OpenMode.Random, OpenAccess.ReadWrite, OpenShare.Default, REC_COUNT)

            'ヘッダーを更新  [引数 FileNumber,Data,RecordNumber]
            FilePut(intFilePath_NO, LogHeader, 1)
            'ログ書込 [引数 FileNumber,Data,RecordNumber]
            FilePut(intFilePath_NO, LogWrite, lngPutLogCnt + 1)
            FileClose(intFilePath_NO)

        Catch ex As Exception
            ' 9 covers any failure to read the header or to open or write the file.
            mRtnVal = 9
            ' The file number is closed on this path too, so that the file is not left open.
            Try
                FileClose(intFilePath_NO)
            Catch
            End Try
        End Try

        Return mRtnVal

    End Function

    '構造体（ログ書込項目用）
    Private Structure stcLogBody
        <VBFixedString(19)> Public strB_DateTime As String '発生日付・日時
        <VBFixedString(1)> Public strB_Split1 As String '分離タグ
        <VBFixedString(1)> Public strB_Kbn As String '区分
        <VBFixedString(1)> Public strB_Split2 As String '分離タグ
        <VBFixedString(255)> Public strB_Body As String 'ログ内容
        <VBFixedString(2)> Public strB_Crlf As String '改行コード
    End Structure

    '構造体（ログのヘッダー項目用）
    Private Structure stcLogHeader
        <VBFixedString(5)> Public strH_Counter As String '行数カウンタ
        <VBFixedString(272)> Public strH_Filler As String 'フィラー
        <VBFixedString(2)> Public strH_Crlf As String '改行コード
    End Structure

End Class
