''' <summary>
''' One test a job of ../shared/JOBS.md, through the library's public calls as a caller makes them.
''' </summary>
Public Class JobTests

    ''' <summary>
    ''' Builds a table whose columns are all typed Object, so a row may hold numbers, text or DBNull
    ''' exactly as a database reader would hand them over; each row array must list values in the
    ''' order of the comma-separated column names.
    ''' </summary>
    Friend Shared Function NewTable(ByVal columns As String, ByVal ParamArray rows As Object()()) As DataTable
        Dim dt As New DataTable
        For Each name As String In Split(columns, ",")
            dt.Columns.Add(name, GetType(Object))
        Next
        ' With no rows given, the table has columns but is empty, which the "no setting" cases use
        ' to reach the library's default paths.
        For Each row As Object() In rows
            dt.Rows.Add(row)
        Next
        Return dt
    End Function

    ''' <summary>
    ''' The VAT figures follow from price times rate over 100, or rate over 100 plus rate when VAT
    ''' is inside the price: 101.9 × 7 / 100 = 7.133 gives 7.13, and 100 × 100 / 107 = 93.457 gives
    ''' 93.46.
    ''' </summary>
    <Fact>
    Public Sub Job01_VATAndDecimalPlaces()
        Assert.Equal("0.00", pRoMiSeUtil.GetDecimalPositionString(2))
        Assert.Equal("0", pRoMiSeUtil.GetDecimalPositionString(0))
        Assert.Equal(7.13D, pRoMiSeUtil.CalculateProductVATWithDecimalPosition(101.9D, 7, 2))
        Assert.Equal(100D, pRoMiSeUtil.CalculateProductPriceExcludeVATWithDecimalPosition(107, 7, 2))
        Assert.Equal(7.13D, pRoMiSeUtil.CalculateProductVAT(101.9D, 7))
        Assert.Equal(93.46D, pRoMiSeUtil.CalculateProductPriceExcludeVAT(100, 7))
        ' 10 × 7 / 107 = 0.654205…, so the last argument picks the places: 4 keeps 0.6542 and 2
        ' gives 0.65.
        Assert.Equal(0.6542D, pRoMiSeUtil.CalculateVATFor4Digit(10, 7, 4))
        Assert.Equal(0.65D, pRoMiSeUtil.CalculateVATFor4Digit(10, 7, 2))
    End Sub

    <Fact>
    Public Sub Job02_PriceRounding()
        ' 12.1 rounded up to the next half gives 12.5, and the last argument 0 keeps the step at
        ' whole units and halves.
        Assert.Equal(12.5D, pRoMiSeUtil.RoundingPrice(12.1D, RoundType.roundTo2Decimal, RoundTo.RoundUp, 0))
        ' With 2 as the last argument, Round_To_Integer steps in hundreds, so 1250 goes up to
        ' 1300; RuleTests shows -1 giving steps of 0.1.
        Assert.Equal(1300D, pRoMiSeUtil.RoundingPrice(1250, RoundType.Round_To_Integer, RoundTo.RoundUp, 2))
        ' Rounding down to a quarter never raises a price.
        Assert.Equal(12D, pRoMiSeUtil.RoundingPrice(12D, RoundType.roundTo4Decimal, RoundTo.RoundDown, 0))
        ' Rounding down to quarters drops 12.1 to 12, 12.3 to 12.25 and 12.8 to 12.75, always the
        ' quarter at or below the price.
        Assert.Equal(12D, pRoMiSeUtil.RoundingPrice(12.1D, RoundType.roundTo4Decimal, RoundTo.RoundDown, 0))
        Assert.Equal(12.25D, pRoMiSeUtil.RoundingPrice(12.3D, RoundType.roundTo4Decimal, RoundTo.RoundDown, 0))
        Assert.Equal(12.75D, pRoMiSeUtil.RoundingPrice(12.8D, RoundType.roundTo4Decimal, RoundTo.RoundDown, 0))
    End Sub

    ''' <summary>
    ''' The SQL forms are ODBC escape literals, timestamp and date, written with a four-digit year
    ''' and a 24-hour clock.
    ''' </summary>
    <Fact>
    Public Sub Job03_DatesForSQLAndDisplay()
        Dim dt As New DateTime(2024, 3, 5, 14, 7, 9)
        Assert.Equal("{ ts '2024-03-05 14:07:09' }", pRoMiSeUtil.FormatDateTimeForMySQL(dt))
        Assert.Equal("{ d '2024-03-05' }", pRoMiSeUtil.FormatDateForMySQL(dt))
        Assert.Equal("05 March 2024", pRoMiSeUtil.FormatDateTimeForDisplay(dt, "dd MMMM yyyy", "en-US"))
        ' A culture name that .NET does not know does not throw; the date is still formatted with
        ' the given pattern.
        Assert.Equal("05/03/2024", pRoMiSeUtil.FormatDateTimeForDisplay(dt, "dd/MM/yyyy", "no-such-culture"))
    End Sub

    ''' <summary>
    ''' Dates travel as text in "yyyy-MM-dd HH:mm:ss" form and read back to the same value, second
    ''' for second.
    ''' </summary>
    <Fact>
    Public Sub Job04_DatesAsJSONText()
        Dim dt As New DateTime(2024, 3, 5, 14, 7, 9)
        Dim text As String = pRoMiSeUtil.JSon_ReturnStringFromDateTime(dt)
        Assert.Equal("2024-03-05 14:07:09", text)
        Assert.Equal(dt, pRoMiSeUtil.JSon_ReturnDateTimeFromString(text))
        Assert.Equal(DateTime.MinValue, pRoMiSeUtil.JSon_ReturnDateTimeFromString(pRoMiSeUtil.JSon_ReturnStringFromDateTime(DateTime.MinValue)))
        ' Text that does not parse gives DateTime.MinValue instead of an exception, the same value
        ' MinValue itself round-trips to, so a caller cannot tell the two apart.
        Assert.Equal(DateTime.MinValue, pRoMiSeUtil.JSon_ReturnDateTimeFromString("not a date"))
    End Sub

    ''' <summary>
    ''' Only the time of day of the open and close values counts; their date part here is an
    ''' arbitrary 2000-01-01.
    ''' </summary>
    <Fact>
    Public Sub Job05_BusinessDayAndTimeWindows()
        Dim open As New DateTime(2000, 1, 1, 10, 0, 0)
        Dim close As New DateTime(2000, 1, 1, 22, 0, 0)
        ' At 11:00, inside a 10:00 to 22:00 day, the operating day is the calendar date with its
        ' time cut to midnight.
        Assert.Equal(New DateTime(2024, 3, 5), pRoMiSeUtil.GetOperateDay(New DateTime(2024, 3, 5, 11, 0, 0), open, close))
        Assert.Equal(Today, pRoMiSeUtil.GetCurrentOperateDay(Today, Today))
        Assert.True(pRoMiSeUtil.IsTimeBetween(New DateTime(2024, 3, 5, 12, 0, 0), open, close))
        ' The close minute 22:00 is still inside the window, so the first minute outside is 22:01.
        Assert.False(pRoMiSeUtil.IsTimeBetween(New DateTime(2024, 3, 5, 22, 1, 0), open, close))
        ' A window inside one hour closes after its end minute.
        Assert.False(pRoMiSeUtil.IsTimeBetween(New DateTime(2024, 3, 5, 17, 45, 0), New DateTime(2000, 1, 1, 17, 0, 0), New DateTime(2000, 1, 1, 17, 30, 0)))
        ' Dates and seconds are ignored: 10:15:59 and 10:15:00 compare equal, so the comparison
        ' works to the minute.
        Assert.Equal(0, pRoMiSeUtil.CompareOnlyTime(New DateTime(2024, 3, 5, 10, 15, 59), New DateTime(1999, 1, 1, 10, 15, 0)))
        Assert.True(pRoMiSeUtil.CompareOnlyTime(open, close) < 0)
    End Sub

    <Fact>
    Public Sub Job06_TimeDifferenceAsText()
        ' 1 h × 3600 + 2 min × 60 + 3 s = 3723 seconds.
        Assert.Equal(3723, pRoMiSeUtil.ConvertTimeToSecond(New DateTime(2024, 3, 5, 1, 2, 3)))
        ' The result is the second time minus the first: 07:30:15 − 08:00:00 = −29 min 45 s,
        ' written with a leading minus and two digits per field.
        Assert.Equal("-00:29:45", pRoMiSeUtil.CompareBetween2TimeToTimeFormat(New DateTime(2024, 3, 5, 8, 0, 0), New DateTime(2024, 3, 5, 7, 30, 15)))
        Assert.Equal("12:05:07", pRoMiSeUtil.CompareBetween2TimeToTimeFormat(New DateTime(2024, 3, 5, 0, 0, 0), New DateTime(2024, 3, 5, 12, 5, 7)))
    End Sub

    ''' <summary>
    ''' The current date comes first and the birthday second, and the three counts come back through
    ''' ByRef arguments.
    ''' </summary>
    <Fact>
    Public Sub Job07_AgeFromBirthday()
        Dim years, months, days As Integer
        ' One day before the 30th birthday gives 29 years and 11 months, and 10 February to 9
        ' March 2024 is 28 days because February 2024 has 29.
        pRoMiSeUtil.CalculateAgeFromBirthDay(New DateTime(2024, 3, 9), New DateTime(1994, 3, 10), years, months, days)
        Assert.Equal({29, 11, 28}, {years, months, days})
        pRoMiSeUtil.CalculateAgeFromBirthDay(New DateTime(2024, 3, 10), New DateTime(1994, 3, 10), years, months, days)
        Assert.Equal({30, 0, 0}, {years, months, days})
    End Sub

    <Fact>
    Public Sub Job08_TextCleanedForSQL()
        ' Each character of the second string is removed on its own, so "ab" strips every a and
        ' every b rather than only the pair "ab".
        Assert.Equal("1234567", pRoMiSeUtil.ExtractTextWithoutCharacter("1,234,567", ","))
        Assert.Equal("", pRoMiSeUtil.ExtractTextWithoutCharacter("aabb", "ab"))
        ' Single quotes and backslashes are each doubled so the text can sit inside a quoted SQL
        ' literal.
        Assert.Equal("O''Brien \\ Co", pRoMiSeUtil.ReplaceSuitableStringForSQL("O'Brien \ Co"))
        Assert.Equal("", pRoMiSeUtil.ReplaceSuitableStringForSQL(Nothing))
        ' Empty text becomes the bare SQL word Null, and any other text is wrapped in single
        ' quotes, so escaping must come first, as the last line does.
        Assert.Equal("Null", pRoMiSeUtil.ConvertEmptyString(""))
        Assert.Equal("'O''Brien'", pRoMiSeUtil.ConvertEmptyString(pRoMiSeUtil.ReplaceSuitableStringForSQL("O'Brien")))
    End Sub

    <Fact>
    Public Sub Job09_ReserveReference()
        Dim year, month, id As Integer
        ' The reference is the month in 2 digits, the year in 4 and the ID padded to 4: 03 + 2024
        ' + 0007.
        Dim reference As String = pRoMiSeUtil.GetReserveReference(2024, 3, "7")
        Assert.Equal("0320240007", reference)
        ' Reading back splits the same fixed widths and returns success as a Boolean with the
        ' parts in ByRef arguments.
        Assert.True(pRoMiSeUtil.ExtractReserveReference(reference, year, month, id))
        Assert.Equal({2024, 3, 7}, {year, month, id})
    End Sub

    <Fact>
    Public Sub Job10_ReceiptAndDocumentNumbers()
        ' Prefix, two-digit month, the year as given, a slash and the ID padded to six digits.
        Assert.Equal("R031234/000045", pRoMiSeUtil.GetReceiptHeader("R", 1234, 3, "45"))
        ' The overload with a format number before the year chooses the layout: 7 gives just the
        ' ID padded to seven digits, without prefix, month or year.
        Assert.Equal("0000045", pRoMiSeUtil.GetReceiptHeader("R", 7, 1234, 3, "45"))
        Assert.Equal("R0367340045", pRoMiSeUtil.GetReceiptHeader("R", 101, 1234, 3, "4567"))
        ' Format 2 keeps the prefix, year and six-digit ID but leaves out the month.
        Assert.Equal("R1234/000045", pRoMiSeUtil.GetReceiptHeader("R", 2, 1234, 3, "45"))
        ' The dash form uses the last two digits of the year and a four-digit ID: 1234 gives 34,
        ' 45 gives 0045.
        Assert.Equal("R-03-34-0045", pRoMiSeUtil.GetReceiptHeaderWithDash("R", 1234, 3, "45"))
        ' The second argument is padded to three digits and the first to five, and the text is
        ' appended after them.
        Assert.Equal("#001-00042-B7", pRoMiSeUtil.GetReferenceReceiptHeader(42, 1, "B7"))
        ' With 1 as the last argument the year is shifted by 543, so 2024 is written as 2567; with
        ' 0 it stays 2024.
        Assert.Equal("D032567/000045", pRoMiSeUtil.GetDocumentHeader("D", 2024, 3, "45", 1))
        Assert.Equal("D032024/000045", pRoMiSeUtil.GetDocumentHeader("D", 2024, 3, "45", 0))
        ' A template code goes in front with a dash, and an empty one leaves the number untouched.
        Assert.Equal("T1-D1", pRoMiSeUtil.SetTemplateCodeToDocumentNumber("D1", "T1"))
        Assert.Equal("D1", pRoMiSeUtil.SetTemplateCodeToDocumentNumber("D1", ""))
    End Sub

    <Fact>
    Public Sub Job11_AmountInThaiWords()
        Assert.Equal("หนึ่งพันสองร้อยสามสิบสี่บาทห้าสิบสตางค์", pRoMiSeUtil.ConvertMoneyToAlphabet(1234.5D))
        ' 10,210,021 shows the Thai unit words down to ten million and the special spellings for
        ' twenty and for a final one after tens.
        Assert.Equal("สิบล้านสองแสนหนึ่งหมื่นยี่สิบเอ็ดบาทถ้วน", pRoMiSeUtil.ConvertMoneyToAlphabet(10210021D))
    End Sub

    <Fact>
    Public Sub Job12_AmountInEnglishWords()
        Assert.Equal("one thousand two hundred thirty four Baht fifty Satang", pRoMiSeUtil.ConvertMoneyToAlphabetInEnglish(1234.5D))
        ' The unit words can be replaced, and the fractional part is read as a whole number of
        ' hundredths: .21 becomes twenty one Cent.
        Assert.Equal("one million five Dollar twenty one Cent", pRoMiSeUtil.ConvertMoneyToAlphabetInEnglish(1000005.21D, "Dollar", "Cent"))
    End Sub

    <Fact>
    Public Sub Job13_TextFromMagneticCardSwipe()
        ' Without reader settings, the text between the first semicolon and the question mark is
        ' returned.
        Assert.Equal("1234=5678", pRoMiSeUtil.ExtractTextFromMagneticFormat("%B99^X;1234=5678?"))
        Dim reader As New MagneticReaderProperty
        reader.TrackDelimiter = "?"
        reader.DataTrackNo = 2
        ' Tracks are the pieces split at TrackDelimiter, so track 2 of "%track1?ABCDEFGH?" is
        ' "ABCDEFGH", and positions 3 to 6, counted from 1, give "CDEF".
        reader.StartPosition = 3
        reader.EndPosition = 6
        reader.ReadingType = MagneticReaderProperty.MagneticReadingType.ByPosition
        Dim strError As String = Nothing
        Assert.Equal("CDEF", pRoMiSeUtil.ExtractTextFromMagneticFormat("%track1?ABCDEFGH?", reader, strError))
        ' The error text comes back empty on success, not left as Nothing.
        Assert.Equal("", strError)
        reader.ReadingType = MagneticReaderProperty.MagneticReadingType.BackWard
        ' BackWard reads from StartPosition up to PositionFromBack characters before the end: from
        ' 3 in an 8-character track, leaving 1 gives "CDEFG".
        reader.PositionFromBack = 1
        Assert.Equal("CDEFG", pRoMiSeUtil.ExtractTextFromMagneticFormat("%track1?ABCDEFGH?", reader, strError))
        reader.ReadingType = MagneticReaderProperty.MagneticReadingType.ByDelimiter
        ' ByDelimiter reads from StartPosition up to the end delimiter, so "=" in "ABCD=EFGH"
        ' stops the read after "CD".
        reader.EndDataDelimiter = "="
        Assert.Equal("CD", pRoMiSeUtil.ExtractTextFromMagneticFormat("%track1?ABCD=EFGH?", reader, strError))
    End Sub

    ''' <summary>
    ''' Item 0 of each combo is a placeholder "-", so the index of a year, month or type matches its
    ''' place in the list, counting from 1.
    ''' </summary>
    Friend Shared Function NewCombo(ByVal ParamArray items() As Object) As ComboBox
        Dim cbo As New ComboBox
        cbo.Items.AddRange(items)
        Return cbo
    End Function

    <Fact>
    Public Sub Job14_CreditCardSwipeIntoPaymentForm()
        Dim txtNumber As New TextBox
        ' Track 2 layout: card number, "=", then the expiry as YYMM, so "2705" means May 2027.
        txtNumber.Text = ";4111111111111111=2705101?"
        Dim cboYear As ComboBox = NewCombo("-", 2026, 2027, 2028)
        Dim cboMonth As ComboBox = NewCombo("-", 1, 2, 3, 4, 5, 6, 7, 8, 9, 10, 11, 12)
        Dim cboType As ComboBox = NewCombo("-", "VISA", "MasterCard", "Discover", "AMEX")
        ' The last array maps card type IDs to combo positions; the text box is overwritten with
        ' the bare card number.
        Assert.True(pRoMiSeUtil.ExtractCreditcardInfoFromMagneticReader(txtNumber, cboYear, cboMonth, cboType, {1, 2, 3, 4}))
        Assert.Equal("4111111111111111", txtNumber.Text)
        ' 2027 is item 2 of the year combo, May is item 5 of the month combo and VISA, type 1, is
        ' item 1.
        Assert.Equal({2, 5, 1}, {cboYear.SelectedIndex, cboMonth.SelectedIndex, cboType.SelectedIndex})
        ' The card type comes from the leading digits: 4 gives 1, 55 gives 2, 6011 gives 3, 34 and
        ' 37 both give 4, and an unknown prefix such as 62 gives -1.
        Assert.Equal({1, 2, 3, 4, 4, -1}, {pRoMiSeUtil.ExtractCreditcardTypeIDFromCreditCardNo("4111"),
                                           pRoMiSeUtil.ExtractCreditcardTypeIDFromCreditCardNo("5500"),
                                           pRoMiSeUtil.ExtractCreditcardTypeIDFromCreditCardNo("6011"),
                                           pRoMiSeUtil.ExtractCreditcardTypeIDFromCreditCardNo("3400"),
                                           pRoMiSeUtil.ExtractCreditcardTypeIDFromCreditCardNo("3700"),
                                           pRoMiSeUtil.ExtractCreditcardTypeIDFromCreditCardNo("6200")})
    End Sub

    ''' <summary>
    ''' Column names that the setting readers look up by name; the values in each row must follow
    ''' this order.
    ''' </summary>
    Friend Const StaffColumns As String = "ReadTextTypeID,UserCodeStartPosition,UserCodeNoDigit,PasswordStartPosition,PasswordNoDigit,TextDelimiter,UserNameUsePasswordChar"

    <Fact>
    Public Sub Job15_StaffUserNameAndPassword()
        Dim userName As String = Nothing, password As String = Nothing
        ' Type 0 reads by position: user name from 1 for 4 characters, password from 5 for 4, so
        ' "abcd1234" splits in the middle.
        Dim byPosition As StaffTextBarCodeReadingSetting = pRoMiSeUtil.SetStaffTextBarCodeReadingSettingData(NewTable(StaffColumns, New Object() {0, 1, 4, 5, 4, "", 1}))
        pRoMiSeUtil.ExtractStaffUserNamePasswordTextFromReadingSetting("abcd1234", byPosition, userName, password)
        Assert.Equal({"abcd", "1234"}, {userName, password})
        Dim byDelimiter As StaffTextBarCodeReadingSetting = pRoMiSeUtil.SetStaffTextBarCodeReadingSettingData(NewTable(StaffColumns, New Object() {1, 0, 0, 0, 0, "|", 0}))
        ' Only the first delimiter splits: everything after it, further delimiters included, is
        ' the password.
        pRoMiSeUtil.ExtractStaffUserNamePasswordTextFromReadingSetting("john|se|cret", byDelimiter, userName, password)
        Assert.Equal({"john", "se|cret"}, {userName, password})
        ' With no rows there is no setting, and the whole text becomes the user name with an empty
        ' password.
        Dim noSetting As StaffTextBarCodeReadingSetting = pRoMiSeUtil.SetStaffTextBarCodeReadingSettingData(NewTable(StaffColumns))
        pRoMiSeUtil.ExtractStaffUserNamePasswordTextFromReadingSetting("abcd1234", noSetting, userName, password)
        Assert.Equal({"abcd1234", ""}, {userName, password})
    End Sub

    Friend Const MaterialColumns As String = "MaterialCodeStartPosition,MaterialCodeNoDigit,AmountStartPosition,AmountNoDigit,NoDecimalForAmount,PriceStartPosition,PriceNoDigit,NoDecimalForPrice,IsTotalPriceInCode"

    <Fact>
    Public Sub Job16_MaterialCodeAmountAndPriceFromBarcode()
        Dim code As String = Nothing
        Dim amount, price As Decimal
        ' Code from 1 for 6 characters; amount from 7 for 5 with 3 decimals; price from 12 for 6
        ' with 2 decimals; the final 1 marks the price as a total.
        Dim setting As MaterialBarCodeReadingSetting = pRoMiSeUtil.SetBarCodeReadingSettingData(NewTable(MaterialColumns, New Object() {1, 6, 7, 5, 3, 12, 6, 2, 1}))
        Assert.True(pRoMiSeUtil.MaterialParsingToCodeAmountAndPrice(setting, "ABC12302500005000", code, amount, price))
        Assert.Equal("ABC123", code)
        ' "02500" with 3 decimals is 2.5, and "005000" with 2 decimals is 50.00; as a total, 50 /
        ' 2.5 gives the unit price 20.
        Assert.Equal(2.5D, amount)
        Assert.Equal(20D, price)
        Dim noSetting As MaterialBarCodeReadingSetting = pRoMiSeUtil.SetBarCodeReadingSettingData(NewTable(MaterialColumns))
        ' An empty setting table makes the parse fail and resets the code to empty and both
        ' numbers to 0.
        Assert.False(pRoMiSeUtil.MaterialParsingToCodeAmountAndPrice(noSetting, "ABC12302500005000", code, amount, price))
        Assert.Equal("", code)
        Assert.Equal(0D, amount + price)
    End Sub

    <Fact>
    Public Sub Job17_DepositDeliveryAndBillBarcodes()
        Dim closeComID, docType, receiptMonth, receiptID As Integer
        Dim receiptYear As String = Nothing
        ' The layout is receipt ID in 6 digits, close computer ID in 3, the year as given,
        ' document type in 2 and month in 2: 000045 + 002 + 2024 + 03 + 07.
        Dim barCode As String = pRoMiSeUtil.CreateStringForPrintDepositDeliveryBarCode(2, 3, "2024", 7, 45)
        Assert.Equal("00004500220240307", barCode)
        Assert.True(pRoMiSeUtil.GetDataFromStringForPrintDepositDeliveryBarCode(barCode, closeComID, docType, receiptYear, receiptMonth, receiptID))
        Assert.Equal({2, 3, 7, 45}, {closeComID, docType, receiptMonth, receiptID})
        Assert.Equal("2024", receiptYear)
        ' Six digits for the first number and four for the second: 000123 + 0005.
        Assert.Equal("0001230005", pRoMiSeUtil.CreateStringForPrintBarCodeAtPrintbillDetail(123, 5))
    End Sub

    <Fact>
    Public Sub Job18_CodesWithCheckSuffix()
        Dim original As String = Nothing
        ' The code keeps the original text and appends a three-digit check number worked out from
        ' it.
        Assert.Equal("A213", pRoMiSeUtil.ReturnpRoMiSeEnCryptString("A"))
        Dim code As String = pRoMiSeUtil.ReturnpRoMiSeEnCryptString("MEMBER-00042")
        ' Validation recomputes the suffix from the text before it and hands back that text when
        ' the suffix matches.
        Assert.True(pRoMiSeUtil.IsValidpRoMiSeEnCryptString(code, original))
        Assert.Equal("MEMBER-00042", original)
    End Sub

    <Fact>
    Public Sub Job19_KitchenPrintStatus()
        ' The numeric overload gives 1 only for a value of 0 or more together with a flag of 1; -1
        ' or a flag of 0 gives 0.
        Assert.Equal({1, 0, 0}, {pRoMiSeUtil.GetPrintStatus(0, 1), pRoMiSeUtil.GetPrintStatus(-1, 1), pRoMiSeUtil.GetPrintStatus(3, 0)})
        ' The list overload needs every comma piece numeric and the list non-empty: "" and "x,2"
        ' both give 0.
        Assert.Equal({1, 0, 0}, {pRoMiSeUtil.GetPrintStatus("2,5", 1), pRoMiSeUtil.GetPrintStatus("", 1), pRoMiSeUtil.GetPrintStatus("x,2", 1)})
    End Sub

    <Fact>
    Public Sub Job20_ColoursAndFontsAsSettingsText()
        ' A colour is stored as red, green and blue joined by colons.
        Assert.Equal(Color.FromArgb(255, 128, 0), pRoMiSeUtil.ColorFromRegistry("255:128:0"))
        Dim family As String = FontFamily.GenericSansSerif.Name
        Dim text As String = pRoMiSeUtil.FontToDisplayString(New Font(family, 12, FontStyle.Bold Or FontStyle.Italic))
        ' The font text is name, size with "pt", and the style as its integer value: Bold 1 plus
        ' Italic 2 gives 3.
        Assert.Equal(family & ", 12pt, 3", text)
        Dim fnt As Font = pRoMiSeUtil.FontFromRegistry(text)
        Assert.Equal(family, fnt.FontFamily.Name)
        Assert.Equal(12.0F, fnt.Size)
        Assert.Equal(FontStyle.Bold Or FontStyle.Italic, fnt.Style)
    End Sub

    <Fact>
    Public Sub Job21_ImageSizeInMillimetresAndPixels()
        Dim img As New Bitmap(200, 50)
        ' At 254 dots per inch there are 10 pixels per millimetre, because an inch is 25.4 mm: 200
        ' px is 20 mm and 50 px is 5 mm.
        img.SetResolution(254, 254)
        Assert.Equal(20.0F, pRoMiSeUtil.ConvertImageWidthFromPixelToMillimeter(img))
        Assert.Equal(5.0F, pRoMiSeUtil.ConvertImageHeightFromPixelToMillimeter(img))
        ' The reverse conversions use the same resolution, so 20 mm back gives 200 pixels.
        Assert.Equal(200.0F, pRoMiSeUtil.ConvertWidthMilimeterToPixelForNewImage(img, 20))
        Assert.Equal(50.0F, pRoMiSeUtil.ConvertHeightMilimeterToPixelForNewImage(img, 5))
    End Sub

    Friend Shared Function SaleModes() As DataTable
        ' PositionPrefix 0 puts the text in front of the name and 1 after it; mode 3 has a DBNull
        ' prefix.
        Return NewTable("SaleModeID,PrefixText,PositionPrefix", New Object() {1, "[D] ", 0}, New Object() {2, " (TA)", 1}, New Object() {3, DBNull.Value, 0})
    End Function

    <Fact>
    Public Sub Job22_ProductNamesBySaleMode()
        ' With an empty insert word, mode 1 puts its prefix in front and mode 2 appends its text.
        Assert.Equal("[D] Set A", pRoMiSeUtil.GetProductNameBySaleMode("Set A", 1, SaleModes(), ""))
        Assert.Equal("Set A (TA)", pRoMiSeUtil.GetProductNameBySaleMode("Set A", 2, SaleModes(), ""))
        Dim dtOrder As DataTable = NewTable("ProductName,SaleModePrefix,PositionPrefix", New Object() {"Tea", "[D] ", 0}, New Object() {DBNull.Value, " (TA)", 1}, New Object() {"Set B", " (TA)", 0})
        ' In a table, a DBNull name becomes just the prefix, a name holding the word "Set" gets
        ' the prefix right after that word, and other names get it in front.
        pRoMiSeUtil.SetProductNameBySaleMode(dtOrder, "ProductName", "SaleModePrefix", "Set")
        Assert.Equal({"[D] Tea", " (TA)", "Set (TA) B"}, {dtOrder.Rows(0)("ProductName"), dtOrder.Rows(1)("ProductName"), dtOrder.Rows(2)("ProductName")})
        ' Each call adds the prefix again, so a second pass over the same rows prefixes the
        ' already-prefixed name.
        pRoMiSeUtil.SetProductNameBySaleMode(dtOrder, "ProductName", "SaleModePrefix")
        Assert.Equal(" (TA)Set (TA) B", dtOrder.Rows(2)("ProductName"))
    End Sub

    <Fact>
    Public Sub Job23_KeypadIntoTextBox()
        Dim txt As New TextBox
        txt.Text = "12"
        txt.SelectionStart = 2
        ' A key goes in at the caret; with True a second decimal point is refused, so only the
        ' first "." lands.
        pRoMiSeUtil.InsertKeyPadTextIntoTextBox(txt, ".")
        pRoMiSeUtil.InsertKeyPadTextIntoTextBox(txt, ".", True)
        pRoMiSeUtil.InsertKeyPadTextIntoTextBox(txt, "5", True)
        Assert.Equal("12.5", txt.Text)
        txt.MaxLength = 4
        ' A key that would pass MaxLength is dropped and the text stays "12.5".
        pRoMiSeUtil.InsertKeyPadTextIntoTextBox(txt, "0")
        Assert.Equal("12.5", txt.Text)
        txt.SelectionStart = 0
        txt.SelectionLength = 2
        ' A selection is replaced by the key, so selecting "12" and pressing 9 gives "9.5".
        pRoMiSeUtil.InsertKeyPadTextIntoTextBox(txt, "9")
        Assert.Equal("9.5", txt.Text)
    End Sub

    <Fact>
    Public Sub Job24_ColumnInSchemaListing()
        ' The first helper looks for the name in a "Field" column, the column name that MySQL's
        ' SHOW COLUMNS uses; a quote in the name does not break the lookup.
        Dim mySQLColumns As DataTable = NewTable("Field,Type", New Object() {"ProductID", "int"}, New Object() {"It's", "text"})
        Assert.True(pRoMiSeUtil.HasFieldInDataTable(mySQLColumns, "It's"))
        Assert.False(pRoMiSeUtil.HasFieldInDataTable(mySQLColumns, "ProductName"))
        ' The SQL Server helper looks in a "Column_Name" column instead.
        Dim sqlServerColumns As DataTable = NewTable("Column_Name", New Object() {"ProductID"}, New Object() {"ProductName"})
        Assert.True(pRoMiSeUtil.HasFieldInDataTableSQLServer(sqlServerColumns, "ProductName"))
        Assert.False(pRoMiSeUtil.HasFieldInDataTableSQLServer(sqlServerColumns, "Price"))
    End Sub

    <Fact>
    Public Sub Job25_SyncLogKey()
        ' The colon keeps keys apart that plain concatenation would merge: 1 and 23 versus 12 and
        ' 3 both give "123".
        Assert.Equal("12:3", pRoMiSeUtil.CreateTransKeyForSyncLog(12, 3))
        Assert.NotEqual(pRoMiSeUtil.CreateTransKeyForSyncLog(1, 23), pRoMiSeUtil.CreateTransKeyForSyncLog(12, 3))
    End Sub

    ''' <summary>
    ''' One sale row with a fixed sale date, holding the receipt ID, member discount ID and sale
    ''' mode that the survey code reads.
    ''' </summary>
    Friend Shared Function SaleRow(ByVal receiptID As Object, ByVal memberDiscountID As Integer, ByVal saleMode As Object) As DataRow
        Return NewTable("SaleDate,ReceiptID,MemberDiscountID,SaleMode", New Object() {New DateTime(2024, 3, 5, 14, 7, 9), receiptID, memberDiscountID, saleMode}).Rows(0)
    End Function

    <Fact>
    Public Sub Job26_QRSurveyCodeForSale()
        ' 1 & 0012 & 03 & 2567 & 000045 & 2 & 1 in base 36.
        Assert.Equal("7LU8XMHT54TL", QRSurvey_FullLoopFunction.CreateQRSurveyFullLoopUniquePath("12", "1", SaleRow(45, 0, 1)))
        ' 71 = 1 × 36 + 35, and digit 35 in base 36 is Z, so 71 becomes "1Z".
        Assert.Equal("1Z", QRSurvey_FullLoopFunction.ConvertIntValueToBase(71, 36))
        Assert.Equal("1010", QRSurvey_FullLoopFunction.ConvertIntValueToBase(10, 2))
    End Sub

End Class
