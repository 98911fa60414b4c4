''' <summary>
''' Manual measurement (frmNodeCheck with clsNodeChk) of two ticked nodes and its result screen.
''' </summary>
<Collection("Nodes")>
Public Class MeasurementTests

    <Fact>
    Public Sub ManualMeasurementOfTwoNodesGivesTheirResults()
        Dim lst As mdiNodeList = SearchedNodeList()
        lst.dgvNodeList.Item(0, 0).Value = True
        lst.dgvNodeList.Item(0, 2).Value = True
        lst.GetType.GetMethod("SetSelNodeList", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(lst, Nothing)
        GintCheckNodeMode = 1
        Dim frm As New frmNodeCheck
        frm.Show()
        frm.chkTokenTime.Checked = True
        frm.chkSendDataLog.Checked = True
        frm.txtChkCycle.Text = "" : frm.txtChkCount.Text = ""
        Assert.Equal({MSG_N3001}, Answer(Sub() frm.cmdCheckStart.PerformClick()))

        Dim intTokenRows As Integer = -1
        Dim strSource As String = Nothing
        Answer(Sub() frm.cmdCheckStart.PerformClick(), DialogResult.Yes,
               Sub(dlg As Form)
                   Dim res As frmResultNodeCheck = DirectCast(dlg, frmResultNodeCheck)
                   res.cboNodeNo.SelectedIndex = 1
                   res.radResult1.Checked = True
                   res.cmdCheckResult.PerformClick()
                   intTokenRows = res.dgvResult1.RowCount
                   res.radResult2.Checked = True
                   res.cmdCheckResult.PerformClick()
                   strSource = CStr(res.dgvResult2.Item(4, 0).Value)
               End Sub)
        'one cycle and the summary row; the node counted the tool's frames
        Assert.Equal(2, intTokenRows)
        Assert.Equal("127.0.0.1", strSource)
        frm.Dispose()
        lst.Dispose()
    End Sub

End Class
