''' <summary>
''' Measurement (frmNodeCheck with clsNodeChk, frmResultNodeCheck) of ticked nodes, opened by the node
''' search screen's 測定 button.
''' </summary>
<Collection("Nodes")>
Public Class MeasurementTests

    ''' <summary>
    ''' Both global settings are reset before the search, so no earlier test's stored values reach
    ''' the measurement screen. Clearing strhNodeList makes Fnc_hNodeListCount return -1, which
    ''' marks that there is no previous measurement node list.
    ''' </summary>
    Private Shared Function TickedNodeList() As mdiNodeList
        ' Later tests read this value back: the manual test asserts that it is still this baseline
        ' after its measurement ends.
        GAppSetting.dateLastCheckDate = TimeSerial(0, 0, 0)
        GAppSetting.strhNodeList = Nothing
        Dim lst As mdiNodeList = SearchedNodeList()
        ' Item takes the column first and the row second, so this ticks column 0 of rows 0 and 2
        ' and leaves the second row unticked.
        lst.dgvNodeList.Item(0, 0).Value = True
        lst.dgvNodeList.Item(0, 2).Value = True
        Return lst
    End Function

    ''' <summary>
    ''' Opens the measurement screen from lst, ticks both items, sets cycle and count and runs pAction on it.
    ''' </summary>
    Private Shared Sub OnCheckScreen(ByVal lst As mdiNodeList, ByVal pCycle As String, ByVal pCount As String, ByVal pAction As Action(Of frmNodeCheck))
        ' The handler gets the form that the measure click opens. It ticks both measurement kinds
        ' before pAction, so every caller starts from the same choice and differs only in its
        ' cycle and count text.
        Answer(Sub() lst.cmdCheckState.PerformClick(), DialogResult.OK,
               Sub(dlg As Form)
                   Dim frm As frmNodeCheck = DirectCast(dlg, frmNodeCheck)
                   frm.chkTokenTime.Checked = True
                   frm.chkSendDataLog.Checked = True
                   frm.txtChkCycle.Text = pCycle : frm.txtChkCount.Text = pCount
                   pAction(frm)
               End Sub)
    End Sub

    <Fact>
    Public Sub ManualMeasurementResumesOnReopeningAndEndsWithTheResults()
        Dim lst As mdiNodeList = TickedNodeList()
        Dim strStarted As List(Of String) = Nothing
        ' Closing right after the start leaves the measurement going; the second opening below
        ' relies on finding it still running.
        OnCheckScreen(lst, "", "", Sub(frm)
                                       strStarted = Answer(Sub() frm.cmdCheckStart.PerformClick())
                                       frm.cmdClose.PerformClick()
                                   End Sub)
        ' Only the start message may appear; any other prompt during start or close would fail
        ' this check.
        Assert.Equal({MSG_N3001}, strStarted)

        Dim strButton As String = Nothing
        Dim intTokenRows As Integer = -1
        Dim strSource As String = Nothing
        Answer(Sub() lst.cmdCheckState.PerformClick(), DialogResult.OK,
               Sub(dlg As Form)
                   Dim frm As frmNodeCheck = DirectCast(dlg, frmNodeCheck)
                   ' The button text is read before the click, so it shows what the reopened
                   ' screen offers and not the state after ending.
                   strButton = frm.cmdCheckStart.Text
                   ' Yes is the answer given to the message that the end click shows. The inner
                   ' handler then works the result screen that the end opens.
                   Answer(Sub() frm.cmdCheckStart.PerformClick(), DialogResult.Yes,
                          Sub(dlgResult As Form)
                              Dim res As frmResultNodeCheck = DirectCast(dlgResult, frmResultNodeCheck)
                              ' The node chosen depends on the combo's order, which comes from the
                              ' two ticked rows.
                              res.cboNodeNo.SelectedIndex = 1
                              res.radResult1.Checked = True
                              res.cmdCheckResult.PerformClick()
                              intTokenRows = res.dgvResult1.RowCount
                              res.radResult2.Checked = True
                              res.cmdCheckResult.PerformClick()
                              ' Column 4 of the first row must be the tool's own loopback address,
                              ' since the frames the node counted came from it.
                              strSource = CStr(res.dgvResult2.Item(4, 0).Value)
                          End Sub)
               End Sub)
        Assert.Equal("測定終了(&S)", strButton)
        'one cycle and the summary row; the node counted the tool's frames
        Assert.Equal(2, intTokenRows)
        Assert.Equal("127.0.0.1", strSource)
        ' Ending a manual measurement leaves the stored last-check date as TickedNodeList set it.
        Assert.Equal(TimeSerial(0, 0, 0), GAppSetting.dateLastCheckDate)
        lst.Dispose()
    End Sub

    <Fact>
    Public Sub AutomaticMeasurementRunsEachCycleAndSummarisesThem()
        Dim lst As mdiNodeList = TickedNodeList()
        Dim intRows(,) As String = Nothing
        Dim strCsv1() As String = Nothing
        Dim strCsv2() As String = Nothing
        Dim strClose As List(Of String) = Nothing
        Dim blnOpenAfterNo As Boolean
        Dim blnDone As Boolean = False
        OnCheckScreen(lst, "1", "2",
            Sub(frm)
                ' The private start time is reached through reflection so that the loop below can
                ' age it.
                Dim fldStart As Reflection.FieldInfo = GetType(frmNodeCheck).GetField("mdStartCheckTime", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                Answer(Sub()
                           frm.cmdCheckStart.PerformClick()
                           'each cycle ends once its start lies a cycle back
                           Dim dtStart As Date = Now
                           ' The loop pumps messages so the form's timers run on this thread. It
                           ' stops once the result handler sets blnDone, or after 30 seconds, so a
                           ' measurement that never ends fails the asserts instead of hanging the
                           ' test.
                           While Not blnDone AndAlso (Now - dtStart).TotalSeconds < 30
                               fldStart.SetValue(frm, Now.AddMinutes(-1))
                               Application.DoEvents()
                               Threading.Thread.Sleep(20)
                           End While
                       End Sub, DialogResult.No,
                       Sub(dlg As Form)
                           Dim res As frmResultNodeCheck = DirectCast(dlg, frmResultNodeCheck)
                           res.radResult1.Checked = True
                           res.cmdCheckResult.PerformClick()
                           ' The grid is copied cell by cell as text while the screen is still
                           ' open. CStr of an empty cell gives Nothing, which the assert on column
                           ' 1 allows for.
                           ReDim intRows(res.dgvResult1.RowCount - 1, 7)
                           For intRow As Integer = 0 To res.dgvResult1.RowCount - 1
                               For intCol As Integer = 0 To 7
                                   intRows(intRow, intCol) = CStr(res.dgvResult1.Item(intCol, intRow).Value)
                               Next
                           Next
                           Dim strFile As String = TempFile(".CSV")
                           Answer(Sub() res.cmdOutputCSV.PerformClick(), DialogResult.OK, ChooseFile(res.SaveFileDialog, strFile))
                           ' The CSV is read back with the system default encoding.
                           strCsv1 = IO.File.ReadAllLines(strFile, System.Text.Encoding.Default)
                           res.radResult2.Checked = True
                           res.cmdCheckResult.PerformClick()
                           strFile = TempFile(".CSV")
                           Answer(Sub() res.cmdOutputCSV.PerformClick(), DialogResult.OK, ChooseFile(res.SaveFileDialog, strFile))
                           strCsv2 = IO.File.ReadAllLines(strFile, System.Text.Encoding.Default)
                           strClose = Answer(Sub() res.cmdClose.PerformClick(), DialogResult.No)
                           blnOpenAfterNo = res.Visible
                           blnDone = True
                       End Sub)
            End Sub)
        'two cycles and the summary row: the largest maximum, the smallest minimum, the rounded averages
        Assert.Equal(3, intRows.GetLength(0))
        ' Column 1 numbers the cycles 1 and 2 and is blank on the summary row.
        Assert.Equal({"1", "2", ""}, {intRows(0, 1), intRows(1, 1), If(intRows(2, 1), "")})
        ' With cycle maxima of 12 and 15 in column 4, the summary must hold 15; with minima of 3
        ' and 4 in column 5, it must hold 3.
        Assert.Equal(Math.Max(CLng(intRows(0, 4)), CLng(intRows(1, 4))), CLng(intRows(2, 4)))
        Assert.Equal(Math.Min(CLng(intRows(0, 5)), CLng(intRows(1, 5))), CLng(intRows(2, 5)))
        ' The averages are rounded with Math.Round, which rounds halves to even. For example, (12
        ' + 15) / 2 = 13.5 gives 14, and (3 + 4) / 2 = 3.5 gives 4.
        Assert.Equal(CLng(Math.Round((CLng(intRows(0, 4)) + CLng(intRows(1, 4))) / 2)), CLng(intRows(2, 6)))
        Assert.Equal(CLng(Math.Round((CLng(intRows(0, 5)) + CLng(intRows(1, 5))) / 2)), CLng(intRows(2, 7)))
        ' The file has one more line than the three grid rows. Its second line starts with two
        ' fields of 1, the second matching the first cycle's number in grid column 1.
        Assert.Equal(4, strCsv1.Length)
        Assert.StartsWith("1,1,", strCsv1(1))
        Assert.Equal(3, strCsv2.Length)
        Assert.Contains(",127.0.0.1,", strCsv2(1))
        ' Closing with No shows exactly one message, and the screen stays visible afterwards.
        Assert.Equal({MSG_E4001}, strClose)
        Assert.True(blnOpenAfterNo)
        lst.Dispose()
    End Sub

    <Fact>
    Public Sub AutomaticMeasurementAbortsAndShowsWhatWasMeasured()
        Dim lst As mdiNodeList = TickedNodeList()
        Dim strAbort As List(Of String) = Nothing
        Dim intRows As Integer = -1
        OnCheckScreen(lst, "1", "2",
            Sub(frm)
                ' No message is expected at this start; after it, the same button turns into the
                ' abort button checked next.
                Answer(Sub() frm.cmdCheckStart.PerformClick())
                Assert.Equal("測定中止(&S)", frm.cmdCheckStart.Text)
                ' The abort shows its message, answered OK, and then opens the result screen with
                ' what had been measured up to then.
                strAbort = Answer(Sub() frm.cmdCheckStart.PerformClick(), DialogResult.OK,
                                  Sub(dlg As Form)
                                      Dim res As frmResultNodeCheck = DirectCast(dlg, frmResultNodeCheck)
                                      res.cmdCheckResult.PerformClick()
                                      intRows = res.dgvResult1.RowCount
                                  End Sub)
            End Sub)
        Assert.Equal({MSG_N3002}, strAbort)
        ' This is the same count as after the manual end: one cycle and the summary row.
        Assert.Equal(2, intRows)
        lst.Dispose()
    End Sub

    <Fact>
    Public Sub MeasurementInputErrorsAreReported()
        Dim lst As mdiNodeList = TickedNodeList()
        Dim strMsgs As New List(Of String)
        ' The count is left empty, so the first start must report MSG_E3001.
        OnCheckScreen(lst, "1", "",
            Sub(frm)
                strMsgs.AddRange(Answer(Sub() frm.cmdCheckStart.PerformClick()))
                frm.chkTokenTime.Checked = False
                frm.chkSendDataLog.Checked = False
                ' With both kinds unticked, the start must report MSG_E3002.
                strMsgs.AddRange(Answer(Sub() frm.cmdCheckStart.PerformClick()))
                frm.txtChkCycle.Text = "0"
                ' Raise runs the text box's OnLeave, as if the field were left. A cycle of "0"
                ' gives MSG_E3101, and a count of "101" gives MSG_E3102.
                strMsgs.AddRange(Answer(Sub() Raise(frm.txtChkCycle, "OnLeave")))
                frm.txtChkCycle.Text = ""
                frm.txtChkCount.Text = "101"
                strMsgs.AddRange(Answer(Sub() Raise(frm.txtChkCount, "OnLeave")))
                'a cycle left non-numeric after its message
                frm.chkTokenTime.Checked = True
                frm.txtChkCycle.Text = "a" : frm.txtChkCount.Text = "1"
                ' A non-numeric cycle with a valid count gives the fifth message.
                strMsgs.AddRange(Answer(Sub() frm.cmdCheckStart.PerformClick()))
                frm.txtChkCycle.Text = "" : frm.txtChkCount.Text = ""
                frm.cmdClose.PerformClick()
            End Sub)
        Assert.Equal({MSG_E3001, MSG_E3002, MSG_E3101, MSG_E3102}, strMsgs.Take(4).Select(Function(s) s.Replace(vbCrLf, vbNewLine)))
        ' The fifth message is checked with Contains, since it holds more text than MSG_E0001.
        Assert.Contains(MSG_E0001, strMsgs(4))
        lst.Dispose()
    End Sub

    <Fact>
    Public Sub ASilentNodeIsReportedAsFailedAtTheFirstStart()
        ' This calls clsNodeChk directly, without the screens. Node 1 is on the fixture's network
        ' while node 9 is expected to stay silent.
        GclsNodeChk = New clsNodeChk
        GclsNodeChk.AddNode("1", NodesFixture.NET & ".1")
        GclsNodeChk.AddNode("9", NodesFixture.NET & ".9")
        Dim strReason As String = String.Empty
        Dim strNodes() As String = Nothing
        ' Any nonzero result counts as failure. The silent node is named both in the node list it
        ' returns and in the reason text.
        Assert.NotEqual(0, GclsNodeChk.ChkStartTokenHoldTime(1, strReason, strNodes))
        Assert.Equal({"9"}, strNodes)
        Assert.Contains("ﾉｰﾄﾞNo.9", strReason)
        ' The global is cleared so that later tests do not find this measurement in it.
        GclsNodeChk = Nothing
    End Sub

End Class
