' Talks to a device on port 55004 by placing each command behind a 64-byte big-endian header built
' from stcDF_HEADER, then matching the reply by its "FACN" type and its sequence number. For TCP
' the connection is kept between sends and rebuilt only when the target address changes. For UDP a
' watcher thread enforces the timeout by closing the client under the blocked receive. Send-side
' and listener-side errors start as internal numbers grouped in hundreds and are folded into
' E_FLN_SETUP before they reach the caller or the event. The listener reads the target, timeout,
' sequence and command code from instance fields, so a CmdSend issued before the previous CmdRecv
' changes the values the running listener compares against.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

''' <summary>
''' 全てのリトライでエラーが発生した場合、返送するエラーコードのEenmぽ
''' </summary>
''' <remarks></remarks>
''' <summary>
''' One instance handles one device conversation at a time. Open picks UDP or TCP, CmdSend sends a
''' frame and returns, and the outcome arrives once through CmdRecv. The request details are kept in
''' shared fields that the listener thread reads.
''' </summary>
Public Class clsFLNSetupTool

    ''' <summary>
    ''' These are the codes returned by Open, Close and CmdSend and carried as EndCd in CmdRecv,
    ''' with 0 meaning success. The range folding in CmdSend and the listeners turns internal
    ''' numbers into these; for example 921 lies in 900 to 998 and becomes TIMEOUT_ERROR.
    ''' TIMEOUT_ERROR itself sits just past that range, so the folding passes it through unchanged.
    ''' </summary>
    Public Enum E_FLN_SETUP
        SYSTEM_ERROR = 1
        PARAM_ERROR = 2
        SEND_ERROR = 3
        RECV_ERROR = 4
        TIMEOUT_ERROR = 999
    End Enum

    '' SD-SDS 通信プロトコル定義 
    Const MC_PROTCOL_UDP As Integer = 0 '' 通信時はUDPプロトコルを使用する場合
    Const MC_PROTCOL_TCP As Integer = 1 '' 通信時はTCPプロトコルを使用する場合
    Const MC_FLNLINK As Integer = 2
    ''' <summary>
    ''' MC_PROTCOL_NON marks that no client is open. The constructor, Close and a rejected Open set
    ''' it, and while it holds, CmdSend refuses to send and returns PARAM_ERROR.
    ''' </summary>
    Const MC_PROTCOL_NON As Integer = 9

    ''' <summary>
    ''' Written as the first four ASCII bytes of every outgoing header. A reply must begin with the
    ''' same four bytes, or the TCP listener rejects it and the UDP listener ignores it.
    ''' </summary>
    Const MC_H_TYPE As String = "FACN"  '' ヘッダタイプ
    ''' <summary>
    ''' Every frame starts with a header of exactly this many bytes. CmdSend places the body right
    ''' after it, and the UDP listener skips datagrams shorter than this.
    ''' </summary>
    Const HEADER_LENGTH As Integer = 64    '' ヘッダ長
    ''' <summary>
    ''' The TCP reply buffer is this size plus HEADER_LENGTH, 1088 bytes in all.
    ''' </summary>
    Const DATA_LENGTH As Integer = 1024  '' 本体データ(一括取得の場合)
    ''' <summary>
    ''' ACK_HEADER_LENGTH doubles as the length of H_TYPE and of SEQ, and 5 times it gives 20, the
    ''' offset of SEQ.
    ''' </summary>
    Const ACK_HEADER_LENGTH As Integer = 4  '' 受信時のシーケンス格納位置一の位置
    ''' <summary>
    ''' Used only to reach the transaction code in UDP replies, as 16 * 2 + 8 = 40, which is the
    ''' same offset ListenerTCP reads TCD from.
    ''' </summary>
    Const ACK_DATA_LENGTH As Integer = 16  '' 受信時のシーケンス格納位置一の位置
    Const MC_PORT_UDP As Integer = 55004   '' UDP通信ポート
    ''' <summary>
    ''' Both protocols talk to the same device port, so switching Open between UDP and TCP changes
    ''' only the transport.
    ''' </summary>
    Const MC_PORT_TCP As Integer = MC_PORT_UDP

    ''' <summary>
    ''' Only one of m_UDPClient and m_TCPClient is live at a time, as chosen by m_ProtcolFlg; Close
    ''' releases the live one and sets it to Nothing.
    ''' </summary>
    Private m_UDPClient As UdpClient
    Private m_TCPClient As TcpClient
    Private m_TCPListener As TcpListener
    ''' <summary>
    ''' Stream of the current TCP connection, taken again by each Fnc_TCPSend and read by
    ''' ListenerTCP for the reply.
    ''' </summary>
    Private m_NetStream As NetworkStream
    ''' <summary>
    ''' For TCP this is the endpoint of the open connection, and Fnc_TCPSend compares it with the
    ''' new target to decide whether to reconnect. For UDP it is rebuilt on every send. Close clears
    ''' it, so the first TCP send after a reopen always connects anew.
    ''' </summary>
    Private m_RemoteIpEndPoint As System.Net.IPEndPoint
    ''' <summary>
    ''' Holds MC_PROTCOL_UDP, MC_PROTCOL_TCP or MC_PROTCOL_NON, and decides which send, listener and
    ''' close path runs.
    ''' </summary>
    Private m_ProtcolFlg As Integer


    '-------------------------------------------------------------------------------------
    '' アプリケージョン→スレッドへ渡し情報 
    '-------------------------------------------------------------------------------------
    Private m_IPAddress As IPAddress
    ''' <summary>
    ''' In milliseconds. It is applied as the TCP send and receive timeouts and as the limit
    ''' CheckTimeOut polls against for UDP.
    ''' </summary>
    Private m_Timeout As Integer
    ''' <summary>
    ''' Sequence number of the pending request. A reply is accepted only when the big-endian value
    ''' at its SEQ offset equals this.
    ''' </summary>
    Private m_MsgSeq As UInteger
    ''' <summary>
    ''' Echoed back in CmdRecv as CommandCd, so the handler knows which command the result belongs
    ''' to.
    ''' </summary>
    Private m_CommandCd As UInt16
    ''' <summary>
    ''' ListenerUDP sets this True when it finishes, which ends the polling loop in CheckTimeOut.
    ''' </summary>
    Private m_RecOKFlg As Boolean
    ''' <summary>
    ''' CheckTimeOut sets this True when the UDP wait exceeds m_Timeout. ListenerUDP checks it to
    ''' stop looping and to report 912 instead of 411.
    ''' </summary>
    Private m_TOCFlg As Boolean

    ''' <summary>
    ''' In-memory form of the 64-byte frame header. Initialize loads the fixed values, CmdSend fills
    ''' the per-request fields, and GetBytes serialises the result.
    ''' </summary>
    Private Structure stcDF_HEADER

        ''' <summary>
        ''' Stays Nothing until Initialize runs, and GetBytes needs it set in order to encode it.
        ''' </summary>
        Public H_TYPE As String                 '' データ　H_TYPE " = FACN" 
        ''' <summary>
        ''' Total frame length in bytes, header included. CmdSend sets it to 64 plus the body
        ''' length, for example 80 for a 16-byte body, and the TCP listener uses the same field of
        ''' the reply to know when the whole reply has arrived.
        ''' </summary>
        Public TFL As UInteger                  '' トータルフレンス数
        Public SA1 As Byte                      '' SA1 
        Public SA2 As Byte                      '' SA2 
        Public SA3 As Byte                      '' SA3 
        Public SNA As Byte                      '' SNA 
        Public DA1 As Byte                      '' DA1 
        Public DA2 As Byte                      '' DA2 
        Public DA3 As Byte                      '' DA3 
        ''' <summary>
        ''' CmdSend fills this with the fourth byte of the target address, for example 25 for
        ''' 192.168.0.25.
        ''' </summary>
        Public DNA As Byte                      '' DNA 
        Public V_SEQ As UInteger                '' 余裕データ
        ''' <summary>
        ''' Copied from piMsgSeq and compared with the SEQ of the reply by both listeners.
        ''' </summary>
        Public SEQ As UInteger                  '' シーケンス番号
        Public M_CTL1 As Byte                   '' 0x02; 自局制御フラグ(送信元固定)(1バイト目)
        Public M_CTL2 As Byte                   '' 0x00; 自局制御フラグ(送信元固定)(2バイト目)
        Public M_CTL3 As Byte                   '' 0x00; 自局制御フラグ(送信元固定)(3バイト目)
        Public M_CTL4 As Byte                   '' 0x00; 自局制御フラグ(送信元固定)(4バイト目)
        Public ULS As UInt16                    '' ULS
        Public M_SZ As UInt16                   '' 読込みバイト数
        ''' <summary>
        ''' Both M_SZ and M_ADD come from the optional CmdSend arguments and are 0 when the caller
        ''' omits them.
        ''' </summary>
        Public M_ADD As UInteger                '' 読込みデータ開始アドレス
        Public MFT As Byte                      '' 0; メッセージフォーマット(固定)
        Public M_RLT As Byte                    '' メッセージレート(即時応答固定)
        Public RESERVE1 As UInt16               '' 予約1(0x00,0x00固定)
        Public TCD As UInt16                    '' トランザクションコード
        Public VER As UInt16                    '' バージョン(0固定)
        Public C_ADD1 As UInt16                 '' コメント開始アドレス1(一括要求の場合0)
        Public C_SZ1 As UInt16                  '' コメントサイズ1(一括要求の場合0)
        Public C_ADD2 As UInt16                 '' コメント開始アドレス2(一括要求の場合0)
        Public C_SZ2 As UInt16                  '' コメントサイズ2(一括要求の場合0)
        Public MODE As UInt16                   '' ネットワークプロファイルインデックス (0x83固定)
        Public P_TYPE As Byte                   '' フレームタイプ  (0x80固定)
        Public PRI As Byte                      '' PRIORITY CLASS  (通常は0)
        Public CBN As Byte                      '' 回線番号 (0x1固定)
        Public TBN As Byte                      '' 1; 通信制御コントローラ番号(1固定)
        Public BSIZE As UInt16                  '' バッファサイズ(0x0固定)
        Public LKS As Byte                      '' リンク数(0x0固定)
        Public TW As Byte                       '' ウィンドウ枠サイズ
        Public RCT As UInt16                    '' 再送制御タイマ設定値

        ''' <summary>
        ''' Loads the fixed values of the header. It does not touch TFL, SNA, DNA, SEQ, M_SZ, M_ADD
        ''' or TCD, which CmdSend sets per request.
        ''' </summary>
        Public Sub Initialize()
            H_TYPE = MC_H_TYPE
            SA1 = 0
            SA2 = 1
            SA3 = 0
            DA1 = 0
            DA2 = 1
            DA3 = 0
            V_SEQ = 0
            M_CTL1 = 2
            M_CTL2 = 0
            M_CTL3 = 0
            M_CTL4 = 0
            ULS = 0
            MFT = 0
            M_RLT = 0
            RESERVE1 = 0
            VER = 0
            C_ADD1 = 0
            C_SZ1 = 0
            C_ADD2 = 0
            C_SZ2 = 0
            MODE = 131
            P_TYPE = 128
            PRI = 0
            CBN = 1
            TBN = 1
            BSIZE = 0
            LKS = 0
            TW = 0
            RCT = 0
        End Sub
        ''' <summary>
        ''' Replaces outBuffer with a new 64-byte array and copies each field in at its GDC_SP_
        ''' offset for GDC_LN_ bytes, so those constants decide the layout, not the order of the
        ''' fields in the structure. Most multi-byte fields come from BitConverter in host order and
        ''' are reversed on little-endian machines to give big-endian bytes.
        ''' </summary>
        Public Sub GetBytes(ByRef outBuffer As Byte())

            Dim tByte As Byte()

            '-----------------------------------------------------
            '' 格納用バッファ宣言(4バイト)
            '-----------------------------------------------------
            ReDim outBuffer(HEADER_LENGTH - 1)

            '-----------------------------------------------------
            '' ヘッダータイプ
            '-----------------------------------------------------
            ReDim tByte(4 - 1)
            ' ASCII encoding of "FACN" gives four bytes, one per character.
            tByte = System.Text.Encoding.ASCII.GetBytes(H_TYPE)
            Array.Copy(tByte, 0, outBuffer, GDC_SP_H_TYPE, GDC_LN_H_TYPE)
            ''-----------------------------------------------------
            '' 全体フレーム数計
            '' Intel系CPUの為、リトルエンディアン変換を行う
            '' ネットワーク上は全てビッグエンディアンの為
            '' Intel系の場合はバイト中論理順を逆転させる。
            ''-----------------------------------------------------
            ReDim tByte(4 - 1)
            ' With TFL 80 on a little-endian host, BitConverter gives 50 00 00 00 and the reversal
            ' turns it into 00 00 00 50.
            tByte = BitConverter.GetBytes(TFL)
            If BitConverter.IsLittleEndian Then
                Array.Reverse(tByte)
            End If
            Array.Copy(tByte, 0, outBuffer, GDC_SP_TFL, GDC_LN_TFL)

            '-----------------------------------------------------
            '' SA1,SA2,SA3
            '-----------------------------------------------------
            ReDim tByte(3 - 1)
            ' Single bytes need no byte-order handling; they are staged in a small array only so
            ' the same Array.Copy pattern can be used.
            tByte(0) = SA1
            tByte(1) = SA2
            tByte(2) = SA3
            Array.Copy(tByte, 0, outBuffer, GDC_SP_SA, GDC_LN_SA)

            '-----------------------------------------------------
            '' SNA
            '-----------------------------------------------------
            ReDim tByte(1 - 1)
            tByte(0) = SNA
            Array.Copy(tByte, 0, outBuffer, GDC_SP_SNA, GDC_LN_SNA)

            '-----------------------------------------------------
            '' DA1,DA2,DA3
            '-----------------------------------------------------
            ReDim tByte(3 - 1)
            tByte(0) = DA1
            tByte(1) = DA2
            tByte(2) = DA3
            Array.Copy(tByte, 0, outBuffer, GDC_SP_DA, GDC_LN_DA)

            '-----------------------------------------------------
            '' DNA
            '-----------------------------------------------------
            ReDim tByte(1 - 1)
            tByte(0) = DNA
            Array.Copy(tByte, 0, outBuffer, GDC_SP_DNA, GDC_LN_DNA)

            ''-----------------------------------------------------
            '' 余裕データ(4バイト)
            ''-----------------------------------------------------
            ReDim tByte(4 - 1)
            ' V_SEQ is copied in host byte order with no reversal. Initialize sets it to 0, so its
            ' four bytes are zero either way.
            tByte = BitConverter.GetBytes(V_SEQ)
            Array.Copy(tByte, 0, outBuffer, GDC_SP_V_SEQ, GDC_LN_V_SEQ)

            ''-----------------------------------------------------
            'SEQ   
            ''-----------------------------------------------------
            ReDim tByte(4 - 1)
            ' Reversed to big-endian, which is the order both listeners undo when they compare the
            ' reply's SEQ with m_MsgSeq.
            tByte = BitConverter.GetBytes(SEQ)
            If BitConverter.IsLittleEndian Then
                Array.Reverse(tByte)
            End If
            Array.Copy(tByte, 0, outBuffer, GDC_SP_SEQ, GDC_LN_SEQ)

            ''-----------------------------------------------------
            'M_CTL1,M_CTL2,M_CTL3,M_CTL4
            ''-----------------------------------------------------
            ReDim tByte(4 - 1)
            tByte(0) = M_CTL1
            tByte(1) = M_CTL2
            tByte(2) = M_CTL3
            tByte(3) = M_CTL4
            Array.Copy(tByte, 0, outBuffer, GDC_SP_M_CTL, GDC_LN_M_CTL)

            ''-----------------------------------------------------
            'ULS 
            ''-----------------------------------------------------
            ReDim tByte(2 - 1)
            tByte = BitConverter.GetBytes(ULS)
            If BitConverter.IsLittleEndian Then
                Array.Reverse(tByte)
            End If
            Array.Copy(tByte, 0, outBuffer, GDC_SP_ULS, GDC_LN_ULS)

            ''-----------------------------------------------------
            'M_SZ  
            ''-----------------------------------------------------
            ReDim tByte(2 - 1)
            tByte = BitConverter.GetBytes(M_SZ)
            If BitConverter.IsLittleEndian Then
                Array.Reverse(tByte)
            End If
            Array.Copy(tByte, 0, outBuffer, GDC_SP_M_SZ, GDC_LN_M_SZ)

            ''-----------------------------------------------------
            'M_ADD 
            ''-----------------------------------------------------
            ReDim tByte(4 - 1)
            tByte = BitConverter.GetBytes(M_ADD)
            If BitConverter.IsLittleEndian Then
                Array.Reverse(tByte)
            End If
            Array.Copy(tByte, 0, outBuffer, GDC_SP_M_ADD, GDC_LN_M_ADD)


            ''-----------------------------------------------------
            'MFT   
            ''-----------------------------------------------------
            ReDim tByte(1 - 1)
            tByte(0) = MFT
            Array.Copy(tByte, 0, outBuffer, GDC_SP_MFT, GDC_LN_MFT)

            ''-----------------------------------------------------
            'M_RLT  
            ''-----------------------------------------------------
            ReDim tByte(1 - 1)
            tByte(0) = M_RLT
            Array.Copy(tByte, 0, outBuffer, GDC_SP_M_RLT, GDC_LN_M_RLT)

            ''-----------------------------------------------------
            'RESERVE1  
            ''-----------------------------------------------------
            ReDim tByte(2 - 1)
            ' Copied in host byte order; Initialize sets it to 0, so both bytes are zero.
            tByte = BitConverter.GetBytes(RESERVE1)
            Array.Copy(tByte, 0, outBuffer, GDC_SP_RESERVE1, GDC_LN_RESERVE1)


            ''-----------------------------------------------------
            'TCD  
            ''-----------------------------------------------------
            ReDim tByte(2 - 1)
            ' Big-endian, the same order the listeners use when they read a reply's TCD.
            tByte = BitConverter.GetBytes(TCD)
            If BitConverter.IsLittleEndian Then
                Array.Reverse(tByte)
            End If
            Array.Copy(tByte, 0, outBuffer, GDC_SP_TCD, GDC_LN_TCD)
            ''-----------------------------------------------------
            'VER   
            ''-----------------------------------------------------
            ReDim tByte(2 - 1)
            tByte = BitConverter.GetBytes(VER)
            If BitConverter.IsLittleEndian Then
                Array.Reverse(tByte)
            End If
            Array.Copy(tByte, 0, outBuffer, GDC_SP_VER, GDC_LN_VER)
            ''-----------------------------------------------------
            'C_ADD1
            ''-----------------------------------------------------
            ReDim tByte(2 - 1)
            tByte = BitConverter.GetBytes(C_ADD1)
            If BitConverter.IsLittleEndian Then
                Array.Reverse(tByte)
            End If
            Array.Copy(tByte, 0, outBuffer, GDC_SP_C_ADD1, GDC_LN_C_ADD1)
            ''-----------------------------------------------------
            'C_SZ1
            ''-----------------------------------------------------
            ReDim tByte(2 - 1)
            tByte = BitConverter.GetBytes(C_SZ1)
            If BitConverter.IsLittleEndian Then
                Array.Reverse(tByte)
            End If
            Array.Copy(tByte, 0, outBuffer, GDC_SP_C_SZ1, GDC_LN_C_SZ1)
            ''-----------------------------------------------------
            'C_ADD2
            ''-----------------------------------------------------
            ReDim tByte(2 - 1)
            tByte = BitConverter.GetBytes(C_ADD2)
            If BitConverter.IsLittleEndian Then
                Array.Reverse(tByte)
            End If
            Array.Copy(tByte, 0, outBuffer, GDC_SP_C_ADD2, GDC_LN_C_ADD2)

            ''-----------------------------------------------------
            'C_SZ2
            ''-----------------------------------------------------
            ReDim tByte(2 - 1)
            tByte = BitConverter.GetBytes(C_SZ2)
            If BitConverter.IsLittleEndian Then
                Array.Reverse(tByte)
            End If
            Array.Copy(tByte, 0, outBuffer, GDC_SP_C_SZ2, GDC_LN_C_SZ2)

            ''-----------------------------------------------------
            'MODE
            ''-----------------------------------------------------
            ReDim tByte(2 - 1)
            ' Copied in host byte order without reversal, so on a little-endian machine the value
            ' 131 lands as 0x83 followed by 0x00.
            tByte = BitConverter.GetBytes(MODE)
            Array.Copy(tByte, 0, outBuffer, GDC_SP_MODE, GDC_LN_MODE)
            ''-----------------------------------------------------
            'P_TYPE
            ''-----------------------------------------------------
            ReDim tByte(1 - 1)
            tByte(0) = P_TYPE
            Array.Copy(tByte, 0, outBuffer, GDC_SP_P_TYPE, GDC_LN_P_TYPE)
            ''-----------------------------------------------------
            'PRI 
            ''-----------------------------------------------------
            ReDim tByte(1 - 1)
            tByte(0) = PRI
            Array.Copy(tByte, 0, outBuffer, GDC_SP_PRI, GDC_LN_PRI)
            ''-----------------------------------------------------
            'CBN    
            ''-----------------------------------------------------
            ReDim tByte(1 - 1)
            tByte(0) = CBN
            Array.Copy(tByte, 0, outBuffer, GDC_SP_CBN, GDC_LN_CBN)
            ''-----------------------------------------------------
            'TBN     
            ''-----------------------------------------------------
            ReDim tByte(1 - 1)
            tByte(0) = TBN
            Array.Copy(tByte, 0, outBuffer, GDC_SP_TBN, GDC_LN_TBN)
            ''-----------------------------------------------------
            'BSIZE    
            ''-----------------------------------------------------
            ReDim tByte(2 - 1)
            tByte = BitConverter.GetBytes(BSIZE)
            If BitConverter.IsLittleEndian Then
                Array.Reverse(tByte)
            End If
            Array.Copy(tByte, 0, outBuffer, GDC_SP_BSIZE, GDC_LN_BSIZE)

            ''-----------------------------------------------------
            'LKS
            ''-----------------------------------------------------
            ReDim tByte(1 - 1)
            tByte(0) = LKS
            Array.Copy(tByte, 0, outBuffer, GDC_SP_LKS, GDC_LN_LKS)

            ''-----------------------------------------------------
            'TW
            ''-----------------------------------------------------
            ReDim tByte(1 - 1)
            tByte(0) = TW
            Array.Copy(tByte, 0, outBuffer, GDC_SP_TW, GDC_LN_TW)

            ''-----------------------------------------------------
            'RCT   
            ''-----------------------------------------------------
            ReDim tByte(2 - 1)
            tByte = BitConverter.GetBytes(RCT)
            If BitConverter.IsLittleEndian Then
                Array.Reverse(tByte)
            End If
            Array.Copy(tByte, 0, outBuffer, GDC_SP_RCT, GDC_LN_RCT)

        End Sub

    End Structure


    '-------------------------------------------------------------------------------------
    '' コンストラクタ 
    '-------------------------------------------------------------------------------------
    Public Sub New()
        ' Starting at MC_PROTCOL_NON tells Open there is no earlier client to close. It also makes
        ' CmdSend fail with PARAM_ERROR until an Open succeeds.
        m_ProtcolFlg = MC_PROTCOL_NON
    End Sub

    '-------------------------------------------------------------------------------------
    '' メソッド : 通信オープン
    '-------------------------------------------------------------------------------------
    Public Function Open(ByVal iProtcol As Integer) As Integer
        ' Returns 0 on success. An open client of either kind is closed first; if that Close
        ' fails, no new client is created and Close's code is returned.
        Open = 0
        Try
            Select Case iProtcol
                Case MC_PROTCOL_UDP
                    '----------------------------------------------------------------------------------------
                    '' メンバがnull値か判定　nullなら初期化
                    '----------------------------------------------------------------------------------------
                    If Me.m_ProtcolFlg <> MC_PROTCOL_NON Then
                        Open = Me.Close
                    End If
                    If Open = 0 Then
                        '----------------------------------------------------------------------------------------
                        '' 煤、9でなければエラーを返す 
                        '----------------------------------------------------------------------------------------
                        m_UDPClient = New UdpClient()
                        Me.m_ProtcolFlg = MC_PROTCOL_UDP
                    End If

                Case MC_PROTCOL_TCP
                    If Me.m_ProtcolFlg <> MC_PROTCOL_NON Then
                        Open = Me.Close
                    End If
                    If Open = 0 Then
                        '' マウント
                        m_TCPClient = New TcpClient()
                        Me.m_ProtcolFlg = MC_PROTCOL_TCP

                    End If

                ' Any other protocol value, including MC_PROTCOL_NON itself, is rejected with
                ' PARAM_ERROR. The instance is then marked as having no protocol, so CmdSend
                ' refuses to send until a valid Open.
                Case Else
                    Open = E_FLN_SETUP.PARAM_ERROR
                    Me.m_ProtcolFlg = MC_PROTCOL_NON

            End Select
        Catch ex As Exception
            ' The UdpClient and TcpClient constructors create a socket and can throw. Such a
            ' failure gives SYSTEM_ERROR, and m_ProtcolFlg keeps whatever value it had before the
            ' failing step.
            Open = E_FLN_SETUP.SYSTEM_ERROR
        End Try
    End Function

    '-------------------------------------------------------------------------------------
    '' メソッド : 通信クローズ
    '-------------------------------------------------------------------------------------
    Public Function Close() As Integer
        ' Returns 0 after releasing the live client, or SYSTEM_ERROR when nothing was open or
        ' releasing it threw. Besides Open, CheckTimeOut calls this on its own thread to break a
        ' blocked UDP Receive, so after a UDP timeout the instance needs Open again before the
        ' next CmdSend.
        Close = 0
        Try

            Select Case Me.m_ProtcolFlg

                Case MC_PROTCOL_UDP
                    m_UDPClient.Close()   '' コネクション開放
                    m_UDPClient = Nothing '' マウント解除
                    Me.m_RemoteIpEndPoint = Nothing '' マウント解除
                    Me.m_ProtcolFlg = MC_PROTCOL_NON

                Case MC_PROTCOL_TCP
                    m_TCPClient.Close()   '' コネクション開放
                    m_TCPClient = Nothing '' マウント解除
                    '' ネットワークストリームのマウント解除 
                    If Not IsNothing(m_NetStream) Then
                        m_NetStream.Close()
                        m_NetStream = Nothing '' マウント解除
                    End If
                    Me.m_RemoteIpEndPoint = Nothing '' マウント解除
                    Me.m_ProtcolFlg = MC_PROTCOL_NON

                ' Closing with no open client counts as an error, but the flag is still left at
                ' MC_PROTCOL_NON.
                Case Else
                    Close = E_FLN_SETUP.SYSTEM_ERROR
                    Me.m_ProtcolFlg = MC_PROTCOL_NON

            End Select

        Catch ex As Exception
            Close = E_FLN_SETUP.SYSTEM_ERROR
        End Try

    End Function

    '-------------------------------------------------------------------------------------
    '' メソッド : コマンド送信
    '  戻り値 : 0           -> 正常終了
    '           0以外       -> 異常終了
    '-------------------------------------------------------------------------------------
    Public Function CmdSend(ByVal pIpAddr As String, _
                            ByVal piCommandCd As UInt16, _
                            ByVal piTimeOut As Integer, _
                            ByVal piSendLength As Integer, _
                            ByVal pbySendData() As Byte, _
                            ByVal piMsgSeq As UInteger, _
                            Optional ByVal piVarAddress As UInteger = 0, _
                            Optional ByVal piVarSize As UInt16 = 0) As Integer

        ' Returns 0 once the frame has been sent and a listener thread started; the device's
        ' answer, or a timeout, arrives later through CmdRecv. A nonzero return means no listener
        ' was started, so no CmdRecv follows it.
        CmdSend = 0
        Dim pstcHeader As stcDF_HEADER = New stcDF_HEADER
        Dim i As Integer
        Dim strHexData As String = String.Empty
        Dim strTemp As String = String.Empty
        Dim hedData() As Byte = New Byte(HEADER_LENGTH - 1) {}
        ' Sized for the header plus the body; with piSendLength 16 it holds 80 bytes.
        Dim dataToSend() As Byte = New Byte(HEADER_LENGTH + piSendLength - 1) {}

        Try

            '-------------------------------------------------------------------------------------
            '' パラミターセット 
            '' IP
            '' コマンドコード
            '' タイムアウト
            '-------------------------------------------------------------------------------------
            Me.m_IPAddress = System.Net.IPAddress.Parse(pIpAddr)
            Me.m_Timeout = piTimeOut
            Me.m_MsgSeq = piMsgSeq
            Me.m_CommandCd = piCommandCd

            '-------------------------------------------------------------------------------------
            '' 送信データの作成 
            '-------------------------------------------------------------------------------------
            If CmdSend = 0 Then

                pstcHeader.Initialize()
                ' For example a 16-byte body gives 64 + 16 = 80.
                pstcHeader.TFL = Convert.ToUInt32(HEADER_LENGTH + piSendLength)
                pstcHeader.SNA = 0
                ' GetAddressBytes returns the address bytes in order, so index 3 is the last part
                ' of an IPv4 address.
                pstcHeader.DNA = Me.m_IPAddress.GetAddressBytes()(3)

                '' メモリーアドレス、メモリーサイズにデータがセットされている場合メモリーアドレスのセット
                pstcHeader.M_SZ = Convert.ToUInt16(piVarSize)
                pstcHeader.M_ADD = Convert.ToUInt32(piVarAddress)

                pstcHeader.SEQ = Convert.ToUInt32(piMsgSeq)
                pstcHeader.TCD = Convert.ToUInt16(piCommandCd)
                ' GetBytes replaces hedData with its own 64-byte array.
                pstcHeader.GetBytes(hedData)

                '' ヘッダーデータ + 本体データ
                Array.Copy(hedData, 0, dataToSend, 0, HEADER_LENGTH)
                '' 本体データがある場合には 
                If Not IsNothing(pbySendData) Then
                    Array.Copy(pbySendData, 0, dataToSend, HEADER_LENGTH, piSendLength)
                End If
                'デバッグ時のみ

                For i = 0 To dataToSend.Length - 1
                    strTemp = Hex(dataToSend(i))
                    If strTemp.Length = 1 Then
                        strTemp = "0" + strTemp
                    End If
                    strHexData += strTemp
                Next
            End If

            '-------------------------------------------------------------------------------------
            '' 通信プロトコル区分によって送信関数の開始 
            '-------------------------------------------------------------------------------------
            If CmdSend = 0 Then
                ' The send functions return internal numbers, for example 311 from UDP or 921 from
                ' TCP, which the Finally block folds.
                Select Case Me.m_ProtcolFlg

                    Case MC_PROTCOL_UDP
                        CmdSend = Fnc_UDPSend(dataToSend)

                    Case MC_PROTCOL_TCP
                        CmdSend = Fnc_TCPSend(dataToSend)
                    ' Reached when Open has not succeeded, or when a UDP timeout has closed the
                    ' client.
                    Case MC_PROTCOL_NON
                        CmdSend = E_FLN_SETUP.PARAM_ERROR
                    Case Else
                End Select

            End If

            ' The listener starts only after a successful send, so a failed send produces a return
            ' code but no CmdRecv event.
            If CmdSend = 0 Then
                Select Case Me.m_ProtcolFlg
                    Case MC_PROTCOL_UDP
                        ''-------------------------------------------------------------------------------------
                        '' 受信データを受信する
                        ''-------------------------------------------------------------------------------------
                        ListenerThread = Nothing
                        ListenerThread = New Thread(New ThreadStart(AddressOf Me.ListenerUDP))
                        ListenerThread.IsBackground = True

                        ListenerThread.Start()

                    Case MC_PROTCOL_TCP
                        ''-------------------------------------------------------------------------------------
                        '' 受信データを受信する
                        ''-------------------------------------------------------------------------------------
                        ListenerThread = Nothing
                        ListenerThread = New Thread(New ThreadStart(AddressOf Me.ListenerTCP))
                        ListenerThread.IsBackground = True
                        ListenerThread.Start()
                    Case MC_PROTCOL_NON
                        CmdSend = E_FLN_SETUP.PARAM_ERROR
                    Case Else
                End Select
            End If


        Catch ex1 As ArgumentNullException
            CmdSend = E_FLN_SETUP.PARAM_ERROR
        Catch ex2 As FormatException
            CmdSend = E_FLN_SETUP.PARAM_ERROR
        Catch ex As Exception
            CmdSend = E_FLN_SETUP.SYSTEM_ERROR
        Finally
            ' Folds internal numbers into E_FLN_SETUP: 1xx to SYSTEM_ERROR, 2xx to PARAM_ERROR,
            ' 3xx to SEND_ERROR, 4xx to RECV_ERROR, and 900 to 998 to TIMEOUT_ERROR. Values
            ' already in E_FLN_SETUP, like the PARAM_ERROR 2 set directly above, fall to Case Else
            ' unchanged. For example a refused TCP connect returns 921, and the caller sees 999.
            If CmdSend <> 0 Then
                Select Case CmdSend

                    Case 100 To 199
                        CmdSend = E_FLN_SETUP.SYSTEM_ERROR
                    Case 200 To 299
                        CmdSend = E_FLN_SETUP.PARAM_ERROR
                    Case 300 To 399
                        CmdSend = E_FLN_SETUP.SEND_ERROR
                    Case 400 To 499
                        CmdSend = E_FLN_SETUP.RECV_ERROR
                    Case 900 To 998
                        CmdSend = E_FLN_SETUP.TIMEOUT_ERROR
                    Case Else

                End Select
            End If
        End Try
    End Function

    '-------------------------------------------------------------------------------------
    '' 関数宣言
    '-------------------------------------------------------------------------------------
    Private Function Fnc_TCPSend(ByVal pSendData As Byte()) As Integer

        ' Connects if needed and writes the frame. It returns 0, or an internal number: 2xx for
        ' bad arguments, 321 or 322 when the connection or stream is unusable, 921 for socket
        ' errors, and 1xx for anything else. The connection is reused across sends to the same
        ' address and rebuilt when the target changes.
        Dim rtnNo As Integer = 0
        Dim execNo As Integer = 0
        Dim eTcpCon As Boolean
        Dim i As Integer = 0
        Dim sendByte As Integer = 0
        ' eTcpCon becomes True when the target endpoint was just created or changed, which forces
        ' a fresh connection even if the client is already connected.
        eTcpCon = False
        '-------------------------------------------------------------------------------------
        '' IPAddress
        '' ポート番号にて接続を行う
        '-------------------------------------------------------------------------------------
        If rtnNo = 0 Then
            Try
                '' NRE
                If IsNothing(pSendData) Then
                    Throw New ArgumentNullException
                End If

                '' Nothingかつポート55004のみ
                If IsNothing(Me.m_RemoteIpEndPoint) Then
                    Me.m_RemoteIpEndPoint = New System.Net.IPEndPoint(Me.m_IPAddress, MC_PORT_TCP)
                    eTcpCon = True

                Else
                    '' 違うIPAddressの場合Nothingかつ初期化
                    If Not (Me.m_RemoteIpEndPoint.Address.Equals(Me.m_IPAddress) And Me.m_RemoteIpEndPoint.Port.Equals(MC_PORT_TCP)) Then
                        Me.m_RemoteIpEndPoint = Nothing
                        Me.m_RemoteIpEndPoint = New System.Net.IPEndPoint(Me.m_IPAddress, MC_PORT_TCP)
                        eTcpCon = True
                    End If

                End If
                '-------------------------------------------------------------------------------------
                '' 3,送信タイムアウトの設定(0は無期限待ち)
                '' 4,受信タイムアウトの設定(0は無期限待ち)
                '-------------------------------------------------------------------------------------
                Me.m_TCPClient.SendTimeout = Me.m_Timeout
                Me.m_TCPClient.ReceiveTimeout = Me.m_Timeout

                '-------------------------------------------------------------------------------------
                '' 接続
                '-------------------------------------------------------------------------------------
                If Not Me.m_TCPClient.Connected Then  '' まだ接続がない場合
                    Me.m_TCPClient.Connect(Me.m_RemoteIpEndPoint)
                Else '' TCPコネクションがある場合、IPとホスト名が違う場合
                    If eTcpCon = True Then
                        ' A connected client cannot connect again, so a new one is made for the
                        ' new device.
                        Me.m_TCPClient.Close()
                        Me.m_TCPClient = New TcpClient() With {.SendTimeout = Me.m_Timeout, .ReceiveTimeout = Me.m_Timeout}
                        Me.m_TCPClient.Connect(Me.m_RemoteIpEndPoint)
                    End If
                End If
                '' コネクションが確立されていない場合エラーを返す 
                If Not Me.m_TCPClient.Connected Then
                    ' If the client still reports no connection, 321 is returned, which CmdSend
                    ' folds to SEND_ERROR.
                    Throw New TCPConErrException(321, "")
                End If
                '-------------------------------------------------------------------------------------
                '' 5,データ格納用ストリームオブジェクト宣言
                '-------------------------------------------------------------------------------------
                Me.m_NetStream = Me.m_TCPClient.GetStream()

            Catch ex1 As TCPConErrException
                rtnNo = ex1.OrgResult
            Catch ex2 As ArgumentNullException
                rtnNo = 221
            Catch ex3 As ArgumentOutOfRangeException
                rtnNo = 222
            Catch ex4 As SocketException
                ' Connection refusal or failure lands here, so a refused connect reaches the
                ' caller as TIMEOUT_ERROR.
                rtnNo = 921
            Catch ex5 As ObjectDisposedException
                rtnNo = 122
            Catch ex6 As Exception
                rtnNo = 129
            End Try
        End If
        '-------------------------------------------------------------------------------------
        '' データ送信
        '' NetworkStreamを引数にする場合：  
        '' Try～Catch  - ObjectDisposedException
        '' NetworkStreamを使用したデータ書込み
        '-------------------------------------------------------------------------------------
        If rtnNo = 0 Then
            Try
                '' 書込み権限が有る
                If Me.m_NetStream.CanWrite Then
                    ' The whole frame is written in one call. A write timeout or a closed stream
                    ' has no case of its own here and becomes 129, which CmdSend folds to
                    ' SYSTEM_ERROR.
                    Me.m_NetStream.Write(pSendData, 0, pSendData.Length)
                Else
                    Throw New TCPWriteErrException(322, "")
                End If
            Catch ex1 As TCPWriteErrException
                rtnNo = ex1.OrgResult
            Catch ex2 As SocketException
                rtnNo = 921
            Catch ex As Exception
                rtnNo = 129
            End Try
        End If
        Return rtnNo
    End Function

    '-------------------------------------------------------------------------------------
    '' 処理内容 :<FLNサーバ>
    '' キューに受信処理を登録する 
    '-------------------------------------------------------------------------------------
    Private Sub ListenerTCP()

        ' Runs on ListenerThread after a TCP send. It reads the reply into a 1088-byte buffer,
        ' checks its H_TYPE, SEQ and TFL, and raises CmdRecv once, with the first TFL bytes as
        ' RspData or with RspData Nothing and an error code. When ReceiveTimeout expires, Read
        ' throws IOException, which becomes 922 and reaches the handler as TIMEOUT_ERROR.
        Dim arrResponseBuffer(DATA_LENGTH + (HEADER_LENGTH) - 1) As Byte
        Dim tmpRecvResponseBuffer() As Byte = Nothing
        Dim tmpRecvBuffer() As Byte = Nothing
        Dim bufPointer() As Byte = Nothing
        Dim rtnNo As Integer = 0
        Dim i As Integer = 0
        Dim reErrCd As Integer = 0
        Dim recvID As UInteger = 0
        Dim iTcd As Integer
        Dim strTmp As String = String.Empty
        Dim msgLength As Integer = 0

        '-------------------------------------------------------------------------------------
        '' 2,送受信タイムアウト設定
        '-------------------------------------------------------------------------------------
        Me.m_TCPClient.SendTimeout = Me.m_Timeout
        Me.m_TCPClient.ReceiveTimeout = Me.m_Timeout

        Try
            '-------------------------------------------------------------------------------------
            '' データストリームがNothing以外かつ読込み権限がある場合、読込み
            '-------------------------------------------------------------------------------------
            If Not IsNothing(Me.m_NetStream) Then
                If Me.m_NetStream.CanRead Then

                    '-------------------------------------------------------------------------------------
                    '' データが全て取り出せないかもしれないため
                    '' 繰返し受信する
                    '-------------------------------------------------------------------------------------
                    i = 0 '' オフセット   
                    ' Each Read appends at offset i. The loop stops when a Read returns 0, or when
                    ' no more data is waiting and both the TFL field and the TFL bytes have
                    ' arrived. For example, a reply with TFL 80 that arrives as 30 and then 50
                    ' bytes keeps reading after 30 because 30 < 80, and stops at 80 once nothing
                    ' more is waiting.
                    Do
                        ''　データそのものを受信する
                        reErrCd = Me.m_NetStream.Read(arrResponseBuffer, i, arrResponseBuffer.Length - i)
                        If reErrCd > 0 Then '' 受信が1以上ならば
                            i += reErrCd '' 増やす
                        End If

                    ' A reply that comes in parts is read on until the TFL at offset 4 has arrived.
                    Loop While reErrCd > 0 AndAlso (Me.m_NetStream.DataAvailable OrElse i < GDC_SP_TFL + GDC_LN_TFL OrElse i < System.Net.IPAddress.NetworkToHostOrder(BitConverter.ToInt32(arrResponseBuffer, GDC_SP_TFL))) '' クライアント側の送信が終了するまで繰り返す
                Else
                    '' 読込み権限がない 
                    Throw New TCPReadErrException(421, "")
                End If


                '' 本データからメッセージシーケンスを切り出し 
                ReDim tmpRecvBuffer(ACK_HEADER_LENGTH - 1)
                ' Any mismatch in the four-byte type, the sequence number or the declared length
                ' throws 421, which is reported as RECV_ERROR.
                Array.Copy(arrResponseBuffer, 0, tmpRecvBuffer, 0, ACK_HEADER_LENGTH)
                '--------------------------------------------------------
                '' H_TYPEのチェック
                '--------------------------------------------------------
                '' デバイスからのレスポンスではない場合エラーを返す
                strTmp = System.Text.Encoding.ASCII.GetString(tmpRecvBuffer, 0, ACK_HEADER_LENGTH)
                If strTmp = MC_H_TYPE Then

                    '--------------------------------------------------------
                    '' レスポンスシーケンスのチェック
                    '--------------------------------------------------------
                    '' 本データからレスポンスシーケンスを切り出し 
                    ReDim tmpRecvBuffer(3)
                    ' Read big-endian, mirroring how GetBytes wrote SEQ, so a reply to sequence 7
                    ' carries 00 00 00 07 here.
                    Array.Copy(arrResponseBuffer, 4 * 5, tmpRecvBuffer, 0, 4)
                    '' リトルエンディアンの場合逆転 
                    If BitConverter.IsLittleEndian Then
                        Array.Reverse(tmpRecvBuffer)
                    End If
                    '' 整数に変換しレスポンスシーケンスとして取得 
                    recvID = BitConverter.ToUInt32(tmpRecvBuffer, 0)

                    '' シーケンス番号が異なっている場合エラーを返す
                    If recvID = Me.m_MsgSeq Then

                        '--------------------------------------------------------
                        '' 実情報データがある場合、データ領域のメッセージ数を取得する
                        '--------------------------------------------------------
                        ReDim tmpRecvBuffer(3)
                        ' TFL at offset 4 gives the reply's declared length.
                        Array.Copy(arrResponseBuffer, 4, tmpRecvBuffer, 0, 4)
                        If BitConverter.IsLittleEndian Then
                            Array.Reverse(tmpRecvBuffer)
                        End If
                        msgLength = BitConverter.ToInt32(tmpRecvBuffer, 0)
                        ' The declared length must be positive and fully received. For example,
                        ' TFL 80 with 100 bytes read hands over bytes 0 to 79, while TFL 120 with
                        ' 100 bytes read is rejected with 421.
                        If msgLength > 0 AndAlso msgLength <= i Then

                            '' 受信データをまるごとアプリに渡す
                            ReDim tmpRecvResponseBuffer(msgLength - 1)
                            Array.Copy(arrResponseBuffer, 0, tmpRecvResponseBuffer, 0, msgLength)

                            '--------------------------------------------------------
                            '' トランザクションコード
                            '--------------------------------------------------------
                            ReDim tmpRecvBuffer(1)
                            ' The transaction code at offset 40 is read big-endian into iTcd. It
                            ' is not copied into the event args; a handler finds it inside
                            ' RspData.
                            Array.Copy(arrResponseBuffer, 40, tmpRecvBuffer, 0, 2)
                            If BitConverter.IsLittleEndian Then
                                Array.Reverse(tmpRecvBuffer)
                            End If

                            iTcd = BitConverter.ToUInt16(tmpRecvBuffer, 0)

                        Else
                            Throw New TCPReadErrException(421, "")
                        End If
                    Else
                        Throw New TCPReadErrException(421, "")
                    End If
                Else
                    Throw New TCPReadErrException(421, "")
                End If
            Else
                Throw New TCPReadErrException(421, "")
            End If

        Catch ex1 As IOException
            ' Read timeouts and dropped connections surface as IOException, and 922 folds to
            ' TIMEOUT_ERROR.
            rtnNo = 922
        Catch ex4 As TCPReadErrException
            rtnNo = ex4.OrgResult
        Catch ex5 As ObjectDisposedException
            rtnNo = 922
        Catch ex6 As SocketException
            rtnNo = 921
        Catch ex2 As Exception
            rtnNo = 129
        Finally

            ' Same folding as in CmdSend; after it, EndCd is 0 or an E_FLN_SETUP value.
            If rtnNo <> 0 Then
                Select Case rtnNo

                    Case 100 To 199
                        rtnNo = E_FLN_SETUP.SYSTEM_ERROR
                    Case 200 To 299
                        rtnNo = E_FLN_SETUP.PARAM_ERROR
                    Case 300 To 399
                        rtnNo = E_FLN_SETUP.SEND_ERROR
                    Case 400 To 499
                        rtnNo = E_FLN_SETUP.RECV_ERROR
                    Case 900 To 998
                        rtnNo = E_FLN_SETUP.TIMEOUT_ERROR
                    Case Else
                End Select

            End If
            '-------------------------------------------------------------------------------------
            '' 処理内容 : フロー層へ受信結果を通知
            '-------------------------------------------------------------------------------------
            m_CmdRecvEventArgs = New CmdRecvEventArgs
            With m_CmdRecvEventArgs
                .CommandCd = m_CommandCd
                .EndCd = rtnNo
                .IpAddr = m_IPAddress.ToString
                If Not IsNothing(tmpRecvResponseBuffer) Then
                    .RspData = tmpRecvResponseBuffer
                Else
                    .RspData = Nothing
                End If
            End With
            RaiseEvent CmdRecv(Me, m_CmdRecvEventArgs)
        End Try
    End Sub

    '-------------------------------------------------------------------------------------
    '' 関数宣言
    '-------------------------------------------------------------------------------------
    Private Function Fnc_UDPSend(ByVal pSendData As Byte()) As Integer

        ' Connects the UDP client to the device port and sends the frame as a single datagram. It
        ' returns 0, or an internal number where 3xx means the send failed, 2xx means bad
        ' arguments, and 1xx means a disposed client or any other error. A UDP Connect only fixes
        ' the default destination, so no handshake happens and an absent device is not noticed
        ' here.
        Dim rtnNo As Integer = 0
        Dim iLen As Integer = 0

        Try
            '-------------------------------------------------------------------------------------
            '' NRE
            '-------------------------------------------------------------------------------------
            If IsNothing(pSendData) Then
                Throw New ArgumentNullException
            End If

            '-------------------------------------------------------------------------------------
            '' 送信データの設定
            '-------------------------------------------------------------------------------------
            '' 宛先の設定
            Me.m_RemoteIpEndPoint = New System.Net.IPEndPoint(Me.m_IPAddress, MC_PORT_UDP)
            '-------------------------------------------------------------------------------------
            '' 送信ソケットの作成
            '-------------------------------------------------------------------------------------
            Me.m_UDPClient.Connect(Me.m_RemoteIpEndPoint)

            '-------------------------------------------------------------------------------------
            '' 実送信処理
            '-------------------------------------------------------------------------------------
            iLen = m_UDPClient.Send(pSendData, pSendData.Length)
            If iLen <> pSendData.Length Then
                Throw New UdpSendErrException(311, pSendData.ToString)
            End If

        Catch ex1 As UdpSendErrException
            rtnNo = ex1.OrgResult
        Catch ex2 As ObjectDisposedException
            ' 111 folds to SYSTEM_ERROR.
            rtnNo = 111
        Catch ex3 As ArgumentNullException
            rtnNo = 211
        Catch ex4 As ArgumentOutOfRangeException
            rtnNo = 212
        Catch ex5 As SocketException
            rtnNo = 311 ''電線抜けなどもあるため
        Catch ex6 As InvalidOperationException
            rtnNo = 311
        Catch ex As Exception
            rtnNo = 119
        End Try
        Return rtnNo
    End Function

    '-------------------------------------------------------------------------------------
    '' 処理内容 :<FLNサーバ>
    '' ポート
    '' アドレスの登録を開始する 
    '-------------------------------------------------------------------------------------
    Private Sub ListenerUDP()

        ' Runs on ListenerThread after a UDP send and waits for the matching datagram while
        ' CheckTimeOut, started on ReceiveThread, watches the clock. Datagrams from another
        ' address, shorter than 64 bytes, without "FACN" or carrying another SEQ are ignored, and
        ' the wait continues. On timeout, CheckTimeOut closes the client, which breaks the
        ' blocking Receive with an exception reported as 912 and folded to TIMEOUT_ERROR. CmdRecv
        ' is raised once at the end.
        Dim rtnNo As Integer = 0
        Dim reErrCd As Integer = 0
        Dim recvID As UInteger = 0
        Dim remoteEP As IPEndPoint   '' 宛先

        Dim strTmp As String = String.Empty
        Dim tmpRecvBuffer1() As Byte
        Dim tmpRecvBuffer() As Byte '' 受信後の届いたレスポンスチェック用オブジェクト
        tmpRecvBuffer = Nothing

        Try
            '-------------------------------------------------------------------------------------
            '' 受信アドレスとポート設定
            '-------------------------------------------------------------------------------------
            remoteEP = New IPEndPoint(IPAddress.Any, 0) '' IPアドレスからのデータのみ受信
            ' Both flags are cleared before the watcher starts, so a result left from the previous
            ' command cannot end this wait early.
            Me.m_RecOKFlg = False
            Me.m_TOCFlg = False
            Me.ReceiveThread = Nothing
            Me.ReceiveThread = New Thread(New ThreadStart(AddressOf Me.CheckTimeOut))
            Me.ReceiveThread.IsBackground = True
            Me.ReceiveThread.Start()

            ' m_TOCFlg is seen only between datagrams. While Receive blocks, it is the Close in
            ' CheckTimeOut that ends the wait.
            While Me.m_TOCFlg = False

                tmpRecvBuffer = Nothing
                '' 受信動作　この中でブロック
                tmpRecvBuffer = m_UDPClient.Receive(remoteEP)

                ' Only the address is compared; the source port is not checked.
                If remoteEP.Address.Equals(Me.m_IPAddress) Then
                    If tmpRecvBuffer.Length >= HEADER_LENGTH Then
                        ReDim tmpRecvBuffer1(ACK_HEADER_LENGTH - 1)
                        Array.Copy(tmpRecvBuffer, 0, tmpRecvBuffer1, 0, ACK_HEADER_LENGTH)

                        strTmp = System.Text.Encoding.ASCII.GetString(tmpRecvBuffer1, 0, ACK_HEADER_LENGTH)
                        If strTmp = MC_H_TYPE Then
                            ReDim tmpRecvBuffer1(3)
                            '' 本データからレスポンスシーケンスを切り出し 
                            Array.Copy(tmpRecvBuffer, 5 * ACK_HEADER_LENGTH, tmpRecvBuffer1, 0, ACK_HEADER_LENGTH)
                            '' リトルエンディアンの場合逆転 
                            If BitConverter.IsLittleEndian Then
                                Array.Reverse(tmpRecvBuffer1)
                            End If
                            '' 整数に変換しレスポンスシーケンスとして取得 
                            recvID = BitConverter.ToUInt32(tmpRecvBuffer1, 0)
                            '' シーケンス番号が異なっている場合エラーを返す
                            If recvID = Me.m_MsgSeq Then
                                ' Setting this flag makes CheckTimeOut stop polling on its next 10
                                ' ms cycle.
                                Me.m_RecOKFlg = True
                                Exit While
                            End If
                        End If
                    End If

                End If

            End While
            '-------------------------------------------------------------------------------------
            '' 例外
            '-------------------------------------------------------------------------------------
            If Me.m_TOCFlg = True Then
                ' Reached when the flag was set between datagrams; 912 folds to TIMEOUT_ERROR.
                Throw New UdpRecErrException(912, "")
            End If


            '--------------------------------------------------------
            '' トランザクションコード
            '--------------------------------------------------------
            ReDim tmpRecvBuffer1(1)
            ' Offset 16 * 2 + 8 = 40 is the same TCD position ListenerTCP reads. The value is kept
            ' only in reErrCd, and RspData still carries the whole datagram rather than being
            ' trimmed to TFL as in the TCP path.
            Array.Copy(tmpRecvBuffer, ACK_DATA_LENGTH * 2 + 8, tmpRecvBuffer1, 0, 2)
            If BitConverter.IsLittleEndian Then
                Array.Reverse(tmpRecvBuffer1)
            End If
            reErrCd = BitConverter.ToUInt16(tmpRecvBuffer1, 0)

        Catch ex1 As UdpRecErrException
            rtnNo = ex1.OrgResult
        Catch ex2 As ObjectDisposedException
            ' Closing the client from CheckTimeOut disposes it. The flag tells a timeout (912,
            ' TIMEOUT_ERROR) apart from any other receive failure (411, RECV_ERROR).
            If Me.m_TOCFlg = True Then
                rtnNo = 912
            Else
                rtnNo = 411
            End If
        Catch ex3 As SocketException
            ' A Receive interrupted by the close can also surface as SocketException, so the same
            ' flag test applies.
            If Me.m_TOCFlg = True Then
                rtnNo = 912
            Else
                rtnNo = 411
            End If
        Catch ex4 As Exception
            rtnNo = 119
        Finally
            ' Set in every outcome of the Try, so the watcher thread leaves its loop even after an
            ' error.
            Me.m_RecOKFlg = True
            '-------------------------------------------------------------------------------------
            '' 共通エラー定義に丸める
            '-------------------------------------------------------------------------------------
            If rtnNo <> 0 Then
                Select Case rtnNo

                    Case 100 To 199
                        rtnNo = E_FLN_SETUP.SYSTEM_ERROR
                    Case 200 To 299
                        rtnNo = E_FLN_SETUP.PARAM_ERROR
                    Case 300 To 399
                        rtnNo = E_FLN_SETUP.SEND_ERROR
                    Case 400 To 499
                        rtnNo = E_FLN_SETUP.RECV_ERROR
                    Case 900 To 998
                        rtnNo = E_FLN_SETUP.TIMEOUT_ERROR
                    Case Else
                End Select

            End If
            '-------------------------------------------------------------------------------------
            '' 処理内容 : フロー層へ受信結果を通知
            '-------------------------------------------------------------------------------------
            m_CmdRecvEventArgs = New CmdRecvEventArgs
            ' On success RspData is the matching datagram; when Receive itself was interrupted, it
            ' is Nothing.
            With m_CmdRecvEventArgs
                .CommandCd = m_CommandCd
                .EndCd = rtnNo
                .IpAddr = m_IPAddress.ToString
                If Not IsNothing(tmpRecvBuffer) Then
                    .RspData = tmpRecvBuffer
                Else
                    .RspData = Nothing
                End If
            End With
            ' Raised on the listener thread, as in the TCP path.
            RaiseEvent CmdRecv(Me, m_CmdRecvEventArgs)
            ' By this point m_RecOKFlg is already True, so the watcher would also leave its loop
            ' on its own.
            Me.ReceiveThread.Abort()

        End Try
    End Sub
    Private Sub CheckTimeOut()

        ' Polls every 10 ms on ReceiveThread until ListenerUDP sets m_RecOKFlg. If more than
        ' m_Timeout milliseconds pass first, it sets m_TOCFlg and then closes the client, in that
        ' order, so ListenerUDP already sees the resulting exception as a timeout. For example,
        ' with m_Timeout 3000 the close happens on the first poll after 3000 ms, at most about 10
        ' ms late.
        Dim startTime As Integer = 0
        Dim ntime As Integer = 0
        startTime = My.Computer.Clock.TickCount
        Me.m_TOCFlg = False
        While Me.m_RecOKFlg = False
            ntime = My.Computer.Clock.TickCount
            ' TickCount differences are in milliseconds. With m_Timeout 0, the check after the
            ' first sleep already exceeds it.
            If ntime - startTime > Me.m_Timeout Then
                Me.m_TOCFlg = True
                ' This disposes the UdpClient, which unblocks Receive in ListenerUDP and resets
                ' m_ProtcolFlg to MC_PROTCOL_NON.
                Me.Close()
                Exit While
            End If
            Thread.Sleep(10)
        End While

    End Sub

    '-------------------------------------------------------------------------------------
    '' 処理内容 : コマンド送信後のシグナル通知
    '-------------------------------------------------------------------------------------
    Public Event CmdRecv(ByVal sender As Object, ByVal e As CmdRecvEventArgs)
    ''' <summary>
    ''' A new CmdRecvEventArgs replaces this on each raise, so a handler's reference to earlier args
    ''' is not changed by later commands.
    ''' </summary>
    Private m_CmdRecvEventArgs As CmdRecvEventArgs
    '-------------------------------------------------------------------------------------
    '' 処理内容 : コマンド受信のスレッド
    '-------------------------------------------------------------------------------------
    Private ListenerThread As Thread
    ''' <summary>
    ''' ListenerThread runs ListenerUDP or ListenerTCP for the latest command, and ReceiveThread
    ''' runs CheckTimeOut for UDP only.
    ''' </summary>
    Private ReceiveThread As Thread

End Class
