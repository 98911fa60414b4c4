<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class mdiSendRecive
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(mdiSendRecive))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.txtSize = New System.Windows.Forms.TextBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.txtAddress = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.cmdSend = New System.Windows.Forms.Button
        Me.cmdOutputSD = New System.Windows.Forms.Button
        Me.cmdInputSD = New System.Windows.Forms.Button
        Me.txtSendData = New System.Windows.Forms.TextBox
        Me.cboCommand = New System.Windows.Forms.ComboBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.grpNodeInfo = New System.Windows.Forms.GroupBox
        Me.lblMinFrame = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.lblTokenHoldTime = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.lblCommon2Size = New System.Windows.Forms.Label
        Me.lblCommon2Adress = New System.Windows.Forms.Label
        Me.lblCommon1Size = New System.Windows.Forms.Label
        Me.lblCommon1Adress = New System.Windows.Forms.Label
        Me.lblVenderStyle = New System.Windows.Forms.Label
        Me.lblVenderName = New System.Windows.Forms.Label
        Me.lblNodeName = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.cboNodeNo = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.cmdClose = New System.Windows.Forms.Button
        Me.cmdOutputRD = New System.Windows.Forms.Button
        Me.txtReciveData = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog
        Me.SaveFileDialog = New System.Windows.Forms.SaveFileDialog
        Me.Panel1.SuspendLayout()
        Me.grpNodeInfo.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.txtSize)
        Me.Panel1.Controls.Add(Me.Label15)
        Me.Panel1.Controls.Add(Me.txtAddress)
        Me.Panel1.Controls.Add(Me.Label14)
        Me.Panel1.Controls.Add(Me.cmdSend)
        Me.Panel1.Controls.Add(Me.cmdOutputSD)
        Me.Panel1.Controls.Add(Me.cmdInputSD)
        Me.Panel1.Controls.Add(Me.txtSendData)
        Me.Panel1.Controls.Add(Me.cboCommand)
        Me.Panel1.Controls.Add(Me.Label12)
        Me.Panel1.Controls.Add(Me.Label11)
        Me.Panel1.Controls.Add(Me.grpNodeInfo)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(788, 320)
        Me.Panel1.TabIndex = 0
        '
        'txtSize
        '
        Me.txtSize.Location = New System.Drawing.Point(236, 180)
        Me.txtSize.MaxLength = 4
        Me.txtSize.Name = "txtSize"
        Me.txtSize.Size = New System.Drawing.Size(52, 19)
        Me.txtSize.TabIndex = 6
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(200, 184)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(35, 12)
        Me.Label15.TabIndex = 29
        Me.Label15.Text = "ｻｲｽﾞ:"
        '
        'txtAddress
        '
        Me.txtAddress.Location = New System.Drawing.Point(88, 180)
        Me.txtAddress.MaxLength = 8
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.Size = New System.Drawing.Size(68, 19)
        Me.txtAddress.TabIndex = 5
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(24, 184)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(65, 12)
        Me.Label14.TabIndex = 27
        Me.Label14.Text = "仮想ｱﾄﾞﾚｽ:"
        '
        'cmdSend
        '
        Me.cmdSend.Location = New System.Drawing.Point(668, 280)
        Me.cmdSend.Name = "cmdSend"
        Me.cmdSend.Size = New System.Drawing.Size(108, 36)
        Me.cmdSend.TabIndex = 10
        Me.cmdSend.Text = "送信(&S)"
        Me.cmdSend.UseVisualStyleBackColor = True
        '
        'cmdOutputSD
        '
        Me.cmdOutputSD.Location = New System.Drawing.Point(552, 280)
        Me.cmdOutputSD.Name = "cmdOutputSD"
        Me.cmdOutputSD.Size = New System.Drawing.Size(108, 36)
        Me.cmdOutputSD.TabIndex = 9
        Me.cmdOutputSD.Text = "送信データ出力"
        Me.cmdOutputSD.UseVisualStyleBackColor = True
        '
        'cmdInputSD
        '
        Me.cmdInputSD.Location = New System.Drawing.Point(436, 280)
        Me.cmdInputSD.Name = "cmdInputSD"
        Me.cmdInputSD.Size = New System.Drawing.Size(108, 36)
        Me.cmdInputSD.TabIndex = 8
        Me.cmdInputSD.Text = "送信データ取込"
        Me.cmdInputSD.UseVisualStyleBackColor = True
        '
        'txtSendData
        '
        Me.txtSendData.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtSendData.Location = New System.Drawing.Point(88, 212)
        Me.txtSendData.Multiline = True
        Me.txtSendData.Name = "txtSendData"
        Me.txtSendData.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtSendData.Size = New System.Drawing.Size(316, 92)
        Me.txtSendData.TabIndex = 7
        Me.txtSendData.Text = resources.GetString("txtSendData.Text")
        '
        'cboCommand
        '
        Me.cboCommand.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCommand.FormattingEnabled = True
        Me.cboCommand.Location = New System.Drawing.Point(88, 152)
        Me.cboCommand.Name = "cboCommand"
        Me.cboCommand.Size = New System.Drawing.Size(512, 20)
        Me.cboCommand.TabIndex = 4
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(24, 216)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(64, 44)
        Me.Label12.TabIndex = 3
        Me.Label12.Text = "送信ﾃﾞｰﾀ:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(FAﾘﾝｸ部のﾃﾞｰﾀ部)"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(48, 156)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(41, 12)
        Me.Label11.TabIndex = 2
        Me.Label11.Text = "ｺﾏﾝﾄﾞ:"
        '
        'grpNodeInfo
        '
        Me.grpNodeInfo.Controls.Add(Me.lblMinFrame)
        Me.grpNodeInfo.Controls.Add(Me.Label10)
        Me.grpNodeInfo.Controls.Add(Me.lblTokenHoldTime)
        Me.grpNodeInfo.Controls.Add(Me.Label9)
        Me.grpNodeInfo.Controls.Add(Me.lblCommon2Size)
        Me.grpNodeInfo.Controls.Add(Me.lblCommon2Adress)
        Me.grpNodeInfo.Controls.Add(Me.lblCommon1Size)
        Me.grpNodeInfo.Controls.Add(Me.lblCommon1Adress)
        Me.grpNodeInfo.Controls.Add(Me.lblVenderStyle)
        Me.grpNodeInfo.Controls.Add(Me.lblVenderName)
        Me.grpNodeInfo.Controls.Add(Me.lblNodeName)
        Me.grpNodeInfo.Controls.Add(Me.Label8)
        Me.grpNodeInfo.Controls.Add(Me.Label7)
        Me.grpNodeInfo.Controls.Add(Me.Label6)
        Me.grpNodeInfo.Controls.Add(Me.Label5)
        Me.grpNodeInfo.Controls.Add(Me.Label4)
        Me.grpNodeInfo.Controls.Add(Me.cboNodeNo)
        Me.grpNodeInfo.Controls.Add(Me.Label3)
        Me.grpNodeInfo.Controls.Add(Me.Label2)
        Me.grpNodeInfo.Controls.Add(Me.Label1)
        Me.grpNodeInfo.Location = New System.Drawing.Point(8, 8)
        Me.grpNodeInfo.Name = "grpNodeInfo"
        Me.grpNodeInfo.Size = New System.Drawing.Size(768, 132)
        Me.grpNodeInfo.TabIndex = 1
        Me.grpNodeInfo.TabStop = False
        Me.grpNodeInfo.Text = "ﾉｰﾄﾞ情報"
        '
        'lblMinFrame
        '
        Me.lblMinFrame.AutoSize = True
        Me.lblMinFrame.Location = New System.Drawing.Point(312, 108)
        Me.lblMinFrame.Name = "lblMinFrame"
        Me.lblMinFrame.Size = New System.Drawing.Size(17, 12)
        Me.lblMinFrame.TabIndex = 19
        Me.lblMinFrame.Text = "Z9"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(208, 108)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(107, 12)
        Me.Label10.TabIndex = 18
        Me.Label10.Text = "最小許容ﾌﾚｰﾑ間隔:"
        '
        'lblTokenHoldTime
        '
        Me.lblTokenHoldTime.AutoSize = True
        Me.lblTokenHoldTime.Location = New System.Drawing.Point(96, 108)
        Me.lblTokenHoldTime.Name = "lblTokenHoldTime"
        Me.lblTokenHoldTime.Size = New System.Drawing.Size(23, 12)
        Me.lblTokenHoldTime.TabIndex = 17
        Me.lblTokenHoldTime.Text = "ZZ9"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(16, 108)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(83, 12)
        Me.Label9.TabIndex = 16
        Me.Label9.Text = "ﾄｰｸﾝ監視時間:"
        '
        'lblCommon2Size
        '
        Me.lblCommon2Size.AutoSize = True
        Me.lblCommon2Size.Location = New System.Drawing.Point(668, 80)
        Me.lblCommon2Size.Name = "lblCommon2Size"
        Me.lblCommon2Size.Size = New System.Drawing.Size(29, 12)
        Me.lblCommon2Size.TabIndex = 15
        Me.lblCommon2Size.Text = "ZZZ9"
        '
        'lblCommon2Adress
        '
        Me.lblCommon2Adress.AutoSize = True
        Me.lblCommon2Adress.Location = New System.Drawing.Point(464, 80)
        Me.lblCommon2Adress.Name = "lblCommon2Adress"
        Me.lblCommon2Adress.Size = New System.Drawing.Size(29, 12)
        Me.lblCommon2Adress.TabIndex = 14
        Me.lblCommon2Adress.Text = "XXXX"
        '
        'lblCommon1Size
        '
        Me.lblCommon1Size.AutoSize = True
        Me.lblCommon1Size.Location = New System.Drawing.Point(264, 80)
        Me.lblCommon1Size.Name = "lblCommon1Size"
        Me.lblCommon1Size.Size = New System.Drawing.Size(23, 12)
        Me.lblCommon1Size.TabIndex = 13
        Me.lblCommon1Size.Text = "ZZ9"
        '
        'lblCommon1Adress
        '
        Me.lblCommon1Adress.AutoSize = True
        Me.lblCommon1Adress.Location = New System.Drawing.Point(80, 80)
        Me.lblCommon1Adress.Name = "lblCommon1Adress"
        Me.lblCommon1Adress.Size = New System.Drawing.Size(23, 12)
        Me.lblCommon1Adress.TabIndex = 12
        Me.lblCommon1Adress.Text = "XXX"
        '
        'lblVenderStyle
        '
        Me.lblVenderStyle.AutoSize = True
        Me.lblVenderStyle.Location = New System.Drawing.Point(464, 52)
        Me.lblVenderStyle.Name = "lblVenderStyle"
        Me.lblVenderStyle.Size = New System.Drawing.Size(65, 12)
        Me.lblVenderStyle.TabIndex = 11
        Me.lblVenderStyle.Text = "XXXXXXXXXX"
        '
        'lblVenderName
        '
        Me.lblVenderName.AutoSize = True
        Me.lblVenderName.Location = New System.Drawing.Point(260, 52)
        Me.lblVenderName.Name = "lblVenderName"
        Me.lblVenderName.Size = New System.Drawing.Size(65, 12)
        Me.lblVenderName.TabIndex = 10
        Me.lblVenderName.Text = "XXXXXXXXXX"
        '
        'lblNodeName
        '
        Me.lblNodeName.AutoSize = True
        Me.lblNodeName.Location = New System.Drawing.Point(64, 52)
        Me.lblNodeName.Name = "lblNodeName"
        Me.lblNodeName.Size = New System.Drawing.Size(65, 12)
        Me.lblNodeName.TabIndex = 9
        Me.lblNodeName.Text = "XXXXXXXXXX"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(608, 80)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(59, 12)
        Me.Label8.TabIndex = 8
        Me.Label8.Text = "ｺﾓﾝ2ｻｲｽﾞ:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(400, 80)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(65, 12)
        Me.Label7.TabIndex = 7
        Me.Label7.Text = "ｺﾓﾝ2ｱﾄﾞﾚｽ:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(208, 80)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(59, 12)
        Me.Label6.TabIndex = 6
        Me.Label6.Text = "ｺﾓﾝ1ｻｲｽﾞ:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(400, 52)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(65, 12)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "ﾍﾞﾝﾀﾞ形式:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(208, 52)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(53, 12)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "ﾍﾞﾝﾀﾞ名:"
        '
        'cboNodeNo
        '
        Me.cboNodeNo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNodeNo.FormattingEnabled = True
        Me.cboNodeNo.Location = New System.Drawing.Point(64, 20)
        Me.cboNodeNo.Name = "cboNodeNo"
        Me.cboNodeNo.Size = New System.Drawing.Size(80, 20)
        Me.cboNodeNo.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(16, 80)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(65, 12)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "ｺﾓﾝ1ｱﾄﾞﾚｽ:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(16, 52)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(47, 12)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "ﾉｰﾄﾞ名:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(16, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(47, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "No    :"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.cmdClose)
        Me.Panel2.Controls.Add(Me.cmdOutputRD)
        Me.Panel2.Controls.Add(Me.txtReciveData)
        Me.Panel2.Controls.Add(Me.Label13)
        Me.Panel2.Location = New System.Drawing.Point(0, 324)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(788, 240)
        Me.Panel2.TabIndex = 1
        '
        'cmdClose
        '
        Me.cmdClose.Location = New System.Drawing.Point(668, 188)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(108, 36)
        Me.cmdClose.TabIndex = 13
        Me.cmdClose.Text = "閉じる(&X)"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'cmdOutputRD
        '
        Me.cmdOutputRD.Location = New System.Drawing.Point(552, 188)
        Me.cmdOutputRD.Name = "cmdOutputRD"
        Me.cmdOutputRD.Size = New System.Drawing.Size(108, 36)
        Me.cmdOutputRD.TabIndex = 12
        Me.cmdOutputRD.Text = "受信データ出力"
        Me.cmdOutputRD.UseVisualStyleBackColor = True
        '
        'txtReciveData
        '
        Me.txtReciveData.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.txtReciveData.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtReciveData.Location = New System.Drawing.Point(88, 12)
        Me.txtReciveData.Multiline = True
        Me.txtReciveData.Name = "txtReciveData"
        Me.txtReciveData.ReadOnly = True
        Me.txtReciveData.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtReciveData.Size = New System.Drawing.Size(512, 164)
        Me.txtReciveData.TabIndex = 11
        Me.txtReciveData.TabStop = False
        Me.txtReciveData.Text = resources.GetString("txtReciveData.Text")
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(24, 12)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(64, 44)
        Me.Label13.TabIndex = 6
        Me.Label13.Text = "受信ﾃﾞｰﾀ:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(FAﾘﾝｸ部のﾃﾞｰﾀ部)"
        '
        'mdiSendRecive
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(790, 564)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.Name = "mdiSendRecive"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "汎用ｺﾏﾝﾄﾞ送受信"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.grpNodeInfo.ResumeLayout(False)
        Me.grpNodeInfo.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents grpNodeInfo As System.Windows.Forms.GroupBox
    Friend WithEvents lblMinFrame As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblTokenHoldTime As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents lblCommon2Size As System.Windows.Forms.Label
    Friend WithEvents lblCommon2Adress As System.Windows.Forms.Label
    Friend WithEvents lblCommon1Size As System.Windows.Forms.Label
    Friend WithEvents lblCommon1Adress As System.Windows.Forms.Label
    Friend WithEvents lblVenderStyle As System.Windows.Forms.Label
    Friend WithEvents lblVenderName As System.Windows.Forms.Label
    Friend WithEvents lblNodeName As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cboNodeNo As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtSendData As System.Windows.Forms.TextBox
    Friend WithEvents cboCommand As System.Windows.Forms.ComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents cmdSend As System.Windows.Forms.Button
    Friend WithEvents cmdOutputSD As System.Windows.Forms.Button
    Friend WithEvents cmdInputSD As System.Windows.Forms.Button
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents cmdOutputRD As System.Windows.Forms.Button
    Friend WithEvents txtReciveData As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents OpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents txtSize As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtAddress As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
End Class
