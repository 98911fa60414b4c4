<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class mdiNodeList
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
    Me.Panel1 = New System.Windows.Forms.Panel
    Me.cmdSearch = New System.Windows.Forms.Button
    Me.lblSearchPer = New System.Windows.Forms.Label
    Me.lblShinchoku = New System.Windows.Forms.Label
    Me.lblSearchState = New System.Windows.Forms.Label
    Me.lblms = New System.Windows.Forms.Label
    Me.txtTimeOut = New System.Windows.Forms.TextBox
    Me.lblTimeOut = New System.Windows.Forms.Label
    Me.chkMyNetwork = New System.Windows.Forms.CheckBox
    Me.txtIP4_2 = New System.Windows.Forms.TextBox
    Me.lblDot4 = New System.Windows.Forms.Label
    Me.txtIP4_1 = New System.Windows.Forms.TextBox
    Me.lblDot3 = New System.Windows.Forms.Label
    Me.txtIP3 = New System.Windows.Forms.TextBox
    Me.lblDot2 = New System.Windows.Forms.Label
    Me.txtIP2 = New System.Windows.Forms.TextBox
    Me.lblDot = New System.Windows.Forms.Label
    Me.txtIP1 = New System.Windows.Forms.TextBox
    Me.ｌｂｌKensakuNetWork = New System.Windows.Forms.Label
    Me.Panel2 = New System.Windows.Forms.Panel
    Me.cmdCheckState = New System.Windows.Forms.Button
    Me.cmdReset = New System.Windows.Forms.Button
    Me.cmdOutputCSV = New System.Windows.Forms.Button
    Me.cmdAllOut = New System.Windows.Forms.Button
    Me.cmdAllSelect = New System.Windows.Forms.Button
    Me.Panel3 = New System.Windows.Forms.Panel
    Me.LblComent2 = New System.Windows.Forms.Label
    Me.LblComent1 = New System.Windows.Forms.Label
    Me.dgvNodeList = New System.Windows.Forms.DataGridView
    Me.lblNodeList = New System.Windows.Forms.Label
    Me.SaveFileDialog = New System.Windows.Forms.SaveFileDialog
    Me.NodeChack = New System.Windows.Forms.DataGridViewCheckBoxColumn
    Me.NodeNo = New System.Windows.Forms.DataGridViewTextBoxColumn
    Me.NodeName = New System.Windows.Forms.DataGridViewTextBoxColumn
    Me.ClassName = New System.Windows.Forms.DataGridViewTextBoxColumn
    Me.VenderName = New System.Windows.Forms.DataGridViewTextBoxColumn
    Me.VenderStyle = New System.Windows.Forms.DataGridViewTextBoxColumn
    Me.UpState = New System.Windows.Forms.DataGridViewTextBoxColumn
    Me.FAState = New System.Windows.Forms.DataGridViewTextBoxColumn
    Me.MyState = New System.Windows.Forms.DataGridViewTextBoxColumn
    Me.Common1Adress = New System.Windows.Forms.DataGridViewTextBoxColumn
    Me.Common1Size = New System.Windows.Forms.DataGridViewTextBoxColumn
    Me.Common2Adress = New System.Windows.Forms.DataGridViewTextBoxColumn
    Me.Common2Size = New System.Windows.Forms.DataGridViewTextBoxColumn
    Me.TokenCheckTime = New System.Windows.Forms.DataGridViewTextBoxColumn
    Me.MinFrame = New System.Windows.Forms.DataGridViewTextBoxColumn
    Me.Panel1.SuspendLayout()
    Me.Panel2.SuspendLayout()
    Me.Panel3.SuspendLayout()
    CType(Me.dgvNodeList, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'Panel1
    '
    Me.Panel1.Controls.Add(Me.cmdSearch)
    Me.Panel1.Controls.Add(Me.lblSearchPer)
    Me.Panel1.Controls.Add(Me.lblShinchoku)
    Me.Panel1.Controls.Add(Me.lblSearchState)
    Me.Panel1.Controls.Add(Me.lblms)
    Me.Panel1.Controls.Add(Me.txtTimeOut)
    Me.Panel1.Controls.Add(Me.lblTimeOut)
    Me.Panel1.Controls.Add(Me.chkMyNetwork)
    Me.Panel1.Controls.Add(Me.txtIP4_2)
    Me.Panel1.Controls.Add(Me.lblDot4)
    Me.Panel1.Controls.Add(Me.txtIP4_1)
    Me.Panel1.Controls.Add(Me.lblDot3)
    Me.Panel1.Controls.Add(Me.txtIP3)
    Me.Panel1.Controls.Add(Me.lblDot2)
    Me.Panel1.Controls.Add(Me.txtIP2)
    Me.Panel1.Controls.Add(Me.lblDot)
    Me.Panel1.Controls.Add(Me.txtIP1)
    Me.Panel1.Controls.Add(Me.ｌｂｌKensakuNetWork)
    Me.Panel1.Location = New System.Drawing.Point(12, 12)
    Me.Panel1.Name = "Panel1"
    Me.Panel1.Size = New System.Drawing.Size(952, 104)
    Me.Panel1.TabIndex = 1
    '
    'cmdSearch
    '
    Me.cmdSearch.Location = New System.Drawing.Point(836, 64)
    Me.cmdSearch.Name = "cmdSearch"
    Me.cmdSearch.Size = New System.Drawing.Size(108, 36)
    Me.cmdSearch.TabIndex = 8
    Me.cmdSearch.Text = "検索(&S)"
    Me.cmdSearch.UseVisualStyleBackColor = True
    '
    'lblSearchPer
    '
    Me.lblSearchPer.Location = New System.Drawing.Point(232, 76)
    Me.lblSearchPer.Name = "lblSearchPer"
    Me.lblSearchPer.Size = New System.Drawing.Size(44, 16)
    Me.lblSearchPer.TabIndex = 17
    Me.lblSearchPer.Text = "ZZ9%"
    '
    'lblShinchoku
    '
    Me.lblShinchoku.Location = New System.Drawing.Point(188, 76)
    Me.lblShinchoku.Name = "lblShinchoku"
    Me.lblShinchoku.Size = New System.Drawing.Size(44, 16)
    Me.lblShinchoku.TabIndex = 16
    Me.lblShinchoku.Text = "進捗："
    '
    'lblSearchState
    '
    Me.lblSearchState.Location = New System.Drawing.Point(12, 76)
    Me.lblSearchState.Name = "lblSearchState"
    Me.lblSearchState.Size = New System.Drawing.Size(168, 16)
    Me.lblSearchState.TabIndex = 15
    Me.lblSearchState.Text = "※※※ ﾉｰﾄﾞ検索中 ※※※"
    '
    'lblms
    '
    Me.lblms.AutoSize = True
    Me.lblms.Location = New System.Drawing.Point(708, 28)
    Me.lblms.Name = "lblms"
    Me.lblms.Size = New System.Drawing.Size(17, 12)
    Me.lblms.TabIndex = 14
    Me.lblms.Text = "ms"
    '
    'txtTimeOut
    '
    Me.txtTimeOut.BackColor = System.Drawing.Color.Lavender
    Me.txtTimeOut.Location = New System.Drawing.Point(656, 24)
    Me.txtTimeOut.MaxLength = 5
    Me.txtTimeOut.Name = "txtTimeOut"
    Me.txtTimeOut.Size = New System.Drawing.Size(48, 19)
    Me.txtTimeOut.TabIndex = 7
    Me.txtTimeOut.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'lblTimeOut
    '
    Me.lblTimeOut.AutoSize = True
    Me.lblTimeOut.Location = New System.Drawing.Point(548, 28)
    Me.lblTimeOut.Name = "lblTimeOut"
    Me.lblTimeOut.Size = New System.Drawing.Size(107, 12)
    Me.lblTimeOut.TabIndex = 12
    Me.lblTimeOut.Text = "応答タイムアウト:"
    '
    'chkMyNetwork
    '
    Me.chkMyNetwork.AutoSize = True
    Me.chkMyNetwork.Location = New System.Drawing.Point(400, 28)
    Me.chkMyNetwork.Name = "chkMyNetwork"
    Me.chkMyNetwork.Size = New System.Drawing.Size(108, 16)
    Me.chkMyNetwork.TabIndex = 1
    Me.chkMyNetwork.Text = "自ネットワーク"
    Me.chkMyNetwork.UseVisualStyleBackColor = True
    '
    'txtIP4_2
    '
    Me.txtIP4_2.Location = New System.Drawing.Point(316, 24)
    Me.txtIP4_2.MaxLength = 3
    Me.txtIP4_2.Name = "txtIP4_2"
    Me.txtIP4_2.Size = New System.Drawing.Size(32, 19)
    Me.txtIP4_2.TabIndex = 6
    Me.txtIP4_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'lblDot4
    '
    Me.lblDot4.AutoSize = True
    Me.lblDot4.Location = New System.Drawing.Point(292, 28)
    Me.lblDot4.Name = "lblDot4"
    Me.lblDot4.Size = New System.Drawing.Size(17, 12)
    Me.lblDot4.TabIndex = 9
    Me.lblDot4.Text = "～"
    '
    'txtIP4_1
    '
    Me.txtIP4_1.Location = New System.Drawing.Point(252, 24)
    Me.txtIP4_1.MaxLength = 3
    Me.txtIP4_1.Name = "txtIP4_1"
    Me.txtIP4_1.Size = New System.Drawing.Size(32, 19)
    Me.txtIP4_1.TabIndex = 5
    Me.txtIP4_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'lblDot3
    '
    Me.lblDot3.AutoSize = True
    Me.lblDot3.Location = New System.Drawing.Point(240, 28)
    Me.lblDot3.Name = "lblDot3"
    Me.lblDot3.Size = New System.Drawing.Size(11, 12)
    Me.lblDot3.TabIndex = 7
    Me.lblDot3.Text = "."
    '
    'txtIP3
    '
    Me.txtIP3.BackColor = System.Drawing.Color.Lavender
    Me.txtIP3.Location = New System.Drawing.Point(208, 24)
    Me.txtIP3.MaxLength = 3
    Me.txtIP3.Name = "txtIP3"
    Me.txtIP3.Size = New System.Drawing.Size(32, 19)
    Me.txtIP3.TabIndex = 4
    Me.txtIP3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'lblDot2
    '
    Me.lblDot2.AutoSize = True
    Me.lblDot2.Location = New System.Drawing.Point(196, 28)
    Me.lblDot2.Name = "lblDot2"
    Me.lblDot2.Size = New System.Drawing.Size(11, 12)
    Me.lblDot2.TabIndex = 5
    Me.lblDot2.Text = "."
    '
    'txtIP2
    '
    Me.txtIP2.BackColor = System.Drawing.Color.Lavender
    Me.txtIP2.Location = New System.Drawing.Point(164, 24)
    Me.txtIP2.MaxLength = 3
    Me.txtIP2.Name = "txtIP2"
    Me.txtIP2.Size = New System.Drawing.Size(32, 19)
    Me.txtIP2.TabIndex = 3
    Me.txtIP2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'lblDot
    '
    Me.lblDot.AutoSize = True
    Me.lblDot.Location = New System.Drawing.Point(152, 28)
    Me.lblDot.Name = "lblDot"
    Me.lblDot.Size = New System.Drawing.Size(11, 12)
    Me.lblDot.TabIndex = 3
    Me.lblDot.Text = "."
    '
    'txtIP1
    '
    Me.txtIP1.BackColor = System.Drawing.Color.Lavender
    Me.txtIP1.Location = New System.Drawing.Point(120, 24)
    Me.txtIP1.MaxLength = 3
    Me.txtIP1.Name = "txtIP1"
    Me.txtIP1.Size = New System.Drawing.Size(32, 19)
    Me.txtIP1.TabIndex = 2
    Me.txtIP1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'ｌｂｌKensakuNetWork
    '
    Me.ｌｂｌKensakuNetWork.AutoSize = True
    Me.ｌｂｌKensakuNetWork.Location = New System.Drawing.Point(12, 28)
    Me.ｌｂｌKensakuNetWork.Name = "ｌｂｌKensakuNetWork"
    Me.ｌｂｌKensakuNetWork.Size = New System.Drawing.Size(107, 12)
    Me.ｌｂｌKensakuNetWork.TabIndex = 1
    Me.ｌｂｌKensakuNetWork.Text = "検索ネットワーク:"
    '
    'Panel2
    '
    Me.Panel2.Controls.Add(Me.cmdCheckState)
    Me.Panel2.Controls.Add(Me.cmdReset)
    Me.Panel2.Controls.Add(Me.cmdOutputCSV)
    Me.Panel2.Controls.Add(Me.cmdAllOut)
    Me.Panel2.Controls.Add(Me.cmdAllSelect)
    Me.Panel2.Location = New System.Drawing.Point(12, 572)
    Me.Panel2.Name = "Panel2"
    Me.Panel2.Size = New System.Drawing.Size(952, 48)
    Me.Panel2.TabIndex = 2
    '
    'cmdCheckState
    '
    Me.cmdCheckState.Location = New System.Drawing.Point(832, 8)
    Me.cmdCheckState.Name = "cmdCheckState"
    Me.cmdCheckState.Size = New System.Drawing.Size(108, 36)
    Me.cmdCheckState.TabIndex = 14
    Me.cmdCheckState.Text = "測定(&C)"
    Me.cmdCheckState.UseVisualStyleBackColor = True
    '
    'cmdReset
    '
    Me.cmdReset.Location = New System.Drawing.Point(716, 8)
    Me.cmdReset.Name = "cmdReset"
    Me.cmdReset.Size = New System.Drawing.Size(108, 36)
    Me.cmdReset.TabIndex = 13
    Me.cmdReset.Text = "リセット(&R)"
    Me.cmdReset.UseVisualStyleBackColor = True
    '
    'cmdOutputCSV
    '
    Me.cmdOutputCSV.Location = New System.Drawing.Point(600, 8)
    Me.cmdOutputCSV.Name = "cmdOutputCSV"
    Me.cmdOutputCSV.Size = New System.Drawing.Size(108, 36)
    Me.cmdOutputCSV.TabIndex = 12
    Me.cmdOutputCSV.Text = "CSV出力(&O)"
    Me.cmdOutputCSV.UseVisualStyleBackColor = True
    '
    'cmdAllOut
    '
    Me.cmdAllOut.Location = New System.Drawing.Point(124, 8)
    Me.cmdAllOut.Name = "cmdAllOut"
    Me.cmdAllOut.Size = New System.Drawing.Size(108, 36)
    Me.cmdAllOut.TabIndex = 11
    Me.cmdAllOut.Text = "一括解除(&Z)"
    Me.cmdAllOut.UseVisualStyleBackColor = True
    '
    'cmdAllSelect
    '
    Me.cmdAllSelect.Location = New System.Drawing.Point(8, 8)
    Me.cmdAllSelect.Name = "cmdAllSelect"
    Me.cmdAllSelect.Size = New System.Drawing.Size(108, 36)
    Me.cmdAllSelect.TabIndex = 10
    Me.cmdAllSelect.Text = "一括選択(&A)"
    Me.cmdAllSelect.UseVisualStyleBackColor = True
    '
    'Panel3
    '
    Me.Panel3.Controls.Add(Me.LblComent2)
    Me.Panel3.Controls.Add(Me.LblComent1)
    Me.Panel3.Controls.Add(Me.dgvNodeList)
    Me.Panel3.Controls.Add(Me.lblNodeList)
    Me.Panel3.Location = New System.Drawing.Point(12, 120)
    Me.Panel3.Name = "Panel3"
    Me.Panel3.Size = New System.Drawing.Size(952, 448)
    Me.Panel3.TabIndex = 3
    '
    'LblComent2
    '
    Me.LblComent2.AutoSize = True
    Me.LblComent2.ForeColor = System.Drawing.Color.Red
    Me.LblComent2.Location = New System.Drawing.Point(744, 432)
    Me.LblComent2.Name = "LblComent2"
    Me.LblComent2.Size = New System.Drawing.Size(191, 12)
    Me.LblComent2.TabIndex = 11
    Me.LblComent2.Text = "※ ｺﾓﾝﾒﾓﾘのｱﾄﾞﾚｽ/ｻｲｽﾞはﾜｰﾄﾞ単位"
    '
    'LblComent1
    '
    Me.LblComent1.AutoSize = True
    Me.LblComent1.ForeColor = System.Drawing.Color.Red
    Me.LblComent1.Location = New System.Drawing.Point(744, 416)
    Me.LblComent1.Name = "LblComent1"
    Me.LblComent1.Size = New System.Drawing.Size(185, 12)
    Me.LblComent1.TabIndex = 10
    Me.LblComent1.Text = "※ ｱﾄﾞﾚｽは16進、ｻｲｽﾞは10進表示"
    '
    'dgvNodeList
    '
    Me.dgvNodeList.AllowUserToAddRows = False
    Me.dgvNodeList.AllowUserToDeleteRows = False
    Me.dgvNodeList.AllowUserToResizeColumns = False
    Me.dgvNodeList.AllowUserToResizeRows = False
    Me.dgvNodeList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
    Me.dgvNodeList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.NodeChack, Me.NodeNo, Me.NodeName, Me.ClassName, Me.VenderName, Me.VenderStyle, Me.UpState, Me.FAState, Me.MyState, Me.Common1Adress, Me.Common1Size, Me.Common2Adress, Me.Common2Size, Me.TokenCheckTime, Me.MinFrame})
    Me.dgvNodeList.Location = New System.Drawing.Point(12, 28)
    Me.dgvNodeList.Name = "dgvNodeList"
    Me.dgvNodeList.RowHeadersVisible = False
    Me.dgvNodeList.RowTemplate.Height = 21
    Me.dgvNodeList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
    Me.dgvNodeList.Size = New System.Drawing.Size(928, 384)
    Me.dgvNodeList.TabIndex = 9
    '
    'lblNodeList
    '
    Me.lblNodeList.AutoSize = True
    Me.lblNodeList.Location = New System.Drawing.Point(12, 8)
    Me.lblNodeList.Name = "lblNodeList"
    Me.lblNodeList.Size = New System.Drawing.Size(71, 12)
    Me.lblNodeList.TabIndex = 2
    Me.lblNodeList.Text = "ノード一覧:"
    '
    'SaveFileDialog
    '
    '
    'NodeChack
    '
    Me.NodeChack.Frozen = True
    Me.NodeChack.HeaderText = ""
    Me.NodeChack.Name = "NodeChack"
    Me.NodeChack.Width = 30
    '
    'NodeNo
    '
    DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
    Me.NodeNo.DefaultCellStyle = DataGridViewCellStyle1
    Me.NodeNo.Frozen = True
    Me.NodeNo.HeaderText = "No."
    Me.NodeNo.MaxInputLength = 3
    Me.NodeNo.Name = "NodeNo"
    Me.NodeNo.ReadOnly = True
    Me.NodeNo.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
    Me.NodeNo.Width = 50
    '
    'NodeName
    '
    DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
    Me.NodeName.DefaultCellStyle = DataGridViewCellStyle2
    Me.NodeName.Frozen = True
    Me.NodeName.HeaderText = "ノード名"
    Me.NodeName.MaxInputLength = 10
    Me.NodeName.Name = "NodeName"
    Me.NodeName.ReadOnly = True
    Me.NodeName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
    '
    'ClassName
    '
    DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
    Me.ClassName.DefaultCellStyle = DataGridViewCellStyle3
    Me.ClassName.HeaderText = "クラス名"
    Me.ClassName.MaxInputLength = 14
    Me.ClassName.Name = "ClassName"
    Me.ClassName.ReadOnly = True
    Me.ClassName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
    '
    'VenderName
    '
    DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
    Me.VenderName.DefaultCellStyle = DataGridViewCellStyle4
    Me.VenderName.HeaderText = "ベンダ名"
    Me.VenderName.MaxInputLength = 10
    Me.VenderName.Name = "VenderName"
    Me.VenderName.ReadOnly = True
    Me.VenderName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
    '
    'VenderStyle
    '
    DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
    Me.VenderStyle.DefaultCellStyle = DataGridViewCellStyle5
    Me.VenderStyle.HeaderText = "ベンダ形式"
    Me.VenderStyle.MaxInputLength = 10
    Me.VenderStyle.Name = "VenderStyle"
    Me.VenderStyle.ReadOnly = True
    Me.VenderStyle.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
    '
    'UpState
    '
    DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
    Me.UpState.DefaultCellStyle = DataGridViewCellStyle6
    Me.UpState.HeaderText = "上状態"
    Me.UpState.MaxInputLength = 4
    Me.UpState.Name = "UpState"
    Me.UpState.ReadOnly = True
    Me.UpState.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
    '
    'FAState
    '
    DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
    Me.FAState.DefaultCellStyle = DataGridViewCellStyle7
    Me.FAState.HeaderText = "FA状態"
    Me.FAState.MaxInputLength = 2
    Me.FAState.Name = "FAState"
    Me.FAState.ReadOnly = True
    Me.FAState.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
    '
    'MyState
    '
    DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
    Me.MyState.DefaultCellStyle = DataGridViewCellStyle8
    Me.MyState.HeaderText = "自状態"
    Me.MyState.MaxInputLength = 4
    Me.MyState.Name = "MyState"
    Me.MyState.ReadOnly = True
    Me.MyState.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
    '
    'Common1Adress
    '
    DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
    Me.Common1Adress.DefaultCellStyle = DataGridViewCellStyle9
    Me.Common1Adress.HeaderText = "コモン1アドレス"
    Me.Common1Adress.MaxInputLength = 3
    Me.Common1Adress.Name = "Common1Adress"
    Me.Common1Adress.ReadOnly = True
    Me.Common1Adress.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
    Me.Common1Adress.Width = 80
    '
    'Common1Size
    '
    DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
    Me.Common1Size.DefaultCellStyle = DataGridViewCellStyle10
    Me.Common1Size.HeaderText = "コモン1サイズ"
    Me.Common1Size.MaxInputLength = 3
    Me.Common1Size.Name = "Common1Size"
    Me.Common1Size.ReadOnly = True
    Me.Common1Size.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
    Me.Common1Size.Width = 80
    '
    'Common2Adress
    '
    DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
    Me.Common2Adress.DefaultCellStyle = DataGridViewCellStyle11
    Me.Common2Adress.HeaderText = "コモン2アドレス"
    Me.Common2Adress.MaxInputLength = 4
    Me.Common2Adress.Name = "Common2Adress"
    Me.Common2Adress.ReadOnly = True
    Me.Common2Adress.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
    Me.Common2Adress.Width = 80
    '
    'Common2Size
    '
    DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
    Me.Common2Size.DefaultCellStyle = DataGridViewCellStyle12
    Me.Common2Size.HeaderText = "コモン2サイズ"
    Me.Common2Size.MaxInputLength = 4
    Me.Common2Size.Name = "Common2Size"
    Me.Common2Size.ReadOnly = True
    Me.Common2Size.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
    Me.Common2Size.Width = 80
    '
    'TokenCheckTime
    '
    DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
    Me.TokenCheckTime.DefaultCellStyle = DataGridViewCellStyle13
    Me.TokenCheckTime.HeaderText = "トークン監視時間"
    Me.TokenCheckTime.MaxInputLength = 3
    Me.TokenCheckTime.Name = "TokenCheckTime"
    Me.TokenCheckTime.ReadOnly = True
    Me.TokenCheckTime.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
    '
    'MinFrame
    '
    DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
    Me.MinFrame.DefaultCellStyle = DataGridViewCellStyle14
    Me.MinFrame.HeaderText = "最小許容フレーム間隔"
    Me.MinFrame.MaxInputLength = 2
    Me.MinFrame.Name = "MinFrame"
    Me.MinFrame.ReadOnly = True
    Me.MinFrame.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
    '
    'mdiNodeList
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(978, 624)
    Me.Controls.Add(Me.Panel3)
    Me.Controls.Add(Me.Panel2)
    Me.Controls.Add(Me.Panel1)
    Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
    Me.MaximizeBox = False
    Me.Name = "mdiNodeList"
    Me.ShowIcon = False
    Me.ShowInTaskbar = False
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    Me.Text = "ノード検索"
    Me.Panel1.ResumeLayout(False)
    Me.Panel1.PerformLayout()
    Me.Panel2.ResumeLayout(False)
    Me.Panel3.ResumeLayout(False)
    Me.Panel3.PerformLayout()
    CType(Me.dgvNodeList, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents Panel1 As System.Windows.Forms.Panel
  Friend WithEvents txtIP1 As System.Windows.Forms.TextBox
  Friend WithEvents ｌｂｌKensakuNetWork As System.Windows.Forms.Label
  Friend WithEvents lblDot As System.Windows.Forms.Label
  Friend WithEvents chkMyNetwork As System.Windows.Forms.CheckBox
  Friend WithEvents txtIP4_2 As System.Windows.Forms.TextBox
  Friend WithEvents lblDot4 As System.Windows.Forms.Label
  Friend WithEvents txtIP4_1 As System.Windows.Forms.TextBox
  Friend WithEvents lblDot3 As System.Windows.Forms.Label
  Friend WithEvents txtIP3 As System.Windows.Forms.TextBox
  Friend WithEvents lblDot2 As System.Windows.Forms.Label
  Friend WithEvents txtIP2 As System.Windows.Forms.TextBox
  Friend WithEvents lblms As System.Windows.Forms.Label
  Friend WithEvents txtTimeOut As System.Windows.Forms.TextBox
  Friend WithEvents lblTimeOut As System.Windows.Forms.Label
  Friend WithEvents lblSearchPer As System.Windows.Forms.Label
  Friend WithEvents lblShinchoku As System.Windows.Forms.Label
  Friend WithEvents lblSearchState As System.Windows.Forms.Label
  Friend WithEvents cmdSearch As System.Windows.Forms.Button
  Friend WithEvents Panel2 As System.Windows.Forms.Panel
  Friend WithEvents cmdReset As System.Windows.Forms.Button
  Friend WithEvents cmdOutputCSV As System.Windows.Forms.Button
  Friend WithEvents cmdAllSelect As System.Windows.Forms.Button
  Friend WithEvents cmdCheckState As System.Windows.Forms.Button
  Friend WithEvents Panel3 As System.Windows.Forms.Panel
  Friend WithEvents dgvNodeList As System.Windows.Forms.DataGridView
  Friend WithEvents lblNodeList As System.Windows.Forms.Label
  Friend WithEvents cmdAllOut As System.Windows.Forms.Button
  Friend WithEvents SaveFileDialog As System.Windows.Forms.SaveFileDialog
  Friend WithEvents LblComent1 As System.Windows.Forms.Label
  Friend WithEvents LblComent2 As System.Windows.Forms.Label
  Friend WithEvents NodeChack As System.Windows.Forms.DataGridViewCheckBoxColumn
  Friend WithEvents NodeNo As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents NodeName As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents ClassName As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents VenderName As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents VenderStyle As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents UpState As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents FAState As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents MyState As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents Common1Adress As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents Common1Size As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents Common2Adress As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents Common2Size As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents TokenCheckTime As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents MinFrame As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
