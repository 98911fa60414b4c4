''' <summary>
''' The setup screens, opened after a search as the menus open them, against the node stand-in.
''' </summary>
<Collection("Nodes")>
Public Class ScreenTests

    <Fact>
    Public Sub IOAssignmentWrittenIsReadBack()
        Dim lst As mdiNodeList = SearchedNodeList()
        Dim frm As New mdiIOAssign
        frm.Show()
        frm.dgvIOList.Rows.Clear()
        frm.dgvIOList.Rows.Add(New Object() {False, "2", "10", "1", "4", "0", "1", "4", "100", "2", "0", "2", "10", "16", "100", "128"})
        frm.dgvIOList.Rows.Add(New Object() {False, "3", "20", "1", "4", "4", "1", "4", "200", "2", "10", "2", "20", "16", "200", "128"})
        frm.dgvIOList.Rows.Add()
        Assert.Contains(MSG_N2001, Answer(Sub() frm.cmdSetup.PerformClick(), DialogResult.Yes))
        frm.dgvIOList.Rows.Clear()
        Answer(Sub() frm.cmdRead.PerformClick())
        Assert.Equal({"2", "3"}, {CStr(frm.dgvIOList(1, 0).Value), CStr(frm.dgvIOList(1, 1).Value)})
        Assert.Equal("200", CStr(frm.dgvIOList(8, 1).Value))
        frm.Dispose()
        lst.Dispose()
    End Sub

    <Fact>
    Public Sub IOAssignmentChecksRejectOverlapAndBlocksOutsideTheMaster()
        Dim lst As mdiNodeList = SearchedNodeList()
        Dim frm As New mdiIOAssign
        frm.Show()
        frm.dgvIOList.Rows.Clear()
        'OUT blocks of the two slaves overlap
        frm.dgvIOList.Rows.Add(New Object() {False, "2", "10", "1", "4", "0", "1", "4", "100", "2", "0", "2", "10", "16", "100", "128"})
        frm.dgvIOList.Rows.Add(New Object() {False, "3", "20", "1", "4", "2", "1", "4", "200", "2", "10", "2", "20", "16", "200", "128"})
        frm.dgvIOList.Rows.Add()
        Assert.Contains(MSG_E2017, String.Join("", Answer(Sub() frm.cmdSetup.PerformClick(), DialogResult.Yes)))
        'OUT block outside the master's common area 1 (0, 16 words)
        frm.dgvIOList(5, 1).Value = "E"
        Assert.Contains(MSG_E2013, String.Join("", Answer(Sub() frm.cmdSetup.PerformClick(), DialogResult.Yes)))
        frm.Dispose()
        lst.Dispose()
    End Sub

    <Fact>
    Public Sub ConfigurationWrittenIsWhatTheNodeHolds()
        Dim lst As mdiNodeList = SearchedNodeList()
        Dim frm As New mdiConfig
        frm.Show()
        frm.cboNodeNo.SelectedIndex = 2
        Answer(Sub() frm.cmdRead.PerformClick())
        Assert.Equal("NODE003", frm.txtNodeName.Text.Trim)
        frm.ChkNodeName.Checked = True
        frm.txtNodeName.Text = "RENAMED3"
        frm.chkTokenHoldTime.Checked = True
        frm.txtTokenHoldTime.Text = "70"
        Assert.Contains(MSG_N5001, Answer(Sub() frm.cmdSetup.PerformClick(), DialogResult.Yes))
        Assert.Equal("RENAMED3", frm.txtNodeName.Text.Trim)
        Assert.Equal("70", frm.txtTokenHoldTime.Text)
        frm.txtTokenHoldTime.Text = "0"
        Assert.NotEmpty(Answer(Sub() frm.cmdSetup.PerformClick(), DialogResult.Yes))
        frm.Dispose()
        lst.Dispose()
    End Sub

    <Fact>
    Public Sub GenericCommandWritesAndReadsABlock()
        Dim lst As mdiNodeList = SearchedNodeList()
        Dim frm As New mdiSendRecive
        frm.Show()
        frm.cboNodeNo.SelectedIndex = 1
        frm.cboCommand.SelectedIndex = 1 '65004
        frm.txtAddress.Text = "10" : frm.txtSize.Text = "4" : frm.txtSendData.Text = "01 02 03 04"
        Answer(Sub() frm.cmdSend.PerformClick())
        frm.cboCommand.SelectedIndex = 0 '65003
        frm.txtAddress.Text = "10" : frm.txtSize.Text = "4"
        Answer(Sub() frm.cmdSend.PerformClick())
        'the header of a 4-byte read reply: FACN, TFL 68
        Assert.Contains("46 41 43 4E 00 00 00 44", frm.txtReciveData.Text.ToUpper)
        frm.cboCommand.SelectedIndex = 1
        frm.txtSendData.Text = "01 0G"
        Assert.NotEmpty(Answer(Sub() frm.cmdSend.PerformClick()))
        frm.Dispose()
        lst.Dispose()
    End Sub

    <Fact>
    Public Sub CommonMemoryMapMarksEachNodesWords()
        Dim lst As mdiNodeList = SearchedNodeList()
        Dim frm As New mdiDispComAssign
        frm.Show()
        Answer(Sub() frm.GetType.GetMethod("OnActivated", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm, {EventArgs.Empty}))
        Dim strMap() As String = frm.txtComMem1.Lines
        Assert.Equal("0010 " & String.Concat(Enumerable.Repeat("[ 2 ]", 16)), strMap(1).TrimEnd)
        Assert.Equal("0020 " & String.Concat(Enumerable.Repeat("[ 3 ]", 16)), strMap(2).TrimEnd)
        Assert.Equal("0030", strMap(3).Trim)
        frm.Dispose()
        lst.Dispose()
    End Sub

End Class
