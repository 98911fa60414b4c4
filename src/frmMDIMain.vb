'****************************************************************************************
'*** Screen Class Module
'*** Project Name      :FL-net Ver3.00 設定ツール
'*** Form Name         : frmMDIMain
'*** Explanation       : 
'***                    本システムのメイン画面。画面表示時にﾉｰﾄﾞ検索画面を表示し、
'***                    メニューから各設定画面を呼び出す。
'
'*** Initial Release  :2011.10.20
'****************************************************************************************
Public Class frmMDIMain
    '================================================= 定数定義 ====================================================
    Const cModuleName As String = "frmMDIMain"
    '================================================= コールバック関数・イベントハンドラメソッド定義 =============

    ''' <summary>
    ''' 本システムのメインフォームがLoadされる際に発生するイベント
    ''' メニューを無効にし、ノード検索画面を表示する
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmMDIMain_Load( _
        ByVal sender As System.Object, ByVal e As System.EventArgs) _
                Handles MyBase.Load

        ' Called with False before any child form exists, so the menu state is set before the node
        ' search screen appears. Nothing in this class calls it with True, so any re-enabling must
        ' come from outside this class.
        Call SetEnabledMenu(False)

        '子画面(ノード検索)が起動していない場合
        If GbDispNodeList = False Then
            ' mnuNodeList_Click checks the same GbDispNodeList flag. Setting it here makes a later
            ' menu click activate this instance instead of opening a second one.
            GbDispNodeList = True
            Dim NodeList As New mdiNodeList()
            ' MdiParent is assigned before Show so the node search window opens inside this main
            ' frame rather than as a separate top-level window.
            NodeList.MdiParent = Me
            NodeList.Show()
        End If

        ' This entry is written after the child is shown. Unlike the menu handlers, this Load
        ' handler has no Try, so an exception from SetEnabledMenu or the child form is not logged
        ' here.
        GclsLogOutput.WriteLogString(ENUM_LOGMSG_LEVEL.eInformation, "システム起動しました。")

    End Sub

    ''' <summary>
    ''' システム終了ボタンのClickイベント
    ''' アプリケーションを終了する
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub mnuQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuQuit.Click

        ' While GboolExecFlg is True, the quit menu does nothing: no dialog and no log entry. When
        ' it is False, Me.Close() raises FormClosing below, which asks for confirmation.
        If GboolExecFlg = True Then
            Exit Sub
        End If

        ' The final decision and the shutdown log entry are made in frmMDIMain_FormClosing, not
        ' here.
        Me.Close()

    End Sub

    ''' <summary>
    ''' フォームClosingイベント
    ''' 終了ダイアログを表示する
    ''' 
    ''' </summary>
    ''' <param name="sender">オブジェクト</param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmMDIMain_FormClosing(ByVal sender As Object, _
                  ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Holds the Integer returned by Fnc_DspMsgBox, which is compared against
        ' ENUM_MESSAGE_RETURN.eNo below.
        Dim result As Integer

        ' FormClosing is raised for every way of closing the form, including the title bar close
        ' button. This check therefore repeats the one in mnuQuit_Click to block closes that do
        ' not come through the menu, and no dialog is shown while the flag is True.
        If GboolExecFlg = True Then
            e.Cancel = True
            Exit Sub
        End If

        ' The button, icon and default-button options are combined with Or into a single style
        ' argument.
        result = Fnc_DspMsgBox("", ENUM_BTN_COMBINATION.eYesNo Or ENUM_ICON_OPTION.eQuestionIcon Or ENUM_BUTTON_DEFAULT.etDefaultButton2, "終了してよろしいですか？", "", "", Me.Text)

        ' Only eNo cancels the close. Any other value returned lets the close go ahead and writes
        ' the shutdown log entry.
        If result = ENUM_MESSAGE_RETURN.eNo Then
            e.Cancel = True
        Else
            '終了処理
            GclsLogOutput.WriteLogString(ENUM_LOGMSG_LEVEL.eInformation, "システム終了します。")

        End If

    End Sub

    ''' <summary>
    ''' ノード検索Click
    ''' ノード検索を呼び出す
    ''' </summary>
    ''' <param name="sender">オブジェクト</param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub mnuNodeList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNodeList.Click
        ' Evaluates to "frmMDIMain.mnuNodeList_Click" and prefixes the exception message in the
        ' error log, so the entry shows which handler failed.
        Const csTHIS_METHOD_NAME As String = cModuleName & "." & "mnuNodeList_Click"

        ' Any exception from creating, showing or activating the form is caught and only logged at
        ' error level, so the user sees no message from this handler.
        Try
            'ノード検索画面が起動していない場合、画面を開く
            If GbDispNodeList = False Then
                ' The flag is set before the form is constructed. If the constructor or Show
                ' throws, the catch below logs it and the flag stays True, so later clicks take
                ' the activate branch.
                GbDispNodeList = True
                Dim oNodeList As New mdiNodeList()
                oNodeList.MdiParent = Me
                oNodeList.Show()

                ' This entry is logged only on the branch that creates a new window. The other
                ' branch writes its own entry.
                GclsLogOutput.WriteLogString(ENUM_LOGMSG_LEVEL.eInformation, "ﾉｰﾄﾞ検索画面を表示しました。")

                'すでに起動している場合、画面を一番上に表示する
            Else
                ' サブフォーム全体をループして、対象画面を探します
                For Each ofrmChild As Form In Me.MdiChildren
                    ' 対象画面の場合
                    If ofrmChild.Name = "mdiNodeList" Then
                        ' 対象画面をアクティブにしてウィンドウを最前面に表示
                        ofrmChild.Activate()
                        ' Exit For stops at the first child whose Name matches, so at most one
                        ' window is activated even if several children share that name.
                        Exit For
                    End If
                Next ofrmChild

                ' This entry is written after the loop whether or not a child named "mdiNodeList"
                ' was found, so the entry alone does not show that a window was activated.
                GclsLogOutput.WriteLogString(ENUM_LOGMSG_LEVEL.eInformation, "ﾉｰﾄﾞ検索画面を最前面に表示しました。")

            End If

        Catch ex As Exception
            GclsLogOutput.WriteLogString(ENUM_LOGMSG_LEVEL.eError, csTHIS_METHOD_NAME & " " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' IO割付設定Click
    ''' IO割付設定を呼び出す
    ''' </summary>
    ''' <param name="sender">オブジェクト</param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub mnuIOAssign_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuIOAssign.Click
        ' Evaluates to "frmMDIMain.mnuIOAssign_Click". The handler follows the same
        ' open-or-activate pattern as mnuNodeList_Click, driven by GbDispIOAssign.
        Const csTHIS_METHOD_NAME As String = cModuleName & "." & "mnuIOAssign_Click"

        Try
            'IO割付設定画面が起動していない場合、画面を開く
            If GbDispIOAssign = False Then
                ' GbDispIOAssign is the only guard against opening a second IO assignment window.
                ' The else branch relies on the new form's Name being exactly "mdiIOAssign" to
                ' find it again.
                GbDispIOAssign = True
                Dim oIOAssign As New mdiIOAssign()
                oIOAssign.MdiParent = Me
                oIOAssign.Show()
                GclsLogOutput.WriteLogString(ENUM_LOGMSG_LEVEL.eInformation, "IO割付設定画面を表示しました。")

            Else
                ' サブフォーム全体をループして、対象画面を探します
                For Each ofrmChild As Form In Me.MdiChildren
                    ' 対象画面の場合
                    If ofrmChild.Name = "mdiIOAssign" Then
                        ' 対象画面をアクティブにしてウィンドウを最前面に表示
                        ofrmChild.Activate()
                        ' Leaves the loop after the first match, so at most one child is
                        ' activated.
                        Exit For
                    End If
                Next ofrmChild

                GclsLogOutput.WriteLogString(ENUM_LOGMSG_LEVEL.eInformation, "IO割付設定画面を最前面に表示しました。")
            End If

        Catch ex As Exception
            GclsLogOutput.WriteLogString(ENUM_LOGMSG_LEVEL.eError, csTHIS_METHOD_NAME & " " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' ｺﾝﾌｨｷﾞｭﾚｰｼｮﾝ設定Click
    ''' ｺﾝﾌｨｷﾞｭﾚｰｼｮﾝ設定を呼び出す
    ''' </summary>
    ''' <param name="sender">オブジェクト</param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub mnuConfig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuConfig.Click
        ' Evaluates to "frmMDIMain.mnuConfig_Click" for the error log entry written in the catch
        ' below.
        Const csTHIS_METHOD_NAME As String = cModuleName & "." & "mnuConfig_Click"

        Try
            'ｺﾝﾌｨｷﾞｭﾚｰｼｮﾝ設定画面が起動していない場合、画面を開く
            If GbDispConfig = False Then
                ' The flag is set before construction, as in the other handlers. A failure in the
                ' mdiConfig constructor or in Show leaves GbDispConfig True, and the failure is
                ' only logged.
                GbDispConfig = True
                Dim oConfig As New mdiConfig()
                oConfig.MdiParent = Me
                oConfig.Show()
                GclsLogOutput.WriteLogString(ENUM_LOGMSG_LEVEL.eInformation, "ｺﾝﾌｨｷﾞｭﾚｰｼｮﾝ設定画面を表示しました。")

            Else
                ' サブフォーム全体をループして、対象画面を探します
                For Each ofrmChild As Form In Me.MdiChildren
                    ' 対象画面の場合
                    If ofrmChild.Name = "mdiConfig" Then
                        ' 対象画面をアクティブにしてウィンドウを最前面に表示
                        ofrmChild.Activate()
                        Exit For
                    End If
                Next ofrmChild
                ' Logged after the search loop regardless of whether a child named "mdiConfig" was
                ' activated.
                GclsLogOutput.WriteLogString(ENUM_LOGMSG_LEVEL.eInformation, "ｺﾝﾌｨｷﾞｭﾚｰｼｮﾝ設定画面を最前面に表示しました。")

            End If

        Catch ex As Exception
            GclsLogOutput.WriteLogString(ENUM_LOGMSG_LEVEL.eError, csTHIS_METHOD_NAME & " " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' 汎用ｺﾏﾝﾄﾞ送受信Click
    ''' 汎用ｺﾏﾝﾄﾞ送受信を呼び出す
    ''' </summary>
    ''' <param name="sender">オブジェクト</param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub mnuSendRecive_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSendRecive.Click
        ' Evaluates to "frmMDIMain.mnuSendRecive_Click". The spelling must match the handler name
        ' for the log entry to point at the right method.
        Const csTHIS_METHOD_NAME As String = cModuleName & "." & "mnuSendRecive_Click"

        Try
            '汎用ｺﾏﾝﾄﾞ送受信画面が起動していない場合、画面を開く
            If GbDispSendRecive = False Then
                ' GbDispSendRecive decides between creating mdiSendRecive and searching
                ' MdiChildren for a child whose Name is "mdiSendRecive".
                GbDispSendRecive = True
                Dim oSendRecive As New mdiSendRecive()
                oSendRecive.MdiParent = Me
                oSendRecive.Show()
                GclsLogOutput.WriteLogString(ENUM_LOGMSG_LEVEL.eInformation, "汎用ｺﾏﾝﾄﾞ送受信画面を表示しました。")

            Else
                ' サブフォーム全体をループして、対象画面を探します
                For Each ofrmChild As Form In Me.MdiChildren
                    ' 対象画面の場合
                    If ofrmChild.Name = "mdiSendRecive" Then
                        ' 対象画面をアクティブにしてウィンドウを最前面に表示
                        ofrmChild.Activate()
                        ' Stops after activating the first matching child.
                        Exit For
                    End If
                Next ofrmChild
                GclsLogOutput.WriteLogString(ENUM_LOGMSG_LEVEL.eInformation, "汎用ｺﾏﾝﾄﾞ送受信画面を最前面に表示しました。")

            End If

        Catch ex As Exception
            GclsLogOutput.WriteLogString(ENUM_LOGMSG_LEVEL.eError, csTHIS_METHOD_NAME & " " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' ｺﾓﾝﾒﾓﾘ割付状況Click
    ''' ｺﾓﾝﾒﾓﾘ割付状況を呼び出す
    ''' </summary>
    ''' <param name="sender">オブジェクト</param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub mnuComAssign_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuComAssign.Click
        ' Evaluates to "frmMDIMain.mnuComAssign_Click" for the error log.
        Const csTHIS_METHOD_NAME As String = cModuleName & "." & "mnuComAssign_Click"

        Try
            'ｺﾓﾝﾒﾓﾘ割付状況画面が起動していない場合、画面を開く
            If GbDispComAssign = False Then
                ' The flag is named GbDispComAssign, but the child created here is
                ' mdiDispComAssign, and the else branch searches for the Name "mdiDispComAssign",
                ' not "mdiComAssign".
                GbDispComAssign = True
                Dim oDispComAssign As New mdiDispComAssign()
                oDispComAssign.MdiParent = Me
                oDispComAssign.Show()
                GclsLogOutput.WriteLogString(ENUM_LOGMSG_LEVEL.eInformation, "ｺﾓﾝﾒﾓﾘ割付状況画面を表示しました。")

            Else
                ' サブフォーム全体をループして、対象画面を探します
                For Each ofrmChild As Form In Me.MdiChildren
                    ' 対象画面の場合
                    If ofrmChild.Name = "mdiDispComAssign" Then
                        ' 対象画面をアクティブにしてウィンドウを最前面に表示
                        ofrmChild.Activate()
                        Exit For
                    End If
                Next ofrmChild
                ' Logged after the loop whether or not a matching child was found.
                GclsLogOutput.WriteLogString(ENUM_LOGMSG_LEVEL.eInformation, "ｺﾓﾝﾒﾓﾘ割付状況画面を最前面に表示しました。")

            End If

        Catch ex As Exception
            GclsLogOutput.WriteLogString(ENUM_LOGMSG_LEVEL.eError, csTHIS_METHOD_NAME & " " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' ﾊﾞｰｼﾞｮﾝClick
    ''' ﾊﾞｰｼﾞｮﾝを呼び出す
    ''' </summary>
    ''' <param name="sender">オブジェクト</param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub mnuVersion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuVersion.Click
        ' Evaluates to "frmMDIMain.mnuVersion_Click" for the error log.
        Const csTHIS_METHOD_NAME As String = cModuleName & "." & "mnuVersion_Click"

        Try
            'ﾊﾞｰｼﾞｮﾝ画面が起動していない場合、画面を開く
            If GbDispVersion = False Then
                ' Uses the same open-once pattern, so repeated clicks on the version menu bring
                ' the existing mdiVersion window forward instead of stacking copies.
                GbDispVersion = True
                Dim oVersion As New mdiVersion()
                oVersion.MdiParent = Me
                oVersion.Show()
                GclsLogOutput.WriteLogString(ENUM_LOGMSG_LEVEL.eInformation, "ﾊﾞｰｼﾞｮﾝ画面を表示しました。")

            Else
                ' サブフォーム全体をループして、対象画面を探します
                For Each ofrmChild As Form In Me.MdiChildren
                    ' 対象画面の場合
                    If ofrmChild.Name = "mdiVersion" Then
                        ' 対象画面をアクティブにしてウィンドウを最前面に表示
                        ofrmChild.Activate()
                        Exit For
                    End If
                Next ofrmChild
                GclsLogOutput.WriteLogString(ENUM_LOGMSG_LEVEL.eInformation, "ﾊﾞｰｼﾞｮﾝ画面を最前面に表示しました。")

            End If

        Catch ex As Exception
            ' Only ex.Message is logged, so the stack trace and any inner exception are not
            ' recorded.
            GclsLogOutput.WriteLogString(ENUM_LOGMSG_LEVEL.eError, csTHIS_METHOD_NAME & " " & ex.Message)
        End Try


    End Sub

End Class

''' <summary>
''' ノード検索中に発生するエラー(主に読込インターフェースエラー発生時)
''' </summary>
''' <remarks></remarks>
Public Class NodeListErrException
    Inherits ApplicationException

    '元発生させたのエラーコード
    Public OrgResult As Integer

    ''' <summary>
    ''' Passes the message to ApplicationException and keeps the caller's return code in OrgResult,
    ''' so one caught object carries both the text and the code.
    ''' </summary>
    Sub New(ByVal Rtc As Integer, ByVal Message As String)
        MyBase.New(Message)
        OrgResult = Rtc
    End Sub

    ''' <summary>
    ''' Same as the two-argument form, but InnerEx becomes InnerException, so the original failure
    ''' is kept when this is thrown from inside a Catch.
    ''' </summary>
    Sub New(ByVal Rtc As Integer, ByVal Message As String, ByVal InnerEx As Exception)
        MyBase.New(Message, InnerEx)
        OrgResult = Rtc
    End Sub

End Class

''' <summary>
''' ノード検索停止(モーダルダイアログOKボタン押下時)
''' </summary>
''' <remarks></remarks>
Public Class StopCheckNodeException
    Inherits ApplicationException

    '元発生させたのエラーコード
    Public OrgResult As Integer

    ''' <summary>
    ''' Has the same shape as NodeListErrException. A Catch can tell the two apart only by type,
    ''' since both expose the same OrgResult field.
    ''' </summary>
    Sub New(ByVal Rtc As Integer, ByVal Message As String)
        MyBase.New(Message)
        OrgResult = Rtc
    End Sub

    ''' <summary>
    ''' Keeps InnerEx as the InnerException alongside the return code.
    ''' </summary>
    Sub New(ByVal Rtc As Integer, ByVal Message As String, ByVal InnerEx As Exception)
        MyBase.New(Message, InnerEx)
        OrgResult = Rtc
    End Sub

End Class

''' <summary>
''' トークン保持時間始動時間入力チェックエラー
''' </summary>
''' <remarks></remarks>
Public Class ChkStartTokenHoldTimeException
    Inherits ApplicationException

    '元発生させたのエラーコード
    Public OrgResult As Integer

    ''' <summary>
    ''' Message goes to the base class, and Rtc is stored unchanged in OrgResult with no range
    ''' check.
    ''' </summary>
    Sub New(ByVal Rtc As Integer, ByVal Message As String)
        MyBase.New(Message)
        OrgResult = Rtc
    End Sub

    ''' <summary>
    ''' The three-argument form preserves the wrapped exception for the handler.
    ''' </summary>
    Sub New(ByVal Rtc As Integer, ByVal Message As String, ByVal InnerEx As Exception)
        MyBase.New(Message, InnerEx)
        OrgResult = Rtc
    End Sub

End Class

''' <summary>
''' トークン保持時間停止時間入力チェックエラー
''' </summary>
''' <remarks></remarks>
Public Class ChkStopTokenHoldTimeException
    Inherits ApplicationException

    '元発生させたのエラーコード
    Public OrgResult As Integer

    ''' <summary>
    ''' Stores Rtc in OrgResult. Zero or negative codes are accepted as given.
    ''' </summary>
    Sub New(ByVal Rtc As Integer, ByVal Message As String)
        MyBase.New(Message)
        OrgResult = Rtc
    End Sub

    ''' <summary>
    ''' Wraps InnerEx so the underlying error stays reachable through InnerException.
    ''' </summary>
    Sub New(ByVal Rtc As Integer, ByVal Message As String, ByVal InnerEx As Exception)
        MyBase.New(Message, InnerEx)
        OrgResult = Rtc
    End Sub

End Class

''' <summary>
''' データ収集リスト開始ノード入力チェックエラー
''' </summary>
''' <remarks></remarks>
Public Class ChkStartSendDataLogException
    Inherits ApplicationException

    '元発生させたのエラーコード
    Public OrgResult As Integer

    ''' <summary>
    ''' Uses the same two-field pattern as the other exception types: message in the base class,
    ''' code in OrgResult.
    ''' </summary>
    Sub New(ByVal Rtc As Integer, ByVal Message As String)
        MyBase.New(Message)
        OrgResult = Rtc
    End Sub

    ''' <summary>
    ''' The inner exception is passed straight to the ApplicationException constructor.
    ''' </summary>
    Sub New(ByVal Rtc As Integer, ByVal Message As String, ByVal InnerEx As Exception)
        MyBase.New(Message, InnerEx)
        OrgResult = Rtc
    End Sub

End Class

''' <summary>
''' データ収集リスト停止ノード入力チェックエラー
''' </summary>
''' <remarks></remarks>
Public Class ChkStopSendDataLogException
    Inherits ApplicationException

    '元発生させたのエラーコード
    Public OrgResult As Integer

    ''' <summary>
    ''' OrgResult is a public field, so a handler can read or overwrite the code after catching.
    ''' </summary>
    Sub New(ByVal Rtc As Integer, ByVal Message As String)
        MyBase.New(Message)
        OrgResult = Rtc
    End Sub

    ''' <summary>
    ''' Keeps both the return code and the wrapped cause.
    ''' </summary>
    Sub New(ByVal Rtc As Integer, ByVal Message As String, ByVal InnerEx As Exception)
        MyBase.New(Message, InnerEx)
        OrgResult = Rtc
    End Sub

End Class

''' <summary>
''' IO登録対象ノードが存在しないエラー
''' </summary>
''' <remarks></remarks>
Public Class IO_SelNodeZeroException
    Inherits ApplicationException

    '元発生させたのエラーコード
    Public OrgResult As Integer

    ''' <summary>
    ''' The base class holds the message, and OrgResult holds Rtc exactly as passed.
    ''' </summary>
    Sub New(ByVal Rtc As Integer, ByVal Message As String)
        MyBase.New(Message)
        OrgResult = Rtc
    End Sub

    ''' <summary>
    ''' Preserves InnerEx when rethrowing a lower-level failure as this type.
    ''' </summary>
    Sub New(ByVal Rtc As Integer, ByVal Message As String, ByVal InnerEx As Exception)
        MyBase.New(Message, InnerEx)
        OrgResult = Rtc
    End Sub

End Class

''' <summary>
''' IO登録時IO容量オーバーエラー
''' </summary>
''' <remarks></remarks>
Public Class IO_SelNodeOverException
    Inherits ApplicationException

    '元発生させたのエラーコード
    Public OrgResult As Integer

    ''' <summary>
    ''' Stores the return code unchanged alongside the message.
    ''' </summary>
    Sub New(ByVal Rtc As Integer, ByVal Message As String)
        MyBase.New(Message)
        OrgResult = Rtc
    End Sub

    ''' <summary>
    ''' Wraps the original exception as InnerException.
    ''' </summary>
    Sub New(ByVal Rtc As Integer, ByVal Message As String, ByVal InnerEx As Exception)
        MyBase.New(Message, InnerEx)
        OrgResult = Rtc
    End Sub

End Class

''' <summary>
''' 指定したファイルが存在しないエラー
''' </summary>
''' <remarks></remarks>
Public Class IO_NoFindFileException
    Inherits ApplicationException

    '元発生させたのエラーコード
    Public OrgResult As Integer

    ''' <summary>
    ''' Message and code are stored separately, so a caller can branch on OrgResult without parsing
    ''' the text.
    ''' </summary>
    Sub New(ByVal Rtc As Integer, ByVal Message As String)
        MyBase.New(Message)
        OrgResult = Rtc
    End Sub

    ''' <summary>
    ''' Keeps InnerEx as the cause.
    ''' </summary>
    Sub New(ByVal Rtc As Integer, ByVal Message As String, ByVal InnerEx As Exception)
        MyBase.New(Message, InnerEx)
        OrgResult = Rtc
    End Sub

End Class

''' <summary>
''' CSV読込時キャンセル押下時エラー
''' </summary>
''' <remarks></remarks>
Public Class IO_ReadCSVCancelException
    Inherits ApplicationException

    '元発生させたのエラーコード
    Public OrgResult As Integer

    ''' <summary>
    ''' Stores Rtc in OrgResult. No value is required, and any Integer is kept as given.
    ''' </summary>
    Sub New(ByVal Rtc As Integer, ByVal Message As String)
        MyBase.New(Message)
        OrgResult = Rtc
    End Sub

    ''' <summary>
    ''' Passes InnerEx to the base class so the original exception is not lost.
    ''' </summary>
    Sub New(ByVal Rtc As Integer, ByVal Message As String, ByVal InnerEx As Exception)
        MyBase.New(Message, InnerEx)
        OrgResult = Rtc
    End Sub

End Class

''' <summary>
''' 割付 参照アドレスが重複する場合のエラー
''' </summary>
''' <remarks></remarks>
Public Class IO_AdressOverlapException
    Inherits ApplicationException

    '元発生させたのエラーコード
    Public OrgResult As Integer

    ''' <summary>
    ''' The message goes to ApplicationException, and the code goes into OrgResult.
    ''' </summary>
    Sub New(ByVal Rtc As Integer, ByVal Message As String)
        MyBase.New(Message)
        OrgResult = Rtc
    End Sub

    ''' <summary>
    ''' Keeps the wrapped exception reachable through InnerException.
    ''' </summary>
    Sub New(ByVal Rtc As Integer, ByVal Message As String, ByVal InnerEx As Exception)
        MyBase.New(Message, InnerEx)
        OrgResult = Rtc
    End Sub

End Class

''' <summary>
''' ｺﾏﾝﾄﾞ受信時エラー
''' </summary>
''' <remarks></remarks>
Public Class CommandRecvErrException
    Inherits ApplicationException

    '元発生させたのエラーコード
    Public OrgResult As Integer

    ''' <summary>
    ''' Stores the return code given by the caller together with the message.
    ''' </summary>
    Sub New(ByVal Rtc As Integer, ByVal Message As String)
        MyBase.New(Message)
        OrgResult = Rtc
    End Sub

    ''' <summary>
    ''' Preserves the underlying exception as InnerException.
    ''' </summary>
    Sub New(ByVal Rtc As Integer, ByVal Message As String, ByVal InnerEx As Exception)
        MyBase.New(Message, InnerEx)
        OrgResult = Rtc
    End Sub

End Class

''' <summary>
''' 不適切な入力チェックエラー
''' </summary>
''' <remarks></remarks>
Public Class InputValueErrException
    Inherits ApplicationException

    '元発生させたのエラーコード
    Public OrgResult As Integer

    ''' <summary>
    ''' Message and Rtc are kept separately, as in every exception class here.
    ''' </summary>
    Sub New(ByVal Rtc As Integer, ByVal Message As String)
        MyBase.New(Message)
        OrgResult = Rtc
    End Sub

    ''' <summary>
    ''' Wraps InnerEx alongside the return code.
    ''' </summary>
    Sub New(ByVal Rtc As Integer, ByVal Message As String, ByVal InnerEx As Exception)
        MyBase.New(Message, InnerEx)
        OrgResult = Rtc
    End Sub

End Class

''' <summary>
''' IOメモリへのセットエラー(主にIO容量オーバー時に発生)
''' </summary>
''' <remarks></remarks>
Public Class IO_SetCommandErrException
    Inherits ApplicationException

    '元発生させたのエラーコード
    Public OrgResult As Integer

    ''' <summary>
    ''' Stores Rtc unchanged in OrgResult together with the message.
    ''' </summary>
    Sub New(ByVal Rtc As Integer, ByVal Message As String)
        MyBase.New(Message)
        OrgResult = Rtc
    End Sub

    ''' <summary>
    ''' Keeps InnerEx as the InnerException, so the lower-level failure that led to this error stays
    ''' available to the handler.
    ''' </summary>
    Sub New(ByVal Rtc As Integer, ByVal Message As String, ByVal InnerEx As Exception)
        MyBase.New(Message, InnerEx)
        OrgResult = Rtc
    End Sub

End Class
