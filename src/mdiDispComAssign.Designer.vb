<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class mdiDispComAssign
    Inherits System.Windows.Forms.Form

    'Form は dispose をオーバーライドしてコンポーネントの一覧をクリーンアップします。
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(mdiDispComAssign))
        Me.cmdColse = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtComMem2 = New System.Windows.Forms.TextBox
        Me.txtComMem1 = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdColse
        '
        Me.cmdColse.Location = New System.Drawing.Point(648, 504)
        Me.cmdColse.Name = "cmdColse"
        Me.cmdColse.Size = New System.Drawing.Size(108, 36)
        Me.cmdColse.TabIndex = 28
        Me.cmdColse.Text = "閉じる(&X)"
        Me.cmdColse.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.txtComMem2)
        Me.Panel1.Controls.Add(Me.txtComMem1)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(788, 476)
        Me.Panel1.TabIndex = 31
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(156, 44)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(473, 12)
        Me.Label3.TabIndex = 36
        Me.Label3.Text = " 00   01   02   03   04   05   06   07   08   09   0A   0B   0C   0D   0E   0F"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(152, 260)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(473, 12)
        Me.Label4.TabIndex = 35
        Me.Label4.Text = " 00   01   02   03   04   05   06   07   08   09   0A   0B   0C   0D   0E   0F"
        '
        'txtComMem2
        '
        Me.txtComMem2.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.txtComMem2.Location = New System.Drawing.Point(120, 272)
        Me.txtComMem2.Multiline = True
        Me.txtComMem2.Name = "txtComMem2"
        Me.txtComMem2.ReadOnly = True
        Me.txtComMem2.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtComMem2.Size = New System.Drawing.Size(548, 168)
        Me.txtComMem2.TabIndex = 33
        Me.txtComMem2.TabStop = False
        '
        'txtComMem1
        '
        Me.txtComMem1.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.txtComMem1.Location = New System.Drawing.Point(120, 56)
        Me.txtComMem1.Multiline = True
        Me.txtComMem1.Name = "txtComMem1"
        Me.txtComMem1.ReadOnly = True
        Me.txtComMem1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtComMem1.Size = New System.Drawing.Size(548, 168)
        Me.txtComMem1.TabIndex = 32
        Me.txtComMem1.TabStop = False
        Me.txtComMem1.Text = resources.GetString("txtComMem1.Text")
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(56, 288)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 12)
        Me.Label2.TabIndex = 31
        Me.Label2.Text = "ｺﾓﾝﾒﾓﾘ2:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(56, 72)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(53, 12)
        Me.Label1.TabIndex = 30
        Me.Label1.Text = "ｺﾓﾝﾒﾓﾘ1:"
        '
        'mdiDispComAssign
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(790, 564)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.cmdColse)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.Name = "mdiDispComAssign"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "ｺﾓﾝﾒﾓﾘ割付状況"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdColse As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents txtComMem1 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtComMem2 As System.Windows.Forms.TextBox
End Class
