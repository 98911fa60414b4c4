<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class mdiIOAssign
    Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナで生成されたコード "

    <System.Diagnostics.DebuggerNonUserCode()> _
Public Sub New()
        MyBase.New()
        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
    End Sub
    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If Not components Is Nothing Then
                    components.Dispose()
                End If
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
		Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Me.Panel2 = New System.Windows.Forms.Panel()
		Me.cmdDelete = New System.Windows.Forms.Button()
		Me.cmdInsert = New System.Windows.Forms.Button()
		Me.cmdClose = New System.Windows.Forms.Button()
		Me.cmdSetup = New System.Windows.Forms.Button()
		Me.cmdOutputCSV = New System.Windows.Forms.Button()
		Me.cmdAllOut = New System.Windows.Forms.Button()
		Me.cmdAllSelect = New System.Windows.Forms.Button()
		Me.Panel1 = New System.Windows.Forms.Panel()
		Me.cmdRead = New System.Windows.Forms.Button()
		Me.cmdInputCSV = New System.Windows.Forms.Button()
		Me.grpMasterInfo = New System.Windows.Forms.GroupBox()
		Me.lblCommon2Size = New System.Windows.Forms.Label()
		Me.lblCommon2Adress = New System.Windows.Forms.Label()
		Me.lblCommon1Size = New System.Windows.Forms.Label()
		Me.lblCommon1Adress = New System.Windows.Forms.Label()
		Me.lblVenderStyle = New System.Windows.Forms.Label()
		Me.lblVenderName = New System.Windows.Forms.Label()
		Me.lblNodeName = New System.Windows.Forms.Label()
		Me.Label8 = New System.Windows.Forms.Label()
		Me.Label7 = New System.Windows.Forms.Label()
		Me.Label6 = New System.Windows.Forms.Label()
		Me.Label5 = New System.Windows.Forms.Label()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.cboNodeNo = New System.Windows.Forms.ComboBox()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.Panel3 = New System.Windows.Forms.Panel()
		Me.LblComent2 = New System.Windows.Forms.Label()
		Me.LblComent1 = New System.Windows.Forms.Label()
		Me.Label9 = New System.Windows.Forms.Label()
		Me.dgvIOList = New System.Windows.Forms.DataGridView()
		Me.chkNodeSelect = New System.Windows.Forms.DataGridViewCheckBoxColumn()
		Me.NodeNo = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.IOInputAdress = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.IOInputSet = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.IOInputSize = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.IOOutputAdress = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.IOOutputKbn = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.IOOutputSzie = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.InputStatusAdress = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.InputStatusKbn = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.OutputStatusAdress = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.OutputStatusKbn = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.Common1Adress = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.Common1Size = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.Common2Adress = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.Common2Size = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.SaveFileDialog = New System.Windows.Forms.SaveFileDialog()
		Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog()
		Me.Panel2.SuspendLayout()
		Me.Panel1.SuspendLayout()
		Me.grpMasterInfo.SuspendLayout()
		Me.Panel3.SuspendLayout()
		CType(Me.dgvIOList, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'Panel2
		'
		Me.Panel2.Controls.Add(Me.cmdDelete)
		Me.Panel2.Controls.Add(Me.cmdInsert)
		Me.Panel2.Controls.Add(Me.cmdClose)
		Me.Panel2.Controls.Add(Me.cmdSetup)
		Me.Panel2.Controls.Add(Me.cmdOutputCSV)
		Me.Panel2.Controls.Add(Me.cmdAllOut)
		Me.Panel2.Controls.Add(Me.cmdAllSelect)
		Me.Panel2.Location = New System.Drawing.Point(0, 516)
		Me.Panel2.Name = "Panel2"
		Me.Panel2.Size = New System.Drawing.Size(900, 48)
		Me.Panel2.TabIndex = 3
		'
		'cmdDelete
		'
		Me.cmdDelete.Location = New System.Drawing.Point(368, 8)
		Me.cmdDelete.Name = "cmdDelete"
		Me.cmdDelete.Size = New System.Drawing.Size(108, 36)
		Me.cmdDelete.TabIndex = 25
		Me.cmdDelete.Text = "削除(&D)"
		Me.cmdDelete.UseVisualStyleBackColor = True
		'
		'cmdInsert
		'
		Me.cmdInsert.Location = New System.Drawing.Point(240, 8)
		Me.cmdInsert.Name = "cmdInsert"
		Me.cmdInsert.Size = New System.Drawing.Size(120, 36)
		Me.cmdInsert.TabIndex = 24
		Me.cmdInsert.Text = "挿入(&I)"
		Me.cmdInsert.UseVisualStyleBackColor = True
		'
		'cmdClose
		'
		Me.cmdClose.Location = New System.Drawing.Point(784, 8)
		Me.cmdClose.Name = "cmdClose"
		Me.cmdClose.Size = New System.Drawing.Size(108, 36)
		Me.cmdClose.TabIndex = 23
		Me.cmdClose.Text = "閉じる(&X)"
		Me.cmdClose.UseVisualStyleBackColor = True
		'
		'cmdSetup
		'
		Me.cmdSetup.Location = New System.Drawing.Point(668, 8)
		Me.cmdSetup.Name = "cmdSetup"
		Me.cmdSetup.Size = New System.Drawing.Size(108, 36)
		Me.cmdSetup.TabIndex = 22
		Me.cmdSetup.Text = "設定(&S)"
		Me.cmdSetup.UseVisualStyleBackColor = True
		'
		'cmdOutputCSV
		'
		Me.cmdOutputCSV.Location = New System.Drawing.Point(552, 8)
		Me.cmdOutputCSV.Name = "cmdOutputCSV"
		Me.cmdOutputCSV.Size = New System.Drawing.Size(108, 36)
		Me.cmdOutputCSV.TabIndex = 21
		Me.cmdOutputCSV.Text = "CSV出力(&O)"
		Me.cmdOutputCSV.UseVisualStyleBackColor = True
		'
		'cmdAllOut
		'
		Me.cmdAllOut.Location = New System.Drawing.Point(124, 8)
		Me.cmdAllOut.Name = "cmdAllOut"
		Me.cmdAllOut.Size = New System.Drawing.Size(108, 36)
		Me.cmdAllOut.TabIndex = 20
		Me.cmdAllOut.Text = "一括解除(&Z)"
		Me.cmdAllOut.UseVisualStyleBackColor = True
		'
		'cmdAllSelect
		'
		Me.cmdAllSelect.Location = New System.Drawing.Point(8, 8)
		Me.cmdAllSelect.Name = "cmdAllSelect"
		Me.cmdAllSelect.Size = New System.Drawing.Size(108, 36)
		Me.cmdAllSelect.TabIndex = 19
		Me.cmdAllSelect.Text = "一括選択(&A)"
		Me.cmdAllSelect.UseVisualStyleBackColor = True
		'
		'Panel1
		'
		Me.Panel1.Controls.Add(Me.cmdRead)
		Me.Panel1.Controls.Add(Me.cmdInputCSV)
		Me.Panel1.Controls.Add(Me.grpMasterInfo)
		Me.Panel1.Location = New System.Drawing.Point(0, 0)
		Me.Panel1.Name = "Panel1"
		Me.Panel1.Size = New System.Drawing.Size(900, 168)
		Me.Panel1.TabIndex = 4
		'
		'cmdRead
		'
		Me.cmdRead.Location = New System.Drawing.Point(784, 128)
		Me.cmdRead.Name = "cmdRead"
		Me.cmdRead.Size = New System.Drawing.Size(108, 36)
		Me.cmdRead.TabIndex = 24
		Me.cmdRead.Text = "読込(&R)"
		Me.cmdRead.UseVisualStyleBackColor = True
		'
		'cmdInputCSV
		'
		Me.cmdInputCSV.Location = New System.Drawing.Point(668, 128)
		Me.cmdInputCSV.Name = "cmdInputCSV"
		Me.cmdInputCSV.Size = New System.Drawing.Size(108, 36)
		Me.cmdInputCSV.TabIndex = 23
		Me.cmdInputCSV.Text = "CSV取込(&T)"
		Me.cmdInputCSV.UseVisualStyleBackColor = True
		'
		'grpMasterInfo
		'
		Me.grpMasterInfo.Controls.Add(Me.lblCommon2Size)
		Me.grpMasterInfo.Controls.Add(Me.lblCommon2Adress)
		Me.grpMasterInfo.Controls.Add(Me.lblCommon1Size)
		Me.grpMasterInfo.Controls.Add(Me.lblCommon1Adress)
		Me.grpMasterInfo.Controls.Add(Me.lblVenderStyle)
		Me.grpMasterInfo.Controls.Add(Me.lblVenderName)
		Me.grpMasterInfo.Controls.Add(Me.lblNodeName)
		Me.grpMasterInfo.Controls.Add(Me.Label8)
		Me.grpMasterInfo.Controls.Add(Me.Label7)
		Me.grpMasterInfo.Controls.Add(Me.Label6)
		Me.grpMasterInfo.Controls.Add(Me.Label5)
		Me.grpMasterInfo.Controls.Add(Me.Label4)
		Me.grpMasterInfo.Controls.Add(Me.cboNodeNo)
		Me.grpMasterInfo.Controls.Add(Me.Label3)
		Me.grpMasterInfo.Controls.Add(Me.Label2)
		Me.grpMasterInfo.Controls.Add(Me.Label1)
		Me.grpMasterInfo.Location = New System.Drawing.Point(12, 12)
		Me.grpMasterInfo.Name = "grpMasterInfo"
		Me.grpMasterInfo.Size = New System.Drawing.Size(876, 108)
		Me.grpMasterInfo.TabIndex = 0
		Me.grpMasterInfo.TabStop = False
		Me.grpMasterInfo.Text = "マスタ情報"
		'
		'lblCommon2Size
		'
		Me.lblCommon2Size.AutoSize = True
		Me.lblCommon2Size.Location = New System.Drawing.Point(712, 80)
		Me.lblCommon2Size.Name = "lblCommon2Size"
		Me.lblCommon2Size.Size = New System.Drawing.Size(29, 12)
		Me.lblCommon2Size.TabIndex = 15
		Me.lblCommon2Size.Text = "XXXX"
		'
		'lblCommon2Adress
		'
		Me.lblCommon2Adress.AutoSize = True
		Me.lblCommon2Adress.Location = New System.Drawing.Point(496, 80)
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
		Me.lblVenderStyle.Location = New System.Drawing.Point(496, 52)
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
		Me.Label8.Location = New System.Drawing.Point(656, 80)
		Me.Label8.Name = "Label8"
		Me.Label8.Size = New System.Drawing.Size(59, 12)
		Me.Label8.TabIndex = 8
		Me.Label8.Text = "ｺﾓﾝ2ｻｲｽﾞ:"
		'
		'Label7
		'
		Me.Label7.AutoSize = True
		Me.Label7.Location = New System.Drawing.Point(432, 80)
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
		Me.Label5.Location = New System.Drawing.Point(432, 52)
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
		'Panel3
		'
		Me.Panel3.Controls.Add(Me.LblComent2)
		Me.Panel3.Controls.Add(Me.LblComent1)
		Me.Panel3.Controls.Add(Me.Label9)
		Me.Panel3.Controls.Add(Me.dgvIOList)
		Me.Panel3.Location = New System.Drawing.Point(0, 172)
		Me.Panel3.Name = "Panel3"
		Me.Panel3.Size = New System.Drawing.Size(900, 340)
		Me.Panel3.TabIndex = 5
		'
		'LblComent2
		'
		Me.LblComent2.AutoSize = True
		Me.LblComent2.ForeColor = System.Drawing.Color.Red
		Me.LblComent2.Location = New System.Drawing.Point(696, 324)
		Me.LblComent2.Name = "LblComent2"
		Me.LblComent2.Size = New System.Drawing.Size(191, 12)
		Me.LblComent2.TabIndex = 13
		Me.LblComent2.Text = "※ ｺﾓﾝﾒﾓﾘのｱﾄﾞﾚｽ/ｻｲｽﾞはﾜｰﾄﾞ単位"
		'
		'LblComent1
		'
		Me.LblComent1.AutoSize = True
		Me.LblComent1.ForeColor = System.Drawing.Color.Red
		Me.LblComent1.Location = New System.Drawing.Point(696, 308)
		Me.LblComent1.Name = "LblComent1"
		Me.LblComent1.Size = New System.Drawing.Size(185, 12)
		Me.LblComent1.TabIndex = 12
		Me.LblComent1.Text = "※ ｱﾄﾞﾚｽは16進、ｻｲｽﾞは10進表示"
		'
		'Label9
		'
		Me.Label9.AutoSize = True
		Me.Label9.Location = New System.Drawing.Point(16, 8)
		Me.Label9.Name = "Label9"
		Me.Label9.Size = New System.Drawing.Size(71, 12)
		Me.Label9.TabIndex = 3
		Me.Label9.Text = "IO割付一覧:"
		'
		'dgvIOList
		'
		Me.dgvIOList.AllowUserToAddRows = False
		Me.dgvIOList.AllowUserToDeleteRows = False
		Me.dgvIOList.AllowUserToResizeColumns = False
		Me.dgvIOList.AllowUserToResizeRows = False
		Me.dgvIOList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
		Me.dgvIOList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.chkNodeSelect, Me.NodeNo, Me.IOInputAdress, Me.IOInputSet, Me.IOInputSize, Me.IOOutputAdress, Me.IOOutputKbn, Me.IOOutputSzie, Me.InputStatusAdress, Me.InputStatusKbn, Me.OutputStatusAdress, Me.OutputStatusKbn, Me.Common1Adress, Me.Common1Size, Me.Common2Adress, Me.Common2Size})
		Me.dgvIOList.Location = New System.Drawing.Point(8, 24)
		Me.dgvIOList.Name = "dgvIOList"
		Me.dgvIOList.RowHeadersVisible = False
		Me.dgvIOList.RowTemplate.Height = 21
		Me.dgvIOList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
		Me.dgvIOList.Size = New System.Drawing.Size(884, 280)
		Me.dgvIOList.TabIndex = 0
		'
		'chkNodeSelect
		'
		Me.chkNodeSelect.Frozen = True
		Me.chkNodeSelect.HeaderText = ""
		Me.chkNodeSelect.Name = "chkNodeSelect"
		Me.chkNodeSelect.Width = 30
		'
		'NodeNo
		'
		DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
		Me.NodeNo.DefaultCellStyle = DataGridViewCellStyle1
		Me.NodeNo.Frozen = True
		Me.NodeNo.HeaderText = "ｽﾚｰﾌﾞNo"
		Me.NodeNo.MaxInputLength = 3
		Me.NodeNo.Name = "NodeNo"
		Me.NodeNo.ReadOnly = True
		Me.NodeNo.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
		'
		'IOInputAdress
		'
		DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle3.BackColor = System.Drawing.Color.Lavender
		Me.IOInputAdress.DefaultCellStyle = DataGridViewCellStyle3
		Me.IOInputAdress.HeaderText = "IO入力ｱﾄﾞﾚｽ"
		Me.IOInputAdress.MaxInputLength = 4
		Me.IOInputAdress.Name = "IOInputAdress"
		Me.IOInputAdress.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
		'
		'IOInputSet
		'
		DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle4.BackColor = System.Drawing.Color.Lavender
		Me.IOInputSet.DefaultCellStyle = DataGridViewCellStyle4
		Me.IOInputSet.HeaderText = "領域指定"
		Me.IOInputSet.MaxInputLength = 1
		Me.IOInputSet.Name = "IOInputSet"
		Me.IOInputSet.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
		'
		'IOInputSize
		'
		DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
		DataGridViewCellStyle5.BackColor = System.Drawing.Color.Lavender
		Me.IOInputSize.DefaultCellStyle = DataGridViewCellStyle5
		Me.IOInputSize.HeaderText = "IO入力ｻｲｽﾞ"
		Me.IOInputSize.MaxInputLength = 4
		Me.IOInputSize.Name = "IOInputSize"
		Me.IOInputSize.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
		'
		'IOOutputAdress
		'
		DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle6.BackColor = System.Drawing.Color.Lavender
		Me.IOOutputAdress.DefaultCellStyle = DataGridViewCellStyle6
		Me.IOOutputAdress.HeaderText = "IO出力ｱﾄﾞﾚｽ"
		Me.IOOutputAdress.MaxInputLength = 4
		Me.IOOutputAdress.Name = "IOOutputAdress"
		Me.IOOutputAdress.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
		'
		'IOOutputKbn
		'
		DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle7.BackColor = System.Drawing.Color.Lavender
		Me.IOOutputKbn.DefaultCellStyle = DataGridViewCellStyle7
		Me.IOOutputKbn.HeaderText = "領域指定"
		Me.IOOutputKbn.MaxInputLength = 1
		Me.IOOutputKbn.Name = "IOOutputKbn"
		Me.IOOutputKbn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
		'
		'IOOutputSzie
		'
		DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
		DataGridViewCellStyle8.BackColor = System.Drawing.Color.Lavender
		Me.IOOutputSzie.DefaultCellStyle = DataGridViewCellStyle8
		Me.IOOutputSzie.HeaderText = "IO出力ｻｲｽﾞ"
		Me.IOOutputSzie.MaxInputLength = 4
		Me.IOOutputSzie.Name = "IOOutputSzie"
		Me.IOOutputSzie.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
		'
		'InputStatusAdress
		'
		DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle9.BackColor = System.Drawing.Color.Lavender
		Me.InputStatusAdress.DefaultCellStyle = DataGridViewCellStyle9
		Me.InputStatusAdress.HeaderText = "入力ｽﾃｰﾀｽｱﾄﾞﾚｽ"
		Me.InputStatusAdress.MaxInputLength = 4
		Me.InputStatusAdress.Name = "InputStatusAdress"
		Me.InputStatusAdress.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
		'
		'InputStatusKbn
		'
		DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle2.BackColor = System.Drawing.Color.Lavender
		Me.InputStatusKbn.DefaultCellStyle = DataGridViewCellStyle2
		Me.InputStatusKbn.HeaderText = "領域指定"
		Me.InputStatusKbn.MaxInputLength = 1
		Me.InputStatusKbn.Name = "InputStatusKbn"
		Me.InputStatusKbn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
		'
		'OutputStatusAdress
		'
		DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle10.BackColor = System.Drawing.Color.Lavender
		Me.OutputStatusAdress.DefaultCellStyle = DataGridViewCellStyle10
		Me.OutputStatusAdress.HeaderText = "出力ｽﾃｰﾀｽｱﾄﾞﾚｽ"
		Me.OutputStatusAdress.MaxInputLength = 4
		Me.OutputStatusAdress.Name = "OutputStatusAdress"
		Me.OutputStatusAdress.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
		'
		'OutputStatusKbn
		'
		DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle11.BackColor = System.Drawing.Color.Lavender
		Me.OutputStatusKbn.DefaultCellStyle = DataGridViewCellStyle11
		Me.OutputStatusKbn.HeaderText = "領域指定"
		Me.OutputStatusKbn.MaxInputLength = 1
		Me.OutputStatusKbn.Name = "OutputStatusKbn"
		Me.OutputStatusKbn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
		'
		'Common1Adress
		'
		DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
		Me.Common1Adress.DefaultCellStyle = DataGridViewCellStyle12
		Me.Common1Adress.HeaderText = "ｺﾓﾝ1ｱﾄﾞﾚｽ"
		Me.Common1Adress.MaxInputLength = 3
		Me.Common1Adress.Name = "Common1Adress"
		Me.Common1Adress.ReadOnly = True
		Me.Common1Adress.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
		'
		'Common1Size
		'
		DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
		Me.Common1Size.DefaultCellStyle = DataGridViewCellStyle13
		Me.Common1Size.HeaderText = "ｺﾓﾝ1ｻｲｽﾞ"
		Me.Common1Size.MaxInputLength = 3
		Me.Common1Size.Name = "Common1Size"
		Me.Common1Size.ReadOnly = True
		Me.Common1Size.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
		'
		'Common2Adress
		'
		DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
		Me.Common2Adress.DefaultCellStyle = DataGridViewCellStyle14
		Me.Common2Adress.HeaderText = "ｺﾓﾝ2ｱﾄﾞﾚｽ"
		Me.Common2Adress.MaxInputLength = 4
		Me.Common2Adress.Name = "Common2Adress"
		Me.Common2Adress.ReadOnly = True
		Me.Common2Adress.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
		'
		'Common2Size
		'
		DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
		Me.Common2Size.DefaultCellStyle = DataGridViewCellStyle15
		Me.Common2Size.HeaderText = "ｺﾓﾝ2ｻｲｽﾞ"
		Me.Common2Size.MaxInputLength = 4
		Me.Common2Size.Name = "Common2Size"
		Me.Common2Size.ReadOnly = True
		Me.Common2Size.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
		'
		'OpenFileDialog
		'
		Me.OpenFileDialog.FileName = "OpenFileDialog1"
		'
		'mdiIOAssign
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(902, 566)
		Me.Controls.Add(Me.Panel3)
		Me.Controls.Add(Me.Panel1)
		Me.Controls.Add(Me.Panel2)
		Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
		Me.MaximizeBox = False
		Me.Name = "mdiIOAssign"
		Me.ShowIcon = False
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "IO割付設定"
		Me.Panel2.ResumeLayout(False)
		Me.Panel1.ResumeLayout(False)
		Me.grpMasterInfo.ResumeLayout(False)
		Me.grpMasterInfo.PerformLayout()
		Me.Panel3.ResumeLayout(False)
		Me.Panel3.PerformLayout()
		CType(Me.dgvIOList, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents cmdDelete As System.Windows.Forms.Button
    Friend WithEvents cmdInsert As System.Windows.Forms.Button
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents cmdSetup As System.Windows.Forms.Button
    Friend WithEvents cmdOutputCSV As System.Windows.Forms.Button
    Friend WithEvents cmdAllOut As System.Windows.Forms.Button
    Friend WithEvents cmdAllSelect As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents grpMasterInfo As System.Windows.Forms.GroupBox
    Friend WithEvents cboNodeNo As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmdRead As System.Windows.Forms.Button
    Friend WithEvents cmdInputCSV As System.Windows.Forms.Button
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents dgvIOList As System.Windows.Forms.DataGridView
    Friend WithEvents lblNodeName As System.Windows.Forms.Label
    Friend WithEvents lblCommon2Size As System.Windows.Forms.Label
    Friend WithEvents lblCommon2Adress As System.Windows.Forms.Label
    Friend WithEvents lblCommon1Size As System.Windows.Forms.Label
    Friend WithEvents lblCommon1Adress As System.Windows.Forms.Label
    Friend WithEvents lblVenderStyle As System.Windows.Forms.Label
    Friend WithEvents lblVenderName As System.Windows.Forms.Label
    Friend WithEvents SaveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents OpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents LblComent2 As System.Windows.Forms.Label
    Friend WithEvents LblComent1 As System.Windows.Forms.Label
    Friend WithEvents chkNodeSelect As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents NodeNo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents IOInputAdress As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents IOInputSet As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents IOInputSize As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents IOOutputAdress As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents IOOutputKbn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents IOOutputSzie As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents InputStatusAdress As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents InputStatusKbn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents OutputStatusAdress As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents OutputStatusKbn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Common1Adress As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Common1Size As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Common2Adress As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Common2Size As System.Windows.Forms.DataGridViewTextBoxColumn
#End Region
End Class
