''' <summary>
''' Runs the node stand-in (stubs/FLNNode) on 127.0.1.1-127.0.1.3 for the tests that talk to nodes,
''' and sets up what MyApplication sets up at start: the log and the settings.
''' </summary>
Public Class NodesFixture
    Implements IDisposable

    Public Const NET As String = "127.0.1"
    Private ReadOnly mProcess As Process

    Public Sub New()
        Dim strExe As String = IO.Path.GetFullPath(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "stubs", "FLNNode", "bin", "Debug", "net48", "FLNNode.exe"))
        mProcess = Process.Start(New ProcessStartInfo("mono", """" & strExe & """ " & NET & ".1 " & NET & ".2 " & NET & ".3") With {
            .UseShellExecute = False, .RedirectStandardOutput = True})
        mProcess.StandardOutput.ReadLine()
        Ui.StartApp()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        mProcess.Kill()
    End Sub
End Class

<CollectionDefinition("Nodes")>
Public Class NodesCollection
    Implements ICollectionFixture(Of NodesFixture)
End Class

''' <summary>
''' Drives the screens: answers their message boxes and records what they said.
''' </summary>
Public Module Ui

    Public Messages As New List(Of String)

    Public Sub StartApp()
        If GclsLogOutput Is Nothing Then GclsLogOutput = New clsLog("SysLog")
        GAppSetting = New stcAppSetting With {.strIP1 = "", .strIP2 = "", .strIP3 = "", .strIP4_1 = "", .strIP4_2 = "",
                                              .intResTimeOut = 500, .strSelectNodeList = ""}
        GboolExecFlg = False
    End Sub

    ''' <summary>
    ''' Runs pAction and waits for the command it starts to end, closing each message box shown with
    ''' pReply; pOnDialog gets any other modal screen before it is closed. Returns the texts.
    ''' </summary>
    Public Function Answer(ByVal pAction As Action, Optional ByVal pReply As DialogResult = DialogResult.OK,
                           Optional ByVal pOnDialog As Action(Of Form) = Nothing) As List(Of String)
        Dim lstSaid As New List(Of String)
        Messages = lstSaid
        Dim frmsOpen As List(Of Form) = Application.OpenForms.Cast(Of Form).ToList
        Dim tmr As New Timer With {.Interval = 50}
        AddHandler tmr.Tick, Sub()
                                 For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList
                                     If frm.GetType.Name = "MessageBoxForm" Then
                                         lstSaid.Add(MessageText(frm))
                                         frm.DialogResult = pReply
                                     ElseIf pOnDialog IsNot Nothing AndAlso frm.Modal AndAlso frm.Visible AndAlso Not frmsOpen.Contains(frm) Then
                                         tmr.Stop()
                                         pOnDialog(frm)
                                         'a file dialog keeps its form for the next use
                                         If frm.GetType.Assembly Is GetType(mdiNodeList).Assembly Then frm.Dispose() Else frm.Close()
                                         tmr.Start()
                                     End If
                                 Next
                             End Sub
        tmr.Start()
        Try
            pAction()
            'a reply that comes later through CmdRecv ends the command
            Dim dtStart As Date = Now
            While GboolExecFlg AndAlso (Now - dtStart).TotalSeconds < 10
                Application.DoEvents()
                Threading.Thread.Sleep(10)
            End While
        Finally
            tmr.Stop()
            tmr.Dispose()
        End Try
        Return lstSaid
    End Function

    Private Function MessageText(ByVal frm As Form) As String
        For Each fld As Reflection.FieldInfo In frm.GetType.GetFields(Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            If fld.FieldType Is GetType(String) AndAlso fld.Name.Contains("text") Then
                Return CStr(fld.GetValue(frm))
            End If
        Next
        Return frm.Text
    End Function

    ''' <summary>
    ''' The node search screen, shown, after a search of NET.1 ~ pLast.
    ''' </summary>
    Public Function SearchedNodeList(Optional ByVal pLast As Integer = 3) As mdiNodeList
        Dim frm As New mdiNodeList
        frm.Show()
        SetText(frm, NodesFixture.NET.Split("."c), pLast)
        Answer(Sub() frm.cmdSearch.PerformClick())
        Return frm
    End Function

    ''' <summary>
    ''' For pOnDialog: names pPath in the screen's file dialog and accepts it, as a user does there.
    ''' </summary>
    Public Function ChooseFile(ByVal pDialog As FileDialog, ByVal pPath As String) As Action(Of Form)
        Return Sub(frm As Form)
                   Dim flg As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
                   DirectCast(GetType(FileDialog).GetField("fileNameComboBox", flg).GetValue(pDialog), ComboBox).Text = pPath
                   DirectCast(GetType(FileDialog).GetField("openSaveButton", flg).GetValue(pDialog), Button).PerformClick()
               End Sub
    End Function

    ''' <summary>
    ''' Points the found node pIndex at NET.9, where the returned socket takes its requests and
    ''' never answers, as a node that stops answering after the search.
    ''' </summary>
    Public Function SilentNode(ByVal pIndex As Integer) As Net.Sockets.UdpClient
        GclsNodeList.IPAdressA(pIndex) = NodesFixture.NET & ".9"
        Return New Net.Sockets.UdpClient(New Net.IPEndPoint(Net.IPAddress.Parse(NodesFixture.NET & ".9"), 55004))
    End Function

    Public Function TempFile(ByVal pExt As String) As String
        Return IO.Path.Combine(IO.Path.GetTempPath, Guid.NewGuid.ToString("N") & pExt)
    End Function

    ''' <summary>
    ''' Raises a control's event that a user's focus or click raises, e.g. "OnLeave", "OnActivated".
    ''' </summary>
    Public Sub Raise(ByVal ctl As Control, ByVal pMethod As String)
        ctl.GetType.GetMethod(pMethod, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(ctl, {EventArgs.Empty})
    End Sub

    Public Sub SetText(ByVal frm As mdiNodeList, ByVal parts() As String, ByVal pLast As Integer)
        frm.chkMyNetwork.Checked = False
        frm.txtIP1.Text = parts(0) : frm.txtIP2.Text = parts(1) : frm.txtIP3.Text = parts(2)
        frm.txtIP4_1.Text = "1" : frm.txtIP4_2.Text = pLast.ToString : frm.txtTimeOut.Text = "300"
    End Sub

End Module
