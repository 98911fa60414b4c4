''' <summary>
''' STAND-IN for the nodes of the factory control network (a device, not rebuilt here). It runs one
''' node for each address given on its command line (127.0.0.x only), each listening on UDP port
''' 55004, node number = the address's last octet. Each node keeps its own settings, IO assignment
''' table, memory and measurement record, and answers the commands FLNSetupTool sends from them.
''' Every request and answer is logged on one line to standard output.
''' Usage: mono FLNNode.exe 127.0.0.1 127.0.0.2 127.0.0.3
''' </summary>
Module Program

    Public Const PORT As Integer = 55004
    Public ReadOnly Nodes As New List(Of Node)

    Sub Main(ByVal args() As String)
        For Each strArg As String In args
            Dim ip As Net.IPAddress = Net.IPAddress.Parse(strArg)
            If ip.GetAddressBytes()(0) <> 127 Then
                Console.WriteLine("skipped {0}: only 127.0.0.0/8 is served", strArg)
                Continue For
            End If
            Nodes.Add(New Node(ip))
        Next
        For Each n As Node In Nodes
            Dim t As New Threading.Thread(AddressOf n.Run)
            t.Start()
        Next
        Console.WriteLine("nodes {0} listening on port {1}", String.Join(", ", Nodes.ConvertAll(Function(n) n.Address.ToString)), PORT)
    End Sub

End Module

''' <summary>
''' One node: its state and the answer to each command.
''' </summary>
Public Class Node

    Public ReadOnly Address As Net.IPAddress
    Public ReadOnly No As Integer
    Private ReadOnly mLock As New Object
    Private ReadOnly mUdp As Net.Sockets.UdpClient

    '設定
    Private mName As String
    Private mCom1Adr, mCom1Size, mCom2Adr, mCom2Size As Integer
    Private mTokenWatch, mMinFrame As Integer
    Private ReadOnly mVendor As String = "STANDIN"
    Private ReadOnly mModel As String
    Private ReadOnly mClass As Integer
    Private mRunning As Boolean = True
    'IO割付
    Private mIOTable As New List(Of UShort())
    Private mIOSteps As New List(Of UShort())
    Private mLockId As Integer
    Private mLockExpire As Date
    Private mNextLockId As Integer = 1
    'メモリ
    Private ReadOnly mBytes(&HFFFF) As Byte
    Private ReadOnly mWords(&HFFFF) As UShort
    'ログ
    Private mFrames, mErrors As UInteger
    '測定
    Private mTokenStart As Date = Date.MinValue
    Private ReadOnly mTokenTimes As New List(Of Date)
    Private mLogStart As Date = Date.MinValue
    Private ReadOnly mLogCounts As New Dictionary(Of UInteger, UInteger)

    Public Sub New(ByVal pAddress As Net.IPAddress)
        Address = pAddress
        mUdp = New Net.Sockets.UdpClient(New Net.IPEndPoint(Address, Program.PORT))
        No = pAddress.GetAddressBytes()(3)
        mName = "NODE" & No.ToString("000")
        mCom1Adr = ((No - 1) Mod 32) * &H10
        mCom1Size = &H10
        mCom2Adr = ((No - 1) Mod 32) * &H100
        mCom2Size = &H80
        mTokenWatch = 50 + No Mod 50
        mMinFrame = No Mod 10
        mModel = "FLN-" & No.ToString("000")
        'ﾉｰﾄﾞ1はﾏｽﾀ(4:任意ﾏｽﾀ)、それ以外はｽﾚｰﾌﾞ(6:任意 / 7:固定)
        mClass = If(No = 1, 4, If(No Mod 2 = 0, 6, 7))
    End Sub

    Public Sub Run()
        Using udp As Net.Sockets.UdpClient = mUdp
            While True
                Dim remote As New Net.IPEndPoint(Net.IPAddress.Any, 0)
                Dim req As Byte()
                Try
                    req = udp.Receive(remote)
                Catch ex As Net.Sockets.SocketException
                    'an earlier answer found its requester gone
                    Continue While
                End Try
                If req.Length < 64 OrElse Text.Encoding.ASCII.GetString(req, 0, 4) <> "FACN" Then
                    Continue While
                End If
                Dim rsp As Byte()
                SyncLock mLock
                    rsp = Answer(req, remote.Address)
                End SyncLock
                udp.Send(rsp, rsp.Length, remote)
                Console.WriteLine("{0:HH:mm:ss.fff} node {1} from {2}: TCD {3} SEQ {4} data {5} bytes -> TCD {6} M_RLT {7} data {8} bytes",
                                  Now, No, remote, GetU16BE(req, 40), GetU32BE(req, 20), req.Length - 64,
                                  GetU16BE(rsp, 40), rsp(37), rsp.Length - 64)
            End While
        End Using
    End Sub

    ''' <summary>
    ''' The whole reply: the request's header with TFL, TCD + 200 and M_RLT set, then the data part.
    ''' </summary>
    Private Function Answer(ByVal req As Byte(), ByVal src As Net.IPAddress) As Byte()
        Dim tcd As Integer = GetU16BE(req, 40)
        Dim data(req.Length - 65) As Byte
        Array.Copy(req, 64, data, 0, data.Length)
        Dim size As Integer = GetU16BE(req, 30)
        Dim adr As Integer = CInt(GetU32BE(req, 32) And &HFFFF)
        Dim rlt As Byte = 0
        Dim body As New IO.MemoryStream
        Dim w As New IO.BinaryWriter(body)

        mFrames += 1UI
        If mTokenStart <> Date.MinValue Then mTokenTimes.Add(Now)
        If mLogStart <> Date.MinValue Then
            Dim key As UInteger = BitConverter.ToUInt32(src.GetAddressBytes().Reverse().ToArray(), 0)
            mLogCounts(key) = If(mLogCounts.ContainsKey(key), mLogCounts(key), 0UI) + 1UI
        End If

        Select Case tcd
            Case 65003 'ﾊﾞｲﾄﾌﾞﾛｯｸﾘｰﾄﾞ
                For i As Integer = 0 To size - 1
                    w.Write(mBytes((adr + i) And &HFFFF))
                Next
            Case 65004 'ﾊﾞｲﾄﾌﾞﾛｯｸﾗｲﾄ
                For i As Integer = 0 To Math.Min(size, data.Length) - 1
                    mBytes((adr + i) And &HFFFF) = data(i)
                Next
            Case 65005 'ﾜｰﾄﾞﾌﾞﾛｯｸﾘｰﾄﾞ
                For i As Integer = 0 To size - 1
                    w.Write(mWords((adr + i) And &HFFFF))
                Next
            Case 65006 'ﾜｰﾄﾞﾌﾞﾛｯｸﾗｲﾄ
                For i As Integer = 0 To Math.Min(size, data.Length \ 2) - 1
                    mWords((adr + i) And &HFFFF) = BitConverter.ToUInt16(data, i * 2)
                Next
            Case 65007, 65027 'ﾈｯﾄﾜｰｸﾊﾟﾗﾒｰﾀ読出し / 自ﾉｰﾄﾞ設定読出し
                WriteU16(w, mCom1Adr, mCom1Size, mCom2Adr, mCom2Size, mTokenWatch, mMinFrame)
                w.Write(Ascii(mName, 10))
            Case 65008, 65024 'ﾈｯﾄﾜｰｸﾊﾟﾗﾒｰﾀ書込み / ｺﾝﾌｨｷﾞｭﾚｰｼｮﾝ設定
                If data.Length < 28 Then
                    rlt = 1
                Else
                    Dim flags As Integer = data(0)
                    If (flags And 1) <> 0 Then
                        mCom1Adr = BitConverter.ToUInt16(data, 16) : mCom1Size = BitConverter.ToUInt16(data, 18)
                        mCom2Adr = BitConverter.ToUInt16(data, 20) : mCom2Size = BitConverter.ToUInt16(data, 22)
                    End If
                    If (flags And 2) <> 0 Then mName = Text.Encoding.ASCII.GetString(data, 4, 10).TrimEnd(ChrW(0), " "c)
                    If (flags And 4) <> 0 Then mTokenWatch = data(24)
                    If (flags And 8) <> 0 Then mMinFrame = data(26)
                    w.Write(Ascii(mName, 10))
                    WriteU16(w, 0, mCom1Adr, mCom1Size, mCom2Adr, mCom2Size)
                    WriteU16(w, mTokenWatch, mMinFrame)
                End If
            Case 65009 '停止
                mRunning = False
            Case 65010 '運転
                mRunning = True
            Case 65011 'ﾌﾟﾛﾌｧｲﾙ読出し
                w.Write(Ascii(mVendor, 10)) : w.Write(Ascii(mModel, 10)) : w.Write(Ascii(mName, 10))
            Case 65013 'ﾛｸﾞ読出し
                w.Write(mFrames) : w.Write(mErrors)
            Case 65014 'ﾛｸﾞｸﾘｱ
                mFrames = 0 : mErrors = 0
            Case 65015 'ﾒｯｾｰｼﾞ折返し
                w.Write(data)
            Case 65018 'IO割付書込み
                rlt = WriteIOStep(data, w)
            Case 65019 'IO割付読出し
                Dim setNo As Integer = If(data.Length >= 4, CInt(BitConverter.ToUInt32(data, 0)), 1)
                WriteU16(w, setNo, mIOTable.Count)
                If setNo >= 1 AndAlso setNo <= mIOTable.Count Then
                    WriteU16(w, mIOTable(setNo - 1).Select(Function(v) CInt(v)).ToArray)
                Else
                    WriteU16(w, 0, 0, 0, 0, 0, 0, 0)
                End If
            Case 65020 'ﾄｰｸﾝ保持時間測定開始
                mTokenStart = Now : mTokenTimes.Clear()
            Case 65021 'ﾄｰｸﾝ保持時間測定終了
                For Each v As UInteger In TokenCounters()
                    w.Write(v)
                Next
                mTokenStart = Date.MinValue
            Case 65022 '送信ﾃﾞｰﾀﾛｸﾞ開始
                mLogStart = Now : mLogCounts.Clear()
            Case 65023 '送信ﾃﾞｰﾀﾛｸﾞ終了
                w.Write(CUInt(If(mLogStart = Date.MinValue, 0, (Now - mLogStart).TotalMilliseconds)))
                Dim pairs As List(Of KeyValuePair(Of UInteger, UInteger)) = mLogCounts.Take(10).ToList
                For k As Integer = 0 To 9
                    w.Write(If(k < pairs.Count, pairs(k).Key, 0UI)) : w.Write(If(k < pairs.Count, pairs(k).Value, 0UI))
                Next
                mLogStart = Date.MinValue
            Case 65025 '参加ﾉｰﾄﾞ管理情報
                WriteU16(w, Program.Nodes.Count)
                WriteU16(w, Program.Nodes.Select(Function(n) n.No).ToArray)
            Case 65026 '自ﾉｰﾄﾞ管理情報
                WriteU16(w, No, 0, mCom1Adr, mCom1Size, mCom2Adr, mCom2Size, 1, mTokenWatch, mMinFrame, 0)
                w.Write(Ascii(mVendor, 10)) : WriteU16(w, 0)
                w.Write(Ascii(mModel, 10)) : WriteU16(w, 0)
                w.Write(Ascii(mName, 10)) : WriteU16(w, 0)
                WriteU16(w, 1, &H80, If(mRunning, &H80, 0), mClass)
            Case 65028 'ﾘｾｯﾄ
                mRunning = True : mTokenStart = Date.MinValue : mLogStart = Date.MinValue
                mIOSteps.Clear() : mLockId = 0
            Case Else
                rlt = 2
                mErrors += 1UI
        End Select

        w.Flush()
        Dim rsp(64 + CInt(body.Length) - 1) As Byte
        Array.Copy(req, 0, rsp, 0, 64)
        body.ToArray.CopyTo(rsp, 64)
        PutU32BE(rsp, 4, CUInt(rsp.Length))
        rsp(40) = CByte((tcd + 200) >> 8) : rsp(41) = CByte((tcd + 200) And &HFF)
        rsp(37) = rlt
        Return rsp
    End Function

    ''' <summary>
    ''' 65018: keeps step i of N under the lock id and replaces the table at step N (N = 0 clears it).
    ''' Reply: result (2 = failure), info, lock id.
    ''' </summary>
    Private Function WriteIOStep(ByVal data As Byte(), ByVal w As IO.BinaryWriter) As Byte
        If data.Length < 24 Then Return 1
        Dim v(11) As UShort
        For k As Integer = 0 To 11
            v(k) = BitConverter.ToUInt16(data, k * 2)
        Next
        Dim stepNo As Integer = v(0), total As Integer = v(1), lockId As Integer = v(2), timeout As Integer = v(3)
        Dim info As Integer = 0
        If mLockId <> 0 AndAlso Now > mLockExpire Then
            If lockId = mLockId Then info = 5
            mLockId = 0 : mIOSteps.Clear()
        End If
        If info = 0 AndAlso mLockId <> 0 AndAlso lockId <> mLockId Then info = 4
        If info = 0 AndAlso total > 0 AndAlso ((v(4) And &H7FFF) = 0 OrElse (v(4) And &H7FFF) > 254) Then info = 1
        If info = 0 AndAlso total > 0 AndAlso (CommonAdr(v(5)) > &H1FFF OrElse CommonAdr(v(7)) > &H1FFF) Then info = 2
        If info = 0 AndAlso total > 0 AndAlso (v(6) > &H2000 OrElse v(8) > &H2000) Then info = 3
        If info <> 0 Then
            WriteU16(w, 2, info, mLockId)
            Return 0
        End If
        If mLockId = 0 Then
            mLockId = mNextLockId : mNextLockId += 1 : mIOSteps.Clear()
        End If
        mLockExpire = Now.AddSeconds(If(timeout > 0, timeout, 30))
        If total > 0 Then mIOSteps.Add(v.Skip(4).Take(7).ToArray)
        Dim id As Integer = mLockId
        If stepNo >= total Then
            mIOTable = New List(Of UShort())(mIOSteps)
            mIOSteps.Clear() : mLockId = 0
        End If
        WriteU16(w, 0, 0, id)
        Return 0
    End Function

    Private Shared Function CommonAdr(ByVal v As UShort) As Integer
        Return v And &H7FFF
    End Function

    ''' <summary>
    ''' The 19 counters of 65021, from the times of the frames received since 65020: intervals
    ''' between frames stand for token hold times.
    ''' </summary>
    Private Function TokenCounters() As UInteger()
        Dim c(18) As UInteger
        If mTokenStart = Date.MinValue Then Return c
        Dim times As New List(Of Date)(mTokenTimes)
        times.Insert(0, mTokenStart)
        Dim maxGap As Double = 0, minGap As Double = Double.MaxValue, maxAt As Double = 0
        For k As Integer = 1 To times.Count - 1
            Dim gap As Double = (times(k) - times(k - 1)).TotalMilliseconds
            If gap > maxGap Then maxGap = gap : maxAt = (times(k) - mTokenStart).TotalMilliseconds
            If gap < minGap Then minGap = gap
            If gap > mTokenWatch Then c(4) += 1UI : c(5) += CUInt(gap)
            If gap > mTokenWatch * 2 Then c(6) += 1UI : c(7) += CUInt(gap)
            If gap > 1000 Then c(15) += 1UI : c(16) += CUInt(gap)
            If gap > 5000 Then c(17) += 1UI : c(18) += CUInt(gap)
        Next
        If minGap = Double.MaxValue Then minGap = 0
        c(0) = mErrors : c(1) = 0
        c(2) = CUInt(times.Count) : c(3) = CUInt((Now - mTokenStart).TotalMilliseconds)
        c(8) = CUInt(maxGap) : c(9) = CUInt(minGap) : c(10) = CUInt(maxAt)
        c(11) = CUInt((Now - mTokenStart).TotalMilliseconds) : c(12) = CUInt(times.Count - 1)
        c(13) = CUInt(maxGap) : c(14) = CUInt(times.Count - 1)
        Return c
    End Function

    Private Shared Sub WriteU16(ByVal w As IO.BinaryWriter, ByVal ParamArray values() As Integer)
        For Each v As Integer In values
            w.Write(CUShort(v And &HFFFF))
        Next
    End Sub

    Private Shared Function Ascii(ByVal s As String, ByVal len As Integer) As Byte()
        Return Text.Encoding.ASCII.GetBytes(s.PadRight(len).Substring(0, len))
    End Function

    Private Shared Function GetU16BE(ByVal b As Byte(), ByVal off As Integer) As Integer
        Return (CInt(b(off)) << 8) Or b(off + 1)
    End Function

    Private Shared Function GetU32BE(ByVal b As Byte(), ByVal off As Integer) As UInteger
        Return (CUInt(b(off)) << 24) Or (CUInt(b(off + 1)) << 16) Or (CUInt(b(off + 2)) << 8) Or b(off + 3)
    End Function

    Private Shared Sub PutU32BE(ByVal b As Byte(), ByVal off As Integer, ByVal v As UInteger)
        b(off) = CByte(v >> 24) : b(off + 1) = CByte((v >> 16) And &HFF) : b(off + 2) = CByte((v >> 8) And &HFF) : b(off + 3) = CByte(v And &HFF)
    End Sub

End Class
