''' <summary>
''' Unpacks acceleration measurement data into per-sample byte records and a list of 12-bit values.
''' decodeTMS_Mode4_MeasData walks 17-byte blocks, each holding four 4-byte samples plus one shared
''' byte, and appends a 7-byte record per sample to arrDataSet. It then reads the bytes after the
''' block area as 3-byte groups into arrTemp. The other functions do the bit masking, bit tests and
''' byte joining; both output lists are only appended to.
''' </summary>
Public Module TMS_Functions

    ''' <summary>
    ''' Atkodē Mode 4 mērījumu datu bloku
    ''' </summary>
    ''' <param name="inputField"></param>
    ''' <param name="timeError"></param>
    ''' <param name="sampleRate">Per second Hz</param>
    ''' <param name="arrDataSet">Returned Byte array with updated values</param>
    ''' <returns></returns>
    Public Function decodeTMS_Mode4_MeasData(ByVal inputField() As Byte, _
                                           ByVal timeError As Integer, _
                                           sampleRate As Integer, _
                                           ByRef arrDataSet As List(Of Byte()), _
                                           ByRef arrTemp As List(Of Integer)) As Integer
        Dim stpByteCount As Integer = 0
        Dim sampleIdx As Integer
        ' Rounded milliseconds per sample, e.g. 100 Hz gives 10 and 3 Hz gives 333.
        Dim lngSample As Integer = 1000 / sampleRate ' cik milisekundes viens mērījums
        ' Upper bound on the sample count, four per 17 bytes rounded, e.g. 34 bytes gives 8 and 40
        ' gives 9; the block checks below stop before a partial block is read.
        Dim Elements As Integer = inputField.Length / 17 * 4

        If inputField.Length < 17 Then Return 0

        sampleIdx = 0
        Dim timeCounter As Integer = 0 ' skaitīt laiku milisekundes
        Dim [sByte] As Integer = 0
        Dim byttemp As Integer ' konvertācijai dabūjam vērtību
        Dim tempByte As Integer
        Dim arrCurTemp As Byte()

        For ByteArrayCounter As Integer = 0 To Elements - 1
            If sampleIdx = 0 Then
                ' At each block start, the loop stops if fewer than 17 bytes remain or if the
                ' block is the 17-character ASCII end marker.
                If (stpByteCount + 17 > inputField.Length) Then
                    Exit For
                End If
                Dim strCheck As String
                strCheck = System.Text.Encoding.ASCII.GetString(inputField, stpByteCount, 17)
                If strCheck = "ACCEL. BLOCK END!" Then
                    Exit For
                End If
            End If
            ReDim arrCurTemp(6)
            ' timeError accumulates per sample, and each rounded thousand adds 1 to field 0; with
            ' 600 the samples get +1, +0, +1, because the remainder (-400, then 200, then -200)
            ' carries over.
            timeCounter = timeCounter + timeError
            [sByte] = timeCounter / 1000
            timeCounter = timeCounter - [sByte] * 1000

            arrCurTemp(0) = lngSample + [sByte]
            ' Fields 1, 2, 4 and 6 come from the sample's bytes 3 (low 5 bits), 0, 1 and 2; field
            ' 5 is always 0.
            arrCurTemp(1) = FormatBit1to5(inputField(stpByteCount + sampleIdx * 4 + 3))
            arrCurTemp(2) = inputField(stpByteCount + sampleIdx * 4 + 0)
            byttemp = FormatBits(inputField(stpByteCount + sampleIdx * 4 + 3), 5, 7) >> 5
            ' Field 3 is 5 bits: the low 3 bits are byte 3's top bits, and the high 2 bits come
            ' from the 17th byte (sample 0 uses bits 6-7, sample 3 uses bits 0-1), shifted below
            ' to bits 3-4.
            tempByte = FormatBits(inputField(16 + stpByteCount), 6 - 2 * sampleIdx, 7 - 2 * sampleIdx)
            Select Case sampleIdx
                Case 0
                    tempByte = tempByte >> 3
                Case 1
                    tempByte = tempByte >> 1
                Case 2
                    tempByte = tempByte << 1
                Case 3
                    tempByte = tempByte << 3
            End Select
            arrCurTemp(3) = byttemp + tempByte
            arrCurTemp(4) = inputField(stpByteCount + sampleIdx * 4 + 1)
            arrCurTemp(5) = 0
            arrCurTemp(6) = inputField(stpByteCount + sampleIdx * 4 + 2)

            sampleIdx = sampleIdx + 1
            If sampleIdx >= 4 Then
                sampleIdx = 0
                stpByteCount = stpByteCount + 17
            End If
            arrDataSet.Add(arrCurTemp)
        Next ByteArrayCounter

        ' Skips 17 bytes past where the block loop stopped, which is the end-marker block when the
        ' loop ended there.
        stpByteCount = stpByteCount + 17

        If inputField.Length > stpByteCount Then
            ' Each group gives firstByte*16 plus the second byte's top nibble, so &HAB, &HC0 gives
            ' &HABC; the third byte and a short tail are ignored.
            For ByteArrayCounter As Integer = stpByteCount To inputField.Length - 3 Step 3
                Dim firstByte As Integer = inputField(ByteArrayCounter + 0)
                Dim secondByte As Integer = inputField(ByteArrayCounter + 1)
                Dim twelveBitValue As Integer = 0
                For a As Integer = 4 To 7
                    If ExamineBit(secondByte, a) = True Then
                        twelveBitValue = twelveBitValue Or 2 ^ (a - 4)
                    End If
                Next
                For a As Integer = 0 To 3
                    If ExamineBit(firstByte, a) = True Then
                        twelveBitValue = twelveBitValue Or 2 ^ (a + 4)
                    End If
                Next
                For a As Integer = 4 To 7
                    If ExamineBit(firstByte, a) = True Then
                        twelveBitValue = twelveBitValue Or 2 ^ (a + 4)
                    End If
                Next
                arrTemp.Add(twelveBitValue)

            Next
        End If

        ' 1 means decoded; the early 0 appends nothing.
        Return 1

    End Function

    '*************************************************

    Public Function FormatBit1to5(ByVal Byt As Integer) As Integer
        ' Clears bits 5-7, so &HFF gives &H1F.
        Dim i As Integer

        For i = 5 To 7
            Byt = Byt And Not (2 ^ i)
        Next i
        FormatBit1to5 = Byt

    End Function

    ''' <summary>
    ''' Clears low-eight bits outside iStart..iEnd and leaves higher bits alone, e.g.
    ''' FormatBits(&amp;HFF, 5, 7) gives &amp;HE0.
    ''' </summary>
    Public Function FormatBits(ByVal iByte As Integer, ByVal iStart As Integer, ByVal iEnd As Integer) As Integer
        'ievada lauki no norādītā(ieskaitot) līdz norādītajam (ieskaitot) tiek atstāti nemainīti,
        '- pārējie tiek izdzēsti
        Dim i As Integer

        For i = 0 To 7
            If i >= iStart And i <= iEnd Then
                'atstājam lauku nemainīgu
            Else
                'dzēšam baitu
                iByte = (iByte) And Not (2 ^ i)
            End If
        Next i
        FormatBits = iByte

    End Function



    ''' <summary>
    ''' b2 fills bits 0-7, and b1's bits 0 to intTotalSize-9 fill bits 8 up; 12 uses b1's low
    ''' nibble, and 8 or less returns b2.
    ''' </summary>
    Public Function combinetoNbit(ByVal intTotalSize As Integer, ByVal b1 As Byte, ByVal b2 As Byte) As Integer
        Dim combinedValue As Integer
        combinedValue = b2
        For a As Integer = 0 To intTotalSize - 9
            If ExamineBit(b1, a) = True Then
                combinedValue = combinedValue Or 2 ^ (a + 8)
            End If
        Next
        combinetoNbit = combinedValue
    End Function

    ''' <summary>
    ''' b1's bits 0-5 land at bits 8-13 above b2.
    ''' </summary>
    Public Function combineto13bit(ByVal b1 As Byte, ByVal b2 As Byte) As Integer
        Dim combinedValue As Integer
        combinedValue = b2
        For a As Integer = 0 To 5
            If ExamineBit(b1, a) = True Then
                combinedValue = combinedValue Or 2 ^ (a + 8)
            End If
        Next
        combineto13bit = combinedValue
    End Function

    ''' <summary>
    ''' Returns -1 (CInt of True) for a set bit and 0 otherwise; callers compare with True, which
    ''' converts to -1.
    ''' </summary>
    Public Function ExamineBit(ByVal [Byte] As Integer, ByVal Bit As Integer) As Integer
        Dim iBit As Integer
        iBit = 2 ^ Bit
        ExamineBit = CInt(([Byte] And iBit) > 0)
    End Function

End Module
