''' <summary>
''' The setup screens, opened after a search as the menus open them, against the node stand-in.
''' </summary>
<Collection("Nodes")>
Public Class ScreenTests

    ''' <summary>
    ''' The IO screen holding slaves 2 and 3, slave 3's OUT block at pOut3.
    ''' </summary>
    Private Shared Function IOScreenWithTwoSlaves(ByVal pOut3 As String) As mdiIOAssign
        ' The grid is cleared, then two slave rows are added. In each row, column 0 is the tick
        ' and column 1 is the slave number, and column 5 of slave 3 takes pOut3. The empty row
        ' added last matches the blank row the grid keeps at its end. A pOut3 of "4" passes setup,
        ' while "2" is rejected as overlapping slave 2.
        Dim frm As New mdiIOAssign
        frm.Show()
        frm.dgvIOList.Rows.Clear()
        frm.dgvIOList.Rows.Add(New Object() {False, "2", "10", "1", "4", "0", "1", "4", "100", "2", "0", "2", "10", "16", "100", "128"})
        frm.dgvIOList.Rows.Add(New Object() {False, "3", "20", "1", "4", pOut3, "1", "4", "200", "2", "10", "2", "20", "16", "200", "128"})
        frm.dgvIOList.Rows.Add()
        Return frm
    End Function

    <Fact>
    Public Sub IOAssignmentWrittenIsReadBack()
        ' A search first fills the global node list that the IO screen draws its slaves from. lst
        ' stays open until the end of the test.
        Dim lst As mdiNodeList = SearchedNodeList()
        Dim frm As mdiIOAssign = IOScreenWithTwoSlaves("4")
        ' Setup asks a question, answered Yes, and its completion message must be among the texts
        ' said.
        Assert.Contains(MSG_N2001, Answer(Sub() frm.cmdSetup.PerformClick(), DialogResult.Yes))
        ' The grid is emptied before the read, so the rows that follow can only come from the
        ' node.
        frm.dgvIOList.Rows.Clear()
        Answer(Sub() frm.cmdRead.PerformClick())
        Assert.Equal({"2", "3"}, {CStr(frm.dgvIOList(1, 0).Value), CStr(frm.dgvIOList(1, 1).Value)})
        ' Column 8 of the second row is the "200" written for slave 3.
        Assert.Equal("200", CStr(frm.dgvIOList(8, 1).Value))
        frm.Dispose()
        'the master stops answering: closing the screen during the wait, answering Yes, ends it
        Dim silent As Net.Sockets.UdpClient = SilentNode(0)
        GAppSetting.intResTimeOut = 3000
        frm = New mdiIOAssign
        frm.Show()
        Dim intTicks As Integer = 0
        ' Each tick comes every 100 ms. Tick 1 closes the form during the wait. Tick 50, about 5
        ' s, forces m_RecvFlg to 999 so a wait that never ends still returns, and the range check
        ' below then fails.
        Dim tmr As New Timer With {.Interval = 100}
        AddHandler tmr.Tick, Sub()
                                 intTicks += 1
                                 If intTicks = 1 Then frm.Close()
                                 'a wait that does not end is let go after 5 s, and fails below
                                 If intTicks = 50 Then GetType(mdiIOAssign).GetField("m_RecvFlg", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(frm, 999)
                             End Sub
        tmr.Start()
        ' Yes answers the question raised by the close during the wait, so the form must end up
        ' disposed.
        Answer(Sub() frm.cmdRead.PerformClick(), DialogResult.Yes)
        tmr.Dispose()
        silent.Close()
        Assert.True(frm.IsDisposed)
        ' A count from 1 to 49 proves the close ended the wait before the forced release at tick
        ' 50.
        Assert.InRange(intTicks, 1, 49)
        lst.Dispose()
    End Sub

    <Fact>
    Public Sub IOAssignmentChecksRejectTheirCases()
        Dim lst As mdiNodeList = SearchedNodeList()
        'OUT blocks of the two slaves overlap
        Dim frm As mdiIOAssign = IOScreenWithTwoSlaves("2")
        ' The texts are joined, so the overlap message is found even when it is said together with
        ' other text.
        Assert.Contains(MSG_E2017, String.Join("", Answer(Sub() frm.cmdSetup.PerformClick(), DialogResult.Yes)))
        'OUT block outside the master's common area 1 (0, 16 words)
        frm.dgvIOList(5, 1).Value = "E"
        Assert.Contains(MSG_E2013, String.Join("", Answer(Sub() frm.cmdSetup.PerformClick(), DialogResult.Yes)))
        ' Clearing slave 2's column 2 yields a message that names slave 2 ahead of MSG_E2001.
        frm.dgvIOList(2, 0).Value = ""
        Assert.Contains("ｽﾚｰﾌﾞNo.2" & MSG_E2001, String.Join("", Answer(Sub() frm.cmdSetup.PerformClick(), DialogResult.Yes)))
        'area 1 ends at 1FF
        frm.dgvIOList(2, 0).Value = "200"
        ' "200" is one past 1FF, so the field's range message is said. ChkHexdecimal("200", "0",
        ' "1FF") in SettingsTests rejects the same value.
        Assert.StartsWith("IO入力ｱﾄﾞﾚｽが範囲外の値です。", String.Join("", Answer(Sub() frm.cmdSetup.PerformClick(), DialogResult.Yes)))
        frm.Dispose()
        lst.Dispose()
    End Sub

    ''' <summary>
    ''' Picks pNo in frmSelectNode: a listed node from the list, any other number typed, answering its
    ''' question pReply. Returns what the dialog said.
    ''' </summary>
    Private Shared Function InsertSlave(ByVal frm As mdiIOAssign, ByVal pNo As String, Optional ByVal pReply As DialogResult = DialogResult.Yes) As List(Of String)
        ' strSaid gathers what is said while frmSelectNode opens and what its OK raises, so the
        ' caller gets one list.
        Dim strSaid As New List(Of String)
        strSaid.AddRange(Answer(Sub() frm.cmdInsert.PerformClick(), DialogResult.OK,
               Sub(dlg As Form)
                   Dim sel As frmSelectNode = DirectCast(dlg, frmSelectNode)
                   ' A node found by the search is picked from the list, and any other number is
                   ' typed, which exercises the checks for unlisted numbers.
                   If sel.lstNodeList.Items.Contains(pNo) Then
                       sel.lstNodeList.SelectedItem = pNo
                   Else
                       sel.txtNodeNo.Text = pNo
                   End If
                   ' Answer stops its own timer before calling this callback, so a nested Answer
                   ' handles the boxes raised by OK, replying pReply.
                   strSaid.AddRange(Answer(Sub() sel.cmdOK.PerformClick(), pReply))
                   ' If OK left the dialog open, Cancel closes it so the outer Answer can dispose
                   ' it and return.
                   If sel.DialogResult <> DialogResult.OK Then sel.cmdCancel.PerformClick()
               End Sub))
        Return strSaid
    End Function

    <Fact>
    Public Sub IOInsertTakesASlaveAndDeleteRemovesTheTickedRows()
        Dim lst As mdiNodeList = SearchedNodeList()
        Dim frm As New mdiIOAssign
        frm.Show()
        frm.dgvIOList.Rows.Clear()
        frm.dgvIOList.Rows.Add()
        Dim Cell = Function(c As Integer, r As Integer) If(CStr(frm.dgvIOList(c, r).Value), "")
        ' With no row ticked, the insert reports MSG_E2002 and adds nothing.
        Assert.Equal({MSG_E2002}, InsertSlave(frm, "2"))
        frm.dgvIOList(0, 0).Value = True
        ' Ticking row 0, the blank row, lets slave 2 go in above it without a message.
        Assert.Empty(InsertSlave(frm, "2"))
        'a listed slave comes with its common areas, above the ticked row, which stays ticked
        Assert.Equal({"2", "10", "16", "100", "128"}, {1, 12, 13, 14, 15}.Select(Function(c) Cell(c, 0)))
        ' 200 is not a listed node, so one question is said and answered Yes. It goes in above the
        ' ticked blank row with its common area cells empty.
        Assert.Equal(1, InsertSlave(frm, "200").Count)
        Assert.Equal({"2", "200", ""}, {0, 1, 2}.Select(Function(r) Cell(1, r)))
        Assert.Equal("", Cell(12, 1))
        ' 1 gives MSG_E2004 and a second 2 gives MSG_E2005, and neither is added.
        Assert.Equal({MSG_E2004}, InsertSlave(frm, "1"))
        Assert.Equal({MSG_E2005}, InsertSlave(frm, "2"))
        ' 255 is refused with one message. The rows left after the delete below show it was not
        ' added.
        Assert.Single(InsertSlave(frm, "255"))
        frm.dgvIOList(0, 0).Value = True
        ' Rows 0 and 2 are now both ticked, and two ticks give MSG_E2003.
        Assert.Equal({MSG_E2003}, InsertSlave(frm, "3"))
        ' Clearing the blank row's tick leaves only slave 2 ticked, so the delete leaves 200 and
        ' the blank row.
        frm.dgvIOList(0, 2).Value = False
        frm.cmdDelete.PerformClick()
        Assert.Equal({"200", ""}, {0, 1}.Select(Function(r) Cell(1, r)))
        frm.Dispose()
        lst.Dispose()
    End Sub

    <Fact>
    Public Sub IOCsvOutputThenImportGivesTheSameRows()
        Dim lst As mdiNodeList = SearchedNodeList()
        Dim frm As mdiIOAssign = IOScreenWithTwoSlaves("4")
        'and a slave that is not listed
        frm.dgvIOList.Rows.Insert(2, New Object() {False, "200", "30", "1", "4", "8", "1", "4", "300", "2", "20", "2", "", 0, "", 0})
        ' Rows renders the first three rows, columns 1 to 15, as comma-joined text. The tick
        ' column and the trailing blank row are left out.
        Dim Rows = Function() Enumerable.Range(0, 3).Select(Function(r) String.Join(",", Enumerable.Range(1, 15).Select(Function(c) CStr(frm.dgvIOList(c, r).Value)))).ToList
        Dim strWritten As List(Of String) = Rows()
        Dim strFile As String = TempFile(".CSV")
        Answer(Sub() frm.cmdOutputCSV.PerformClick(), DialogResult.OK, ChooseFile(frm.SaveFileDialog, strFile))
        frm.dgvIOList.Rows.Clear()
        frm.dgvIOList.Rows.Add()
        ' The import says something about unlisted slave 200 that is answered Yes, and the open
        ' dialog is given the same file.
        Dim strAsked As String = String.Join("", Answer(Sub() frm.cmdInputCSV.PerformClick(), DialogResult.Yes, ChooseFile(frm.OpenFileDialog, strFile)))
        Assert.Contains("ｽﾚｰﾌﾞNo.200" & MSG_E2019, strAsked)
        ' The rows after import must match the rows written, cell for cell.
        Assert.Equal(strWritten, Rows())
        frm.Dispose()
        lst.Dispose()
    End Sub

    <Fact>
    Public Sub ConfigurationWrittenIsWhatTheNodeHolds()
        Dim lst As mdiNodeList = SearchedNodeList()
        Dim frm As New mdiConfig
        frm.Show()
        ' Index 2 selects the third found node, whose padded name is NODE003.
        frm.cboNodeNo.SelectedIndex = 2
        Answer(Sub() frm.cmdRead.PerformClick())
        Assert.Equal("NODE003", frm.txtNodeName.Text.Trim)
        ' Each value is changed together with its tick box. Setup with nothing ticked is refused
        ' in ConfigurationChecksRejectTheirCases.
        frm.ChkNodeName.Checked = True
        frm.txtNodeName.Text = "RENAMED3"
        frm.chkTokenHoldTime.Checked = True
        frm.txtTokenHoldTime.Text = "70"
        Assert.Contains(MSG_N5001, Answer(Sub() frm.cmdSetup.PerformClick(), DialogResult.Yes))
        Assert.Equal("RENAMED3", frm.txtNodeName.Text.Trim)
        Assert.Equal("70", frm.txtTokenHoldTime.Text)
        ' A new search shows the new name in the third row, so the name reached the node and not
        ' only the screen.
        Assert.Equal("RENAMED3", CStr(SearchedNodeList().dgvNodeList.Item(2, 2).Value).Trim)
        frm.Dispose()
        lst.Dispose()
    End Sub

    <Fact>
    Public Sub ConfigurationChecksRejectTheirCases()
        Dim lst As mdiNodeList = SearchedNodeList()
        Dim frm As New mdiConfig
        frm.Show()
        frm.cboNodeNo.SelectedIndex = 1
        Answer(Sub() frm.cmdRead.PerformClick())
        Dim Said = Function() String.Join("", Answer(Sub() frm.cmdSetup.PerformClick(), DialogResult.Yes))
        ' With nothing ticked, setup says MSG_E5002 and nothing else.
        Assert.Equal(MSG_E5002, Said())
        frm.ChkNodeName.Checked = True
        frm.txtNodeName.Text = ""
        Assert.Equal(MSG_E5001, Said())
        frm.txtNodeName.Text = "ＡＢ"
        Assert.StartsWith("ﾉｰﾄﾞ名が範囲外の値です。", Said())
        ' Each case clears the previous tick before ticking the next field, so only one check can
        ' fail at a time.
        frm.ChkNodeName.Checked = False
        frm.chkCommon.Checked = True
        frm.txtCommon1Adress.Text = "200"
        Assert.StartsWith("ｺﾓﾝ1ｱﾄﾞﾚｽが範囲外の値です。", Said())
        frm.chkCommon.Checked = False
        frm.chkTokenHoldTime.Checked = True
        ' A token hold time of 0 is refused with that field's range message.
        frm.txtTokenHoldTime.Text = "0"
        Assert.StartsWith("ﾄｰｸﾝ監視時間が範囲外の値です。", Said())
        frm.Dispose()
        lst.Dispose()
    End Sub

    <Fact>
    Public Sub ConfigurationCsvOutputThenImportGivesTheSameValues()
        Dim lst As mdiNodeList = SearchedNodeList()
        Dim frm As New mdiConfig
        frm.Show()
        frm.cboNodeNo.SelectedIndex = 1
        Answer(Sub() frm.cmdRead.PerformClick())
        ' Boxes reads seven fields in a fixed order, so the values before and after can be
        ' compared as arrays.
        Dim Boxes = Function() {frm.txtNodeName.Text, frm.txtCommon1Adress.Text, frm.txtCommon1Size.Text, frm.txtCommon2Adress.Text,
                                frm.txtCommon2Size.Text, frm.txtTokenHoldTime.Text, frm.txtMinFrame.Text}
        Dim strRead() As String = Boxes()
        Dim strFile As String = TempFile(".CSV")
        Answer(Sub() frm.cmdOutputCSV.PerformClick(), DialogResult.OK, ChooseFile(frm.SaveFileDialog, strFile))
        ' Three fields are cleared, so the import must write them back from the file.
        frm.txtNodeName.Text = "" : frm.txtCommon1Adress.Text = "" : frm.txtTokenHoldTime.Text = ""
        Answer(Sub() frm.cmdInputCSV.PerformClick(), DialogResult.OK, ChooseFile(frm.OpenFileDialog, strFile))
        Assert.Equal(strRead, Boxes())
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
        ' The write sends four bytes to address 10 on the second found node.
        frm.txtAddress.Text = "10" : frm.txtSize.Text = "4" : frm.txtSendData.Text = "01 02 03 04"
        ' MSG_N6001 alone means the write completed.
        Assert.Equal({MSG_N6001}, Answer(Sub() frm.cmdSend.PerformClick()))
        frm.cboCommand.SelectedIndex = 0 '65003
        frm.txtAddress.Text = "10" : frm.txtSize.Text = "4"
        ' Reading the same block back shows the written bytes in the reply dump.
        Answer(Sub() frm.cmdSend.PerformClick())
        'the header of a 4-byte read reply: FACN, TFL 68; then the bytes written
        Assert.Contains("46 41 43 4E 00 00 00 44", frm.txtReciveData.Text.ToUpper)
        ' The vbLf before the bytes finds them at the start of a dump line.
        Assert.Contains(vbLf & "01 02 03 04 ", frm.txtReciveData.Text)
        frm.cboCommand.SelectedIndex = 11 '65015 message loopback
        frm.txtSendData.Text = "AA BB CC"
        Answer(Sub() frm.cmdSend.PerformClick())
        ' The loopback command returns the bytes that were sent.
        Assert.Contains(vbLf & "AA BB CC ", frm.txtReciveData.Text.ToUpper)
        'the node stops answering: closing the screen during the wait, answering No, keeps it
        Dim silent As Net.Sockets.UdpClient = SilentNode(2)
        frm.cboNodeNo.SelectedIndex = 2
        ' The close comes right after the send starts, inside the same action, while the reply is
        ' still awaited. No is the answer, so the form stays open.
        Answer(Sub()
                   frm.cmdSend.PerformClick()
                   frm.Close()
               End Sub, DialogResult.No)
        silent.Close()
        Assert.False(frm.IsDisposed)
        frm.Dispose()
        lst.Dispose()
    End Sub

    <Fact>
    Public Sub GenericCommandReportsInputErrors()
        Dim lst As mdiNodeList = SearchedNodeList()
        Dim frm As New mdiSendRecive
        frm.Show()
        frm.cboNodeNo.SelectedIndex = 1
        frm.cboCommand.SelectedIndex = 1 '65004
        frm.txtAddress.Text = "10" : frm.txtSize.Text = "2" : frm.txtSendData.Text = "01 0G"
        ' A byte that is not hex, an empty address and a size of zero each give exactly one
        ' message. Only the count is checked.
        Assert.Single(Answer(Sub() frm.cmdSend.PerformClick()))
        frm.txtSendData.Text = "01 02" : frm.txtAddress.Text = ""
        Assert.Single(Answer(Sub() frm.cmdSend.PerformClick()))
        frm.txtAddress.Text = "10" : frm.txtSize.Text = "0"
        Assert.Single(Answer(Sub() frm.cmdSend.PerformClick()))
        frm.Dispose()
        lst.Dispose()
    End Sub

    <Fact>
    Public Sub GenericCommandDataGoesToAndComesFromTextFiles()
        Dim lst As mdiNodeList = SearchedNodeList()
        Dim frm As New mdiSendRecive
        frm.Show()
        frm.cboNodeNo.SelectedIndex = 1
        frm.cboCommand.SelectedIndex = 11 '65015
        frm.txtSendData.Text = "11 22 33"
        ' The loopback fills both the send box and the reply dump, so both saves have something to
        ' write.
        Answer(Sub() frm.cmdSend.PerformClick())
        Dim strSend As String = TempFile(".txt")
        Dim strRecv As String = TempFile(".txt")
        ' The send data and the reply dump go to separate files through the same save dialog.
        Answer(Sub() frm.cmdOutputSD.PerformClick(), DialogResult.OK, ChooseFile(frm.SaveFileDialog, strSend))
        Answer(Sub() frm.cmdOutputRD.PerformClick(), DialogResult.OK, ChooseFile(frm.SaveFileDialog, strRecv))
        Assert.Equal("11 22 33", IO.File.ReadAllText(strSend, System.Text.Encoding.Default).Trim)
        'the dump as shown: the header, then the data part holding what was sent
        Dim strDump As String = IO.File.ReadAllText(strRecv, System.Text.Encoding.Default)
        Assert.StartsWith("ＦＡリンクヘッダ", strDump)
        ' \s+ lets any spacing between the data label and the bytes pass.
        Assert.Matches("データ部\s+11 22 33 ", strDump)
        frm.txtSendData.Text = ""
        ' The send box is cleared first, so the text can only come from the file.
        Answer(Sub() frm.cmdInputSD.PerformClick(), DialogResult.OK, ChooseFile(frm.OpenFileDialog, strSend))
        Assert.Equal("11 22 33", frm.txtSendData.Text.Trim)
        frm.Dispose()
        lst.Dispose()
    End Sub

    <Fact>
    Public Sub CommonMemoryMapMarksEachNodesWords()
        Dim lst As mdiNodeList = SearchedNodeList()
        Dim frm As New mdiDispComAssign
        frm.Show()
        ' Raising activation inside Answer builds the map and answers anything said while it is
        ' built.
        Answer(Sub() Raise(frm, "OnActivated"))
        Dim strMap() As String = frm.txtComMem1.Lines
        Assert.Equal("0010 " & String.Concat(Enumerable.Repeat("[ 2 ]", 16)), strMap(1).TrimEnd)
        Assert.Equal("0020 " & String.Concat(Enumerable.Repeat("[ 3 ]", 16)), strMap(2).TrimEnd)
        Assert.Equal("0030", strMap(3).Trim)
        frm.Dispose()
        lst.Dispose()
    End Sub

    <Fact>
    Public Sub VersionMenuOpensOneScreenWithTitleAndVersion()
        Dim frmMain As frmMDIMain = FLNSetupTool.My.MyProject.Forms.frmMDIMain
        frmMain.Show()
        frmMain.mnuVersion.PerformClick()
        ' After two clicks, exactly one mdiVersion child must exist.
        frmMain.mnuVersion.PerformClick()
        Dim frmVer() As mdiVersion = frmMain.MdiChildren.OfType(Of mdiVersion).ToArray
        Assert.Single(frmVer)
        Assert.Equal("FL-net Ver3.00 設定ツール", frmVer(0).lblProductName.Text)
        Assert.Equal("Version 3.0.0.0", frmVer(0).lblVersion.Text)
        frmVer(0).Dispose()
    End Sub

End Class
