<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class mdiConfig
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
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.cmdRead = New System.Windows.Forms.Button
        Me.cmdInputCSV = New System.Windows.Forms.Button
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
        Me.Label15 = New System.Windows.Forms.Label
        Me.txtMinFrame = New System.Windows.Forms.TextBox
        Me.ChkMinFrame = New System.Windows.Forms.CheckBox
        Me.txtTokenHoldTime = New System.Windows.Forms.TextBox
        Me.chkTokenHoldTime = New System.Windows.Forms.CheckBox
        Me.txtCommon2Size = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.txtCommon2Adress = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.txtCommon1Size = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.txtCommon1Adress = New System.Windows.Forms.TextBox
        Me.chkCommon = New System.Windows.Forms.CheckBox
        Me.txtNodeName = New System.Windows.Forms.TextBox
        Me.ChkNodeName = New System.Windows.Forms.CheckBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.cmdClose = New System.Windows.Forms.Button
        Me.cmdSetup = New System.Windows.Forms.Button
        Me.cmdOutputCSV = New System.Windows.Forms.Button
        Me.SaveFileDialog = New System.Windows.Forms.SaveFileDialog
        Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog
        Me.LblComent2 = New System.Windows.Forms.Label
        Me.Panel1.SuspendLayout()
        Me.grpNodeInfo.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.cmdRead)
        Me.Panel1.Controls.Add(Me.cmdInputCSV)
        Me.Panel1.Controls.Add(Me.grpNodeInfo)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(788, 204)
        Me.Panel1.TabIndex = 5
        '
        'cmdRead
        '
        Me.cmdRead.Location = New System.Drawing.Point(668, 164)
        Me.cmdRead.Name = "cmdRead"
        Me.cmdRead.Size = New System.Drawing.Size(108, 36)
        Me.cmdRead.TabIndex = 2
        Me.cmdRead.Text = "読込(&R)"
        Me.cmdRead.UseVisualStyleBackColor = True
        '
        'cmdInputCSV
        '
        Me.cmdInputCSV.Location = New System.Drawing.Point(552, 164)
        Me.cmdInputCSV.Name = "cmdInputCSV"
        Me.cmdInputCSV.Size = New System.Drawing.Size(108, 36)
        Me.cmdInputCSV.TabIndex = 1
        Me.cmdInputCSV.Text = "CSV取込(&T)"
        Me.cmdInputCSV.UseVisualStyleBackColor = True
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
        Me.grpNodeInfo.Location = New System.Drawing.Point(12, 12)
        Me.grpNodeInfo.Name = "grpNodeInfo"
        Me.grpNodeInfo.Size = New System.Drawing.Size(768, 148)
        Me.grpNodeInfo.TabIndex = 0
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
        Me.cboNodeNo.TabIndex = 0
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
        Me.Panel2.Controls.Add(Me.LblComent2)
        Me.Panel2.Controls.Add(Me.Label15)
        Me.Panel2.Controls.Add(Me.txtMinFrame)
        Me.Panel2.Controls.Add(Me.ChkMinFrame)
        Me.Panel2.Controls.Add(Me.txtTokenHoldTime)
        Me.Panel2.Controls.Add(Me.chkTokenHoldTime)
        Me.Panel2.Controls.Add(Me.txtCommon2Size)
        Me.Panel2.Controls.Add(Me.Label14)
        Me.Panel2.Controls.Add(Me.txtCommon2Adress)
        Me.Panel2.Controls.Add(Me.Label13)
        Me.Panel2.Controls.Add(Me.txtCommon1Size)
        Me.Panel2.Controls.Add(Me.Label12)
        Me.Panel2.Controls.Add(Me.txtCommon1Adress)
        Me.Panel2.Controls.Add(Me.chkCommon)
        Me.Panel2.Controls.Add(Me.txtNodeName)
        Me.Panel2.Controls.Add(Me.ChkNodeName)
        Me.Panel2.Controls.Add(Me.Label11)
        Me.Panel2.Location = New System.Drawing.Point(0, 208)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(788, 256)
        Me.Panel2.TabIndex = 6
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.ForeColor = System.Drawing.Color.Red
        Me.Label15.Location = New System.Drawing.Point(312, 84)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(233, 12)
        Me.Label15.TabIndex = 32
        Me.Label15.Text = "※ ｱﾄﾞﾚｽは16進、ｻｲｽﾞは10進にて入力表示"
        '
        'txtMinFrame
        '
        Me.txtMinFrame.Location = New System.Drawing.Point(164, 174)
        Me.txtMinFrame.MaxLength = 2
        Me.txtMinFrame.Name = "txtMinFrame"
        Me.txtMinFrame.Size = New System.Drawing.Size(40, 19)
        Me.txtMinFrame.TabIndex = 13
        Me.txtMinFrame.Text = "Z9"
        Me.txtMinFrame.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ChkMinFrame
        '
        Me.ChkMinFrame.AutoSize = True
        Me.ChkMinFrame.Location = New System.Drawing.Point(40, 176)
        Me.ChkMinFrame.Name = "ChkMinFrame"
        Me.ChkMinFrame.Size = New System.Drawing.Size(126, 16)
        Me.ChkMinFrame.TabIndex = 12
        Me.ChkMinFrame.Text = "最小許容ﾌﾚｰﾑ間隔:"
        Me.ChkMinFrame.UseVisualStyleBackColor = True
        '
        'txtTokenHoldTime
        '
        Me.txtTokenHoldTime.Location = New System.Drawing.Point(164, 146)
        Me.txtTokenHoldTime.MaxLength = 3
        Me.txtTokenHoldTime.Name = "txtTokenHoldTime"
        Me.txtTokenHoldTime.Size = New System.Drawing.Size(40, 19)
        Me.txtTokenHoldTime.TabIndex = 11
        Me.txtTokenHoldTime.Text = "ZZ9"
        Me.txtTokenHoldTime.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'chkTokenHoldTime
        '
        Me.chkTokenHoldTime.AutoSize = True
        Me.chkTokenHoldTime.Location = New System.Drawing.Point(40, 148)
        Me.chkTokenHoldTime.Name = "chkTokenHoldTime"
        Me.chkTokenHoldTime.Size = New System.Drawing.Size(126, 16)
        Me.chkTokenHoldTime.TabIndex = 10
        Me.chkTokenHoldTime.Text = "ﾄｰｸﾝ監視時間    :"
        Me.chkTokenHoldTime.UseVisualStyleBackColor = True
        '
        'txtCommon2Size
        '
        Me.txtCommon2Size.Location = New System.Drawing.Point(236, 110)
        Me.txtCommon2Size.MaxLength = 4
        Me.txtCommon2Size.Name = "txtCommon2Size"
        Me.txtCommon2Size.Size = New System.Drawing.Size(48, 19)
        Me.txtCommon2Size.TabIndex = 9
        Me.txtCommon2Size.Text = "ZZZ9"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(200, 112)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(35, 12)
        Me.Label14.TabIndex = 26
        Me.Label14.Text = "ｻｲｽﾞ:"
        '
        'txtCommon2Adress
        '
        Me.txtCommon2Adress.Location = New System.Drawing.Point(120, 110)
        Me.txtCommon2Adress.MaxLength = 4
        Me.txtCommon2Adress.Name = "txtCommon2Adress"
        Me.txtCommon2Adress.Size = New System.Drawing.Size(48, 19)
        Me.txtCommon2Adress.TabIndex = 8
        Me.txtCommon2Adress.Text = "XXXX"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(56, 112)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(65, 12)
        Me.Label13.TabIndex = 24
        Me.Label13.Text = "ｺﾓﾝ2ｱﾄﾞﾚｽ:"
        '
        'txtCommon1Size
        '
        Me.txtCommon1Size.Location = New System.Drawing.Point(236, 82)
        Me.txtCommon1Size.MaxLength = 3
        Me.txtCommon1Size.Name = "txtCommon1Size"
        Me.txtCommon1Size.Size = New System.Drawing.Size(48, 19)
        Me.txtCommon1Size.TabIndex = 7
        Me.txtCommon1Size.Text = "ZZ9"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(200, 84)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(35, 12)
        Me.Label12.TabIndex = 22
        Me.Label12.Text = "ｻｲｽﾞ:"
        '
        'txtCommon1Adress
        '
        Me.txtCommon1Adress.Location = New System.Drawing.Point(120, 82)
        Me.txtCommon1Adress.MaxLength = 3
        Me.txtCommon1Adress.Name = "txtCommon1Adress"
        Me.txtCommon1Adress.Size = New System.Drawing.Size(48, 19)
        Me.txtCommon1Adress.TabIndex = 6
        Me.txtCommon1Adress.Text = "XXX"
        '
        'chkCommon
        '
        Me.chkCommon.AutoSize = True
        Me.chkCommon.Location = New System.Drawing.Point(40, 84)
        Me.chkCommon.Name = "chkCommon"
        Me.chkCommon.Size = New System.Drawing.Size(84, 16)
        Me.chkCommon.TabIndex = 5
        Me.chkCommon.Text = "ｺﾓﾝ1ｱﾄﾞﾚｽ:"
        Me.chkCommon.UseVisualStyleBackColor = True
        '
        'txtNodeName
        '
        Me.txtNodeName.Location = New System.Drawing.Point(104, 46)
        Me.txtNodeName.MaxLength = 10
        Me.txtNodeName.Name = "txtNodeName"
        Me.txtNodeName.Size = New System.Drawing.Size(84, 19)
        Me.txtNodeName.TabIndex = 4
        Me.txtNodeName.Text = "XXXXXXXXXX"
        '
        'ChkNodeName
        '
        Me.ChkNodeName.AutoSize = True
        Me.ChkNodeName.Location = New System.Drawing.Point(40, 48)
        Me.ChkNodeName.Name = "ChkNodeName"
        Me.ChkNodeName.Size = New System.Drawing.Size(66, 16)
        Me.ChkNodeName.TabIndex = 3
        Me.ChkNodeName.Text = "ﾉｰﾄﾞ名:"
        Me.ChkNodeName.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(16, 20)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(107, 12)
        Me.Label11.TabIndex = 17
        Me.Label11.Text = "ｺﾝﾌｨｷﾞｭﾚｰｼｮﾝ情報:"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.cmdClose)
        Me.Panel3.Controls.Add(Me.cmdSetup)
        Me.Panel3.Controls.Add(Me.cmdOutputCSV)
        Me.Panel3.Location = New System.Drawing.Point(0, 468)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(788, 76)
        Me.Panel3.TabIndex = 7
        '
        'cmdClose
        '
        Me.cmdClose.Location = New System.Drawing.Point(668, 20)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(108, 36)
        Me.cmdClose.TabIndex = 16
        Me.cmdClose.Text = "閉じる(&X)"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'cmdSetup
        '
        Me.cmdSetup.Location = New System.Drawing.Point(552, 20)
        Me.cmdSetup.Name = "cmdSetup"
        Me.cmdSetup.Size = New System.Drawing.Size(108, 36)
        Me.cmdSetup.TabIndex = 15
        Me.cmdSetup.Text = "設定(&S)"
        Me.cmdSetup.UseVisualStyleBackColor = True
        '
        'cmdOutputCSV
        '
        Me.cmdOutputCSV.Location = New System.Drawing.Point(436, 20)
        Me.cmdOutputCSV.Name = "cmdOutputCSV"
        Me.cmdOutputCSV.Size = New System.Drawing.Size(108, 36)
        Me.cmdOutputCSV.TabIndex = 14
        Me.cmdOutputCSV.Text = "CSV出力(&O)"
        Me.cmdOutputCSV.UseVisualStyleBackColor = True
        '
        'OpenFileDialog
        '
        Me.OpenFileDialog.FileName = "OpenFileDialog1"
        '
        'LblComent2
        '
        Me.LblComent2.AutoSize = True
        Me.LblComent2.ForeColor = System.Drawing.Color.Red
        Me.LblComent2.Location = New System.Drawing.Point(312, 100)
        Me.LblComent2.Name = "LblComent2"
        Me.LblComent2.Size = New System.Drawing.Size(191, 12)
        Me.LblComent2.TabIndex = 33
        Me.LblComent2.Text = "※ ｺﾓﾝﾒﾓﾘのｱﾄﾞﾚｽ/ｻｲｽﾞはﾜｰﾄﾞ単位"
        '
        'mdiConfig
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(790, 564)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.Name = "mdiConfig"
        Me.Text = "ｺﾝﾌｨｷﾞｭﾚｰｼｮﾝ設定"
        Me.Panel1.ResumeLayout(False)
        Me.grpNodeInfo.ResumeLayout(False)
        Me.grpNodeInfo.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents cmdRead As System.Windows.Forms.Button
    Friend WithEvents cmdInputCSV As System.Windows.Forms.Button
    Friend WithEvents grpNodeInfo As System.Windows.Forms.GroupBox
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
    Friend WithEvents lblMinFrame As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblTokenHoldTime As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents chkCommon As System.Windows.Forms.CheckBox
    Friend WithEvents txtNodeName As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents chkTokenHoldTime As System.Windows.Forms.CheckBox
    Friend WithEvents txtCommon2Size As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtCommon2Adress As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtCommon1Size As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtCommon1Adress As System.Windows.Forms.TextBox
    Friend WithEvents ChkMinFrame As System.Windows.Forms.CheckBox
    Friend WithEvents txtTokenHoldTime As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtMinFrame As System.Windows.Forms.TextBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents cmdSetup As System.Windows.Forms.Button
    Friend WithEvents cmdOutputCSV As System.Windows.Forms.Button
    Friend WithEvents ChkNodeName As System.Windows.Forms.CheckBox
    Friend WithEvents SaveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents OpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents LblComent2 As System.Windows.Forms.Label
End Class
