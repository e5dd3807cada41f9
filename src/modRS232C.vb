Option Explicit On
Option Strict Off

Imports System.IO
Imports System.IO.Ports

''' <summary>
''' RS232C のポート開設・解放と、ハンディーからの YMODEM (CRC-16) バッチ受信
''' </summary>
Module modRS232C
    ' YMODEM の制御コード
    Private Const SOH As Integer = &H1      ' 128 bytes ブロック
    Private Const STX As Integer = &H2      ' 1024 bytes ブロック
    Private Const EOT As Integer = &H4
    Private Const ACK As Integer = &H6
    Private Const NAK As Integer = &H15
    Private Const CAN As Integer = &H18
    ''' <summary>
    ''' Sent instead of NAK to ask the sender for CRC-16 blocks. fncYBatch sends it at the start,
    ''' after each file's EOT, and while a header is awaited.
    ''' </summary>
    Private Const CRC_C As Integer = &H43   ' "C"  CRC-16 での送信要求
    ' 読込みの結果 (制御コード以外)
    Private Const RD_TIMEOUT As Integer = -1
    Private Const RD_BADBLOCK As Integer = -2
    Private Const RD_CANCEL As Integer = -3

    ''' <summary>
    ''' Only consecutive failures after the sender has started are counted; the 11th failure in a
    ''' row ends the receive.
    ''' </summary>
    Private Const C_MAX_RETRY As Integer = 10       ' 同じブロックのやり直し回数
    Private Const C_WAIT_MS As Integer = 3000       ' ブロックの先頭を待つ時間
    ''' <summary>
    ''' This is also the wait for a second CAN, and the longest gap allowed between reads inside
    ''' fncReadBytes.
    ''' </summary>
    Private Const C_CHAR_MS As Integer = 1000       ' ブロックの中の文字を待つ時間

    ' CRC-16 (多項式 &H1021) のテーブル
    Private mintCrcTab(255) As Integer

    '*************************************************************************************
    '*
    '*          ＣＲＣテーブル作成
    '*
    '*************************************************************************************
    Public Sub Set_Crctab16()
        ' Must run before the first receive, because fncCrc16 only looks values up in mintCrcTab.
        Dim i As Integer, j As Integer, crc As Integer
        For i = 0 To 255
            ' Byte i goes into the top 8 bits and is shifted out bit by bit, XORing &H1021
            ' whenever bit 15 falls out. For i = 1 the bit reaches bit 15 after 7 shifts, and the
            ' 8th shift gives &H1021.
            crc = i << 8
            For j = 1 To 8
                If (crc And &H8000) <> 0 Then
                    ' The mask keeps the value to 16 bits inside a 32-bit Integer.
                    crc = ((crc << 1) Xor &H1021) And &HFFFF
                Else
                    crc = (crc << 1) And &HFFFF
                End If
            Next j
            mintCrcTab(i) = crc
        Next i
    End Sub

    Private Function fncCrc16(ByVal bytBuf() As Byte, ByVal intStart As Integer, ByVal intLen As Integer) As Integer
        Dim i As Integer, crc As Integer = 0
        For i = intStart To intStart + intLen - 1
            ' Table-driven, high bit first: the top byte of crc XOR the next data byte picks the
            ' entry, which is XORed into crc shifted left by 8. Starting from 0, the result is
            ' compared with the two CRC bytes sent after the data.
            crc = ((crc << 8) And &HFFFF) Xor mintCrcTab(((crc >> 8) Xor bytBuf(i)) And &HFF)
        Next i
        Return crc
    End Function

    '*************************************************************************************
    '*
    '*          RS232Cのポート開設  8N1   正常時は Nothing  異常時は表示するメッセージ
    '*
    '*************************************************************************************
    Public Function fncPortOpen(ByVal strPort As String, ByVal intSpeed As Integer) As String
        Try
            gobjSerialPort = New SerialPort(strPort, intSpeed, Parity.None, 8, StopBits.One)
            gobjSerialPort.Handshake = Handshake.None
            ' Mono では DataReceived が起きないので Read と ReadTimeout で待つ
            gobjSerialPort.ReadTimeout = 100
            gobjSerialPort.Open()
        Catch ex As Exception
            ' Left as Nothing so fncPortClose skips it. The returned text is for the caller to
            ' show, while Nothing means the port opened.
            gobjSerialPort = Nothing
            Return "通信ポート " & strPort & " を開設できません。" & vbNewLine & ex.Message
        End Try
        Return Nothing
    End Function

    '*************************************************************************************
    '*
    '*          RS232Cのポート解放
    '*
    '*************************************************************************************
    Public Sub fncPortClose()
        ' Does nothing when the port was never opened or is already closed.
        If Not (gobjSerialPort Is Nothing) Then
            If gobjSerialPort.IsOpen = True Then gobjSerialPort.Close()
        End If
    End Sub

    '*************************************************************************************
    '*
    '*          YMODEM バッチ受信   0:正常  1〜7:gstrErrMsg の異常
    '*
    '*************************************************************************************
    Public Function YRecv() As Integer
        Dim Retcd As Integer
        gudtRcvInfo.strStatus = ""
        Try
            Retcd = fncYBatch()
            ' 中断・異常の時はハンディーにも中断を送る
            If Retcd <> 0 Then subSend(CAN, CAN, CAN)
        Catch ex As Exception
            subPutLog("通信ポートのエラー " + ex.Message)
            ' Any exception, such as the port failing during a read or write, becomes code 7, and
            ' no CAN is sent on this path.
            Retcd = 7
        End Try
        gudtRcvInfo.dtmEnd = Now
        ' Retcd is 0 to 7 on every path, so it indexes gstrErrMsg.
        gudtRcvInfo.strStatus = gstrErrMsg(Retcd)
        Return Retcd
    End Function

    Private Function fncYBatch() As Integer
        ' Sized for an STX block; SOH blocks use only the first 132 bytes.
        Dim bytBlk(1029) As Byte            ' ブロック番号 2 + データ 1024 + CRC 2
        Dim intCode As Integer, intLen As Integer
        Dim intRetry As Integer = 0
        ' Until the first block arrives, timeouts and bad blocks neither count as retries nor
        ' clear the input. The wait therefore lasts until the sender starts or F1/F3 is pressed.
        Dim blnStarted As Boolean = False   ' ハンディーが送信を始めたか
        Dim blnHeader As Boolean = True     ' ヘッダー(ブロック0)待ち
        Dim intBlkNo As Integer = 0         ' 次に受けるブロック番号
        Dim objData As MemoryStream = Nothing
        Dim lngSize As Long = 0
        Dim strName As String = ""
        Dim pgb As ProgressBar = My.Forms.frmMT0601.ProgressBar1

        subSend(CRC_C)
        Do
            intCode = fncReadBlock(bytBlk, intLen)
            Select Case intCode
                Case RD_CANCEL
                    ' An F1/F3 cancel gives 1, and two CANs from the handheld give 5.
                    Return 1
                Case CAN
                    Return 5
                Case RD_TIMEOUT, RD_BADBLOCK
                    ' ハンディーが始めるまでは "C" を送り続ける
                    If blnStarted Then
                        intRetry += 1
                        ' When the retries run out, the last failure decides the code: a timeout
                        ' gives 2, a bad block gives 3.
                        If intRetry > C_MAX_RETRY Then Return If(intCode = RD_TIMEOUT, 2, 3)
                    End If
                    ' Drops what is left of a broken block, so the next read starts at a block
                    ' header.
                    If blnStarted Then gobjSerialPort.DiscardInBuffer()
                    ' NAK asks again for a data block. While a header is awaited, before the start
                    ' or after an EOT, "C" is sent instead.
                    subSend(If(blnStarted And Not blnHeader, NAK, CRC_C))
                Case EOT
                    ' ファイルの終り  ヘッダーのサイズで切って書き込む
                    If Not blnHeader Then
                        Try
                            Dim bytFile() As Byte = objData.ToArray()
                            ' Data arrives in whole blocks, so the file is cut to the header size.
                            ' For example, 1300 bytes sent as two STX blocks give 2048 bytes,
                            ' trimmed to 1300; with no numeric size nothing is trimmed.
                            If lngSize < bytFile.Length Then ReDim Preserve bytFile(CInt(lngSize) - 1)
                            File.WriteAllBytes(Application.StartupPath & C_DIR_HANDY & "\" & strName, bytFile)
                        Catch ex As Exception
                            subPutLog("受信ﾌｧｲﾙの書込みエラー " + ex.Message)
                            Return 6
                        End Try
                    End If
                    blnHeader = True
                    intRetry = 0
                    ' ACK ends the file, and "C" asks for the next header.
                    subSend(ACK, CRC_C)
                Case Else                   ' SOH STX
                    If Not blnStarted Then
                        blnStarted = True
                        gudtRcvInfo.dtmStart = Now
                    End If
                    intRetry = 0
                    ' A header is block number 0 only while a header is awaited. Block 256 also
                    ' carries number 0, but blnHeader is False then, so it is taken as data.
                    If blnHeader And bytBlk(0) = 0 Then
                        ' ヘッダー  ファイル名 NUL サイズ    ファイル名が空ならバッチの終り
                        If bytBlk(2) = 0 Then
                            subSend(ACK)
                            Return 0
                        End If
                        ' The name runs from offset 2 up to the first NUL. The size text is the
                        ' rest of the block, cut at the first space or NUL, so "Ht.dat", NUL,
                        ' "1300 ..." gives name Ht.dat and size 1300.
                        Dim intNul As Integer = Array.IndexOf(bytBlk, CByte(0), 2)
                        strName = System.Text.Encoding.ASCII.GetString(bytBlk, 2, intNul - 2)
                        Dim strSize As String = System.Text.Encoding.ASCII.GetString(bytBlk, intNul + 1, intLen - intNul - 1)
                        strSize = strSize.Split(New Char() {" "c, Chr(0)})(0)
                        ' A missing or non-numeric size becomes Long.MaxValue, which turns off the
                        ' trimming at EOT.
                        lngSize = If(IsNumeric(strSize), CLng(strSize), Long.MaxValue)
                        gudtRcvInfo.strFileName = strName
                        gudtRcvInfo.intSize = CInt(Math.Min(lngSize, Integer.MaxValue))
                        objData = New MemoryStream()
                        blnHeader = False
                        intBlkNo = 1
                        pgb.Value = 0
                        ' The bar has one step per 128 bytes plus one, capped at 100000. So 1300
                        ' bytes give a maximum of 11, and each STX block adds 8 steps while each
                        ' SOH block adds 1.
                        pgb.Maximum = CInt(Math.Min(lngSize \ 128 + 1, 100000))
                        subSend(ACK, CRC_C)
                    ElseIf Not blnHeader And bytBlk(0) = (intBlkNo And &HFF) Then
                        objData.Write(bytBlk, 2, intLen)
                        intBlkNo += 1
                        pgb.Value = Math.Min(pgb.Maximum, pgb.Value + intLen \ 128)
                        subSend(ACK)
                    ElseIf bytBlk(0) = ((intBlkNo - 1) And &HFF) Then
                        ' 前のブロックの再送 (ACK が届かなかった)
                        subSend(ACK)
                    Else
                        ' Any other number means blocks were skipped, which ends the receive with
                        ' code 4.
                        Return 4
                    End If
            End Select
        Loop
    End Function

    ''' <summary>
    ''' ブロックを1つ読む。SOH/STX は bytBlk にブロック番号・データ・CRCを入れ、intLen はデータ長。
    ''' 戻り値は SOH STX EOT CAN か RD_TIMEOUT RD_BADBLOCK RD_CANCEL
    ''' </summary>
    Private Function fncReadBlock(ByVal bytBlk() As Byte, ByRef intLen As Integer) As Integer
        Dim intHead As Integer = fncReadByte(C_WAIT_MS)
        Select Case intHead
            Case SOH, STX
                intLen = If(intHead = SOH, 128, 1024)
                ' Reads the number, its complement, the data and two CRC bytes: 132 bytes after
                ' SOH, 1028 after STX.
                If Not fncReadBytes(bytBlk, intLen + 4) Then Return RD_BADBLOCK
                ' The number and its complement must XOR to &HFF, for example 1 and &HFE.
                If (bytBlk(0) Xor bytBlk(1)) <> &HFF Then Return RD_BADBLOCK
                ' The CRC covers only the data and arrives high byte first.
                If fncCrc16(bytBlk, 2, intLen) <> (CInt(bytBlk(intLen + 2)) << 8 Or bytBlk(intLen + 3)) Then Return RD_BADBLOCK
                Return intHead
            Case CAN
                ' CAN が2つ続いたら中断
                If fncReadByte(C_CHAR_MS) = CAN Then Return CAN
                ' A lone CAN is treated as a damaged block, so a single stray byte does not end
                ' the receive.
                Return RD_BADBLOCK
            Case EOT, RD_TIMEOUT, RD_CANCEL
                Return intHead
            Case Else
                Return RD_BADBLOCK
        End Select
    End Function

    ' 1文字読む  待つ間も画面は応答し、F1 F3 の中断を受ける
    Private Function fncReadByte(ByVal intWaitMs As Integer) As Integer
        ' Each ReadByte may block for up to the 100 ms port timeout, so the wait can run past
        ' intWaitMs by about that much.
        Dim dtmLimit As Date = Now.AddMilliseconds(intWaitMs)
        Do
            ' Lets the form handle the F1/F3 keys that set gblnFlgCancel while this loop waits.
            Application.DoEvents()
            If gblnFlgCancel Then Return RD_CANCEL
            Try
                Return gobjSerialPort.ReadByte()
            Catch ex As TimeoutException
            End Try
        Loop While Now < dtmLimit
        Return RD_TIMEOUT
    End Function

    Private Function fncReadBytes(ByVal bytBuf() As Byte, ByVal intCount As Integer) As Boolean
        Dim intPos As Integer = 0
        Dim dtmLimit As Date = Now.AddMilliseconds(C_CHAR_MS)
        Do While intPos < intCount
            Try
                intPos += gobjSerialPort.Read(bytBuf, intPos, intCount - intPos)
                ' The deadline moves on after each read that returns bytes, so it limits the gap
                ' between bytes, not the time for the whole block.
                dtmLimit = Now.AddMilliseconds(C_CHAR_MS)
            Catch ex As TimeoutException
                If Now > dtmLimit Then Return False
            End Try
        Loop
        Return True
    End Function

    ''' <summary>
    ''' Each code becomes one byte and all go out in one Write, so pairs such as ACK and "C" leave
    ''' together.
    ''' </summary>
    Private Sub subSend(ByVal ParamArray intCodes() As Integer)
        Dim bytBuf(intCodes.Length - 1) As Byte
        For i As Integer = 0 To intCodes.Length - 1
            bytBuf(i) = CByte(intCodes(i))
        Next i
        gobjSerialPort.Write(bytBuf, 0, bytBuf.Length)
    End Sub

End Module
