''' <summary>
''' Checks the shared Me_Utilities helpers by calling each one directly with fixed inputs and
''' asserting exact outputs, including what comes back for empty, Nothing, negative and out-of-range
''' input. Each Fact covers one family of helpers: bit masks, hex and binary strings, control bytes,
''' date strings, SQL literals, text reshaping, image scaling and the breakable sleep. Two tests
''' touch state outside themselves, the thread culture and the shared sleep that a timer interrupts,
''' so they rely on the tests running one after another.
''' </summary>
Public Class UtilitiesTests
    <Fact>
    Public Sub BitMasksFollowTheirRules()
        ' Several mask bits: all must be set. One mask bit: that bit. A zero mask tests bit 0.
        Assert.False(Me_Utilities.MeUtilities_VerifyBitsMask(160, 129))
        Assert.True(Me_Utilities.MeUtilities_VerifyBitsMask(160, 160))
        Assert.True(Me_Utilities.MeUtilities_VerifyBitsMask(160, 32))
        Assert.False(Me_Utilities.MeUtilities_VerifyBitsMask(160, 1))
        Assert.True(Me_Utilities.MeUtilities_VerifyBitsMask(1, 0))
        ' A negative value or a negative mask gives False rather than an exception.
        Assert.False(Me_Utilities.MeUtilities_VerifyBitsMask(-1, 1))
        Assert.False(Me_Utilities.MeUtilities_VerifyBitsMask(1, -1))
        ' 768 sets bits 8 and 9; with 16 as the third argument those bits take part, which 256
        ' under the default does not.
        Assert.True(Me_Utilities.MeUtilities_VerifyBitsMask(768, 768, 16))
        Assert.False(Me_Utilities.MeUtilities_VerifyBitsMask(256, 256)) ' only the lowest 8 bits count
        Assert.Equal(13, CInt(Me_Utilities.MeUtilities_ReplaceValueWithMaskOR(5, 8)))
        ' The 256 in the mask is dropped, so 5 OR 8 still gives 13: only the low 8 mask bits are
        ' applied.
        Assert.Equal(13, CInt(Me_Utilities.MeUtilities_ReplaceValueWithMaskOR(5, 256 + 8)))
        ' 5 is 101, so bit 2 is set and bit 1 is clear; bit 31 of -1 is the sign bit.
        Assert.True(Me_Utilities.MeUtilities_IsBitTRUE(5, 2))
        Assert.False(Me_Utilities.MeUtilities_IsBitTRUE(5, 1))
        Assert.True(Me_Utilities.MeUtilities_IsBitTRUE(-1, 31))
        ' Positions above 31 throw instead of returning False.
        Assert.ThrowsAny(Of ArgumentException)(Function() Me_Utilities.MeUtilities_IsBitTRUE(5, 32))
        ' Strings are read as binary digits counted from the right, so in "0100" position 2 is the
        ' 1; surrounding spaces are trimmed first.
        Assert.True(Me_Utilities.MeUtilities_IsBitTRUE("0100", 2))
        Assert.False(Me_Utilities.MeUtilities_IsBitTRUE("0100", 0))
        Assert.True(Me_Utilities.MeUtilities_IsBitTRUE(" 0100 ", 2))
        ' The low word keeps bit 15, read as Int16.
        Assert.Equal(CShort(-1), Me_Utilities.MeUtilities_IntLoWord(&HFFFF))
        ' &H18000 has the low word &H8000, which read as Int16 is -32768; the high 1 is discarded.
        Assert.Equal(Short.MinValue, Me_Utilities.MeUtilities_IntLoWord(&H18000))
    End Sub

    <Fact>
    Public Sub HexConversionsPadAndParse()
        ' Return_Word pads to four digits on the left, and the True flag moves the padding to the
        ' right.
        Assert.Equal("000A", Me_Utilities.MeUtilities_IntegerToHex(10, Me_Utilities.Type_MeUtilitiesToHEX.Return_Word))
        Assert.Equal("A000", Me_Utilities.MeUtilities_IntegerToHex(10, Me_Utilities.Type_MeUtilitiesToHEX.Return_Word, True))
        ' With no width given, the result is padded to two digits.
        Assert.Equal("0F", Me_Utilities.MeUtilities_IntegerToHex(15))
        Assert.Equal("A", Me_Utilities.MeUtilities_IntegerToHex(10, Me_Utilities.Type_MeUtilitiesToHEX.Return_None))
        Assert.Equal("FFFFFFFF", Me_Utilities.MeUtilities_IntegerToHex(-1, Me_Utilities.Type_MeUtilitiesToHEX.Return_Long))
        ' The default width is one byte, so 300 (hex 12C) throws instead of being widened.
        Assert.ThrowsAny(Of Exception)(Function() Me_Utilities.MeUtilities_IntegerToHex(300))
        Assert.Equal(26, Me_Utilities.MeUtilities_HexToInteger("1a"))
        ' An unparsable string returns -1, the same as "FFFFFFFF", so -1 alone cannot tell the two
        ' apart.
        Assert.Equal(-1, Me_Utilities.MeUtilities_HexToInteger("xyz"))
        Assert.Equal(-1, Me_Utilities.MeUtilities_HexToInteger("FFFFFFFF"))
        ' Two characters make one byte; a trailing odd character is dropped, and an empty string
        ' yields one zero byte, not an empty array.
        Assert.Equal(New Byte() {10, 255}, Me_Utilities.MeUtilities_Ascii2HexToBytes("0AFF"))
        Assert.Equal(New Byte() {10}, Me_Utilities.MeUtilities_Ascii2HexToBytes("0AF"))
        Assert.Equal(New Byte() {0}, Me_Utilities.MeUtilities_Ascii2HexToBytes(""))
        Assert.ThrowsAny(Of Exception)(Function() Me_Utilities.MeUtilities_Ascii2HexToBytes("ZZ"))
        ' Output uses uppercase two-digit pairs, and an empty array gives an empty string.
        Assert.Equal("0AFF", Me_Utilities.MeUtilities_ByteToAscii2Hex(New Byte() {10, 255}))
        Assert.Equal("", Me_Utilities.MeUtilities_ByteToAscii2Hex(New Byte() {}))
    End Sub

    <Fact>
    Public Sub BinaryStringsCountBitsFromTheRight()
        ' The width argument pads on the left; the default width is 32, and -1 gives all ones as
        ' two's complement.
        Assert.Equal("00000101", Me_Utilities.MeUtilities_IntegerToBinary(5, 8))
        Assert.Equal(New String("0"c, 29) & "101", Me_Utilities.MeUtilities_IntegerToBinary(5))
        Assert.Equal(New String("1"c, 32), Me_Utilities.MeUtilities_IntegerToBinary(-1))
        ' Widths above 32 throw.
        Assert.ThrowsAny(Of ArgumentException)(Function() Me_Utilities.MeUtilities_IntegerToBinary(5, 33))
        ' Positions count from the right, so 0 is the last character of "1010" and 3 the first; a
        ' position past the end, or a replacement longer than one character, leaves the string
        ' unchanged.
        Assert.Equal("1011", Me_Utilities.MeUtilities_ReplaceBitInToBinary("1010", 0, "1"))
        Assert.Equal("0010", Me_Utilities.MeUtilities_ReplaceBitInToBinary("1010", 3, "0"))
        Assert.Equal("1010", Me_Utilities.MeUtilities_ReplaceBitInToBinary("1010", 9, "1"))
        Assert.Equal("1010", Me_Utilities.MeUtilities_ReplaceBitInToBinary("1010", 0, "11"))
        ' Zero still needs one bit; 8 is 1000, so it needs 4, and 256 needs 9; negative input
        ' throws.
        Assert.Equal(1, Me_Utilities.MeUtilities_NumberOfBits(0))
        Assert.Equal(3, Me_Utilities.MeUtilities_NumberOfBits(7))
        Assert.Equal(4, Me_Utilities.MeUtilities_NumberOfBits(8))
        Assert.Equal(9, Me_Utilities.MeUtilities_NumberOfBits(256))
        Assert.ThrowsAny(Of Exception)(Function() Me_Utilities.MeUtilities_NumberOfBits(-4))
    End Sub

    <Fact>
    Public Sub AckAndNakAreFoundAnywhereInTheData()
        ' 6 and 21 are the ASCII ACK and NAK codes; they match at any position, and Nothing
        ' returns False.
        Assert.True(Me_Utilities.MeUtilities_IsDataContainACK(New Byte() {2, 6, 3}))
        Assert.False(Me_Utilities.MeUtilities_IsDataContainACK(New Byte() {2, 33, 3}))
        Assert.False(Me_Utilities.MeUtilities_IsDataContainACK(Nothing))
        Assert.True(Me_Utilities.MeUtilities_IsDataContainNAK(New Byte() {2, 21}))
        Assert.False(Me_Utilities.MeUtilities_IsDataContainNAK(New Byte() {2, 33}))
        Assert.False(Me_Utilities.MeUtilities_IsDataContainNAK(Nothing))
    End Sub

    <Fact>
    Public Sub DatesUseTheYYYYMMDDLayout()
        ' The year is not zero-padded, so year 999 gives seven characters instead of eight.
        Assert.Equal("20240305", Me_Utilities.MeUtilities_ConvertDateTimeToStrDate(New DateTime(2024, 3, 5)))
        Assert.Equal("9991231", Me_Utilities.MeUtilities_ConvertDateTimeToStrDate(New DateTime(999, 12, 31)))
        ' 20240305 comes back day first, and an empty string gives today's short date.
        Assert.Equal("05/03/2024", Me_Utilities.MeUtilities_ConvertStrDateToDateString("20240305"))
        Assert.Equal(Now.ToShortDateString, Me_Utilities.MeUtilities_ConvertStrDateToDateString(""))
        Assert.Equal(New DateTime(2024, 3, 5), Me_Utilities.MeUtilities_ConvertStrDateToDateTime("20240305"))
        ' The dot in the time "10.30" becomes a colon.
        Assert.Equal("05/03/2024 10:30", Me_Utilities.MeUtilities_ConvertStrDateToDateTimeAsString("20240305", "10.30"))
        ' Above 7 minutes past a quarter rounds up, otherwise down; seconds are kept.
        Dim d As New DateTime(2024, 3, 5, 10, 8, 20)
        ' 10:08:20 is 8 minutes past 10:00, above 7, so it goes up to 10:15:20; one minute earlier
        ' is exactly 7, so it goes down to 10:00:20.
        Assert.Equal(New DateTime(2024, 3, 5, 10, 15, 20), Me_Utilities.MeUtilities_GetNearestQuarter(d))
        Assert.Equal(New DateTime(2024, 3, 5, 10, 0, 20), Me_Utilities.MeUtilities_GetNearestQuarter(d.AddMinutes(-1)))
        ' 10:53 is 8 minutes past 10:45, so the rounding carries into the next hour.
        Assert.Equal(New DateTime(2024, 3, 5, 11, 0, 0), Me_Utilities.MeUtilities_GetNearestQuarter(New DateTime(2024, 3, 5, 10, 53, 0)))
    End Sub

    <Fact>
    Public Sub SqlLiteralsDependOnTheType()
        ' Spaces are trimmed and the apostrophe is doubled; with the second argument left at its
        ' default, a " , " separator is appended.
        Assert.Equal("'O''Brien' , ", Me_Utilities.MeUtilities_RetryValueToQuery(" O'Brien "))
        Assert.Equal("''", Me_Utilities.MeUtilities_RetryValueToQuery("", False))
        ' Integers and Booleans are written bare, while an empty string still gets its quotes.
        Assert.Equal("42", Me_Utilities.MeUtilities_RetryValueToQuery(42, False))
        Assert.Equal("True", Me_Utilities.MeUtilities_RetryValueToQuery(True, False))
        Dim dt As New DateTime(2024, 3, 5, 14, 7, 9)
        ' Date literals are month first, also under a day-first culture.
        Dim culture = Threading.Thread.CurrentThread.CurrentCulture
        ' it-IT writes dates day first, so the expected month-first text shows that the literal
        ' ignores the culture.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("it-IT")
        Try
            Assert.Equal("#03/05/2024 14:07:09#", Me_Utilities.MeUtilities_RetryValueToQuery(dt, False))
        Finally
            ' The culture is restored in Finally, so later tests see the original culture even if
            ' the assertion fails.
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
        ' A third argument of True gives a quoted, time-only string built by ToLongTimeString.
        Assert.Equal("'" & dt.ToLongTimeString & "'", Me_Utilities.MeUtilities_RetryValueToQuery(dt, False, True))
        ' Long, Decimal and Double get the same quoted-space result as Nothing and DBNull, so of
        ' the numeric types tested only Integer is written as a number.
        For Each o As Object In New Object() {Nothing, DBNull.Value, 42L, 3.5D, 2.5}
            Assert.Equal("' '", Me_Utilities.MeUtilities_RetryValueToQuery(o, False))
        Next
    End Sub

    <Fact>
    Public Sub TextHelpersReshapeStrings()
        ' Each word gets an uppercase first letter and a lowercase rest.
        Assert.Equal("Hello World", Me_Utilities.MeUtilities_Capitalize("hello wORLD"))
        ' The string is cut at the last whole word that fits in 10 characters and "...." is
        ' appended; with no space to cut at, only "...." remains.
        Assert.Equal("hello ....", Me_Utilities.MeUtilities_TruncateStringAT("hello world again", 10))
        Assert.Equal("....", Me_Utilities.MeUtilities_TruncateStringAT("helloworldagain", 10))
        Assert.Equal("short", Me_Utilities.MeUtilities_TruncateStringAT("short"))
        ' Only the first character changes and the rest keeps its case; Nothing throws
        ' NullReferenceException rather than ArgumentNullException.
        Assert.Equal("HEllo", Me_Utilities.MeUtilities_MakeToUpperInitial("hEllo"))
        Assert.Equal("", Me_Utilities.MeUtilities_MakeToUpperInitial(""))
        Assert.Throws(Of NullReferenceException)(Function() Me_Utilities.MeUtilities_MakeToUpperInitial(Nothing))
        Assert.Equal("cbA", Me_Utilities.MeUtilities_ReverseString("Abc"))
        ' Characters sort by code, so uppercase A (65) comes before a (97).
        Assert.Equal("Aab", Me_Utilities.MeUtilities_OrderString("bAa"))
        ' Padding goes on the left up to length 3 by default, or on the right with False; a longer
        ' input is left as it is.
        Assert.Equal("007", Me_Utilities.MeUtilities_FormatStringWithChar("7", "0", 3))
        Assert.Equal("7..", Me_Utilities.MeUtilities_FormatStringWithChar("7", ".", 3, False))
        Assert.Equal("1234", Me_Utilities.MeUtilities_FormatStringWithChar("1234", "0", 3))
        ' A multi-character pad is added whole once per missing character, so two copies of "ab"
        ' give five characters, over the target of 3.
        Assert.Equal("abab7", Me_Utilities.MeUtilities_FormatStringWithChar("7", "ab", 3))
        ' The domain must contain a dot and the address must have no spaces; Nothing throws.
        Assert.True(Me_Utilities.MeUtilities_IsEMAILCorrect("mario.rossi@mail.example.it"))
        Assert.False(Me_Utilities.MeUtilities_IsEMAILCorrect("mario.rossi@example"))
        Assert.False(Me_Utilities.MeUtilities_IsEMAILCorrect("mario rossi@example.it"))
        Assert.ThrowsAny(Of ArgumentNullException)(Function() Me_Utilities.MeUtilities_IsEMAILCorrect(Nothing))
        ' Both letter cases are accepted, but any other character, including a leading space,
        ' gives False, as does an empty or Nothing input.
        Assert.True(Me_Utilities.MeUtilities_IsHexadecimalValue("09afAF"))
        Assert.False(Me_Utilities.MeUtilities_IsHexadecimalValue("0G"))
        Assert.False(Me_Utilities.MeUtilities_IsHexadecimalValue(" 0A"))
        Assert.False(Me_Utilities.MeUtilities_IsHexadecimalValue(""))
        Assert.False(Me_Utilities.MeUtilities_IsHexadecimalValue(Nothing))
        ' Code page 1252: one byte per character, "?" for what it lacks.
        Assert.Equal(New Byte() {233, 128, 63}, Me_Utilities.MeUtilities_StringTObyte("é€中"))
        ' Nothing yields an empty array rather than an exception.
        Assert.Empty(Me_Utilities.MeUtilities_StringTObyte(Nothing))
        Assert.Equal("é€", Me_Utilities.MeUtilities_ByteTOstring(New Byte() {233, 128}))
    End Sub

    <Fact>
    Public Sub ResizeImageMakesAScaledCopy()
        ' A solid red 10x20 bitmap lets the scaled copy be checked by its size and one pixel.
        Using src As New Bitmap(10, 20)
            Using g As Graphics = Graphics.FromImage(src)
                g.Clear(Color.Red)
            End Using
            ' Width is scaled by the first factor and height by the second: 10x2=20 and 20x0.5=10.
            Using img As Bitmap = Me_Utilities.MeUtilities_ResizeImageFromZoomFactory(src, 2, 0.5)
                Assert.Equal(New Size(20, 10), img.Size)
                Assert.Equal(Color.Red.ToArgb, img.GetPixel(10, 5).ToArgb)
            End Using
            ' The source keeps its size, so the result is a separate bitmap.
            Assert.Equal(New Size(10, 20), src.Size)
        End Using
    End Sub

    <Fact>
    Public Sub SleepSecEndsEarlyOnBreakSleepSec()
        Dim sw = Diagnostics.Stopwatch.StartNew()
        ' The argument is in milliseconds, so 200 must take at least 150.
        Me_Utilities.MeUtilities_SleepSec(200)
        Assert.InRange(sw.ElapsedMilliseconds, 150, 5000)
        ' A Tick-based timer fires through the waiting thread's message loop, so BreakSleepSec can
        ' only run if SleepSec keeps processing messages while it waits.
        Using breaker As New Timer() With {.Interval = 100}
            AddHandler breaker.Tick, Sub() Me_Utilities.MeUtilities_BreakSleepSec()
            breaker.Start()
            sw.Restart()
            Me_Utilities.MeUtilities_SleepSec(20000)
            breaker.Stop()
        End Using
        ' Finishing well under 5000 shows that BreakSleepSec cut the 20000 wait short.
        Assert.InRange(sw.ElapsedMilliseconds, 50, 5000)
    End Sub
End Class
