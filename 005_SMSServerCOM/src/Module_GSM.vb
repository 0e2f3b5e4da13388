' Builds and parses SMS PDUs as hex strings for sending and receiving through a GSM modem.
' EncodePDU counts how many parts a message needs, builds the service-centre and destination
' address fields, and encodes the text as packed 7-bit GSM characters, 8-bit bytes or 16-bit
' UTF-16. If a character is missing from the GSM table, it rebuilds the whole message as 16-bit.
' DecodePDU walks an incoming PDU field by field with a running hex offset and returns an SMSInfo;
' it also stores the sender number in SMSManager.SenderNumber. Both rely on the private helpers
' below for hex/binary conversion, nibble swapping and alphabet lookup.
Imports Utility

Friend Module Module_GSM
    ''' <summary>
    ''' GSM 7-bit default alphabet. A character's array index is its 7-bit code, so 'A' sits at 65
    ''' and 'a' at 97. Char2Index searches it when encoding and Decode7BitEncoding indexes it when
    ''' decoding. All 128 entries are needed, or codes would shift.
    ''' </summary>
    Private GSMAlphabet() As Char = {"@"c, "£"c, "$"c, "¥"c, "è"c, "é"c, "ù"c, "ì"c, "ò"c, "Ç"c, ControlChars.Lf, "Ø"c, "ø"c, _
 ControlChars.Cr, "Å"c, "å"c, "Δ"c, "_"c, "Φ"c, "Γ"c, "Λ"c, "Ω"c, "Π"c, "Ψ"c, "Σ"c, "Θ"c, "Ξ"c, "€"c, "Æ"c, "æ"c, _
 "ß"c, "É"c, " "c, "!"c, ControlChars.Quote, "#"c, "¤"c, "%"c, "&"c, "'"c, "("c, ")"c, "*"c, "+"c, ","c, "-"c, "."c, "/"c, _
 "0"c, "1"c, "2"c, "3"c, "4"c, "5"c, "6"c, "7"c, "8"c, "9"c, ":"c, ";"c, "<"c, "="c, ">"c, "?"c, "¡"c, "A"c, "B"c, "C"c, "D"c, _
 "E"c, "F"c, "G"c, "H"c, "I"c, "J"c, "K"c, "L"c, "M"c, "N"c, "O"c, "P"c, "Q"c, "R"c, "S"c, "T"c, "U"c, "V"c, "W"c, "X"c, _
 "Y"c, "Z"c, "Ä"c, "Ö"c, "Ñ"c, "Ü"c, "§"c, "¿"c, _
 "a"c, "b"c, "c"c, "d"c, "e"c, "f"c, "g"c, "h"c, "i"c, "j"c, "k"c, "l"c, "m"c, "n"c, "o"c, "p"c, "q"c, "r"c, "s"c, "t"c, _
 "u"c, "v"c, "w"c, "x"c, "y"c, "z"c, "ä"c, "ö"c, "ñ"c, "ü"c, "à"c}

    ''' <summary>
    ''' Encodes in PDU Format a Text Message
    ''' </summary>
    ''' <param name="strDestinationPhoneNumber">The Phone Number of the recipient</param>
    ''' <param name="strOriginalMessage">The Message's Content</param>
    ''' <param name="intEncoding">The Type of Encoding of the Message</param>
    ''' <returns>The Encoded PDUs, Readys to be Sent with the modem</returns>
    Public Function EncodePDU(ByVal strDestinationPhoneNumber As String, ByVal strOriginalMessage As String, ByVal intEncoding As Integer, ByVal strServiceCenterNumber As String) As List(Of String)
        ' Working copy of the encoding. An input of 8 is changed to 7 just below, so from there on
        ' 8 is handled like 7.
        Dim intEncodingF As Integer = intEncoding
        Dim dtmCurrentTime As Date
        Dim j As Integer
        Dim intNumberOfPDUs As Integer = 1
        Dim PreviousChar As String = String.Empty
        Dim strUnusedBits As String = String.Empty
        Dim Sep7Q As String = String.Empty
        Dim la_Result As New List(Of String)
        Dim li_Result As New List(Of String)
        Dim CurrentChar As String
        Dim strTargetBuffer As String
        Dim strTargetBuffer1 As String

        ' The time is read once, so every part of a multi-part message gets the same reference
        ' byte, which is derived from its millisecond.
        dtmCurrentTime = Now

        Try

            '---[Determination of Messages count]---
            If intEncodingF = 8 Then
                intEncodingF = 7
            End If
            If intEncodingF = 7 Then
                If strOriginalMessage.Length > 160 Then
                    ' Each 7-bit part holds 152 characters once splitting is needed. For example,
                    ' 200 characters gives 1 + 200 \ 152 = 2 parts, and 160 characters stays a
                    ' single part.
                    intNumberOfPDUs = 1 + CInt(strOriginalMessage.Length \ 152)
                Else
                    intNumberOfPDUs = 1
                End If
            End If
            If intEncodingF = 8 Then
                If strOriginalMessage.Length > 140 Then
                    intNumberOfPDUs = 1 + CInt(strOriginalMessage.Length \ 134)
                Else
                    intNumberOfPDUs = 1
                End If
            End If
            If intEncodingF = 16 Then
                ' UCS-2 costs two octets per character, so the limits are counted in octets. For
                ' example, 71 characters is 142 octets, which is over 140, giving 1 + 142 \ 134 =
                ' 2 parts.
                If (strOriginalMessage.Length * 2) > 140 Then
                    intNumberOfPDUs = 1 + CInt((strOriginalMessage.Length * 2) \ 134)
                Else
                    intNumberOfPDUs = 1
                End If
            End If


            '---[Parameters of SMS-Submit-Message]---
            Dim strLenSCA As String = String.Empty
            Dim strExtra As String = String.Empty
            Dim strSCA As String = String.Empty

            ' Without a service-centre number, only the pdu_12 length field is sent. With one, a
            ' type field, the padded and nibble-swapped digits, and their octet count are built.
            If strServiceCenterNumber <> String.Empty Then
                strExtra = My.Resources.pdu_10
                If strServiceCenterNumber.Substring(0, 1) = My.Resources.pdu_4 Then
                    strExtra = My.Resources.pdu_11
                    strServiceCenterNumber = strServiceCenterNumber.Substring(1)
                ElseIf strServiceCenterNumber.Substring(0, 2) = My.Resources.pdu_12 Then
                    strExtra = My.Resources.pdu_11
                    strServiceCenterNumber = strServiceCenterNumber.Substring(2)
                End If
                ' Semi-octet digits must fill whole octets, so an odd-length number is padded with
                ' pdu_8 before the pairs are swapped.
                If strServiceCenterNumber.Length Mod 2 <> 0 Then strServiceCenterNumber = strServiceCenterNumber & My.Resources.pdu_8
                strSCA = reverseString(strServiceCenterNumber)
                ' The length counts the type octet plus the digit octets. For example, a
                ' 2-character type and 12 swapped digits give 14 / 2 = 7, written as "07".
                strLenSCA = ByteToHex((CInt((strExtra & String.Empty & strSCA).Length / 2)), 2)
            Else
                strLenSCA = My.Resources.pdu_12
            End If

            Dim strHeaderUDHI As String = String.Empty
            ' The header written here differs for single and multi-part messages. The catch block
            ' recomputes it when the encoding falls back to 16-bit.
            If intNumberOfPDUs > 1 Then
                strHeaderUDHI = My.Resources.pdu_9
            Else
                strHeaderUDHI = My.Resources.pdu_13
            End If

            Dim strExtra1 As String = My.Resources.pdu_10
            If strDestinationPhoneNumber.Substring(0, 1) = My.Resources.pdu_4 Then
                strExtra1 = My.Resources.pdu_11
                strDestinationPhoneNumber = strDestinationPhoneNumber.Substring(1)
            ElseIf strDestinationPhoneNumber.Substring(0, 2) = My.Resources.pdu_12 Then
                strExtra1 = My.Resources.pdu_11
                strDestinationPhoneNumber = strDestinationPhoneNumber.Substring(2)
            End If

            ' The destination length is the digit count taken before padding. A 5-digit number
            ' gives "05" even though 6 nibbles are written.
            Dim strLenDestinationPhoneNumber As String = ByteToHex(strDestinationPhoneNumber.Length, 2)
            If strDestinationPhoneNumber.Length Mod 2 <> 0 Then strDestinationPhoneNumber = strDestinationPhoneNumber & My.Resources.pdu_8
            ' reverseString swaps each pair of digits, so "1234" becomes "2143".
            Dim strTelNumber As String = reverseString(strDestinationPhoneNumber)
            Dim strProtocolID As String = My.Resources.pdu_12
            Dim strDataCodingScheme As String = My.Resources.pdu_12
            If intEncodingF = 8 Then
                strDataCodingScheme = My.Resources.pdu_14
            ElseIf intEncodingF = 16 Then
                strDataCodingScheme = My.Resources.pdu_15
            End If
            ' The validity-period field is always the single octet "AA".
            Dim strValidityPeriod As String = ByteToHex(170, 2)

            '---[Building of the Message Part]---
            Dim strMessagePart As String = String.Empty

            '---[Sequence TP-DCS 7 few characters]---
            Try

                Select Case intEncodingF
                    '---[Sequence TP-DCS 7 Case]---

                    Case 7

                        '---[Sequence TP-DCS 7 One Sms case]---

                        If intNumberOfPDUs = 1 Then
                            ' For 7-bit text the length field counts characters (septets), not
                            ' octets.
                            strMessagePart = ByteToHex(strOriginalMessage.Length, 2)
                            Sep7Q = String.Empty
                            ' The loop runs one step past the last character so leftover bits can
                            ' be flushed. Every 8 characters fill exactly 7 octets.
                            For j = 0 To strOriginalMessage.Length
                                If j = strOriginalMessage.Length Then
                                    If strUnusedBits = String.Empty Then
                                        Exit For
                                    End If
                                    ' The remaining high bits of the last character become a final
                                    ' octet padded with zeros on the left.
                                    Sep7Q = Sep7Q & String.Empty & ByteToHex(BinToDec(strUnusedBits), 2)
                                    Exit For
                                End If
                                ' The character becomes its 7-bit table code as a binary string. A
                                ' character not in the table throws KeyNotFoundException, which
                                ' starts the 16-bit fallback.
                                CurrentChar = DecToBin(CStr(Char2Index(CChar(strOriginalMessage.Substring(j, 1)))), 7)
                                If j <> 0 And j Mod 8 <> 0 Then
                                    ' For position n = j Mod 8, the low n bits of this character
                                    ' are put in front of the carried bits to fill one octet. For
                                    ' example, "hi": 'h' = 1101000 is carried whole, then the low
                                    ' bit "1" of 'i' = 1101001 gives 11101000 = E8, and the
                                    ' leftover 110100 is flushed as 34, giving "E834".
                                    PreviousChar = CurrentChar.Substring(7 - (j Mod 8))
                                    strTargetBuffer = PreviousChar & strUnusedBits
                                    Sep7Q = Sep7Q & String.Empty & ByteToHex(BinToDec(strTargetBuffer), 2)
                                    ' The high 7 - n bits are carried into the next octet. At n =
                                    ' 7 nothing is left over, so the next group of eight starts
                                    ' fresh.
                                    strUnusedBits = CurrentChar.Substring(0, (7 - (j Mod 8)))
                                Else
                                    ' At a group start (n = 0), all 7 bits are carried and no
                                    ' octet is written yet.
                                    strUnusedBits = CurrentChar.Substring(0, (7 - (j Mod 8)))
                                End If
                            Next
                            li_Result.Add(strMessagePart)
                            li_Result.Add(Sep7Q)

                            '---[Sequence TP-DCS 7 Multi-Sms case]---

                        Else
                            Dim k As Integer = 0
                            Dim strMsgPart As String = String.Empty
                            Dim strTargetBuff As String = String.Empty
                            Dim strTargetBuff2 As String = String.Empty
                            For k = 0 To intNumberOfPDUs - 1
                                ' Parts are cut every 152 characters, and the last one takes what
                                ' remains. For example, 200 characters splits into 152 and 48.
                                strMsgPart = strOriginalMessage.Substring(k * 152, FindMin(152, (strOriginalMessage.Length - k * 152)))
                                Sep7Q = String.Empty
                                ' The header is pdu_3, then a reference octet ((length ×
                                ' millisecond) Mod 255, so 0–254, e.g. 300 × 500 Mod 255 = 60 =
                                ' "3C"), then the part count, then this part's 1-based number.
                                strTargetBuff2 = My.Resources.pdu_3 & ByteToHex(strOriginalMessage.Length * dtmCurrentTime.Millisecond Mod 255, 2) & ByteToHex(intNumberOfPDUs, 2) & ByteToHex((k + 1), 2)
                                ' The pdu_7 prefix occupies the first positions of the septet
                                ' stream, so the real text starts aligned after the header space.
                                strMsgPart = My.Resources.pdu_7 & strMsgPart
                                For j = 0 To strMsgPart.Length
                                    If j = strMsgPart.Length Then
                                        If strUnusedBits = String.Empty Then
                                            Exit For
                                        End If
                                        Sep7Q = Sep7Q & String.Empty & ByteToHex(BinToDec(strUnusedBits), 2)
                                        Exit For
                                    End If
                                    CurrentChar = DecToBin(CStr(Char2Index(CChar(strMsgPart.Substring(j, 1)))), 7)
                                    If j <> 0 And j Mod 8 <> 0 Then
                                        PreviousChar = CurrentChar.Substring(7 - (j Mod 8))
                                        strTargetBuffer = PreviousChar & strUnusedBits
                                        Sep7Q = Sep7Q & String.Empty & ByteToHex(BinToDec(strTargetBuffer), 2)
                                        strUnusedBits = CurrentChar.Substring(0, (7 - (j Mod 8)))
                                    Else
                                        strUnusedBits = CurrentChar.Substring(0, (7 - (j Mod 8)))
                                    End If
                                Next
                                ' The first 12 hex digits (six octets) packed from the prefix are
                                ' replaced by the header built above.
                                Sep7Q = strTargetBuff2 & Sep7Q.Substring(12)
                                ' The length counts septets including the prefix characters.
                                strMessagePart = ByteToHex(strMsgPart.Length, 2)
                                li_Result.Add(strMessagePart)
                                li_Result.Add(Sep7Q)
                            Next
                        End If


                    Case 8
                        '---[Sequence TP-DCS 8 bit one Sms case]---
                        If intNumberOfPDUs = 1 Then
                            strMessagePart = ByteToHex(strOriginalMessage.Length, 2)
                            Sep7Q = String.Empty
                            Dim BitStream8 As Integer = 0
                            For j = 0 To strOriginalMessage.Length - 1
                                BitStream8 = GetASCIICode(CChar(strOriginalMessage.Substring(j, 1)))
                                Sep7Q = Sep7Q & String.Empty & ByteToHex(BitStream8, 2)
                            Next
                            li_Result.Add(strMessagePart)
                            li_Result.Add(Sep7Q)

                            '---[Sequence TP-DCS 8 bit multi Sms case]---
                        Else
                            Dim k As Integer = 0
                            Dim strMsgPart As String = String.Empty
                            Dim strTargetBuff As String = String.Empty
                            Dim strTargetBuff2 As String = String.Empty
                            For k = 0 To intNumberOfPDUs - 1
                                ' 8-bit parts carry 134 bytes each, with the last part holding the
                                ' remainder.
                                strMsgPart = strOriginalMessage.Substring(k * 134, FindMin(134, (strOriginalMessage.Length - k * 134)))
                                strTargetBuff2 = My.Resources.pdu_3 & ByteToHex(strOriginalMessage.Length * dtmCurrentTime.Millisecond Mod 255, 2) & ByteToHex(intNumberOfPDUs, 2) & ByteToHex((k + 1), 2)
                                Sep7Q = strTargetBuff2
                                Dim BitStream8 As Integer = 0
                                For j = 0 To strMsgPart.Length - 1
                                    BitStream8 = GetASCIICode(CChar(strMsgPart.Substring(j, 1)))
                                    Sep7Q = Sep7Q & String.Empty & ByteToHex(BitStream8, 2)
                                Next
                                ' The six header octets placed before the data are added to the
                                ' data byte count.
                                strMessagePart = ByteToHex(strMsgPart.Length + 6, 2)
                                li_Result.Add(strMessagePart)
                                li_Result.Add(Sep7Q)
                            Next
                        End If



                    Case 16
                        If intNumberOfPDUs = 1 Then
                            strMessagePart = ByteToHex(strOriginalMessage.Length * 2, 2)
                            Sep7Q = String.Empty
                            Dim BitStream16 As Integer = 0
                            For j = 0 To strOriginalMessage.Length - 1
                                BitStream16 = GetUnicodeCode(CChar(strOriginalMessage.Substring(j, 1)))
                                ' Each character becomes four hex digits, high byte first.
                                Sep7Q = Sep7Q & String.Empty & ByteToHex(BitStream16, 4)
                            Next
                            li_Result.Add(strMessagePart)
                            li_Result.Add(Sep7Q)

                        Else
                            Dim k As Integer = 0
                            Dim strMsgPart As String = String.Empty
                            Dim strTargetBuff As String = String.Empty
                            Dim strTargetBuff2 As String = String.Empty
                            For k = 0 To intNumberOfPDUs - 1
                                ' 16-bit parts carry 67 characters (134 octets), and the last part
                                ' takes what remains.
                                strMsgPart = strOriginalMessage.Substring(CInt(k * 67), FindMin(67, CInt(strOriginalMessage.Length - k * 67)))
                                strTargetBuff2 = My.Resources.pdu_3 & ByteToHex(strOriginalMessage.Length * dtmCurrentTime.Millisecond Mod 255, 2) & ByteToHex(intNumberOfPDUs, 2) & ByteToHex((k + 1), 2)
                                Sep7Q = strTargetBuff2
                                Dim BitStream16 As Integer = 0
                                For j = 0 To strMsgPart.Length - 1
                                    BitStream16 = GetUnicodeCode(CChar(strMsgPart.Substring(j, 1)))
                                    Sep7Q = Sep7Q & String.Empty & ByteToHex(BitStream16, 4)
                                Next
                                ' The count is data octets (two per character) plus six header
                                ' octets. For example, 67 characters gives 134 + 6 = 140.
                                strMessagePart = ByteToHex(strMsgPart.Length * 2 + 6, 2)
                                li_Result.Add(strMessagePart)
                                li_Result.Add(Sep7Q)
                            Next
                        End If
                End Select
            Catch ex As KeyNotFoundException
                ' 7-bit parts made before the character was met are dropped: all parts are 16-bit.
                li_Result.Clear()
                ' The coding scheme switches to the 16-bit value, and the part count and header
                ' are rebuilt from the 16-bit limits before re-encoding the whole text.
                strDataCodingScheme = My.Resources.pdu_15
                If strOriginalMessage.Length * 2 > 140 Then
                    intNumberOfPDUs = 1 + CInt((strOriginalMessage.Length * 2) \ 134)
                Else
                    intNumberOfPDUs = 1
                End If
                If intNumberOfPDUs > 1 Then
                    strHeaderUDHI = My.Resources.pdu_9
                Else
                    strHeaderUDHI = My.Resources.pdu_13
                End If
                If intNumberOfPDUs = 1 Then
                    strMessagePart = ByteToHex(strOriginalMessage.Length * 2, 2)
                    Sep7Q = String.Empty
                    Dim BitStream16 As Integer = 0
                    For j = 0 To strOriginalMessage.Length - 1
                        BitStream16 = GetUnicodeCode(CChar(strOriginalMessage.Substring(j, 1)))
                        Sep7Q = Sep7Q & String.Empty & ByteToHex(BitStream16, 4)
                    Next
                    li_Result.Add(strMessagePart)
                    li_Result.Add(Sep7Q)

                Else
                    Dim k As Integer = 0
                    Dim strMsgPart As String = String.Empty
                    Dim strTargetBuff As String = String.Empty
                    Dim strTargetBuff2 As String = String.Empty
                    For k = 0 To intNumberOfPDUs - 1
                        strMsgPart = strOriginalMessage.Substring(CInt(k * 67), FindMin(67, CInt(strOriginalMessage.Length - k * 67)))
                        strTargetBuff2 = My.Resources.pdu_3 & ByteToHex(strOriginalMessage.Length * dtmCurrentTime.Millisecond Mod 255, 2) & ByteToHex(intNumberOfPDUs, 2) & ByteToHex((k + 1), 2)
                        Sep7Q = strTargetBuff2
                        Dim BitStream16 As Integer = 0
                        For j = 0 To strMsgPart.Length - 1
                            BitStream16 = GetUnicodeCode(CChar(strMsgPart.Substring(j, 1)))
                            Sep7Q = Sep7Q & String.Empty & ByteToHex(BitStream16, 4)
                        Next
                        strMessagePart = ByteToHex(strMsgPart.Length * 2 + 6, 2)
                        li_Result.Add(strMessagePart)
                        li_Result.Add(Sep7Q)
                    Next
                End If
            End Try

            ' This prefix is shared by every part. Only the length and user-data fields differ per
            ' part.
            strTargetBuffer1 = strLenSCA & strExtra & strSCA & strHeaderUDHI & strLenDestinationPhoneNumber & strExtra1 & strTelNumber & strProtocolID & strDataCodingScheme & strValidityPeriod

            ' li_Result holds pairs of length field and encoded data, so it is read two entries at
            ' a time.
            For j = 0 To li_Result.Count - 1 Step 2
                la_Result.Add(strTargetBuffer1 & li_Result(j) & li_Result(j + 1))
                ' After each PDU, its octet count without the service-centre block is added. For
                ' example, 40 hex digits (20 octets) with strLenSCA "07" gives 20 − 7 − 1 = 12.
                ' The result list therefore alternates PDU, count, PDU, count.
                la_Result.Add(CStr((la_Result(la_Result.Count - 1).Length / 2) - HexToInteger(strLenSCA) - 1))
            Next
        Catch ex As Exception
            WriteToLogFile(ex)
            ' On any failure the exception is logged and the caller gets Nothing instead of a
            ' partial list.
            la_Result = Nothing
        End Try
        Return la_Result

    End Function

    ''' <summary>
    ''' Decodes a PDU Formated message
    ''' </summary>
    ''' <param name="strPDU">The PDU to decode</param>
    ''' <returns>The Decoded SMSInfo Object </returns>
    Public Function DecodePDU(ByVal strPDU As String) As SMSInfo
        Dim dtmSendTime As Date
        Dim intOffset As Integer = 0
        Dim intEncoding As Integer = 7
        Try

            Dim strPDU_F As String = strPDU

            '---[Store Service Center Address]---
            Dim intServiceCenterAddressLength As Integer
            Dim strServiceCenterAddress As String
            Dim strServiceCenterNumber As String
            Dim strServiceCenterType As String
            Dim strUnusedSMSC As String
            ' The first octet is the service-centre length in octets, including its type octet.
            ' The offset skips it plus that many octets.
            intServiceCenterAddressLength = HexToInteger(strPDU_F.Substring(0, 2))
            strServiceCenterNumber = String.Empty

            '---[Decoding Service Center Address]---
            If intServiceCenterAddressLength <> 0 Then
                ' Two hex digits per octet. The first octet is the address type, and the rest are
                ' swapped digits.
                strServiceCenterAddress = strPDU_F.Substring(2, intServiceCenterAddressLength * 2)
                strServiceCenterType = strServiceCenterAddress.Substring(0, 2)
                strServiceCenterNumber = strServiceCenterAddress.Substring(2)

                '---[Conversion of Service Center Address]---
                strServiceCenterNumber = reverseString(strServiceCenterNumber)
                ' A trailing pad nibble (pdu_8 or pdu_6) left after swapping is removed.
                If strServiceCenterNumber.Substring(strServiceCenterNumber.Length - 1, 1) = My.Resources.pdu_8 _
                Or strServiceCenterNumber.Substring(strServiceCenterNumber.Length - 1, 1) = My.Resources.pdu_6 Then
                    strUnusedSMSC = strServiceCenterNumber.Substring(0, (strServiceCenterNumber.Length - 1))
                    strServiceCenterNumber = strUnusedSMSC
                End If
                ' Type "91" marks an international number, so the pdu_4 prefix is added.
                If strServiceCenterType = "91" Then
                    strServiceCenterNumber = My.Resources.pdu_4 & strServiceCenterNumber
                End If
            End If

            ' The offset now points at the message-type octet. For example, a length of 07 gives 7
            ' × 2 + 2 = 16.
            intOffset = intServiceCenterAddressLength * 2 + 2


            '---[Determine the PDU Type for frame analyzing]---

            Dim strMessageType As String = strPDU_F.Substring(intOffset, 2)
            Dim objMTI(8) As Boolean
            intOffset += 2
            ' The octet becomes eight flags, most significant bit first, so objMTI(7) is bit 0.
            PopulateBoolInfos(DecToBin(HexToInteger(strMessageType), 8), objMTI)
            ' For an SMS-SUBMIT (low bits 01), its message reference octet is skipped before the address length.
            If IsPDUDeliver(strMessageType, objMTI) Then
                Dim intSenderAddressLength As Integer = HexToInteger((strPDU_F.Substring(intOffset, 2)))
                intOffset += 2
            End If


            '---[Reads the Sender Phone Number]---

            Dim intSenderPhoneNumberLength As Integer = HexToInteger(strPDU_F.Substring(intOffset, 2))
            ' The address length counts digits, but swapped digits occupy an even number of
            ' nibbles. For example, 11 digits means reading 12 hex characters.
            If intSenderPhoneNumberLength Mod 2 <> 0 Then
                intSenderPhoneNumberLength += 1
            End If
            intOffset += 2

            '---[Reads the Type of Address]---

            Dim strTypeOfDCS = strPDU_F.Substring(intOffset, 2)
            intOffset += 2
            ' This reads the sender's type octet, then un-swaps the digit pairs. The trailing pad
            ' nibble is stripped next.
            Dim strSenderPhoneNumber As String = reverseString(strPDU_F.Substring(intOffset, intSenderPhoneNumberLength))
            If strSenderPhoneNumber.Substring(strSenderPhoneNumber.Length - 1, 1) = My.Resources.pdu_8 _
            Or strSenderPhoneNumber.Substring(strSenderPhoneNumber.Length - 1, 1) = My.Resources.pdu_6 Then
                strUnusedSMSC = strSenderPhoneNumber.Substring(0, (strSenderPhoneNumber.Length - 1))
                strSenderPhoneNumber = strUnusedSMSC
            End If
            If strTypeOfDCS = My.Resources.pdu_11 Then
                strSenderPhoneNumber = My.Resources.pdu_4 & strSenderPhoneNumber
            End If
            ' Shared state: the sender number is published to SMSManager before the message body
            ' is decoded.
            SMSManager.SenderNumber = strSenderPhoneNumber
            intOffset += intSenderPhoneNumberLength

            '---[Reads the Protocol ID of the Message]---

            Dim strProtocolID As String = strPDU_F.Substring(intOffset, 2)
            Dim objPID(8) As Boolean
            intOffset += 2
            ' The protocol ID is split into flags and then only advanced past.
            PopulateBoolInfos7(DecToBin(HexToInteger(strProtocolID), 8), objPID)

            '---[Reads the DCS of the Message]---

            Dim strDCS As String = strPDU_F.Substring(intOffset, 2)
            Dim objDCS(8) As Boolean
            intOffset += 2

            ' Flags run from the most significant bit, so objDCS(4) is bit 3 (value 8) and
            ' objDCS(5) is bit 2 (value 4). For example, "08" selects 16-bit, "04" selects 8-bit,
            ' and "00" selects 7-bit.
            PopulateBoolInfos8(DecToBin(HexToInteger(strDCS), 8), objDCS)
            If objDCS(4) = True Then
                intEncoding = 16
            ElseIf objDCS(5) = True Then
                intEncoding = 8
            Else
                intEncoding = 7
            End If


            '---[Analyzing Date and Time Properties of the Message]---

            If IsPDUDeliver(strMessageType, objMTI) Then
                ' When the low type bits are 01, a one-octet field is skipped here instead of a
                ' timestamp.
                Dim intTimeZonePositions As Integer = HexToInteger(strPDU_F.Substring(intOffset, 2))
                intOffset += 2
            Else
                Dim intString As String = reverseString(strPDU_F.Substring(intOffset, 14))
                ' The seven swapped octets read as year, month, day, hour, minute and second, two
                ' digits each, with the year offset from 2000. The final octet is skipped with the
                ' rest. On the other branch dtmSendTime keeps its default value.
                dtmSendTime = New Date(2000 + intString.Substring(0, 2), intString.Substring(2, 2), intString.Substring(4, 2), intString.Substring(6, 2), intString.Substring(8, 2), intString.Substring(10, 2))
                intOffset += 14
            End If

            '---[Reads the Number of Tetrads of the Message]---

            Dim intExpectedLength As Integer = HexToInteger(strPDU_F.Substring(intOffset, 2))
            Dim intLength As Integer
            If intEncoding = 16 Then
                ' For UCS-2 the length field counts octets, so the character count is half of it.
                ' For example, 0x0A gives 5.
                intLength = CInt(intExpectedLength / 2)
            Else
                intLength = intExpectedLength
            End If
            intOffset += 2

            '---[Reads the Message]---

            Dim strMessage As String = My.Resources.pdu_1
            If intEncoding = 7 Then
                ' The decoders receive everything from the offset to the end of the PDU.
                strMessage = Decode7BitEncoding(strPDU_F.Substring(intOffset, (strPDU_F.Length - intOffset)), intExpectedLength)
            End If
            If intEncoding = 8 Then
                strMessage = Decode8BitEncoding(strPDU_F.Substring(intOffset, (strPDU_F.Length - intOffset)), intExpectedLength)
            End If
            If intEncoding = 16 Then
                strMessage = DecodeUnicodeEncoding(strPDU_F.Substring(intOffset, (strPDU_F.Length - intOffset)), intExpectedLength)
            End If
            ' The decoders can produce more characters than the length field says, for example
            ' trailing padding decoded as '@' in 7-bit text. Cutting to intLength drops them.
            strMessage = strMessage.Substring(0, intLength)
            Dim li_Result As New SMSInfo(strMessage, strServiceCenterNumber, strSenderPhoneNumber, dtmSendTime)
            Return li_Result
        Catch ex As Exception
            WriteToLogFile(ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Swaps each pair of characters, turning semi-octet digit order into reading order and back.
    ''' "214365" becomes "123456". A final unpaired character is dropped.
    ''' </summary>
    Private Function reverseString(ByVal s As String) As String
        Dim Result As String = String.Empty
        Dim i As Integer
        For i = 0 To s.Length - 2 Step 2
            Dim subs As String = s.Substring(i, 2)
            Result = Result & subs.Substring(1, 1) & subs.Substring(0, 1)
        Next i
        Return Result
    End Function

    ''' <summary>
    ''' Fills info(0)..info(7) from an 8-character "0"/"1" string, most significant bit first. The
    ''' conversion turns "1" into True.
    ''' </summary>
    Private Sub PopulateBoolInfos(ByVal value As String, ByRef info() As Boolean)
        info(0) = value.Substring(0, 1)
        info(1) = value.Substring(1, 1)
        info(2) = value.Substring(2, 1)
        info(3) = value.Substring(3, 1)
        info(4) = value.Substring(4, 1)
        info(5) = value.Substring(5, 1)
        info(6) = value.Substring(6, 1)
        info(7) = value.Substring(7, 1)
    End Sub

    Private Sub PopulateBoolInfos7(ByVal value As String, ByRef info() As Boolean)
        info(0) = value.Substring(0, 1)
        info(1) = value.Substring(1, 1)
        info(2) = value.Substring(2, 1)
        info(3) = value.Substring(3, 1)
        info(4) = value.Substring(4, 1)
        info(5) = value.Substring(5, 1)
        info(6) = value.Substring(6, 1)
        info(7) = value.Substring(7, 1)
    End Sub

    Private Sub PopulateBoolInfos8(ByVal value As String, ByRef info() As Boolean)
        info(0) = value.Substring(0, 1)
        info(1) = value.Substring(1, 1)
        info(2) = value.Substring(2, 1)
        info(3) = value.Substring(3, 1)
        info(4) = value.Substring(4, 1)
        info(5) = value.Substring(5, 1)
        info(6) = value.Substring(6, 1)
        info(7) = value.Substring(7, 1)
    End Sub

#Region " Helper funcs "
    ''' <summary>
    ''' Parses a hex string with the "&amp;H" literal prefix. For example, "AA" gives 170.
    ''' </summary>
    Private Function HexToInteger(ByVal hex As String) As Integer
        Return CLng("&H" & hex)
    End Function

    ''' <summary>
    ''' Uppercase hex padded with leading zeros to at least Length digits. Longer values are not
    ''' cut, so ByteToHex(5, 2) gives "05" and ByteToHex(300, 2) gives "12C".
    ''' </summary>
    Private Function ByteToHex(ByVal num As Integer, ByVal Length As Integer) As String
        Dim Result As String = Hex(num)
        Do While Result.Length < Length
            Result = "0" & Result
        Loop
        Return Result
    End Function

    ''' <summary>
    ''' Adds each digit times its power of two, counting from the rightmost. For example, "1101000"
    ''' gives 64 + 32 + 8 = 104. An empty string gives 0.
    ''' </summary>
    Private Function BinToDec(ByVal sBin As String) As Integer
        Dim sDec As Long
        For i As Integer = 1 To Len(sBin)
            sDec += Mid$(sBin, Len(sBin) - i + 1, 1) * (2 ^ (i - 1))
        Next i
        Return CInt(sDec)
    End Function

    ''' <summary>
    ''' Converts a decimal string to binary by repeated halving, prepending each remainder. The
    ''' result is left-padded with zeros to length but never truncated. For example, ("104", 7)
    ''' gives "1101000".
    ''' </summary>
    Private Function DecToBin(ByVal X As String, ByVal length As Integer) As String
        Dim buf As String = Trim(Str(CDbl(X) Mod 2))
        X = CLng(X) \ 2
        Do While CDbl(X) <> 0
            buf = Trim(Str(CDbl(X) Mod 2)) & buf
            X = CLng(X) \ 2
        Loop
        For i As Integer = buf.Length To length - 1
            buf = "0" & buf
        Next
        Return buf
    End Function

    ''' <summary>
    ''' Linear search, so the returned index is the character's GSM 7-bit code.
    ''' </summary>
    Private Function Char2Index(ByVal c As Char) As Integer
        Dim i As Integer
        For i = 0 To GSMAlphabet.Length - 1
            If GSMAlphabet(i) = c Then
                Return i
            End If
        Next i
        Dim ex As New System.Collections.Generic.KeyNotFoundException
        ' The exception's HelpLink carries pdu_5 plus the offending character. EncodePDU catches
        ' this exception type to fall back to 16-bit.
        ex.HelpLink = My.Resources.pdu_5 & c
        Throw ex
    End Function

    Private Function GetASCIICode(ByVal chr As Char) As Integer
        ' Asc maps the character through the current ANSI code page, so the value depends on
        ' system settings.
        Return Asc(chr)
    End Function

    Private Function GetUnicodeCode(ByVal chr As Char) As Integer
        ' AscW returns the UTF-16 code unit, 0–65535, which ByteToHex writes as four digits.
        Return AscW(chr)
    End Function

    ''' <summary>
    ''' Reverses the septet packing. The hex string becomes one bit string, and each octet is split
    ''' into a carried top part and a low part. Seven octets yield eight characters. The three
    ''' arrays are sized Length + 1 and can have slots left unset.
    ''' </summary>
    Private Function Decode7BitEncoding(ByVal strcontent As String, ByVal Length As Integer) As String
        Dim buf As String = String.Empty
        Dim index As Integer
        Dim i As Integer
        Dim count As Integer
        Dim roll(Length) As String
        Dim temp(Length) As String
        Dim increment As Integer
        Dim rest(Length) As String
        increment = 1
        index = 0
        count = 0
        Dim msg As String = String.Empty
        For i = 0 To strcontent.Length - 2 Step 2
            Dim subs As String = strcontent.Substring(i, 2)

            buf &= DecToBin(CStr(HexToInteger(subs)), 8)
        Next
        ' For octet n, increment cycles 1..7. temp gets its top increment bits, which belong to
        ' the next character, and rest gets the low 8 − increment bits. For example, E8 = 11101000
        ' splits into "1" and "1101000".
        For i = 0 To buf.Length - 8 Step 8
            roll(index) = buf.Substring(i, 8)
            temp(index) = roll(index).Substring(0, increment Mod 8)
            rest(index) = roll(index).Substring(increment Mod 8, 8 - increment)
            increment = increment + 1
            index = index + 1
            If increment = 8 Then
                increment = 1
            End If
        Next

        ' The loop runs over every slot of temp. Each character is its own rest bits followed by
        ' the previous octet's carried bits, such as "110100" & "1" = 'i'. At each group of seven,
        ' the previous octet's 7 carried bits form a whole character by themselves. Unset slots
        ' decode as code 0 ('@').
        For i = 0 To temp.Length - 1
            If i Mod 7 = 0 Then
                If i <> 0 Then
                    msg = msg & GSMAlphabet(BinToDec(temp(i - 1)))
                    count = count + 1
                End If
                msg = msg & GSMAlphabet(BinToDec(rest(i)))
                count = count + 1
            Else
                msg = msg & GSMAlphabet(BinToDec(rest(i) & temp(i - 1)))
                count = count + 1
            End If
        Next
        ' When the counted characters differ from the expected length, one more character is
        ' appended from the last carried bits. Any surplus is trimmed by DecodePDU.
        If count <> Length Then
            msg = msg & GSMAlphabet(BinToDec(temp(i - 1)))
        End If
        Return msg
    End Function

    Private Function Decode8BitEncoding(ByVal strcontent As String, ByVal Length As Integer) As String
        Dim msg As String = String.Empty
        ' Each two hex digits become one character through Chr, which uses the current code page.
        For i As Integer = 0 To strcontent.Length - 2 Step 2
            Dim subs As String = strcontent.Substring(i, 2)
            msg = msg & Chr(HexToInteger(subs))
        Next
        Return msg
    End Function

    Private Function DecodeUnicodeEncoding(ByVal strcontent As String, ByVal Length As Integer) As String

        Dim msg As String = String.Empty
        Dim i As Integer

        ' Each four hex digits are one UTF-16 unit, high byte first. For example, "0041" gives
        ' 'A'.
        For i = 0 To strcontent.Length - 4 Step 4
            Dim subs1 As String = strcontent.Substring(i, 2)
            Dim subs2 As String = strcontent.Substring(i + 2, 2)
            msg = msg & ChrW(HexToInteger(subs1) * &H100 + HexToInteger(subs2))
        Next
        Return msg
    End Function

    Private Function IsPDUDeliver(ByVal subs As String, ByVal MTI() As Boolean) As Boolean
        Dim val As Boolean
        ' True when the two lowest message-type bits are 01, meaning MTI(6) is clear and MTI(7) is
        ' set.
        val = Not MTI(6) And MTI(7)
        Return val
    End Function

    ''' <summary>
    ''' Returns the smaller value, or y when the two are equal. Callers use it to size the last,
    ''' shorter message part.
    ''' </summary>
    Private Function FindMin(ByVal x As Integer, ByVal y As Integer) As Integer
        If x >= y Then
            Return y
        Else
            Return x
        End If
    End Function

#End Region

End Module
