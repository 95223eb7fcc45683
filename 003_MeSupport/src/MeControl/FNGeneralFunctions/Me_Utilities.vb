' Collects shared helpers for a Windows Forms application. They convert between integers, bytes,
' hex strings and binary strings written most significant bit first, and between dates and
' YYYYMMDD text. They also build SQL literal fragments, read and write per-user registry values,
' and show a modal message dialog that can be silenced per message. Licence checks combine
' registry certificate values through ProtectCODE, and smaller helpers cover files, strings, the
' OS version and PDF printing. Many routines catch their own exceptions, report them through
' ShowMsgBox as a modal dialog and then return a default, so callers get a value rather than an
' exception. State kept between calls is the timer and flag behind the pumped sleep, plus the
' ProtectCODE key fields that MeUtilities_IsVersionLicenced assigns.
Imports DevExpress.XtraEditors

Namespace MeControl.FNGeneralFunctions
Public Class Me_Utilities

#Region "Declarations"
    ''' <summary>
    ''' One timer and flag serve every call of MeUtilities_SleepSec, so only one wait is tracked; a
    ''' nested call made from a pumped event restarts the same timer, and when it ends the outer
    ''' wait ends too, since both loops read the same flag.
    ''' </summary>
    Shared myTimer As New Timer()
    ''' <summary>
    ''' Set by the Tick handler or by MeUtilities_BreakSleepSec; the wait loop polls it.
    ''' </summary>
    Shared exitFlag As Boolean = False
#End Region 'DECLARATION

#Region "Function MeControl.FNGeneralFunctions.Me_Utilities"

    ''' <summary>
    ''' Stops the timer so it fires once per wait, then sets the flag that releases the loop in
    ''' MeUtilities_SleepSec.
    ''' </summary>
    Private Shared Sub TimerEventProcessor(ByVal myObject As Object, ByVal myEventArgs As EventArgs)
        myTimer.Stop()
        exitFlag = True
    End Sub

    ''' <summary>
    ''' Builds a 14-digit key from the local clock: two-digit day, two-digit month, four-digit year,
    ''' then two digits each for hour, minute and second. Two calls within the same second return
    ''' the same key, and the day-first order means the keys do not sort chronologically as strings.
    ''' </summary>
    Public Shared Function MeUtilities_RetryCalcUniqueKey() As String
        Dim dNow As DateTime = System.DateTime.Now
        Return Format(dNow.Day, "00") & Format(dNow.Month, "00") & Format(dNow.Year, "0000") & Format(dNow.Hour, "00") & Format(dNow.Minute, "00") & Format(dNow.Second, "00")
    End Function

    ''' <summary>
    ''' Rounds to the nearest quarter hour by shifting the minutes only, keeping seconds and
    ''' milliseconds. The remainder of the minute divided by 15 picks the direction: 10:08 has
    ''' remainder 8, above 7, so 15 - 8 = 7 minutes are added, giving 10:15; 10:07 has remainder 7,
    ''' so 7 are subtracted, giving 10:00. A shift past midnight carries into the date.
    ''' </summary>
    Public Shared Function MeUtilities_GetNearestQuarter(ByVal hour As Date) As Date
        Dim resto As Integer = hour.Minute mod 15
        If resto > 7 Then
            resto = 15 - resto
        Else
            resto = resto * -1
        End If
        Return hour.AddMinutes(resto)
    End Function
    ''' <summary>
    ''' Keeps the low 16 bits, so &amp;H12345678 gives &amp;H5678; the mask guarantees the narrowing
    ''' conversion fits.
    ''' </summary>
    Public Shared Function MeUtilities_IntLoWord(ByVal word As UInteger) As UInt16
        Return CType(word And &HFFFFUI, UInt16)
    End Function
    ''' <summary>
    ''' Shifts out the low half, so &amp;H12345678 gives &amp;H1234; an unsigned shift brings in
    ''' zeros, so the result always fits in UInt16.
    ''' </summary>
    Public Shared Function MeUtilities_IntHiWord(ByVal word As UInteger) As UInt16
        Return CType((word >> 16), UInt16)
    End Function
    ''' <summary>
    ''' The low 16 bits read as Int16, so &amp;HFFFF gives -1 and &amp;H8000 gives -32768.
    ''' </summary>
    Public Shared Function MeUtilities_IntLoWord(ByVal word As Integer) As Int16
        ' Shifting left by 16 drops the high half, and the arithmetic right shift copies bit 15
        ' back across the upper half, so the value already lies within the Int16 range before the
        ' conversion.
        Return CType((word << 16) >> 16, Int16)
    End Function
    ''' <summary>
    ''' The arithmetic shift keeps the sign, so the result always fits in Int16: &amp;HFFFF0000,
    ''' which is -65536 as an Integer, gives -1.
    ''' </summary>
    Public Shared Function MeUtilities_IntHiWord(ByVal word As Integer) As Int16
        Return CType(word >> 16, Int16)
    End Function

    ''' <summary>
    ''' Returns True only when the name is not blank and the file exists; a blank name skips the
    ''' lookup, and any exception from the lookup becomes False. A directory path also gives False,
    ''' since FileExists tests for files.
    ''' </summary>
    Public Shared Function MeUtilities_FileIsPresent(ByVal sPath_Filename As String) As Boolean
        Dim bret As Boolean = False
        If Len(Trim(sPath_Filename)) Then
            Try
                bret = My.Computer.FileSystem.FileExists(sPath_Filename)
            Catch ex As Exception
                bret = False
            End Try
        End If
        Return bret
    End Function
    ''' <summary>
    ''' Deletes the file only when it is present, and returns True only when it existed and is gone
    ''' afterwards. A missing file, a blank name or a failed delete all give False, so "nothing to
    ''' delete" cannot be told apart from "could not delete".
    ''' </summary>
    Public Shared Function MeUtilities_DeleteFileAsIsPresent(ByVal sPath_Filename As String) As Boolean
        Dim bret As Boolean = False
        If Len(Trim(sPath_Filename)) Then
            Try
                If MeUtilities_FileIsPresent(sPath_Filename) Then
                    My.Computer.FileSystem.DeleteFile(sPath_Filename)
                    bret = Not MeUtilities_FileIsPresent(sPath_Filename)
                End If
            Catch ex As Exception
                bret = False
            End Try
        End If
        Return bret
    End Function
    ''' <summary>
    ''' Uses UTF-16 little-endian with no byte order mark, two bytes per character, which
    ''' MeUtilities_ConvertArrayByteToString reverses; the code page 1252 pair further down uses one
    ''' byte per character, so the two pairs must not be mixed.
    ''' </summary>
    Public Shared Function MeUtilities_ConvertStringToArrayByte(str As String) As Byte()
        Return (System.Text.Encoding.Unicode.GetBytes(str))
    End Function
    ''' <summary>
    ''' Expects the two-bytes-per-character layout produced by MeUtilities_ConvertStringToArrayByte.
    ''' </summary>
    Public Shared Function MeUtilities_ConvertArrayByteToString(aBytes() As Byte) As String
        Return (System.Text.Encoding.Unicode.GetString(aBytes))
    End Function

    ''' <summary>
    ''' Waits the given number of milliseconds, the timer interval, by looping on
    ''' Application.DoEvents, so input, painting and the timer tick are processed during the wait
    ''' while the loop keeps the thread busy. Handlers run inside the loop and can re-enter this
    ''' class, including MeUtilities_BreakSleepSec, which ends the wait early.
    ''' </summary>
    Public Shared Sub MeUtilities_SleepSec(ByVal MilliSec As Integer)
        ' Removing before adding keeps exactly one Tick handler attached however many times this
        ' runs; without it every call would add another subscription.
        RemoveHandler myTimer.Tick, AddressOf TimerEventProcessor
        AddHandler myTimer.Tick, AddressOf TimerEventProcessor
        ' Cleared before the timer starts, so a flag left True by an earlier wait or break does
        ' not end this wait at once.
        exitFlag = False
        myTimer.Interval = MilliSec
        myTimer.Start()
        Do While exitFlag = False
            Application.DoEvents()
        Loop
    End Sub
    ''' <summary>
    ''' Ends a pending wait: the loop in MeUtilities_SleepSec sees the flag on its next pass and
    ''' returns. With no wait pending it only leaves the flag True, which the next sleep clears.
    ''' </summary>
    Public Shared Sub MeUtilities_BreakSleepSec()
        myTimer.Stop()
        exitFlag = True
    End Sub
    ''' <summary>
    ''' Tests a value against a mask within the lowest _nLengthValue bits, both turned into binary
    ''' strings of that length. With two or more mask bits the result is True only when every mask
    ''' bit is also set in the value; with one or no mask bit a single bit is tested. With the
    ''' default length 8, value 13 is 00001101: mask 12 (00001100) has two bits, both set, so True;
    ''' mask 2 (00000010) names bit 1, which is 0 in 13, so False.
    ''' </summary>
    Public Shared Function MeUtilities_VerifyBitsMask(_nValue As Integer, _nMaskValue As Integer, Optional ByVal _nLengthValue As Integer = 8) As Boolean
        If _nValue < 0 Then Return False
        If _nMaskValue < 0 Then Return False
        Dim sBIt As String = MeUtilities_IntegerToBinary(_nValue, _nLengthValue)
        Dim sBItMaskBit As String = MeUtilities_IntegerToBinary(_nMaskValue, _nLengthValue)
        Dim nCountMask As Integer = 0
        Dim Bits(7) As Boolean
        ' One flag per string position, index 0 being the most significant bit; mask bits above
        ' the chosen length were already dropped by the conversion.
        ReDim Bits(_nLengthValue - 1)
        For ind = 0 To _nLengthValue - 1
            Bits(ind) = False
        Next
        For ind = 0 To sBItMaskBit.Length - 1
            If sBItMaskBit.Substring(ind, 1) = "1" Then
                Bits(ind) = True
                nCountMask += 1
            End If
        Next
        ' With several mask bits, counts the positions set in both strings and compares that with
        ' the mask's count, which amounts to an all-bits-set test.
        If nCountMask > 1 Then
            Dim nCount As Integer = 0
            For ind = 0 To Bits.Length - 1
                If Bits(ind) = True Then
                    If sBIt.Substring(ind, 1) = "1" Then
                        nCount += 1
                    End If
                End If
            Next
            Return nCount = nCountMask
        Else
            ' Reversing the mask makes index 0 the least significant bit, so IndexOf yields the
            ' bit number MeUtilities_IsBitTRUE expects. A zero mask has no "1" and falls back to
            ' bit 0, so mask 0 tests the lowest bit of the value.
            Dim StringMask As String = MeUtilities_ReverseString(sBItMaskBit)
            Dim nIndexOne As Integer = StringMask.IndexOf("1")
            If nIndexOne < 0 Then nIndexOne = 0
            Return MeUtilities_IsBitTRUE(sBIt, nIndexOne)
        End If
    End Function
    ''' <summary>
    ''' ORs the mask into the value within the lowest _nLengthValue bits: each position where the
    ''' mask string has "1" becomes "1", and the rebuilt string is parsed back. With the default 8
    ''' bits, value 5 (00000101) and mask 48 (00110000) give 00110101, which is 53; mask bits above
    ''' the length are ignored.
    ''' </summary>
    Public Shared Function MeUtilities_ReplaceValueWithMaskOR(_nValue As Byte, _nMaskValue As Integer, Optional ByVal _nLengthValue As Integer = 8) As Byte
        If _nValue < 0 Then Return 0
        Dim sBItMaskBit As String = MeUtilities_IntegerToBinary(_nMaskValue, _nLengthValue)
        Dim sBIt As String = MeUtilities_IntegerToBinary(_nValue, _nLengthValue)
        Dim BitsValue(_nLengthValue - 1) As String
        For ind = 0 To _nLengthValue - 1
            BitsValue(ind) = sBIt.Substring(ind, 1)
        Next
        Dim Bits(_nLengthValue - 1) As Boolean
        For ind = 0 To _nLengthValue - 1
            Bits(ind) = False
            If sBItMaskBit.Substring(ind, 1) = "1" Then
                Bits(ind) = True
            End If
        Next
        For ind = 0 To _nLengthValue - 1
            If Bits(ind) = True Then BitsValue(ind) = "1"
        Next
        sBIt = ""
        For ind = 0 To _nLengthValue - 1
            sBIt &= BitsValue(ind)
        Next
        Return MeUtilities_BinaryToInteger(sBIt)
    End Function
    ''' <summary>
    ''' Builds a BitArray over the Integer, whose index 0 is the least significant bit; nBit must be
    ''' 0 to 31 or the indexer throws ArgumentOutOfRangeException. For 5 (binary 101), bits 0 and 2
    ''' are True and bit 1 is False.
    ''' </summary>
    Public Shared Function MeUtilities_IsBitTRUE(nNumero As Integer, nBit As Integer) As Boolean
        Dim myArray() As Integer = New Integer() {nNumero}
        Dim bArray As New BitArray(myArray)
        Return bArray(nBit)
    End Function
    ''' <summary>
    ''' Performs the same test on a binary string, counting bits from the right after trimming, so
    ''' bit 0 is the last character. For "0110", nBit 1 gives index 4 - 1 - 1 = 2, which holds "1".
    ''' An nBit at or beyond the string length gives a negative index, and Substring throws.
    ''' </summary>
    Public Shared Function MeUtilities_IsBitTRUE(sSequenzaBit As String, nBit As Integer) As Boolean
        If sSequenzaBit.Trim.Length < 0 Then Return Nothing
        Dim nInd As Integer = sSequenzaBit.Trim.Length - 1 - nBit
        Return sSequenzaBit.Trim.Substring(nInd, 1) = "1"
    End Function
    ''' <summary>
    ''' Converts a binary string to hex padded to at least two digits, so "1010" gives "0A"; values
    ''' above 255 come back with three or more digits and no padding. Any conversion error, such as
    ''' a character other than 0 or 1 or more than 32 digits, gives "00".
    ''' </summary>
    Public Shared Function MeUtilities_RetryHexFromBinary(vBinaryValue As String) As String
        Dim sRet As String = "00"
        Try
            sRet = Hex(Convert.ToInt32(vBinaryValue, 2))
            If sRet.Trim.Length = 1 Then sRet = "0" & sRet
        Catch ex As Exception
            sRet = "00"
        End Try
        Return sRet
    End Function
    ''' <summary>
    ''' Parses hex into an Int32 and returns -1 on any error. Eight-digit values with the top bit
    ''' set read as negative, so "FFFFFFFF" also yields -1 and looks the same as a failure.
    ''' </summary>
    Public Shared Function MeUtilities_HexToInteger(sValue As String) As Integer
        Dim aRet As Integer
        Try
            aRet = Convert.ToInt32(sValue, 16)
        Catch ex As Exception
            aRet = -1
        End Try
        Return aRet
    End Function
    ''' <summary>
    ''' Reads the text two characters at a time, each pair becoming one byte through VB's "&amp;H"
    ''' conversion, so "0AFF" gives {10, 255}. An odd final character is skipped by the loop bound,
    ''' and text shorter than two characters returns the one-element array {0} from the declaration;
    ''' a pair that is not hex makes the conversion throw.
    ''' </summary>
    Public Shared Function MeUtilities_Ascii2HexToBytes(sValueAsciiHex As String) As Byte()
        Dim AryByte(0) As Byte
        Dim nIndArray As Integer = 0
        ' Grows the array by one element per pair, keeping the bytes already written.
        For nIndex As Integer = 0 To sValueAsciiHex.Length - 2 Step 2
            ReDim Preserve AryByte(nIndArray)
            AryByte(nIndArray) = CType("&H" & sValueAsciiHex.Substring(nIndex, 2), Byte)
            nIndArray += 1
        Next
        Return AryByte
    End Function
    ''' <summary>
    ''' Uses the same scheme with eight characters per element, so "0000000A000000FF" gives {10,
    ''' 255}. Characters after the last full group are skipped, and text shorter than eight
    ''' characters returns {0}.
    ''' </summary>
    Public Shared Function MeUtilities_Ascii8HexToUINT32(sValueAsciiHex As String) As UInt32()
        Dim AryUInt32(0) As UInt32
        Dim nIndArray As Integer = 0
        For nIndex As Integer = 0 To sValueAsciiHex.Length - 8 Step 8
            ReDim Preserve AryUInt32(nIndArray)
            AryUInt32(nIndArray) = CType("&H" & sValueAsciiHex.Substring(nIndex, 8), UInt32)
            nIndArray += 1
        Next
        Return AryUInt32
    End Function
    ''' <summary>
    ''' Writes each byte as two uppercase hex digits with a leading zero, so {10, 255} gives "0AFF";
    ''' the output is twice the array length and is the layout MeUtilities_Ascii2HexToBytes reads.
    ''' </summary>
    Public Shared Function MeUtilities_ByteToAscii2Hex(sValueBytes() As Byte) As String
        Dim sRet As String = ""
        For In1 As Integer = 0 To sValueBytes.Count - 1
            sRet &= MeUtilities_IntegerToHex(sValueBytes(In1), Type_MeUtilitiesToHEX.Return_Byte, False)
        Next
        Return sRet
    End Function
    ''' <summary>
    ''' Produces exactly the same text as MeUtilities_ByteToAscii2Hex.
    ''' </summary>
    Public Shared Function MeUtilities_ByteToAsciiHex(sValueBytes() As Byte) As String
        Dim sRet As String = ""
        For In1 As Integer = 0 To sValueBytes.Count - 1
            sRet &= MeUtilities_IntegerToHex(sValueBytes(In1), Type_MeUtilitiesToHEX.Return_Byte, False)
        Next
        Return sRet
    End Function
    ''' <summary>
    ''' Writes each value as eight uppercase hex digits, the Return_Long width, so {10, 255} gives
    ''' "0000000A000000FF", the layout MeUtilities_Ascii8HexToUINT32 reads.
    ''' </summary>
    Public Shared Function MeUtilities_UINT32ToAscii8Hex(UI32_Array() As UInt32) As String
        Dim sRet As String = ""
        For In1 As Integer = 0 To UI32_Array.Count - 1
            sRet &= MeUtilities_UI32ToHex(UI32_Array(In1), Type_MeUtilitiesToHEX.Return_Long, False)
        Next
        Return sRet
    End Function
    ''' <summary>
    ''' Sets a string value under HKEY_CURRENT_USER. A missing subkey is created, its returned
    ''' handle closed at once, and the subkey reopened for writing. Exceptions are swallowed without
    ''' any message, unlike MeUtilities_RegistryWriteString, so a failed write goes unnoticed by
    ''' ShowMsgBox, its caller.
    ''' </summary>
    Private Shared Sub WriteRegistryValue(_sRegistryValue As String, sNameKey As String, Value As String)
        Dim key As Microsoft.Win32.RegistryKey
        Try
            key = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(_sRegistryValue, True)
            If key Is Nothing Then
                Microsoft.Win32.Registry.CurrentUser.CreateSubKey(_sRegistryValue).Close()
                key = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(_sRegistryValue, True)
            End If
            key.SetValue(sNameKey, Value)
            key.Close()
            Microsoft.Win32.Registry.CurrentUser.Close()
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Reads a value under HKEY_CURRENT_USER as a string. A missing subkey returns "", or Nothing
    ''' when bRetNothingIfIsNothing is set. A missing value under an existing subkey returns Nothing
    ''' either way, because GetValue yields Nothing. Exceptions are swallowed and return "".
    ''' </summary>
    Private Shared Function LoadRegistryValue(_sRegistryValue As String, sNameKey As String, Optional bRetNothingIfIsNothing As Boolean = False) As String
        Dim Value As String = ""
        Dim key As Microsoft.Win32.RegistryKey
        Try
            key = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(_sRegistryValue)
            If key IsNot Nothing Then
                Value = CType(key.GetValue(sNameKey), String)
                key.Close()
                Microsoft.Win32.Registry.CurrentUser.Close()
            Else
                If bRetNothingIfIsNothing Then
                    Value = Nothing
                End If
            End If
        Catch ex As Exception
        End Try
        Return Value
    End Function

    ''' <summary>
    ''' Shows the MessageShow dialog modally and returns its result, keeping an optional per-message
    ''' counter in the registry. The counter is used only for OK-only dialogs given both
    ''' _sValueTypeNotifyMessage and _sRegistryValue, and it is stored under "UI_Management." plus
    ''' that name. A stored -1 skips the dialog. After the first showing the count goes from 0 to 1.
    ''' From the second showing on, the user is asked, with text looked up from
    ''' _sMessageToSwowIfLast, whether to stop the message: Yes stores -1, and No leaves the count
    ''' so the question comes back next time.
    ''' </summary>
    Public Shared Function ShowMsgBox(sMessaggio As String, sTitoloMessaggio As String, Optional _mbButtons As Windows.Forms.MessageBoxButtons = MessageBoxButtons.OK, Optional _mbIcon As Windows.Forms.MessageBoxIcon = MessageBoxIcon.Exclamation, Optional _sValueTypeNotifyMessage As String = "", Optional _sRegistryValue As String = "Software\SylaLor Free Manager", Optional _sMessageToSwowIfLast As String = "WARNINGINTERFACE_STOPREPETITIVEPOSTS", Optional _cColorTitoloMessaggio As Color = Nothing, Optional _sTestoBottoni As String = "Yes|No|Cancel|Ok|Abort|Retry(*)", Optional _nButtonDefault As Integer = 3, Optional _ViewAdminIcon As Boolean = False, Optional _bShowQuitButton As Boolean = True) As DialogResult
        Dim bShowWarning As Boolean = True
        Dim sValueRegistry As String = ""
        Dim sValueTypeNotifyMessage As String = ""
        Dim sMessageToSwowIfLast As String = ""
        Dim nReturn As DialogResult = DialogResult.None
        If _mbButtons = MessageBoxButtons.OK Then
            If _sValueTypeNotifyMessage.Trim.Length > 0 AndAlso _sRegistryValue.Trim.Length > 0 Then
                sValueTypeNotifyMessage = "UI_Management." & _sValueTypeNotifyMessage
                ' True makes a missing subkey return Nothing, and a missing value is Nothing
                ' anyway; either way the counter is written as "0" while sValueRegistry stays
                ' Nothing, which converts to 0 below, so the first showing stores 1.
                sValueRegistry = LoadRegistryValue(_sRegistryValue, sValueTypeNotifyMessage, True)
                If sValueRegistry Is Nothing Then
                    WriteRegistryValue(_sRegistryValue, sValueTypeNotifyMessage, "0")
                Else
                    ' A non-numeric stored value is reset to "0" both in the registry and locally,
                    ' so the Integer conversions that follow do not throw.
                    If Not IsNumeric(sValueRegistry) Then
                        WriteRegistryValue(_sRegistryValue, sValueTypeNotifyMessage, "0")
                        sValueRegistry = "0"
                    End If
                    If CType(sValueRegistry, Integer) = -1 Then
                        bShowWarning = False
                    End If
                End If
            End If
        End If
        ' A suppressed message returns OK, the same result as pressing OK.
        If Not bShowWarning Then
            Return DialogResult.OK
        Else
            ' Only the untouched default button text is replaced, by what Me_QueryMessage returns
            ' for MAIN_DEFAULTSHOWMESSAGE; a result without "|" or a failing lookup keeps the
            ' default.
            If _sTestoBottoni.Trim = "Yes|No|Cancel|Ok|Abort|Retry(*)" Then
                Dim _Values As String = ""
                Try
                    _Values = Me_QueryMessage.MeQueryMessage_RetryMessage("MAIN_DEFAULTSHOWMESSAGE", False)
                    If _Values.Contains("|") Then
                        _sTestoBottoni = _Values
                    End If
                Catch ex As Exception

                End Try
            End If
            Dim FMsg As New MessageShow
            With FMsg
                .MSGSHOW_MbButtons = _mbButtons
                .MSGSHOW_MbIcon = _mbIcon
                .MSGSHOW_MbButtonsText = _sTestoBottoni
                .MSGSHOW_IconAdministrationOnly = _ViewAdminIcon
                .MSGSHOW_MbPrompt = sMessaggio
                .MSGSHOW_MbShowQUIT = _bShowQuitButton
                .MSGSHOW_MbTitle = sTitoloMessaggio
                .MSGSHOW_MbDefaultButton = _nButtonDefault
                ' An omitted colour arrives as Nothing, which is Color.Empty, and is shown as
                ' black.
                If _cColorTitoloMessaggio.IsEmpty Then
                    .MSGSHOW_ColorTitle = Color.Black
                Else
                    .MSGSHOW_ColorTitle = _cColorTitoloMessaggio
                End If
            End With
            nReturn = FMsg.ShowDialog()
            If _mbButtons = MessageBoxButtons.OK Then
                If _sValueTypeNotifyMessage.Trim.Length > 0 AndAlso _sRegistryValue.Trim.Length > 0 Then
                    If sValueTypeNotifyMessage.Trim.Length > 0 Then
                        ' Compares against the count read before the dialog: 0 or Nothing moves on
                        ' to count + 1, and any positive count asks the stop question instead of
                        ' counting further.
                        If CType(sValueRegistry, Integer) > 0 Then
                            sMessageToSwowIfLast = vbCrLf & Me_QueryMessage.MeQueryMessage_RetryMessage(_sMessageToSwowIfLast, True)
                            If XtraMessageBox.Show(sMessageToSwowIfLast, sTitoloMessaggio, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                                WriteRegistryValue(_sRegistryValue, sValueTypeNotifyMessage, "-1")
                            End If
                        Else
                            WriteRegistryValue(_sRegistryValue, sValueTypeNotifyMessage, CType(CType(sValueRegistry, Integer) + 1, String))
                        End If
                    End If
                End If
            End If
            Return nReturn
        End If
    End Function
    ''' <summary>
    ''' Turns each literal backslash-n pair, the two characters as typed in message text, into
    ''' CR+LF; real newline characters are left alone.
    ''' </summary>
    Public Shared Function NormalizeMessage(sMessageToNormalize As String) As String
        Return sMessageToNormalize.Replace("\n", vbCrLf)
    End Function
    ''' <summary>
    ''' Renders a value as text for a SQL statement according to typeCode. Strings are trimmed, or
    ''' taken from oDefaultValue with \n pairs expanded when the value is Nothing or DBNull, and
    ''' single quotes are doubled, so it's becomes it''s. Booleans give True or False, DateTime
    ''' gives YYYYMMDD, and other codes use ToString. An error, such as Nothing under a code with no
    ''' default branch, shows a dialog and returns "".
    ''' </summary>
    Public Shared Function MeUtilities_FormatFiledWithTypeORRetryDefault(oObject As Object, typeCode As System.TypeCode, oDefaultValue As Object) As String
        Dim sRet As String = ""
        Try
            Select Case typeCode
                Case TypeCode.String
                    ' Or evaluates both tests, which is harmless because IsDBNull accepts Nothing
                    ' and returns False for it.
                    If IsDBNull(oObject) Or oObject Is Nothing Then
                        sRet = CType(oDefaultValue, String).Replace("\n", vbCrLf)
                    Else
                        sRet = oObject.ToString.Trim
                    End If
                    ' Quote doubling applies to the default text as well as to the value.
                    sRet = sRet.Replace("'", "''")
                Case TypeCode.Boolean
                    If IsDBNull(oObject) Or oObject Is Nothing Then
                        sRet = oDefaultValue.ToString
                    Else
                        sRet = oObject.ToString.Trim
                    End If
                Case TypeCode.DateTime
                    If IsDBNull(oObject) Or oObject Is Nothing Then
                        sRet = MeUtilities_ConvertDateTimeToStrDate(oDefaultValue).Trim
                    Else
                        sRet = MeUtilities_ConvertDateTimeToStrDate(oObject).Trim
                    End If
                Case Else
                    sRet = oObject.ToString.Trim
            End Select
        Catch ex As Exception
            ShowMsgBox(ex.StackTrace & vbCrLf & ex.Message, My.Application.Info.Description, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return sRet
    End Function
    ''' <summary>
    ''' Produces YYYYMMDD with month and day padded to two digits, but the year is written as is, so
    ''' years below 1000 give fewer than eight characters and do not fit the fixed positions the
    ''' parsers below read.
    ''' </summary>
    Public Shared Function MeUtilities_ConvertDateTimeToStrDate(ByVal myDateTime As System.DateTime) As String
        Dim sSDate_YYYY As String = myDateTime.Year.ToString
        Dim sSDate_MM As String = Format(myDateTime.Month, "00")
        Dim sSDate_DD As String = Format(myDateTime.Day, "00")
        Dim sSDate As String = sSDate_YYYY & sSDate_MM & sSDate_DD
        Return sSDate
    End Function
    ''' <summary>
    ''' The input layout is YYYYMMDD: characters 0-3 are the year, 4-5 the month and 6-7 the day.
    ''' The result is DD/MM/YYYY.
    ''' </summary>
    Public Shared Function MeUtilities_ConvertStrDateToDateString(str_YYYYMMDD As String) As String
        ' Falls back to today's date in the current culture's short format when the input is
        ' Nothing or outside 1 to 8 trimmed characters. Shorter input, or a field with non-digits,
        ' throws inside the Try, shows the error and returns that fallback.
        Dim sDate As String = Now.ToShortDateString
        Try
            Dim nIn_YYYY As Integer = 0
            Dim nIn_MM As Integer = 0
            Dim nIn_DD As Integer = 0
            If TypeOf (str_YYYYMMDD) Is String Then
                If (str_YYYYMMDD.Trim.Length > 0 And str_YYYYMMDD.Trim.Length <= 8) Then
                    ' Substrings are taken from the untrimmed text at fixed positions, so the
                    ' eight digits must start at index 0.
                    nIn_DD = Convert.ToInt32(str_YYYYMMDD.Substring(6, 2))
                    nIn_MM = Convert.ToInt32(str_YYYYMMDD.Substring(4, 2))
                    nIn_YYYY = Convert.ToInt32(str_YYYYMMDD.Substring(0, 4))
                    ' No range check is made, so a month of 13 passes through as "13".
                    sDate = Format(nIn_DD, "00") & "/" & Format(nIn_MM, "00") & "/" & Format(nIn_YYYY, "0000")
                End If
            End If
        Catch ex As Exception
            ShowMsgBox(ex.StackTrace & vbCrLf & ex.Message, My.Application.Info.Description, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return sDate
    End Function
    ''' <summary>
    ''' Same YYYYMMDD layout. Invalid input shows the error and returns Now.
    ''' </summary>
    Public Shared Function MeUtilities_ConvertStrDateToDateTime(str_YYYYMMDD As String) As DateTime
        ' Falls back to the current date and time; here a month or day out of range also fails,
        ' because the DateTime constructor throws and the catch shows the error.
        Dim dtDate As DateTime = Now
        Try
            Dim nIn_YYYY As Integer = 0
            Dim nIn_MM As Integer = 0
            Dim nIn_DD As Integer = 0
            If TypeOf (str_YYYYMMDD) Is String Then
                If (str_YYYYMMDD.Trim.Length > 0 And str_YYYYMMDD.Trim.Length <= 8) Then
                    nIn_DD = Convert.ToInt32(str_YYYYMMDD.Substring(6, 2))
                    nIn_MM = Convert.ToInt32(str_YYYYMMDD.Substring(4, 2))
                    nIn_YYYY = Convert.ToInt32(str_YYYYMMDD.Substring(0, 4))
                    dtDate = New DateTime(nIn_YYYY, nIn_MM, nIn_DD)
                End If
            End If
        Catch ex As Exception
            ShowMsgBox(ex.StackTrace & vbCrLf & ex.Message, My.Application.Info.Description, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return dtDate
    End Function
    Public Shared Function MeUtilities_ConvertStrDateToDateTimeAsString(str_YYYYMMDD As String, str_Time As String) As String
        ' Uses the same parsing, then appends the time text with dots turned into colons, so
        ' "14.30" becomes "14:30", without checking the time. The fallback is Now in the culture's
        ' default format.
        Dim sDate As String = Now.ToString
        Try
            Dim nIn_YYYY As Integer = 0
            Dim nIn_MM As Integer = 0
            Dim nIn_DD As Integer = 0
            If TypeOf (str_YYYYMMDD) Is String Then
                If (str_YYYYMMDD.Trim.Length > 0 And str_YYYYMMDD.Trim.Length <= 8) Then
                    nIn_DD = Convert.ToInt32(str_YYYYMMDD.Substring(6, 2))
                    nIn_MM = Convert.ToInt32(str_YYYYMMDD.Substring(4, 2))
                    nIn_YYYY = Convert.ToInt32(str_YYYYMMDD.Substring(0, 4))
                    str_Time = str_Time.Replace(".", ":")
                    sDate = Format(nIn_DD, "00") & "/" & Format(nIn_MM, "00") & "/" & Format(nIn_YYYY, "0000") & " " & str_Time
                End If
            End If
        Catch ex As Exception
            ShowMsgBox(ex.StackTrace & vbCrLf & ex.Message, My.Application.Info.Description, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return sDate
    End Function

    ''' <summary>
    ''' Turns a value into a SQL literal, normally followed by " , " so results can be chained into
    ''' a value list. Nothing or DBNull gives "' '", a quoted space. Strings are quoted after quote
    ''' doubling, Booleans give True or False, and Int32 gives its digits, so 42 becomes "42 , ".
    ''' Every other type, including Long, Decimal and Double, also becomes "' '", and so does an
    ''' exception, after its dialog.
    ''' </summary>
    Public Shared Function MeUtilities_RetryValueToQuery(oObject As Object, Optional bDefaultAddComma As Boolean = True, Optional bRetryOnlyTimeString As Boolean = False) As String
        Dim sReturn As String = ""
        Try
            If IsDBNull(oObject) Or oObject Is Nothing Then
                sReturn = "' '"
            Else
                Dim oTipo As Type = oObject.GetType
                Select Case oTipo.FullName
                    Case "System.String"
                        sReturn = "'" & MeUtilities_FormatFiledWithTypeORRetryDefault(oObject, System.TypeCode.String, " ") & "'"
                    Case "System.DateTime"
                        If Not bRetryOnlyTimeString Then
                            ' Dates use #...# delimiters and are written month first
                            ' (MM/dd/yyyy HH:mm:ss), as date literals are read, whatever the culture.
                            sReturn = "#" & CType(oObject, DateTime).ToString("MM/dd/yyyy HH:mm:ss", Globalization.CultureInfo.InvariantCulture) & "#"
                        Else
                            ' The time-only form uses ToLongTimeString, which follows the current
                            ' culture.
                            sReturn = "'" & CType(oObject, DateTime).ToLongTimeString & "'"
                        End If
                    Case "System.Boolean"
                        ' The Boolean is converted to String on assignment, giving True or False
                        ' without quotes.
                        sReturn = CType(oObject, Boolean)
                    Case "System.Int32"
                        sReturn = CType(oObject, String)
                    Case Else
                        sReturn = "' '"
                End Select
            End If
        Catch ex As Exception
            ShowMsgBox(ex.StackTrace & vbCrLf & ex.Message, My.Application.Info.Description, MessageBoxButtons.OK, MessageBoxIcon.Error)
            sReturn = "' '"
        End Try
        ' The separator is appended after the fallback value too, so the output has the same shape
        ' on error.
        If bDefaultAddComma Then
            sReturn &= " , "
        End If
        Return sReturn
    End Function

    ''' <summary>
    ''' Each member's value is the number of hex digits produced: Byte pads to 2, Word to 4 and Long
    ''' to 8, while Return_None adds no padding in the methods that handle it.
    ''' </summary>
    Public Enum Type_MeUtilitiesToHEX
        Return_None = 1
        Return_Byte = 2
        Return_Word = 4
        Return_Long = 8
    End Enum
    ''' <summary>Converte un numero intero in stringa Hex</summary>
    ''' <param name="nValue">Valore da convertire</param>
    ''' <param name="eType">Tipo di conversione: 1=Num, 2=Byte, 4=Word, 8=Long</param>
    ''' <param name="bInCoda">Inserisce gli zeri in coda, se no in testa</param>
    ''' <returns>Valore Hex</returns>
    Public Shared Function MeUtilities_IntegerToHex(nValue As Integer, Optional eType As Type_MeUtilitiesToHEX = Type_MeUtilitiesToHEX.Return_Byte, Optional bInCoda As Boolean = False) As String
        ' Hex of a negative Integer gives its eight-digit two's-complement form. The pad count is
        ' the width minus the current length, so 10 with Return_Byte gives "0A", or "A0" with
        ' bInCoda. A value already wider than the width, such as 300 ("12C") with Return_Byte,
        ' makes the count negative, and StrDup throws ArgumentException.
        Dim sRet As String = Hex(nValue).Trim
        Dim sZeri As String = ""
        If eType = Type_MeUtilitiesToHEX.Return_None Then
            sZeri = ""
        Else
            sZeri = StrDup(CInt(eType) - sRet.Length, "0"c)
        End If
        If bInCoda Then
            sRet &= sZeri
        Else
            sRet = sZeri & sRet
        End If
        Return sRet.Trim.ToUpper
    End Function
    ''' <summary>
    ''' Works like MeUtilities_IntegerToHex for unsigned values, so 4294967295 with Return_Long
    ''' gives "FFFFFFFF".
    ''' </summary>
    Public Shared Function MeUtilities_UI32ToHex(nValue As UInteger, Optional eType As Type_MeUtilitiesToHEX = Type_MeUtilitiesToHEX.Return_Byte, Optional bInCoda As Boolean = False) As String
        Dim sRet As String = Hex(nValue).Trim
        Dim sZeri As String = ""
        If eType = Type_MeUtilitiesToHEX.Return_None Then
            sZeri = ""
        Else
            sZeri = StrDup(CInt(eType) - sRet.Length, "0"c)
        End If
        If bInCoda Then
            sRet &= sZeri
        Else
            sRet = sZeri & sRet
        End If
        Return sRet.Trim.ToUpper
    End Function
    ''' <summary>Converte un numero intero in stringa Hex</summary>
    ''' <param name="nValue">Valore da convertire</param>
    ''' <param name="eType">Tipo di conversione: 2=Byte, 4=Word, 8=Long</param>
    ''' <param name="bInCoda">Inserisce gli zeri in coda, se no in testa</param>
    ''' <returns>Valore Hex</returns>
    Public Shared Function MeUtilities_II32ToHex(nValue As Int32, Optional eType As Type_MeUtilitiesToHEX = Type_MeUtilitiesToHEX.Return_Byte, Optional bInCoda As Boolean = False) As String
        ' Has no Return_None branch, so that member counts as width 1: a single-digit value passes
        ' unchanged, while two or more digits make the StrDup count negative, and it throws.
        Dim sRet As String = Hex(nValue).Trim
        Dim sZeri As String = StrDup(CInt(eType) - sRet.Length, "0"c)
        If bInCoda Then
            sRet &= sZeri
        Else
            sRet = sZeri & sRet
        End If
        Return sRet.Trim.ToUpper
    End Function

    ''' <summary>
    ''' Convert number to binary string
    ''' </summary>
    ''' <param name="nNumero">number to convert</param>
    ''' <param name="nLengthOutBits">Number of trailing bits to return. Default=-1 (all 32 bits)</param>
    ''' <returns>BynaryString</returns>
    Public Shared Function MeUtilities_IntegerToBinary(nNumero As Integer, Optional nLengthOutBits As Integer = -1) As String
        Dim myArray() As Integer = New Integer() {nNumero}
        Dim bArray As New BitArray(myArray)
        Dim sRet As String = ""
        Dim sReturn As String = ""
        For iC As Integer = (bArray.Count - 1) To 0 Step -1
            If bArray(iC) = False Then
                sRet &= "0"
            Else
                sRet &= "1"
            End If
        Next
        If Not nLengthOutBits < 0 Then
            sReturn = sRet.Substring(sRet.Length - nLengthOutBits)
        Else
            sReturn = sRet
        End If
        Return sReturn
    End Function
    Public Shared Function MeUtilities_UIntegerToBinary(nNumero As UInteger, Optional nLengthOutBits As Integer = -1) As String
        ' Widens to Long so Convert.ToString prints the bits without a sign, then left-pads with
        ' zeros to 32 characters; the length option works as in MeUtilities_IntegerToBinary.
        Dim sRet As String = Convert.ToString(CType(nNumero, Long), 2)
        sRet = StrDup(32 - sRet.Trim.Length(), "0") & sRet
        If Not nLengthOutBits < 0 Then
            Return sRet.Substring(sRet.Length - nLengthOutBits)
        Else
            Return sRet
        End If
    End Function
    Public Shared Function MeUtilities_BinaryToUInteger(sBinaryValue As String) As UInteger
        ' Accepts up to 32 binary digits; more digits, or any character other than 0 and 1, throw.
        Return Convert.ToUInt32(sBinaryValue, 2)
    End Function
    Public Shared Function MeUtilities_BinaryToInteger(sBinaryValue As String) As Int32
        ' A 32-digit string starting with 1 is read as a negative two's-complement number, so 32
        ' ones give -1.
        Return Convert.ToInt32(sBinaryValue, 2)
    End Function
    Public Shared Function MeUtilities_BinaryToShort(sBinaryValue As String) As Short
        ' Likewise at 16 digits, so sixteen ones give -1.
        Return Convert.ToInt16(sBinaryValue, 2)
    End Function
    Public Shared Function MeUtilities_BinaryToUShort(sBinaryValue As String) As UInt16
        ' Parses as Int32 and then narrows, so strings of up to 16 digits give 0 to 65535.
        Return CType(Convert.ToInt32(sBinaryValue, 2), UInt16)
    End Function
    ''' <summary>
    ''' Replaces one bit of a binary string, counting bit 0 from the right, so "0110" with bit 0 set
    ''' to "1" gives "0111". The new value must be a single character after trimming, or the input
    ''' comes back unchanged; Nothing comes back as Nothing. An nBit outside the string matches no
    ''' position and leaves the string unchanged.
    ''' </summary>
    Public Shared Function MeUtilities_ReplaceBitInToBinary(sBinaryValue As String, nBit As Integer, sNewValue As String) As String
        If sBinaryValue Is Nothing Then Return sBinaryValue
        Dim sRet As String = StrDup(Math.Max(sBinaryValue.Length - 1, 0), "0")
        If Not sBinaryValue.Trim.Length > 0 Then Return sRet
        If sNewValue.Trim.Length <= 0 OrElse sNewValue.Trim.Length > 1 Then Return sBinaryValue
        Dim nInd As Integer = sBinaryValue.Trim.Length - 1 - nBit
        sRet = ""
        ' Walks from the last character to the first, so sRet is built reversed, and
        ' MeUtilities_ReverseString restores the order.
        For In1 As Integer = sBinaryValue.Trim.Length - 1 To 0 Step -1
            If In1 = nInd Then
                sRet &= sNewValue
            Else
                sRet &= sBinaryValue.Substring(In1, 1)
            End If
        Next
        Return MeUtilities_ReverseString(sRet)
    End Function
    ''' <summary>
    ''' Adds no zero padding and throws on bad input: "1010" gives "A" and "11111111" gives "FF".
    ''' MeUtilities_RetryHexFromBinary pads and swallows errors instead.
    ''' </summary>
    Public Shared Function MeUtilities_BinaryToHex(sBinaryValue As String) As String
        Return Hex(Convert.ToInt32(sBinaryValue, 2))
    End Function
    ''' <summary>
    ''' Counts the binary digits of a positive number as floor(log2 n) + 1, so 5 gives floor(2.32) +
    ''' 1 = 3, and 0 gets 1 from the special case. A negative number makes the logarithm NaN, which
    ''' Convert.ToInt32 rejects with an exception.
    ''' </summary>
    Public Shared Function MeUtilities_NumberOfBits(nNumero As Integer) As Integer
        If nNumero = 0 Then
            Return 1
        Else
            Return Convert.ToInt32(Math.Floor(Math.Log(nNumero, 2))) + 1
        End If
    End Function
    ''' <summary>
    ''' Tests the Directory flag in the path's attributes; a path that does not exist makes
    ''' GetAttributes throw rather than return False.
    ''' </summary>
    Public Shared Function MeUtilities_PathIsFolder(sPath As String) As Boolean
        Return (IO.File.GetAttributes(sPath) And IO.FileAttributes.Directory) = IO.FileAttributes.Directory
    End Function
    ''' <summary>
    ''' Pads sSource to nTotalLenght by repeating sChar in front, the default, or behind, so "7"
    ''' with "0" and 3 gives "007". The fill is made of spaces replaced by sChar, so a
    ''' multi-character sChar repeats per missing position and overshoots the length. A source
    ''' already long enough is returned unchanged and never cut.
    ''' </summary>
    Public Shared Function MeUtilities_FormatStringWithChar(sSource As String, sChar As String, nTotalLenght As Integer, Optional bBefore As Boolean = True) As String
        Dim sReturn As String = ""
        Dim nLenBlanc As Integer
        Dim sStringBlanc As String = ""
        sReturn = sSource
        Try
            nLenBlanc = nTotalLenght - Len(sSource)
            sReturn = ""
            If nLenBlanc > 0 Then
                sStringBlanc = Space(nLenBlanc)
                If bBefore Then
                    sReturn = sStringBlanc.Replace(" ", sChar) & sSource
                Else
                    sReturn = sSource & sStringBlanc.Replace(" ", sChar)
                End If
            Else
                sReturn = sSource
            End If
        Catch ex As Exception
            ShowMsgBox(ex.StackTrace & vbCrLf & ex.Message, My.Application.Info.Description, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return sReturn
    End Function
    ''' <summary>
    ''' Reads a string value under HKEY_CURRENT_USER without write access. A missing subkey gives
    ''' "", while a missing or non-string value gives Nothing through TryCast, which is why the
    ''' licence routines test for Nothing and for blank separately.
    ''' </summary>
    Public Shared Function MeUtilities_RegistryGetString(ByVal PercorsoRegistry As String, ByVal sSubKey As String) As String
        Dim key As Microsoft.Win32.RegistryKey
        Dim sString As String = ""
        Try
            key = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(PercorsoRegistry, False)
            If key Is Nothing Then
                sString = ""
            Else
                sString = TryCast(key.GetValue(sSubKey), String)
            End If
            Microsoft.Win32.Registry.CurrentUser.Close()
        Catch ex As Exception
            ShowMsgBox(ex.StackTrace & vbCrLf & ex.Message, My.Application.Info.Description, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return sString
    End Function
    ''' <summary>
    ''' Returns the decoded Certificate.User value only when MeUtilities_IsVersionLicenced passes,
    ''' and "" otherwise; that check runs first and may rewrite the certificate values and the
    ''' ProtectCODE key fields before the decode happens.
    ''' </summary>
    Public Shared Function MeUtilities_RetryInfoLicenceVersion(_ValueOfNomeRifRegistry As String) As String
        Dim sRetCertificate As String = ""
        If Me_Utilities.MeUtilities_IsVersionLicenced(_ValueOfNomeRifRegistry) Then
            sRetCertificate = ProtectCODE.ProtectCODE_Decode(Me_Utilities.MeUtilities_RegistryGetString(_ValueOfNomeRifRegistry, "Certificate.User"))
        End If
        Return sRetCertificate
    End Function
    ''' <summary>
    ''' Returns the stored Certificate.Pid text without decoding it, or Nothing when it is missing
    ''' or blank.
    ''' </summary>
    Public Shared Function MeUtilities_RetryPIDLicenceVersion(_ValueOfNomeRifRegistry As String) As String
        Dim sRet As String = Me_Utilities.MeUtilities_RegistryGetString(_ValueOfNomeRifRegistry, "Certificate.Pid")
        If sRet Is Nothing Then Return Nothing
        If sRet.Trim.Length <= 0 Then Return Nothing
        Return sRet
    End Function
    ''' <summary>
    ''' Decodes Certificate.CodeFactory; MeUtilities_LetCodeFactoryDeadLine writes that value
    ''' through ProtectCODE_Encode.
    ''' </summary>
    Public Shared Function MeUtilities_GetCodeFactoryDeadLine(_ValueOfNomeRifRegistry As String) As String
        Dim sRet As String = Nothing
        sRet = ProtectCODE.ProtectCODE_Decode(Me_Utilities.MeUtilities_RegistryGetString(_ValueOfNomeRifRegistry, "Certificate.CodeFactory"))
        Return sRet
    End Function
    Public Shared Sub MeUtilities_LetCodeFactoryDeadLine(_ValueOfNomeRifRegistry As String, me_Certificate_CodeFactory As String)
        Me_Utilities.MeUtilities_RegistryWriteString(_ValueOfNomeRifRegistry, "Certificate.CodeFactory", ProtectCODE.ProtectCODE_Encode(me_Certificate_CodeFactory))
    End Sub

    ''' <summary>
    ''' Needs a non-blank Certificate.Pro. It decodes Pro and Certificate.Key, passes them to
    ''' ProtectCODE.Verify_key and returns the decoded result. Errors show a dialog and return
    ''' Nothing.
    ''' </summary>
    Public Shared Function MeUtilities_GenerateCodeFactoryDeadLine(_ValueOfNomeRifRegistry As String) As String
        Dim sRet As String = Nothing
        Dim sCertificatePro As String = Nothing
        Dim sCertificateCodeKey As String = Nothing
        Dim sKeycalc As String = Nothing
        Try
            sCertificatePro = Me_Utilities.MeUtilities_RegistryGetString(_ValueOfNomeRifRegistry, "Certificate.Pro")
            If sCertificatePro Is Nothing Then Return Nothing
            If sCertificatePro.Trim.Length <= 0 Then Return Nothing
            sCertificatePro = ProtectCODE.ProtectCODE_Decode(sCertificatePro)
            sCertificateCodeKey = ProtectCODE.ProtectCODE_Decode(Me_Utilities.MeUtilities_RegistryGetString(_ValueOfNomeRifRegistry, "Certificate.Key"))
            sKeycalc = ProtectCODE.Verify_key(sCertificateCodeKey, sCertificatePro)
            sRet = ProtectCODE.ProtectCODE_Decode(sKeycalc)
        Catch ex As Exception
            ShowMsgBox(ex.StackTrace & vbCrLf & ex.Message, My.Application.Info.Description, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return sRet
    End Function
    ''' <summary>
    ''' True decodes the text and False encodes it; an exception shows a dialog and returns Nothing.
    ''' </summary>
    Public Shared Function MeUtilities_CodeDecodeCertificateInfo(s_CertificateToAnalize As String, b_Decoded As Boolean) As String
        Dim sCert As String = Nothing
        Try
            If b_Decoded Then
                sCert = ProtectCODE.ProtectCODE_Decode(s_CertificateToAnalize)
            Else
                sCert = ProtectCODE.ProtectCODE_Encode(s_CertificateToAnalize)
            End If
        Catch ex As Exception
            ShowMsgBox(ex.StackTrace & vbCrLf & ex.Message, My.Application.Info.Description, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return sCert
    End Function
    ''' <summary>
    ''' Array.Find returns the first match, or 0 when none is found; since the byte sought is 6, a
    ''' nonzero result means it is present, so {2, 6, 3} gives True. A Nothing array raises
    ''' ArgumentNullException, which is caught as False.
    ''' </summary>
    Public Shared Function MeUtilities_IsDataContainACK(sDataValue() As Byte) As Boolean
        Dim bRet As Boolean = False
        Try
            bRet = (Array.Find(sDataValue, Function(xValue As Byte) xValue = 6) <> 0)
        Catch ex As ArgumentNullException
            bRet = False
        End Try
        Return bRet
    End Function
    Public Shared Function MeUtilities_IsDataContainNAK(sDataValue() As Byte) As Boolean
        Dim bRet As Boolean = False
        Try
            ' Same test, for the value 21 (NAK).
            bRet = (Array.Find(sDataValue, Function(xValue As Byte) xValue = 21) <> 0)
        Catch ex As ArgumentNullException
            bRet = False
        End Try
        Return bRet
    End Function
    ''' <summary>
    ''' True only for version 6.2; Environment.OSVersion also reports 6.2 on later Windows releases
    ''' when the application manifest does not declare them, so the result depends on the manifest.
    ''' </summary>
    Public Shared Function MeUtilities_IsWindows10() As Boolean
        If Environment.OSVersion.Version.Major = 6 AndAlso Environment.OSVersion.Version.Minor = 2 Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' True only for version 6.1.
    ''' </summary>
    Public Shared Function MeUtilities_IsWindows7() As Boolean
        If Environment.OSVersion.Version.Major = 6 AndAlso Environment.OSVersion.Version.Minor = 1 Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Trimming every hex digit from both ends leaves text only when some other character is
    ''' present: "1A2F" trims to "" and gives True, while "1G2" leaves "G" and gives False.
    ''' Surrounding spaces also survive that trim, so " 1A" gives False even though the blank test
    ''' passed.
    ''' </summary>
    Public Shared Function MeUtilities_IsHexadecimalValue(sValueToCheck As String) As Boolean
        If sValueToCheck Is Nothing Then Return False
        If Not sValueToCheck.Trim.Length > 0 Then Return False
        sValueToCheck = sValueToCheck.ToUpper
        If sValueToCheck.Trim("0123456789ABCDEF".ToCharArray) <> "" Then
            Return False
        Else
            Return True
        End If
    End Function
    ''' <summary>
    ''' Validates the licence stored under the given HKEY_CURRENT_USER path in stages. A non-blank
    ''' Certificate.Pid must decode with the fixed keys, and the decoded Certificate.Pro must equal
    ''' the decoded PID. Certificate.User and Certificate.Key must then exist, and the decoded Key
    ''' must equal the decoded result of Verify_key over the decoded User and Pro. Each failing
    ''' stage returns False and writes the encoded PID back as Certificate.Pro. Failures from the
    ''' User stage on also blank User, and failures from the Key stage on blank Key too.
    ''' </summary>
    Public Shared Function MeUtilities_IsVersionLicenced(_ValueOfNomeRifRegistry As String) As Boolean
        Dim sCertificatePID As String = Me_Utilities.MeUtilities_RegistryGetString(_ValueOfNomeRifRegistry, "Certificate.Pid")
        Dim sCertificateRet As String
        Dim sCertificatePro As String
        Dim sCertificateCodeKey As String
        Dim sKeycalc As String
        If sCertificatePID Is Nothing Then Return False
        If Not sCertificatePID.Trim.Length > 0 Then Return False
        ' The key fields are set to fixed values to decode the PID, then to the decoded PID's
        ' first and last 16 characters, and are left at those values on return. A decoded PID
        ' shorter than 16 characters makes Substring throw, and this method does not catch it.
        ProtectCODE.ProtectCODE_pwdKey = "PWD_KEY_16_CHARS"
        ProtectCODE.ProtectCODE_initKey = "INIT_KEY_16CHARS"
        sCertificateRet = ProtectCODE.ProtectCODE_Decode(sCertificatePID)
        If sCertificateRet Is Nothing Then Return False
        If Not sCertificateRet.Trim.Length > 0 Then Return False
        With sCertificateRet
            ProtectCODE.ProtectCODE_pwdKey = .Substring(0, 16)
            ProtectCODE.ProtectCODE_initKey = .Substring(.Length - 16, 16)
        End With
        Dim bResultAnalisis As Boolean = True
        sCertificatePro = Me_Utilities.MeUtilities_RegistryGetString(_ValueOfNomeRifRegistry, "Certificate.Pro")
        ' Only a missing value is Nothing here; a missing subkey already failed at the PID test,
        ' because MeUtilities_RegistryGetString returns "" for it.
        If sCertificatePro Is Nothing Then
            bResultAnalisis = False
            sCertificatePro = sCertificateRet
            Me_Utilities.MeUtilities_RegistryWriteString(_ValueOfNomeRifRegistry, "Certificate.Pro", ProtectCODE.ProtectCODE_Encode(sCertificatePro))
        Else
            sCertificatePro = ProtectCODE.ProtectCODE_Decode(Me_Utilities.MeUtilities_RegistryGetString(_ValueOfNomeRifRegistry, "Certificate.Pro"))
            If sCertificatePro <> sCertificateRet Then
                bResultAnalisis = False
                sCertificatePro = sCertificateRet
                Me_Utilities.MeUtilities_RegistryWriteString(_ValueOfNomeRifRegistry, "Certificate.Pro", ProtectCODE.ProtectCODE_Encode(sCertificatePro))
            Else
                sCertificateCodeKey = Me_Utilities.MeUtilities_RegistryGetString(_ValueOfNomeRifRegistry, "Certificate.User")
                If sCertificateCodeKey Is Nothing Then
                    bResultAnalisis = False
                    sCertificatePro = sCertificateRet
                    Me_Utilities.MeUtilities_RegistryWriteString(_ValueOfNomeRifRegistry, "Certificate.Pro", ProtectCODE.ProtectCODE_Encode(sCertificatePro))
                    Me_Utilities.MeUtilities_RegistryWriteString(_ValueOfNomeRifRegistry, "Certificate.User", "")
                Else
                    sCertificateCodeKey = ProtectCODE.ProtectCODE_Decode(Me_Utilities.MeUtilities_RegistryGetString(_ValueOfNomeRifRegistry, "Certificate.User"))
                    sKeycalc = ProtectCODE.Verify_key(sCertificateCodeKey, sCertificatePro)
                    Dim sLinceseWrite As String = Me_Utilities.MeUtilities_RegistryGetString(_ValueOfNomeRifRegistry, "Certificate.Key")
                    If sLinceseWrite Is Nothing Then
                        bResultAnalisis = False
                        sCertificatePro = sCertificateRet
                        Me_Utilities.MeUtilities_RegistryWriteString(_ValueOfNomeRifRegistry, "Certificate.Pro", ProtectCODE.ProtectCODE_Encode(sCertificatePro))
                        Me_Utilities.MeUtilities_RegistryWriteString(_ValueOfNomeRifRegistry, "Certificate.User", "")
                        Me_Utilities.MeUtilities_RegistryWriteString(_ValueOfNomeRifRegistry, "Certificate.Key", "")
                    Else
                        sLinceseWrite = ProtectCODE.ProtectCODE_Decode(Me_Utilities.MeUtilities_RegistryGetString(_ValueOfNomeRifRegistry, "Certificate.Key"))
                        If ProtectCODE.ProtectCODE_Decode(sKeycalc) = sLinceseWrite Then
                            bResultAnalisis = True
                        Else
                            bResultAnalisis = False
                            sCertificatePro = sCertificateRet
                            Me_Utilities.MeUtilities_RegistryWriteString(_ValueOfNomeRifRegistry, "Certificate.Pro", ProtectCODE.ProtectCODE_Encode(sCertificatePro))
                            Me_Utilities.MeUtilities_RegistryWriteString(_ValueOfNomeRifRegistry, "Certificate.User", "")
                            Me_Utilities.MeUtilities_RegistryWriteString(_ValueOfNomeRifRegistry, "Certificate.Key", "")
                        End If
                    End If
                End If
            End If
        End If
        Return bResultAnalisis
    End Function
    ''' <summary>
    ''' Writes a string value under HKEY_CURRENT_USER, creating the subkey when missing and then
    ''' reopening it for writing; unlike the private WriteRegistryValue, errors are shown in a
    ''' dialog.
    ''' </summary>
    Public Shared Sub MeUtilities_RegistryWriteString(ByVal PercorsoRegistry As String, ByVal sSubKey As String, ByVal Value As String)
        Dim key As Microsoft.Win32.RegistryKey
        Try
            key = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(PercorsoRegistry, True)
            If key Is Nothing Then
                key = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(PercorsoRegistry)
                key = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(PercorsoRegistry, True)
            End If
            key.SetValue(sSubKey, Value)
            Microsoft.Win32.Registry.CurrentUser.Close()
        Catch ex As Exception
            ShowMsgBox(ex.StackTrace & vbCrLf & ex.Message, My.Application.Info.Description, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Matches a local part of word characters, hyphens and dots, then an @. After it comes either
    ''' a bracketed numeric prefix of two dotted groups or one or more dotted labels, and finally 2
    ''' to 4 letters or 1 to 3 digits, with an optional closing bracket. Top-level parts longer than
    ''' four letters do not match, and Nothing makes Regex.IsMatch throw ArgumentNullException.
    ''' </summary>
    Public Shared Function MeUtilities_IsEMAILCorrect(ByVal sEmailAddress As String) As Boolean
        Dim sEpattern As String = "^([\w-\.]+)@((\[[0-9]{1,3}\.[0-9]{1,3}\.)|(([\w-]+\.)+))([a-zA-Z]{2,4}|[0-9]{1,3})(\]?)$"
        Return System.Text.RegularExpressions.Regex.IsMatch(sEmailAddress, sEpattern)
    End Function
    ''' <summary>
    ''' Walks from the last character to the first with 1-based Mid; Nothing throws on the Length
    ''' read.
    ''' </summary>
    Public Shared Function MeUtilities_ReverseString(ByVal sOriginal As String) As String
        Dim sRet As String = ""
        Dim nLen As Integer = sOriginal.Length
        For inBlock As Integer = nLen To 1 Step -1
            sRet &= Mid(sOriginal, inBlock, 1)
        Next
        Return sRet
    End Function
    ''' <summary>
    ''' Code page 1252 uses one byte per character, and Nothing becomes an empty array; characters
    ''' outside that code page do not survive a round trip through MeUtilities_ByteTOstring.
    ''' </summary>
    Public Shared Function MeUtilities_StringTObyte(ByVal sSTR As String) As Byte()
        If sSTR Is Nothing Then
            sSTR = ""
        End If
        Return System.Text.Encoding.GetEncoding(1252).GetBytes(sSTR)
    End Function
    Public Shared Function MeUtilities_ByteTOstring(ByVal bytes() As Byte) As String
        Return System.Text.Encoding.GetEncoding(1252).GetString(bytes)
    End Function

    ''' <summary>
    ''' Passes the bitmap and both factors unchanged to CloneResizeImage.ToCloneResize.
    ''' </summary>
    Public Shared Function MeUtilities_ResizeImageFromZoomFactory(image As Bitmap, zoomFactorWidth As Double, zoomFactorHeight As Double) As Bitmap
        Return CloneResizeImage.ToCloneResize(image, zoomFactorWidth, zoomFactorHeight)
    End Function

    ''' <summary>
    ''' Array.Sort orders chars by code unit, not by culture, so capitals come before lower case:
    ''' "bAa" gives "Aab".
    ''' </summary>
    Public Shared Function MeUtilities_OrderString(sStringToOrder As String) As String
        Dim charArray() As Char = sStringToOrder.ToCharArray
        Array.Sort(charArray)
        Return New String(charArray)
    End Function
    ''' <summary>
    ''' Prints a PDF without showing a window, starting the reader found by GetAcrobatPath with its
    ''' print switches. It waits up to 20 seconds and kills the reader if it is still running. A
    ''' missing reader path throws FileNotFoundException before any process starts.
    ''' </summary>
    Public Shared Sub MeUtilities_PrintPDFDocument(sPathFileToPrint As String)
        ' Trova il percorso del programma assegnato all'estensione .pdf
        Dim acrobatPath As String = GetAcrobatPath()

        If String.IsNullOrEmpty(acrobatPath) Then
            Throw New IO.FileNotFoundException("non ho trovato il percorso di Acrobat Reader")
        End If

        ' configura i parametri per il lancio di AcroRd32.exe
        ' per la stampa di file PDF
        Dim printProcess As Process = New Process()
        printProcess.StartInfo.FileName = acrobatPath
        ' Quotes are removed from the path before it is wrapped in quotes, so it stays one
        ' argument; a Nothing path becomes "" through If().
        printProcess.StartInfo.Arguments = "/p /h """ & If(sPathFileToPrint, "").Replace("""", "") & """"
        printProcess.StartInfo.CreateNoWindow = True
        printProcess.StartInfo.UseShellExecute = False

        ' esegui il comando di stampa e attendi 20 secondi
        ' per la chiusura del programma di stampa
        printProcess.Start()
        ' Mono's CloseMainWindow sends SIGTERM, ending the reader before it prints: Windows only.
        If Environment.OSVersion.Platform = PlatformID.Win32NT Then printProcess.CloseMainWindow()
        ' When the time runs out, WaitForExit returns instead of throwing, which is why HasExited
        ' is checked next.
        printProcess.WaitForExit(20000)

        ' Se il programma di stampa di PDF non è stato chiuso entro
        ' 20 secondi, terminarlo
        If Not printProcess.HasExited Then
            printProcess.Kill()
        End If
        ' Releases the process handle whether the reader exited on its own or was killed.
        printProcess.Dispose()
    End Sub
    Private Shared Function GetAcrobatPath() As String
        ' Reads the default value of HKCR\acrobat\shell\open\command, strips every quote and cuts
        ' the text right after the first ".exe" in any letter case, which drops the arguments.
        ' Returns "" when the value does not exist.
        Dim o As Object = My.Computer.Registry.GetValue("HKEY_CLASSES_ROOT\" + "acrobat\" + "shell\" + "open\" + "command", "", Nothing)

        If o IsNot Nothing Then
            Dim s As String = CStr(o)
            Dim index As Integer = 0

            Do While s.Contains(ControlChars.Quote)
                index = s.IndexOf(ControlChars.Quote)
                s = s.Remove(index, 1)
            Loop

            Return s.Substring(0, s.IndexOf(".exe", StringComparison.OrdinalIgnoreCase) + ".exe".Length)
        End If

        Return String.Empty
    End Function

    ''' <summary>
    ''' Marked obsolete with the error flag set, so code that calls it does not build; the message
    ''' names MeUtilities_Capitalize as the replacement.
    ''' </summary>
    <ObsoleteAttribute("La funzione è obsoleta. Utilizzare: MeUtilities_Capitalize(param)", True)>
    Public Shared Function MeUtilities_ExtendedCapitalize(Stringa As String, Optional sExecptionToUpper As String = Nothing, Optional sExecptionToLower As String = Nothing) As String
        Dim sRet As String = ""
        Dim bException As Boolean = False
        Dim nLen As Integer = Stringa.Length
        ' Walks character by character: a space followed by a non-space is appended with that next
        ' character upper-cased, the first character is upper-cased, and the rest are lower-cased.
        ' Each occurrence of the chosen exception character toggles bException, and while it is
        ' set characters take that exception's case instead. When fewer than two characters
        ' remain, the rest is appended lower-cased and the loop exits.
        For nInd As Integer = 0 To nLen
            If nInd + 1 < Stringa.Length Then
                If Stringa.Substring(nInd, 1) = " " And Stringa.Substring(nInd + 1, 1) <> " " Then
                    sRet &= Stringa.Substring(nInd, 1).ToUpper
                    nInd += 1
                    sRet &= Stringa.Substring(nInd, 1).ToUpper
                    If sExecptionToUpper IsNot Nothing Then
                        If Stringa.Substring(nInd, 1) = sExecptionToUpper Then
                            If Not bException Then
                                bException = True
                            Else
                                bException = False
                            End If
                        End If
                    ElseIf sExecptionToLower IsNot Nothing Then
                        If Stringa.Substring(nInd, 1) = sExecptionToLower Then
                            If Not bException Then
                                bException = True
                            Else
                                bException = False
                            End If
                        End If
                    End If
                Else
                    If sExecptionToUpper IsNot Nothing Then
                        If Stringa.Substring(nInd, 1) = sExecptionToUpper Then
                            If Not bException Then
                                bException = True
                            Else
                                bException = False
                            End If
                        End If
                    ElseIf sExecptionToLower IsNot Nothing Then
                        If Stringa.Substring(nInd, 1) = sExecptionToLower Then
                            If Not bException Then
                                bException = True
                            Else
                                bException = False
                            End If
                        End If
                    End If
                    If Not bException Then
                        If nInd = 0 Then
                            sRet &= Stringa.Substring(nInd, 1).ToUpper
                        Else
                            sRet &= Stringa.Substring(nInd, 1).ToLower
                        End If
                    Else
                        If sExecptionToUpper IsNot Nothing Then
                            If bException Then sRet &= Stringa.Substring(nInd, 1).ToUpper
                        ElseIf sExecptionToLower IsNot Nothing Then
                            If bException Then sRet &= Stringa.Substring(nInd, 1).ToLower
                        End If
                    End If
                End If
            Else
                sRet &= Stringa.Substring(nInd).ToLower
                Exit For
            End If
        Next
        Return sRet
    End Function

    ''' <summary>
    ''' Delegates entirely to TitleCase.ToTitleCase.
    ''' </summary>
    Public Shared Function MeUtilities_Capitalize(Stringa As String) As String
        Return TitleCase.ToTitleCase(Stringa)
    End Function

    ''' <summary>
    ''' Shortens text longer than _nmaxchar at the last space within its first _nmaxchar characters
    ''' and appends "....". For example, "hello world foo" with 8 keeps "hello wo", cuts after its
    ''' space and gives "hello ....". With no space in that span, InStrRev returns 0, Mid returns ""
    ''' and the result is just "....". Text within the limit is returned as is.
    ''' </summary>
    Public Shared Function MeUtilities_TruncateStringAT(_stringa As String, Optional _nmaxchar As Integer = 40) As String
        Dim sRet As String = _stringa
        If _stringa.Length > _nmaxchar Then
            Dim sTempo As String = Mid(_stringa, 1, _nmaxchar)
            Dim nPosSpace As Integer = InStrRev(sTempo, " ")
            sRet = Mid(sTempo, 1, nPosSpace) & "...."
        End If
        Return sRet
    End Function

    ''' <summary>
    ''' Upper-cases only the first character and leaves the rest untouched; a single character is
    ''' upper-cased whole, "" returns "", and Nothing throws on the Length read.
    ''' </summary>
    Public Shared Function MeUtilities_MakeToUpperInitial(Stringa As String) As String
        Dim sRet As String = ""
        If Stringa.Length > 1 Then
            sRet = Stringa.Substring(0, 1).ToUpper & Stringa.Substring(1)
        Else
            sRet = Stringa.ToUpper
        End If
        Return sRet
    End Function

#End Region 'Function MeControl.FNGeneralFunctions.Me_Utilities

End Class
End Namespace
