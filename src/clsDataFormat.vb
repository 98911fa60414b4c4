''' <summary>
''' LonWORKS&メッセージフォーマット情報取り扱いクラス
''' </summary>
''' <remarks></remarks>
Public Class clsDataFormat


#Region "定数定義ブロック"

    ' 	モジュール名
    Private Const cModuleName As String = "clsDataFormat"

    ' 	オフセット定数[ヘッダーデータのシェアードメモリフォーマット] 単位:byte
    Private Const DC_SP_H_TYPE As Integer = 0
    ''' <summary>
    ''' Byte offsets into the 64-byte reply header. The header-reading code uses them as header
    ''' positions. The CMD-specific properties also reuse the same numbers as plain offsets into the
    ''' reply body, so changing a value here also moves those body reads.
    ''' </summary>
    Private Const DC_SP_TFL As Integer = 4
    ''' <summary>
    ''' SA spans header bytes 8-10. ConvEndianHD has no step for a 3-byte field, so these bytes keep
    ''' the order in which they were received.
    ''' </summary>
    Private Const DC_SP_SA As Integer = 8
    ''' <summary>
    ''' SNA is the single byte at 11, directly after the 3-byte SA. Being one byte wide, it has no
    ''' byte order to convert.
    ''' </summary>
    Private Const DC_SP_SNA As Integer = 11
    ''' <summary>
    ''' DA starts at 12 and spans 12-14 in the header. The same number 12 is also the body offset
    ''' read by CMD219_OUT_IOSize, CMD221_TokenCreTime, CMD223_IP2, CMD224_Com1Address,
    ''' CMD226_UpState and CMD227_NodeName, so changing it moves all six reads.
    ''' </summary>
    Private Const DC_SP_DA As Integer = 12
    ''' <summary>
    ''' Besides marking header byte 15, this value is the bit index that every CMD219 address and
    ''' area-flag property passes to BitArray. There, bit 15 is the top bit of a 16-bit word.
    ''' </summary>
    Private Const DC_SP_DNA As Integer = 15
    ''' <summary>
    ''' V_SEQ is a 4-byte header field at 16-19 that ConvEndianHD swaps. As a plain number, 16 is
    ''' also the body offset for the CMD219 OUT-ST word, CMD221_TokenHoldTimeoutCount,
    ''' CMD223_IP2ReceiveCount, CMD224_Com2Address and CMD226_MinFrame.
    ''' </summary>
    Private Const DC_SP_V_SEQ As Integer = 16
    ''' <summary>
    ''' SEQ occupies header bytes 20-23. The number 20 also places CMD221_TokenHoldTimeoutTime,
    ''' CMD223_IP3, the one-byte CMD224_TokenHoldTime and the start of CMD226_VenderName in the
    ''' body.
    ''' </summary>
    Private Const DC_SP_SEQ As Integer = 20
    ''' <summary>
    ''' M_CTL occupies header bytes 24-27 and is not swapped by ConvEndianHD. The number 24 is
    ''' reused as the body offset for CMD221_TokenWatchTimeoutCount and CMD223_IP3ReceiveCount.
    ''' </summary>
    Private Const DC_SP_M_CTL As Integer = 24
    ''' <summary>
    ''' ULS is a 2-byte header field at 28-29. As a body offset, 28 is where
    ''' CMD221_TokenWatchTimeoutTime and CMD223_IP4 read four bytes.
    ''' </summary>
    Private Const DC_SP_ULS As Integer = 28
    ''' <summary>
    ''' M_SZ occupies header bytes 30-31. It appears in the header swap only, with no body read
    ''' built on it.
    ''' </summary>
    Private Const DC_SP_M_SZ As Integer = 30
    Private Const DC_SP_M_ADD As Integer = 32
    ''' <summary>
    ''' MFT is the one-byte header field at 36. As a body offset, 36 starts 4-byte reads for
    ''' CMD221_TokenHoldTimeMin and CMD223_IP5.
    ''' </summary>
    Private Const DC_SP_MFT As Integer = 36
    ''' <summary>
    ''' M_RLT is the one-byte header field at 37 that RecH_M_RLT returns. Because it is a single
    ''' byte, its value does not depend on whether ConvEndianHD ran.
    ''' </summary>
    Private Const DC_SP_M_RLT As Integer = 37
    ''' <summary>
    ''' RESERVE1 fills header bytes 38-39, so the next field, TCD, starts on the 4-byte boundary at
    ''' 40.
    ''' </summary>
    Private Const DC_SP_RESERVE1 As Integer = 38
    ''' <summary>
    ''' TCD is 2 bytes at 40-41 in the header. In the body, 40 starts 4-byte reads for
    ''' CMD221_TokenHoldTimeMaxTime and CMD223_IP5ReceiveCount.
    ''' </summary>
    Private Const DC_SP_TCD As Integer = 40
    ''' <summary>
    ''' VER occupies header bytes 42-43 and is swapped as a 2-byte value.
    ''' </summary>
    Private Const DC_SP_VER As Integer = 42
    ''' <summary>
    ''' C_ADD1 occupies header bytes 44-45. The number 44 is also the body offset of
    ''' CMD221_TokenHoldTimeCheckTime, CMD223_IP6 and the 10-byte CMD226_NodeName.
    ''' </summary>
    Private Const DC_SP_C_ADD1 As Integer = 44
    ''' <summary>
    ''' C_SZ1 is the 2-byte header field at 46-47.
    ''' </summary>
    Private Const DC_SP_C_SZ1 As Integer = 46
    ''' <summary>
    ''' C_ADD2 sits at header bytes 48-49. As a body offset, 48 is read by
    ''' CMD221_TokenHoldTimeCheckCount and CMD223_IP6ReceiveCount.
    ''' </summary>
    Private Const DC_SP_C_ADD2 As Integer = 48
    ''' <summary>
    ''' C_SZ2 is the 2-byte header field at 50-51.
    ''' </summary>
    Private Const DC_SP_C_SZ2 As Integer = 50
    ''' <summary>
    ''' MODE sits at header bytes 52-53. The number 52 places CMD221_RecycleMaxTime and CMD223_IP7
    ''' in the body.
    ''' </summary>
    Private Const DC_SP_MODE As Integer = 52
    ''' <summary>
    ''' P_TYPE is a single byte at 54 and is left as received by the header swap.
    ''' </summary>
    Private Const DC_SP_P_TYPE As Integer = 54
    ''' <summary>
    ''' PRI is the single byte at 55.
    ''' </summary>
    Private Const DC_SP_PRI As Integer = 55
    ''' <summary>
    ''' CBN is a single header byte at 56. As a body offset, 56 is read as four bytes by CMD221 and
    ''' CMD223 and as two bytes by CMD226_ProtcolType.
    ''' </summary>
    Private Const DC_SP_CBN As Integer = 56
    ''' <summary>
    ''' TBN is the single byte at 57, which ends the run of 1-byte fields that starts at P_TYPE.
    ''' </summary>
    Private Const DC_SP_TBN As Integer = 57
    ''' <summary>
    ''' BSIZE occupies header bytes 58-59. It is swapped as 2 bytes and also supplies the body
    ''' offset of CMD226_FAState.
    ''' </summary>
    Private Const DC_SP_BSIZE As Integer = 58
    ''' <summary>
    ''' LKS is a single header byte at 60. The number 60 is the body offset for
    ''' CMD221_CyclickReceiveErrCount, CMD223_IP8 and CMD226_MyState.
    ''' </summary>
    Private Const DC_SP_LKS As Integer = 60
    ''' <summary>
    ''' TW is the single byte at 61.
    ''' </summary>
    Private Const DC_SP_TW As Integer = 61
    ''' <summary>
    ''' RCT is the last header field, at bytes 62-63. It also gives body offset 62 for
    ''' CMD226_NodeClass.
    ''' </summary>
    Private Const DC_SP_RCT As Integer = 62

    ' 	オフセット定数[LonWORKSのデータフォーマット] 単位:byte
    Private Const DC_LN_H_TYPE As Integer = 4
    ''' <summary>
    ''' Each value is the byte width of the header field with the same suffix above. Offset plus
    ''' width gives the next offset: SA 8 + 3 = SNA 11, DA 12 + 3 = DNA 15, and RCT 62 + 2 = 64,
    ''' which equals HEADER_LENGTH. Keep both blocks in step when a field is resized.
    ''' </summary>
    Private Const DC_LN_TFL As Integer = 4
    ''' <summary>
    ''' SA is 3 bytes wide. Neither the 2-byte nor the 4-byte swap pattern in ConvEndianHD fits that
    ''' width.
    ''' </summary>
    Private Const DC_LN_SA As Integer = 3
    Private Const DC_LN_SNA As Integer = 1
    Private Const DC_LN_DA As Integer = 3
    Private Const DC_LN_DNA As Integer = 1
    ''' <summary>
    ''' This width of 4 matches the 4-byte buffer ConvEndianHD uses for V_SEQ. If it were widened,
    ''' that swap step would need a larger buffer too.
    ''' </summary>
    Private Const DC_LN_V_SEQ As Integer = 4
    Private Const DC_LN_SEQ As Integer = 4
    Private Const DC_LN_M_CTL As Integer = 4
    ''' <summary>
    ''' This width of 2 matches the 2-byte buffer used for ULS in ConvEndianHD.
    ''' </summary>
    Private Const DC_LN_ULS As Integer = 2
    Private Const DC_LN_M_SZ As Integer = 2
    Private Const DC_LN_M_ADD As Integer = 4
    Private Const DC_LN_MFT As Integer = 1
    Private Const DC_LN_M_RLT As Integer = 1
    Private Const DC_LN_RESERVE1 As Integer = 2
    ''' <summary>
    ''' TCD is 2 bytes wide in the header. Only the header is swapped with this width; the CMD221
    ''' and CMD223 body reads at 40 take 4 bytes.
    ''' </summary>
    Private Const DC_LN_TCD As Integer = 2
    Private Const DC_LN_VER As Integer = 2
    Private Const DC_LN_C_ADD1 As Integer = 2
    Private Const DC_LN_C_SZ1 As Integer = 2
    Private Const DC_LN_C_ADD2 As Integer = 2
    Private Const DC_LN_C_SZ2 As Integer = 2
    Private Const DC_LN_MODE As Integer = 2
    Private Const DC_LN_P_TYPE As Integer = 1
    Private Const DC_LN_PRI As Integer = 1
    Private Const DC_LN_CBN As Integer = 1
    Private Const DC_LN_TBN As Integer = 1
    Private Const DC_LN_BSIZE As Integer = 2
    Private Const DC_LN_LKS As Integer = 1
    Private Const DC_LN_TW As Integer = 1
    Private Const DC_LN_RCT As Integer = 2

    ' 	長さ定数
    Private Const HEADER_LENGTH As Integer = 64
    Private Const MAX_DATA_LENGTH As Integer = 1024


#End Region

#Region "メンバー変数宣言ブロック"

    ' 応答データ格納ヘッダー
    Private m_byRspHData As Byte()

    ' 応答データ格納データ領域
    Private m_byRspData As Byte()

#End Region

#Region "プロパティ定義"

    '=============================================================================
    ' 機能：応答ヘッダーデータプロパティ
    '
    ' 引数：ByVal RHeader() As Byte               (I  )ヘッダーデータ配列
    ' 備考：
    '=============================================================================
    Public Property RspHData() As Byte()
        Get
            ' This returns the stored array itself, so changes made by the caller alter what every
            ' property reads.
            Return Me.m_byRspHData
        End Get
        Set(ByVal RHeader() As Byte)
            ' The array is cloned, so later changes to the caller's buffer do not reach the stored
            ' copy. Nothing clears the stored value, and every property then returns its fallback.
            If Not IsNothing(RHeader) Then
                ' Clone gives a new Byte array holding the same values. ConvEndianHD works on
                ' whatever buffer it is handed, so running it after this assignment leaves the
                ' stored copy unswapped; the caller has to convert the buffer before setting it
                ' here.
                Me.m_byRspHData = RHeader.Clone
            Else
                Me.m_byRspHData = Nothing
            End If
        End Set
    End Property

    '=============================================================================
    ' 機能：応答データプロパティ
    '
    ' 引数：ByVal RData As Byte()               (I  )応答データ配列
    ' 備考：
    '=============================================================================
    Public Property RspData() As Byte()
        Get
            ' The stored array itself is returned, not a copy. Every CMD property reads through
            ' this getter, so editing the returned array changes their next results.
            Return Me.m_byRspData
        End Get
        Set(ByVal RData As Byte())
            ' This works the same as the header setter: it clones a non-Nothing array and stores
            ' Nothing otherwise.
            If Not IsNothing(RData) Then
                ' Index 0 of this clone is index 0 for every CMD property, so the array passed in
                ' has to begin at the first body byte.
                Me.m_byRspData = RData.Clone
            Else
                Me.m_byRspData = Nothing
            End If
        End Set
    End Property

    '=============================================================================
    ' 機能：メッセージ種類のプロパティ　※応答のデータ
    '
    ' 引数：
    ' 備考：
    '=============================================================================
    Public ReadOnly Property RecH_M_RLT() As Integer
        Get
            Dim ret As Byte
            ' Visual Basic array declarations give the upper index, so workbuf(0) holds one byte.
            ' Elsewhere workbuf(1) holds two, workbuf(3) four and workbuf(9) ten, matching each
            ' copy length.
            Dim workbuf(0) As Byte
            Try
                ' Only byte 37 is read, so the value is 0-255.
                Array.Copy(Me.RspHData, DC_SP_M_RLT, workbuf, 0, 1)
                ret = workbuf(0)
            Catch ex As Exception
                ' A missing header or one shorter than 38 bytes makes Array.Copy throw, and 9 is
                ' returned instead. A stored 9 and a failed read look the same.
                ret = &H9
            End Try
            ' The Byte widens to Integer on return with no change in value.
            Return ret
        End Get
    End Property

#Region "CMD218"

    '=============================================================================
    ' 機能：リセット処理のメッセージ種類の応答処理結果
    '
    ' 引数：
    ' 備考：
    '=============================================================================
    Public ReadOnly Property CMD218_Result() As Integer
        Get
            Dim ret As UInt16
            ' The two-element buffer matches the 2-byte copy. A copy length larger than the buffer
            ' would throw and send the read to the fallback, even with a valid body.
            Dim workbuf(1) As Byte
            Try
                ' The CMD218 reply body is three 2-byte words at offsets 0, 2 and 4. This is the
                ' first of them.
                Array.Copy(Me.RspData, 0, workbuf, 0, 2)
                ' BitConverter uses host byte order, and ConvEndianHD swaps header fields only,
                ' never the body. On a little-endian machine bytes &H01,&H00 give 1.
                ret = BitConverter.ToUInt16(workbuf, 0)
            Catch ex As Exception
                ' A missing body or one shorter than 2 bytes gives 9 here. Most other properties
                ' fall back to 0.
                ret = &H9
            End Try
            ' UInt16 widens to Integer without a sign change, so bytes &HFF,&HFF return 65535, not
            ' -1.
            Return ret
        End Get
    End Property
    '=============================================================================
    ' 機能：リセット処理のメッセージ種類の応答処理内容
    '
    ' 引数：
    ' 備考：
    '=============================================================================
    Public ReadOnly Property CMD218_Info() As Integer
        Get
            Dim ret As UInt16
            Dim workbuf(1) As Byte
            Try
                ' Bytes 2-3 of the body. With &H02,&H00 on a little-endian host the result is 2.
                Array.Copy(Me.RspData, 2, workbuf, 0, 2)
                ret = BitConverter.ToUInt16(workbuf, 0)
            Catch ex As Exception
                ' The fallback is 9, the same as for the result word.
                ret = &H9
            End Try
            Return ret
        End Get
    End Property
    '=============================================================================
    ' 機能：リセット処理のメッセージ種類のID応答データ
    '
    ' 引数：
    ' 備考：
    '=============================================================================
    Public ReadOnly Property CMD218_LockID() As Integer
        Get
            Dim ret As UInt16
            Dim workbuf(1) As Byte
            Try
                ' Bytes 4-5 of the body. A body of 4 or 5 bytes still yields result and info, but
                ' this read throws and returns 0.
                Array.Copy(Me.RspData, 4, workbuf, 0, 2)
                ret = BitConverter.ToUInt16(workbuf, 0)
            Catch ex As Exception
                ' Unlike result and info, this falls back to 0.
                ret = &H0
            End Try
            Return ret
        End Get
    End Property

#End Region

#Region "CMD219"
    '=============================================================================
    ' 機能：装置情報定義読込処理のメッセージ種類のスロット番号
    '
    ' 引数：
    ' 備考：
    '=============================================================================
    Public ReadOnly Property CMD219_SetNo() As Integer
        Get
            Dim ret As UInt16
            Dim workbuf(1) As Byte
            Try
                ' Bytes 0-1 form a plain 16-bit word with no flag bit. The words at 4, 6, 10, 14
                ' and 16 are masked, while 8 and 12 are plain like this one.
                Array.Copy(Me.RspData, 0, workbuf, 0, 2)
                ret = BitConverter.ToUInt16(workbuf, 0)
            Catch ex As Exception
                ret = &H0
            End Try
            Return ret
        End Get
    End Property

    '=============================================================================
    ' 機能：装置情報定義読込処理のメッセージ種類の従局数
    '
    ' 引数：
    ' 備考：
    '=============================================================================
    Public ReadOnly Property CMD219_SlaveNodeCount() As Integer
        Get
            Dim ret As UInt16
            Dim workbuf(1) As Byte
            Try
                ' Bytes 2-3 are read whole, so &H05,&H00 gives 5 on a little-endian host.
                Array.Copy(Me.RspData, 2, workbuf, 0, 2)
                ret = BitConverter.ToUInt16(workbuf, 0)
            Catch ex As Exception
                ret = &H0
            End Try
            Return ret
        End Get
    End Property

    '=============================================================================
    ' 機能：装置情報定義読込処理のメッセージ種類の従局番号
    '
    ' 引数：
    ' 備考：
    '=============================================================================
    Public ReadOnly Property CMD219_SlaveNodeNo() As String
        Get
            Dim ret As UInt16
            Dim workbuf(1) As Byte
            Try
                Array.Copy(Me.RspData, 4, workbuf, 0, 2)
                ' BitArray(Byte()) expands the two bytes into 16 bits, low bit of workbuf(0)
                ' first. That order is what lets the fixed index 15 reach the word's top bit.
                Dim local As New System.Collections.BitArray(workbuf)
                ' DC_SP_DNA only supplies the number 15, used here as a bit index. BitArray
                ' numbers bits from the least significant bit of byte 0, so bit 15 is the top bit
                ' of workbuf(1). That is the top bit of the little-endian 16-bit word. Clearing it
                ' leaves a 15-bit number: bytes &H34,&H92 read as &H9234 and become 1234 once the
                ' bit is cleared.
                local.Set(DC_SP_DNA, False)
                ' CopyTo writes the 16 bits back into the same two bytes in that order. Only the
                ' top bit of workbuf(1) can differ from what was copied in.
                local.CopyTo(workbuf, 0)
                ret = BitConverter.ToUInt16(workbuf, 0)
            Catch ex As Exception
                ret = &H0
            End Try
            ' The number is shown in decimal with no padding. The largest result is 32767, from
            ' bytes &HFF,&HFF, and a failed read gives "0", the same text as a stored 0.
            Return ret.ToString
        End Get
    End Property

    '=============================================================================
    ' 機能：装置情報定義読込処理のメッセージ種類の従局入力モード
    '
    ' 引数：
    ' 備考：
    '=============================================================================
    Public ReadOnly Property CMD219_SlaveNodeMode() As Integer
        Get
            Dim ret_b As Boolean
            Dim ret As Byte
            Dim workbuf(1) As Byte
            Try
                ' This reads the bytes at 4-5 again rather than reusing what CMD219_SlaveNodeNo
                ' copied. The two values match only if RspData is not replaced between the two
                ' reads.
                Array.Copy(Me.RspData, 4, workbuf, 0, 2)
                Dim local As New System.Collections.BitArray(workbuf)
                ' This reads the same top bit (bit 15) of the word at body offset 4 that
                ' CMD219_SlaveNodeNo clears. Set gives 1 and clear gives 0. A failed read also
                ' gives 0, so it reads the same as manual input mode.
                ret_b = local.Get(DC_SP_DNA)
                ' With the bytes &H34,&H92 from the node-number example, workbuf(1) = &H92 has its
                ' top bit set, so this returns 1.
                If ret_b = True Then
                    ret = &H1
                Else
                    '入力手動モード
                    ret = &H0
                End If
            Catch ex As Exception
                ret = &H0
            End Try
            ' The Byte result widens to Integer, so only 0 or 1 can come back.
            Return ret
        End Get
    End Property

    '=============================================================================
    ' 機能：装置情報定義読込処理のメッセージ種類のin-IOアドレス
    '
    ' 引数：
    ' 備考：
    '=============================================================================
    Public ReadOnly Property CMD219_IN_IOAddress() As String
        Get
            Dim ret As UInt16
            Dim workbuf(1) As Byte
            Try
                ' Bytes 6-7 hold the in-IO address in bits 0-14 and the area flag in bit 15.
                ' CMD219_IN_IOFiled reads the same two bytes for the flag.
                Array.Copy(Me.RspData, 6, workbuf, 0, 2)
                Dim local As New System.Collections.BitArray(workbuf)
                ' The same bit-15 mask as the slave node number applies here. With bytes &H00,&H81
                ' the value is &H8100, and the result is "100" once the flag bit is cleared. Hex
                ' gives upper case with no leading zeros.
                local.Set(DC_SP_DNA, False)
                local.CopyTo(workbuf, 0)
                ret = BitConverter.ToUInt16(workbuf, 0)
            Catch ex As Exception
                ret = &H0
            End Try
            ' The fallback 0 prints as "0". Bytes &H00,&H80 also print "0", since only the flag
            ' bit is set and it is cleared first.
            Return Hex(ret)
        End Get
    End Property

    '=============================================================================
    ' 機能：装置情報定義読込処理のメッセージ種類のin-IO領域前後情報
    '
    ' 引数：
    ' 備考：
    '=============================================================================
    Public ReadOnly Property CMD219_IN_IOFiled() As Integer
        Get
            Dim ret_b As Boolean
            Dim ret As Byte
            Dim workbuf(1) As Byte
            Try
                Array.Copy(Me.RspData, 6, workbuf, 0, 2)
                Dim local As New System.Collections.BitArray(workbuf)
                ' The top bit of the word at offset 6 maps to 2 when set and 1 when clear. Only a
                ' failed read returns 0, so 0 is the one value that means no data.
                ret_b = local.Get(DC_SP_DNA)
                ' The bytes &H00,&H81 from the address example have bit 15 set, so this returns 2.
                ' With &H00,&H01 it returns 1.
                If ret_b = True Then
                    '入力後の場合
                    ret = &H2
                Else
                    '入力前の場合
                    ret = &H1
                End If
            Catch ex As Exception
                ret = &H0
            End Try
            Return ret
        End Get
    End Property

    '=============================================================================
    ' 機能：装置情報定義読込処理のメッセージ種類のin-IOサイズ
    '
    ' 引数：
    ' 備考：
    '=============================================================================
    Public ReadOnly Property CMD219_IN_IOSize() As Integer
        Get
            Dim ret As UInt16
            Dim workbuf(1) As Byte
            Try
                ' Bytes 8-9 are a plain size word with no flag. On a little-endian host &H00,&H01
                ' gives 256.
                Array.Copy(Me.RspData, 8, workbuf, 0, 2)
                ret = BitConverter.ToUInt16(workbuf, 0)
            Catch ex As Exception
                ret = &H0
            End Try
            Return ret
        End Get
    End Property

    '=============================================================================
    ' 機能：装置情報定義読込処理のメッセージ種類のout-IOアドレス
    '
    ' 引数：
    ' 備考：
    '=============================================================================
    Public ReadOnly Property CMD219_OUT_IOAddress() As String
        Get
            Dim ret As UInt16
            Dim workbuf(1) As Byte
            Try
                ' Bytes 10-11 hold the out-IO address in bits 0-14 and its area flag in bit 15,
                ' the same layout as the in-IO word at 6.
                Array.Copy(Me.RspData, 10, workbuf, 0, 2)
                Dim local As New System.Collections.BitArray(workbuf)
                ' Clearing bit 15 before conversion keeps the flag out of the hex text. Bytes
                ' &H10,&H80 give "10", not "8010".
                local.Set(DC_SP_DNA, False)
                local.CopyTo(workbuf, 0)
                ret = BitConverter.ToUInt16(workbuf, 0)
            Catch ex As Exception
                ret = &H0
            End Try
            Return Hex(ret)
        End Get
    End Property

    '=============================================================================
    ' 機能：装置情報定義読込処理のメッセージ種類のout-IO領域前後情報
    '
    ' 引数：
    ' 備考：
    '=============================================================================
    Public ReadOnly Property CMD219_OUT_IOFiled() As Integer
        Get
            Dim ret_b As Boolean
            Dim ret As Byte
            Dim workbuf(1) As Byte
            Try
                Array.Copy(Me.RspData, 10, workbuf, 0, 2)
                Dim local As New System.Collections.BitArray(workbuf)
                ret_b = local.Get(DC_SP_DNA)
                ' The bytes &H10,&H80 from the out-IO address example give 2 here, and &H10,&H00
                ' gives 1.
                If ret_b = True Then
                    '出力後の場合
                    ret = &H2
                Else
                    '出力前の場合
                    ret = &H1
                End If
            Catch ex As Exception
                ret = &H0
            End Try
            Return ret
        End Get
    End Property

    '=============================================================================
    ' 機能：装置情報定義読込処理のメッセージ種類のout-IOサイズ
    '
    ' 引数：
    ' 備考：
    '=============================================================================
    Public ReadOnly Property CMD219_OUT_IOSize() As Integer
        Get
            Dim ret As UInt16
            Dim workbuf(1) As Byte
            Try
                ' DC_SP_DA only supplies 12, the body offset of the out-IO size. The CMD219 body
                ' words run at 0, 2, 4, 6, 8, 10, 12, 14 and 16.
                Array.Copy(Me.RspData, DC_SP_DA, workbuf, 0, 2)
                ' The two-byte read means the body must hold at least 14 bytes for this value.
                ret = BitConverter.ToUInt16(workbuf, 0)
            Catch ex As Exception
                ret = &H0
            End Try
            Return ret
        End Get
    End Property

    '=============================================================================
    ' 機能：装置情報定義読込処理のメッセージ種類のIN-STアドレス
    '
    ' 引数：
    ' 備考：
    '=============================================================================
    Public ReadOnly Property CMD219_IN_STAddress() As String
        Get
            Dim ret As UInt16
            Dim workbuf(1) As Byte
            Try
                ' Bytes 14-15 pair the IN-ST address in bits 0-14 with its area flag in bit 15,
                ' the same layout as the IO words at 6 and 10.
                Array.Copy(Me.RspData, 14, workbuf, 0, 2)
                Dim local As New System.Collections.BitArray(workbuf)
                ' After the mask, bytes &HFF,&HFF become &H7FFF. So the longest text this can
                ' return is "7FFF".
                local.Set(DC_SP_DNA, False)
                local.CopyTo(workbuf, 0)
                ret = BitConverter.ToUInt16(workbuf, 0)
            Catch ex As Exception
                ret = &H0
            End Try
            Return Hex(ret)
        End Get
    End Property

    '=============================================================================
    ' 機能：装置情報定義読込処理のメッセージ種類のIN-ST領域前後情報
    '
    ' 引数：
    ' 備考：
    '=============================================================================
    Public ReadOnly Property CMD219_IN_STFiled() As Integer
        Get
            Dim ret_b As Boolean
            Dim ret As Byte
            Dim workbuf(1) As Byte
            Try
                Array.Copy(Me.RspData, 14, workbuf, 0, 2)
                Dim local As New System.Collections.BitArray(workbuf)
                ret_b = local.Get(DC_SP_DNA)
                ' An all-zero word has bit 15 clear and returns 1, so only a failed read gives 0.
                If ret_b = True Then
                    '入力後の場合
                    ret = &H2
                Else
                    '入力前の場合
                    ret = &H1
                End If
            Catch ex As Exception
                ret = &H0
            End Try
            Return ret
        End Get
    End Property

    '=============================================================================
    ' 機能：装置情報定義読込処理のメッセージ種類のOUT-STアドレス
    '
    ' 引数：
    ' 備考：
    '=============================================================================
    Public ReadOnly Property CMD219_OUT_STAddress() As String
        Get
            Dim ret As UInt16
            Dim workbuf(1) As Byte
            Try
                ' DC_SP_V_SEQ only supplies 16, the body offset of the OUT-ST word. A body shorter
                ' than 18 bytes makes both OUT-ST properties fall back.
                Array.Copy(Me.RspData, DC_SP_V_SEQ, workbuf, 0, 2)
                Dim local As New System.Collections.BitArray(workbuf)
                ' The same mask applies to bytes 16-17. &H00,&H90 reads as &H9000 and returns
                ' "1000".
                local.Set(DC_SP_DNA, False)
                local.CopyTo(workbuf, 0)
                ret = BitConverter.ToUInt16(workbuf, 0)
            Catch ex As Exception
                ret = &H0
            End Try
            Return Hex(ret)
        End Get
    End Property

    '=============================================================================
    ' 機能：装置情報定義読込処理のメッセージ種類のOUT-ST領域前後情報
    '
    ' 引数：
    ' 備考：
    '=============================================================================
    Public ReadOnly Property CMD219_OUT_STFiled() As Integer
        Get
            Dim ret_b As Boolean
            Dim ret As Byte
            Dim workbuf(1) As Byte
            Try
                Array.Copy(Me.RspData, DC_SP_V_SEQ, workbuf, 0, 2)
                Dim local As New System.Collections.BitArray(workbuf)
                ' As with the other area flags, bit 15 set gives 2, clear gives 1, and a failed
                ' read gives 0.
                ret_b = local.Get(DC_SP_DNA)
                ' This uses the same word as CMD219_OUT_STAddress, so &H00,&H90 returns 2 here.
                If ret_b = True Then
                    '入力後の場合
                    ret = &H2
                Else
                    '入力前の場合
                    ret = &H1
                End If
            Catch ex As Exception
                ret = &H0
            End Try
            Return ret
        End Get
    End Property
#End Region

#Region "CMD221"
    '=============================================================================
    ' 機能：通信制御定義読込処理のメッセージ種類のトークン破棄回数
    '
    ' 引数：
    ' 備考：
    '=============================================================================
    Public ReadOnly Property CMD221_TokenDesCount() As UInt32
        Get
            ' UInt32 keeps the full range from 0 to 4294967295. These CMD221 properties return
            ' UInt32 rather than Integer, so a counter above 2147483647 stays positive.
            Dim ret As UInt32
            Dim workbuf(3) As Byte
            Try
                ' The CMD221 body starts with this counter at bytes 0-3. On a little-endian host
                ' &H0A,&H00,&H00,&H00 gives 10.
                Array.Copy(Me.RspData, 0, workbuf, 0, 4)
                ret = BitConverter.ToUInt32(workbuf, 0)
            Catch ex As Exception
                ret = &H0
            End Try
            Return ret
        End Get
    End Property

    '=============================================================================
    ' 機能：通信制御定義読込処理のメッセージ種類のトークン破棄時間（秒）
    '
    ' 引数：
    ' 備考：
    '=============================================================================
    Public ReadOnly Property CMD221_TokenDesTime() As UInt32
        Get
            Dim ret As UInt32
            Dim workbuf(3) As Byte
            Try
                ' Bytes 4-7. &H3C,&H00,&H00,&H00 gives 60 on a little-endian host.
                Array.Copy(Me.RspData, 4, workbuf, 0, 4)
                ret = BitConverter.ToUInt32(workbuf, 0)
            Catch ex As Exception
                ret = &H0
            End Try
            Return ret
        End Get
    End Property

    '=============================================================================
    ' 機能：通信制御定義読込処理のメッセージ種類のトークン作成回数
    '
    ' 引数：
    ' 備考：
    '=============================================================================
    Public ReadOnly Property CMD221_TokenCreCount() As UInt32
        Get
            Dim ret As UInt32
            Dim workbuf(3) As Byte
            Try
                ' Bytes 8-11. A body of 8 to 11 bytes yields the first two counters but falls back
                ' to 0 here.
                Array.Copy(Me.RspData, 8, workbuf, 0, 4)
                ret = BitConverter.ToUInt32(workbuf, 0)
            Catch ex As Exception
                ret = &H0
            End Try
            Return ret
        End Get
    End Property

    '=============================================================================
    ' 機能：通信制御定義読込処理のメッセージ種類のトークン作成時間（秒）
    '
    ' 引数：
    ' 備考：
    '=============================================================================
    Public ReadOnly Property CMD221_TokenCreTime() As UInt32
        Get
            Dim ret As UInt32
            Dim workbuf(3) As Byte
            Try
                ' The CMD221 counters are 4-byte values at a stride of 4. The header constants
                ' used below only supply the numbers 12, 16, 20, 24, 28, 32, 36, 40, 44, 48, 52,
                ' 56 and 60. Reading every counter needs a body of at least 76 bytes.
                Array.Copy(Me.RspData, DC_SP_DA, workbuf, 0, 4)
                ret = BitConverter.ToUInt32(workbuf, 0)
            Catch ex As Exception
                ret = &H0
            End Try
            Return ret
        End Get
    End Property

    '=============================================================================
    ' 機能：通信制御定義読込処理のメッセージ種類の初期値のトークン保持回数
    '
    ' 引数：
    ' 備考：
    '=============================================================================
    Public ReadOnly Property CMD221_TokenHoldTimeoutCount() As UInt32
        Get
            Dim ret As UInt32
            Dim workbuf(3) As Byte
            Try
                ' Bytes 16-19. DC_SP_V_SEQ supplies only the number 16 here.
                Array.Copy(Me.RspData, DC_SP_V_SEQ, workbuf, 0, 4)
                ret = BitConverter.ToUInt32(workbuf, 0)
            Catch ex As Exception
                ret = &H0
            End Try
            Return ret
        End Get
    End Property

    '=============================================================================
    ' 機能：通信制御定義読込処理のメッセージ種類のトークン保持時間（秒）
    '
    ' 引数：
    ' 備考：
    '=============================================================================
    Public ReadOnly Property CMD221_TokenHoldTimeoutTime() As UInt32
        Get
            Dim ret As UInt32
            Dim workbuf(3) As Byte
            Try
                ' Bytes 20-23, with DC_SP_SEQ supplying 20.
                Array.Copy(Me.RspData, DC_SP_SEQ, workbuf, 0, 4)
                ret = BitConverter.ToUInt32(workbuf, 0)
            Catch ex As Exception
                ret = &H0
            End Try
            Return ret
        End Get
    End Property

    '=============================================================================
    ' 機能：通信制御定義読込処理のメッセージ種類のトークン監視回数
    '
    ' 引数：
    ' 備考：
    '=============================================================================
    Public ReadOnly Property CMD221_TokenWatchTimeoutCount() As UInt32
        Get
            Dim ret As UInt32
            Dim workbuf(3) As Byte
            Try
                ' Bytes 24-27. A body of exactly 24 bytes makes this read and every later CMD221
                ' read fall back to 0.
                Array.Copy(Me.RspData, DC_SP_M_CTL, workbuf, 0, 4)
                ret = BitConverter.ToUInt32(workbuf, 0)
            Catch ex As Exception
                ret = &H0
            End Try
            Return ret
        End Get
    End Property

    '=============================================================================
    ' 機能：通信制御定義読込処理のメッセージ種類のトークン監視時間（秒）
    '
    ' 引数：
    ' 備考：
    '=============================================================================
    Public ReadOnly Property CMD221_TokenWatchTimeoutTime() As UInt32
        Get
            Dim ret As UInt32
            Dim workbuf(3) As Byte
            Try
                ' Bytes 28-31. The header field ULS at that position is 2 bytes wide, but four are
                ' read from the body.
                Array.Copy(Me.RspData, DC_SP_ULS, workbuf, 0, 4)
                ret = BitConverter.ToUInt32(workbuf, 0)
            Catch ex As Exception
                ret = &H0
            End Try
            Return ret
        End Get
    End Property

    '=============================================================================
    ' 機能：通信制御定義読込処理のメッセージ種類のトークン保持上限時間
    '
    ' 引数：
    ' 備考：
    '=============================================================================
    Public ReadOnly Property CMD221_TokenHoldTimeMax() As UInt32
        Get
            Dim ret As UInt32
            Dim workbuf(3) As Byte
            Try
                ' Bytes 32-35, with DC_SP_M_ADD supplying 32.
                Array.Copy(Me.RspData, DC_SP_M_ADD, workbuf, 0, 4)
                ret = BitConverter.ToUInt32(workbuf, 0)
            Catch ex As Exception
                ret = &H0
            End Try
            Return ret
        End Get
    End Property

    '=============================================================================
    ' 機能：通信制御定義読込処理のメッセージ種類のトークン保持下限時間
    '
    ' 引数：
    ' 備考：
    '=============================================================================
    Public ReadOnly Property CMD221_TokenHoldTimeMin() As UInt32
        Get
            Dim ret As UInt32
            Dim workbuf(3) As Byte
            Try
                ' DC_SP_MFT supplies 36. The field is a 4-byte value even though the header field
                ' of that name is one byte wide.
                Array.Copy(Me.RspData, DC_SP_MFT, workbuf, 0, 4)
                ret = BitConverter.ToUInt32(workbuf, 0)
            Catch ex As Exception
                ret = &H0
            End Try
            Return ret
        End Get
    End Property

    '=============================================================================
    ' 機能：通信制御定義読込処理のメッセージ種類のトークン保持時間上限検出時間（秒）
    '
    ' 引数：
    ' 備考：
    '=============================================================================
    Public ReadOnly Property CMD221_TokenHoldTimeMaxTime() As UInt32
        Get
            Dim ret As UInt32
            Dim workbuf(3) As Byte
            Try
                ' Bytes 40-43. The header field TCD is only 2 bytes wide, but this body value
                ' takes four.
                Array.Copy(Me.RspData, DC_SP_TCD, workbuf, 0, 4)
                ret = BitConverter.ToUInt32(workbuf, 0)
            Catch ex As Exception
                ret = &H0
            End Try
            Return ret
        End Get
    End Property

    '=============================================================================
    ' 機能：通信制御定義読込処理のメッセージ種類のトークン保持下限時間検出時間（秒）
    '
    ' 引数：
    ' 備考：
    '=============================================================================
    Public ReadOnly Property CMD221_TokenHoldTimeCheckTime() As UInt32
        Get
            Dim ret As UInt32
            Dim workbuf(3) As Byte
            Try
                ' Bytes 44-47. In the header these bytes hold the two separate fields C_ADD1 and
                ' C_SZ1, but here they form one 4-byte value.
                Array.Copy(Me.RspData, DC_SP_C_ADD1, workbuf, 0, 4)
                ret = BitConverter.ToUInt32(workbuf, 0)
            Catch ex As Exception
                ret = &H0
            End Try
            Return ret
        End Get
    End Property

    '=============================================================================
    ' 機能：通信制御定義読込処理のメッセージ種類のトークン保持下限時間検出連続回数
    '
    ' 引数：
    ' 備考：
    '=============================================================================
    Public ReadOnly Property CMD221_TokenHoldTimeCheckCount() As UInt32
        Get
            Dim ret As UInt32
            Dim workbuf(3) As Byte
            Try
                ' Bytes 48-51, with DC_SP_C_ADD2 supplying 48.
                Array.Copy(Me.RspData, DC_SP_C_ADD2, workbuf, 0, 4)
                ret = BitConverter.ToUInt32(workbuf, 0)
            Catch ex As Exception
                ret = &H0
            End Try
            Return ret
        End Get
    End Property

    '=============================================================================
    ' 機能：通信制御定義読込処理のメッセージ種類の巡回受信周期の最大検出時間
    '
    ' 引数：
    ' 備考：
    '=============================================================================
    Public ReadOnly Property CMD221_RecycleMaxTime() As UInt32
        Get
            Dim ret As UInt32
            Dim workbuf(3) As Byte
            Try
                ' Bytes 52-55, with DC_SP_MODE supplying 52.
                Array.Copy(Me.RspData, DC_SP_MODE, workbuf, 0, 4)
                ret = BitConverter.ToUInt32(workbuf, 0)
            Catch ex As Exception
                ret = &H0
            End Try
            Return ret
        End Get
    End Property

    '=============================================================================
    ' 機能：通信制御定義読込処理のメッセージ種類の巡回受信回数
    '
    ' 引数：
    ' 備考：
    '=============================================================================
    Public ReadOnly Property CMD221_CyclickReceiveCount() As UInt32
        Get
            Dim ret As UInt32
            Dim workbuf(3) As Byte
            Try
                ' Bytes 56-59. DC_SP_CBN names a one-byte header field but supplies a 4-byte body
                ' offset here.
                Array.Copy(Me.RspData, DC_SP_CBN, workbuf, 0, 4)
                ret = BitConverter.ToUInt32(workbuf, 0)
            Catch ex As Exception
                ret = &H0
            End Try
            Return ret
        End Get
    End Property

    '=============================================================================
    ' 機能：通信制御定義読込処理のメッセージ種類の巡回受信が規定時間を超えた異常
    '
    ' 引数：
    ' 備考：
    '=============================================================================
    Public ReadOnly Property CMD221_CyclickReceiveErrCount() As UInt32
        Get
            Dim ret As UInt32
            Dim workbuf(3) As Byte
            Try
                ' Bytes 60-63. This is the last CMD221 value a 64-byte body can hold.
                Array.Copy(Me.RspData, DC_SP_LKS, workbuf, 0, 4)
                ret = BitConverter.ToUInt32(workbuf, 0)
            Catch ex As Exception
                ret = &H0
            End Try
            Return ret
        End Get
    End Property

    '=============================================================================
    ' 機能：通信制御定義読込処理のメッセージ種類の巡回受信が規定時間を超えた検出時間（秒）
    '
    ' 引数：
    ' 備考：
    '=============================================================================
    Public ReadOnly Property CMD221_CyclickReceiveErrTime() As UInt32
        Get
            Dim ret As UInt32
            Dim workbuf(3) As Byte
            Try
                ' HEADER_LENGTH here is only the body offset 64, between LKS (60) and the literal
                ' 68. It does not skip a header, because RspData holds the body alone.
                Array.Copy(Me.RspData, HEADER_LENGTH, workbuf, 0, 4)
                ret = BitConverter.ToUInt32(workbuf, 0)
            Catch ex As Exception
                ret = &H0
            End Try
            Return ret
        End Get
    End Property

    '=============================================================================
    ' 機能：通信制御定義読込処理のメッセージ種類のメッセージ受信が規定時間を超えた異常
    '
    ' 引数：
    ' 備考：
    '=============================================================================
    Public ReadOnly Property CMD221_MsgReceiveErrCount() As UInt32
        Get
            Dim ret As UInt32
            Dim workbuf(3) As Byte
            Try
                ' Bytes 68-71, following the value at 64-67.
                Array.Copy(Me.RspData, 68, workbuf, 0, 4)
                ret = BitConverter.ToUInt32(workbuf, 0)
            Catch ex As Exception
                ret = &H0
            End Try
            Return ret
        End Get
    End Property

    '=============================================================================
    ' 機能：通信制御定義読込処理のメッセージ種類のメッセージ受信が規定時間を超えた検出時間（秒）
    '
    ' 引数：
    ' 備考：
    '=============================================================================
    Public ReadOnly Property CMD221_MsgReceiveErrTime() As UInt32
        Get
            Dim ret As UInt32
            Dim workbuf(3) As Byte
            Try
                ' Bytes 72-75. A 75-byte body reads every earlier CMD221 value and falls back to 0
                ' only here.
                Array.Copy(Me.RspData, 72, workbuf, 0, 4)
                ret = BitConverter.ToUInt32(workbuf, 0)
            Catch ex As Exception
                ret = &H0
            End Try
            Return ret
        End Get
    End Property
#End Region

#Region "CMD223"
    '=============================================================================
    ' 機能：制御ログ読込処理のメッセージ種類のログ読込チェック周期（秒）
    '
    ' 引数：
    ' 備考：
    '=============================================================================
    Public ReadOnly Property CMD223_LogCheckTime() As UInt32
        Get
            Dim ret As UInt32
            Dim workbuf(3) As Byte
            Try
                ' The check period sits at bytes 0-3. On a little-endian host &H1E,&H00,&H00,&H00
                ' gives 30.
                Array.Copy(Me.RspData, 0, workbuf, 0, 4)
                ret = BitConverter.ToUInt32(workbuf, 0)
            Catch ex As Exception
                ret = &H0
            End Try
            Return ret
        End Get
    End Property

    '=============================================================================
    ' 機能：制御ログ読込処理のメッセージ種類の1個目のIPアドレス
    '
    ' 引数：
    ' 備考：
    '=============================================================================
    Public ReadOnly Property CMD223_IP1() As String
        Get
            '012.003.004.005を形式に合わせる
            Dim workbuf(3) As Byte
            Dim strIP As String
            Try
                ' Bytes 4-7 hold the first address.
                Array.Copy(Me.RspData, 4, workbuf, 0, 4)
                strIP = workbuf(3).ToString & "." & _
                        workbuf(2).ToString & "." & _
                        workbuf(1).ToString & "." & _
                        workbuf(0).ToString
                ' An all-zero address is treated as an empty slot and shown as an empty string,
                ' the same result as a failed read.
                If strIP = "0.0.0.0" Then strIP = String.Empty
            Catch ex As Exception
                strIP = String.Empty
            End Try
            ' The dotted text holds only digits and dots, so Trim leaves it as it is.
            Return strIP.Trim
        End Get
    End Property

    '=============================================================================
    ' 機能：制御ログ読込処理のメッセージ種類の1個目のIPアドレスの読込済数
    '
    ' 引数：
    ' 備考：
    '=============================================================================
    Public ReadOnly Property CMD223_IP1ReceiveCount() As UInt32
        Get
            Dim ret As UInt32
            Dim workbuf(3) As Byte
            Try
                ' Bytes 8-11 hold the count for the first address. It is read on its own, so a
                ' count can come back even when CMD223_IP1 returns an empty string.
                Array.Copy(Me.RspData, 8, workbuf, 0, 4)
                ret = BitConverter.ToUInt32(workbuf, 0)
            Catch ex As Exception
                ret = &H0
            End Try
            Return ret
        End Get
    End Property

    '=============================================================================
    ' 機能：制御ログ読込処理のメッセージ種類の2個目のIPアドレス
    '
    ' 引数：
    ' 備考：
    '=============================================================================
    Public ReadOnly Property CMD223_IP2() As String
        Get
            '012.003.004.005を形式に合わせる
            Dim workbuf(3) As Byte
            Dim strIP As String
            Try
                ' The CMD223 body is a 4-byte check period at 0, then ten pairs of a 4-byte
                ' address and a 4-byte count: 4/8, 12/16, 20/24 and so on up to 76/80. A full read
                ' needs 84 bytes. Here DC_SP_DA only supplies 12.
                Array.Copy(Me.RspData, DC_SP_DA, workbuf, 0, 4)
                strIP = workbuf(3).ToString & "." & _
                        workbuf(2).ToString & "." & _
                        workbuf(1).ToString & "." & _
                        workbuf(0).ToString
                If strIP = "0.0.0.0" Then strIP = String.Empty
            Catch ex As Exception
                strIP = String.Empty
            End Try
            Return strIP.Trim
        End Get
    End Property

    '=============================================================================
    ' 機能：制御ログ読込処理のメッセージ種類の2個目のIPアドレスの読込済数
    '
    ' 引数：
    ' 備考：
    '=============================================================================
    Public ReadOnly Property CMD223_IP2ReceiveCount() As UInt32
        Get
            Dim ret As UInt32
            Dim workbuf(3) As Byte
            Try
                ' Bytes 16-19 hold the count for the second address.
                Array.Copy(Me.RspData, DC_SP_V_SEQ, workbuf, 0, 4)
                ret = BitConverter.ToUInt32(workbuf, 0)
            Catch ex As Exception
                ret = &H0
            End Try
            Return ret
        End Get
    End Property

    '=============================================================================
    ' 機能：制御ログ読込処理のメッセージ種類の3個目のIPアドレス
    '
    ' 引数：
    ' 備考：
    '=============================================================================
    Public ReadOnly Property CMD223_IP3() As String
        Get
            '012.003.004.005を形式に合わせる
            Dim workbuf(3) As Byte
            Dim strIP As String
            Try
                ' Bytes 20-23 hold the third address, with DC_SP_SEQ supplying 20.
                Array.Copy(Me.RspData, DC_SP_SEQ, workbuf, 0, 4)
                strIP = workbuf(3).ToString & "." & _
                        workbuf(2).ToString & "." & _
                        workbuf(1).ToString & "." & _
                        workbuf(0).ToString
                If strIP = "0.0.0.0" Then strIP = String.Empty
            Catch ex As Exception
                strIP = String.Empty
            End Try
            Return strIP.Trim
        End Get
    End Property

    '=============================================================================
    ' 機能：制御ログ読込処理のメッセージ種類の3個目のIPアドレスの読込済数
    '
    ' 引数：
    ' 備考：
    '=============================================================================
    Public ReadOnly Property CMD223_IP3ReceiveCount() As UInt32
        Get
            Dim ret As UInt32
            Dim workbuf(3) As Byte
            Try
                ' Bytes 24-27 hold the third count.
                Array.Copy(Me.RspData, DC_SP_M_CTL, workbuf, 0, 4)
                ret = BitConverter.ToUInt32(workbuf, 0)
            Catch ex As Exception
                ret = &H0
            End Try
            Return ret
        End Get
    End Property

    '=============================================================================
    ' 機能：制御ログ読込処理のメッセージ種類の4個目のIPアドレス
    '
    ' 引数：
    ' 備考：
    '=============================================================================
    Public ReadOnly Property CMD223_IP4() As String
        Get
            '012.003.004.005を形式に合わせる
            Dim workbuf(3) As Byte
            Dim strIP As String
            Try
                ' Bytes 28-31 hold the fourth address.
                Array.Copy(Me.RspData, DC_SP_ULS, workbuf, 0, 4)
                strIP = workbuf(3).ToString & "." & _
                        workbuf(2).ToString & "." & _
                        workbuf(1).ToString & "." & _
                        workbuf(0).ToString
                If strIP = "0.0.0.0" Then strIP = String.Empty
            Catch ex As Exception
                strIP = String.Empty
            End Try
            Return strIP.Trim
        End Get
    End Property

    '=============================================================================
    ' 機能：制御ログ読込処理のメッセージ種類の4個目のIPアドレスの読込済数
    '
    ' 引数：
    ' 備考：
    '=============================================================================
    Public ReadOnly Property CMD223_IP4ReceiveCount() As UInt32
        Get
            Dim ret As UInt32
            Dim workbuf(3) As Byte
            Try
                ' Bytes 32-35 hold the fourth count.
                Array.Copy(Me.RspData, DC_SP_M_ADD, workbuf, 0, 4)
                ret = BitConverter.ToUInt32(workbuf, 0)
            Catch ex As Exception
                ret = &H0
            End Try
            Return ret
        End Get
    End Property

    '=============================================================================
    ' 機能：制御ログ読込処理のメッセージ種類の5個目のIPアドレス
    '
    ' 引数：
    ' 備考：
    '=============================================================================
    Public ReadOnly Property CMD223_IP5() As String
        Get
            '012.003.004.005を形式に合わせる
            Dim workbuf(3) As Byte
            Dim strIP As String
            Try
                ' Bytes 36-39 hold the fifth address. DC_SP_MFT supplies only the number 36.
                Array.Copy(Me.RspData, DC_SP_MFT, workbuf, 0, 4)
                strIP = workbuf(3).ToString & "." & _
                        workbuf(2).ToString & "." & _
                        workbuf(1).ToString & "." & _
                        workbuf(0).ToString
                If strIP = "0.0.0.0" Then strIP = String.Empty
            Catch ex As Exception
                strIP = String.Empty
            End Try
            Return strIP.Trim
        End Get
    End Property

    '=============================================================================
    ' 機能：制御ログ読込処理のメッセージ種類の5個目のIPアドレスの読込済数
    '
    ' 引数：
    ' 備考：
    '=============================================================================
    Public ReadOnly Property CMD223_IP5ReceiveCount() As UInt32
        Get
            Dim ret As UInt32
            Dim workbuf(3) As Byte
            Try
                ' Bytes 40-43 hold the fifth count.
                Array.Copy(Me.RspData, DC_SP_TCD, workbuf, 0, 4)
                ret = BitConverter.ToUInt32(workbuf, 0)
            Catch ex As Exception
                ret = &H0
            End Try
            Return ret
        End Get
    End Property

    '=============================================================================
    ' 機能：制御ログ読込処理のメッセージ種類の6個目のIPアドレス
    '
    ' 引数：
    ' 備考：
    '=============================================================================
    Public ReadOnly Property CMD223_IP6() As String
        Get
            '012.003.004.005を形式に合わせる
            Dim workbuf(3) As Byte
            Dim strIP As String
            Try
                ' Bytes 44-47 hold the sixth address.
                Array.Copy(Me.RspData, DC_SP_C_ADD1, workbuf, 0, 4)
                strIP = workbuf(3).ToString & "." & _
                        workbuf(2).ToString & "." & _
                        workbuf(1).ToString & "." & _
                        workbuf(0).ToString
                If strIP = "0.0.0.0" Then strIP = String.Empty
            Catch ex As Exception
                strIP = String.Empty
            End Try
            Return strIP.Trim
        End Get
    End Property

    '=============================================================================
    ' 機能：制御ログ読込処理のメッセージ種類の6個目のIPアドレスの読込済数
    '
    ' 引数：
    ' 備考：
    '=============================================================================
    Public ReadOnly Property CMD223_IP6ReceiveCount() As UInt32
        Get
            Dim ret As UInt32
            Dim workbuf(3) As Byte
            Try
                ' Bytes 48-51 hold the sixth count.
                Array.Copy(Me.RspData, DC_SP_C_ADD2, workbuf, 0, 4)
                ret = BitConverter.ToUInt32(workbuf, 0)
            Catch ex As Exception
                ret = &H0
            End Try
            Return ret
        End Get
    End Property

    '=============================================================================
    ' 機能：制御ログ読込処理のメッセージ種類の7個目のIPアドレス
    '
    ' 引数：
    ' 備考：
    '=============================================================================
    Public ReadOnly Property CMD223_IP7() As String
        Get
            '012.003.004.005を形式に合わせる
            Dim workbuf(3) As Byte
            Dim strIP As String
            Try
                ' Bytes 52-55 hold the seventh address.
                Array.Copy(Me.RspData, DC_SP_MODE, workbuf, 0, 4)
                strIP = workbuf(3).ToString & "." & _
                        workbuf(2).ToString & "." & _
                        workbuf(1).ToString & "." & _
                        workbuf(0).ToString
                If strIP = "0.0.0.0" Then strIP = String.Empty
            Catch ex As Exception
                strIP = String.Empty
            End Try
            Return strIP.Trim
        End Get
    End Property

    '=============================================================================
    ' 機能：制御ログ読込処理のメッセージ種類の7個目のIPアドレスの読込済数
    '
    ' 引数：
    ' 備考：
    '=============================================================================
    Public ReadOnly Property CMD223_IP7ReceiveCount() As UInt32
        Get
            Dim ret As UInt32
            Dim workbuf(3) As Byte
            Try
                ' Bytes 56-59 hold the seventh count.
                Array.Copy(Me.RspData, DC_SP_CBN, workbuf, 0, 4)
                ret = BitConverter.ToUInt32(workbuf, 0)
            Catch ex As Exception
                ret = &H0
            End Try
            Return ret
        End Get
    End Property

    '=============================================================================
    ' 機能：制御ログ読込処理のメッセージ種類の8個目のIPアドレス
    '
    ' 引数：
    ' 備考：
    '=============================================================================
    Public ReadOnly Property CMD223_IP8() As String
        Get
            '012.003.004.005を形式に合わせる
            Dim workbuf(3) As Byte
            Dim strIP As String
            Try
                ' Bytes 60-63 hold the eighth address, the last one a 64-byte body can hold.
                Array.Copy(Me.RspData, DC_SP_LKS, workbuf, 0, 4)
                strIP = workbuf(3).ToString & "." & _
                        workbuf(2).ToString & "." & _
                        workbuf(1).ToString & "." & _
                        workbuf(0).ToString
                If strIP = "0.0.0.0" Then strIP = String.Empty
            Catch ex As Exception
                strIP = String.Empty
            End Try
            Return strIP.Trim
        End Get
    End Property

    '=============================================================================
    ' 機能：制御ログ読込処理のメッセージ種類の8個目のIPアドレスの読込済数
    '
    ' 引数：
    ' 備考：
    '=============================================================================
    Public ReadOnly Property CMD223_IP8ReceiveCount() As UInt32
        Get
            Dim ret As UInt32
            Dim workbuf(3) As Byte
            Try
                ' HEADER_LENGTH only supplies body offset 64, the count paired with the 8th
                ' address at 60.
                Array.Copy(Me.RspData, HEADER_LENGTH, workbuf, 0, 4)
                ret = BitConverter.ToUInt32(workbuf, 0)
            Catch ex As Exception
                ret = &H0
            End Try
            Return ret
        End Get
    End Property

    '=============================================================================
    ' 機能：制御ログ読込処理のメッセージ種類の9個目のIPアドレス
    '
    ' 引数：
    ' 備考：
    '=============================================================================
    Public ReadOnly Property CMD223_IP9() As String
        Get
            '012.003.004.005を形式に合わせる
            Dim workbuf(3) As Byte
            Dim strIP As String
            Try
                ' Literal offsets 68, 72, 76 and 80 continue the 4-byte stride past the
                ' header-constant range, which ends at 64.
                Array.Copy(Me.RspData, 68, workbuf, 0, 4)
                strIP = workbuf(3).ToString & "." & _
                        workbuf(2).ToString & "." & _
                        workbuf(1).ToString & "." & _
                        workbuf(0).ToString
                If strIP = "0.0.0.0" Then strIP = String.Empty
            Catch ex As Exception
                strIP = String.Empty
            End Try
            Return strIP.Trim
        End Get
    End Property

    '=============================================================================
    ' 機能：制御ログ読込処理のメッセージ種類の9個目のIPアドレスの読込済数
    '
    ' 引数：
    ' 備考：
    '=============================================================================
    Public ReadOnly Property CMD223_IP9ReceiveCount() As UInt32
        Get
            Dim ret As UInt32
            Dim workbuf(3) As Byte
            Try
                ' Bytes 72-75 hold the ninth count.
                Array.Copy(Me.RspData, 72, workbuf, 0, 4)
                ret = BitConverter.ToUInt32(workbuf, 0)
            Catch ex As Exception
                ret = &H0
            End Try
            Return ret
        End Get
    End Property

    '=============================================================================
    ' 機能：制御ログ読込処理のメッセージ種類の10個目のIPアドレス
    '
    ' 引数：
    ' 備考：
    '=============================================================================
    Public ReadOnly Property CMD223_IP10() As String
        Get
            '012.003.004.005を形式に合わせる
            Dim workbuf(3) As Byte
            Dim strIP As String
            Try
                ' Bytes 76-79 hold the tenth address. An 80-byte body yields this address, but its
                ' count at 80 falls back to 0.
                Array.Copy(Me.RspData, 76, workbuf, 0, 4)
                strIP = workbuf(3).ToString & "." & _
                        workbuf(2).ToString & "." & _
                        workbuf(1).ToString & "." & _
                        workbuf(0).ToString
                If strIP = "0.0.0.0" Then strIP = String.Empty
            Catch ex As Exception
                strIP = String.Empty
            End Try
            Return strIP.Trim
        End Get
    End Property

    '=============================================================================
    ' 機能：制御ログ読込処理のメッセージ種類の10個目のIPアドレスの読込済数
    '
    ' 引数：
    ' 備考：
    '=============================================================================
    Public ReadOnly Property CMD223_IP10ReceiveCount() As UInt32
        Get
            Dim ret As UInt32
            Dim workbuf(3) As Byte
            Try
                ' Bytes 80-83 are the last CMD223 field.
                Array.Copy(Me.RspData, 80, workbuf, 0, 4)
                ret = BitConverter.ToUInt32(workbuf, 0)
            Catch ex As Exception
                ret = &H0
            End Try
            Return ret
        End Get
    End Property
#End Region

#Region "CMD224"
    '=============================================================================
    ' 機能：通信設定応答定義読込処理のメッセージ種類の応答装置名称
    '
    ' 引数：
    ' 備考：
    '=============================================================================
    Public ReadOnly Property CMD224_NodeName() As String
        Get
            Dim ret As String
            Dim workbuf(9) As Byte
            Try
                ' The name field is bytes 0-9 of the body and is always read as all 10 bytes.
                ' Whatever the device puts after a shorter name is decoded along with it.
                Array.Copy(Me.RspData, 0, workbuf, 0, 10)
                ' The system's default ANSI code page decodes the fixed 10-byte field. Trim
                ' removes white-space padding only, so NUL bytes in the field stay in the string.
                ret = System.Text.Encoding.Default.GetString(workbuf)
            Catch ex As Exception
                ret = String.Empty
            End Try
            ' The fallback String.Empty stays empty after Trim. A failed read and a name of only
            ' spaces therefore give the same result.
            Return ret.Trim
        End Get
    End Property

    '=============================================================================
    ' 機能：通信設定応答定義読込処理のメッセージ種類の接続ポート#1の伝送路種類
    '
    ' 引数：
    ' 備考：
    '=============================================================================
    Public ReadOnly Property CMD224_Com1Address() As String
        Get
            Dim ret As UInt16
            Dim workbuf(1) As Byte
            Try
                ' In the CMD224 body the name fills bytes 0-9, and the port words sit at 12, 14,
                ' 16 and 18. DC_SP_DA only supplies 12.
                Array.Copy(Me.RspData, DC_SP_DA, workbuf, 0, 2)
                ' Bytes 12-13 are shown in hex, so &H01,&H00 gives "1" and &H0A,&H00 gives "A".
                ret = BitConverter.ToUInt16(workbuf, 0)
            Catch ex As Exception
                ret = &H0
            End Try
            Return Hex(ret)
        End Get
    End Property

    '=============================================================================
    ' 機能：通信設定応答定義読込処理のメッセージ種類の接続ポート#1のユーザ割り当て領域
    '
    ' 引数：
    ' 備考：
    '=============================================================================
    Public ReadOnly Property CMD224_Com1Size() As Integer
        Get
            Dim ret As UInt16
            Dim workbuf(1) As Byte
            Try
                ' Bytes 14-15 are returned as a number rather than as hex text.
                Array.Copy(Me.RspData, 14, workbuf, 0, 2)
                ret = BitConverter.ToUInt16(workbuf, 0)
            Catch ex As Exception
                ret = &H0
            End Try
            Return ret
        End Get
    End Property

    '=============================================================================
    ' 機能：通信設定応答定義読込処理のメッセージ種類の接続ポート#2の伝送路種類
    '
    ' 引数：
    ' 備考：
    '=============================================================================
    Public ReadOnly Property CMD224_Com2Address() As String
        Get
            Dim ret As UInt16
            Dim workbuf(1) As Byte
            Try
                ' Bytes 16-17 hold the port #2 value, shown in hex.
                Array.Copy(Me.RspData, DC_SP_V_SEQ, workbuf, 0, 2)
                ret = BitConverter.ToUInt16(workbuf, 0)
            Catch ex As Exception
                ret = &H0
            End Try
            Return Hex(ret)
        End Get
    End Property

    '=============================================================================
    ' 機能：通信設定応答定義読込処理のメッセージ種類の接続ポート#2のユーザ割り当て領域
    '
    ' 引数：
    ' 備考：
    '=============================================================================
    Public ReadOnly Property CMD224_Com2Size() As Integer
        Get
            Dim ret As UInt16
            Dim workbuf(1) As Byte
            Try
                ' Bytes 18-19 are the last port word, read before the one-byte fields at 20 and
                ' 22.
                Array.Copy(Me.RspData, 18, workbuf, 0, 2)
                ret = BitConverter.ToUInt16(workbuf, 0)
            Catch ex As Exception
                ret = &H0
            End Try
            Return ret
        End Get
    End Property

    '=============================================================================
    ' 機能：通信設定応答定義読込処理のメッセージ種類のトークン保持時間
    '
    ' 引数：
    ' 備考：
    '=============================================================================
    Public ReadOnly Property CMD224_TokenHoldTime() As Integer
        Get
            Dim ret As Byte
            Dim workbuf(0) As Byte
            Try
                ' DC_SP_SEQ supplies 20. Only one byte is read, so the value is 0-255, unlike the
                ' 2-byte token hold time of CMD226 and CMD227.
                Array.Copy(Me.RspData, DC_SP_SEQ, workbuf, 0, 1)
                ret = workbuf(0)
            Catch ex As Exception
                ret = &H0
            End Try
            Return ret
        End Get
    End Property

    '=============================================================================
    ' 機能：通信設定応答定義読込処理のメッセージ種類の最小フレーム数
    '
    ' 引数：
    ' 備考：
    '=============================================================================
    Public ReadOnly Property CMD224_MinFrame() As Integer
        Get
            Dim ret As Byte
            Dim workbuf(0) As Byte
            Try
                ' This is a single byte at body offset 22, so the range is 0-255.
                Array.Copy(Me.RspData, 22, workbuf, 0, 1)
                ret = workbuf(0)
            Catch ex As Exception
                ret = &H0
            End Try
            Return ret
        End Get
    End Property

#End Region

#Region "CMD226"
    '=============================================================================
    ' 機能：装置情報定義応答読込処理のメッセージ種類の応答装置情報ノード番号
    '
    ' 引数：
    ' 備考：
    '=============================================================================
    Public ReadOnly Property CMD226_NodeNo() As String
        Get
            Dim ret As UInt16
            Dim workbuf(1) As Byte
            Try
                ' The CMD226 body runs as words at 0, 4, 6, 8, 10, 12, 14 and 16, 10-byte names at
                ' 20, 32 and 44, then words at 56, 58, 60 and 62. A full read needs 64 bytes.
                Array.Copy(Me.RspData, 0, workbuf, 0, 2)
                ' Bytes 0-1 are shown in decimal. A failed read gives "0", the same text as node
                ' number 0.
                ret = BitConverter.ToUInt16(workbuf, 0)
            Catch ex As Exception
                ret = &H0
            End Try
            Return ret.ToString
        End Get
    End Property

    '=============================================================================
    ' 機能：装置情報定義応答読込処理のメッセージ種類の接続ポート#1の伝送路種類
    '
    ' 引数：
    ' 備考：
    '=============================================================================
    Public ReadOnly Property CMD226_Com1Address() As String
        Get
            Dim ret As UInt16
            Dim workbuf(1) As Byte
            Try
                ' Bytes 4-5 are shown in hex.
                Array.Copy(Me.RspData, 4, workbuf, 0, 2)
                ret = BitConverter.ToUInt16(workbuf, 0)
            Catch ex As Exception
                ret = &H0
            End Try
            Return Hex(ret)
        End Get
    End Property

    '=============================================================================
    ' 機能：装置情報定義応答読込処理のメッセージ種類の接続ポート#1のユーザ割り当て領域
    '
    ' 引数：
    ' 備考：
    '=============================================================================
    Public ReadOnly Property CMD226_Com1Size() As Integer
        Get
            Dim ret As UInt16
            Dim workbuf(1) As Byte
            Try
                ' Bytes 6-7 are returned as a number.
                Array.Copy(Me.RspData, 6, workbuf, 0, 2)
                ret = BitConverter.ToUInt16(workbuf, 0)
            Catch ex As Exception
                ret = &H0
            End Try
            Return ret
        End Get
    End Property

    '=============================================================================
    ' 機能：装置情報定義応答読込処理のメッセージ種類の接続ポート#2の伝送路種類
    '
    ' 引数：
    ' 備考：
    '=============================================================================
    Public ReadOnly Property CMD226_Com2Address() As String
        Get
            Dim ret As UInt16
            Dim workbuf(1) As Byte
            Try
                ' Bytes 8-9 are shown in hex.
                Array.Copy(Me.RspData, 8, workbuf, 0, 2)
                ret = BitConverter.ToUInt16(workbuf, 0)
            Catch ex As Exception
                ret = &H0
            End Try
            Return Hex(ret)
        End Get
    End Property

    '=============================================================================
    ' 機能：装置情報定義応答読込処理のメッセージ種類の接続ポート#2のユーザ割り当て領域
    '
    ' 引数：
    ' 備考：
    '=============================================================================
    Public ReadOnly Property CMD226_Com2Size() As Integer
        Get
            Dim ret As UInt16
            Dim workbuf(1) As Byte
            Try
                ' Bytes 10-11 are returned as a number.
                Array.Copy(Me.RspData, 10, workbuf, 0, 2)
                ret = BitConverter.ToUInt16(workbuf, 0)
            Catch ex As Exception
                ret = &H0
            End Try
            Return ret
        End Get
    End Property

    '=============================================================================
    ' 機能：装置情報定義応答読込処理のメッセージ種類の起動状態
    '
    ' 引数：
    ' 備考：
    '=============================================================================
    Public ReadOnly Property CMD226_UpState() As String
        Get
            Dim ret As UInt16
            Dim workbuf(1) As Byte
            Try
                ' Bytes 12-13 are shown in hex, so &H01,&H00 gives "1".
                Array.Copy(Me.RspData, DC_SP_DA, workbuf, 0, 2)
                ret = BitConverter.ToUInt16(workbuf, 0)
            Catch ex As Exception
                ret = &H0
            End Try
            Return Hex(ret)
        End Get
    End Property

    '=============================================================================
    ' 機能：装置情報定義応答読込処理のメッセージ種類のトークン保持時間
    '
    ' 引数：
    ' 備考：
    '=============================================================================
    Public ReadOnly Property CMD226_TokenHoldTime() As Integer
        Get
            Dim ret As UInt16
            Dim workbuf(1) As Byte
            Try
                Array.Copy(Me.RspData, 14, workbuf, 0, 2)
                ' Bytes 14-15 form a 2-byte value. On a little-endian host &H2C,&H01 gives 300,
                ' which the one-byte CMD224 field could not hold.
                ret = BitConverter.ToUInt16(workbuf, 0)
            Catch ex As Exception
                ret = &H0
            End Try
            Return ret
        End Get
    End Property

    '=============================================================================
    ' 機能：装置情報定義応答読込処理のメッセージ種類の最小フレーム数
    '
    ' 引数：
    ' 備考：
    '=============================================================================
    Public ReadOnly Property CMD226_MinFrame() As Integer
        Get
            Dim ret As UInt16
            Dim workbuf(1) As Byte
            Try
                ' Bytes 16-17, with DC_SP_V_SEQ supplying 16.
                Array.Copy(Me.RspData, DC_SP_V_SEQ, workbuf, 0, 2)
                ret = BitConverter.ToUInt16(workbuf, 0)
            Catch ex As Exception
                ret = &H0
            End Try
            Return ret
        End Get
    End Property

    '=============================================================================
    ' 機能：装置情報定義応答読込処理のメッセージ種類のベンダー名称
    '
    ' 引数：
    ' 備考：
    '=============================================================================
    Public ReadOnly Property CMD226_VenderName() As String
        Get
            Dim ret As String
            Dim workbuf(9) As Byte
            Try
                ' DC_SP_SEQ supplies 20. The name takes bytes 20-29, so the body must hold at
                ' least 30 bytes.
                Array.Copy(Me.RspData, DC_SP_SEQ, workbuf, 0, 10)
                ret = System.Text.Encoding.Default.GetString(workbuf)
            Catch ex As Exception
                ret = String.Empty
            End Try
            Return ret.Trim
        End Get
    End Property

    '=============================================================================
    ' 機能：装置情報定義応答読込処理のメッセージ種類のベンダースタイル
    '
    ' 引数：
    ' 備考：
    '=============================================================================
    Public ReadOnly Property CMD226_VenderStyle() As String
        Get
            Dim ret As String
            Dim workbuf(9) As Byte
            Try
                ' Bytes 32-41 hold the vender style, so the body needs at least 42 bytes.
                Array.Copy(Me.RspData, DC_SP_M_ADD, workbuf, 0, 10)
                ret = System.Text.Encoding.Default.GetString(workbuf)
            Catch ex As Exception
                ret = String.Empty
            End Try
            Return ret.Trim
        End Get
    End Property

    '=============================================================================
    ' 機能：装置情報定義応答読込処理のメッセージ種類の装置名称
    '
    ' 引数：
    ' 備考：
    '=============================================================================
    Public ReadOnly Property CMD226_NodeName() As String
        Get
            Dim ret As String
            Dim workbuf(9) As Byte
            Try
                ' Bytes 44-53 hold the node name, so the body needs at least 54 bytes.
                Array.Copy(Me.RspData, DC_SP_C_ADD1, workbuf, 0, 10)
                ret = System.Text.Encoding.Default.GetString(workbuf)
            Catch ex As Exception
                ret = String.Empty
            End Try
            Return ret.Trim
        End Get
    End Property

    '=============================================================================
    ' 機能：装置情報定義応答読込処理のメッセージ種類のプロートコール種別
    '
    ' 引数：
    ' 備考：
    '=============================================================================
    Public ReadOnly Property CMD226_ProtcolType() As String
        Get
            Dim ret As UInt16
            Dim workbuf(1) As Byte
            Try
                ' Bytes 56-57 are shown in hex.
                Array.Copy(Me.RspData, DC_SP_CBN, workbuf, 0, 2)
                ret = BitConverter.ToUInt16(workbuf, 0)
            Catch ex As Exception
                ret = &H0
            End Try
            Return Hex(ret)
        End Get
    End Property

    '=============================================================================
    ' 機能：装置情報定義応答読込処理のメッセージ種類のFA-LINKの状態
    '
    ' 引数：
    ' 備考：
    '=============================================================================
    Public ReadOnly Property CMD226_FAState() As String
        Get
            Dim ret As UInt16
            Dim workbuf(1) As Byte
            Try
                ' Bytes 58-59 are shown in hex, with DC_SP_BSIZE supplying 58.
                Array.Copy(Me.RspData, DC_SP_BSIZE, workbuf, 0, 2)
                ret = BitConverter.ToUInt16(workbuf, 0)
            Catch ex As Exception
                ret = &H0
            End Try
            Return Hex(ret)
        End Get
    End Property

    '=============================================================================
    ' 機能：装置情報定義応答読込処理のメッセージ種類の自局状態
    '
    ' 引数：
    ' 備考：
    '=============================================================================
    Public ReadOnly Property CMD226_MyState() As String
        Get
            Dim ret As UInt16
            Dim workbuf(1) As Byte
            Try
                ' Bytes 60-61 are shown in hex, with DC_SP_LKS supplying 60.
                Array.Copy(Me.RspData, DC_SP_LKS, workbuf, 0, 2)
                ret = BitConverter.ToUInt16(workbuf, 0)
            Catch ex As Exception
                ret = &H0
            End Try
            Return Hex(ret)
        End Get
    End Property

    '=============================================================================
    ' 機能：装置情報定義応答読込処理のメッセージ種類のノードクラス
    '
    ' 引数：
    ' 備考：
    '=============================================================================
    Public ReadOnly Property CMD226_NodeClass() As Integer
        Get
            Dim ret As UInt16
            Dim workbuf(1) As Byte
            Try
                ' DC_SP_RCT supplies 62, the last word of the CMD226 body. It is read whenever the
                ' body has at least 64 bytes.
                Array.Copy(Me.RspData, DC_SP_RCT, workbuf, 0, 2)
                ret = BitConverter.ToUInt16(workbuf, 0)
            Catch ex As Exception
                ret = &H0
            End Try
            Return ret
        End Get
    End Property

#End Region

#Region "CMD227"
    '=============================================================================
    ' 機能：通信設定応答定義応答設定処理のメッセージ種類の接続ポート#1の伝送路種類
    '
    ' 引数：
    ' 備考：
    '=============================================================================
    Public ReadOnly Property CMD227_Com1Address() As String
        Get
            Dim ret As UInt16
            Dim workbuf(1) As Byte
            Try
                ' Bytes 0-1 are shown in hex.
                Array.Copy(Me.RspData, 0, workbuf, 0, 2)
                ret = BitConverter.ToUInt16(workbuf, 0)
            Catch ex As Exception
                ret = &H0
            End Try
            Return Hex(ret)
        End Get
    End Property

    '=============================================================================
    ' 機能：通信設定応答定義応答設定処理のメッセージ種類の接続ポート#1のユーザ割り当て領域
    '
    ' 引数：
    ' 備考：
    '=============================================================================
    Public ReadOnly Property CMD227_Com1Size() As Integer
        Get
            Dim ret As UInt16
            Dim workbuf(1) As Byte
            Try
                ' Bytes 2-3 are returned as a number.
                Array.Copy(Me.RspData, 2, workbuf, 0, 2)
                ret = BitConverter.ToUInt16(workbuf, 0)
            Catch ex As Exception
                ret = &H0
            End Try
            Return ret
        End Get
    End Property

    '=============================================================================
    ' 機能：通信設定応答定義応答設定処理のメッセージ種類の接続ポート#2の伝送路種類
    '
    ' 引数：
    ' 備考：
    '=============================================================================
    Public ReadOnly Property CMD227_Com2Address() As String
        Get
            Dim ret As UInt16
            Dim workbuf(1) As Byte
            Try
                ' Bytes 4-5 are shown in hex.
                Array.Copy(Me.RspData, 4, workbuf, 0, 2)
                ret = BitConverter.ToUInt16(workbuf, 0)
            Catch ex As Exception
                ret = &H0
            End Try
            Return Hex(ret)
        End Get
    End Property

    '=============================================================================
    ' 機能：通信設定応答定義応答設定処理のメッセージ種類の接続ポート#2のユーザ割り当て領域
    '
    ' 引数：
    ' 備考：
    '=============================================================================
    Public ReadOnly Property CMD227_Com2Size() As Integer
        Get
            Dim ret As UInt16
            Dim workbuf(1) As Byte
            Try
                ' Bytes 6-7 are returned as a number.
                Array.Copy(Me.RspData, 6, workbuf, 0, 2)
                ret = BitConverter.ToUInt16(workbuf, 0)
            Catch ex As Exception
                ret = &H0
            End Try
            Return ret
        End Get
    End Property

    '=============================================================================
    ' 機能：通信設定応答定義応答設定処理のメッセージ種類のトークン保持時間
    '
    ' 引数：
    ' 備考：
    '=============================================================================
    Public ReadOnly Property CMD227_TokenHoldTime() As Integer
        Get
            Dim ret As UInt16
            Dim workbuf(1) As Byte
            Try
                Array.Copy(Me.RspData, 8, workbuf, 0, 2)
                ' Bytes 8-9 form a 2-byte value. &H2C,&H01 gives 300 on a little-endian host, the
                ' same form CMD226 uses at body offset 14.
                ret = BitConverter.ToUInt16(workbuf, 0)
            Catch ex As Exception
                ret = &H0
            End Try
            Return ret
        End Get
    End Property

    '=============================================================================
    ' 機能：通信設定応答定義応答設定処理のメッセージ種類の最小フレーム数
    '
    ' 引数：
    ' 備考：
    '=============================================================================
    Public ReadOnly Property CMD227_MinFrame() As Integer
        Get
            Dim ret As UInt16
            Dim workbuf(1) As Byte
            Try
                ' Bytes 10-11 are the last CMD227 word before the name.
                Array.Copy(Me.RspData, 10, workbuf, 0, 2)
                ret = BitConverter.ToUInt16(workbuf, 0)
            Catch ex As Exception
                ret = &H0
            End Try
            Return ret
        End Get
    End Property

    '=============================================================================
    ' 機能：通信設定応答定義応答設定処理のメッセージ種類の装置名称
    '
    ' 引数：
    ' 備考：
    '=============================================================================
    Public ReadOnly Property CMD227_NodeName() As String
        Get
            Dim ret As String
            Dim workbuf(9) As Byte
            Try
                ' In the CMD227 body the words sit at 0-10 and the 10-byte name at 12-21. DC_SP_DA
                ' only supplies 12.
                Array.Copy(Me.RspData, DC_SP_DA, workbuf, 0, 10)
                ' The name needs a body of 22 bytes. With 21 bytes every CMD227 word still reads,
                ' but the name comes back empty.
                ret = System.Text.Encoding.Default.GetString(workbuf)
            Catch ex As Exception
                ret = String.Empty
            End Try
            Return ret.Trim
        End Get
    End Property

#End Region

#End Region

    '=============================================================================
    ' 機能：応答データエンディアン変換
    '
    ' 引数：ByRef outBuffer As Byte()        (IO )応答データバッファ
    ' 備考：
    '=============================================================================
    Public Sub ConvEndianHD(ByRef outBuffer() As Byte)

        ' This swaps the listed multi-byte header fields in place, and only on a little-endian
        ' host; on a big-endian host the buffer is left as is. Running it twice restores the
        ' original bytes. H_TYPE, M_CTL, the 3-byte SA and DA, and every 1-byte field are left
        ' untouched. Nothing here catches exceptions: a Nothing buffer throws, and a buffer
        ' shorter than 64 bytes throws at the first field that no longer fits, leaving earlier
        ' fields already swapped. A 50-byte buffer, for example, fails at C_SZ2 after C_ADD2 was
        ' converted.
        Dim Buffer() As Byte
        '####################################################################
        '##  TFL：データ長  ##
        ReDim Buffer(3)
        ' Example: TFL bytes &H00,&H00,&H01,&H00 become &H00,&H01,&H00,&H00, which
        ' BitConverter.ToUInt32 then reads as 256 on a little-endian host.
        Array.Copy(outBuffer, DC_SP_TFL, Buffer, 0, 4)
        ' IsLittleEndian describes the host. It is tested again for every field but cannot change
        ' during the call, so either all listed fields are reversed or none are.
        If BitConverter.IsLittleEndian = True Then
            ' Array.Reverse changes only the small buffer. The header bytes change at the copy
            ' back that follows.
            Array.Reverse(Buffer)
        End If
        ' The reversed bytes go back to the same offset, so the buffer length and every other
        ' field stay where they were.
        Array.Copy(Buffer, 0, outBuffer, DC_SP_TFL, 4)

        '  V-SEQ：有効データシーケンス番号  ##
        ReDim Buffer(3)
        ' V_SEQ at bytes 16-19: &H00,&H00,&H00,&H05 become &H05,&H00,&H00,&H00, which read as 5 on
        ' a little-endian host.
        Array.Copy(outBuffer, DC_SP_V_SEQ, Buffer, 0, 4)
        If BitConverter.IsLittleEndian = True Then
            Array.Reverse(Buffer)
        End If
        Array.Copy(Buffer, 0, outBuffer, DC_SP_V_SEQ, 4)

        '  SEQ：シーケンス番号  ##
        ReDim Buffer(3)
        ' SEQ at bytes 20-23 directly follows V_SEQ. M_CTL at 24-27 comes next and is left as
        ' received.
        Array.Copy(outBuffer, DC_SP_SEQ, Buffer, 0, 4)
        If BitConverter.IsLittleEndian = True Then
            Array.Reverse(Buffer)
        End If
        Array.Copy(Buffer, 0, outBuffer, DC_SP_SEQ, 4)

        '  ULS：上位リンクヘッダの長さ  ##
        ReDim Buffer(1)
        ' The 2-byte fields use a fresh 2-byte buffer. Reversing a 4-byte buffer over a 2-byte
        ' field would move bytes of the next field.
        Array.Copy(outBuffer, DC_SP_ULS, Buffer, 0, 2)
        If BitConverter.IsLittleEndian = True Then
            Array.Reverse(Buffer)
        End If
        Array.Copy(Buffer, 0, outBuffer, DC_SP_ULS, 2)

        '  M_SZ：上位リンクデータの長さ(上位機能コード以降)  ##
        ReDim Buffer(1)
        ' M_SZ at bytes 30-31 directly follows ULS at 28-29.
        Array.Copy(outBuffer, DC_SP_M_SZ, Buffer, 0, 2)
        If BitConverter.IsLittleEndian = True Then
            Array.Reverse(Buffer)
        End If
        Array.Copy(Buffer, 0, outBuffer, DC_SP_M_SZ, 2)

        '  M_ADD：有効データ先頭のメモリアドレス  ##
        ReDim Buffer(3)
        ' M_ADD at bytes 32-35. The single bytes MFT at 36 and M_RLT at 37 stay as received, so
        ' RecH_M_RLT reads the same value whether or not this conversion ran.
        Array.Copy(outBuffer, DC_SP_M_ADD, Buffer, 0, 4)
        If BitConverter.IsLittleEndian = True Then
            Array.Reverse(Buffer)
        End If
        Array.Copy(Buffer, 0, outBuffer, DC_SP_M_ADD, 4)

        '  Reserve1
        ReDim Buffer(1)
        ' RESERVE1 at bytes 38-39 is swapped like any other 2-byte field.
        Array.Copy(outBuffer, DC_SP_RESERVE1, Buffer, 0, 2)
        If BitConverter.IsLittleEndian = True Then
            Array.Reverse(Buffer)
        End If
        Array.Copy(Buffer, 0, outBuffer, DC_SP_RESERVE1, 2)

        '  TCD：トークン検出時間(秒)  ##
        ReDim Buffer(1)
        ' TCD at bytes 40-41: &H00,&H1E become &H1E,&H00, which read as 30 on a little-endian
        ' host.
        Array.Copy(outBuffer, DC_SP_TCD, Buffer, 0, 2)
        If BitConverter.IsLittleEndian = True Then
            Array.Reverse(Buffer)
        End If
        Array.Copy(Buffer, 0, outBuffer, DC_SP_TCD, 2)

        '  VER：バージョン  ##
        ReDim Buffer(1)
        ' VER at bytes 42-43.
        Array.Copy(outBuffer, DC_SP_VER, Buffer, 0, 2)
        If BitConverter.IsLittleEndian = True Then
            Array.Reverse(Buffer)
        End If
        Array.Copy(Buffer, 0, outBuffer, DC_SP_VER, 2)

        '  C_ADD1：管理情報アドレス１  ##
        ReDim Buffer(1)
        ' C_ADD1 at bytes 44-45.
        Array.Copy(outBuffer, DC_SP_C_ADD1, Buffer, 0, 2)
        If BitConverter.IsLittleEndian = True Then
            Array.Reverse(Buffer)
        End If
        Array.Copy(Buffer, 0, outBuffer, DC_SP_C_ADD1, 2)

        '  C_SZ1：管理情報サイズ１  ##
        ReDim Buffer(1)
        ' C_SZ1 at bytes 46-47.
        Array.Copy(outBuffer, DC_SP_C_SZ1, Buffer, 0, 2)
        If BitConverter.IsLittleEndian = True Then
            Array.Reverse(Buffer)
        End If
        Array.Copy(Buffer, 0, outBuffer, DC_SP_C_SZ1, 2)

        '  C_ADD2：管理情報アドレス２  ##
        ReDim Buffer(1)
        ' C_ADD2 at bytes 48-49.
        Array.Copy(outBuffer, DC_SP_C_ADD2, Buffer, 0, 2)
        If BitConverter.IsLittleEndian = True Then
            Array.Reverse(Buffer)
        End If
        Array.Copy(Buffer, 0, outBuffer, DC_SP_C_ADD2, 2)

        '  C_SZ2：管理情報サイズ２  ##
        ReDim Buffer(1)
        ' C_SZ2 at bytes 50-51.
        Array.Copy(outBuffer, DC_SP_C_SZ2, Buffer, 0, 2)
        If BitConverter.IsLittleEndian = True Then
            Array.Reverse(Buffer)
        End If
        Array.Copy(Buffer, 0, outBuffer, DC_SP_C_SZ2, 2)

        '  MODE：モード  ##
        ReDim Buffer(1)
        ' MODE at bytes 52-53. The single bytes at 54-57 (P_TYPE, PRI, CBN, TBN) are skipped.
        Array.Copy(outBuffer, DC_SP_MODE, Buffer, 0, 2)
        If BitConverter.IsLittleEndian = True Then
            Array.Reverse(Buffer)
        End If
        Array.Copy(Buffer, 0, outBuffer, DC_SP_MODE, 2)

        '  BSIZE：バッファサイズ  ##
        ReDim Buffer(1)
        ' BSIZE at bytes 58-59. LKS at 60 and TW at 61 are single bytes and are skipped.
        Array.Copy(outBuffer, DC_SP_BSIZE, Buffer, 0, 2)
        If BitConverter.IsLittleEndian = True Then
            Array.Reverse(Buffer)
        End If
        Array.Copy(Buffer, 0, outBuffer, DC_SP_BSIZE, 2)

        '　RCT：ルータノード制御  ##
        ReDim Buffer(1)
        ' RCT covers bytes 62-63, so the buffer must be at least HEADER_LENGTH (64) bytes long.
        Array.Copy(outBuffer, DC_SP_RCT, Buffer, 0, 2)
        If BitConverter.IsLittleEndian = True Then
            Array.Reverse(Buffer)
        End If
        ' After this last write, every swapped field is in host order and can be read with
        ' BitConverter without further reversal.
        Array.Copy(Buffer, 0, outBuffer, DC_SP_RCT, 2)

    End Sub

End Class
