''' <summary>
''' The rules, branches and error paths that the jobs rest on, each a path that JobTests does not take.
''' </summary>
Public Class RuleTests

    ''' <summary>
    ''' The RoundTo direction does not matter for noRounding, floor, ceil and round; the expected
    ''' values fix the step each other type uses at one point.
    ''' </summary>
    <Fact>
    Public Sub RoundingPrice_EachTypeAtItsCutPoint()
        Assert.Equal(12.34D, pRoMiSeUtil.RoundingPrice(12.34D, RoundType.noRounding, RoundTo.RoundUp, 0))
        ' floor, ceil and round always round down, to 1, 1/2 and 1/4.
        Assert.Equal(12D, pRoMiSeUtil.RoundingPrice(12.9D, RoundType.floor, RoundTo.RoundUp, 0))
        Assert.Equal(12.5D, pRoMiSeUtil.RoundingPrice(12.9D, RoundType.ceil, RoundTo.RoundUp, 0))
        Assert.Equal(12.75D, pRoMiSeUtil.RoundingPrice(12.9D, RoundType.round, RoundTo.RoundUp, 0))
        ' roundTo1Decimal rounds up to the next whole number, so even 12.01 becomes 13.
        Assert.Equal(13D, pRoMiSeUtil.RoundingPrice(12.01D, RoundType.roundTo1Decimal, RoundTo.RoundUp, 0))
        Assert.Equal(12.5D, pRoMiSeUtil.RoundingPrice(12.3D, RoundType.roundTo4Decimal, RoundTo.RoundUp, 0))
        ' A price already on the step stays put: 12 remains 12 when rounding up to halves, and
        ' rounding down takes 12.6 to 12.5.
        Assert.Equal(12D, pRoMiSeUtil.RoundingPrice(12D, RoundType.roundTo2Decimal, RoundTo.RoundUp, 0))
        Assert.Equal(12.5D, pRoMiSeUtil.RoundingPrice(12.6D, RoundType.roundTo2Decimal, RoundTo.RoundDown, 0))
        Assert.Equal(13D, pRoMiSeUtil.RoundingPrice(12.5D, RoundType.Round_To_Integer, RoundTo.RoundUp, 0))
        Assert.Equal(12D, pRoMiSeUtil.RoundingPrice(12.5D, RoundType.Round_To_E, RoundTo.RoundUp, 0))
        Assert.Equal(12.5D, pRoMiSeUtil.RoundingPrice(12.25D, RoundType.Roun_To_3F, RoundTo.RoundUp, 0))
        Assert.Equal(12D, pRoMiSeUtil.RoundingPrice(12.25D, RoundType.Round_To_E3, RoundTo.RoundUp, 0))
        Assert.Equal(12D, pRoMiSeUtil.RoundingPrice(12.125D, RoundType.Round_To_7_8, RoundTo.RoundUp, 0))
        Assert.Equal(12.25D, pRoMiSeUtil.RoundingPrice(12.375D, RoundType.Round_To_E4, RoundTo.RoundUp, 0))
        ' Round_To_0_1 rounds up to the next 0.05: 12.34 gives 12.35 and 12.38 gives 12.4.
        Assert.Equal(12.35D, pRoMiSeUtil.RoundingPrice(12.34D, RoundType.Round_To_0_1, RoundTo.RoundUp, 0))
        Assert.Equal(12.4D, pRoMiSeUtil.RoundingPrice(12.38D, RoundType.Round_To_0_1, RoundTo.RoundUp, 0))
        ' A last argument of -1 moves the Round_To_Integer step to tenths, so 12.35 goes up to
        ' 12.4.
        Assert.Equal(12.4D, pRoMiSeUtil.RoundingPrice(12.35D, RoundType.Round_To_Integer, RoundTo.RoundUp, -1))
    End Sub

    <Fact>
    Public Sub AmountInWords_ZeroNegativeWholeAndSatang()
        ' Zero and negative amounts get their own words, a minus sign becoming a leading word
        ' before the number.
        Assert.Equal("ศูนย์บาทถ้วน", pRoMiSeUtil.ConvertMoneyToAlphabet(0))
        Assert.Equal("ลบหนึ่งร้อยบาทถ้วน", pRoMiSeUtil.ConvertMoneyToAlphabet(-100))
        Assert.Equal("หนึ่งบาทถ้วน", pRoMiSeUtil.ConvertMoneyToAlphabet(1))
        Assert.Equal("สิบเอ็ดบาทหนึ่งสตางค์", pRoMiSeUtil.ConvertMoneyToAlphabet(11.01D))
        ' With no whole baht the result starts straight at the baht word, with no word for zero in
        ' front.
        Assert.Equal("บาทยี่สิบเอ็ดสตางค์", pRoMiSeUtil.ConvertMoneyToAlphabet(0.21D))
        Assert.Equal("zero Baht ", pRoMiSeUtil.ConvertMoneyToAlphabetInEnglish(0))
        ' 12 and 12.0D are equal values but give different text: the Decimal's stored scale
        ' decides whether the trailing space appears.
        Assert.Equal("twelve Baht ", pRoMiSeUtil.ConvertMoneyToAlphabetInEnglish(12))
        Assert.Equal("twelve Baht", pRoMiSeUtil.ConvertMoneyToAlphabetInEnglish(12.0D))
        Assert.Equal("negative twelve Baht fifty Satang", pRoMiSeUtil.ConvertMoneyToAlphabetInEnglish(-12.5D))
        ' Five hundredths is read as five Satang, not fifty.
        Assert.Equal("twelve Baht five Satang", pRoMiSeUtil.ConvertMoneyToAlphabetInEnglish(12.05D))
    End Sub

    <Fact>
    Public Sub ReadBack_RefusesShortOrMalformedText()
        Dim year, month, id As Integer
        ' Month 13, a non-digit year, a reference too short for the ID and a single character are
        ' all refused.
        Assert.False(pRoMiSeUtil.ExtractReserveReference("1320240007", year, month, id))
        Assert.False(pRoMiSeUtil.ExtractReserveReference("03AB240007", year, month, id))
        Assert.False(pRoMiSeUtil.ExtractReserveReference("032024", year, month, id))
        Assert.False(pRoMiSeUtil.ExtractReserveReference("x", year, month, id))
        Dim closeComID, docType, receiptMonth, receiptID As Integer
        Dim receiptYear As String = Nothing
        ' A barcode one character short of 17 is refused outright.
        Assert.False(pRoMiSeUtil.GetDataFromStringForPrintDepositDeliveryBarCode("0000450022024030", closeComID, docType, receiptYear, receiptMonth, receiptID))
        ' Non-numeric pieces read as 0 and the call still succeeds, so success means the length
        ' was right, not that every field was numeric.
        Assert.True(pRoMiSeUtil.GetDataFromStringForPrintDepositDeliveryBarCode("00004500X2024AB07", closeComID, docType, receiptYear, receiptMonth, receiptID))
        Assert.Equal({45, 0, 0, 7}, {receiptID, closeComID, docType, receiptMonth})
        Assert.Equal("2024", receiptYear)
    End Sub

    <Fact>
    Public Sub CheckSuffix_RefusesChangedTextAndClearsIt()
        Dim original As String = "kept"
        ' A changed body and a changed suffix both fail, and a failure always clears the ByRef
        ' original to empty.
        Assert.False(pRoMiSeUtil.IsValidpRoMiSeEnCryptString("B213", original))
        Assert.Equal("", original)
        original = "kept"
        Assert.False(pRoMiSeUtil.IsValidpRoMiSeEnCryptString("A214", original))
        Assert.Equal("", original)
        original = "kept"
        Assert.False(pRoMiSeUtil.IsValidpRoMiSeEnCryptString("A21X", original))
        Assert.Equal("", original)
        ' A suffix with no text before it is refused.
        Assert.False(pRoMiSeUtil.IsValidpRoMiSeEnCryptString("213", original))
        ' A two-digit checksum is padded with a trailing zero both ways.
        Assert.Equal(vbLf & "430", pRoMiSeUtil.ReturnpRoMiSeEnCryptString(vbLf))
        Assert.True(pRoMiSeUtil.IsValidpRoMiSeEnCryptString(vbLf & "430", original))
    End Sub

    ''' <summary>
    ''' When the finish time is earlier than the start, the window runs through midnight and both
    ''' end minutes count as inside.
    ''' </summary>
    <Fact>
    Public Sub TimeWindows_CrossingMidnight()
        Dim start As New DateTime(2000, 1, 1, 22, 0, 0)
        Dim finish As New DateTime(2000, 1, 1, 2, 0, 0)
        Dim at = Function(hour As Integer, minute As Integer) New DateTime(2024, 3, 5, hour, minute, 0)
        Assert.Equal({True, True, True, True, False, False},
                     {pRoMiSeUtil.IsTimeBetween(at(22, 0), start, finish), pRoMiSeUtil.IsTimeBetween(at(23, 0), start, finish),
                      pRoMiSeUtil.IsTimeBetween(at(1, 0), start, finish), pRoMiSeUtil.IsTimeBetween(at(2, 0), start, finish),
                      pRoMiSeUtil.IsTimeBetween(at(2, 1), start, finish), pRoMiSeUtil.IsTimeBetween(at(21, 59), start, finish)})
        Dim open As New DateTime(2000, 1, 1, 10, 0, 0)
        Dim previous As New DateTime(2024, 3, 4)
        Dim same As New DateTime(2024, 3, 5)
        ' With closing at 02:00, times up to and including 02:00 belong to the previous operating
        ' day and later times to the same date.
        Assert.Equal({previous, previous, same, same, same},
                     {pRoMiSeUtil.GetOperateDay(at(1, 30), open, finish), pRoMiSeUtil.GetOperateDay(at(2, 0), open, finish),
                      pRoMiSeUtil.GetOperateDay(at(2, 1), open, finish), pRoMiSeUtil.GetOperateDay(at(10, 0), open, finish),
                      pRoMiSeUtil.GetOperateDay(at(23, 0), open, finish)})
    End Sub

    <Fact>
    Public Sub MagneticFormat_FallbacksAndErrors()
        Dim reader As New MagneticReaderProperty
        Dim strError As String = Nothing
        ' A reader with an empty TrackDelimiter uses the semicolon-to-question-mark rule of the
        ' single-argument call.
        Assert.Equal("1234", pRoMiSeUtil.ExtractTextFromMagneticFormat(";1234?", reader, strError))
        ' When the marks are missing or out of order, the text is returned unchanged.
        Assert.Equal("?1234;", pRoMiSeUtil.ExtractTextFromMagneticFormat("?1234;"))
        reader.TrackDelimiter = "?"
        reader.DataTrackNo = 3
        reader.StartPosition = 3
        ' Text without the track delimiter is returned whole, with no error.
        Assert.Equal("ABCDEFGH", pRoMiSeUtil.ExtractTextFromMagneticFormat("ABCDEFGH", reader, strError))
        Assert.Equal("", strError)
        ' When the track number is past the last piece, the text comes back unchanged and the
        ' error string names the missing track.
        Assert.Equal("%A?BC", pRoMiSeUtil.ExtractTextFromMagneticFormat("%A?BC", reader, strError))
        Assert.Equal("There is No Data In DataTrackNo 3", strError)
        reader.DataTrackNo = 1
        ' With EndPosition left at 0, reading runs from StartPosition to the end of the track.
        Assert.Equal("CDEF", pRoMiSeUtil.ExtractTextFromMagneticFormat("ABCDEF?", reader, strError))
        reader.ReadingType = MagneticReaderProperty.MagneticReadingType.BackWard
        reader.PositionFromBack = 9
        ' A PositionFromBack larger than the track, like an end delimiter that is absent, also
        ' reads to the end of the track.
        Assert.Equal("CDEF", pRoMiSeUtil.ExtractTextFromMagneticFormat("ABCDEF?", reader, strError))
        reader.ReadingType = MagneticReaderProperty.MagneticReadingType.ByDelimiter
        reader.EndDataDelimiter = "="
        Assert.Equal("CDEF", pRoMiSeUtil.ExtractTextFromMagneticFormat("ABCDEF?", reader, strError))
    End Sub

    <Fact>
    Public Sub CreditCard_OtherLayoutAndRefusals()
        Dim txtNumber As New TextBox
        Dim cboYear As ComboBox = JobTests.NewCombo("-", 2026, 2027, 2028)
        Dim cboMonth As ComboBox = JobTests.NewCombo("-", 1, 2, 3, 4, 5, 6, 7, 8, 9, 10, 11, 12)
        Dim cboType As ComboBox = JobTests.NewCombo("-", "VISA", "MasterCard", "Discover", "AMEX")
        ' Track 1 layout: "%B", card number, "^", name, "^", then YYMM, so "2612" is December 2026
        ' and the 55 prefix selects MasterCard.
        txtNumber.Text = "%B5500000000000004^DOE/JOHN^2612101?"
        Assert.True(pRoMiSeUtil.ExtractCreditcardInfoFromMagneticReader(txtNumber, cboYear, cboMonth, cboType, {1, 2, 3, 4}))
        Assert.Equal("5500000000000004", txtNumber.Text)
        Assert.Equal({1, 12, 2}, {cboYear.SelectedIndex, cboMonth.SelectedIndex, cboType.SelectedIndex})
        ' An unknown type and month 00 select item 0 of the type and the last year and month.
        txtNumber.Text = ";9200000000000000=2700?"
        Assert.True(pRoMiSeUtil.ExtractCreditcardInfoFromMagneticReader(txtNumber, cboYear, cboMonth, cboType, {1, 2, 3, 4}))
        Assert.Equal({3, 12, 0}, {cboYear.SelectedIndex, cboMonth.SelectedIndex, cboType.SelectedIndex})
        ' Blank text, a non-digit expiry, an expiry too short and a number without one all return
        ' False.
        For Each text As String In {"  ", ";4111111111111111=27A5?", "%B4111^DOE^27?", ";4111?"}
            txtNumber.Text = text
            Assert.False(pRoMiSeUtil.ExtractCreditcardInfoFromMagneticReader(txtNumber, cboYear, cboMonth, cboType, {1, 2, 3, 4}))
        Next
    End Sub

    <Fact>
    Public Sub StaffReading_OriginalTextAndDelimiterFallbacks()
        Dim userName As String = Nothing, password As String = Nothing
        ' Type 3 reads the original text by delimiter, and a DBNull delimiter in the row is
        ' written back into the table as "".
        Dim table As DataTable = JobTests.NewTable(JobTests.StaffColumns, New Object() {3, 0, 0, 0, 0, DBNull.Value, 0})
        Dim noDelimiter As StaffTextBarCodeReadingSetting = pRoMiSeUtil.SetStaffTextBarCodeReadingSettingData(table)
        Assert.Equal("", table.Rows(0)("TextDelimiter"))
        ' With no delimiter the whole original text becomes the user name.
        pRoMiSeUtil.ExtractStaffUserNamePasswordTextFromReadingSetting("track", "raw|text", noDelimiter, userName, password)
        Assert.Equal({"raw|text", ""}, {userName, password})
        Dim byDelimiter As StaffTextBarCodeReadingSetting = pRoMiSeUtil.SetStaffTextBarCodeReadingSettingData(JobTests.NewTable(JobTests.StaffColumns, New Object() {1, 0, 0, 0, 0, "|", 0}))
        ' Type 1 uses the track text, not the original; "track" has no "|", so all of it is the
        ' user name.
        pRoMiSeUtil.ExtractStaffUserNamePasswordTextFromReadingSetting("track", "raw|text", byDelimiter, userName, password)
        Assert.Equal({"track", ""}, {userName, password})
        Dim byPosition As StaffTextBarCodeReadingSetting = pRoMiSeUtil.SetStaffTextBarCodeReadingSettingData(JobTests.NewTable(JobTests.StaffColumns, New Object() {2, 1, 3, 9, 4, "", 0}))
        ' Type 2 reads positions from the original text: "raw" from 1 for 3, and a password
        ' starting at 9 in a 7-character text gives "".
        pRoMiSeUtil.ExtractStaffUserNamePasswordTextFromReadingSetting("track", "rawtext", byPosition, userName, password)
        Assert.Equal({"raw", ""}, {userName, password})
    End Sub

    <Fact>
    Public Sub MaterialBarcode_UnitPriceShortTextAndZeroAmount()
        Dim code As String = Nothing
        Dim amount, price As Decimal
        ' The code starts at 20, past the end of the 17-character text, and the 0 flag leaves the
        ' price as read.
        Dim unitPrice As MaterialBarCodeReadingSetting = pRoMiSeUtil.SetBarCodeReadingSettingData(JobTests.NewTable(JobTests.MaterialColumns, New Object() {20, 6, 7, 5, 3, 12, 6, 2, 0}))
        Assert.True(pRoMiSeUtil.MaterialParsingToCodeAmountAndPrice(unitPrice, "ABC12302500005000", code, amount, price))
        Assert.Equal("", code)
        ' "02500" with 3 decimals is 2.5, and "005000" with 2 decimals stays 50 as a unit price.
        Assert.Equal({2.5D, 50D}, {amount, price})
        ' Missing digits count as trailing zeros, and a field at position 0 is not in the code.
        Dim total As MaterialBarCodeReadingSetting = pRoMiSeUtil.SetBarCodeReadingSettingData(JobTests.NewTable(JobTests.MaterialColumns, New Object() {1, 6, 0, 5, 3, 7, 5, 2, 1}))
        Assert.True(pRoMiSeUtil.MaterialParsingToCodeAmountAndPrice(total, "ABC12315", code, amount, price))
        Assert.Equal("ABC123", code)
        ' With the amount field at 0, the amount is 0 and the price expected is 0 as well.
        Assert.Equal({0D, 0D}, {amount, price})
        Assert.True(pRoMiSeUtil.MaterialParsingToCodeAmountAndPrice(unitPrice, "ABC1230150015", code, amount, price))
        ' "01500" with 3 decimals is 1.5, and "15" is padded to "150000", which with 2 decimals is
        ' 1500.
        Assert.Equal({1.5D, 1500D}, {amount, price})
    End Sub

    <Fact>
    Public Sub SettingsText_FallbacksForColourAndFont()
        ' Empty text gives black, and "12:34" gives red 12 with green and blue both 0, the 34 left
        ' unused.
        Assert.Equal(Color.FromArgb(0, 0, 0), pRoMiSeUtil.ColorFromRegistry(""))
        Assert.Equal(Color.FromArgb(12, 0, 0), pRoMiSeUtil.ColorFromRegistry("12:34"))
        Dim fnt As Font = pRoMiSeUtil.FontFromRegistry("no font")
        ' Text that cannot be read falls back to a 14 pt regular font, as does a size that is not
        ' a number.
        Assert.Equal({14.0F, FontStyle.Regular}, {fnt.Size, fnt.Style})
        fnt = pRoMiSeUtil.FontFromRegistry(FontFamily.GenericSansSerif.Name & ", big, 4")
        Assert.Equal({14.0F, FontStyle.Regular}, {fnt.Size, fnt.Style})
    End Sub

    <Fact>
    Public Sub ProductName_NoModeNullPrefixAndInsertAfterWord()
        ' An unknown mode, or a mode whose prefix is DBNull, leaves the name as it was.
        Assert.Equal("Set A", pRoMiSeUtil.GetProductNameBySaleMode("Set A", 9, JobTests.SaleModes(), ""))
        Assert.Equal("Set A", pRoMiSeUtil.GetProductNameBySaleMode("Set A", 3, JobTests.SaleModes(), ""))
        ' The prefix goes straight after the insert word, before the space that follows it, hence
        ' the double space.
        Assert.Equal("Set[D]  A", pRoMiSeUtil.GetProductNameBySaleMode("Set A", 1, JobTests.SaleModes(), "Set"))
        ' A name that lacks the insert word gets the prefix in front.
        Assert.Equal("[D] Tea", pRoMiSeUtil.GetProductNameBySaleMode("Tea", 1, JobTests.SaleModes(), "Set"))
        ' A mode that appends its text ignores the insert word.
        Assert.Equal("Set A (TA)", pRoMiSeUtil.GetProductNameBySaleMode("Set A", 2, JobTests.SaleModes(), "Set"))
    End Sub

    <Fact>
    Public Sub QRSurvey_ShopCodeMemberBillAndBadPieces()
        ' A non-numeric shop code gives 0000, a longer one keeps its first four digits, and a
        ' member bill puts 1 before the sale mode.
        Assert.Equal("7LIFKI3S82W0", QRSurvey_FullLoopFunction.CreateQRSurveyFullLoopUniquePath("AB", "1", JobTests.SaleRow(45, 1, 2)))
        Assert.Equal("8J9H7VI2N2Y1", QRSurvey_FullLoopFunction.CreateQRSurveyFullLoopUniquePath("123456", "1", JobTests.SaleRow(45, 0, 1)))
        ' A receipt ID that is not numeric gives an empty path instead of an exception.
        Assert.Equal("", QRSurvey_FullLoopFunction.CreateQRSurveyFullLoopUniquePath("12", "1", JobTests.SaleRow("R45", 0, 1)))
        ' Zero converts to "0", and a base below 2 or above 36 gives empty text.
        Assert.Equal({"0", "", ""}, {QRSurvey_FullLoopFunction.ConvertIntValueToBase(0, 36), QRSurvey_FullLoopFunction.ConvertIntValueToBase(10, 1), QRSurvey_FullLoopFunction.ConvertIntValueToBase(10, 37)})
    End Sub

End Class
