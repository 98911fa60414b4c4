''' -----------------------------------------------------------------------------
''' Project	 : FLNSetupTool
''' Class	 : mdiVersion
''' 
''' -----------------------------------------------------------------------------
''' <summary>
''' バージョン表示の実装クラスです。
''' </summary>
''' <remarks>
''' </remarks>
''' -----------------------------------------------------------------------------
Public NotInheritable Class mdiVersion
    Inherits System.Windows.Forms.Form

    '------------------------------------------------------------------------------
    'クラス内定数定義
    '------------------------------------------------------------------------------
    Private Const cModuleName As String = "mdiVersion"              'モジュール名

    ''' <summary>
    ''' Text of the log entry that the Disposed handler writes at level 1, so every teardown of this
    ''' form is logged once.
    ''' </summary>
    Private Const C_LOGMSG_CLOSE_S As String = "ﾊﾞｰｼﾞｮﾝ画面を終了します。"

    '-----------------------------------------------------------------------------------
    ''' <summary>
    ''' mdiVersion内でのイベント処理(Disposed)です。
    ''' </summary>
    ''' <param name="sender">対象となるオブジェクト</param>
    ''' <param name="e">イベントの引数</param>
    ''' <remarks></remarks>
    '-----------------------------------------------------------------------------------
    Private Sub mdiVersion_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        'LOG出力
        GclsLogOutput.WriteLogString(1, C_LOGMSG_CLOSE_S)

        ' Once the form is disposed, the shared GbDispVersion flag is always False, whatever its
        ' earlier value or however the form was closed.
        If GbDispVersion = True Then
            GbDispVersion = False
        End If
    End Sub

    '-----------------------------------------------------------------------------------
    ''' <summary>
    ''' mdiVersionのロード処理です。
    ''' </summary>
    ''' <param name="sender">対象となるオブジェクト</param>
    ''' <param name="e">イベントの引数</param>
    ''' <remarks></remarks>
    '-----------------------------------------------------------------------------------
    Private Sub mdiVersion_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The product name and version come from the assembly's metadata, not from fixed text
        ' here.
        lblProductName.Text = My.Application.Info.Title
        lblVersion.Text = String.Format("Version {0}", My.Application.Info.Version.ToString)

        ' Unlike the other labels, this text is fixed in code.
        lblCopyright.Text = "本ソフトウェアは、競輪の補助金を受けて製作しました。"

        'フオーム表示位置指定 -->親の中央
        Me.StartPosition = FormStartPosition.Manual
        ' Centres the form in the parent's client area and needs Me.Parent to be set. For example,
        ' a client area of 801x600 and a form of 300x200 gives (250.5, 200); CInt rounds half to
        ' even, so the form goes at (250, 200).
        Me.Location = New System.Drawing.Point(CInt((Me.Parent.ClientSize.Width - Me.Width) / 2), CInt((Me.Parent.ClientSize.Height - Me.Height) / 2))

    End Sub

    '-----------------------------------------------------------------------------------
    ''' <summary>
    ''' mdiVersion内でのイベント処理(OKボタンの押下時)です。<br></br>
    ''' </summary>
    ''' <param name="sender">対象となるオブジェクト</param>
    ''' <param name="e">イベントの引数</param>
    ''' <remarks></remarks>
    '-----------------------------------------------------------------------------------
    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' For a form opened with Show, Close also disposes it, which runs the Disposed handler
        ' above.
        Me.Close()

    End Sub
End Class
