' An MDI screen that reads, checks, edits and writes the IO assignment table of the slave nodes
' under the master node picked in cboNodeNo, and saves or loads that table as CSV. Reading sends
' CMD_S19 once per set number and writing sends CMD_S18 once per grid row. Each send is followed
' by a busy wait that ends only when m_FLNSetupTool_CmdRecv, or a confirmed close of the form,
' stores a result in m_RecvFlg. CmdRecv also fills m_IOAssignList, m_SetNo and m_TotalSlaveCount
' for reads and captures m_LockID for writes before it sets that flag. The grid is kept ending in
' one blank entry row, which loops over data rows leave out with RowCount - 2.
Option Explicit On

Imports FLNSetupTool.mdlFunction
Imports FLNSetupTool.mdlGlobal
Imports System.IO

Public Class mdiIOAssign

#Region "変数"
    ''' <summary>
    ''' One slave node's IO assignment as received by CMD_S19 in m_FLNSetupTool_CmdRecv.
    ''' cmdRead_Click copies each element into a grid row in the same order as the COL_ constants
    ''' from COL_SNODE_NO on. Addresses are kept as text, and the *Filed members hold the area
    ''' number. The Com1/Com2 members come from the master node list, not from the reply.
    ''' </summary>
    Private Structure stcIOAssign
        Public NodeNo As String                 'Site
        Public In_IOAddress As String           'IO入力ｱﾄﾞﾚｽ
        Public In_IOFiled As Integer            'IO入力領域
        Public In_IOSize As Integer             'IO入力ｻｲｽﾞ
        Public Out_IOAddress As String          'IO出力ｱﾄﾞﾚｽ
        Public Out_IOFiled As Integer           'IO出力領域
        Public Out_IOSize As Integer            'IO出力ｻｲｽﾞ
        Public In_STAddress As String           '入力ｽﾃｰﾀｽｱﾄﾞﾚｽ
        Public In_STFiled As Integer            '入力ｽﾃｰﾀｽ領域
        Public Out_STAddress As String          '出力ｽﾃｰﾀｽｱﾄﾞﾚｽ
        Public Out_STFiled As Integer           '出力ｽﾃｰﾀｽ領域
        Public Com1_Address As String           '	ｺﾓﾝ1ｱﾄﾞﾚｽ
        Public Com1_Size As Integer             '	ｺﾓﾝ1ｻｲｽﾞ
        Public Com2_Address As String           '	ｺﾓﾝ2ｱﾄﾞﾚｽ
        Public Com2_Size As Integer             '	ｺﾓﾝ2ｻｲｽﾞ
    End Structure

    'ﾓｼﾞｭｰﾙ名
    Private Const cModuleName As String = "mdiIOAssign"

    'ﾃﾞｰﾀｸﾞﾘｯﾄﾞﾋﾞｭｰ用
    Private Const COL_SELECT_SNODE As Integer = 0
    ''' <summary>
    ''' Grid column indexes. The Object(15) row arrays built in cmdInsert_Click, cmdRead_Click and
    ''' Fnc_InputCSV list their values in this order. Fnc_SetCmdData reads columns 1 to 11 by these
    ''' same numbers written as literals, and the CSV file holds columns 1 to 15, so moving a column
    ''' means changing all of them together.
    ''' </summary>
    Private Const COL_SNODE_NO As Integer = 1
    Private Const COL_IN_IOADRESS As Integer = 2
    Private Const COL_IN_IOFILED As Integer = 3
    Private Const COL_IN_IOSIZE As Integer = 4
    Private Const COL_OUT_IOADRESS As Integer = 5
    Private Const COL_OUT_IOFILED As Integer = 6
    Private Const COL_OUT_IOSIZE As Integer = 7
    Private Const COL_IN_STADRESS As Integer = 8
    Private Const COL_IN_STFILED As Integer = 9
    Private Const COL_OUT_STADRESS As Integer = 10
    Private Const COL_OUT_STFILED As Integer = 11
    Private Const COL_COM1_ADRESS As Integer = 12
    Private Const COL_COM1_SIZE As Integer = 13
    Private Const COL_COM2_ADRESS As Integer = 14
    Private Const COL_COM2_SIZE As Integer = 15

    'エラーコードﾋﾞｯﾄ情報
    Private Const MC_DATA_NOTHING As Integer = 100
    ''' <summary>
    ''' Length used for every input and output status range in the overlap checks of cmdSetup_Click
    ''' and Fnc_ChkAdressIOList; the IO ranges use the size typed into the grid instead.
    ''' </summary>
    Private Const MC_STS_SIZE As Integer = 16

    '使用ﾛｸﾞﾒｯｾｰｼﾞ
    Private Const C_LOGMSG_READ_S As String = "IO割付設定の読込を実行します。"
    Private Const C_LOGMSG_READ_OK As String = "IO割付設定の読込に成功しました。"
    Private Const C_LOGMSG_READ_NG As String = "IO割付設定の読込に失敗しました。"
    Private Const C_LOGMSG_SET_S As String = "IO割付設定の書込を実行します。"
    Private Const C_LOGMSG_SET_OK As String = "IO割付設定の書込に成功しました。"
    Private Const C_LOGMSG_SET_NG As String = "IO割付設定の書込に失敗しました。"
    Private Const C_LOGMSG_INPUT_S As String = "CSVﾌｧｲﾙよりIO割付設定の読込を実行します。"
    Private Const C_LOGMSG_INPUT_OK As String = "CSVﾌｧｲﾙよりのIO割付設定の読込に成功しました。"
    Private Const C_LOGMSG_INPUT_NG As String = "CSVﾌｧｲﾙよりのIO割付設定の読込に失敗しました。"
    Private Const C_LOGMSG_OUTPUT_S As String = "IO割付設定のCSV出力を実行します。"
    Private Const C_LOGMSG_OUTPUT_OK As String = "IO割付設定のCSV出力に成功しました。"
    Private Const C_LOGMSG_OUTPUT_NG As String = "IO割付設定のCSV出力に失敗しました。"
    Private Const C_LOGMSG_ADD_S As String = "ｽﾚｰﾌﾞﾉｰﾄﾞﾘｽﾄにﾉｰﾄﾞを追加します。"
    Private Const C_LOGMSG_DEL_S As String = "ｽﾚｰﾌﾞﾉｰﾄﾞﾘｽﾄよりﾉｰﾄﾞを削除します。"
    Private Const C_LOGMSG_CLOSE_S As String = "IO割付設定画面を終了します。"

    Private m_SendDataBytes() As Byte   '送信ﾃﾞｰﾀ
    Private m_ReadDataBytes() As Byte
    ''' <summary>
    ''' IP address of the master node picked in cboNodeNo. Every CmdSend goes to it, and
    ''' m_FLNSetupTool_CmdRecv rejects replies from any other address. It keeps its old value when
    ''' the picked number is not found in the node list.
    ''' </summary>
    Private m_IPAddress As String       '対象IPｱﾄﾞﾚｽ
    ''' <summary>
    ''' Command code of the run in progress, CMD_S18 for a write or CMD_S19 for a read; a reply
    ''' whose command code differs is treated as a receive error.
    ''' </summary>
    Private m_CommandCd As Integer
    ''' <summary>
    ''' Slave count reported by each CMD_S19 reply; cmdRead_Click stops asking once m_SetNo reaches
    ''' it.
    ''' </summary>
    Private m_TotalSlaveCount As Integer
    ''' <summary>
    ''' Set number for CMD_S19. cmdRead_Click sends it, the reply overwrites it with the set number
    ''' it carries, and cmdRead_Click then adds one for the next request.
    ''' </summary>
    Private m_SetNo As Integer
    ''' <summary>
    ''' 0 while waiting for a reply, 1 on success, otherwise an error code from CmdRecv or
    ''' FormClosing.
    ''' </summary>
    Private m_RecvFlg As Integer
    ''' <summary>
    ''' Read results indexed by set number, so element 0 is never filled and the grid is built from
    ''' element 1 up. Each reply resizes the array with ReDim Preserve to its own set number, which
    ''' trims entries left over from a longer earlier read as soon as set 1 arrives.
    ''' </summary>
    Private m_IOAssignList() As stcIOAssign
    ''' <summary>
    ''' Lock ID sent in every CMD_S18 packet. cmdSetup_Click clears it before the first row,
    ''' m_FLNSetupTool_CmdRecv stores the ID from the first reply while it is still 0, and the later
    ''' rows send that ID.
    ''' </summary>
    Private m_LockID As UShort '排他制御中のビットを特定するID
    ''' <summary>
    ''' Lock timeout sent in every CMD_S18 packet, including the pIndex 0 packet; cmdSetup_Click
    ''' computes it from the response timeout and the row count.
    ''' </summary>
    Private m_LockTimeout As UShort 'IO設定中の更新を監視
    ''' <summary>
    ''' Parser for one reply, created afresh at the start of each m_FLNSetupTool_CmdRecv call and
    ''' released in its Finally.
    ''' </summary>
    Private m_clsDataFormat As clsDataFormat
    ''' <summary>
    ''' Connection object for one read or write run. cmdRead_Click or cmdSetup_Click creates and
    ''' opens it, and their Finally or a confirmed close of the form closes it and sets it to
    ''' Nothing. WithEvents routes its CmdRecv event to m_FLNSetupTool_CmdRecv.
    ''' </summary>
    Private WithEvents m_FLNSetupTool As clsFLNSetupTool
#End Region

    '**********************************************
    '　　初期処理
    '**********************************************

    Private Sub mdiIOAssign_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        ' Runs once the form is disposed: logs the close of the screen and clears the global
        ' GbDispIOAssign flag if it is set.
        Dim subName As String = "mdiIOAssign_Disposed"

        'ログ
        GclsLogOutput.WriteLogString(1, C_LOGMSG_CLOSE_S)

        If GbDispIOAssign = True Then
            GbDispIOAssign = False
        End If

    End Sub

    ''' <summary>
    ''' m_FLNSetupTool is set only while a read or write is running. Yes closes the connection,
    ''' clears GboolExecFlg and ends the wait; No cancels the close.
    ''' </summary>
    Private Sub mdiIOAssign_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim subName As String = "mdiIOAssign_FormClosing"
        Dim msg As String
        Dim ret As Integer

        'ｺﾏﾝﾄﾞ送受信中ならば、確認する
        If Not IsNothing(m_FLNSetupTool) Then
            msg = "ｺﾏﾝﾄﾞ送受信中です。通信を終了し画面を閉じますか？"
            ' vbDefaultButton2 makes No the default button, so pressing Enter keeps the form open
            ' and the command running.
            ret = Fnc_DspMsgBox("", CInt(vbYesNo + vbQuestion + vbDefaultButton2), msg, "", "", Me.Text)
            If ret = vbYes Then
                m_FLNSetupTool.Close()
                m_FLNSetupTool = Nothing
                GboolExecFlg = False
                ' No reply reaches CmdRecv any more, so the read or write waiting on m_RecvFlg is
                ' ended here as an error.
                m_RecvFlg = 10001
            Else
                'キャンセル
                e.Cancel = True
            End If
        End If

    End Sub

    Private Sub mdiIOAssign_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim subName As String = "mdiIOAssign_Load"

        ' Fixed start size of the form, 912 by 600 pixels.
        Me.Size = New System.Drawing.Size(780 + 132, 600)

        '画面初期表示
        Call InitCboNodeNo()
        ' InitCboNodeNo sets SelectedIndex to 0, which raises cboNodeNo_SelectedIndexChanged and
        ' already resets the grid. This call resets it a second time and leaves the single blank
        ' entry row.
        Call InitdgvIOList()

    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Dim subName As String = "cmdClose_Click"

        Me.Close()
    End Sub

    ''' <summary>
    ''' Inserts one new slave row, picked in frmSelectNode, above the single checked row. Problems
    ''' are collected in errSeq, and the Finally block either logs the addition or shows the
    ''' matching message. An exception in the Try is logged in the Catch and, despite the Exit Sub,
    ''' still shown as the 10001 message by that Finally.
    ''' </summary>
    Private Sub cmdInsert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdInsert.Click
        Dim subName As String = "cmdInsert_Click"
        Dim i As Integer
        Dim errSeq As Integer = 0
        Dim errMsg As String = String.Empty
        Dim errLogMsg As String = String.Empty
        Dim NewNodeNo, NewCom1Adress, NewCom2Adress As String
        Dim NewCom1Size, NewCom2Size As Integer
        Dim intchkSelect As Integer
        NewCom1Adress = String.Empty
        NewCom2Adress = String.Empty
        Try
            'ﾁｪｯｸされた行を挿入する
            intchkSelect = 0
            'ﾁｪｯｸの数チェック
            For i = 0 To dgvIOList.RowCount - 1
                ' Counts checked rows, the blank entry row included. Exactly one must be checked:
                ' none gives 12002 and two or more give 12003.
                If dgvIOList.Item(COL_SELECT_SNODE, i).Value = True Then
                    intchkSelect += 1
                End If
            Next
            If intchkSelect = 0 Then
                errSeq = 12002
            ElseIf intchkSelect > 1 Then
                errSeq = 12003
            End If
            If errSeq = 0 Then
                '挿入するｽﾚｰﾌﾞ選択画面を表示
                Dim frmSNodeSelect As New frmSelectNode
                ' The chosen node number and its common memory addresses and sizes are read from
                ' the dialog's public fields only when it closes with OK. Any other result skips
                ' the insert and leaves errSeq at 0, so the add message is still logged.
                Call frmSNodeSelect.ShowDialog()

                If frmSNodeSelect.DialogResult = System.Windows.Forms.DialogResult.OK Then
                    NewNodeNo = frmSNodeSelect.GstrNodeNo
                    NewCom1Adress = frmSNodeSelect.GstrCom1Adress
                    NewCom1Size = frmSNodeSelect.GintCom1Size
                    NewCom2Adress = frmSNodeSelect.GstrCom2Adress
                    NewCom2Size = frmSNodeSelect.GintCom2Size
                    ' Node numbers are compared as integers, so "05" picked in the dialog equals a
                    ' master "5". Text that CInt cannot convert throws and ends in the 10001
                    ' message.
                    If CInt(NewNodeNo) = CInt(cboNodeNo.SelectedItem.ToString) Then
                        'ﾏｽﾀ情報のﾉｰﾄﾞと同じﾉｰﾄﾞなら挿入しない
                        errSeq = 12004
                    End If
                    If errSeq = 0 Then
                        '選択したノードと同じノードnoがすでに登録されていたら登録しない
                        For i = 0 To dgvIOList.RowCount - 1
                            ' Rows with an empty node number, such as the blank entry row, are
                            ' skipped so CInt is never given an empty cell.
                            If Not String.IsNullOrEmpty(CStr(dgvIOList.Item(COL_SNODE_NO, i).Value)) Then
                                If CInt(NewNodeNo.Trim) = CInt(dgvIOList.Item(COL_SNODE_NO, i).Value) Then
                                    errSeq = 12005
                                    Exit For
                                End If
                            End If
                        Next
                    End If
                    If errSeq = 0 Then
                        'ﾁｪｯｸされた行の一番上に挿入
                        For i = 0 To dgvIOList.RowCount - 1
                            If dgvIOList.Item(COL_SELECT_SNODE, i).Value = True Then
                                ' The new row gets only its node number and the node's common
                                ' memory values. The area and address cells are left empty and
                                ' both sizes are 0, so cmdSetup_Click rejects the row until the
                                ' user fills them in.
                                Dim row As Object() = New Object(15) {False, NewNodeNo, "", "", 0, "", "", 0,
                                    "", "", "", "", NewCom1Adress, NewCom1Size, NewCom2Adress, NewCom2Size}
                                ' Rows.Insert at the checked row's index puts the new row directly
                                ' above it; the checked row moves down one and keeps its check.
                                dgvIOList.Rows.Insert(i, row)
                                Exit For
                            End If
                        Next
                    End If

                End If

                frmSNodeSelect = Nothing

            End If

        Catch ex As System.Exception
            errSeq = 10001
            errMsg = ex.Message
            GclsLogOutput.WriteLogString(2, cModuleName + "." + subName + " " + errMsg)
            Exit Sub
        Finally
            If errSeq = 0 Then
                GclsLogOutput.WriteLogString(1, C_LOGMSG_ADD_S)
            Else
                Dim dispStyle As Integer = CInt(vbCritical)

                Select Case errSeq
                    Case 10001
                        errLogMsg = "続行不能な異常が発生した為、処理を中止しました。"
                    Case 12002
                        errLogMsg = "対象のｽﾚｰﾌﾞをﾁｪｯｸしてください。"
                    Case 12003
                        errLogMsg = "対象のｽﾚｰﾌﾞは1つにしてください。"
                    Case 12004
                        errLogMsg = "ﾏｽﾀ情報のﾉｰﾄﾞと同じﾉｰﾄﾞは指定できません。"
                    Case 12005
                        errLogMsg = "既に登録されているﾉｰﾄﾞは指定できません。"
                End Select
                Fnc_DspMsgBox("", dispStyle, errLogMsg, "", "", Me.Text)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Fills cboNodeNo with every node number from GclsNodeList in list order.
    ''' </summary>
    Private Sub InitCboNodeNo()
        Dim subName As String = "InitCboNodeNo"
        Dim i As Integer

        cboNodeNo.Items.Clear()
        For i = 0 To GclsNodeList.NodeListCountA - 1
            cboNodeNo.Items.Add(GclsNodeList.NodeNoA(i))
        Next i
        ' Selecting the first entry needs the node list to hold at least one node. The change
        ' raises cboNodeNo_SelectedIndexChanged, which fills the labels and m_IPAddress.
        cboNodeNo.SelectedIndex = 0
    End Sub
    Private Sub InitdgvIOList()
        Dim subName As String = "InitdgvIOList"

        ' Leaves the grid with just one blank row. The send, check, CSV and delete loops treat it
        ' as the entry row and skip it by stopping at RowCount - 2.
        dgvIOList.Rows.Clear()
        dgvIOList.Rows.Add()

    End Sub

    ''' <summary>
    ''' Shows the picked master node's details and common memory areas and sets m_IPAddress, which
    ''' every later command uses. The grid is cleared afterwards because its rows belong to the
    ''' previously picked master.
    ''' </summary>
    Private Sub cboNodeNo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboNodeNo.SelectedIndexChanged

        Dim subName As String = "cboNodeNo_SelectedIndexChanged"
        Dim i As Integer

        'ﾉｰﾄﾞ情報ｾｯﾄ
        For i = 0 To GclsNodeList.NodeListCountA - 1
            ' Linear search of GclsNodeList for the picked number, and the first match wins. With
            ' no match, the labels and m_IPAddress keep their previous values.
            If cboNodeNo.SelectedItem = GclsNodeList.NodeNoA(i) Then
                lblNodeName.Text = GclsNodeList.NodeNameA(i)
                lblVenderName.Text = GclsNodeList.VenderNameA(i)
                lblVenderStyle.Text = GclsNodeList.VenderStyleA(i)

                'IPｱﾄﾞﾚｽ以外もﾌｨｰﾙﾄﾞ外ならば、
                lblCommon1Adress.Text = LibNumNullChg(GclsNodeList.Com1AdressA(i))
                ' The size labels set here are later converted with CInt in cmdSetup_Click's
                ' checks against the master's common areas, and the address labels are passed to
                ' ChkAdressOverlap there.
                lblCommon1Size.Text = LibNumNullChg(GclsNodeList.Com1SizeA(i))
                lblCommon2Adress.Text = LibNumNullChg(GclsNodeList.Com2AdressA(i))
                lblCommon2Size.Text = LibNumNullChg(GclsNodeList.Com2SizeA(i))

                m_IPAddress = GclsNodeList.IPAdressA(i)
                Exit For
            End If
        Next i

        ' Only an empty selection blanks the labels; m_IPAddress is not cleared here.
        If String.IsNullOrEmpty(CStr(cboNodeNo.SelectedItem)) Then
            'ノードNoが未設定なら、表示も空にする
            lblNodeName.Text = String.Empty
            lblVenderName.Text = String.Empty
            lblVenderStyle.Text = String.Empty

            lblCommon1Adress.Text = String.Empty
            lblCommon1Size.Text = String.Empty
            lblCommon2Adress.Text = String.Empty
            lblCommon2Size.Text = String.Empty

        End If

        'IOList初期化する
        Call InitdgvIOList()


    End Sub

    'ｺﾏﾝﾄﾞ発行ボタンを押下不能にし、受信完了で押下可能とする
    Private Sub SetEnabledCmd(ByVal pBool As Boolean)
        ' cmdClose is not in this set; the callers disable and re-enable it separately.
        Dim subName As String = "SetEnabledCmd"

        cboNodeNo.Enabled = pBool
        cmdRead.Enabled = pBool
        cmdAllSelect.Enabled = pBool
        cmdAllOut.Enabled = pBool
        cmdInsert.Enabled = pBool
        cmdDelete.Enabled = pBool
        cmdSetup.Enabled = pBool
        cmdOutputCSV.Enabled = pBool
        cmdInputCSV.Enabled = pBool

    End Sub

    ''' <summary>
    ''' Checks every data row, then checks the rows against each other, then writes them to the
    ''' master with CMD_S18, one packet and one awaited reply per row. The run stops at the first
    ''' problem. Check failures set errSeq directly, while send and reply failures are thrown as
    ''' IO_SetCommandErrException and translated in the Catch. The Finally block restores the
    ''' controls, closes the connection, shows the outcome and clears GboolExecFlg.
    ''' </summary>
    Private Sub cmdSetup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSetup.Click
        Dim subName As String = "cmdSetup_Click"
        ' Set before the Try and cleared only at the end of the Finally block, so it stays True
        ' for the whole run whatever the outcome.
        mdlGlobal.GboolExecFlg = True
        Dim SendData() As Byte = Nothing, i As Integer, Recv_RltCount As Integer
        Dim errSeq As Integer = 0
        Dim rtn As Integer = 0
        Dim ret As Integer
        Dim TimeoutTime As Integer, MaxRetryCount As Integer, RetryCount As Integer
        Dim SeqNo As UInteger
        Dim Idx As Integer
        Dim errMsg As String = String.Empty, errLogMsg As String = String.Empty, setMsg As String = String.Empty 'メッセージダイアログ用
        Dim ErrNodeNo As String = String.Empty 'エラーのノードNo
        Dim CadIOAddress As String = String.Empty
        Dim ChkIOSize As Integer = 0
        Dim ChkAdress As String = String.Empty
        Dim ChkSize As Integer = 0
        Dim IOinADring As Integer
        Try
            '見た目、二度押し防止
            GclsLogOutput.WriteLogString(1, C_LOGMSG_SET_S + " ﾏｽﾀｰﾉｰﾄﾞ=" + cboNodeNo.SelectedItem.ToString)

            ' errSeq is still 0 here. The cursor and buttons are switched off before any check
            ' runs, so the Finally block restores them on every path.
            If errSeq = 0 Then
                MouseOFF()
                Call SetEnabledCmd(False)
                cmdClose.Enabled = False
            End If

            '入力されたﾃﾞｰﾀﾁｪｯｸ
            If errSeq = 0 Then
                'IO割付一覧ﾁｪｯｸ
                For Idx = 0 To dgvIOList.RowCount - 2
                    ' Kept per row so the Finally messages can name the slave whose row failed.
                    ' Within a row every check is guarded by errSeq = 0, so only the first failure
                    ' is reported. The order is area present, area 1 or 2, address present,
                    ' address in hex range, then size present and in range. It runs for IO input,
                    ' input status, IO output and output status in turn.
                    ErrNodeNo = CStr(dgvIOList(COL_SNODE_NO, Idx).Value)
                    '入力値がNothingならばｴﾗｰ(入力型ﾁｪｯｸは画面側でかけているので不要)　ﾃﾞｰﾀﾁｪｯｸ(NULL)
                    'IO入力ｱﾄﾞﾚｽ
                    If errSeq = 0 AndAlso String.IsNullOrEmpty(CStr(dgvIOList(COL_IN_IOFILED, Idx).Value)) = True Then
                        errSeq = 12020
                    End If
                    'ﾃﾞｰﾀﾁｪｯｸ(領域01模索)
                    If errSeq = 0 Then
                        ' IOinADring takes the area number here, and the Select Case for the
                        ' address range that follows depends on it. A non-numeric area or any
                        ' value other than 1 or 2 gives 12102.
                        If Integer.TryParse(CStr(dgvIOList(COL_IN_IOFILED, Idx).Value), IOinADring) = False OrElse (IOinADring <> 1) And (IOinADring <> 2) Then
                            errSeq = 12102
                        End If
                    End If
                    'IO入力ｱﾄﾞﾚｽ
                    If errSeq = 0 AndAlso String.IsNullOrEmpty(CStr(dgvIOList(COL_IN_IOADRESS, Idx).Value)) = True Then
                        errSeq = 12001
                    End If
                    'IO入力ｱﾄﾞﾚｽは3byte目からになるのに注意
                    'ﾃﾞｰﾀﾁｪｯｸ(兼IO入力領域は1なら3byte目から1ffh、2なら3byte目から1fffhまで
                    If errSeq = 0 Then
                        ' The bounds passed to ChkHexdecimal follow the area just parsed: 0 to 1FF
                        ' for area 1 and 0 to 1FFF for area 2. For example, 200h lies inside the
                        ' second bound only.
                        Select Case IOinADring
                            Case 1
                                If ChkHexdecimal(CStr(dgvIOList(COL_IN_IOADRESS, Idx).Value), "0", "1FF") Then
                                Else
                                    errSeq = 12101
                                End If
                            Case 2
                                If ChkHexdecimal(CStr(dgvIOList(COL_IN_IOADRESS, Idx).Value), "0", "1FFF") Then
                                Else
                                    errSeq = 12101
                                End If
                            Case Else
                        End Select
                    End If
                    'IO入力ｻｲｽﾞ
                    If errSeq = 0 AndAlso String.IsNullOrEmpty(CStr(dgvIOList(COL_IN_IOSIZE, Idx).Value)) = True Then
                        errSeq = 12006
                    End If
                    'ﾃﾞｰﾀﾁｪｯｸ(IO入力領域にあわせた値になっているか 1なら0-512の整数 2なら0-8192の整数)
                    If errSeq = 0 Then
                        ' The size limits follow the same area: 0 to 512 for area 1 and 0 to 8192
                        ' for area 2. TryParse writes the size into IOinADring and overwrites the
                        ' area number, and each later block parses its own area into it before
                        ' use.
                        Select Case IOinADring
                            Case 1
                                If Integer.TryParse(CStr(dgvIOList(COL_IN_IOSIZE, Idx).Value), IOinADring) = True _
                                    AndAlso IOinADring >= 0 AndAlso IOinADring <= 512 Then
                                Else
                                    errSeq = 12103
                                End If
                            Case 2
                                If Integer.TryParse(CStr(dgvIOList(COL_IN_IOSIZE, Idx).Value), IOinADring) = False OrElse _
                                    IOinADring < 0 OrElse IOinADring > 8192 Then
                                    errSeq = 12103
                                End If
                            Case Else

                        End Select
                    End If
                    '入力ステータスアドレス
                    If errSeq = 0 AndAlso String.IsNullOrEmpty(CStr(dgvIOList(COL_IN_STFILED, Idx).Value)) = True Then
                        errSeq = 12021
                    End If
                    'ﾃﾞｰﾀﾁｪｯｸ(領域01模索)
                    If errSeq = 0 Then
                        ' The input status, IO output and output status blocks repeat the same
                        ' area, presence and hex-range pattern with their own error codes. The
                        ' status entries have no size cell because their length is fixed at
                        ' MC_STS_SIZE.
                        If Integer.TryParse(CStr(dgvIOList(COL_IN_STFILED, Idx).Value), IOinADring) = False OrElse (IOinADring <> 1) And (IOinADring <> 2) Then
                            errSeq = 12108
                        End If
                    End If
                    If errSeq = 0 AndAlso String.IsNullOrEmpty(CStr(dgvIOList(COL_IN_STADRESS, Idx).Value)) = True Then
                        errSeq = 12007
                    End If
                    '入力ステータスアドレスは3byte目からになるのに注意
                    'ﾃﾞｰﾀﾁｪｯｸ(兼IO入力領域は1なら3byte目から1ffh、2なら3byte目から1fffhまで
                    If errSeq = 0 Then
                        Select Case IOinADring
                            Case 1
                                If ChkHexdecimal(CStr(dgvIOList(COL_IN_STADRESS, Idx).Value), "0", "1FF") Then
                                Else
                                    errSeq = 12107
                                End If
                            Case 2
                                If ChkHexdecimal(CStr(dgvIOList(COL_IN_STADRESS, Idx).Value), "0", "1FFF") Then
                                Else
                                    errSeq = 12107
                                End If
                            Case Else
                        End Select
                    End If
                    'IO出力ｱﾄﾞﾚｽ
                    If errSeq = 0 AndAlso String.IsNullOrEmpty(CStr(dgvIOList(COL_OUT_IOFILED, Idx).Value)) = True Then
                        errSeq = 12022
                    End If
                    'ﾃﾞｰﾀﾁｪｯｸ(領域01模索)
                    If errSeq = 0 Then
                        If Integer.TryParse(CStr(dgvIOList(COL_OUT_IOFILED, Idx).Value), IOinADring) = False OrElse (IOinADring <> 1) And (IOinADring <> 2) Then
                            errSeq = 12105
                        End If
                    End If
                    If errSeq = 0 AndAlso String.IsNullOrEmpty(CStr(dgvIOList(COL_OUT_IOADRESS, Idx).Value)) = True Then
                        errSeq = 12008
                    End If
                    'IO出力アドレスは5byte目からになるのに注意
                    'ﾃﾞｰﾀﾁｪｯｸ(兼IO入力領域は1なら3byte目から1ffh、2なら3byte目から1fffhまで
                    If errSeq = 0 Then
                        Select Case IOinADring
                            Case 1
                                If ChkHexdecimal(CStr(dgvIOList(COL_OUT_IOADRESS, Idx).Value), "0", "1FF") Then
                                Else
                                    errSeq = 12104
                                End If
                            Case 2
                                If ChkHexdecimal(CStr(dgvIOList(COL_OUT_IOADRESS, Idx).Value), "0", "1FFF") Then
                                Else
                                    errSeq = 12104
                                End If
                            Case Else
                        End Select
                    End If
                    'IO出力ｻｲｽﾞ
                    If errSeq = 0 AndAlso String.IsNullOrEmpty(CStr(dgvIOList(COL_OUT_IOSIZE, Idx).Value)) = True Then
                        errSeq = 12009
                    End If
                    'ﾃﾞｰﾀﾁｪｯｸ(IO入力領域にあわせた値になっているか 1なら0-512の整数 2なら0-8192の整数)
                    If errSeq = 0 Then
                        Select Case IOinADring
                            Case 1
                                If Integer.TryParse(CStr(dgvIOList(COL_OUT_IOSIZE, Idx).Value), IOinADring) = True _
                                    AndAlso IOinADring >= 0 AndAlso IOinADring <= 512 Then
                                Else
                                    errSeq = 12106
                                End If
                            Case 2
                                If Integer.TryParse(CStr(dgvIOList(COL_OUT_IOSIZE, Idx).Value), IOinADring) = False _
                                    OrElse IOinADring < 0 OrElse IOinADring > 8192 Then
                                    errSeq = 12106
                                End If
                            Case Else
                        End Select
                    End If
                    '出力ステータスアドレス
                    If errSeq = 0 AndAlso String.IsNullOrEmpty(CStr(dgvIOList(COL_OUT_STFILED, Idx).Value)) = True Then
                        errSeq = 12023
                    End If
                    'ﾃﾞｰﾀﾁｪｯｸ(領域01模索)
                    If errSeq = 0 Then
                        If Integer.TryParse(CStr(dgvIOList(COL_OUT_STFILED, Idx).Value), IOinADring) = False OrElse (IOinADring <> 1) And (IOinADring <> 2) Then
                            errSeq = 12110
                        End If
                    End If
                    If errSeq = 0 AndAlso String.IsNullOrEmpty(CStr(dgvIOList(COL_OUT_STADRESS, Idx).Value)) = True Then
                        errSeq = 12010
                    End If
                    'IO出力アドレスは5byte目からになるのに注意
                    'ﾃﾞｰﾀﾁｪｯｸ(兼IO入力領域は1なら3byte目から1ffh、2なら3byte目から1fffhまで
                    If errSeq = 0 Then
                        Select Case IOinADring
                            Case 1
                                If ChkHexdecimal(CStr(dgvIOList(COL_OUT_STADRESS, Idx).Value), "0", "1FF") Then
                                Else
                                    errSeq = 12109
                                End If
                            Case 2
                                If ChkHexdecimal(CStr(dgvIOList(COL_OUT_STADRESS, Idx).Value), "0", "1FFF") Then
                                Else
                                    errSeq = 12109
                                End If
                            Case Else
                        End Select
                    End If
                    'アドレスの重複ﾁｪｯｸ入力系
                    'IO入力ｱﾄﾞﾚｽ(IO入力ｻｲｽﾞ)、入力ｽﾃｰﾀｽｱﾄﾞﾚｽ重複しないかチェック
                    If errSeq = 0 AndAlso dgvIOList(COL_IN_IOFILED, Idx).Value = dgvIOList(COL_IN_STFILED, Idx).Value Then
                        ' The IO input range and the input status range are compared only when
                        ' they share an area. The IO range uses the typed size, and the status
                        ' range uses MC_STS_SIZE. The last argument, 0, is the mode this method
                        ' passes wherever its message reports an overlap.
                        CadIOAddress = CStr(dgvIOList(COL_IN_IOADRESS, Idx).Value)
                        ChkIOSize = CInt(dgvIOList(COL_IN_IOSIZE, Idx).Value)
                        ChkAdress = CStr(dgvIOList(COL_IN_STADRESS, Idx).Value)
                        ChkSize = MC_STS_SIZE
                        ret = ChkAdressOverlap(CadIOAddress, ChkIOSize, ChkAdress, ChkSize, 0)
                        If ret <> 0 Then
                            errSeq = 12011
                        End If
                    End If
                    'IO出力ｱﾄﾞﾚｽ(IO出力ｻｲｽﾞ)、出力ｽﾃｰﾀｽｱﾄﾞﾚｽ重複しないかチェック
                    If errSeq = 0 AndAlso dgvIOList(COL_OUT_IOFILED, Idx).Value = dgvIOList(COL_OUT_STFILED, Idx).Value Then
                        CadIOAddress = CStr(dgvIOList(COL_OUT_IOADRESS, Idx).Value)
                        ChkIOSize = CInt(dgvIOList(COL_OUT_IOSIZE, Idx).Value)
                        ChkAdress = CStr(dgvIOList(COL_OUT_STADRESS, Idx).Value)
                        ChkSize = MC_STS_SIZE
                        ret = ChkAdressOverlap(CadIOAddress, ChkIOSize, ChkAdress, ChkSize, 0)
                        If ret <> 0 Then
                            errSeq = 12012
                        End If
                    End If
                    '重複ﾁｪｯｸ　ﾏｽﾀのコモンと
                    'IO出力ｱﾄﾞﾚｽ(IO出力ｻｲｽﾞ)ﾁｪｯｸ	IO出力ｱﾄﾞﾚｽ(IO出力ｻｲｽﾞ)がﾏｽﾀのｺﾓﾝｱﾄﾞﾚｽ内にしないかチェック
                    If errSeq = 0 Then
                        ' The IO output range is tested against the master's common memory of the
                        ' same area, taken from the labels filled by
                        ' cboNodeNo_SelectedIndexChanged. Mode 1 is used wherever the message asks
                        ' for a range to lie inside a common area.
                        If dgvIOList(COL_OUT_IOFILED, Idx).Value = 1 Then
                            CadIOAddress = CStr(dgvIOList(COL_OUT_IOADRESS, Idx).Value)
                            ChkIOSize = CInt(dgvIOList(COL_OUT_IOSIZE, Idx).Value)
                            ChkAdress = lblCommon1Adress.Text
                            ChkSize = CInt(lblCommon1Size.Text)
                            ret = ChkAdressOverlap(CadIOAddress, ChkIOSize, ChkAdress, ChkSize, 1)
                        ElseIf dgvIOList(COL_OUT_IOFILED, Idx).Value = 2 Then
                            CadIOAddress = CStr(dgvIOList(COL_OUT_IOADRESS, Idx).Value)
                            ChkIOSize = CInt(dgvIOList(COL_OUT_IOSIZE, Idx).Value)
                            ChkAdress = lblCommon2Adress.Text
                            ChkSize = CInt(lblCommon2Size.Text)
                            ret = ChkAdressOverlap(CadIOAddress, ChkIOSize, ChkAdress, ChkSize, 1)
                        End If
                        If ret <> 0 Then
                            errSeq = 12013
                        End If
                    End If
                    '出力ｽﾃｰﾀｽｱﾄﾞﾚｽ(32byte)がﾏｽﾀのｺﾓﾝｱﾄﾞﾚｽ内にしないかチェック
                    If errSeq = 0 Then
                        ' Same containment test for the output status range, whose length is
                        ' MC_STS_SIZE.
                        If dgvIOList(COL_OUT_STFILED, Idx).Value = 1 Then
                            CadIOAddress = CStr(dgvIOList(COL_OUT_STADRESS, Idx).Value)
                            ChkIOSize = MC_STS_SIZE
                            ChkAdress = lblCommon1Adress.Text
                            ChkSize = CInt(lblCommon1Size.Text)
                            ret = ChkAdressOverlap(CadIOAddress, ChkIOSize, ChkAdress, ChkSize, 1)
                        ElseIf dgvIOList(COL_OUT_STFILED, Idx).Value = 2 Then
                            CadIOAddress = CStr(dgvIOList(COL_OUT_STADRESS, Idx).Value)
                            ChkIOSize = MC_STS_SIZE
                            ChkAdress = lblCommon2Adress.Text
                            ChkSize = CInt(lblCommon2Size.Text)
                            ret = ChkAdressOverlap(CadIOAddress, ChkIOSize, ChkAdress, ChkSize, 1)
                        End If
                        If ret <> 0 Then
                            errSeq = 12014
                        End If
                    End If
                    '自ｽﾚｰﾌﾞのｺﾓﾝ設定がないならばアドレスチェックは出来ない旨表示
                    'IO入力ｱﾄﾞﾚｽ(IO入力ｻｲｽﾞ)、入力ｽﾃｰﾀｽｱﾄﾞﾚｽが自ｽﾚｰﾌﾞのｺﾓﾝｱﾄﾞﾚｽ内かチェック
                    If errSeq = 0 Then
                        ' The slave's own common memory check runs only when both the Com1 and
                        ' Com2 address cells of the row are filled. The IO input range and then
                        ' the input status range are tested against the slave area matching their
                        ' area number. With either cell empty, the user is asked whether to go on
                        ' without this check.
                        If Not String.IsNullOrEmpty(CStr(dgvIOList(COL_COM1_ADRESS, Idx).Value)) And Not String.IsNullOrEmpty(CStr(dgvIOList(COL_COM2_ADRESS, Idx).Value)) Then
                            If dgvIOList(COL_IN_IOFILED, Idx).Value = 1 Then
                                CadIOAddress = CStr(dgvIOList(COL_IN_IOADRESS, Idx).Value)
                                ChkIOSize = CInt(dgvIOList(COL_IN_IOSIZE, Idx).Value)
                                ChkAdress = CStr(dgvIOList(COL_COM1_ADRESS, Idx).Value)
                                ChkSize = CInt(LibNumNullChg(dgvIOList(COL_COM1_SIZE, Idx).Value))
                                ret = ChkAdressOverlap(CadIOAddress, ChkIOSize, ChkAdress, ChkSize, 1)
                            ElseIf dgvIOList(COL_IN_IOFILED, Idx).Value = 2 Then
                                CadIOAddress = CStr(dgvIOList(COL_IN_IOADRESS, Idx).Value)
                                ChkIOSize = CInt(dgvIOList(COL_IN_IOSIZE, Idx).Value)
                                ChkAdress = CStr(dgvIOList(COL_COM2_ADRESS, Idx).Value)
                                ChkSize = CInt(LibNumNullChg(dgvIOList(COL_COM2_SIZE, Idx).Value))
                                ret = ChkAdressOverlap(CadIOAddress, ChkIOSize, ChkAdress, ChkSize, 1)
                            End If
                            If ret <> 0 Then
                                errSeq = 12015
                            End If

                            If errSeq = 0 Then
                                If dgvIOList(COL_IN_STFILED, Idx).Value = 1 Then
                                    CadIOAddress = CStr(dgvIOList(COL_IN_STADRESS, Idx).Value)
                                    ChkIOSize = MC_STS_SIZE
                                    ChkAdress = CStr(dgvIOList(COL_COM1_ADRESS, Idx).Value)
                                    ChkSize = CInt(LibNumNullChg(dgvIOList(COL_COM1_SIZE, Idx).Value))
                                    ret = ChkAdressOverlap(CadIOAddress, ChkIOSize, ChkAdress, ChkSize, 1)
                                ElseIf dgvIOList(COL_IN_STFILED, Idx).Value = 2 Then
                                    CadIOAddress = CStr(dgvIOList(COL_IN_STADRESS, Idx).Value)
                                    ChkIOSize = MC_STS_SIZE
                                    ChkAdress = CStr(dgvIOList(COL_COM2_ADRESS, Idx).Value)
                                    ChkSize = CInt(LibNumNullChg(dgvIOList(COL_COM2_SIZE, Idx).Value))
                                    ret = ChkAdressOverlap(CadIOAddress, ChkIOSize, ChkAdress, ChkSize, 1)
                                End If
                                If ret <> 0 Then
                                    errSeq = 12016
                                End If
                            End If
                        Else
                            ' Any answer but Yes sets 2002, which stops the loop and is shown as a
                            ' plain cancel message. Yes skips only this row's own-area check and
                            ' carries on.
                            errMsg = "ｽﾚｰﾌﾞNo." & dgvIOList(COL_SNODE_NO, Idx).Value
                            setMsg = "はｺﾓﾝｱﾄﾞﾚｽが不明な為、ｱﾄﾞﾚｽのﾁｪｯｸができません。" + vbCrLf +
                                "続行してよろしいですか？"
                            ret = Fnc_DspMsgBox("", CInt(vbYesNo + vbCritical + vbDefaultButton2), errMsg, setMsg, "", Me.Text)
                            If ret <> vbYes Then
                                errSeq = 2002
                                Exit For
                            End If
                        End If
                    End If

                    ' Leaves the row loop at the first row that failed, so later rows are not
                    ' checked.
                    If errSeq <> 0 Then
                        Exit For
                    End If
                Next
                'ｵﾍﾟﾚｰｼｮﾝ(IO設定がﾀﾞﾌﾞっていないか)　ﾃﾞｰﾀﾁｪｯｸ
                If errSeq = 0 Then
                    ' Cross-row check of the output ranges, run only when every row passed. It
                    ' returns 12017 on an overlap or 10001 on an exception.
                    ret = Fnc_ChkAdressIOList(setMsg)
                    If ret <> 0 Then
                        errSeq = ret
                    End If
                End If
            End If

            'ｺﾏﾝﾄﾞ実行準備
            If errSeq = 0 Then
                ' No retries are requested, since MaxRetryCount and RetryCount are 0, and the
                ' timeout is the application's response timeout.
                m_CommandCd = CMD_S18
                TimeoutTime = GAppSetting.intResTimeOut
                MaxRetryCount = 0
                RetryCount = 0
                ' A new connection object per run. Because the field is declared WithEvents,
                ' assigning it here connects its CmdRecv event to m_FLNSetupTool_CmdRecv.
                m_FLNSetupTool = New clsFLNSetupTool
                rtn = m_FLNSetupTool.Open(0)
                If rtn = 0 Then
                    'ｵｰﾌﾟﾝ成功

                    'ｽﾚｰﾌﾞ単位にPOSTﾃﾞｰﾀを作成し送信する。
                    If dgvIOList.RowCount > 1 Then
                        '一括設定の場合
                        '排他制御ｱｸｾｽID取得（一括書込み実行時から64ms以降0セット）
                        m_LockID = 0
                        ' RowCount includes the blank entry row, so more than one means at least
                        ' one data row; with only the blank row the Else branch sends the pIndex 0
                        ' packet. m_LockID is cleared so the first reply supplies the lock ID. The
                        ' lock timeout is timeout × RowCount × 2 / 1000, truncated, with a floor
                        ' of 1. A timeout of 3000 and 4 rows give 24, while 100 and 2 rows give
                        ' 0.4, raised to 1. A result above 65535 makes CUShort throw.
                        m_LockTimeout = CUShort(Fix(GAppSetting.intResTimeOut * dgvIOList.RowCount * 2 / 1000))
                        If m_LockTimeout < 1 Then m_LockTimeout = 1

                        For i = 0 To dgvIOList.RowCount - 2 '一覧の(行数-1)分、最後が未入力の空行のため-2
                            'ﾃﾞｰﾀをPOST方式で送る直前にセット
                            SendData = Nothing
                            ' Packet numbers are 1-based: grid row i is sent as step i + 1,
                            ' because pIndex 0 is reserved for the packet with every field 0 but
                            ' the lock timeout. A build failure returns 9, which is thrown and
                            ' shown as the 10001 message.
                            rtn = Fnc_SetCmdData(i + 1, SendData)
                            If rtn = 0 Then
                                ' The length argument given to CmdSend is the packet length, 24
                                ' bytes.
                                Recv_RltCount = SendData.Length
                            Else
                                'ﾃﾞｰﾀｾｯﾄ失敗　エラーのまま呼び出し元に
                                Throw New IO_SetCommandErrException(rtn, "送信ﾃﾞｰﾀ生成中にｴﾗｰが発生しました")
                            End If

                            'ここまでで1ｽﾚｰﾌﾞ分送信ﾃﾞｰﾀ作成済み
                            '通信開始
                            m_RecvFlg = 0
                            ' m_RecvFlg is cleared before the send so the wait below cannot pick
                            ' up the previous row's result. Each packet gets a new sequence number
                            ' from IncMsgSeq, which is also written to the error log.
                            SeqNo = IncMsgSeq()
                            rtn = m_FLNSetupTool.CmdSend(m_IPAddress, CType(m_CommandCd, UShort), TimeoutTime, Recv_RltCount,
                                         SendData, SeqNo, CType(MaxRetryCount, UInteger), CType(RetryCount, UShort))

                            ' A failed send is logged with its IP, command, timeout and sequence
                            ' number and thrown with the CmdSend code. Codes 1 to 4 reach Case
                            ' Else in the Catch and 999 has its own case, and every one of them
                            ' ends as 10001.
                            If rtn <> 0 Then
                                Select Case rtn
                                    Case 1
                                        setMsg = "ｺｰﾄﾞ=001:ｼｽﾃﾑｴﾗｰ"
                                    Case 2
                                        setMsg = "ｺｰﾄﾞ=002:ﾊﾟﾗﾒﾀｴﾗｰ"
                                    Case 3
                                        setMsg = "ｺｰﾄﾞ=003:送信ｴﾗｰ"
                                    Case 4
                                        setMsg = "ｺｰﾄﾞ=004:受信ｴﾗｰ"
                                    Case 999
                                        setMsg = "ｺｰﾄﾞ=999:ﾀｲﾑｱｳﾄｴﾗｰ"
                                End Select
                                errLogMsg = setMsg + " IP:" + m_IPAddress + " ｺﾏﾝﾄﾞ:" + m_CommandCd.ToString + " ﾀｲﾑｱｳﾄ:" + TimeoutTime.ToString + " ﾒｯｾｰｼﾞ連番:" + SeqNo.ToString
                                GclsLogOutput.WriteLogString(2, cModuleName + "." + subName + " " + errLogMsg)
                                Throw New IO_SetCommandErrException(rtn, setMsg)
                            End If

                            ' This loop has no timeout of its own and ends only when CmdRecv, or a
                            ' close of the screen, sets m_RecvFlg. DoEvents keeps the form
                            ' responsive meanwhile. The command buttons and cmdClose are disabled,
                            ' so no other command can start during the wait.
                            While m_RecvFlg = 0
                                Threading.Thread.Sleep(10)
                                Application.DoEvents()
                            End While
                            ' Any value other than 1 is either the code stored by
                            ' m_FLNSetupTool_CmdRecv or the 10001 set by a confirmed close. It is
                            ' thrown so the Catch can translate it.
                            If m_RecvFlg <> 1 Then
                                Throw New IO_SetCommandErrException(m_RecvFlg, "")
                            End If
                            'ここまでで送信相手から1ｽﾚｰﾌﾞ分のPOST応答を受信済み
                        Next

                        '全件ﾙｰﾌﾟ終了
                    Else
                        '1つだけ設定でIO割付を削除した場合
                        '排他制御ｱｸｾｽID取得（一括書込み実行時から64ms以降0セット）
                        m_LockID = 0
                        m_LockTimeout = CUShort(Fix(GAppSetting.intResTimeOut * dgvIOList.RowCount * 2 / 1000))
                        If m_LockTimeout < 1 Then m_LockTimeout = 1

                        SendData = Nothing
                        ' pIndex 0 builds the packet whose fields are all 0 apart from the lock
                        ' timeout. It is sent when no data row is left, for example after every
                        ' row was deleted.
                        rtn = Fnc_SetCmdData(0, SendData)
                        If rtn = 0 Then
                            Recv_RltCount = SendData.Length
                        Else
                            'ﾃﾞｰﾀｾｯﾄ失敗　エラーのまま呼び出し元に
                            Throw New IO_SetCommandErrException(rtn, "送信ﾃﾞｰﾀ生成中にｴﾗｰが発生しました")
                        End If

                        'ここまでで1ｽﾚｰﾌﾞ分送信ﾃﾞｰﾀ作成済み
                        '通信開始
                        m_RecvFlg = 0
                        SeqNo = IncMsgSeq()
                        rtn = m_FLNSetupTool.CmdSend(m_IPAddress, CType(m_CommandCd, UShort), TimeoutTime, Recv_RltCount,
                                     SendData, SeqNo, CType(MaxRetryCount, UInteger), CType(RetryCount, UShort))

                        If rtn <> 0 Then
                            Select Case rtn
                                Case 1
                                    setMsg = "ｺｰﾄﾞ=001:ｼｽﾃﾑｴﾗｰ"
                                Case 2
                                    setMsg = "ｺｰﾄﾞ=002:ﾊﾟﾗﾒﾀｴﾗｰ"
                                Case 3
                                    setMsg = "ｺｰﾄﾞ=003:送信ｴﾗｰ"
                                Case 4
                                    setMsg = "ｺｰﾄﾞ=004:受信ｴﾗｰ"
                                Case 999
                                    setMsg = "ｺｰﾄﾞ=999:ﾀｲﾑｱｳﾄｴﾗｰ"
                            End Select
                            errLogMsg = setMsg + " IP:" + m_IPAddress + " ｺﾏﾝﾄﾞ:" + m_CommandCd.ToString + " ﾀｲﾑｱｳﾄ:" + TimeoutTime.ToString + " ﾒｯｾｰｼﾞ連番:" + SeqNo.ToString
                            GclsLogOutput.WriteLogString(2, cModuleName + "." + subName + " " + errLogMsg)
                            ' Unlike the row loop, this path throws 10001 instead of the CmdSend
                            ' code; both reach the same 10001 message.
                            Throw New IO_SetCommandErrException(10001, setMsg)
                        End If

                        While m_RecvFlg = 0
                            Threading.Thread.Sleep(10)
                            Application.DoEvents()
                        End While
                        If m_RecvFlg <> 1 Then
                            Throw New IO_SetCommandErrException(m_RecvFlg, "")
                        End If
                        'ここまでで送信相手から1ｽﾚｰﾌﾞ分のPOST応答を受信済み
                    End If
                Else
                    '実行失敗
                    GclsLogOutput.WriteLogString(2, cModuleName + "." + subName + " ｺｰﾄﾞ=001:ｼｽﾃﾑｴﾗｰ ﾎﾟｰﾄｵｰﾌﾟﾝ失敗")
                    ' Open's non-zero result is offset by MC_DATA_NOTHING (100), so an Open result
                    ' of 1 arrives in the Catch as 101, the port-open failure case.
                    Throw New IO_SetCommandErrException(rtn + MC_DATA_NOTHING, "")
                End If
            End If
        Catch ioex As IO_SetCommandErrException
            '上位呼び出し元で処理
            Select Case ioex.OrgResult

                ' Maps codes to errSeq. Codes 5 to 8 are CmdSend's 1 to 4 as remapped by
                ' m_FLNSetupTool_CmdRecv, and 11, 12 and 19 are 10 plus the reply header result.
                ' Code 12 alone becomes 10002, shown as the node not implementing the command.
                ' Other values fall to Case Else as 10001, including 21 to 25 from a CMD_S18
                ' result of 2 and the 10001 of a closed form.
                Case MC_DATA_NOTHING
                    errSeq = MC_DATA_NOTHING
                Case 5
                    errSeq = 10001
                    setMsg = "ｺｰﾄﾞ=001:ｼｽﾃﾑｴﾗｰ"
                Case 6
                    errSeq = 10001
                    setMsg = "ｺｰﾄﾞ=002:ﾊﾟﾗﾒﾀｴﾗｰ"
                Case 7
                    errSeq = 10001
                    setMsg = "ｺｰﾄﾞ=003:送信ｴﾗｰ"
                Case 8
                    errSeq = 10001
                    setMsg = "ｺｰﾄﾞ=004:受信ｴﾗｰ"
                Case 999
                    errSeq = 10001
                    setMsg = "ｺｰﾄﾞ=999:ﾀｲﾑｱｳﾄｴﾗｰ"
                Case 11
                    errSeq = 10001
                    setMsg = "ｺｰﾄﾞ=011:応答異常"
                Case 12
                    errSeq = 10002
                    setMsg = "ｺｰﾄﾞ=012:未実装"
                Case 19
                    errSeq = 10001
                    setMsg = "ｺｰﾄﾞ=019:応答値取得不可"
                Case 101
                    errSeq = 10001
                    setMsg = "ｺｰﾄﾞ=001:ｼｽﾃﾑｴﾗｰ ﾎﾟｰﾄｵｰﾌﾟﾝ失敗"
                Case Else
                    errSeq = 10001
                    setMsg = ioex.Message
            End Select
            ' Exit Sub inside the Catch still runs the Finally block, which shows the message for
            ' errSeq.
            Exit Sub
        Catch ex As System.Exception
            errSeq = 10001
            setMsg = ex.Message
            GclsLogOutput.WriteLogString(2, cModuleName + "." + subName + " " + setMsg)
            Exit Sub
        Finally
            '見た目、二度押し防止
            MouseON()
            Call SetEnabledCmd(True)
            cmdClose.Enabled = True

            ' Closes and releases the connection unless a confirmed form close already did so.
            If Not IsNothing(m_FLNSetupTool) Then
                m_FLNSetupTool.Close()
                m_FLNSetupTool = Nothing
            End If

            If errSeq = 0 Then
                GclsLogOutput.WriteLogString(1, C_LOGMSG_SET_OK)
                errMsg = "IO割付が成功しました。"
                Fnc_DspMsgBox("", CInt(vbInformation), "IO割付が成功しました。", "", "", Me.Text)
            Else
                Dim dispStyle As Integer = CInt(vbCritical)

                ' Only errMsg is passed to the dialog, so each case's errMsg is the whole text the
                ' user sees.
                Select Case errSeq
                    Case 2002
                        errMsg = "IO割付を中止しました。"
                        setMsg = String.Empty
                    Case 10001
                        errMsg = "続行不能な異常が発生した為、処理を中止しました。"
                    Case 10002
                        errMsg = "ﾉｰﾄﾞNo." & cboNodeNo.SelectedItem & "はｺﾏﾝﾄﾞ未実装の為、処理を中止しました。"
                    Case 12001
                        errMsg = "ｽﾚｰﾌﾞNo." & ErrNodeNo & "のIO入力ｱﾄﾞﾚｽに値を入力してください。"
                        setMsg = String.Empty
                    Case 12006
                        errMsg = "ｽﾚｰﾌﾞNo." & ErrNodeNo & "のIO入力ｻｲｽﾞに値を入力してください。"
                        setMsg = String.Empty
                    Case 12007
                        errMsg = "ｽﾚｰﾌﾞNo." & ErrNodeNo & "の入力ｽﾃｰﾀｽｱﾄﾞﾚｽに値を入力してください。"
                        setMsg = String.Empty
                    Case 12008
                        errMsg = "ｽﾚｰﾌﾞNo." & ErrNodeNo & "のIO出力ｱﾄﾞﾚｽに値を入力してください。"
                        setMsg = String.Empty
                    Case 12009
                        errMsg = "ｽﾚｰﾌﾞNo." & ErrNodeNo & "のIO出力ｻｲｽﾞに値を入力してください。"
                        setMsg = String.Empty
                    Case 12010
                        errMsg = "ｽﾚｰﾌﾞNo." & ErrNodeNo & "の出力ｽﾃｰﾀｽｱﾄﾞﾚｽに値を入力してください。"
                        setMsg = String.Empty
                    Case 12011
                        errMsg = "ｽﾚｰﾌﾞNo." & ErrNodeNo & "のIO入力ｱﾄﾞﾚｽ(IO入力ｻｲｽﾞ)、入力ｽﾃｰﾀｽｱﾄﾞﾚｽが重複しています。"
                        setMsg = String.Empty
                    Case 12012
                        errMsg = "ｽﾚｰﾌﾞNo." & ErrNodeNo & "のIO出力ｱﾄﾞﾚｽ(IO出力ｻｲｽﾞ)、出力ｽﾃｰﾀｽｱﾄﾞﾚｽが重複しています。"
                        setMsg = String.Empty
                    Case 12013
                        errMsg = "ｽﾚｰﾌﾞNo." & ErrNodeNo & "のIO出力ｱﾄﾞﾚｽ(IO出力ｻｲｽﾞ)はﾏｽﾀのｺﾓﾝｱﾄﾞﾚｽ内にしてください。"
                        setMsg = String.Empty
                    Case 12014
                        errMsg = "ｽﾚｰﾌﾞNo." & ErrNodeNo & "の出力ｽﾃｰﾀｽｱﾄﾞﾚｽ(32byte)はﾏｽﾀのｺﾓﾝｱﾄﾞﾚｽ内にしてください。"
                        setMsg = String.Empty
                    Case 12015
                        errMsg = "ｽﾚｰﾌﾞNo." & ErrNodeNo & "のIO入力ｱﾄﾞﾚｽ(IO入力ｻｲｽﾞ)は自ｽﾚｰﾌﾞのｺﾓﾝｱﾄﾞﾚｽ内にしてください。"
                        setMsg = String.Empty
                    Case 12016
                        errMsg = "ｽﾚｰﾌﾞNo." & ErrNodeNo & "の入力ｽﾃｰﾀｽｱﾄﾞﾚｽ(32byte)は自ｽﾚｰﾌﾞのｺﾓﾝｱﾄﾞﾚｽ内にしてください。"
                        setMsg = String.Empty
                    Case 12017
                        errMsg = "ｽﾚｰﾌﾞﾉｰﾄﾞ間でIO出力ｱﾄﾞﾚｽ(IO出力ｻｲｽﾞ)、出力ｽﾃｰﾀｽｱﾄﾞﾚｽ(32byte)が重複しています。"
                        setMsg = String.Empty
                    Case 12020
                        errMsg = "ｽﾚｰﾌﾞNo." & ErrNodeNo & "のIO入力ｱﾄﾞﾚｽの領域指定に値を入力してください。"
                        setMsg = String.Empty
                    Case 12021
                        errMsg = "ｽﾚｰﾌﾞNo." & ErrNodeNo & "の入力ｽﾃｰﾀｽｱﾄﾞﾚｽの領域指定に値を入力してください。"
                        setMsg = String.Empty
                    Case 12022
                        errMsg = "ｽﾚｰﾌﾞNo." & ErrNodeNo & "のIO出力ｱﾄﾞﾚｽの領域指定に値を入力してください。"
                        setMsg = String.Empty
                    Case 12023
                        errMsg = "ｽﾚｰﾌﾞNo." & ErrNodeNo & "の出力ｽﾃｰﾀｽｱﾄﾞﾚｽの領域指定に値を入力してください。"
                        setMsg = String.Empty
                    Case 12101
                        errMsg = "IO入力ｱﾄﾞﾚｽが範囲外の値です。" + vbCrLf +
                            "領域指定が1の場合、16進値0～1FF、" + vbCrLf +
                            "領域指定が2の場合、16進値0～1FFFの範囲で入力してください。"
                        setMsg = String.Empty
                    Case 12102
                        errMsg = "IO入力ｱﾄﾞﾚｽの領域指定が範囲外の値です。" + vbCrLf +
                            "ｺﾓﾝﾒﾓﾘ1を使用する場合、1、ｺﾓﾝﾒﾓﾘ2を使用する場合、2を入力してください。"
                        setMsg = String.Empty
                    Case 12103
                        errMsg = "IO入力ｻｲｽﾞが範囲外の値です。" + vbCrLf +
                            "領域指定が1の場合、0～512、" + vbCrLf +
                            "領域指定が2の場合、0～8192の範囲で入力してください。"
                        setMsg = String.Empty
                    Case 12104
                        errMsg = "IO出力ｱﾄﾞﾚｽが範囲外の値です。" + vbCrLf +
                            "領域指定が1の場合、16進値0～1FF、" + vbCrLf +
                            "領域指定が2の場合、16進値0～1FFFの範囲で入力してください。"
                        setMsg = String.Empty
                    Case 12105
                        errMsg = "IO出力ｱﾄﾞﾚｽの領域指定が範囲外の値です。" + vbCrLf + _
                            "ｺﾓﾝﾒﾓﾘ1を使用する場合、1、ｺﾓﾝﾒﾓﾘ2を使用する場合、2を入力してください。"
                        setMsg = String.Empty
                    Case 12106
                        errMsg = "IO出力ｻｲｽﾞが範囲外の値です。" + vbCrLf +
                            "領域指定が1の場合、0～512、" + vbCrLf +
                            "領域指定が2の場合、0～8192の範囲で入力してください。"
                        setMsg = String.Empty
                    Case 12107
                        errMsg = "入力ｽﾃｰﾀｽｱﾄﾞﾚｽが範囲外の値です。" + vbCrLf +
                            "領域指定が1の場合、16進値0～1FF、" + vbCrLf +
                            "領域指定が2の場合、16進値0～1FFFの範囲で入力してください。"
                        setMsg = String.Empty
                    Case 12108
                        errMsg = "入力ｽﾃｰﾀｽｱﾄﾞﾚｽの領域指定が範囲外の値です。" + vbCrLf +
                            "ｺﾓﾝﾒﾓﾘ1を使用する場合、1、ｺﾓﾝﾒﾓﾘ2を使用する場合、2を入力してください。"
                        setMsg = String.Empty
                    Case 12109
                        errMsg = "出力ｽﾃｰﾀｽｱﾄﾞﾚｽが範囲外の値です。" + vbCrLf +
                            "領域指定が1の場合、16進値0～1FF、" + vbCrLf +
                            "領域指定が2の場合、16進値0～1FFFの範囲で入力してください。"
                        setMsg = String.Empty
                    Case 12110
                        errMsg = "出力ｽﾃｰﾀｽｱﾄﾞﾚｽの領域指定が範囲外の値です。" + vbCrLf +
                            "ｺﾓﾝﾒﾓﾘ1を使用する場合、1、ｺﾓﾝﾒﾓﾘ2を使用する場合、2を入力してください。"
                        setMsg = String.Empty
                End Select

                GclsLogOutput.WriteLogString(1, C_LOGMSG_SET_NG)
                Fnc_DspMsgBox("", dispStyle, errMsg, "", "", Me.Text)
            End If

            ' Cleared last, after every dialog has closed.
            GboolExecFlg = False
        End Try

    End Sub

    ''' <summary>
    ''' Reads the master's IO assignment table one set at a time with CMD_S19 and shows it in the
    ''' grid. Each request carries a set number. m_FLNSetupTool_CmdRecv stores the answer in
    ''' m_IOAssignList and sets m_TotalSlaveCount, and the loop ends after the set whose number
    ''' equals that count. Failures are collected in errSeq and reported by the Finally block, and
    ''' the grid is rebuilt only if every reply succeeded.
    ''' </summary>
    Private Sub cmdRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRead.Click
        Dim subName As String = "cmdRead_Click"
        mdlGlobal.GboolExecFlg = True
        Dim i As Integer, Recv_RltCount As Integer
        Dim errSeq As Integer = 0
        Dim rtn As Integer = 0
        Dim TimeoutTime As Integer, MaxRetryCount As Integer, RetryCount As Integer
        Dim SeqNo As UInteger
        Dim ErrDspStyle As Integer
        Dim ErrMsg As String = String.Empty, errLogMsg As String = String.Empty, setMsg As String = String.Empty 'メッセージダイアログ用
        Dim baSendData() As Byte

        Try
            '見た目、二度押し防止
            GclsLogOutput.WriteLogString(1, C_LOGMSG_READ_S + " ﾏｽﾀｰﾉｰﾄﾞ=" + cboNodeNo.SelectedItem.ToString)

            MouseOFF()

            'IOﾘｽﾄの初期化
            Call InitdgvIOList()

            ' The grid was reset just above, so a failed read leaves only the blank entry row.
            Call SetEnabledCmd(False)
            cmdClose.Enabled = False

            'ｺﾏﾝﾄﾞ実行準備
            m_CommandCd = CMD_S19
            ' Same send settings as cmdSetup_Click: the response timeout and no retries.
            TimeoutTime = GAppSetting.intResTimeOut
            MaxRetryCount = 0
            RetryCount = 0
            m_FLNSetupTool = New clsFLNSetupTool
            rtn = m_FLNSetupTool.Open(0)
            If rtn = 0 Then
                'ｵｰﾌﾟﾝ成功

                'ｽﾚｰﾌﾞ単位にPOSTﾃﾞｰﾀを作成し送信する。
                '全件処理する為にセット番号を１ずつICｱｯﾌﾟして抜ける為のﾙｰﾌﾟ
                m_SetNo = 1
                ' A loop with no fixed bound. It stops when m_SetNo reaches m_TotalSlaveCount or
                ' on the first send or reply error; with a count of 3 it asks for sets 1, 2 and 3
                ' and stops.
                While 1
                    '1件ごとに
                    '初期化
                    m_RecvFlg = 0

                    'ﾃﾞｰﾀをPOST方式で送る直前にセット
                    ReDim baSendData(3)
                    ' BitConverter.GetBytes on the Integer m_SetNo returns a new 4-byte array in
                    ' the machine's byte order, replacing the array from the ReDim. On a
                    ' little-endian machine, set 2 becomes 02 00 00 00. Its length, 4, is passed
                    ' to CmdSend.
                    baSendData = BitConverter.GetBytes(m_SetNo)
                    Recv_RltCount = baSendData.Length
                    '通信開始
                    SeqNo = IncMsgSeq()
                    rtn = m_FLNSetupTool.CmdSend(m_IPAddress, CType(m_CommandCd, UShort), TimeoutTime, Recv_RltCount,
                                                baSendData, SeqNo, CType(MaxRetryCount, UInteger), CType(RetryCount, UShort))

                    ' A failed send is logged and ends the loop as 10001; setMsg only feeds the
                    ' log line.
                    If rtn <> 0 Then
                        Select Case rtn
                            Case 1
                                setMsg = "ｺｰﾄﾞ=001:ｼｽﾃﾑｴﾗｰ"
                            Case 2
                                setMsg = "ｺｰﾄﾞ=002:ﾊﾟﾗﾒﾀｴﾗｰ"
                            Case 3
                                setMsg = "ｺｰﾄﾞ=003:送信ｴﾗｰ"
                            Case 4
                                setMsg = "ｺｰﾄﾞ=004:受信ｴﾗｰ"
                            Case 999
                                setMsg = "ｺｰﾄﾞ=999:ﾀｲﾑｱｳﾄｴﾗｰ"
                        End Select
                        errSeq = 10001
                        errLogMsg = setMsg + " IP:" + m_IPAddress + " ｺﾏﾝﾄﾞ:" + m_CommandCd.ToString + " ﾀｲﾑｱｳﾄ:" + TimeoutTime.ToString + " ﾒｯｾｰｼﾞ連番:" + SeqNo.ToString
                        GclsLogOutput.WriteLogString(2, cModuleName + "." + subName + " " + errLogMsg)
                        Exit While
                    End If

                    ' The same unbounded wait as in cmdSetup_Click, ended only by
                    ' m_FLNSetupTool_CmdRecv or a confirmed close.
                    While m_RecvFlg = 0
                        Threading.Thread.Sleep(10)
                        Application.DoEvents()
                    End While
                    ' The reply has already replaced m_SetNo with the set number it carried, so
                    ' the comparison and the increment work on that value.
                    If m_RecvFlg = 1 Then
                        '１件受信OK
                        If m_SetNo = m_TotalSlaveCount Then
                            'ﾙｰﾌﾟ抜ける読込終了
                            Exit While
                        Else
                            'まだ足りない
                            'セット番号をICｱｯﾌﾟしてもう一度
                            m_SetNo = m_SetNo + 1
                        End If

                    Else
                        'エラーだったらエラーｾｯﾄして抜ける
                        Select Case m_RecvFlg
                            ' MC_DATA_NOTHING means the master reported no slave nodes. It is kept
                            ' as its own errSeq so the Finally block shows an information message
                            ' instead of an error.
                            Case MC_DATA_NOTHING
                                errSeq = MC_DATA_NOTHING
                            Case 5
                                errSeq = 10001
                                setMsg = "ｺｰﾄﾞ=001:ｼｽﾃﾑｴﾗｰ"
                            Case 6
                                errSeq = 10001
                                setMsg = "ｺｰﾄﾞ=002:ﾊﾟﾗﾒﾀｴﾗｰ"
                            Case 7
                                errSeq = 10001
                                setMsg = "ｺｰﾄﾞ=003:送信ｴﾗｰ"
                            Case 8
                                errSeq = 10001
                                setMsg = "ｺｰﾄﾞ=004:受信ｴﾗｰ"
                            Case 999
                                errSeq = 10001
                                setMsg = "ｺｰﾄﾞ=999:ﾀｲﾑｱｳﾄｴﾗｰ"
                            Case 11
                                errSeq = 10001
                                setMsg = "ｺｰﾄﾞ=011:応答異常"
                            Case 12
                                errSeq = 10002
                                setMsg = "ｺｰﾄﾞ=012:未実装"
                            Case 19
                                errSeq = 10001
                                setMsg = "ｺｰﾄﾞ=019:応答値取得不可"
                            Case Else
                                errSeq = 10001
                        End Select
                        Exit While
                    End If
                End While

            Else
                '実行失敗
                errSeq = 10001
                setMsg = "ｺｰﾄﾞ=001:ｼｽﾃﾑｴﾗｰ ﾎﾟｰﾄｵｰﾌﾟﾝ失敗"
                GclsLogOutput.WriteLogString(2, cModuleName + "." + subName + " " + setMsg)
            End If

            'ｺﾏﾝﾄﾞが成功していれば、取得した情報をｸﾞﾘｯﾄﾞに書き出し
            If errSeq = 0 Then
                ' Rebuilt from m_IOAssignList element 1 upward, one row per set, followed by the
                ' blank entry row.
                dgvIOList.Rows.Clear()
                For i = 1 To m_IOAssignList.Length - 1
                    Dim row As Object() = New Object(15) {False, m_IOAssignList(i).NodeNo,
                        m_IOAssignList(i).In_IOAddress,
                        m_IOAssignList(i).In_IOFiled,
                        m_IOAssignList(i).In_IOSize,
                        m_IOAssignList(i).Out_IOAddress,
                        m_IOAssignList(i).Out_IOFiled,
                        m_IOAssignList(i).Out_IOSize,
                        m_IOAssignList(i).In_STAddress,
                        m_IOAssignList(i).In_STFiled,
                        m_IOAssignList(i).Out_STAddress,
                        m_IOAssignList(i).Out_STFiled,
                        m_IOAssignList(i).Com1_Address,
                        m_IOAssignList(i).Com1_Size,
                        m_IOAssignList(i).Com2_Address,
                        m_IOAssignList(i).Com2_Size}
                    dgvIOList.Rows.Add(row)
                Next
                '空行を1行作成する
                dgvIOList.Rows.Add()
            End If

        Catch ex As System.Exception
            errSeq = 10001
            setMsg = ex.Message
            GclsLogOutput.WriteLogString(2, cModuleName + "." + subName + " " + setMsg)
            Exit Sub
        Finally
            '見た目、二度押し防止
            MouseON()
            Call SetEnabledCmd(True)
            cmdClose.Enabled = True

            If Not IsNothing(m_FLNSetupTool) Then
                m_FLNSetupTool.Close()
                m_FLNSetupTool = Nothing
            End If

            If errSeq = 0 Then
                ' The logged count is the array length less the unused element 0.
                GclsLogOutput.WriteLogString(1, C_LOGMSG_READ_OK + " ｽﾚｰﾌﾞﾉｰﾄﾞ件数=" + (m_IOAssignList.Length - 1).ToString)
            Else

                Select Case errSeq
                    Case 10001
                        ErrDspStyle = CInt(vbCritical)
                        ErrMsg = "続行不能な異常が発生した為、処理を中止しました。"
                    Case 10002
                        ErrDspStyle = CInt(vbCritical)
                        ErrMsg = "ﾉｰﾄﾞNo." & cboNodeNo.SelectedItem & "はｺﾏﾝﾄﾞ未実装の為、処理を中止しました。"
                    Case MC_DATA_NOTHING
                        ErrDspStyle = CInt(vbInformation)
                        ErrMsg = "ｽﾚｰﾌﾞﾉｰﾄﾞが設定されていません"
                End Select

                GclsLogOutput.WriteLogString(1, C_LOGMSG_READ_NG)
                Fnc_DspMsgBox("", ErrDspStyle, ErrMsg, "", "", Me.Text)
            End If

            GboolExecFlg = False
        End Try

    End Sub

    ''' <summary>
    ''' Checks every row, the blank entry row included; cmdAllOut_Click clears the same range.
    ''' </summary>
    Private Sub cmdAllSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAllSelect.Click
        Dim subName As String = "cmdAllSelect_Click"
        Dim i As Integer

        For i = 0 To dgvIOList.RowCount - 1
            dgvIOList.Item(COL_SELECT_SNODE, i).Value = True
        Next

    End Sub

    Private Sub cmdAllOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAllOut.Click
        Dim subName As String = "cmdAllOut_Click"
        Dim i As Integer

        For i = 0 To dgvIOList.RowCount - 1
            dgvIOList.Item(COL_SELECT_SNODE, i).Value = False
        Next

    End Sub

    ''' <summary>
    ''' Deletes every checked data row without asking for confirmation. At least one row, counting
    ''' the blank entry row, must be checked.
    ''' </summary>
    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        Dim subName As String = "cmdDelete_Click"
        Dim i, intchkSelect As Integer
        Dim row As DataGridViewRow

        'ﾁｪｯｸされた行を削除する

        intchkSelect = 0
        'ﾁｪｯｸの数チェック
        For i = 0 To dgvIOList.RowCount - 1
            If dgvIOList.Item(COL_SELECT_SNODE, i).Value = True Then
                intchkSelect += 1
            End If
        Next
        If intchkSelect = 0 Then
            Fnc_DspMsgBox("", CInt(vbCritical), "対象のｽﾚｰﾌﾞをﾁｪｯｸしてください。", "", "", Me.Text)
            Exit Sub
        End If

        GclsLogOutput.WriteLogString(1, C_LOGMSG_DEL_S)
        ' Walks backwards so removing a row does not shift the rows still to be visited. It starts
        ' at RowCount - 2, so the blank entry row is never removed, even when checked.
        For i = dgvIOList.RowCount - 2 To 0 Step -1
            row = dgvIOList.Rows(i)
            If row.Cells(COL_SELECT_SNODE).Value = True Then
                dgvIOList.Rows.Remove(row)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Saves the grid's data rows to a CSV file chosen in SaveFileDialog, and needs at least one
    ''' data row besides the blank entry row. The outcome of Fnc_OutputCsv is logged and shown
    ''' either way.
    ''' </summary>
    Private Sub cmdOutputCSV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOutputCSV.Click
        Dim subName As String = "cmdOutputCSV_Click"
        Dim SaveFileName As String = String.Empty
        Dim ret As Integer
        Dim rtn As Integer
        Dim ErrMsg As String
        Dim SaveFileNamePath As String = String.Empty
        ErrMsg = String.Empty
        rtn = 0
        mdlGlobal.GboolExecFlg = True

        'ﾃﾞｰﾀグリッドビューにデータが1行以上入っていれば
        If dgvIOList.RowCount > 1 Then
            With SaveFileDialog
                .Title = "IO割付一覧CSV出力"
                .DefaultExt = "CSV"
                .Filter = "CSVﾌｧｲﾙ (*.CSV)|*.CSV|すべて (*.*)|*.*"
                .FileName = "IO割付一覧"
                ' ShowDialog returns a DialogResult; vbOK and DialogResult.OK share the value 1.
                ret = .ShowDialog()
                'OKならば
                If ret = vbOK Then
                    'ファイルを作成
                    GclsLogOutput.WriteLogString(1, C_LOGMSG_OUTPUT_S + " [ﾌｧｲﾙ名:" + .FileName + "]")
                    SaveFileName = .FileName
                    MouseOFF()
                    ' SaveFileNamePath receives the exception message from Fnc_OutputCsv and is
                    ' appended to the failure log line.
                    rtn = Fnc_OutputCsv(SaveFileName, SaveFileNamePath)
                    MouseON()

                    If rtn <> 0 Then
                        ErrMsg = "CSVﾌｧｲﾙ出力に失敗しました。" + vbCrLf + "[ﾌｧｲﾙ名:" + SaveFileName + "]"
                        GclsLogOutput.WriteLogString(2, cModuleName + "." + subName + " CSVﾌｧｲﾙ出力失敗[ﾌｧｲﾙ名:" + SaveFileName + "]" + SaveFileNamePath)
                        GclsLogOutput.WriteLogString(1, C_LOGMSG_OUTPUT_NG)
                        Fnc_DspMsgBox("", CInt(vbCritical), ErrMsg, "", "", Me.Text)
                    Else
                        ErrMsg = "ﾌｧｲﾙ出力に成功しました。" + vbCrLf + "[ﾌｧｲﾙ名:" + SaveFileName + "]"
                        GclsLogOutput.WriteLogString(1, C_LOGMSG_OUTPUT_OK)
                        Fnc_DspMsgBox("", CInt(vbInformation), ErrMsg, "", "", Me.Text)
                    End If

                End If
            End With
        Else
            ErrMsg = "ノードが0件です。検索を実行してください。"
            Fnc_DspMsgBox("", CInt(vbExclamation), ErrMsg, "", "", Me.Text)
        End If
        mdlGlobal.GboolExecFlg = False

    End Sub
    ''' <summary>
    ''' Writes a header line of the column header texts from column 1 on, then one line per data row
    ''' of cell values joined with commas, without quoting. Column 0, the selection check box, is
    ''' left out, and Fnc_InputCSV reads this same layout back. Returns 0, or 9 after any exception,
    ''' with the message in pErrMsg.
    ''' </summary>
    Private Function Fnc_OutputCsv(ByVal pFileName As String, ByRef pErrMsg As String) As Integer
        'IO割付情報のリストをCSVファイルに出力
        Dim subName As String = "Fnc_OutputCsv"
        Dim j, i, rtn As Integer
        rtn = 0
        Dim sw As System.IO.StreamWriter
        Dim CsvMsg As String
        Try
            ' False overwrites an existing file; Encoding.Default is also the encoding
            ' Fnc_InputCSV reads with.
            sw = New System.IO.StreamWriter(pFileName, False, System.Text.Encoding.Default)

            CsvMsg = String.Empty
            'ｸﾞﾘｯﾄﾞﾋﾞｭｰの列名を取得してline化し書き出し
            CsvMsg = dgvIOList.Columns(1).HeaderText.Trim
            For j = 2 To dgvIOList.ColumnCount - 1
                CsvMsg += "," + dgvIOList.Columns(j).HeaderText.Trim
            Next
            sw.WriteLine(CsvMsg)
            ' RowCount - 2 leaves out the blank entry row.
            For i = 0 To dgvIOList.RowCount - 2
                'ｸﾞﾘｯﾄﾞﾋﾞｭｰの値を取得してline化し書き出し
                CsvMsg = String.Empty
                CsvMsg = CType(dgvIOList(1, i).Value, String)
                For j = 2 To dgvIOList.ColumnCount - 1
                    ' & turns a Nothing cell into an empty field, so every line has one field per
                    ' column. For example, node 3 with input address 100 in area 1 and size 16
                    ' gives a line starting 3,100,1,16.
                    CsvMsg = CsvMsg + "," & dgvIOList(j, i).Value
                Next
                sw.WriteLine(CsvMsg)
            Next

            sw.Close()
            sw = Nothing

        Catch ex As System.Exception
            ' 9 is the only failure value; the caller only tests for non-zero.
            rtn = 9
            pErrMsg = ex.Message
            ' The file is closed on this path too, so that it is not left open and locked.
            Call CloseWriter(sw)
        End Try

        Return rtn

    End Function

    ''' <summary>
    ''' Loads the grid from a CSV file chosen in OpenFileDialog. The grid is reset before reading
    ''' and again after any failure, so a failed import leaves only the blank row. A missing file is
    ''' thrown as 998. A declined prompt about unknown nodes returns 99, which logs the failure
    ''' without a dialog, and any other failure shows a read-error message.
    ''' </summary>
    Private Sub cmdInputCSV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdInputCSV.Click
        Dim subName As String = "cmdInputCSV_Click"
        Dim ret, ErrDspStyle As Integer
        Dim errSeq As Integer = 0

        Dim DispCaption As String = String.Empty
        Dim ErrMsg As String = String.Empty, InputFileName As String = String.Empty
        Dim csvReadCancel As Boolean = False

        mdlGlobal.GboolExecFlg = True

        Try
            SetEnabledCmd(False)
            cmdClose.Enabled = False

            With OpenFileDialog
                .Title = "IO割付一覧読込"
                .DefaultExt = "CSV"
                .Filter = "CSVﾌｧｲﾙ (*.CSV)|*.CSV|すべて (*.*)|*.*"
                .FileName = ""

                ret = .ShowDialog()

                'OKならば
                If ret = vbOK Then
                    GclsLogOutput.WriteLogString(1, C_LOGMSG_INPUT_S + " [ﾌｧｲﾙ名:" + .FileName + "]")

                    InputFileName = .FileName
                    '指定されたcsvﾌｧｲﾙの存在ﾁｪｯｸ
                    If Not ChkFileExists(InputFileName) Then
                        ' 998 is caught below and shown as the file-not-found message.
                        Throw New IO_NoFindFileException(998, "")
                    End If

                    'IO割付一覧初期化
                    Call InitdgvIOList()

                    'ﾌｧｲﾙあり
                    '読込開始
                    MouseOFF()
                    ' Fnc_InputCSV's result becomes errSeq directly: 0, 99 or 10001.
                    errSeq = Fnc_InputCSV(InputFileName, ErrMsg)
                Else
                    ' Cancelling the dialog is not an error; csvReadCancel only keeps the success
                    ' message out of the log.
                    csvReadCancel = True
                    errSeq = 0
                End If
            End With

        Catch ioex As IO_NoFindFileException
            errSeq = ioex.OrgResult
        Catch ex As System.Exception
            errSeq = 10001
            ErrMsg = ex.Message
        Finally
            MouseON()

            SetEnabledCmd(True)
            cmdClose.Enabled = True

            If errSeq = 0 Then
                If csvReadCancel = False Then
                    GclsLogOutput.WriteLogString(1, C_LOGMSG_INPUT_OK)
                End If
            Else
                ErrDspStyle = CInt(vbCritical)

                Select Case errSeq
                    Case 10001
                        DispCaption = "続行不能な異常が発生した為、処理を中止しました。"
                        GclsLogOutput.WriteLogString(2, cModuleName + "." + subName + " " + ErrMsg)
                    Case 998
                        DispCaption = "指定されたﾌｧｲﾙが存在しません。" + vbCrLf +
                            "[ﾌｧｲﾙ名称:" + InputFileName + "]"
                        GclsLogOutput.WriteLogString(2, cModuleName + "." + subName + " CSVﾌｧｲﾙ存在せず[ﾌｧｲﾙ名:" + InputFileName + "]")
                    ' 99 is a cancel by the user, already logged by Fnc_InputCSV, so no dialog is
                    ' shown.
                    Case 99
                        DispCaption = ""
                    Case Else
                        DispCaption = "指定されたﾌｧｲﾙの読込に失敗しました。" + vbCrLf +
                            "[ﾌｧｲﾙ名:" + InputFileName + "]"
                        GclsLogOutput.WriteLogString(2, cModuleName + "." + subName + " CSVﾌｧｲﾙ読込失敗[ﾌｧｲﾙ名:" + InputFileName + "]" + ErrMsg)
                End Select

                GclsLogOutput.WriteLogString(1, C_LOGMSG_INPUT_NG)
                If Not String.IsNullOrEmpty(DispCaption) Then
                    Fnc_DspMsgBox("", ErrDspStyle, DispCaption, "", "", Me.Text)
                End If
                'IO割付一覧初期化
                Call InitdgvIOList()
            End If

            GboolExecFlg = False

        End Try

    End Sub
    ''' <summary>
    ''' Reads the CSV line by line into grid rows, skipping the first line as the header and any
    ''' empty line. Each row is added even when its node number is not a slave in GclsNodeList. Such
    ''' numbers are collected, and if there are any the user must answer Yes or the import ends with
    ''' 99. Returns 0, 99 or 10001.
    ''' </summary>
    Private Function Fnc_InputCSV(ByVal pFileName As String, ByRef pErrMsg As String) As Integer
        'IO割付情報のcsvファイルを読み込み画面ｸﾞﾘｯﾄﾞにセット
        Dim subName As String = "Fnc_InputCSV"
        Dim rowdata() As String, ErrNodeNo() As String
        Dim ret, i, rtn, Cnt1, NodeErrCount As Integer
        Dim FindNode As Boolean

        Dim csvDataBuff, NodeErr, NodeErrMsg As String
        csvDataBuff = String.Empty
        NodeErr = String.Empty
        NodeErrMsg = String.Empty
        rtn = 0
        Cnt1 = 0
        NodeErrCount = 0
        rowdata = Nothing
        ' ErrNodeNo keeps one spare empty element at its end: it starts with one, and each stored
        ' number is followed by ReDim Preserve to one more.
        ReDim ErrNodeNo(0)


        Dim sr As StreamReader = Nothing
        Dim Rowcount As Integer

        Dim row As Object()

        Try

            sr = New StreamReader(pFileName, System.Text.Encoding.Default)

            Rowcount = 0
            'まるごと読み込んで整理して読み込む
            dgvIOList.Rows.Clear()
            While True
                ' ReadLine returns Nothing at end of file. That pass skips the row block because
                ' IsNullOrEmpty is True, and the check after the counter then ends the loop.
                csvDataBuff = sr.ReadLine
                '0行目はタイトルなので省く
                If Rowcount > 0 And Not String.IsNullOrEmpty(csvDataBuff) Then
                    ReDim rowdata(14)
                    rowdata = Split(csvDataBuff, ",", -1)

                    ' Field k of the line goes to grid column k + 1, the reverse of Fnc_OutputCsv.
                    ' LibStrNullChg is used for the node number, the two IO addresses and the two
                    ' common addresses, and LibNumNullChg for the rest.
                    row = New Object(15) {False, LibStrNullChg(rowdata(0)), LibStrNullChg(rowdata(1)), LibNumNullChg(rowdata(2)),
                        LibNumNullChg(rowdata(3)), LibStrNullChg(rowdata(4)), LibNumNullChg(rowdata(5)), LibNumNullChg(rowdata(6)),
                        LibNumNullChg(rowdata(7)), LibNumNullChg(rowdata(8)), LibNumNullChg(rowdata(9)), LibNumNullChg(rowdata(10)),
                        LibStrNullChg(rowdata(11)), LibNumNullChg(rowdata(12)), LibStrNullChg(rowdata(13)), LibNumNullChg(rowdata(14))}

                    FindNode = False
                    ' A number counts as known only if it matches a node-list entry after trimming
                    ' and that entry's class is one of the two slave class names; the first match
                    ' decides.
                    For Cnt1 = 0 To GclsNodeList.NodeListCountA - 1
                        If rowdata(0).Trim = GclsNodeList.NodeNoA(Cnt1).Trim Then
                            If GclsNodeList.ClassNameA(Cnt1).Trim = "任意ｽﾚｰﾌﾞ" Or GclsNodeList.ClassNameA(Cnt1).Trim = "固定ｽﾚｰﾌﾞ" Then
                                FindNode = True
                            Else
                                FindNode = False
                            End If
                            Exit For
                        End If
                    Next
                    dgvIOList.Rows.Add(row)
                    'ﾉｰﾄﾞ一覧に存在しない場合エラーラインNo取得(エラー出たノード数カウント)
                    If Not FindNode Then
                        ' Example: unknown nodes 7 and 9 leave ErrNodeNo as "7", "9", "" with
                        ' NodeErrCount 2, and the prompt lists them as 7,9.
                        ErrNodeNo(NodeErrCount) = rowdata(0).Trim
                        NodeErrCount += 1
                        ReDim Preserve ErrNodeNo(NodeErrCount)
                    End If
                End If
                Rowcount += 1
                If csvDataBuff Is Nothing Then
                    Exit While
                End If

            End While
            '1行だけ作っておく
            dgvIOList.Rows.Add()

            ' The join loop runs to NodeErrCount, one past the last stored number, and skips that
            ' spare empty slot.
            If NodeErrCount > 0 Then
                NodeErr = "ｽﾚｰﾌﾞNo." + ErrNodeNo(0)
                For i = 1 To NodeErrCount
                    If Not String.IsNullOrEmpty(ErrNodeNo(i)) Then
                        NodeErr = NodeErr + "," + ErrNodeNo(i)
                    End If
                Next
                NodeErrMsg = "は現在認識されていないﾉｰﾄﾞNo.です。" + vbCrLf +
                    "続行してよろしいですか？"
                ret = Fnc_DspMsgBox("", CInt(vbYesNo + vbCritical + vbDefaultButton2), NodeErr, NodeErrMsg, "", Me.Text)
                ' Any answer but Yes throws 99. The rows added so far stay in the grid until the
                ' caller resets it.
                If ret <> vbYes Then
                    Throw New IO_ReadCSVCancelException(99, "")
                End If
            End If

        Catch ioex As IO_ReadCSVCancelException
            rtn = ioex.OrgResult
            pErrMsg = "CSV取込を中止しました。"
            GclsLogOutput.WriteLogString(2, cModuleName + "." + subName + " CSVﾌｧｲﾙ読込中止[ﾌｧｲﾙ名:" + pFileName + "]")
        Catch ex As System.Exception
            rtn = 10001
            pErrMsg = ex.Message
        End Try

        ' Reached on every path because both Catch blocks handle the exception, so the file is
        ' closed before returning.
        If Not IsNothing(sr) Then
            sr.Close()
            sr = Nothing
        End If

        Return rtn

    End Function

    ''' <summary>
    ''' Checks that the output ranges of different rows do not collide. Each pair of data rows is
    ''' visited once. For each pair, the four combinations of IO output range and output status
    ''' range are passed to ChkAdressOverlap when their areas match. The first non-zero result ends
    ''' the check with 12017. Input ranges are not compared across rows. Returns 0, 12017 or 10001.
    ''' </summary>
    Private Function Fnc_ChkAdressIOList(ByRef pErrMsg As String) As Integer
        'IO割付情報のリストをチェック
        Dim subName As String = "Fnc_ChkAdressIOList"
        Dim i, j, ret As Integer
        Dim IOAddress, IOSize, Com2Address, Com2Size As String
        Dim CheckNode As Integer
        Dim IOAddress02, IOSize02, Com2Address02, Com2Size02 As String
        Dim CheckNodeSize As Integer
        Dim IOSize02Int As Integer
        Dim i01 As Integer
        ret = 0
        IOAddress = String.Empty
        IOSize = String.Empty
        Com2Address = String.Empty
        Com2Size = String.Empty
        CheckNode = 0
        CheckNodeSize = 0
        IOAddress02 = String.Empty
        IOSize02 = String.Empty
        IOSize02Int = 0
        Com2Address02 = String.Empty
        Com2Size02 = String.Empty
        j = 0
        Try
            With dgvIOList
                'IO割付一覧の重複チェック
                'IO出力ｱﾄﾞﾚｽ(IO出力ｻｲｽﾞ)、出力ｽﾃｰﾀｽｱﾄﾞﾚｽがｽﾚｰﾌﾞ間で重複しないかチェック
                For i = 0 To .RowCount - 2
                    ' CheckNode holds this row's IO output area and CheckNodeSize its output
                    ' status area. Com2Address and Com2Size hold its output status address and
                    ' MC_STS_SIZE. In the inner loop, IOSize02Int and j hold the other row's IO
                    ' output area and output status area.
                    IOAddress = CStr(.Item(COL_OUT_IOADRESS, i).Value)
                    IOSize = CStr(CInt(LibNumNullChg(.Item(COL_OUT_IOSIZE, i).Value)))
                    CheckNode = CInt(LibNumNullChg(.Item(COL_OUT_IOFILED, i).Value))
                    Com2Address = CStr(.Item(COL_OUT_STADRESS, i).Value)
                    Com2Size = CStr(MC_STS_SIZE)
                    CheckNodeSize = CInt(LibNumNullChg(.Item(COL_OUT_STFILED, i).Value))
                    ' Starting at i and skipping i = i01 visits each pair once; 3 data rows give
                    ' the pairs 0-1, 0-2 and 1-2.
                    For i01 = i To .RowCount - 2
                        If Not i = i01 Then

                            IOAddress02 = CStr(.Item(COL_OUT_IOADRESS, i01).Value)
                            IOSize02 = CStr(CInt(LibNumNullChg(.Item(COL_OUT_IOSIZE, i01).Value)))
                            IOSize02Int = CInt(LibNumNullChg(.Item(COL_OUT_IOFILED, i01).Value))
                            Com2Address02 = CStr(.Item(COL_OUT_STADRESS, i01).Value)
                            Com2Size02 = CStr(MC_STS_SIZE)
                            j = CInt(LibNumNullChg(.Item(COL_OUT_STFILED, i01).Value))
                            ' Each of the four comparisons runs only when the two ranges have the
                            ' same area number.
                            If CheckNode = IOSize02Int Then
                                ret = ChkAdressOverlap(IOAddress, CInt(IOSize), IOAddress02, CInt(IOSize02), 0)
                                If ret <> 0 Then
                                    Throw New IO_AdressOverlapException(12017, "")
                                End If
                            End If
                            If CheckNode = j Then
                                ret = ChkAdressOverlap(IOAddress, CInt(IOSize), Com2Address02, CInt(Com2Size02), 0)
                                If ret <> 0 Then
                                    Throw New IO_AdressOverlapException(12017, "")
                                End If
                            End If
                            If CheckNodeSize = j Then
                                ret = ChkAdressOverlap(Com2Address, CInt(Com2Size), Com2Address02, CInt(Com2Size02), 0)
                                If ret <> 0 Then
                                    Throw New IO_AdressOverlapException(12017, "")
                                End If
                            End If
                            If CheckNodeSize = IOSize02Int Then
                                ret = ChkAdressOverlap(Com2Address, CInt(Com2Size), IOAddress02, CInt(IOSize02), 0)
                                If ret <> 0 Then
                                    Throw New IO_AdressOverlapException(12017, "")
                                End If
                            End If
                        End If
                    Next
                Next
            End With
        Catch ioex As IO_AdressOverlapException
            ' 12017 reaches cmdSetup_Click as errSeq; its message does not name a node.
            ret = ioex.OrgResult
            pErrMsg = String.Empty
        Catch ex As System.Exception
            ret = 10001
            pErrMsg = ex.Message
            GclsLogOutput.WriteLogString(2, cModuleName + "." + subName + " " + pErrMsg)
        End Try

        Return ret

    End Function

    ''' <summary>
    ''' Builds the 24-byte CMD_S18 packet for one grid row, or for pIndex 0 the packet with every
    ''' field 0 but the lock timeout. Eleven UInt16 fields are written at even offsets 0 to 20 with
    ''' BitConverter in the machine's byte order, and bytes 22 and 23 stay 0. Returns 0, or 9 after
    ''' any exception, such as a cell that is not hex text or a number outside the UInt16 range.
    ''' </summary>
    Private Function Fnc_SetCmdData(ByVal pIndex As Integer, ByRef phBuffer() As Byte) As Integer
        '送信用ﾃﾞｰﾀをｾｯﾄする

        Dim subName As String = "Fnc_SetCmdData"
        Dim baTemp() As Byte
        Dim selrow As Integer
        Dim SetADFiled As UInt16
        Dim SetOutADFiled As UInt16
        Dim SetOutSADFiled As UInt16
        Dim SetInSADFiled As UInt16
        Dim SetSize As UInt16
        Dim SetOutSize As UInt16
        Dim SetSNo As UInt16
        Dim Setstep As UInt16
        Dim SetTotalCount As UInt16
        Dim Setlock As UInt16
        Dim SetLockTime As UInt16

        Dim rtn As Integer
        rtn = 0
        selrow = 0

        Try

            ' ReDim hands the caller a new zero-filled 24-byte array, which is why the unused tail
            ' stays 0.
            ReDim phBuffer(23)

            If 0 = pIndex Then
                '排他制御ID解除用は排他制御ﾀｲﾑｱｳﾄ以外すべて０
                Setstep = Nothing
                SetTotalCount = Nothing
                Setlock = Nothing
                SetLockTime = m_LockTimeout
                SetSNo = Nothing
                SetADFiled = Nothing
                SetSize = Nothing
                SetOutADFiled = Nothing
                SetOutSize = Nothing
                SetInSADFiled = Nothing
                SetOutSADFiled = Nothing

            Else
                ' pIndex is 1-based: pIndex 1 reads grid row 0 and is sent as step 1.
                selrow = pIndex - 1
                With dgvIOList
                    Setstep = CUShort(pIndex)
                    ' The total leaves out the blank entry row: with 3 data rows plus the blank
                    ' row, RowCount is 4 and the total sent is 3.
                    SetTotalCount = CUShort(.RowCount - 1)
                    ' Still 0 for the first row; m_FLNSetupTool_CmdRecv fills it from the first
                    ' reply before the second packet is built.
                    Setlock = m_LockID
                    SetLockTime = m_LockTimeout
                    SetSNo = CUShort(.Item(1, selrow).Value)
                    ' Addresses are hex text converted to a number, with the area put into bit 15
                    ' by Fnc_SetFiledToAddress. Sizes and the node number are plain decimal. The
                    ' status addresses carry their area the same way and have no size field.
                    SetADFiled = Fnc_SetFiledToAddress(Convert.ToUInt16(CStr(.Item(2, selrow).Value), 16), CInt(.Item(3, selrow).Value))
                    SetSize = CType(.Item(4, selrow).Value, UInt16)
                    SetOutADFiled = Fnc_SetFiledToAddress(Convert.ToUInt16(CStr(.Item(5, selrow).Value), 16), CType(.Item(6, selrow).Value, Integer))
                    SetOutSize = CType(.Item(7, selrow).Value, UInt16)
                    SetInSADFiled = Fnc_SetFiledToAddress(Convert.ToUInt16(CStr(.Item(8, selrow).Value), 16), CType(.Item(9, selrow).Value, Integer))
                    SetOutSADFiled = Fnc_SetFiledToAddress(Convert.ToUInt16(CStr(.Item(10, selrow).Value), 16), CType(.Item(11, selrow).Value, Integer))
                End With
            End If
            '1 ｽﾃｯﾌﾟ番号
            ReDim baTemp(1)
            ' Example: step 1 is written as bytes 01 00 at offset 0 on a little-endian machine.
            baTemp = BitConverter.GetBytes(Setstep)
            Array.Copy(baTemp, 0, phBuffer, 0, 2)

            '2 総数	総ｽﾚｰﾌﾞ数
            ReDim baTemp(1)
            baTemp = BitConverter.GetBytes(SetTotalCount)
            Array.Copy(baTemp, 0, phBuffer, 2, 2)

            '3 ID	排他制御ID
            ReDim baTemp(1)
            baTemp = BitConverter.GetBytes(Setlock)
            Array.Copy(baTemp, 0, phBuffer, 4, 2)

            '4 ﾀｲﾑ	排他制御ﾀｲﾑｱｳﾄ
            ReDim baTemp(1)
            baTemp = BitConverter.GetBytes(SetLockTime)
            Array.Copy(baTemp, 0, phBuffer, 6, 2)

            '5 ｽﾚｰﾌﾞNo.
            ReDim baTemp(1)
            baTemp = BitConverter.GetBytes(SetSNo)
            Array.Copy(baTemp, 0, phBuffer, 8, 2)

            '6 IO入力ｱﾄﾞﾚｽ
            ReDim baTemp(1)
            baTemp = BitConverter.GetBytes(SetADFiled)
            Array.Copy(baTemp, 0, phBuffer, 10, 2)

            '7 IO入力ｻｲｽﾞ
            ReDim baTemp(1)
            baTemp = BitConverter.GetBytes(SetSize)
            Array.Copy(baTemp, 0, phBuffer, 12, 2)

            '8 IO出力ｱﾄﾞﾚｽ
            ReDim baTemp(1)
            baTemp = BitConverter.GetBytes(SetOutADFiled)
            Array.Copy(baTemp, 0, phBuffer, 14, 2)

            '9 IO出力ｻｲｽﾞ
            ReDim baTemp(1)
            baTemp = BitConverter.GetBytes(SetOutSize)
            Array.Copy(baTemp, 0, phBuffer, 16, 2)

            '10 入力ｽﾃｰﾀｽｱﾄﾞﾚｽ
            ReDim baTemp(1)
            baTemp = BitConverter.GetBytes(SetInSADFiled)
            Array.Copy(baTemp, 0, phBuffer, 18, 2)

            '11 出力ｽﾃｰﾀｽｱﾄﾞﾚｽ
            ReDim baTemp(1)
            baTemp = BitConverter.GetBytes(SetOutSADFiled)
            Array.Copy(baTemp, 0, phBuffer, 20, 2)

        Catch ex As System.Exception
            rtn = 9
            GclsLogOutput.WriteLogString(2, cModuleName + "." + subName + " " + ex.Message)
        End Try
        Return rtn
    End Function
    ''' <summary>
    ''' Returns the address with bit 15 cleared for area 1 and set for any other area, leaving bits
    ''' 0 to 14 as given. The validated addresses reach at most 1FFF, below bit 15. Example: 1A0h
    ''' gives 01A0h in area 1 and 81A0h in area 2. On an exception it logs and returns 0.
    ''' </summary>
    Private Function Fnc_SetFiledToAddress(ByVal pAddress As UInt16, ByVal pFiled As Integer) As UInt16
        Dim subName As String = "Fnc_SetFiledToAddress"
        '[領域内の相対番地]の第16bitが領域番号となるよう設定。
        Dim bit As BitArray
        Dim ba As Byte()
        Dim ret As UInt16
        Try

            ReDim ba(1)
            ba = BitConverter.GetBytes(pAddress)
            bit = New BitArray(ba)
            ' BitArray numbers bits from the lowest bit of byte 0, so index 15 is the top bit of
            ' byte 1, which GetBytes and ToUInt16 both treat as the high byte on the same machine.
            If pFiled = 1 Then
                bit.Set(15, False)
            Else
                bit.Set(15, True)
            End If

            bit.CopyTo(ba, 0)
            ret = BitConverter.ToUInt16(ba, 0)
        Catch ex As System.Exception
            ret = 0
            GclsLogOutput.WriteLogString(2, cModuleName + "." + subName + " " + ex.Message)
        End Try

        Return ret

    End Function
    ''' <summary>
    ''' Handles each reply to a CMD_S18 or CMD_S19 request and reports the outcome through
    ''' m_RecvFlg, which the Finally block sets on every path. The value is 1 for success,
    ''' MC_DATA_NOTHING for a read with no slaves, or an error code. A reply is accepted only if its
    ''' end code is 0 and its command and IP match. It must also be longer than the header, with a
    ''' header result of 0. Read data and the lock ID are stored before the Finally block runs.
    ''' </summary>
    Private Sub m_FLNSetupTool_CmdRecv(ByVal sender As Object, ByVal e As FLNSetupTool.CmdRecvEventArgs) Handles m_FLNSetupTool.CmdRecv
        Dim subName As String = "m_FLNSetupTool_CmdRecv"
        Dim ExeFlg As Integer = 1
        Dim errSeq As Integer = 0
        Dim rtn As Integer = 0
        Dim ErrDspStyle As Integer
        Dim errMsg As String = String.Empty, errLogMsg As String = String.Empty 'メッセージダイアログ用
        Dim RecvDataHeader As Byte() = New Byte(GC_HEADER_LEN - 1) {}
        Dim RecvDataBody() As Byte = Nothing

        errSeq = 0

        ' Sets the process-wide Windows Forms switch that turns off the cross-thread check for
        ' every control, not only for this form.
        System.Windows.Forms.Control.CheckForIllegalCrossThreadCalls = False

        Try
            'ここでﾃﾞｰﾀ受信処理
            m_clsDataFormat = New clsDataFormat

            'ﾚｽﾎﾟﾝｽチェック(受信成否)
            If e.EndCd = 0 Then
                '受信成功時

                '対象コマンドに対する応答か判定
                If Not e.CommandCd = m_CommandCd Then
                    ' Every check failure here is thrown with code 4, which the Catch turns into
                    ' 8. Codes 1 to 4 are moved to 5 to 8 because 1 in m_RecvFlg means success.
                    Throw New CommandRecvErrException(4, "ﾄﾗﾝｻﾞｸｼｮﾝｺｰﾄﾞが不一致")
                End If
                '対象IPなのかﾁｪｯｸ
                If Not System.Net.IPAddress.Parse(e.IpAddr).Equals(System.Net.IPAddress.Parse(m_IPAddress)) Then
                    ' Both sides go through IPAddress.Parse, so different text forms of the same
                    ' address still match; text that does not parse throws and ends as 10001.
                    Throw New CommandRecvErrException(4, "IPｱﾄﾞﾚｽが不一致")
                End If

                'ﾃﾞｰﾀの有無チェック
                If Not IsNothing(e.RspData) Then
                    'ﾃﾞｰﾀ有り

                    'ﾃﾞｰﾀ長のチェック
                    If e.RspData.Length >= GC_HEADER_LEN Then
                        '受信ﾃﾞｰﾀがﾍｯﾀﾞー部64byte以上あるなら

                        'ﾃﾞｰﾀｺﾋﾟｰ
                        'ﾍｯﾀﾞー先ﾃﾞｰﾀ(64byte)
                        Array.Copy(e.RspData, 0, RecvDataHeader, 0, GC_HEADER_LEN)
                        'ﾍｯﾀﾞー部にﾃﾞｰﾀをｾｯﾄ
                        m_clsDataFormat.RspHData = RecvDataHeader

                        'ﾃﾞｰﾀ後続部がある　分配を行う

                        If e.RspData.Length > GC_HEADER_LEN Then
                            Dim i01 As Integer
                            ' A reply of exactly header length has no body and is refused, as is a
                            ' shorter one. For a longer reply, the body is everything after the
                            ' GC_HEADER_LEN header bytes.
                            i01 = e.RspData.Length - GC_HEADER_LEN


                            ReDim RecvDataBody(i01 - 1)
                            Array.Copy(e.RspData, GC_HEADER_LEN, RecvDataBody, 0, i01)


                        Else
                            'ﾃﾞｰﾀなし
                            RecvDataBody = Nothing
                            Throw New CommandRecvErrException(4, "受信ﾃﾞｰﾀ ﾃﾞｰﾀ部分がありません")
                        End If
                    Else
                        'ﾃﾞｰﾀ不足
                        Throw New CommandRecvErrException(4, "受信ﾃﾞｰﾀが不足しています")
                    End If
                Else
                    'ﾃﾞｰﾀなし
                    Throw New CommandRecvErrException(4, "受信ﾃﾞｰﾀがありません")
                End If

                'ﾚｽﾎﾟﾝｽﾃｰﾀｽﾁｪｯｸ
                'rspｽﾃｰﾀｽが送信成功(00h)でなければエラー
                If m_clsDataFormat.RecH_M_RLT = 0 Then
                    '送信成功時、ｺﾏﾝﾄﾞごとの処理
                    Select Case e.CommandCd
                        ' A CMD_S18 result of 2 is thrown as 20 plus the info value, and the Catch
                        ' logs 21 to 25 with their own text. Otherwise the first reply's lock ID
                        ' is kept for the remaining packets.
                        Case CType(CMD_S18, Integer)
                            If Not IsNothing(RecvDataBody) Then
                                m_clsDataFormat.RspData = RecvDataBody

                                If m_clsDataFormat.CMD218_Result = 2 Then
                                    Throw New CommandRecvErrException(20 + m_clsDataFormat.CMD218_Info, "")
                                End If
                                'ロックID保存
                                If m_LockID = 0 Then
                                    m_LockID = CType(m_clsDataFormat.CMD218_LockID, UShort)
                                End If
                                ' Return still runs the Finally block, which sets m_RecvFlg from
                                ' ExeFlg, here 1.
                                Return
                            End If
                        Case CType(CMD_S19, Integer)
                            If Not IsNothing(RecvDataBody) Then
                                ' A slave count of 0 makes ExeFlg MC_DATA_NOTHING and stores
                                ' nothing. Otherwise the set number and count from the reply
                                ' replace m_SetNo and m_TotalSlaveCount, and the record is stored
                                ' at that set number.
                                m_clsDataFormat.RspData = RecvDataBody
                                'ｽﾚｰﾌﾞがない場合エラーコードにデータなしを出す
                                If m_clsDataFormat.CMD219_SlaveNodeCount = 0 Then
                                    'ノード数が0
                                    ExeFlg = MC_DATA_NOTHING
                                Else
                                    '処理続行
                                    m_SetNo = m_clsDataFormat.CMD219_SetNo

                                    m_TotalSlaveCount = m_clsDataFormat.CMD219_SlaveNodeCount
                                    ' ReDim Preserve grows or shrinks the array so that its last
                                    ' element is this set; with sets arriving as 1, 2, 3 it ends
                                    ' with length 4.
                                    ReDim Preserve m_IOAssignList(m_SetNo)
                                    With m_IOAssignList(m_SetNo)
                                        .NodeNo = m_clsDataFormat.CMD219_SlaveNodeNo
                                        .In_IOAddress = m_clsDataFormat.CMD219_IN_IOAddress
                                        .In_IOFiled = m_clsDataFormat.CMD219_IN_IOFiled
                                        .In_IOSize = m_clsDataFormat.CMD219_IN_IOSize
                                        .Out_IOAddress = m_clsDataFormat.CMD219_OUT_IOAddress
                                        .Out_IOFiled = m_clsDataFormat.CMD219_OUT_IOFiled
                                        .Out_IOSize = m_clsDataFormat.CMD219_OUT_IOSize
                                        .In_STAddress = m_clsDataFormat.CMD219_IN_STAddress
                                        .In_STFiled = m_clsDataFormat.CMD219_IN_STFiled
                                        .Out_STAddress = m_clsDataFormat.CMD219_OUT_STAddress
                                        .Out_STFiled = m_clsDataFormat.CMD219_OUT_STFiled
                                        'ｻｲｽﾞやｱﾄﾞﾚｽはﾏｽﾀから取得
                                        .Com1_Address = GclsNodeList.Com1AdressA_NodeNo(.NodeNo)
                                        .Com1_Size = GclsNodeList.Com1SizeA_NodeNo(.NodeNo)
                                        .Com2_Address = GclsNodeList.Com2AdressA_NodeNo(.NodeNo)
                                        .Com2_Size = GclsNodeList.Com2SizeA_NodeNo(.NodeNo)
                                    End With
                                End If
                            Else
                                Throw New CommandRecvErrException(10, "受信ﾃﾞｰﾀがありません")
                            End If
                    End Select
                    ' Reached for CMD_S19 and for any other command code that passed the checks;
                    ' ExeFlg is still 1 unless the slave count was 0.
                    Return
                Else
                    'rspｽﾃｰﾀｽが送信成功(00h)以外ならば
                    Throw New CommandRecvErrException(10 + m_clsDataFormat.RecH_M_RLT, "")
                End If

            Else
                '受信異常
                Throw New CommandRecvErrException(e.EndCd, "")
            End If

        Catch cmdrecv As CommandRecvErrException
            '上位呼び出し元で処理
            ExeFlg = cmdrecv.OrgResult

            ErrDspStyle = CInt(vbCritical)
            errMsg = "ﾃﾞｰﾀ受信処理中にｴﾗｰが発生しました。"

            Select Case cmdrecv.OrgResult
                Case 1
                    ' Codes 1 to 4 become 5 to 8 so they are not confused with success. 11, 12 and
                    ' 19 are 10 plus a header result, and 21 to 25 are 20 plus a CMD_S18 info
                    ' value. cmdRead_Click and cmdSetup_Click translate these values again for
                    ' display.
                    ExeFlg = 5
                    errLogMsg = "ｺｰﾄﾞ=001:ｼｽﾃﾑｴﾗｰ " + cmdrecv.Message
                Case 2
                    ExeFlg = 6
                    errLogMsg = "ｺｰﾄﾞ=002:ﾊﾟﾗﾒﾀｴﾗｰ " + cmdrecv.Message
                Case 3
                    ExeFlg = 7
                    errLogMsg = "ｺｰﾄﾞ=003:送信ｴﾗｰ " + cmdrecv.Message
                Case 4
                    ExeFlg = 8
                    errLogMsg = "ｺｰﾄﾞ=004:受信ｴﾗｰ " + cmdrecv.Message
                Case 999
                    ExeFlg = 999
                    errLogMsg = "ｺｰﾄﾞ=999:ﾀｲﾑｱｳﾄｴﾗｰ " + cmdrecv.Message
                Case 11
                    ExeFlg = cmdrecv.OrgResult
                    errLogMsg = "ｺｰﾄﾞ=011:応答異常" + cmdrecv.Message
                Case 12
                    ExeFlg = cmdrecv.OrgResult
                    errLogMsg = "ｺｰﾄﾞ=012:未実装" + cmdrecv.Message
                Case 19
                    ExeFlg = cmdrecv.OrgResult
                    errLogMsg = "ｺｰﾄﾞ=019:応答値取得不可" + cmdrecv.Message
                Case 21
                    ExeFlg = cmdrecv.OrgResult
                    errLogMsg = "ｺｰﾄﾞ=021:ｽﾚｰﾌﾞﾉｰﾄﾞ番号異常" + cmdrecv.Message
                Case 22
                    ExeFlg = cmdrecv.OrgResult
                    errLogMsg = "ｺｰﾄﾞ=022:ｽﾚｰﾌﾞｺﾓﾝﾒﾓﾘｱﾄﾞﾚｽ異常" + cmdrecv.Message
                Case 23
                    ExeFlg = cmdrecv.OrgResult
                    errLogMsg = "ｺｰﾄﾞ=023:ｽﾚｰﾌﾞｺﾓﾝﾒﾓﾘｻｲｽﾞ異常" + cmdrecv.Message
                Case 24
                    ExeFlg = cmdrecv.OrgResult
                    errLogMsg = "ｺｰﾄﾞ=024:排他制御ﾛｯｸ中" + cmdrecv.Message
                Case 25
                    ExeFlg = cmdrecv.OrgResult
                    errLogMsg = "ｺｰﾄﾞ=025:排他ﾛｯｸ時間ﾀｲﾑｵｰﾊﾞｰ" + cmdrecv.Message
                Case Else
                    ExeFlg = cmdrecv.OrgResult
                    errLogMsg = cmdrecv.Message
            End Select
            ' The log line names the reply's own IP and command. When the reply carried data, a
            ' second line holds its hex dump from Fnc_ConvHexByteToStr.
            errLogMsg += " IP:" + e.IpAddr + " ｺﾏﾝﾄﾞ:" + e.CommandCd.ToString
            If Not IsNothing(e.RspData) Then
                GclsLogOutput.WriteLogString(2, cModuleName + "." + subName + " " + errLogMsg)
                errLogMsg = "受信ﾃﾞｰﾀ:" + Fnc_ConvHexByteToStr(e.RspData)
                GclsLogOutput.WriteLogString(2, cModuleName + "." + subName + " " + errLogMsg)
            Else
                errLogMsg = errLogMsg + " 受信ﾃﾞｰﾀ:Nothing"
                GclsLogOutput.WriteLogString(2, cModuleName + "." + subName + " " + errLogMsg)
            End If
            Return
        Catch ex As System.Exception
            ' Any other exception, such as an address that does not parse, becomes 10001, the same
            ' value a confirmed form close uses.
            ExeFlg = 10001
            errLogMsg = ex.Message + " IP:" + e.IpAddr + " ｺﾏﾝﾄﾞ:" + e.CommandCd.ToString
            If Not IsNothing(e.RspData) Then
                GclsLogOutput.WriteLogString(2, cModuleName + "." + subName + " " + errLogMsg)
                errLogMsg = "受信ﾃﾞｰﾀ:" + Fnc_ConvHexByteToStr(e.RspData)
                GclsLogOutput.WriteLogString(2, cModuleName + "." + subName + " " + errLogMsg)
            Else
                errLogMsg = errLogMsg + " 受信ﾃﾞｰﾀ:Nothing"
                GclsLogOutput.WriteLogString(2, cModuleName + "." + subName + " " + errLogMsg)
            End If
            Return
        Finally
            ' Runs last on every path, including the Returns above. Setting m_RecvFlg here
            ' releases the wait loop in cmdRead_Click or cmdSetup_Click.
            m_clsDataFormat = Nothing
            m_RecvFlg = ExeFlg
        End Try
    End Sub
End Class
