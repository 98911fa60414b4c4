<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The settings file as MyApplication saves and loads it, and the input checks the screens rest on.
''' </summary>
Public Class SettingsTests

    ''' <summary>
    ''' The settings file sits in the application folder. Each test run deletes it before reading
    ''' and after writing.
    ''' </summary>
    Private ReadOnly mIniPath As String = IO.Path.Combine(GetAppPath(), "FLNSetupTool.INI")

    <Fact>
    Public Sub SavedSettingsAreReadBackAndAMissingFileGivesTheDefaults()
        ' With the file deleted, GetFLNSetting still returns 0 and leaves ResTimeOut at 500 and
        ' IP1 empty.
        IO.File.Delete(mIniPath)
        Dim clsRead As New clsFLNSetupToolIni
        Assert.Equal(0, clsRead.GetFLNSetting(""))
        Assert.Equal(500, clsRead.ResTimeOut)
        Assert.Equal("", clsRead.IP1)

        Dim clsWrite As New clsFLNSetupToolIni With {
            .IP1 = "127", .IP2 = "0", .IP3 = "0", .IP4_1 = "1", .IP4_2 = "3", .MyNetwork = 1, .ResTimeOut = 800,
            .KbnTokenHoldTime = 1, .KbnSendDatLog = 0, .CheckCycle = 5, .CheckCount = 2, .SelectNodeList = "1,3",
            .LastCheckDate = New Date(2026, 12, 1, 10, 20, 30), .MsgSeq = 4294967295L}
        ' SetFLNSetting returns 0 after writing. A new instance then reads every value back, and
        ' MsgSeq 4294967295, the largest 32-bit unsigned value, must survive as a Long.
        Assert.Equal(0, clsWrite.SetFLNSetting(""))

        clsRead = New clsFLNSetupToolIni
        Assert.Equal(0, clsRead.GetFLNSetting(""))
        Assert.Equal({"127", "0", "0", "1", "3"}, {clsRead.IP1, clsRead.IP2, clsRead.IP3, clsRead.IP4_1, clsRead.IP4_2})
        Assert.Equal({1, 800, 1, 0, 5, 2}, {clsRead.MyNetwork, clsRead.ResTimeOut, clsRead.KbnTokenHoldTime,
                                          clsRead.KbnSendDatLog, clsRead.CheckCycle, clsRead.CheckCount})
        Assert.Equal("1,3", clsRead.SelectNodeList)
        Assert.Equal(New Date(2026, 12, 1, 10, 20, 30), clsRead.LastCheckDate)
        Assert.Equal(4294967295L, clsRead.MsgSeq)
        IO.File.Delete(mIniPath)
    End Sub

    <Fact>
    Public Sub IPPartCheckTellsEmptyNotANumberAndOutOfRange()
        ' The return codes are 0 for valid, 1 for empty, 2 for not a number (including "-1") and 3
        ' for out of range. The first argument moves the lower bound, so "0" fails with 1 but
        ' passes with 0, and 255 fails either way.
        Assert.Equal(0, ChkInputIP(1, "254"))
        Assert.Equal(0, ChkInputIP(0, "0"))
        Assert.Equal(1, ChkInputIP(1, ""))
        Assert.Equal(2, ChkInputIP(1, "1a"))
        Assert.Equal(2, ChkInputIP(0, "-1"))
        Assert.Equal(3, ChkInputIP(1, "0"))
        Assert.Equal(3, ChkInputIP(0, "255"))
    End Sub

    <Fact>
    Public Sub HexCheckTakesHexTextWithinTheBounds()
        ' The check ignores case ("1ff"), includes both bounds, and rejects text that is not hex
        ' as well as empty text.
        Assert.True(ChkHexdecimal("1ff", "0", "1FF"))
        Assert.True(ChkHexdecimal("0", "0", "1FF"))
        Assert.False(ChkHexdecimal("200", "0", "1FF"))
        Assert.False(ChkHexdecimal("1G", "0", "1FFF"))
        Assert.False(ChkHexdecimal("", "0", "1FFF"))
    End Sub

    <Fact>
    Public Sub AddressCheckFindsOverlapsAndBlocksOutsideAnArea()
        'GC_MD_ADCHK_OUT: two blocks must not overlap
        Assert.Equal(0, ChkAdressOverlap("10", 16, "20", 16, GC_MD_ADCHK_OUT))
        ' A block of N words from hex start S covers S through S+N-1. So 10 with 16 words ends at
        ' 1F, while 17 words reaches 20 and overlaps, and 25 falls inside 20 through 2F.
        Assert.Equal(1, ChkAdressOverlap("10", 17, "20", 16, GC_MD_ADCHK_OUT))
        Assert.Equal(1, ChkAdressOverlap("25", 1, "20", 16, GC_MD_ADCHK_OUT))
        'GC_MD_ADCHK_IN: the first block must lie inside the second
        Assert.Equal(0, ChkAdressOverlap("20", 16, "20", 16, GC_MD_ADCHK_IN))
        ' A block from 1F starts before the area 20 through 2F, and one from 21 ends at 30, past
        ' it. Both are rejected, while the identical block passes.
        Assert.Equal(1, ChkAdressOverlap("1F", 16, "20", 16, GC_MD_ADCHK_IN))
        Assert.Equal(1, ChkAdressOverlap("21", 16, "20", 16, GC_MD_ADCHK_IN))
    End Sub

End Class
