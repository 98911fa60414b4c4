''' <summary>
''' Helpers shared by the screens: message box, menu and cursor state, message sequence, input
''' checks and value conversions.
''' </summary>
Module mdlFunction

    Private ReadOnly mMsgSeqLock As New Object

    ''' <summary>
    ''' Shows a message box with the three message parts joined and returns the button pressed.
    ''' </summary>
    Public Function Fnc_DspMsgBox(ByVal pMsgId As String, ByVal pStyle As Integer, ByVal pMsg1 As String,
                                  Optional ByVal pMsg2 As String = "", Optional ByVal pMsg3 As String = "",
                                  Optional ByVal pTitle As String = "") As Integer
        Return MsgBox(pMsg1 & pMsg2 & pMsg3, CType(pStyle, MsgBoxStyle), pTitle)
    End Function

    ''' <summary>
    ''' Enables or disables the main window's menus for the setup screens.
    ''' </summary>
    Public Sub SetEnabledMenu(ByVal pEnabled As Boolean)
        With My.Forms.frmMDIMain
            .mnuIOAssign.Enabled = pEnabled
            .mnuConfig.Enabled = pEnabled
            .mnuSendRecive.Enabled = pEnabled
            .mnuComAssign.Enabled = pEnabled
        End With
    End Sub

    ''' <summary>
    ''' Closes a file writer that a failed write left open. An error from the close itself is
    ''' dropped, as the caller already reports the failed write.
    ''' </summary>
    Public Sub CloseWriter(ByVal pWriter As IO.StreamWriter)
        If IsNothing(pWriter) Then Exit Sub
        Try
            pWriter.Close()
        Catch
        End Try
    End Sub

    'ﾏｳｽｶｰｿﾙを元に戻す
    Public Sub MouseON()
        Cursor.Current = Cursors.Default
    End Sub

    'ﾏｳｽｶｰｿﾙを砂時計にする
    Public Sub MouseOFF()
        Cursor.Current = Cursors.WaitCursor
    End Sub

    ''' <summary>
    ''' Returns the next message sequence number, kept in GAppSetting.lngMsgSeq so that it is saved.
    ''' </summary>
    Public Function IncMsgSeq() As UInteger
        SyncLock mMsgSeqLock
            If GAppSetting.lngMsgSeq >= UInteger.MaxValue Then
                GAppSetting.lngMsgSeq = 0
            End If
            GAppSetting.lngMsgSeq += 1
            Return CUInt(GAppSetting.lngMsgSeq)
        End SyncLock
    End Function

    ''' <summary>
    ''' Bytes as hex text, e.g. "46 41 43 4E".
    ''' </summary>
    Public Function Fnc_ConvHexByteToStr(ByVal pData() As Byte) As String
        If pData Is Nothing Then
            Return String.Empty
        End If
        Return BitConverter.ToString(pData).Replace("-", " ")
    End Function

    ''' <summary>
    ''' True when pValue is hex text whose value lies between the hex bounds pMin and pMax.
    ''' </summary>
    Public Function ChkHexdecimal(ByVal pValue As String, ByVal pMin As String, ByVal pMax As String) As Boolean
        Dim lngValue As Long
        If Not Long.TryParse(pValue, Globalization.NumberStyles.AllowHexSpecifier, Globalization.CultureInfo.InvariantCulture, lngValue) Then
            Return False
        End If
        Return lngValue >= Convert.ToInt64(pMin, 16) AndAlso lngValue <= Convert.ToInt64(pMax, 16)
    End Function

    ''' <summary>
    ''' Checks one part of an IP address: 0 valid, 1 empty, 2 not a number, 3 outside pMin to 254.
    ''' </summary>
    Public Function ChkInputIP(ByVal pMin As Integer, ByVal pValue As String) As Integer
        Dim intValue As Integer
        If String.IsNullOrEmpty(pValue) Then
            Return 1
        End If
        If Not Integer.TryParse(pValue, Globalization.NumberStyles.None, Globalization.CultureInfo.InvariantCulture, intValue) Then
            Return 2
        End If
        If intValue < pMin OrElse intValue > 254 Then
            Return 3
        End If
        Return 0
    End Function

    ''' <summary>
    ''' True when the text holds a full-width character (one that is neither ASCII nor half-width
    ''' katakana).
    ''' </summary>
    Public Function ChkIsWideChar(ByVal pValue As String) As Boolean
        For Each c As Char In pValue
            If AscW(c) > &H7F AndAlso (AscW(c) < &HFF61 OrElse AscW(c) > &HFF9F) Then
                Return True
            End If
        Next
        Return False
    End Function

    Public Function ChkFileExists(ByVal pPath As String) As Boolean
        Return System.IO.File.Exists(pPath)
    End Function

    ''' <summary>
    ''' The folder of the program's exe.
    ''' </summary>
    Public Function GetAppPath() As String
        Return System.IO.Path.GetDirectoryName(GetType(mdlFunction).Assembly.Location)
    End Function

    ''' <summary>
    ''' Compares the block pSize1 words from hex address pAdress1 with the block pSize2 words from
    ''' pAdress2. pMode GC_MD_ADCHK_OUT (0): 1 when they overlap; GC_MD_ADCHK_IN (1): 1 when the first
    ''' does not lie inside the second. Otherwise 0.
    ''' </summary>
    Public Function ChkAdressOverlap(ByVal pAdress1 As String, ByVal pSize1 As Integer,
                                     ByVal pAdress2 As String, ByVal pSize2 As Integer, ByVal pMode As Integer) As Integer
        Dim lngStart1 As Long = Convert.ToInt64(pAdress1, 16)
        Dim lngStart2 As Long = Convert.ToInt64(pAdress2, 16)
        Dim lngEnd1 As Long = lngStart1 + pSize1
        Dim lngEnd2 As Long = lngStart2 + pSize2

        If pMode = GC_MD_ADCHK_OUT Then
            If lngStart1 < lngEnd2 AndAlso lngStart2 < lngEnd1 Then
                Return 1
            End If
        Else
            If lngStart1 < lngStart2 OrElse lngEnd1 > lngEnd2 Then
                Return 1
            End If
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Nothing, DBNull or empty text as 0; any other value as it is.
    ''' </summary>
    Public Function LibNumNullChg(ByVal pValue As Object) As Object
        If pValue Is Nothing OrElse IsDBNull(pValue) OrElse pValue.ToString = String.Empty Then
            Return 0
        End If
        Return pValue
    End Function

    ''' <summary>
    ''' Nothing or DBNull as empty text; any other value as text.
    ''' </summary>
    Public Function LibStrNullChg(ByVal pValue As Object) As String
        If pValue Is Nothing OrElse IsDBNull(pValue) Then
            Return String.Empty
        End If
        Return pValue.ToString
    End Function

End Module
