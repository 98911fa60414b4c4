''' <summary>
''' The node search screen (mdiNodeList with clsNodeList) against the node stand-in.
''' </summary>
<Collection("Nodes")>
Public Class NodeListTests

    <Fact>
    Public Sub SearchListsTheAnsweringNodesAndSkipsSilentAddresses()
        ' SearchedNodeList(6) searches NET.1 through NET.6, but the fixture process serves only
        ' the first three addresses. Three rows and an empty message list therefore show that
        ' addresses 4 to 6 are passed over without an error.
        Dim frm As mdiNodeList = SearchedNodeList(6)
        Assert.Empty(Messages)
        Assert.Equal(3, frm.dgvNodeList.RowCount)
        ' Row 0 holds the first node found. Column 1 has its number, column 2 its name padded with
        ' spaces (hence Trim), and column 3 its role text, which differs between rows 0 and 1.
        Assert.Equal("1", CStr(frm.dgvNodeList.Item(1, 0).Value))
        Assert.Equal("NODE001", CStr(frm.dgvNodeList.Item(2, 0).Value).Trim)
        Assert.Equal("任意ﾏｽﾀ", CStr(frm.dgvNodeList.Item(3, 0).Value))
        Assert.Equal("任意ｽﾚｰﾌﾞ", CStr(frm.dgvNodeList.Item(3, 1).Value))
        Assert.Equal("10", CStr(frm.dgvNodeList.Item(9, 1).Value))
        ' After a successful search, the IO assignment menu on the main form must be enabled.
        Assert.True(FLNSetupTool.My.MyProject.Forms.frmMDIMain.mnuIOAssign.Enabled)
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub SearchReportsNoNodeAndInputErrors()
        Dim frm As New mdiNodeList
        frm.Show()
        ' Nothing answers on 127.0.9.x, so the search ends with the no-node message. Each later
        ' case breaks one input: an empty first field, 255 in the third field, and a timeout of
        ' 50.
        SetText(frm, {"127", "0", "9"}, 3)
        Assert.Equal({MSG_E1004}, Answer(Sub() frm.cmdSearch.PerformClick()))
        frm.txtIP1.Text = ""
        Assert.Equal({MSG_E1001}, Answer(Sub() frm.cmdSearch.PerformClick()))
        SetText(frm, {"127", "255", "1"}, 3)
        Assert.Equal({MSG_E1102}, Answer(Sub() frm.cmdSearch.PerformClick()))
        SetText(frm, {"127", "0", "1"}, 3)
        frm.txtTimeOut.Text = "50"
        Assert.Equal({MSG_E1106}, Answer(Sub() frm.cmdSearch.PerformClick()))
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub ResetGoesToEveryTickedNodeAndAsksForATickFirst()
        Dim frm As mdiNodeList = SearchedNodeList()
        frm.cmdAllOut.PerformClick()
        ' With every tick cleared, the reset asks for a selection first. After all rows are
        ' ticked, it runs on all three nodes and the node list still counts three.
        Assert.Equal({MSG_E1002}, Answer(Sub() frm.cmdReset.PerformClick()))
        frm.cmdAllSelect.PerformClick()
        Assert.Equal({MSG_N1001}, Answer(Sub() frm.cmdReset.PerformClick()))
        Assert.Equal(3, GclsNodeList.NodeListCountS)
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub CsvOutputWritesTheGridAsShown()
        Dim frm As mdiNodeList = SearchedNodeList()
        Dim strFile As String = TempFile(".CSV")
        ' Once Answer sees the save dialog open, ChooseFile types the path into it and presses its
        ' button.
        Answer(Sub() frm.cmdOutputCSV.PerformClick(), DialogResult.OK, ChooseFile(frm.SaveFileDialog, strFile))
        Dim strLines() As String = IO.File.ReadAllLines(strFile, System.Text.Encoding.Default)
        ' The file has four lines: one before the rows, then one line for each of the three nodes.
        Assert.Equal(4, strLines.Length)
        Dim strRow As New List(Of String)
        ' Starting at column 1 leaves the tick column out, so the expected line is the shown cells
        ' joined by commas.
        For intCol As Integer = 1 To frm.dgvNodeList.ColumnCount - 1
            strRow.Add(CStr(frm.dgvNodeList.Item(intCol, 0).Value))
        Next
        Assert.Equal(String.Join(",", strRow), strLines(1))
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub OwnNetworkFillsTheFirstThreeFieldsFromThisMachine()
        Dim frm As New mdiNodeList
        frm.Show()
        ' OnActivated is raised by reflection, since a shown test form is not activated by a user.
        Raise(frm, "OnActivated")
        ' The expected octets come from the first DNS address of this machine.
        Dim bytAddr() As Byte = Net.Dns.GetHostEntry(Net.Dns.GetHostName).AddressList(0).GetAddressBytes
        'several addresses: frmSelectIP lists them and the first is taken
        Answer(Sub() frm.chkMyNetwork.Checked = True, DialogResult.OK,
               Sub(dlg As Form)
                   DirectCast(dlg, frmSelectIP).lstIP.SelectedIndex = 0
                   DirectCast(dlg, frmSelectIP).cmdOK.PerformClick()
               End Sub)
        ' Only the first three fields are filled. The first field is disabled while the box is
        ' ticked and enabled again once it is cleared.
        Assert.Equal({bytAddr(0).ToString, bytAddr(1).ToString, bytAddr(2).ToString}, {frm.txtIP1.Text, frm.txtIP2.Text, frm.txtIP3.Text})
        Assert.False(frm.txtIP1.Enabled)
        frm.chkMyNetwork.Checked = False
        Assert.True(frm.txtIP1.Enabled)
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub MeasureOpensTheScreenForTheTickedNodesOnly()
        GAppSetting.dateLastCheckDate = TimeSerial(0, 0, 0)
        Dim frm As mdiNodeList = SearchedNodeList()
        Assert.Equal({MSG_E1002}, Answer(Sub() frm.cmdCheckState.PerformClick()))
        ' Only rows 0 and 2 are ticked, so the check screen must receive nodes 1 and 3 as "1,3",
        ' and row 1 is left out.
        frm.dgvNodeList.Item(0, 0).Value = True
        frm.dgvNodeList.Item(0, 2).Value = True
        Dim strNodes As String = Nothing
        ' The text is read inside the callback, before Answer disposes the dialog.
        Answer(Sub() frm.cmdCheckState.PerformClick(), DialogResult.OK, Sub(dlg As Form) strNodes = DirectCast(dlg, frmNodeCheck).txtNodeNo.Text)
        Assert.Equal("1,3", strNodes)
        frm.Dispose()
    End Sub

End Class
