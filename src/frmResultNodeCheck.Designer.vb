<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmResultNodeCheck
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle22 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle23 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle24 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle25 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle26 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle27 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle28 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle29 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle30 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle31 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle32 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle33 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle34 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle35 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle36 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle37 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle38 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle39 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle40 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle41 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle42 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle43 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle44 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle45 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle46 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle47 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle48 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle49 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.radResult2 = New System.Windows.Forms.RadioButton
        Me.radResult1 = New System.Windows.Forms.RadioButton
        Me.Label2 = New System.Windows.Forms.Label
        Me.cboNodeNo = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmdCheckResult = New System.Windows.Forms.Button
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.dgvResult2 = New System.Windows.Forms.DataGridView
        Me.dgvResult1 = New System.Windows.Forms.DataGridView
        Me.Label3 = New System.Windows.Forms.Label
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.cmdClose = New System.Windows.Forms.Button
        Me.cmdOutputCSV = New System.Windows.Forms.Button
        Me.SaveFileDialog = New System.Windows.Forms.SaveFileDialog
        Me.R1_No = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.R1_Count = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.R1_StartDate = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.R1_EndDate = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.R1_TokenHoldTimeMax = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.R1_TokenHoldTimeMin = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.R1_MaxAverage = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.R1_MinAverage = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.R1_TokenDisCount = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.R1_TokenDisTime = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.R1_TokenCreCount = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.R1_TokenCreTime = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.R1_TokenHoldTimeoutCount = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.R1_TokenHoldTimeoutTime = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.R1_TokenWatchTimeoutCount = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.R1_TokenWatchTimeoutTime = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.R1_TokenHoldTimeMaxTime = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.R1_TokenHoldTimeCheckTime = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.R1_TokenHoldTimeCheckCount = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.R1_ReCycleMaxTime = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.R1_CyclickReciveCount = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.R1_CyclickReciveErrCount = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.R1_CyclickReciveErrTime = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.R1_MsgReciveErrCount = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.R1_MsgReciveErrTime = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.R2_No = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.R2_Count = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.R2_StartDate = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.R2_EndDate = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.R2_IP1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.R2_IP1ReciveCount = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.R2_IP2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.R2_IP2ReciveCount = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.R2_IP3 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.R2_IP3ReciveCount = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.R2_IP4 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.R2_IP4ReciveCount = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.R2_IP5 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.R2_IP5ReciveCount = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.R2_IP6 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.R2_IP6ReciveCount = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.R2_IP7 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.R2_IP7ReciveCount = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.R2_IP8 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.R2_IP8ReciveCount = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.R2_IP9 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.R2_IP9ReciveCount = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.R2_IP10 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.R2_IP10ReciveCount = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.dgvResult2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvResult1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        Me.SuspendLayout()
        'Panel1
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.cboNodeNo)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.cmdCheckResult)
        Me.Panel1.Location = New System.Drawing.Point(4, 4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(788, 92)
        Me.Panel1.TabIndex = 0
        'Panel2
        Me.Panel2.Controls.Add(Me.radResult2)
        Me.Panel2.Controls.Add(Me.radResult1)
        Me.Panel2.Location = New System.Drawing.Point(100, 44)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(392, 40)
        Me.Panel2.TabIndex = 11
        'radResult2
        Me.radResult2.AutoSize = True
        Me.radResult2.Location = New System.Drawing.Point(180, 12)
        Me.radResult2.Name = "radResult2"
        Me.radResult2.Size = New System.Drawing.Size(191, 16)
        Me.radResult2.TabIndex = 3
        Me.radResult2.TabStop = True
        Me.radResult2.Text = "汎用通信データ送信元ログ測定"
        Me.radResult2.UseVisualStyleBackColor = True
        'radResult1
        Me.radResult1.AutoSize = True
        Me.radResult1.Location = New System.Drawing.Point(16, 12)
        Me.radResult1.Name = "radResult1"
        Me.radResult1.Size = New System.Drawing.Size(143, 16)
        Me.radResult1.TabIndex = 2
        Me.radResult1.TabStop = True
        Me.radResult1.Text = "トークン保持時間測定"
        Me.radResult1.UseVisualStyleBackColor = True
        'Label2
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(20, 56)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(83, 12)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "測定内容　　:"
        'cboNodeNo
        Me.cboNodeNo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNodeNo.FormattingEnabled = True
        Me.cboNodeNo.Location = New System.Drawing.Point(104, 16)
        Me.cboNodeNo.Name = "cboNodeNo"
        Me.cboNodeNo.Size = New System.Drawing.Size(80, 20)
        Me.cboNodeNo.TabIndex = 1
        'Label1
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(20, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(83, 12)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "測定ノードNo:"
        'cmdCheckResult
        Me.cmdCheckResult.Location = New System.Drawing.Point(648, 48)
        Me.cmdCheckResult.Name = "cmdCheckResult"
        Me.cmdCheckResult.Size = New System.Drawing.Size(120, 36)
        Me.cmdCheckResult.TabIndex = 4
        Me.cmdCheckResult.Text = "結果(&R)"
        Me.cmdCheckResult.UseVisualStyleBackColor = True
        'Panel3
        Me.Panel3.Controls.Add(Me.dgvResult2)
        Me.Panel3.Controls.Add(Me.dgvResult1)
        Me.Panel3.Controls.Add(Me.Label3)
        Me.Panel3.Location = New System.Drawing.Point(4, 100)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(788, 396)
        Me.Panel3.TabIndex = 1
        'dgvResult2
        Me.dgvResult2.AllowUserToAddRows = False
        Me.dgvResult2.AllowUserToResizeColumns = False
        Me.dgvResult2.AllowUserToResizeRows = False
        Me.dgvResult2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvResult2.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.R2_No, Me.R2_Count, Me.R2_StartDate, Me.R2_EndDate, Me.R2_IP1, Me.R2_IP1ReciveCount, Me.R2_IP2, Me.R2_IP2ReciveCount, Me.R2_IP3, Me.R2_IP3ReciveCount, Me.R2_IP4, Me.R2_IP4ReciveCount, Me.R2_IP5, Me.R2_IP5ReciveCount, Me.R2_IP6, Me.R2_IP6ReciveCount, Me.R2_IP7, Me.R2_IP7ReciveCount, Me.R2_IP8, Me.R2_IP8ReciveCount, Me.R2_IP9, Me.R2_IP9ReciveCount, Me.R2_IP10, Me.R2_IP10ReciveCount})
        Me.dgvResult2.Location = New System.Drawing.Point(4, 188)
        Me.dgvResult2.Name = "dgvResult2"
        Me.dgvResult2.RowHeadersVisible = False
        Me.dgvResult2.RowTemplate.Height = 21
        Me.dgvResult2.Size = New System.Drawing.Size(776, 200)
        Me.dgvResult2.TabIndex = 6
        'dgvResult1
        Me.dgvResult1.AllowUserToAddRows = False
        Me.dgvResult1.AllowUserToResizeColumns = False
        Me.dgvResult1.AllowUserToResizeRows = False
        Me.dgvResult1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvResult1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.R1_No, Me.R1_Count, Me.R1_StartDate, Me.R1_EndDate, Me.R1_TokenHoldTimeMax, Me.R1_TokenHoldTimeMin, Me.R1_MaxAverage, Me.R1_MinAverage, Me.R1_TokenDisCount, Me.R1_TokenDisTime, Me.R1_TokenCreCount, Me.R1_TokenCreTime, Me.R1_TokenHoldTimeoutCount, Me.R1_TokenHoldTimeoutTime, Me.R1_TokenWatchTimeoutCount, Me.R1_TokenWatchTimeoutTime, Me.R1_TokenHoldTimeMaxTime, Me.R1_TokenHoldTimeCheckTime, Me.R1_TokenHoldTimeCheckCount, Me.R1_ReCycleMaxTime, Me.R1_CyclickReciveCount, Me.R1_CyclickReciveErrCount, Me.R1_CyclickReciveErrTime, Me.R1_MsgReciveErrCount, Me.R1_MsgReciveErrTime})
        Me.dgvResult1.Location = New System.Drawing.Point(4, 24)
        Me.dgvResult1.Name = "dgvResult1"
        Me.dgvResult1.RowHeadersVisible = False
        Me.dgvResult1.RowTemplate.Height = 21
        Me.dgvResult1.Size = New System.Drawing.Size(776, 252)
        Me.dgvResult1.TabIndex = 5
        'Label3
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(20, 8)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(59, 12)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "結果一覧:"
        'Panel4
        Me.Panel4.Controls.Add(Me.cmdClose)
        Me.Panel4.Controls.Add(Me.cmdOutputCSV)
        Me.Panel4.Location = New System.Drawing.Point(4, 500)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(788, 64)
        Me.Panel4.TabIndex = 2
        'cmdClose
        Me.cmdClose.Location = New System.Drawing.Point(648, 12)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(120, 36)
        Me.cmdClose.TabIndex = 8
        Me.cmdClose.Text = "閉じる(&X)"
        Me.cmdClose.UseVisualStyleBackColor = True
        'cmdOutputCSV
        Me.cmdOutputCSV.Location = New System.Drawing.Point(516, 12)
        Me.cmdOutputCSV.Name = "cmdOutputCSV"
        Me.cmdOutputCSV.Size = New System.Drawing.Size(120, 36)
        Me.cmdOutputCSV.TabIndex = 7
        Me.cmdOutputCSV.Text = "CSV出力(&O)"
        Me.cmdOutputCSV.UseVisualStyleBackColor = True
        'R1_No
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.R1_No.DefaultCellStyle = DataGridViewCellStyle1
        Me.R1_No.Frozen = True
        Me.R1_No.HeaderText = "No."
        Me.R1_No.MaxInputLength = 3
        Me.R1_No.Name = "R1_No"
        Me.R1_No.ReadOnly = True
        Me.R1_No.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.R1_No.Width = 50
        'R1_Count
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.R1_Count.DefaultCellStyle = DataGridViewCellStyle2
        Me.R1_Count.Frozen = True
        Me.R1_Count.HeaderText = "回"
        Me.R1_Count.MaxInputLength = 3
        Me.R1_Count.Name = "R1_Count"
        Me.R1_Count.ReadOnly = True
        Me.R1_Count.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.R1_Count.Width = 50
        'R1_StartDate
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.Format = "G"
        DataGridViewCellStyle3.NullValue = Nothing
        Me.R1_StartDate.DefaultCellStyle = DataGridViewCellStyle3
        Me.R1_StartDate.HeaderText = "測定開始日時"
        Me.R1_StartDate.Name = "R1_StartDate"
        Me.R1_StartDate.ReadOnly = True
        Me.R1_StartDate.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.R1_StartDate.Width = 150
        'R1_EndDate
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.Format = "G"
        DataGridViewCellStyle4.NullValue = Nothing
        Me.R1_EndDate.DefaultCellStyle = DataGridViewCellStyle4
        Me.R1_EndDate.HeaderText = "測定終了日時"
        Me.R1_EndDate.Name = "R1_EndDate"
        Me.R1_EndDate.ReadOnly = True
        Me.R1_EndDate.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.R1_EndDate.Width = 150
        'R1_TokenHoldTimeMax
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.R1_TokenHoldTimeMax.DefaultCellStyle = DataGridViewCellStyle5
        Me.R1_TokenHoldTimeMax.HeaderText = "ﾄｰｸﾝ保持時間最大値"
        Me.R1_TokenHoldTimeMax.MaxInputLength = 10
        Me.R1_TokenHoldTimeMax.Name = "R1_TokenHoldTimeMax"
        Me.R1_TokenHoldTimeMax.ReadOnly = True
        Me.R1_TokenHoldTimeMax.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        'R1_TokenHoldTimeMin
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.R1_TokenHoldTimeMin.DefaultCellStyle = DataGridViewCellStyle6
        Me.R1_TokenHoldTimeMin.HeaderText = "ﾄｰｸﾝ保持時間最小値"
        Me.R1_TokenHoldTimeMin.MaxInputLength = 10
        Me.R1_TokenHoldTimeMin.Name = "R1_TokenHoldTimeMin"
        Me.R1_TokenHoldTimeMin.ReadOnly = True
        Me.R1_TokenHoldTimeMin.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        'R1_MaxAverage
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.R1_MaxAverage.DefaultCellStyle = DataGridViewCellStyle7
        Me.R1_MaxAverage.HeaderText = "最大平均値"
        Me.R1_MaxAverage.MaxInputLength = 10
        Me.R1_MaxAverage.Name = "R1_MaxAverage"
        Me.R1_MaxAverage.ReadOnly = True
        Me.R1_MaxAverage.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        'R1_MinAverage
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.R1_MinAverage.DefaultCellStyle = DataGridViewCellStyle8
        Me.R1_MinAverage.HeaderText = "最小平均値"
        Me.R1_MinAverage.MaxInputLength = 10
        Me.R1_MinAverage.Name = "R1_MinAverage"
        Me.R1_MinAverage.ReadOnly = True
        Me.R1_MinAverage.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        'R1_TokenDisCount
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.R1_TokenDisCount.DefaultCellStyle = DataGridViewCellStyle9
        Me.R1_TokenDisCount.HeaderText = "ﾄｰｸﾝ破棄回数"
        Me.R1_TokenDisCount.MaxInputLength = 10
        Me.R1_TokenDisCount.Name = "R1_TokenDisCount"
        Me.R1_TokenDisCount.ReadOnly = True
        Me.R1_TokenDisCount.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        'R1_TokenDisTime
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.R1_TokenDisTime.DefaultCellStyle = DataGridViewCellStyle10
        Me.R1_TokenDisTime.HeaderText = "ﾄｰｸﾝ破棄検出直近の時間"
        Me.R1_TokenDisTime.MaxInputLength = 10
        Me.R1_TokenDisTime.Name = "R1_TokenDisTime"
        Me.R1_TokenDisTime.ReadOnly = True
        Me.R1_TokenDisTime.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        'R1_TokenCreCount
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.R1_TokenCreCount.DefaultCellStyle = DataGridViewCellStyle11
        Me.R1_TokenCreCount.HeaderText = "ﾄｰｸﾝ再発行回数"
        Me.R1_TokenCreCount.MaxInputLength = 10
        Me.R1_TokenCreCount.Name = "R1_TokenCreCount"
        Me.R1_TokenCreCount.ReadOnly = True
        Me.R1_TokenCreCount.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        'R1_TokenCreTime
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.R1_TokenCreTime.DefaultCellStyle = DataGridViewCellStyle12
        Me.R1_TokenCreTime.HeaderText = "ﾄｰｸﾝ再発行直近の時間"
        Me.R1_TokenCreTime.MaxInputLength = 10
        Me.R1_TokenCreTime.Name = "R1_TokenCreTime"
        Me.R1_TokenCreTime.ReadOnly = True
        Me.R1_TokenCreTime.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        'R1_TokenHoldTimeoutCount
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.R1_TokenHoldTimeoutCount.DefaultCellStyle = DataGridViewCellStyle13
        Me.R1_TokenHoldTimeoutCount.HeaderText = "ﾄｰｸﾝ保持ﾀｲﾑｱｳﾄ回数"
        Me.R1_TokenHoldTimeoutCount.MaxInputLength = 10
        Me.R1_TokenHoldTimeoutCount.Name = "R1_TokenHoldTimeoutCount"
        Me.R1_TokenHoldTimeoutCount.ReadOnly = True
        Me.R1_TokenHoldTimeoutCount.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        'R1_TokenHoldTimeoutTime
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.R1_TokenHoldTimeoutTime.DefaultCellStyle = DataGridViewCellStyle14
        Me.R1_TokenHoldTimeoutTime.HeaderText = "ﾄｰｸﾝ保持ﾀｲﾑｱｳﾄ直近の時間"
        Me.R1_TokenHoldTimeoutTime.MaxInputLength = 10
        Me.R1_TokenHoldTimeoutTime.Name = "R1_TokenHoldTimeoutTime"
        Me.R1_TokenHoldTimeoutTime.ReadOnly = True
        Me.R1_TokenHoldTimeoutTime.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        'R1_TokenWatchTimeoutCount
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.R1_TokenWatchTimeoutCount.DefaultCellStyle = DataGridViewCellStyle15
        Me.R1_TokenWatchTimeoutCount.HeaderText = "ﾄｰｸﾝ監視ﾀｲﾑｱｳﾄ回数"
        Me.R1_TokenWatchTimeoutCount.MaxInputLength = 10
        Me.R1_TokenWatchTimeoutCount.Name = "R1_TokenWatchTimeoutCount"
        Me.R1_TokenWatchTimeoutCount.ReadOnly = True
        Me.R1_TokenWatchTimeoutCount.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        'R1_TokenWatchTimeoutTime
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.R1_TokenWatchTimeoutTime.DefaultCellStyle = DataGridViewCellStyle16
        Me.R1_TokenWatchTimeoutTime.HeaderText = "ﾄｰｸﾝ監視ﾀｲﾑｱｳﾄ直近の時間"
        Me.R1_TokenWatchTimeoutTime.MaxInputLength = 10
        Me.R1_TokenWatchTimeoutTime.Name = "R1_TokenWatchTimeoutTime"
        Me.R1_TokenWatchTimeoutTime.ReadOnly = True
        Me.R1_TokenWatchTimeoutTime.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        'R1_TokenHoldTimeMaxTime
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.R1_TokenHoldTimeMaxTime.DefaultCellStyle = DataGridViewCellStyle17
        Me.R1_TokenHoldTimeMaxTime.HeaderText = "ﾄｰｸﾝ保持時間最大値検出時間"
        Me.R1_TokenHoldTimeMaxTime.MaxInputLength = 10
        Me.R1_TokenHoldTimeMaxTime.Name = "R1_TokenHoldTimeMaxTime"
        Me.R1_TokenHoldTimeMaxTime.ReadOnly = True
        Me.R1_TokenHoldTimeMaxTime.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        'R1_TokenHoldTimeCheckTime
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.R1_TokenHoldTimeCheckTime.DefaultCellStyle = DataGridViewCellStyle18
        Me.R1_TokenHoldTimeCheckTime.HeaderText = "ﾄｰｸﾝ保持時間測定時間"
        Me.R1_TokenHoldTimeCheckTime.MaxInputLength = 10
        Me.R1_TokenHoldTimeCheckTime.Name = "R1_TokenHoldTimeCheckTime"
        Me.R1_TokenHoldTimeCheckTime.ReadOnly = True
        Me.R1_TokenHoldTimeCheckTime.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        'R1_TokenHoldTimeCheckCount
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.R1_TokenHoldTimeCheckCount.DefaultCellStyle = DataGridViewCellStyle19
        Me.R1_TokenHoldTimeCheckCount.HeaderText = "ﾄｰｸﾝ保持時間測定中のﾄｰｸﾝ回数"
        Me.R1_TokenHoldTimeCheckCount.MaxInputLength = 10
        Me.R1_TokenHoldTimeCheckCount.Name = "R1_TokenHoldTimeCheckCount"
        Me.R1_TokenHoldTimeCheckCount.ReadOnly = True
        Me.R1_TokenHoldTimeCheckCount.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        'R1_ReCycleMaxTime
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.R1_ReCycleMaxTime.DefaultCellStyle = DataGridViewCellStyle20
        Me.R1_ReCycleMaxTime.HeaderText = "ﾘﾌﾚｯｼｭｻｲｸﾙ最大値検出時の時間"
        Me.R1_ReCycleMaxTime.MaxInputLength = 10
        Me.R1_ReCycleMaxTime.Name = "R1_ReCycleMaxTime"
        Me.R1_ReCycleMaxTime.ReadOnly = True
        Me.R1_ReCycleMaxTime.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        'R1_CyclickReciveCount
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.R1_CyclickReciveCount.DefaultCellStyle = DataGridViewCellStyle21
        Me.R1_CyclickReciveCount.HeaderText = "ｻｲｸﾘｯｸﾌﾚｰﾑ受信回数"
        Me.R1_CyclickReciveCount.MaxInputLength = 10
        Me.R1_CyclickReciveCount.Name = "R1_CyclickReciveCount"
        Me.R1_CyclickReciveCount.ReadOnly = True
        Me.R1_CyclickReciveCount.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        'R1_CyclickReciveErrCount
        DataGridViewCellStyle22.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.R1_CyclickReciveErrCount.DefaultCellStyle = DataGridViewCellStyle22
        Me.R1_CyclickReciveErrCount.HeaderText = "ｻｲｸﾘｯｸ伝送受信ｴﾗｰ回数"
        Me.R1_CyclickReciveErrCount.MaxInputLength = 10
        Me.R1_CyclickReciveErrCount.Name = "R1_CyclickReciveErrCount"
        Me.R1_CyclickReciveErrCount.ReadOnly = True
        Me.R1_CyclickReciveErrCount.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        'R1_CyclickReciveErrTime
        DataGridViewCellStyle23.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.R1_CyclickReciveErrTime.DefaultCellStyle = DataGridViewCellStyle23
        Me.R1_CyclickReciveErrTime.HeaderText = "ｻｲｸﾘｯｸ伝送受信ｴﾗｰ検出時間"
        Me.R1_CyclickReciveErrTime.MaxInputLength = 10
        Me.R1_CyclickReciveErrTime.Name = "R1_CyclickReciveErrTime"
        Me.R1_CyclickReciveErrTime.ReadOnly = True
        Me.R1_CyclickReciveErrTime.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        'R1_MsgReciveErrCount
        DataGridViewCellStyle24.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.R1_MsgReciveErrCount.DefaultCellStyle = DataGridViewCellStyle24
        Me.R1_MsgReciveErrCount.HeaderText = "ﾒｯｾｰｼﾞ伝送受信ｴﾗｰ回数"
        Me.R1_MsgReciveErrCount.MaxInputLength = 10
        Me.R1_MsgReciveErrCount.Name = "R1_MsgReciveErrCount"
        Me.R1_MsgReciveErrCount.ReadOnly = True
        Me.R1_MsgReciveErrCount.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        'R1_MsgReciveErrTime
        DataGridViewCellStyle25.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.R1_MsgReciveErrTime.DefaultCellStyle = DataGridViewCellStyle25
        Me.R1_MsgReciveErrTime.HeaderText = "ﾒｯｾｰｼﾞ伝送受信ｴﾗｰ検出時間"
        Me.R1_MsgReciveErrTime.MaxInputLength = 10
        Me.R1_MsgReciveErrTime.Name = "R1_MsgReciveErrTime"
        Me.R1_MsgReciveErrTime.ReadOnly = True
        Me.R1_MsgReciveErrTime.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        'R2_No
        DataGridViewCellStyle26.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.R2_No.DefaultCellStyle = DataGridViewCellStyle26
        Me.R2_No.Frozen = True
        Me.R2_No.HeaderText = "No."
        Me.R2_No.MaxInputLength = 3
        Me.R2_No.Name = "R2_No"
        Me.R2_No.ReadOnly = True
        Me.R2_No.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.R2_No.Width = 50
        'R2_Count
        DataGridViewCellStyle27.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.R2_Count.DefaultCellStyle = DataGridViewCellStyle27
        Me.R2_Count.Frozen = True
        Me.R2_Count.HeaderText = "回"
        Me.R2_Count.MaxInputLength = 3
        Me.R2_Count.Name = "R2_Count"
        Me.R2_Count.ReadOnly = True
        Me.R2_Count.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.R2_Count.Width = 50
        'R2_StartDate
        DataGridViewCellStyle28.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle28.Format = "G"
        DataGridViewCellStyle28.NullValue = Nothing
        Me.R2_StartDate.DefaultCellStyle = DataGridViewCellStyle28
        Me.R2_StartDate.HeaderText = "測定開始日時"
        Me.R2_StartDate.Name = "R2_StartDate"
        Me.R2_StartDate.ReadOnly = True
        Me.R2_StartDate.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.R2_StartDate.Width = 150
        'R2_EndDate
        DataGridViewCellStyle29.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle29.Format = "G"
        DataGridViewCellStyle29.NullValue = Nothing
        Me.R2_EndDate.DefaultCellStyle = DataGridViewCellStyle29
        Me.R2_EndDate.HeaderText = "測定終了日時"
        Me.R2_EndDate.Name = "R2_EndDate"
        Me.R2_EndDate.ReadOnly = True
        Me.R2_EndDate.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.R2_EndDate.Width = 150
        'R2_IP1
        DataGridViewCellStyle30.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.R2_IP1.DefaultCellStyle = DataGridViewCellStyle30
        Me.R2_IP1.HeaderText = "IP1"
        Me.R2_IP1.MaxInputLength = 15
        Me.R2_IP1.Name = "R2_IP1"
        Me.R2_IP1.ReadOnly = True
        Me.R2_IP1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        'R2_IP1ReciveCount
        DataGridViewCellStyle31.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.R2_IP1ReciveCount.DefaultCellStyle = DataGridViewCellStyle31
        Me.R2_IP1ReciveCount.HeaderText = "IP1受信ｶｳﾝﾀ"
        Me.R2_IP1ReciveCount.MaxInputLength = 10
        Me.R2_IP1ReciveCount.Name = "R2_IP1ReciveCount"
        Me.R2_IP1ReciveCount.ReadOnly = True
        Me.R2_IP1ReciveCount.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        'R2_IP2
        DataGridViewCellStyle32.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.R2_IP2.DefaultCellStyle = DataGridViewCellStyle32
        Me.R2_IP2.HeaderText = "IP2"
        Me.R2_IP2.MaxInputLength = 15
        Me.R2_IP2.Name = "R2_IP2"
        Me.R2_IP2.ReadOnly = True
        Me.R2_IP2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        'R2_IP2ReciveCount
        DataGridViewCellStyle33.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.R2_IP2ReciveCount.DefaultCellStyle = DataGridViewCellStyle33
        Me.R2_IP2ReciveCount.HeaderText = "IP2受信ｶｳﾝﾀ"
        Me.R2_IP2ReciveCount.MaxInputLength = 10
        Me.R2_IP2ReciveCount.Name = "R2_IP2ReciveCount"
        Me.R2_IP2ReciveCount.ReadOnly = True
        Me.R2_IP2ReciveCount.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        'R2_IP3
        DataGridViewCellStyle34.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.R2_IP3.DefaultCellStyle = DataGridViewCellStyle34
        Me.R2_IP3.HeaderText = "IP3"
        Me.R2_IP3.MaxInputLength = 15
        Me.R2_IP3.Name = "R2_IP3"
        Me.R2_IP3.ReadOnly = True
        Me.R2_IP3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        'R2_IP3ReciveCount
        DataGridViewCellStyle35.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.R2_IP3ReciveCount.DefaultCellStyle = DataGridViewCellStyle35
        Me.R2_IP3ReciveCount.HeaderText = "IP3受信ｶｳﾝﾀ"
        Me.R2_IP3ReciveCount.MaxInputLength = 10
        Me.R2_IP3ReciveCount.Name = "R2_IP3ReciveCount"
        Me.R2_IP3ReciveCount.ReadOnly = True
        Me.R2_IP3ReciveCount.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        'R2_IP4
        DataGridViewCellStyle36.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.R2_IP4.DefaultCellStyle = DataGridViewCellStyle36
        Me.R2_IP4.HeaderText = "IP4"
        Me.R2_IP4.MaxInputLength = 15
        Me.R2_IP4.Name = "R2_IP4"
        Me.R2_IP4.ReadOnly = True
        Me.R2_IP4.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        'R2_IP4ReciveCount
        DataGridViewCellStyle37.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.R2_IP4ReciveCount.DefaultCellStyle = DataGridViewCellStyle37
        Me.R2_IP4ReciveCount.HeaderText = "IP4受信ｶｳﾝﾀ"
        Me.R2_IP4ReciveCount.MaxInputLength = 10
        Me.R2_IP4ReciveCount.Name = "R2_IP4ReciveCount"
        Me.R2_IP4ReciveCount.ReadOnly = True
        Me.R2_IP4ReciveCount.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        'R2_IP5
        DataGridViewCellStyle38.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.R2_IP5.DefaultCellStyle = DataGridViewCellStyle38
        Me.R2_IP5.HeaderText = "IP5"
        Me.R2_IP5.MaxInputLength = 15
        Me.R2_IP5.Name = "R2_IP5"
        Me.R2_IP5.ReadOnly = True
        Me.R2_IP5.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        'R2_IP5ReciveCount
        DataGridViewCellStyle39.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.R2_IP5ReciveCount.DefaultCellStyle = DataGridViewCellStyle39
        Me.R2_IP5ReciveCount.HeaderText = "IP5受信ｶｳﾝﾀ"
        Me.R2_IP5ReciveCount.MaxInputLength = 10
        Me.R2_IP5ReciveCount.Name = "R2_IP5ReciveCount"
        Me.R2_IP5ReciveCount.ReadOnly = True
        Me.R2_IP5ReciveCount.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        'R2_IP6
        DataGridViewCellStyle40.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.R2_IP6.DefaultCellStyle = DataGridViewCellStyle40
        Me.R2_IP6.HeaderText = "IP6"
        Me.R2_IP6.MaxInputLength = 15
        Me.R2_IP6.Name = "R2_IP6"
        Me.R2_IP6.ReadOnly = True
        Me.R2_IP6.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        'R2_IP6ReciveCount
        DataGridViewCellStyle41.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.R2_IP6ReciveCount.DefaultCellStyle = DataGridViewCellStyle41
        Me.R2_IP6ReciveCount.HeaderText = "IP6受信ｶｳﾝﾀ"
        Me.R2_IP6ReciveCount.MaxInputLength = 10
        Me.R2_IP6ReciveCount.Name = "R2_IP6ReciveCount"
        Me.R2_IP6ReciveCount.ReadOnly = True
        Me.R2_IP6ReciveCount.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        'R2_IP7
        DataGridViewCellStyle42.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.R2_IP7.DefaultCellStyle = DataGridViewCellStyle42
        Me.R2_IP7.HeaderText = "IP7"
        Me.R2_IP7.MaxInputLength = 15
        Me.R2_IP7.Name = "R2_IP7"
        Me.R2_IP7.ReadOnly = True
        Me.R2_IP7.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        'R2_IP7ReciveCount
        DataGridViewCellStyle43.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.R2_IP7ReciveCount.DefaultCellStyle = DataGridViewCellStyle43
        Me.R2_IP7ReciveCount.HeaderText = "IP7受信ｶｳﾝﾀ"
        Me.R2_IP7ReciveCount.MaxInputLength = 10
        Me.R2_IP7ReciveCount.Name = "R2_IP7ReciveCount"
        Me.R2_IP7ReciveCount.ReadOnly = True
        Me.R2_IP7ReciveCount.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        'R2_IP8
        DataGridViewCellStyle44.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.R2_IP8.DefaultCellStyle = DataGridViewCellStyle44
        Me.R2_IP8.HeaderText = "IP8"
        Me.R2_IP8.MaxInputLength = 15
        Me.R2_IP8.Name = "R2_IP8"
        Me.R2_IP8.ReadOnly = True
        Me.R2_IP8.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        'R2_IP8ReciveCount
        DataGridViewCellStyle45.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.R2_IP8ReciveCount.DefaultCellStyle = DataGridViewCellStyle45
        Me.R2_IP8ReciveCount.HeaderText = "IP8受信ｶｳﾝﾀ"
        Me.R2_IP8ReciveCount.MaxInputLength = 10
        Me.R2_IP8ReciveCount.Name = "R2_IP8ReciveCount"
        Me.R2_IP8ReciveCount.ReadOnly = True
        Me.R2_IP8ReciveCount.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        'R2_IP9
        DataGridViewCellStyle46.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.R2_IP9.DefaultCellStyle = DataGridViewCellStyle46
        Me.R2_IP9.HeaderText = "IP9"
        Me.R2_IP9.MaxInputLength = 15
        Me.R2_IP9.Name = "R2_IP9"
        Me.R2_IP9.ReadOnly = True
        Me.R2_IP9.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        'R2_IP9ReciveCount
        DataGridViewCellStyle47.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.R2_IP9ReciveCount.DefaultCellStyle = DataGridViewCellStyle47
        Me.R2_IP9ReciveCount.HeaderText = "IP9受信ｶｳﾝﾀ"
        Me.R2_IP9ReciveCount.MaxInputLength = 10
        Me.R2_IP9ReciveCount.Name = "R2_IP9ReciveCount"
        Me.R2_IP9ReciveCount.ReadOnly = True
        Me.R2_IP9ReciveCount.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        'R2_IP10
        DataGridViewCellStyle48.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.R2_IP10.DefaultCellStyle = DataGridViewCellStyle48
        Me.R2_IP10.HeaderText = "IP10"
        Me.R2_IP10.MaxInputLength = 15
        Me.R2_IP10.Name = "R2_IP10"
        Me.R2_IP10.ReadOnly = True
        Me.R2_IP10.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        'R2_IP10ReciveCount
        DataGridViewCellStyle49.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.R2_IP10ReciveCount.DefaultCellStyle = DataGridViewCellStyle49
        Me.R2_IP10ReciveCount.HeaderText = "IP10受信ｶｳﾝﾀ"
        Me.R2_IP10ReciveCount.MaxInputLength = 10
        Me.R2_IP10ReciveCount.Name = "R2_IP10ReciveCount"
        Me.R2_IP10ReciveCount.ReadOnly = True
        Me.R2_IP10ReciveCount.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        'frmResultNodeCheck
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(794, 568)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmResultNodeCheck"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "測定結果"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        CType(Me.dgvResult2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvResult1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents cmdCheckResult As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboNodeNo As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents radResult2 As System.Windows.Forms.RadioButton
    Friend WithEvents radResult1 As System.Windows.Forms.RadioButton
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents cmdOutputCSV As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents dgvResult1 As System.Windows.Forms.DataGridView
    Friend WithEvents dgvResult2 As System.Windows.Forms.DataGridView
    Friend WithEvents SaveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents R1_No As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents R1_Count As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents R1_StartDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents R1_EndDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents R1_TokenHoldTimeMax As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents R1_TokenHoldTimeMin As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents R1_MaxAverage As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents R1_MinAverage As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents R1_TokenDisCount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents R1_TokenDisTime As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents R1_TokenCreCount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents R1_TokenCreTime As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents R1_TokenHoldTimeoutCount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents R1_TokenHoldTimeoutTime As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents R1_TokenWatchTimeoutCount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents R1_TokenWatchTimeoutTime As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents R1_TokenHoldTimeMaxTime As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents R1_TokenHoldTimeCheckTime As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents R1_TokenHoldTimeCheckCount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents R1_ReCycleMaxTime As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents R1_CyclickReciveCount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents R1_CyclickReciveErrCount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents R1_CyclickReciveErrTime As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents R1_MsgReciveErrCount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents R1_MsgReciveErrTime As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents R2_No As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents R2_Count As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents R2_StartDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents R2_EndDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents R2_IP1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents R2_IP1ReciveCount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents R2_IP2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents R2_IP2ReciveCount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents R2_IP3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents R2_IP3ReciveCount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents R2_IP4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents R2_IP4ReciveCount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents R2_IP5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents R2_IP5ReciveCount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents R2_IP6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents R2_IP6ReciveCount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents R2_IP7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents R2_IP7ReciveCount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents R2_IP8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents R2_IP8ReciveCount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents R2_IP9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents R2_IP9ReciveCount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents R2_IP10 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents R2_IP10ReciveCount As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
