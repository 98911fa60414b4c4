''' <summary>
''' The node search screen (mdiNodeList with clsNodeList) against the node stand-in.
''' </summary>
<Collection("Nodes")>
Public Class NodeListTests

    <Fact>
    Public Sub SearchListsTheAnsweringNodesAndSkipsSilentAddresses()
        Dim frm As mdiNodeList = SearchedNodeList(6)
        Assert.Empty(Messages)
        Assert.Equal(3, frm.dgvNodeList.RowCount)
        Assert.Equal("1", CStr(frm.dgvNodeList.Item(1, 0).Value))
        Assert.Equal("NODE001", CStr(frm.dgvNodeList.Item(2, 0).Value).Trim)
        Assert.Equal("任意ﾏｽﾀ", CStr(frm.dgvNodeList.Item(3, 0).Value))
        Assert.Equal("任意ｽﾚｰﾌﾞ", CStr(frm.dgvNodeList.Item(3, 1).Value))
        Assert.Equal("10", CStr(frm.dgvNodeList.Item(9, 1).Value))
        Assert.True(FLNSetupTool.My.MyProject.Forms.frmMDIMain.mnuIOAssign.Enabled)
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub SearchReportsNoNodeAndInputErrors()
        Dim frm As New mdiNodeList
        frm.Show()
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

End Class
