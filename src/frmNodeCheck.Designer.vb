<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNodeCheck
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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.lblNowCheckCount = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.cmdCheckStart = New System.Windows.Forms.Button
        Me.grbAutoChk = New System.Windows.Forms.GroupBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtChkCount = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtChkCycle = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.chkSendDataLog = New System.Windows.Forms.CheckBox
        Me.chkTokenTime = New System.Windows.Forms.CheckBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtNodeNo = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.lblCheckCountValue = New System.Windows.Forms.Label
        Me.lblCheckDateValue = New System.Windows.Forms.Label
        Me.lblCheckDate = New System.Windows.Forms.Label
        Me.lblCheckState = New System.Windows.Forms.Label
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.cmdClose = New System.Windows.Forms.Button
        Me.tmrAutoCheck = New System.Windows.Forms.Timer(Me.components)
        Me.Panel1.SuspendLayout()
        Me.grbAutoChk.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblNowCheckCount
        '
        Me.lblNowCheckCount.AutoSize = True
        Me.lblNowCheckCount.Location = New System.Drawing.Point(24, 68)
        Me.lblNowCheckCount.Name = "lblNowCheckCount"
        Me.lblNowCheckCount.Size = New System.Drawing.Size(95, 12)
        Me.lblNowCheckCount.TabIndex = 3
        Me.lblNowCheckCount.Text = "現在の測定回数:"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.cmdCheckStart)
        Me.Panel1.Controls.Add(Me.grbAutoChk)
        Me.Panel1.Controls.Add(Me.chkSendDataLog)
        Me.Panel1.Controls.Add(Me.chkTokenTime)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.txtNodeNo)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Location = New System.Drawing.Point(4, 8)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(784, 216)
        Me.Panel1.TabIndex = 0
        '
        'cmdCheckStart
        '
        Me.cmdCheckStart.Location = New System.Drawing.Point(628, 164)
        Me.cmdCheckStart.Name = "cmdCheckStart"
        Me.cmdCheckStart.Size = New System.Drawing.Size(120, 36)
        Me.cmdCheckStart.TabIndex = 6
        Me.cmdCheckStart.Text = "測定開始(&S)"
        Me.cmdCheckStart.UseVisualStyleBackColor = True
        '
        'grbAutoChk
        '
        Me.grbAutoChk.Controls.Add(Me.Label7)
        Me.grbAutoChk.Controls.Add(Me.Label6)
        Me.grbAutoChk.Controls.Add(Me.txtChkCount)
        Me.grbAutoChk.Controls.Add(Me.Label5)
        Me.grbAutoChk.Controls.Add(Me.Label4)
        Me.grbAutoChk.Controls.Add(Me.txtChkCycle)
        Me.grbAutoChk.Controls.Add(Me.Label3)
        Me.grbAutoChk.Location = New System.Drawing.Point(20, 120)
        Me.grbAutoChk.Name = "grbAutoChk"
        Me.grbAutoChk.Size = New System.Drawing.Size(512, 84)
        Me.grbAutoChk.TabIndex = 5
        Me.grbAutoChk.TabStop = False
        Me.grbAutoChk.Text = "自動測定"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Red
        Me.Label7.Location = New System.Drawing.Point(12, 60)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(259, 12)
        Me.Label7.TabIndex = 7
        Me.Label7.Text = "※ 自動測定中は本画面を終了できません。"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(300, 32)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(17, 12)
        Me.Label6.TabIndex = 6
        Me.Label6.Text = "回"
        '
        'txtChkCount
        '
        Me.txtChkCount.Location = New System.Drawing.Point(260, 28)
        Me.txtChkCount.MaxLength = 3
        Me.txtChkCount.Name = "txtChkCount"
        Me.txtChkCount.Size = New System.Drawing.Size(36, 19)
        Me.txtChkCount.TabIndex = 5
        Me.txtChkCount.Text = "ZZ9"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(176, 32)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(83, 12)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "測定回数　　:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(136, 32)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(17, 12)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "分"
        '
        'txtChkCycle
        '
        Me.txtChkCycle.Location = New System.Drawing.Point(96, 28)
        Me.txtChkCycle.MaxLength = 3
        Me.txtChkCycle.Name = "txtChkCycle"
        Me.txtChkCycle.Size = New System.Drawing.Size(36, 19)
        Me.txtChkCycle.TabIndex = 4
        Me.txtChkCycle.Text = "ZZ9"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 32)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(83, 12)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "測定サイクル:"
        '
        'chkSendDataLog
        '
        Me.chkSendDataLog.AutoSize = True
        Me.chkSendDataLog.Location = New System.Drawing.Point(288, 96)
        Me.chkSendDataLog.Name = "chkSendDataLog"
        Me.chkSendDataLog.Size = New System.Drawing.Size(192, 16)
        Me.chkSendDataLog.TabIndex = 3
        Me.chkSendDataLog.Text = "汎用通信データ送信元ログ測定"
        Me.chkSendDataLog.UseVisualStyleBackColor = True
        '
        'chkTokenTime
        '
        Me.chkTokenTime.AutoSize = True
        Me.chkTokenTime.Location = New System.Drawing.Point(112, 96)
        Me.chkTokenTime.Name = "chkTokenTime"
        Me.chkTokenTime.Size = New System.Drawing.Size(144, 16)
        Me.chkTokenTime.TabIndex = 2
        Me.chkTokenTime.Text = "トークン保持時間測定"
        Me.chkTokenTime.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(20, 96)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(83, 12)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "測定内容    :"
        '
        'txtNodeNo
        '
        Me.txtNodeNo.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.txtNodeNo.Location = New System.Drawing.Point(104, 24)
        Me.txtNodeNo.Multiline = True
        Me.txtNodeNo.Name = "txtNodeNo"
        Me.txtNodeNo.ReadOnly = True
        Me.txtNodeNo.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtNodeNo.Size = New System.Drawing.Size(644, 56)
        Me.txtNodeNo.TabIndex = 1
        Me.txtNodeNo.TabStop = False
        Me.txtNodeNo.Text = "ZZ9" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ZZ9" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ZZ9" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ZZ9"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(20, 28)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(83, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "測定ノードNo:"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.lblCheckCountValue)
        Me.Panel2.Controls.Add(Me.lblCheckDateValue)
        Me.Panel2.Controls.Add(Me.lblNowCheckCount)
        Me.Panel2.Controls.Add(Me.lblCheckDate)
        Me.Panel2.Controls.Add(Me.lblCheckState)
        Me.Panel2.Location = New System.Drawing.Point(4, 228)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(372, 112)
        Me.Panel2.TabIndex = 1
        '
        'lblCheckCountValue
        '
        Me.lblCheckCountValue.AutoSize = True
        Me.lblCheckCountValue.Location = New System.Drawing.Point(120, 68)
        Me.lblCheckCountValue.Name = "lblCheckCountValue"
        Me.lblCheckCountValue.Size = New System.Drawing.Size(23, 12)
        Me.lblCheckCountValue.TabIndex = 5
        Me.lblCheckCountValue.Text = "ZZ9"
        '
        'lblCheckDateValue
        '
        Me.lblCheckDateValue.AutoSize = True
        Me.lblCheckDateValue.Location = New System.Drawing.Point(120, 44)
        Me.lblCheckDateValue.Name = "lblCheckDateValue"
        Me.lblCheckDateValue.Size = New System.Drawing.Size(119, 12)
        Me.lblCheckDateValue.TabIndex = 4
        Me.lblCheckDateValue.Text = "YYYY/MM/DD hh:mm:ss"
        '
        'lblCheckDate
        '
        Me.lblCheckDate.AutoSize = True
        Me.lblCheckDate.Location = New System.Drawing.Point(24, 44)
        Me.lblCheckDate.Name = "lblCheckDate"
        Me.lblCheckDate.Size = New System.Drawing.Size(95, 12)
        Me.lblCheckDate.TabIndex = 2
        Me.lblCheckDate.Text = "測定開始日時　:"
        '
        'lblCheckState
        '
        Me.lblCheckState.AutoSize = True
        Me.lblCheckState.Location = New System.Drawing.Point(28, 20)
        Me.lblCheckState.Name = "lblCheckState"
        Me.lblCheckState.Size = New System.Drawing.Size(185, 12)
        Me.lblCheckState.TabIndex = 0
        Me.lblCheckState.Text = "※※※　現在手動測定中　※※※"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.cmdClose)
        Me.Panel3.Location = New System.Drawing.Point(4, 440)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(784, 120)
        Me.Panel3.TabIndex = 2
        '
        'cmdClose
        '
        Me.cmdClose.Location = New System.Drawing.Point(628, 44)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(120, 36)
        Me.cmdClose.TabIndex = 7
        Me.cmdClose.Text = "閉じる(&X)"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'tmrAutoCheck
        '
        Me.tmrAutoCheck.Interval = 1000
        '
        'frmNodeCheck
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(792, 566)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmNodeCheck"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "測定"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.grbAutoChk.ResumeLayout(False)
        Me.grbAutoChk.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents txtNodeNo As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkSendDataLog As System.Windows.Forms.CheckBox
    Friend WithEvents chkTokenTime As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents grbAutoChk As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtChkCycle As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtChkCount As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmdCheckStart As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents lblCheckDate As System.Windows.Forms.Label
    Friend WithEvents lblCheckState As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents lblCheckCountValue As System.Windows.Forms.Label
    Friend WithEvents lblCheckDateValue As System.Windows.Forms.Label
    Friend WithEvents lblNowCheckCount As System.Windows.Forms.Label
    Friend WithEvents tmrAutoCheck As System.Windows.Forms.Timer
End Class
