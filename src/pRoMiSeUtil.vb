' Shared helpers for a sales and receipt program: VAT and decimal-place formatting, SQL date
' literals and quote doubling, zero-padded receipt, document and barcode numbers, amounts written
' out in Thai and English words, parsing of card-reader and barcode text into fields, several
' price rounding schemes, and conversions for fonts, colours, image sizes, times and ages. The
' class holds no fields. Methods build on each other only by direct calls: the VAT functions take
' their format pattern from GetDecimalPositionString, the word converters hand single digits or
' three-digit groups to private helpers, and the checksum pair both use GeneratepRoMiSeCheckSum.
' Reading settings are first built from the first row of a DataTable by the
' Set...ReadingSettingData functions and then passed to the matching parsing methods. String
' positions follow the Visual Basic Mid and InStr rules: counted from 1, with InStr returning 0
' when nothing is found.
Imports POSTypeClass
Imports System.Math
Imports System.Globalization
Imports System.Drawing
Imports System.Windows.Forms

Public Class pRoMiSeUtil

    ''' <summary>
    '''   GetDecimalPositionString : ใช้สำหรับกำหนดตำแหน่งจุดทศนิยม ตามค่าที่ส่งเข้ามาใน method นี้ โดย decimalPosition คือจำนวนตำแหน่งทศนิยม
    ''' </summary>
    ''' <param name="decimalPosition">จำนวนตำแหน่งทศนิยม</param>
    ''' <returns>ส่งตำแหน่งจุดทศนิยม</returns>
    ''' <remarks></remarks>
    Public Shared Function GetDecimalPositionString(ByVal decimalPosition As Integer) As String
        ' Builds a custom numeric format pattern for Format: 2 places gives "0.00", 4 gives
        ' "0.0000", and 0 or a negative count gives "0", so callers round to whole numbers in that
        ' case.
        Dim strFormat As String = ""
        ' One zero is appended per requested place; for zero or a negative count the loop body
        ' never runs.
        Do While Len(strFormat) < decimalPosition
            strFormat = strFormat & "0"
        Loop
        If decimalPosition > 0 Then
            strFormat = "0." & strFormat
        Else
            strFormat = "0"
        End If
        Return strFormat
    End Function

    ''' <summary>
    ''' CalculateProductVATWithDecimalPosition : ใช้สำหรับคำนาณ VAT จากราคาสินค้า 
    ''' </summary>
    ''' <param name="productPrice">ราคาสินค้า</param>
    ''' <param name="VAT">ค่าภาษี VAT</param>
    ''' <param name="decimalPosition">จำนวนตำแหน่งทศนิยม</param>
    ''' <returns>ส่งค่า VAT</returns>
    ''' <remarks></remarks>
    Public Shared Function CalculateProductVATWithDecimalPosition(ByVal productPrice As Decimal, ByVal VAT As Decimal, ByVal decimalPosition As Integer) As Decimal
        ' Works on a price that excludes VAT: price times percent over 100, e.g. 250 at 7 gives
        ' 17.5, formatted with 2 places as "17.50" and converted back to 17.50. The rounding comes
        ' from Format, and the text goes back through CDec, so both steps use the current culture.
        Return CDec(Format(productPrice * VAT / 100, GetDecimalPositionString(decimalPosition)))
    End Function

    ''' <summary>
    ''' CalculateProductPriceExcludeVATWithDecimalPosition : ใช้สำหรับคำนาณราคาสินค้าอก VAT  ค่าตัวแปรค่าภาษี VAT และ ตำนวนตำแหน่งทศนิยม  
    ''' </summary>
    ''' <param name="productPriceIncludeVAT">ราคาสินค้ารวมVAT </param>
    ''' <param name="VAT">ค่าภาษี VAT</param>
    ''' <param name="decimalPosition">จำนวนตำแหน่งทศนิยม</param>
    ''' <returns>ค่าราคาสินค้าอก VAT</returns>
    ''' <remarks></remarks>
    Public Shared Function CalculateProductPriceExcludeVATWithDecimalPosition(ByVal productPriceIncludeVAT As Decimal, ByVal VAT As Decimal, ByVal decimalPosition As Integer) As Decimal
        ' Removes VAT from a VAT-inclusive price by scaling with 100 / (100 + VAT): 107 at 7
        ' percent gives 107 * 100 / 107 = 100, then rounded to the given number of places through
        ' the same Format and CDec round trip.
        Return CDec(Format(productPriceIncludeVAT * 100 / (100 + VAT), GetDecimalPositionString(decimalPosition)))
    End Function

    ''' <summary>
    ''' CalculateProductVAT : ใช้สำหรับคำนาณ VAT จากราคาสินค้า และค่า VAT
    ''' </summary>
    ''' <param name="productPrice">ราคาสินค้า</param>
    ''' <param name="VAT">ค่าภาษี VAT</param>
    ''' <returns>ส่งค่าภาษี VAT</returns>
    ''' <remarks></remarks>
    Public Shared Function CalculateProductVAT(ByVal productPrice As Decimal, ByVal VAT As Decimal) As Decimal
        ' Same calculation as CalculateProductVATWithDecimalPosition, with the place count fixed
        ' at two.
        Return CDec(Format(productPrice * VAT / 100, "0.00"))
    End Function

    ''' <summary>
    ''' CalculateProductPriceExcludeVAT : ใช้สำหรับคำนาณราคาสินค้าอก VAT 
    ''' </summary>
    ''' <param name="productPriceIncludeVAT">ราคาสินค้ารวม VAT</param>
    ''' <param name="VAT">ค่าภาษี VAT</param>
    ''' <returns>ค่าราคาสินค้าอก VAT</returns>
    ''' <remarks></remarks>
    Public Shared Function CalculateProductPriceExcludeVAT(ByVal productPriceIncludeVAT As Decimal, ByVal VAT As Decimal) As Decimal
        ' Same calculation as CalculateProductPriceExcludeVATWithDecimalPosition, with the place
        ' count fixed at two.
        Return CDec(Format(productPriceIncludeVAT * 100 / (100 + VAT), "0.00"))
    End Function

    Public Shared Function CalculateVATFor4Digit(ByVal VATAble As Decimal, ByVal vatPercent As Decimal, ByVal decimalPositionForCalculateVAT As Integer) As Decimal
        ' Extracts the VAT portion contained in a VAT-inclusive amount: 107 at 7 percent gives 107
        ' * 7 / 107 = 7.
        Dim dclVAT As Decimal = VATAble * vatPercent / (100 + vatPercent)
        ' Four places are cut off rather than rounded; every other place count goes through
        ' Format, which rounds.
        If decimalPositionForCalculateVAT = 4 Then
            Dim FormatFactor As Decimal = CDec(Math.Pow(10, decimalPositionForCalculateVAT))
            ' Shifting by 10^4, truncating and shifting back drops the rest: 100 at 7 percent
            ' gives 6.54205607..., times 10000 is 65420.5607..., truncated to 65420, so the result
            ' is 6.5420.
            dclVAT = Decimal.Truncate(dclVAT * FormatFactor) / FormatFactor
        Else
            ' Format returns text, which Visual Basic converts back to Decimal on assignment; the
            ' rounding happens in Format.
            dclVAT = Format(dclVAT, pRoMiSeUtil.GetDecimalPositionString(decimalPositionForCalculateVAT))
        End If
        Return dclVAT
    End Function

    ''' <summary>
    ''' FormatDateTimeForMySQL : ใช้สำหรับเปลี่ยนจาก DateTime เป็น String ที่มีรูปแบบของ SQL
    ''' </summary>
    ''' <param name="dt">DateTime ที่ต้องการเปลี่ยน</param>
    ''' <returns>  String ที่ในรูปแบบของ SQL ที่ประกาศไว้เป็นตัวแปร Function </returns>
    ''' <remarks></remarks>
    Public Shared Function FormatDateTimeForMySQL(ByVal dt As DateTime) As String
        ' Produces an ODBC timestamp escape of the form { ts 'yyyy-MM-dd HH:mm:ss' }. The
        ' invariant culture keeps the Gregorian calendar, digits and separators fixed whatever
        ' culture the thread runs under.
        Dim strDateSQL As String
        Dim ciEN As CultureInfo
        ciEN = CultureInfo.InvariantCulture
        strDateSQL = "{ ts '" & dt.ToString("yyyy-MM-dd HH:mm:ss", ciEN) & "' }"
        Return strDateSQL
    End Function

    ''' <summary>
    ''' FormatDateForMySQL : ใช้สำหรับเปลี่ยนจาก DateTime เป็น String ที่มีรูปแบบของวันที่ใน SQL
    ''' </summary>
    ''' <param name="dt">DateTime ที่ต้องการเปลี่ยน</param>
    ''' <returns>  String ที่ในรูปแบบของวันที่ใน SQL ที่ประกาศไว้เป็นตัวแปร Function </returns>
    ''' <remarks></remarks>
    Public Shared Function FormatDateForMySQL(ByVal dt As DateTime) As String
        ' Date-only counterpart of FormatDateTimeForMySQL, producing the ODBC date escape { d
        ' 'yyyy-MM-dd' } with the time of day dropped.
        Dim strDateSQL As String
        Dim ciEN As CultureInfo
        ciEN = CultureInfo.InvariantCulture
        strDateSQL = "{ d '" & dt.ToString("yyyy-MM-dd", ciEN) & "' }"
        Return strDateSQL
    End Function

    ''' <summary>
    ''' FormatDateTimeForDisplay : ใช้สำหรับเปลี่ยนจาก DateTime เป็น String ในรูปแบบการแสดงวันที่
    ''' </summary>
    ''' <param name="dt">DateTime ที่ต้องการเปลี่ยน</param>
    ''' <param name="displayFormat">รูปแบบวันที่ที่ต้องการแสดง</param>
    ''' <param name="cultureString">ภาษาที่ใช้ในการแสดง</param>
    ''' <returns> String ที่รูปแบบการแสดงของวันที่ ที่ประกาศไว้เป็นตัวแปร Function </returns>
    ''' <remarks></remarks>
    Public Shared Function FormatDateTimeForDisplay(ByVal dt As DateTime, ByVal displayFormat As String, ByVal cultureString As String) As String
        ' A culture name that GetCultureInfo rejects, including an empty or null one, falls back
        ' to the invariant culture instead of failing. Only that lookup is guarded, so an invalid
        ' displayFormat still throws from ToString.
        Dim ci As CultureInfo
        Try
            ci = CultureInfo.GetCultureInfo(cultureString)
        Catch ex As Exception
            ci = CultureInfo.InvariantCulture
        End Try
        Return dt.ToString(displayFormat, ci)
    End Function

    ''' <summary>
    ''' ExtractTextWithoutCharacter : สำหรับตัดตัวอักษร ออกจากคำที่ไม่ต้องการ
    ''' </summary>
    ''' <param name="strText">ข้อความนั้น ๆ</param>
    ''' <param name="excludeText">อักษรที่ไม่ต้องการ</param>
    ''' <returns>  ส่งข้อความออกมา โดยตัด อักษรที่ไม่ต้องการออก แล้วส่งค่าออกมา </returns>
    ''' <remarks></remarks>
    Public Shared Function ExtractTextWithoutCharacter(ByVal strText As String, ByVal excludeText As String) As String
        ' Removes every occurrence of excludeText. The search restarts from the beginning after
        ' each removal, so text that forms a new match after a cut is removed too: "aabb" without
        ' "ab" first becomes "ab" and then "".
        Dim intPosition As Integer
        Dim strTemp As String
        strTemp = strText
        intPosition = InStr(strText, excludeText)
        Do While intPosition <> 0
            ' Keeps everything before the match and everything after it; Mid with no length
            ' returns the rest of the string.
            strTemp = Mid(strTemp, 1, intPosition - 1) & Mid(strTemp, intPosition + Len(excludeText))
            intPosition = InStr(strTemp, excludeText)
        Loop
        Return strTemp
    End Function

    ''' <summary>
    ''' GetReserveReference : สำหรับแปลงค่าเพือใช้ในการอ้างอิง
    ''' </summary>
    ''' <param name="intYear">ปีที่ต้องการอ้างอิง</param>
    ''' <param name="intMonth">เดือนที่ต้องการอ้างอิง</param>
    ''' <param name="strNumber">หมายเลขในการอ้าอิง</param>
    ''' <returns>ส่งค่าออกมา </returns>
    ''' <remarks></remarks>
    Public Shared Function GetReserveReference(ByVal intYear As Integer, ByVal intMonth As Integer, ByVal strNumber As String) As String
        ' Builds month, year and number into one reference: month 5, year YYYY and number "42"
        ' give "05" & YYYY & "0042". ExtractReserveReference reads this layout back.
        Dim strMonth As String
        Dim strTemp As String
        ' The Integer is converted to text on assignment, so months 1 to 9 need the leading zero
        ' added below.
        strMonth = intMonth
        If Len(strMonth) = 1 Then
            strMonth = "0" & intMonth
        End If
        strTemp = strNumber
        ' The loop runs while the length is 3 or less, so the number is padded to at least four
        ' digits; longer numbers are kept whole.
        Do While Len(strTemp) <= 3
            strTemp = "0" & strTemp
        Loop
        strTemp = strMonth & intYear & strTemp
        Return strTemp
    End Function

    ''' <summary>
    ''' ExtractReserveReference : สำหรับแตกค่าในการอ้างอิง
    ''' </summary>
    ''' <param name="reserveRefNo">ค่าที่ต้องการอ้างอิง</param>
    ''' <param name="reserveYear">ค่าปีในการอ้าอิง</param>
    ''' <param name="reserveMonth">ค่าเดือนในการอ้าอิง</param>
    ''' <param name="reserveRefID">หมายเลขในการอ้าอิง</param>
    ''' <returns>ส่งค่าออกมา </returns>
    ''' <remarks></remarks>
    Public Shared Function ExtractReserveReference(ByVal reserveRefNo As String, ByRef reserveYear As Integer, ByRef reserveMonth As Integer, ByRef reserveRefID As Integer) As Boolean
        ' Reverses GetReserveReference: characters 1-2 are the month, 3-6 the year and everything
        ' from 7 on the ID. It returns False at the first non-numeric part, and ByRef outputs
        ' already assigned by then keep their new values. A month above 12 is rejected but 0 is
        ' accepted. An ID too large for Integer makes CInt throw an OverflowException.
        Dim strTemp, strReserveRef As String
        strReserveRef = Trim(reserveRefNo)
        ' Trim runs first so surrounding spaces do not shift the fixed positions.
        strTemp = Mid(strReserveRef, 1, 2)
        If Not IsNumeric(strTemp) Then
            Return False
        Else
            reserveMonth = CInt(strTemp)
        End If
        If reserveMonth > 12 Then
            Return False
        End If

        strTemp = Mid(strReserveRef, 3, 4)
        If Not IsNumeric(strTemp) Then
            Return False
        Else
            reserveYear = CInt(strTemp)
        End If

        strTemp = Mid(strReserveRef, 7)
        If Not IsNumeric(strTemp) Then
            Return False
        Else
            reserveRefID = CInt(strTemp)
        End If

        Return True

    End Function


    ''' <summary>
    ''' GetCurrentOperateDay : สำหรับหาวันทำการของเวลาปัจจุบัน
    ''' </summary>
    ''' <param name="openTime">เวลาเปิด</param>
    ''' <param name="closeTime">เวลาปิด</param>
    ''' <returns>วันทำการ</returns>
    ''' <remarks></remarks>
    Public Shared Function GetCurrentOperateDay(ByVal openTime As DateTime, ByVal closeTime As DateTime) As DateTime
        ' Applies GetOperateDay to the current clock time.
        Return GetOperateDay(Now, openTime, closeTime)
    End Function

    ''' <summary>
    ''' Decides which calendar date a moment counts toward when the business day runs from openTime
    ''' to closeTime, possibly across midnight. Only the hour and minute of the three values are
    ''' compared. Only the branch at the crossing-midnight test can return the previous date.
    ''' Example with open 18:00 and close 02:00: 01:30 gives the previous date, 03:00 and 20:00 give
    ''' the same date.
    ''' </summary>
    Public Shared Function GetOperateDay(ByVal currentTime As DateTime, ByVal openTime As DateTime, ByVal closeTime As DateTime) As DateTime
        Dim currentIsNextDate As Boolean
        currentIsNextDate = False
        ' Any time past the opening hour belongs to the same date; each inner case sets False.
        If openTime.Hour < currentTime.Hour Then
            If closeTime.Hour > currentTime.Hour Then
                currentIsNextDate = False
            ElseIf closeTime.Hour = currentTime.Hour And closeTime.Minute >= currentTime.Minute Then
                currentIsNextDate = False
            Else
                currentIsNextDate = False
            End If
        ElseIf currentTime.Hour = openTime.Hour And currentTime.Minute >= openTime.Minute Then
            currentIsNextDate = False
        ElseIf openTime.Hour >= closeTime.Hour And openTime.Hour > currentTime.Hour Then
            If closeTime.Hour > currentTime.Hour Then
                ' Before the closing hour, e.g. 01:30 with close 02:00, the moment belongs to the
                ' previous day's business.
                currentIsNextDate = True
            ElseIf closeTime.Hour = currentTime.Hour And closeTime.Minute >= currentTime.Minute Then
                ' In the closing hour up to and including the closing minute is still the previous
                ' day.
                currentIsNextDate = True
            Else
                currentIsNextDate = False
            End If
        Else
            currentIsNextDate = False
        End If
        If currentIsNextDate Then
            ' Date drops the time of day, so the result is midnight of the chosen date.
            Return currentTime.AddDays(-1).Date
        Else
            Return currentTime.Date
        End If

    End Function

    ''' <summary>
    ''' Tells whether the hour and minute of currentTime fall inside a start-end window, both ends
    ''' included, where a start hour after the end hour means the window crosses midnight. Example
    ''' for 22:00-06:00: 23:10 and 05:00 are inside, 07:00 is not. Example for 09:00-17:00: 12:00 is
    ''' inside, 08:00 and 18:00 are not.
    ''' </summary>
    Public Shared Function IsTimeBetween(ByVal currentTime As DateTime, ByVal startTime As DateTime, ByVal endTime As DateTime) As Boolean
        ' The current hour is after the start hour, so the result depends on the end time and on
        ' whether the window wraps.
        If startTime.Hour < currentTime.Hour Then
            If endTime.Hour > currentTime.Hour Then
                'นอกพิกัด
                Return True
            ElseIf endTime.Hour = currentTime.Hour And endTime.Minute >= currentTime.Minute Then
                'นอกพิกัด
                Return True
            Else
                'เลยพิกัดแต่ยังไม่เข้าพิกัด
                If currentTime.Hour > endTime.Hour And startTime.Hour > endTime.Hour Then
                    ' For a window that crosses midnight, a time later than the end hour but past
                    ' the start hour is in the late-evening part: 23:10 in 22:00-06:00.
                    Return True
                Else
                    ' For a same-day window the time is past the end: 18:00 in 09:00-17:00.
                    Return False
                End If
            End If
        ElseIf currentTime.Hour = startTime.Hour And currentTime.Minute >= startTime.Minute Then
            'นอกพิกัด
            ' A window that ends later in the same hour is left after its end minute.
            Return Not (endTime.Hour = startTime.Hour And endTime.Minute >= startTime.Minute And currentTime.Minute > endTime.Minute)
        ElseIf startTime.Hour > endTime.Hour And startTime.Hour > currentTime.Hour Then
            'เลยพิกัดแต่ยังไม่เข้าพิกัด
            If endTime.Hour > currentTime.Hour Then
                ' A wrapping window whose current hour is before both the start and the end hour
                ' is in its early-morning part: 05:00 in 22:00-06:00.
                Return True
            ElseIf endTime.Hour = currentTime.Hour And endTime.Minute >= currentTime.Minute Then
                'นอกพิกัด
                Return True
            Else
                ' Between the end and start of a wrapping window, e.g. 07:00 in 22:00-06:00.
                Return False
            End If
        Else
            'เขาพิกัด
            Return False
        End If
    End Function

    Public Shared Function CompareOnlyTime(ByVal dTime1 As DateTime, ByVal dTime2 As DateTime) As Integer
        'Return 0 if equal
        Dim dConvertTime1, dConvertTime2 As DateTime
        ' Both values are moved onto today's date with seconds set to zero, so only hour and
        ' minute decide: 10:15:59 and 10:15:00 compare equal, and the result follows
        ' DateTime.Compare (negative, zero or positive).
        dConvertTime1 = New DateTime(Now.Year, Now.Month, Now.Day, dTime1.Hour, dTime1.Minute, 0)
        dConvertTime2 = New DateTime(Now.Year, Now.Month, Now.Day, dTime2.Hour, dTime2.Minute, 0)
        Return DateTime.Compare(dConvertTime1, dConvertTime2)
    End Function

    ''' <summary>
    ''' ExtractTextFromMagneticFormat : สำหรับแตกข้อความจากข้อมูลบัตรแม่เหล็ก
    ''' </summary>
    ''' <param name="strText"> string ที่นำเข้า</param>
    ''' <param name="magneticProperty"></param>
    ''' <param name="strError"></param>
    ''' <returns>ส่งค่า strTemp </returns>
    ''' <remarks></remarks>
    Public Shared Function ExtractTextFromMagneticFormat(ByVal strText As String, ByVal magneticProperty As MagneticReaderProperty, ByRef strError As String) As String
        ' Extracts the data field from raw card-reader text using a MagneticReaderProperty: the
        ' text is split into tracks on TrackDelimiter, the track numbered DataTrackNo is trimmed,
        ' and ReadingType chooses how the field is cut from it. Failure cases return the input
        ' unchanged; only a missing track also sets strError.
        Dim lengthResult As Integer
        strError = ""
        ' With no track delimiter configured, the sentinel-based overload below is used instead.
        If magneticProperty.TrackDelimiter = "" Then
            Return ExtractTextFromMagneticFormat(strText)
        End If

        Dim arrSplits As String()
        Dim strTemp As String
        ' Text without the delimiter is returned as it came, with strError left empty.
        If InStr(strText, magneticProperty.TrackDelimiter) = 0 Then
            Return strText
        End If
        arrSplits = Split(strText, magneticProperty.TrackDelimiter)

        ' DataTrackNo counts from 1, so track n exists when the split yields at least n pieces.
        If arrSplits.Length < magneticProperty.DataTrackNo Then
            strError = "There is No Data In DataTrackNo " & magneticProperty.DataTrackNo
            Return strText
        End If

        strTemp = Trim(arrSplits(magneticProperty.DataTrackNo - 1))
        Select Case magneticProperty.ReadingType
            Case MagneticReaderProperty.MagneticReadingType.ByPosition
                ' By position the field runs from StartPosition to EndPosition inclusive: a track
                ' "ABC12345" with start 4 and end 6 gives length 3 and "123". An end before the
                ' start returns everything from the start on.
                lengthResult = magneticProperty.EndPosition - magneticProperty.StartPosition + 1
                If lengthResult > 0 Then
                    Return Mid(strTemp, magneticProperty.StartPosition, lengthResult)
                Else
                    Return Mid(strTemp, magneticProperty.StartPosition)
                End If

            Case MagneticReaderProperty.MagneticReadingType.BackWard
                ' Backward reading first drops the characters before StartPosition, then cuts
                ' PositionFromBack characters off the end: "ABC12345" with start 4 becomes
                ' "12345", and 2 from the back leaves "123". If nothing would remain, the whole
                ' remainder is returned.
                strTemp = Mid(strTemp, magneticProperty.StartPosition)
                lengthResult = Len(strTemp) - magneticProperty.PositionFromBack
                If lengthResult > 0 Then
                    Return Mid(strTemp, 1, lengthResult)
                Else
                    Return strTemp
                End If
            Case MagneticReaderProperty.MagneticReadingType.ByDelimiter
                ' By delimiter the field runs from StartPosition up to, but not including, the
                ' first EndDataDelimiter: "ABC123=99" with start 4 and "=" gives "123"; with no
                ' delimiter found the whole remainder is returned.
                strTemp = Mid(strTemp, magneticProperty.StartPosition)
                lengthResult = InStr(strTemp, magneticProperty.EndDataDelimiter)
                If lengthResult = 0 Then
                    Return strTemp
                Else
                    Return Mid(strTemp, 1, lengthResult - 1)
                End If
            Case Else
                Return strText
        End Select

    End Function

    Public Shared Function ExtractTextFromMagneticFormat(ByVal strText As String) As String
        Dim index1, index2 As Integer
        Dim strResult As String
        ' Returns the text between the first ";" and the first "?" when the ";" comes first:
        ' ";1234=5678?" gives "1234=5678". Otherwise the input is returned unchanged, including
        ' when a "?" appears before the ";".
        index1 = InStr(strText, ";")
        strResult = strText
        index2 = InStr(strText, "?")
        If index1 > 0 And index2 > 0 And index1 < index2 Then
            strResult = Mid(strText, index1 + 1, index2 - index1 - 1)

        End If
        Return strResult
    End Function

    Private Shared Sub RetrieveCreditCardExpirtMonthYearInCombo(ByVal cboExpireYear As ComboBox, ByVal cboExpireMonth As ComboBox, ByVal expireMonth As Integer, ByRef expireYear As Integer)
        Dim i As Integer
        ' The card holds a two-digit year; adding 2000 turns 31 into 2031 for matching the combo
        ' items. Because the parameter is ByRef, the caller's variable is changed too.
        expireYear = expireYear + 2000
        ' The search starts at item 1, so item 0 is never matched, and the first equal item wins;
        ' no match leaves the year selection as it was.
        For i = 1 To cboExpireYear.Items.Count - 1
            If cboExpireYear.Items(i) = expireYear Then
                cboExpireYear.SelectedIndex = i
                Exit For
            End If
        Next
        ' A month of 0 or above 12 selects the last item of both combos instead of a month.
        If expireMonth = 0 Or expireMonth > 12 Then
            cboExpireMonth.SelectedIndex = cboExpireMonth.Items.Count - 1
            cboExpireYear.SelectedIndex = cboExpireYear.Items.Count - 1
        Else
            ' Month m selects index m, so the month combo needs at least m + 1 items or setting
            ' the index throws.
            cboExpireMonth.SelectedIndex = expireMonth
        End If
    End Sub

    ''' <summary>
    ''' Reads raw card-reader text from the text box. It first tries a single-track form
    ''' ";number=YYMM..." and then the "^"-separated form "..number^name^YYMM...". On success it
    ''' replaces the box text with the card number alone and sets the expiry and card-type combos.
    ''' It returns False for empty text, malformed expiry digits, or fewer than three "^" pieces.
    ''' </summary>
    Public Shared Function ExtractCreditcardInfoFromMagneticReader(ByVal txtCCNumber As TextBox, ByVal cboExpireYear As ComboBox, ByVal cboExpireMonth As ComboBox, ByVal cboCreditcardType As ComboBox, ByVal creditCardTypeID() As Integer) As Boolean
        If Trim(txtCCNumber.Text) = "" Then
            Return False
        End If

        Dim expireMonth, expireYear, index, cardTypeID As Integer
        Dim blnIsSingleTrack As Boolean
        blnIsSingleTrack = True
        Dim strTemp As String
        Dim arrSplits() As String

        Dim strCCNumber As String
        strCCNumber = Trim(txtCCNumber.Text)

        ' Everything up to and including the first ";" is dropped, then "=" separates the number
        ' from the expiry: text ";NNNN=3105..." gives number NNNN, year 31 and month 5.
        index = InStr(strCCNumber, ";")
        If index > 0 Then
            strCCNumber = Mid(strCCNumber, index + 1)
            arrSplits = Split(strCCNumber, "=")

            If arrSplits.Length >= 2 Then
                strTemp = arrSplits(0)   'Credit card number
                strCCNumber = Mid(arrSplits(1), 1, 4)
                ' The four expiry characters must all be present and numeric before CInt is
                ' applied, so a short or damaged swipe returns False instead of throwing.
                If Len(strCCNumber) <> 4 Or Not IsNumeric(strCCNumber) Then
                    Return False
                End If
                expireMonth = CInt(Mid(strCCNumber, 3, 2))
                expireYear = CInt(Mid(strCCNumber, 1, 2))
                RetrieveCreditCardExpirtMonthYearInCombo(cboExpireYear, cboExpireMonth, expireMonth, expireYear)

                txtCCNumber.Text = strTemp
                cardTypeID = ExtractCreditcardTypeIDFromCreditCardNo(strTemp)
                ' A type ID at or beyond the combo's item count cannot be selected, so it is
                ' treated as unknown.
                If cboCreditcardType.Items.Count <= cardTypeID Then
                    cardTypeID = -1  'in case of there is no "?" in datatable
                End If

                If cardTypeID <> -1 Then
                    ' The combo position is the ID's index in creditCardTypeID plus one: with IDs
                    ' {2, 1, 4} and type 1, index 2 is selected. When the ID is not in the array,
                    ' the loop ends with index equal to the array length and that index is
                    ' selected.
                    For index = 0 To creditCardTypeID.Length - 1
                        If cardTypeID = creditCardTypeID(index) Then
                            index += 1
                            Exit For
                        End If
                    Next
                    cboCreditcardType.SelectedIndex = index
                Else
                    ' In the single-track form an unknown type selects item 0; the dual-track form
                    ' below leaves the type combo untouched in that case.
                    cboCreditcardType.SelectedIndex = 0
                End If

                Return True
            Else
                blnIsSingleTrack = False
            End If
        Else
            blnIsSingleTrack = False
        End If

        If blnIsSingleTrack Then
            Return True
        End If


        'Handle with Dual track
        arrSplits = Split(Trim(txtCCNumber.Text), "^")

        ' Dual-track text needs at least three "^" pieces: number, name, and expiry data.
        If arrSplits.Length < 3 Then
            Return False
        End If
        ' The first two characters of the first piece are dropped before the card number: "XX1234"
        ' gives "1234".
        strTemp = Mid(arrSplits(0), 3)   'Credit card number
        If Len(strTemp) < 2 Then
            Return False
        End If
        ' The expiry is the first four characters of the third piece, in the same YYMM order as
        ' the single-track form.
        strCCNumber = Mid(arrSplits(2), 1, 4)
        If Len(strCCNumber) <> 4 Or Not IsNumeric(strCCNumber) Then
            Return False
        End If
        expireMonth = CInt(Mid(strCCNumber, 3, 2))
        expireYear = CInt(Mid(strCCNumber, 1, 2))
        RetrieveCreditCardExpirtMonthYearInCombo(cboExpireYear, cboExpireMonth, expireMonth, expireYear)

        txtCCNumber.Text = strTemp
        cardTypeID = ExtractCreditcardTypeIDFromCreditCardNo(strTemp)
        If cboCreditcardType.Items.Count <= cardTypeID Then
            cardTypeID = -1   'in case of there is no "?" in datatable
        End If
        If cardTypeID <> -1 Then
            For index = 0 To creditCardTypeID.Length - 1
                If cardTypeID = creditCardTypeID(index) Then
                    index += 1
                    Exit For
                End If
            Next
            cboCreditcardType.SelectedIndex = index
        End If

        Return True
    End Function

    Public Shared Function ExtractCreditcardTypeIDFromCreditCardNo(ByVal creditCardNo As String) As Integer
        Dim startString As String
        Dim creditcardType As Integer
        creditcardType = -1
        ' Classifies by leading digits: 4 gives 1, 5 gives 2, "6011" gives 3, 34 or 37 gives 4,
        ' anything else -1. A first character that is not a digit, including an empty string,
        ' gives -1 immediately.
        startString = Mid(creditCardNo, 1, 1)
        If Not IsNumeric(startString) Then
            Return creditcardType
        End If
        ' startString is text while the Case values are numbers, so the comparison is numeric: "4"
        ' matches Case 4.
        Select Case startString
            Case 4
                creditcardType = 1  'VISA
            Case 5
                creditcardType = 2

            Case Else
                ' The four-digit prefix is tested before the two-digit one, so "6011..." never
                ' reaches the 34/37 check.
                startString = Mid(creditCardNo, 1, 4)
                If startString = "6011" Then
                    creditcardType = 3  'Discover Card
                Else
                    startString = Mid(creditCardNo, 1, 2)
                    ' A number starting "37" gives 4; a one-character number such as "6" converts
                    ' to 6 and gives -1.
                    Select Case CInt(startString)
                        Case 34, 37
                            creditcardType = 4  'American Express
                        Case Else
                            creditcardType = -1
                    End Select
                End If
        End Select

        Return creditcardType
    End Function

    ''' <summary>
    ''' ReplaceSuitableStringForSQL : สำหรับเปลี่ยนอักษร ให้เหมาะสมในการใช้
    ''' </summary>
    ''' <param name="strText">อักษรที่นำเข้าใน method นี้เพื่อเปลี่ยนเป็นอักษรที่เหมาะสม</param>
    ''' <returns>  ส่งค่าข้อความที่ถูกเปลี่ยนแล้วออก </returns>
    ''' <remarks></remarks>
    Public Shared Function ReplaceSuitableStringForSQL(ByVal strText As String) As String
        ' Nothing is treated as an empty string. Single quotes are doubled and backslashes
        ' doubled: "it's" becomes "it''s" and "a\b" becomes "a\\b". Neither replacement inserts
        ' the other's character, so their order does not change the result.
        If strText Is Nothing Then
            strText = ""
        End If
        Dim strTemp As String
        strTemp = strText.Replace("'", "''")
        strTemp = strTemp.Replace("\", "\\")
        Return strTemp
    End Function
    ''' <summary>
    ''' ConvertEmptyString : สำหรับแปลงค่าให้เป็น Null เมื่อมีการส่งค่่าสตริงว่าง
    ''' </summary>
    ''' <param name="strTemp">ค่าที่ถูกเปลี่ยน</param>
    ''' <returns> Null หรือข้อความในเครื่องหมาย ' </returns>
    ''' <remarks></remarks>
    Public Shared Function ConvertEmptyString(ByVal strTemp As String) As String

        ' An empty string, or Nothing, which Visual Basic compares equal to "", becomes the bare
        ' Null keyword; any other text is wrapped in single quotes without doubling quotes inside
        ' it.
        If strTemp = "" Then
            Return "Null"
        Else
            Return "'" & strTemp & "'"
        End If
    End Function
    ''' <summary>
    ''' GetReceiptHeader: สำหรับการหา header ของ Receipt และ Billที่พิมพ์ ที่จะไปแสดงที่  bill account
    ''' </summary>
    ''' <param name="strHeaderType">ประเภทของ header</param>
    ''' <param name="intYear">ปีที่ออก ใบเสร็จ</param>
    ''' <param name="intMonth">เดือนที่ออก ใบเสร็จ</param>
    ''' <param name="strNumber">เลขที่ใบเสร็จ</param>
    ''' <returns>  ตัวเลขที่ มีการบ้วน 0 ติดด้านหน้าให้เรียบร้อย</returns>
    ''' <remarks></remarks>
    Public Shared Function GetReceiptHeader(ByVal strHeaderType As String, ByVal intYear As Integer, ByVal intMonth As Integer, ByVal strNumber As String) As String
        ' Passes reset type 0, which takes the default layout with month and full year.
        Return GetReceiptHeader(strHeaderType, 0, intYear, intMonth, strNumber)
    End Function

    ''' <summary>
    ''' Three layouts are chosen by resetReceiptType. From 5 to 20 only the number is used, padded
    ''' to that many digits. 101 gives a mixed layout with a two-digit year. Every other value gives
    ''' header, month, full year, "/" and a number of at least six digits, with type 2 leaving out
    ''' the month.
    ''' </summary>
    Public Shared Function GetReceiptHeader(ByVal strHeaderType As String, ByVal resetReceiptType As Integer, ByVal intYear As Integer, ByVal intMonth As Integer, ByVal strNumber As String) As String

        Dim strMonth, strTemp, strStaticNo, strYear As String
        Select Case resetReceiptType
            Case 5 To 20
                strTemp = strNumber
                ' The loop pads until the length reaches resetReceiptType: type 8 and "123" give
                ' "00000123"; header, month and year are ignored in this layout.
                Do While Len(strTemp) <= (resetReceiptType - 1)
                    strTemp = "0" & strTemp
                Loop
            Case 101
                strMonth = intMonth
                If Len(strMonth) = 1 Then
                    strMonth = "0" & intMonth
                End If
                strYear = intYear
                If Len(strYear) > 2 Then
                    ' A year longer than two digits keeps only its last two.
                    strYear = Mid(strYear, Len(strYear) - 1)
                End If
                strTemp = strNumber
                Do While Len(strTemp) <= 5
                    strTemp = "0" & strTemp
                Loop
                ' The number is padded to six digits and split: its last two digits go between
                ' month and year, the rest at the end. Header "RC", month 3, year 24, number
                ' "1234" give "001234", then "RC" & "03" & "34" & "24" & "0012" = "RC0334240012".
                strStaticNo = Mid(strTemp, Len(strTemp) - 1)
                strTemp = Mid(strTemp, 1, Len(strTemp) - 2)
                strTemp = strHeaderType & strMonth & strStaticNo & strYear & strTemp
            Case Else
                If resetReceiptType = 2 Then
                    strMonth = ""
                Else
                    strMonth = intMonth
                    If Len(strMonth) = 1 Then
                        strMonth = "0" & intMonth
                    End If
                End If

                strTemp = strNumber
                Do While Len(strTemp) <= 5
                    strTemp = "0" & strTemp
                Loop
                ' Header "RC", month 3, year 24, number "57" give "RC0324/000057"; with type 2 the
                ' month is empty and the result is "RC24/000057". The year is written as passed,
                ' not shortened.
                strTemp = strHeaderType & strMonth & intYear & "/" & strTemp
        End Select


        Return strTemp

    End Function

    ''' <summary>
    ''' GetReceiptHeaderWithDash: สำหรับการหา header ของ Receipt และ Billที่พิมพ์ ที่จะไปแสดงที่  bill account  โดยแบ่ง ตำแหน่ง header ตามขีด - เอา
    ''' </summary>
    ''' <param name="strHeaderType">ประเภทของ header</param>
    ''' <param name="intYear">ปีที่ออก ใบเสร็จ</param>
    ''' <param name="intMonth">เดือนที่ออก ใบเสร็จ</param>
    ''' <param name="strNumber">เลขที่ใบเสร็จ</param>
    ''' <returns>  ตัวเลขที่ มีการบ้วน 0 ติดด้านหน้าให้เรียบร้อย โดยแบ่งตำแหน่ง header ตามขีด - เอา</returns>
    ''' <remarks></remarks>
    Public Shared Function GetReceiptHeaderWithDash(ByVal strHeaderType As String, ByVal intYear As Integer, ByVal intMonth As Integer, ByVal strNumber As String) As String
        ' Dash-separated layout with a two-digit month, the last two digits of the year and a
        ' number of at least four digits: "INV", year 24, month 3, "57" give "INV-03-24-0057".
        Dim strMonth, strTemp, strYear As String
        strMonth = intMonth
        If Len(strMonth) = 1 Then
            strMonth = "0" & intMonth
        End If
        strYear = intYear
        If Len(strYear) > 2 Then
            strYear = Mid(strYear, Len(strYear) - 1)
        End If
        strTemp = strNumber
        Do While Len(strTemp) <= 3
            strTemp = "0" & strTemp
        Loop
        strTemp = strHeaderType & "-" & strMonth & "-" & strYear & "-" & strTemp
        Return strTemp
    End Function

    ''' <summary>
    '''  GetReferenceReceiptHeader: สำหรับหา Reference Receipt 
    ''' </summary>
    ''' <param name="transID">ID ในการโอน</param>
    ''' <param name="transComID">ID ของเครื่อง</param>
    ''' <param name="billNo">Bill ที่คิดเงิน</param>
    ''' <returns>  ข้อความที่เกี่ยวข้อง</returns>
    ''' <remarks></remarks>
    Public Shared Function GetReferenceReceiptHeader(ByVal transID As Integer, ByVal transComID As Integer, ByVal billNo As String) As String

        ' Pads the computer ID to at least three digits and the transaction ID to at least five:
        ' transID 42, transComID 7 and bill "B1" give "#007-00042-B1".
        Dim strTemp, strID As String
        strID = transComID
        Do While Len(strID) <= 2
            strID = "0" & strID
        Loop
        strTemp = transID
        Do While Len(strTemp) <= 4
            strTemp = "0" & strTemp
        Loop

        strTemp = "#" & strID & "-" & strTemp & "-" & billNo
        Return strTemp
    End Function
    ''' <summary>
    '''  GetDocumentHeader: สำหรับการหา header ของเอกสาร
    ''' </summary>
    ''' <param name="strHeaderType">ประเภทของ header</param>
    ''' <param name="intYear">ปีที่ออก ใบเสร็จ</param>
    ''' <param name="intMonth">เดือนที่ออก ใบเสร็จ</param>
    ''' <param name="strNumber">เลขที่ใบเสร็จ</param>
    ''' <param name="yearSetting"></param>
    ''' <returns> ตัวเลขที่ มีการบ้วน 0 ติดด้านหน้าให้เรียบร้อย </returns>
    ''' <remarks></remarks>
    Public Shared Function GetDocumentHeader(ByVal strHeaderType As String, ByVal intYear As Integer, ByVal intMonth As Integer, ByVal strNumber As String, ByVal yearSetting As Integer) As String


        Dim intTemp As Integer
        Dim strMonth, strTemp As String
        ' A yearSetting of 1 adds 543 to the year before it is written; any other value writes the
        ' year as passed.
        If yearSetting = 1 Then
            intTemp = intYear + 543
        Else
            intTemp = intYear
        End If

        strMonth = intMonth
        If Len(strMonth) = 1 Then
            strMonth = "0" & intMonth
        End If

        strTemp = strNumber
        Do While Len(strTemp) <= 5
            strTemp = "0" & strTemp
        Loop
        ' Header "PO", month 3, year 24 with yearSetting 0 and number "9" give "PO0324/000009".
        strTemp = strHeaderType & strMonth & intTemp & "/" & strTemp
        Return strTemp

    End Function

    Public Shared Function SetTemplateCodeToDocumentNumber(ByVal docNumber As String, ByVal templateCode As String) As String
        ' An empty template code, or Nothing, which compares equal to "", leaves the number
        ' unchanged; otherwise "A" and "PO0324/000009" give "A-PO0324/000009".
        If templateCode <> "" Then
            docNumber = templateCode & "-" & docNumber
        End If
        Return docNumber
    End Function

    ''' <summary>
    ''' ConvertMoneyToAlphabet : สำหรับแปลงเลข เป็นตัวอักษร
    ''' </summary>
    ''' <param name="dclMoney">ค่าเงินที่นำเข้ามา</param>
    ''' <returns>  สตริงเงิน ไทย </returns>
    ''' <remarks></remarks>
    Public Shared Function ConvertMoneyToAlphabet(ByVal dclMoney As Decimal) As String
        ' Writes an amount in Thai words: an optional negative word, the integer part digit by
        ' digit with place words, then the baht word and either the exact word or the satang in
        ' words. Zero digits contribute nothing, so amounts below 1 start directly with the baht
        ' word.
        Dim intPos, intLeng, intNumber, intUnitIndex As Integer
        Dim strUnitName, strTemp, strMoneyText, strInteger, strSatang As String
        strTemp = ""

        ' Zero is answered up front because the digit loop writes nothing for zero digits and
        ' would leave only the unit words.
        If dclMoney = 0 Then
            'return ศูนย์บาทถ้วน
            Return "ศูนย์บาทถ้วน"
        End If

        ' The sign word is written once and the value made positive, so the rest of the method
        ' only handles positive amounts.
        If dclMoney < 0 Then
            strTemp = "ลบ"
            dclMoney = dclMoney * -1    'Remove negative sign for processing
        End If

        strUnitName = "บาท"
        ' The two-place pattern rounds to satang and always gives two digits after the separator,
        ' which the satang handling below reads.
        strMoneyText = Format(dclMoney, "###0.00")
        intPos = InStr(1, strMoneyText, ".")
        If intPos = 0 Then
            strInteger = Format(dclMoney, "###0")
            strSatang = ""
        Else
            strInteger = Mid(strMoneyText, 1, intPos - 1)   'Get Integer data before decimal position
            strSatang = Mid(strMoneyText, intPos + 1, 2)   'Get Decimal data after decimal position
        End If

        intLeng = Len(strInteger)
        ' intPos is the place of the current digit counted from the right, 1 being the ones, while
        ' Mid reads the digits from the left: for "1234567" the first pass reads "1" at place 7.
        For intPos = intLeng To 1 Step -1
            intNumber = CInt(Mid(strInteger, Len(strInteger) - intPos + 1, 1))
            ' Place modulo 6 picks the place word: 1 ones, 2 tens, 3 hundreds, 4 thousands, 5
            ' ten-thousands, 0 hundred-thousands. Places 7 to 12 reuse the same cycle after the
            ' millions word.
            intUnitIndex = intPos Mod 6
            If intNumber > 0 Then
                Select Case intUnitIndex
                    Case 0
                        strTemp = strTemp & ConvertNumberToAlphabet(CStr(intNumber)) & "แสน"
                    Case 1
                        ' A ones or millions digit of 1 is written เอ็ด only when a higher digit
                        ' stands before it. 11 gives สิบเอ็ด and 11,000,000 gives สิบเอ็ดล้าน,
                        ' while 1 alone gives หนึ่ง.
                        If Len(strInteger) > intPos Then
                            If intNumber = 1 Then    'number 1
                                strTemp = strTemp & "เอ็ด" 'กรณีเลขหลักเดียว ถ้าเป็นเลข 1 ให้ออกเป็นเอ็ด
                            Else
                                strTemp = strTemp & ConvertNumberToAlphabet(CStr(intNumber))
                            End If
                        Else
                            strTemp = strTemp & ConvertNumberToAlphabet(CStr(intNumber))
                        End If
                    Case 2
                        ' Tens use special words for 1 and 2 instead of the digit word plus the
                        ' tens word, so 21 reads as the twenty word followed by the ones word for
                        ' 1.
                        If intNumber = 1 Then
                            strTemp = strTemp & "สิบ" 'กรณีเลขสิบ
                        ElseIf intNumber = 2 Then
                            strTemp = strTemp & "ยี่สิบ" ' กรณีเลขยี่สิบ
                        Else
                            strTemp = strTemp & ConvertNumberToAlphabet(CStr(intNumber)) & "สิบ"
                        End If
                    Case 3
                        strTemp = strTemp & ConvertNumberToAlphabet(CStr(intNumber)) & "ร้อย"
                    Case 4
                        strTemp = strTemp & ConvertNumberToAlphabet(CStr(intNumber)) & "พัน"
                    Case 5
                        strTemp = strTemp & ConvertNumberToAlphabet(CStr(intNumber)) & "หมื่น"
                    Case Else
                End Select
            End If
            ' The millions word is added when place 7 is passed, even if that digit is 0, so
            ' 10,000,000 still gets it after the tens word: "สิบล้าน".
            If intPos = 7 Then
                strTemp = strTemp & "ล้าน"
            End If
        Next

        ' Satang 00 gives the exact word. 01 is handled on its own so a lone 1 reads "หนึ่ง"
        ' rather than "เอ็ด". Other values are read as tens and ones digits, e.g. 21 gives
        ' "ยี่สิบเอ็ดสตางค์".
        Select Case CInt(strSatang)
            Case 0
                strUnitName = strUnitName & "ถ้วน"
            Case 1
                strUnitName = strUnitName & "หนึ่งสตางค์"
            Case Else
                intNumber = CInt(Mid(strSatang, 1, 1))
                Select Case intNumber
                    Case 0
                    ' A tens digit of 0, as in 05, adds nothing before the ones digit.
                    Case 1
                        strUnitName = strUnitName & "สิบ"
                    Case 2
                        strUnitName = strUnitName & "ยี่สิบ"
                    Case Else
                        strUnitName = strUnitName & ConvertNumberToAlphabet(Mid(strSatang, 1, 1)) & "สิบ"
                End Select
                intNumber = CInt(Mid(strSatang, 2, 1))
                Select Case intNumber
                    Case 0
                        strUnitName = strUnitName & "สตางค์"
                    Case 1
                        strUnitName = strUnitName & "เอ็ดสตางค์"
                    Case Else
                        strUnitName = strUnitName & ConvertNumberToAlphabet(Mid(strSatang, 2, 1)) & "สตางค์"
                End Select
        End Select

        strTemp = strTemp & strUnitName
        Return strTemp
    End Function

    Private Shared Function ConvertNumberToAlphabet(ByVal strNumber As String) As String
        Dim strTemp As String
        strTemp = ""
        ' Returns the word for one digit 1 to 9; 0 gives an empty string, which callers rely on to
        ' write nothing for zero digits.
        Select Case CInt(strNumber)
            Case 0
            Case 1
                strTemp = "หนึ่ง"
            Case 2
                strTemp = "สอง"
            Case 3
                strTemp = "สาม"
            Case 4
                strTemp = "สี่"
            Case 5
                strTemp = "ห้า"
            Case 6
                strTemp = "หก"
            Case 7
                strTemp = "เจ็ด"
            Case 8
                strTemp = "แปด"
            Case 9
                strTemp = "เก้า"
        End Select
        Return strTemp
    End Function

    ''' <summary>
    ''' ConvertMoneyToAlphabetInEnglish : สำหรับเปลี่ยนจากตัวเลขเป็นตัวอักษร ในภาษาอังกฤษ (ใช้หน่วยเงิน บาท และ สตางค์)
    ''' </summary>
    ''' <param name="dclMoney"> จำนวนเงิน </param>
    ''' <returns> ส่งค่าออกไปในรูปแบบ String </returns>
    ''' <remarks></remarks>
    Public Shared Function ConvertMoneyToAlphabetInEnglish(ByVal dclMoney As Decimal) As String
        ' Uses "Baht" and "Satang" as the currency units.
        Return ConvertMoneyToAlphabetInEnglish(dclMoney, "Baht", "Satang")
    End Function

    Public Shared Function ConvertMoneyToAlphabetInEnglish(ByVal dclMoney As Decimal, ByVal largeCurrencyUnit As String, ByVal smallCurrencyUnit As String) As String
        Dim intSatang, intIntegerNo, intDeimalPos As Integer
        Dim strTemp, strMoney, strSatang As String
        ' The text comes from Decimal.ToString, which keeps trailing zeros of the value's scale:
        ' 12.50 stays "12.50" while 12 has no separator and takes the early return.
        strTemp = dclMoney.ToString()
        intDeimalPos = InStr(strTemp, ".")
        If intDeimalPos = 0 Then
            intIntegerNo = CInt(strTemp)
            ' Whole amounts end with the unit followed by a space, e.g. "twelve Baht ".
            Return ConvertNumberIntoAlphabetInEnglish(intIntegerNo) & " " & largeCurrencyUnit & " "
        End If
        intIntegerNo = CInt(Mid(strTemp, 1, intDeimalPos - 1))
        ' Only the first two decimal digits are kept, without rounding, and a single digit is
        ' taken as tens: 12.345 gives 34 and 12.5 gives 50.
        strSatang = Mid(strTemp, intDeimalPos + 1, 2)
        If Len(strSatang) = 1 Then
            strSatang = strSatang & "0"
        End If
        intSatang = CInt(strSatang)
        strMoney = ConvertNumberIntoAlphabetInEnglish(intIntegerNo) & " " & largeCurrencyUnit
        ' Minor units are written only when nonzero: 1021.05 gives "one thousand twenty one Baht
        ' five Satang", while 12.00 gives "twelve Baht".
        If intSatang > 0 Then
            strMoney = strMoney & " " & ConvertNumberIntoAlphabetInEnglish(intSatang) & " " & smallCurrencyUnit
        End If

        Return strMoney

    End Function

    ''' <summary>
    ''' Writes an Integer in English words by taking three-digit groups from the right and
    ''' prepending each group's words, so the final text reads from the highest group down. index
    ''' counts the groups and selects the scale word. "and" is never inserted.
    ''' </summary>
    Private Shared Function ConvertNumberIntoAlphabetInEnglish(ByVal number As Integer) As String
        Dim index, intTwoDigit, intHundred, intTen, intOne, intThreeDigit As Integer
        Dim strList() As String = New String() _
           {"", "one", "two", "three", "four", "five", "six", "seven", _
                "eight", "nine", "ten", "eleven", "twelve", "thirteen", _
                "fourteen", "fifteen", "sixteen", "seventeen", "eighteen", _
                "nineteen"}

        Dim strTenList() As String = New String() _
           {"zero", "ten", "twenty", "thirty", "forty", "fifty", "sixty", _
                "seventy", "eighty", "ninety"}

        Dim strGroup() As String = New String(6) {"", "thousand", "million", "billion", _
                "trillion", "quadrillion", "quintillion"}

        Dim strNumber, strTemp, strResult As String
        Dim blnIsNegative As Boolean

        strResult = ""

        If number < 0 Then
            blnIsNegative = True
            number = number * -1
        Else
            blnIsNegative = False
        End If

        If number = 0 Then
            Return "zero"
        End If

        strNumber = number.ToString()

        ' Each pass takes the last three digits still left, or all of them when three or fewer
        ' remain, then shortens strNumber by three.
        Do While strNumber.Length > 0
            If Len(strNumber) <= 3 Then
                strTemp = strNumber
            Else
                strTemp = Mid(strNumber, Len(strNumber) - 2)
            End If

            intThreeDigit = CInt(strTemp)
            intTwoDigit = intThreeDigit Mod 100
            intHundred = intThreeDigit \ 100
            intTen = intTwoDigit \ 10
            intOne = intThreeDigit Mod 10
            ' The scale word is added only for a nonzero group above the first: 1,000,005 gives
            ' "one million five", skipping the empty thousands group.
            If index > 0 And intHundred + intTen + intOne > 0 Then
                strResult = Trim(strGroup(index) & " " & strResult)
            End If
            If intTwoDigit > 0 Then
                ' Values under 20 have their own words; from 20 up the tens word is followed by
                ' the ones word when the ones digit is not zero: 21 gives "twenty one".
                If intTwoDigit < 20 Then
                    strResult = strList(intTwoDigit) & " " & strResult
                Else
                    If intOne > 0 Then
                        strResult = strTenList(intTen) & " " & strList(intOne) & " " & strResult
                    Else
                        strResult = strTenList(intTen) & " " & strResult
                    End If
                End If
            End If

            If intHundred > 0 Then
                strResult = strList(intHundred) & " hundred " & strResult
            End If

            If Len(strNumber) > 3 Then
                strNumber = Mid(strNumber, 1, Len(strNumber) - 3)
            Else
                strNumber = ""
            End If
            index += 1
        Loop


        strResult = Trim(strResult)
        If blnIsNegative Then
            strResult = "negative " & strResult
        End If

        Return strResult

    End Function

    ''' <summary>
    ''' GetPrintStatus : สำหรับเปลี่่ยนสถานะจากตัวเลขเป็นตัวอักษร
    ''' </summary>
    ''' <param name="printerID">ID ของ Printer</param>
    ''' <param name="printToKitchen">ตัวเลขประจำของ Kitchen</param>
    ''' <returns>  สถานะที่เหมาะสม </returns>
    ''' <remarks></remarks>
    Public Shared Function GetPrintStatus(ByVal printerID As Integer, ByVal printToKitchen As Integer) As Integer
        ' Returns 1 only when printToKitchen is nonzero and a printer is set (ID other than -1);
        ' otherwise 0.
        If printToKitchen = 0 Then
            Return 0
        End If
        If printerID = -1 Then
            Return 0
        Else
            Return 1
        End If
    End Function

    Public Shared Function GetPrintStatus(ByVal printerID As String, ByVal printToKitchen As Integer) As Integer
        ' Only the first comma-separated entry is checked: "3,5" gives printer 3. An empty or
        ' non-numeric first entry counts as no printer (-1).
        Dim arrSplit() As String = Split(printerID, ",")
        If arrSplit.Length = 0 Then
            Return GetPrintStatus(-1, printToKitchen)
        End If

        If Not IsNumeric(arrSplit(0)) Then
            Return GetPrintStatus(-1, printToKitchen)
        Else
            Return GetPrintStatus(CInt(arrSplit(0)), printToKitchen)
        End If

    End Function

    ''' <summary>
    ''' ColorFromRegistry: สำหรับแปลงข้อความ R:G:B เป็นสี
    ''' </summary>
    ''' <param name="keyValue">ค่าสี</param>
    ''' <returns> ค่าสี </returns>
    ''' <remarks></remarks>
    Public Shared Function ColorFromRegistry(ByVal keyValue As String) As Color
        Dim blue As Integer
        Dim green As Integer
        Dim red As Integer

        Dim colorString As String = keyValue
        ' Parses "R:G:B" text: "255:128:0" gives red 255, green 128 and blue 0. With no colon the
        ' colour is black, and with a single colon only red is read and green and blue are 0.
        Dim colonIndex As Integer = InStr(colorString, ":")
        If colonIndex > 0 Then
            red = CInt(Mid(colorString, 1, colonIndex - 1))
            colorString = Mid(colorString, colonIndex + 1)
            colonIndex = InStr(colorString, ":")
            If colonIndex > 0 Then
                green = CInt(Mid(colorString, 1, colonIndex - 1))
                blue = CInt(Mid(colorString, colonIndex + 1))
            Else
                green = 0
                blue = 0
            End If
        Else
            red = 0
            green = 0
            blue = 0
        End If
        ' Non-numeric parts make CInt throw earlier, and a component outside 0 to 255 makes
        ' Color.FromArgb throw an ArgumentException.
        Return Color.FromArgb(red, green, blue)
    End Function

    ''' <summary>
    ''' FontToDisplayString: 
    ''' </summary>
    ''' <param name="fnt">รูปแบบของ Font</param>
    ''' <returns>  รูปแบบของ Font </returns>
    ''' <remarks></remarks>
    Public Shared Function FontToDisplayString(ByVal fnt As Font) As String

        ' Produces the text FontFromRegistry reads back: a font of family F at 10.5 points, bold,
        ' gives "F, 10.5pt, 1". The style enum is concatenated as its number, and the size follows
        ' the current culture's number format.
        Dim strDisplayString As String = fnt.FontFamily.Name & ", " & fnt.Size & "pt, " & fnt.Style
        Return strDisplayString
    End Function
    Public Shared Function FontFromRegistry(ByVal strFont As String) As Font
        'Convert this : RegisterFunctionManagementForm ErrorMessageDataGridFont
        Dim strFamily, strTemp As String
        Dim fontSize As Single
        Dim style As FontStyle = FontStyle.Regular

        Dim pos As Integer
        Dim pos2 As Integer
        Dim pos3 As Integer
        ' Text without ", " is not parsed at all and yields a fixed default family at 14 points,
        ' regular.
        pos = InStr(strFont, ", ")

        If pos = 0 Then
            strFamily = "BrowalliaUPC"
            fontSize = 14
            style = FontStyle.Regular
        Else
            strFamily = Mid(strFont, 1, pos - 1)
            ' The size is read between ", " and "pt": in "F, 10.5pt, 3" that is characters 4 to 7,
            ' "10.5". Without "pt" the rest of the text is tried, and a non-numeric size falls
            ' back to 14.
            pos2 = InStr(pos + 1, strFont, "pt")
            If pos2 = 0 Then
                strTemp = Mid(strFont, pos + 2)
            Else
                strTemp = Mid(strFont, pos + 2, pos2 - pos - 2)
            End If

            If IsNumeric(strTemp) Then
                fontSize = CSng(strTemp)
            Else
                fontSize = 14
            End If

            ' Searching from pos + 1 skips the first comma and finds the one after the size; the
            ' trimmed text after it must be 0 to 3 for regular, bold, italic or bold italic. Other
            ' numbers keep the regular style set at the start.
            pos3 = InStr(pos + 1, strFont, ",")
            If pos3 = 0 Then
                style = FontStyle.Regular
            Else
                strTemp = Trim(Mid(strFont, pos3 + 1))
                If Not IsNumeric(strTemp) Then
                    style = FontStyle.Regular
                Else
                    Select Case CInt(strTemp)
                        Case 0
                            style = FontStyle.Regular
                        Case 1
                            style = FontStyle.Bold
                        Case 2
                            style = FontStyle.Italic
                        Case 3
                            style = FontStyle.Italic Or FontStyle.Bold
                        Case Else

                    End Select
                End If

            End If
        End If
        Return New Font(strFamily, fontSize, style)
    End Function

    ''' <summary>
    ''' ConvertHeightMilimeterToPixelForNewImage : สำหรับเปลี่ยนจาก milimeter ให้เป็น pixel
    ''' </summary>
    ''' <param name="currentImg">ขนาดของภาพ</param>
    ''' <param name="milimeterValue">ขนาด milimeter</param>
    ''' <returns>  ขนาดที่ต้องการ </returns>
    ''' <remarks></remarks>
    Public Shared Function ConvertHeightMilimeterToPixelForNewImage(ByVal currentImg As System.Drawing.Image, ByVal milimeterValue As Single) As Single

        ' Millimetres times dots per inch over 25.4 millimetres per inch: 25.4 mm at 96 dpi
        ' vertical resolution gives 96 pixels.
        Return CSng((milimeterValue * currentImg.VerticalResolution / 25.4))

    End Function

    Public Shared Function ConvertWidthMilimeterToPixelForNewImage(ByVal currentImg As System.Drawing.Image, ByVal milimeterValue As Single) As Single

        ' Same conversion as for height, using the horizontal resolution.
        Return CSng((milimeterValue * currentImg.HorizontalResolution / 25.4))

    End Function

    ''' <summary>
    ''' ConvertImageHeightFromPixelToMillimeter :  สำหรับเปลี่ยนจาก pixel ให้เป็น milimeter
    ''' </summary>
    ''' <param name="img">ขนาดของภาพ</param>
    ''' <returns> ขนาดที่ต้องการ</returns>
    ''' <remarks></remarks>
    Public Shared Function ConvertImageHeightFromPixelToMillimeter(ByVal img As System.Drawing.Image) As Single
        ' Inverse of the millimetre-to-pixel conversion: 96 pixels at 96 dpi vertical resolution
        ' gives 25.4 mm.
        Return CSng((img.Height * 25.4) / img.VerticalResolution)
    End Function

    Public Shared Function ConvertImageWidthFromPixelToMillimeter(ByVal img As System.Drawing.Image) As Single
        ' Uses width and horizontal resolution in the same way.
        Return CSng((img.Width * 25.4) / img.HorizontalResolution)
    End Function

    ''' <summary>
    ''' ConvertTimeToSecond: สำหรับเปลี่ยนจากเวลา เป็น วินาที
    ''' </summary>
    ''' <param name="t">เวลา</param>
    ''' <returns> จำนวนวินาที </returns>
    ''' <remarks></remarks>
    Public Shared Function ConvertTimeToSecond(ByVal t As DateTime) As Integer
        ' Seconds since midnight; the date and milliseconds are ignored: 01:02:03 gives 3723.
        Return t.Hour * 3600 + t.Minute * 60 + t.Second
    End Function

    Public Shared Function CompareBetween2TimeToTimeFormat(ByVal compareT1 As DateTime, ByVal compareWithT2 As DateTime) As String
        Dim sec1, sec2 As Integer
        Dim prefix As String

        sec1 = ConvertTimeToSecond(compareT1)
        sec2 = ConvertTimeToSecond(compareWithT2)

        ' The result is T2 minus T1 by time of day, so no day is added when midnight lies between
        ' them: T1 23:00 and T2 01:00 give -22:00:00.
        sec2 -= sec1
        If (sec2 < 0) Then
            prefix = "-"
        Else
            prefix = ""
        End If

        sec2 = Abs(sec2)
        Dim hour, minute, second As Integer
        ' The absolute difference is split into hours, minutes and seconds: T1 10:00:00 and T2
        ' 08:30:15 give -5385 seconds, which becomes 1 hour, 29 minutes and 45 seconds, written as
        ' "-01:29:45".
        hour = sec2 \ 3600
        sec2 -= (hour * 3600)
        minute = sec2 \ 60
        sec2 -= (minute * 60)
        second = sec2

        Dim strTime As String
        ' Both values lie within one day, so hours stay below 24 and each field is padded to two
        ' digits.
        If (hour < 10) Then
            strTime = "0" & CStr(hour)
        Else
            strTime = CStr(hour)
        End If
        strTime &= ":"
        If (minute < 10) Then
            strTime &= "0"
        End If
        strTime &= CStr(minute) & ":"
        If (second < 10) Then
            strTime &= "0"
        End If
        strTime &= CStr(second)

        Return prefix & strTime

    End Function

    ''' <summary>
    ''' RoundingPrice : สำหรับปัดเศษ
    ''' </summary>
    ''' <param name="dclPrice">ค่าเงิน</param>
    ''' <param name="roundingType">ประเภทการปัดเศษ</param>
    ''' <param name="upOrDown">ปัดขึ้น หรือ ปัดลง</param>
    ''' <param name="digitForRoundingDecimal"></param>
    ''' <returns>  จำนวนตัวเลข ที่ปัดเศษ </returns>
    ''' <remarks></remarks>
    Public Shared Function RoundingPrice(ByVal dclPrice As Decimal, ByVal roundingType As RoundType, ByVal upOrDown As RoundTo, ByVal digitForRoundingDecimal As Integer) As Decimal

        Dim dclFormatFactor, dclDecimal, dclResult As Decimal
        ' Rounds a price by the scheme in roundingType. floor, ceil and round are first mapped to
        ' roundTo1Decimal, roundTo2Decimal and roundTo4Decimal with rounding down. A RoundType
        ' with no Case below leaves dclResult at zero. For a negative price the fraction is
        ' negative, so each case ends in its last branch.
        If roundingType = RoundType.noRounding Then
            Return dclPrice
        End If
        If roundingType = RoundType.floor Then
            roundingType = RoundType.roundTo1Decimal
            upOrDown = RoundTo.RoundDown
        ElseIf roundingType = RoundType.ceil Then
            roundingType = RoundType.roundTo2Decimal
            upOrDown = RoundTo.RoundDown
        ElseIf roundingType = RoundType.round Then
            roundingType = RoundType.roundTo4Decimal
            upOrDown = RoundTo.RoundDown
        End If

        ' A nonzero digitForRoundingDecimal moves the rounding to another place: the price is
        ' divided by 10^digit, rounded, and multiplied back at the end. With digit 1 and
        ' roundTo1Decimal up, 123 becomes 12.3, then 13, then 130; with digit -1 and rounding
        ' down, 12.34 becomes 123.4, then 123, then 12.3.
        If digitForRoundingDecimal <> 0 Then
            dclFormatFactor = CDec(Math.Pow(10, digitForRoundingDecimal))
            dclPrice = dclPrice / dclFormatFactor
        End If

        Select Case roundingType
            ' Whole-number steps: up moves any fraction to the next whole (12.01 gives 13), down
            ' truncates (12.99 gives 12).
            Case RoundType.roundTo1Decimal
                If upOrDown = RoundTo.RoundUp Then
                    dclDecimal = dclPrice - Decimal.Truncate(dclPrice)
                    If dclDecimal > 0 Then
                        dclResult = Decimal.Truncate(dclPrice) + 1D
                    Else
                        dclResult = dclPrice
                    End If
                Else
                    'roundToDown
                    dclResult = Decimal.Truncate(dclPrice)
                End If

            ' Half steps: up gives 12.30 to 12.5 and 12.60 to 13, down gives 12.30 to 12 and 12.60
            ' to 12.5.
            Case RoundType.roundTo2Decimal
                dclDecimal = dclPrice - Decimal.Truncate(dclPrice)
                If upOrDown = RoundTo.RoundUp Then
                    If dclDecimal > 0.5 Then
                        dclResult = Decimal.Truncate(dclPrice) + 1D
                    ElseIf dclDecimal > 0 Then
                        dclResult = Decimal.Truncate(dclPrice) + 0.5
                    Else
                        dclResult = dclPrice
                    End If
                Else
                    'roundToDown
                    If dclDecimal >= 0.5 Then
                        dclResult = Decimal.Truncate(dclPrice) + 0.5
                    Else
                        dclResult = Decimal.Truncate(dclPrice)
                    End If
                End If

            ' Quarter steps: 12.60 goes up to 12.75 and down to 12.5; an exact quarter is kept
            ' either way.
            Case RoundType.roundTo4Decimal
                dclDecimal = dclPrice - Decimal.Truncate(dclPrice)
                If upOrDown = RoundTo.RoundUp Then
                    If dclDecimal > 0.75 Then
                        dclResult = Decimal.Truncate(dclPrice) + 1D
                    ElseIf dclDecimal > 0.5 Then
                        dclResult = Decimal.Truncate(dclPrice) + 0.75
                    ElseIf dclDecimal > 0.25 Then
                        dclResult = Decimal.Truncate(dclPrice) + 0.5
                    ElseIf dclDecimal > 0 Then
                        dclResult = Decimal.Truncate(dclPrice) + 0.25
                    Else
                        dclResult = dclPrice
                    End If
                Else
                    'roundToDown
                    If dclDecimal >= 0.75 Then
                        dclResult = Decimal.Truncate(dclPrice) + 0.75
                    ElseIf dclDecimal >= 0.5 Then
                        dclResult = Decimal.Truncate(dclPrice) + 0.5
                    ElseIf dclDecimal >= 0.25 Then
                        dclResult = Decimal.Truncate(dclPrice) + 0.25
                    Else
                        dclResult = Decimal.Truncate(dclPrice)
                    End If
                End If

            ' Nearest whole number with .5 going up: 12.5 gives 13 and 12.49 gives 12.
            Case RoundType.Round_To_Integer
                dclDecimal = dclPrice - Decimal.Truncate(dclPrice)
                If dclDecimal >= 0.5 Then
                    dclResult = Decimal.Truncate(dclPrice) + 1D
                Else
                    dclResult = Decimal.Truncate(dclPrice)
                End If

            ' Nearest half with the quarter points going up: 12.20 gives 12, 12.25 gives 12.5 and
            ' 12.75 gives 13.
            Case RoundType.Roun_To_3F
                dclDecimal = dclPrice - Decimal.Truncate(dclPrice)
                If dclDecimal >= 0.75 Then
                    dclResult = Decimal.Truncate(dclPrice) + 1D
                ElseIf dclDecimal >= 0.25 And dclDecimal < 0.75 Then
                    dclResult = Decimal.Truncate(dclPrice) + 0.5
                Else
                    dclResult = Decimal.Truncate(dclPrice)
                End If

            ' Nearest quarter, with ties at .375, .625 and .875 going up but .125 going down:
            ' 12.125 gives 12 and 12.13 gives 12.25.
            Case RoundType.Round_To_7_8
                dclDecimal = dclPrice - Decimal.Truncate(dclPrice)
                If dclDecimal >= 0.875 Then
                    dclResult = Decimal.Truncate(dclPrice) + 1D
                ElseIf dclDecimal >= 0.625 And dclDecimal < 0.875 Then
                    dclResult = Decimal.Truncate(dclPrice) + 0.75
                ElseIf dclDecimal >= 0.375 And dclDecimal < 0.625 Then
                    dclResult = Decimal.Truncate(dclPrice) + 0.5
                ElseIf dclDecimal > 0.125 And dclDecimal < 0.375 Then
                    dclResult = Decimal.Truncate(dclPrice) + 0.25
                Else
                    dclResult = Decimal.Truncate(dclPrice)
                End If

            ' Nearest whole number with .5 going down: 12.5 gives 12 and 12.51 gives 13.
            Case RoundType.Round_To_E
                dclDecimal = dclPrice - Decimal.Truncate(dclPrice)
                If dclDecimal > 0.5 Then
                    dclResult = Decimal.Truncate(dclPrice) + 1D
                Else
                    dclResult = Decimal.Truncate(dclPrice)
                End If

            ' Nearest half with ties going down: 12.25 gives 12 and 12.75 gives 12.5.
            Case RoundType.Round_To_E3
                dclDecimal = dclPrice - Decimal.Truncate(dclPrice)
                If dclDecimal > 0.75 Then
                    dclResult = Decimal.Truncate(dclPrice) + 1D
                ElseIf dclDecimal > 0.25 And dclDecimal <= 0.75 Then
                    dclResult = Decimal.Truncate(dclPrice) + 0.5
                Else
                    dclResult = Decimal.Truncate(dclPrice)
                End If

            ' Nearest quarter with every tie going down: 12.375 gives 12.25 and 12.875 gives
            ' 12.75.
            Case RoundType.Round_To_E4
                dclDecimal = dclPrice - Decimal.Truncate(dclPrice)
                If dclDecimal > 0.875 Then
                    dclResult = Decimal.Truncate(dclPrice) + 1D
                ElseIf dclDecimal > 0.625 And dclDecimal <= 0.875 Then
                    dclResult = Decimal.Truncate(dclPrice) + 0.75
                ElseIf dclDecimal > 0.375 And dclDecimal <= 0.625 Then
                    dclResult = Decimal.Truncate(dclPrice) + 0.5
                ElseIf dclDecimal > 0.125 And dclDecimal <= 0.375 Then
                    dclResult = Decimal.Truncate(dclPrice) + 0.25
                Else
                    dclResult = Decimal.Truncate(dclPrice)
                End If

            Case RoundType.Round_To_0_1
                ' Works in tenths: the price is multiplied by 10, the fraction of that is rounded,
                ' and the result divided by 10. Fractions from 0.8 go up a whole tenth, from 0.3
                ' below 0.8 to a half tenth, below 0.3 down: 12.38 gives 12.4, 12.34 gives 12.35
                ' and 12.32 gives 12.3.
                dclPrice = dclPrice * 10
                dclDecimal = dclPrice - Decimal.Truncate(dclPrice)
                If dclDecimal >= 0.8 Then
                    dclResult = Decimal.Truncate(dclPrice) + 1D
                ElseIf dclDecimal > 0.5 And dclDecimal < 0.8 Then
                    dclResult = Decimal.Truncate(dclPrice) + 0.5
                ElseIf dclDecimal >= 0.3 And dclDecimal <= 0.5 Then
                    dclResult = Decimal.Truncate(dclPrice) + 0.5
                ElseIf dclDecimal > 0 And dclDecimal < 0.3 Then
                    dclResult = Decimal.Truncate(dclPrice)
                Else
                    dclResult = Decimal.Truncate(dclPrice)
                End If
                dclResult = dclResult / 10
        End Select
        If digitForRoundingDecimal <> 0 Then
            dclResult = dclResult * dclFormatFactor
        End If
        Return dclResult

    End Function

    ''' <summary>
    ''' GetProductNameBySaleMode : สำหรับเปลี่ยนชื่อสินค้าที่อยู่ใน Mode ของสินค้านั้น
    ''' </summary>
    ''' <param name="productName">ชื่อของสินค้า</param>
    ''' <param name="saleMode">ID ของ Mode</param>
    ''' <param name="saleModeProperty">ข้อมูลของ Mode</param>
    ''' <param name="insertAfterWordWhenInsertAtFront">กำหนดตำแหน่งที่จะแทรกคำ</param>
    ''' <returns> ชื่อของสินค้าใน Mode ที่ถูกต้อง </returns>
    ''' <remarks></remarks>
    Public Shared Function GetProductNameBySaleMode(ByVal productName As String, ByVal saleMode As Integer, ByVal saleModeProperty As DataTable, ByVal insertAfterWordWhenInsertAtFront As String) As String
        Dim index, intPos, i As Integer
        Dim result, strTemp As String

        index = -1
        ' The first row whose SaleModeID equals saleMode is used; with no such row the name is
        ' returned unchanged.
        For i = 0 To saleModeProperty.Rows.Count - 1
            If saleModeProperty.Rows(i)("SaleModeID") = saleMode Then
                index = i
                Exit For
            End If
        Next

        If index = -1 Then
            Return productName
        End If

        result = productName

        ' A null PrefixText leaves the name as it is. A PositionPrefix of 0 puts the text in front
        ' and any other value appends it.
        If Not IsDBNull(saleModeProperty.Rows(index)("PrefixText")) Then
            If saleModeProperty.Rows(index)("PositionPrefix") = 0 Then
                If insertAfterWordWhenInsertAtFront = "" Then
                    'ใส่ด้านหน้าของชื่อสินค้า
                    result = saleModeProperty.Rows(index)("PrefixText") & result
                Else
                    strTemp = result
                    ' With an anchor word, the text goes right after its first occurrence: name
                    ' "Iced Tea", anchor "Iced" and prefix " XL" give "Iced XL Tea". Without the
                    ' anchor in the name the text goes in front.
                    intPos = InStr(strTemp, insertAfterWordWhenInsertAtFront)
                    If intPos <> 0 Then
                        'ใส่ text ต่อท้ายคำว่า insertAfterWordWhenInsertAtFront
                        strTemp = Mid(strTemp, 1, intPos + Len(insertAfterWordWhenInsertAtFront) - 1) & saleModeProperty.Rows(index)("PrefixText") & Mid(strTemp, intPos + Len(insertAfterWordWhenInsertAtFront))
                        result = strTemp
                    Else
                        'ใส่ด้านหน้าของชื่อสินค้า
                        result = saleModeProperty.Rows(index)("PrefixText") & result
                    End If
                End If
            Else
                'ใส่ด้านหลังของชื่อสินค้า
                result = result & saleModeProperty.Rows(index)("PrefixText")
            End If
        End If

        Return result
    End Function

    ''' <summary>
    ''' Applies the same prefix rules as GetProductNameBySaleMode to each row of an order table,
    ''' reading the prefix and the PositionPrefix column from that row. The rows are changed in
    ''' place.
    ''' </summary>
    Public Shared Sub SetProductNameBySaleMode(ByRef dtOrder As DataTable, ByVal productNameColumnName As String, ByVal prefixTextColumnName As String, ByVal insertAfterWordWhenInsertAtFront As String)
        Dim index, intPos As Integer
        Dim strTemp As String
        For index = 0 To dtOrder.Rows.Count - 1
            ' A null name is set to an empty string first so the concatenations below have text to
            ' work with.
            If IsDBNull(dtOrder.Rows(index)(productNameColumnName)) Then
                dtOrder.Rows(index)(productNameColumnName) = ""
            End If
            If Not IsDBNull(dtOrder.Rows(index)(prefixTextColumnName)) Then
                If dtOrder.Rows(index)("PositionPrefix") = 0 Then
                    If insertAfterWordWhenInsertAtFront = "" Then
                        'ใส่ด้านหน้าของชื่อสินค้า
                        dtOrder.Rows(index)(productNameColumnName) = dtOrder.Rows(index)(prefixTextColumnName) & dtOrder.Rows(index)(productNameColumnName)
                    Else
                        strTemp = dtOrder.Rows(index)(productNameColumnName)
                        intPos = InStr(strTemp, insertAfterWordWhenInsertAtFront)
                        If intPos <> 0 Then
                            'ใส่ text ต่อท้ายคำว่า insertAfterWordWhenInsertAtFront
                            strTemp = Mid(strTemp, 1, intPos + Len(insertAfterWordWhenInsertAtFront) - 1) & dtOrder.Rows(index)(prefixTextColumnName) & Mid(strTemp, intPos + Len(insertAfterWordWhenInsertAtFront))
                            dtOrder.Rows(index)(productNameColumnName) = strTemp
                        Else
                            'ใส่ด้านหน้าของชื่อสินค้า
                            dtOrder.Rows(index)(productNameColumnName) = dtOrder.Rows(index)(prefixTextColumnName) & dtOrder.Rows(index)(productNameColumnName)
                        End If
                    End If
                Else
                    'ใส่ด้านหลังของชื่อสินค้า
                    dtOrder.Rows(index)(productNameColumnName) = dtOrder.Rows(index)(productNameColumnName) & dtOrder.Rows(index)(prefixTextColumnName)
                End If
            End If
        Next
    End Sub

    Public Shared Sub SetProductNameBySaleMode(ByRef dtOrder As DataTable, ByVal productNameColumnName As String, ByVal prefixTextColumnName As String)
        ' An empty anchor word puts front-position prefixes at the very start of the name.
        SetProductNameBySaleMode(dtOrder, productNameColumnName, prefixTextColumnName, "")
    End Sub

    Public Shared Function CreateStringForPrintDepositDeliveryBarCode(ByVal closeComID As Integer, ByVal docType As Integer, ByVal receiptYear As String, ByVal receiptMonth As Integer, ByVal receiptID As Integer) As String
        Dim strBarCode As String
        ' Builds a 17-character code when each part fits its width: receiptID 6 digits, closeComID
        ' 3, year 4, docType 2, month 2. ID 42, computer 3, year YYYY, type 1 and month 7 give
        ' "000042" "003" YYYY "01" "07". A part longer than its width is kept whole and moves
        ' every later field, while GetDataFromStringForPrintDepositDeliveryBarCode reads fixed
        ' positions.
        strBarCode = receiptID
        Do While Len(strBarCode) < 6
            strBarCode = "0" & strBarCode
        Loop

        Dim strTemp As String
        strTemp = closeComID
        Do While Len(strTemp) < 3
            strTemp = "0" & strTemp
        Loop
        strBarCode = strBarCode & strTemp    'Append closeComID

        strTemp = receiptYear     'Append receiptYear
        Do While Len(strTemp) < 4
            strTemp = "0" & strTemp
        Loop
        strBarCode = strBarCode & strTemp

        strTemp = docType         'Append docType
        Do While Len(strTemp) < 2
            strTemp = "0" & strTemp
        Loop
        strBarCode = strBarCode & strTemp

        strTemp = receiptMonth    'Append receiptMonth
        Do While Len(strTemp) < 2
            strTemp = "0" & strTemp
        Loop
        strBarCode = strBarCode & strTemp

        Return strBarCode
    End Function


    Public Shared Function CreateStringForPrintBarCodeAtPrintbillDetail(ByVal transID As Integer, ByVal transComID As Integer) As String
        Dim strBarCode As String
        ' The transaction ID is padded to 6 digits and the computer ID to 4: 42 and 3 give
        ' "0000420003".
        strBarCode = transID
        Do While Len(strBarCode) < 6
            strBarCode = "0" & strBarCode
        Loop

        Dim strTemp As String
        strTemp = transComID
        Do While Len(strTemp) < 4
            strTemp = "0" & strTemp
        Loop
        strBarCode = strBarCode & strTemp    'Append transComID

        Return strBarCode
    End Function

    ' Check if the given barCodeString is in deposit and delivery barCodeString or not .
    ' - TRUE return if it is a deposit and delivery barCodeString format 
    ' - FALSE return if it is not (it should be just a normal string for a barCodeString) 
    Public Shared Function GetDataFromStringForPrintDepositDeliveryBarCode(ByVal barCodeString As String, ByRef closeComID As Integer, ByRef docType As Integer, ByRef receiptYear As String, ByRef receiptMonth As Integer, ByRef receiptID As Integer) As Boolean
        ' Any text of 17 or more characters is accepted and read at fixed positions: 1-6 receipt
        ' ID, 7-9 computer, 10-13 year, 14-15 type, 16-17 month; characters after 17 are ignored.
        ' A non-numeric field is set to 0 but does not turn the result to False.
        If Len(barCodeString) < 17 Then
            Return False
        End If

        Dim strTemp As String

        strTemp = Mid(barCodeString, 1, 6)   'Check receiptID
        If Not IsNumeric(strTemp) Then
            receiptID = 0
        Else
            receiptID = CInt(strTemp)
        End If

        strTemp = Mid(barCodeString, 7, 3)   'Check closeComID
        If Not IsNumeric(strTemp) Then
            closeComID = 0
        Else
            closeComID = CInt(strTemp)
        End If

        strTemp = Mid(barCodeString, 10, 4)   'Check receiptYear
        If Not IsNumeric(strTemp) Then
            receiptYear = 0
        Else
            ' The year goes through CInt before being stored in the String output, so leading
            ' zeros are lost: "0099" comes back as "99".
            receiptYear = CInt(strTemp)
        End If

        strTemp = Mid(barCodeString, 14, 2)   'Check docType
        If Not IsNumeric(strTemp) Then
            docType = 0
        Else
            docType = CInt(strTemp)
        End If

        strTemp = Mid(barCodeString, 16, 2)   'Check receiptMonth
        If Not IsNumeric(strTemp) Then
            receiptMonth = 0
        Else
            receiptMonth = CInt(strTemp)
        End If

        Return True

    End Function

    ''' <summary>
    '''  ReturnpRoMiSeEnCryptString : สำหรับต่อ CheckSum 3 หลักท้ายข้อความ
    ''' </summary>
    ''' <param name="originalText"> ข้อความที่ต้องการเข้ารหัส</param>
    ''' <returns> ข้อความที่ต่อ CheckSum แล้ว </returns>
    ''' <remarks></remarks>
    Public Shared Function ReturnpRoMiSeEnCryptString(ByVal originalText As String) As String
        Dim strChecksum As String
        ' Appends a three-digit checksum to the text, which itself stays unchanged. A longer
        ' checksum keeps its first three digits and a shorter one is padded with zeros on the
        ' right: the empty string has checksum 9 and becomes "900".
        strChecksum = GeneratepRoMiSeCheckSum(originalText)
        Dim intLen As Integer
        intLen = Len(strChecksum)
        If intLen <> 3 Then
            If intLen > 3 Then
                strChecksum = Mid(strChecksum, 1, 3)
            ElseIf intLen < 3 Then
                Do While Len(strChecksum) < 3
                    strChecksum = strChecksum & "0"
                Loop
            End If
        End If
        Return originalText & strChecksum
    End Function
    ''' <summary>
    ''' IsValidpRoMiSeEnCryptString : ตรวจสอบ CheckSum และแยกข้อความเดิม
    ''' </summary>
    ''' <param name="encryptText">ข้อความที่ต่อ CheckSum แล้ว</param>
    ''' <param name="originalText">ข้อความเดิม</param>
    ''' <returns> True ถ้า CheckSum ถูกต้อง ถ้าไม่ถูกต้องจะคืน False และ originalText เป็นค่าว่าง</returns>
    ''' <remarks></remarks>
    Public Shared Function IsValidpRoMiSeEnCryptString(ByVal encryptText As String, ByRef originalText As String) As Boolean
        ' Three characters or fewer cannot hold text plus checksum, so even "900", which
        ' ReturnpRoMiSeEnCryptString makes from an empty string, is rejected.
        If Len(encryptText) <= 3 Then
            originalText = ""
            Return False
        End If

        Dim strChecksumOriginalText As String
        Dim strChecksumEncrypted As String

        ' The last three characters are the checksum and the rest the original text; they are
        ' split before validation so originalText can be cleared on every failure path.
        strChecksumEncrypted = Mid(encryptText, Len(encryptText) - 2)
        originalText = Mid(encryptText, 1, Len(encryptText) - 3)
        If Not IsNumeric(strChecksumEncrypted) Then
            originalText = ""
            Return False
        End If

        ' The checksum is recomputed and cut or padded exactly as in ReturnpRoMiSeEnCryptString,
        ' and the two are compared as strings: "A213" is valid and returns "A".
        strChecksumOriginalText = GeneratepRoMiSeCheckSum(originalText)

        Dim intLength As Integer
        intLength = Len(strChecksumOriginalText)
        If intLength <> 3 Then
            If intLength > 3 Then
                strChecksumOriginalText = Mid(strChecksumOriginalText, 1, 3)
            ElseIf intLength < 3 Then
                Do While Len(strChecksumOriginalText) < 3
                    strChecksumOriginalText = strChecksumOriginalText & "0"
                Loop
            End If
        End If

        If strChecksumEncrypted = strChecksumOriginalText Then
            Return True
        Else
            originalText = ""
            Return False
        End If


    End Function
    ''' <summary>
    ''' GeneratepRoMiSeCheckSum : สำหรับ กำเนิด CheckSum  โดยจะ ใช้ Algorithm : Val_Ascii_Char_n + 1
    ''' </summary>
    ''' <param name="originalText">Text ที่กำหนดมา</param>
    ''' <returns>CheckSum ที่กำเนิดมา</returns>
    ''' <remarks></remarks>
    Private Shared Function GeneratepRoMiSeCheckSum(ByVal originalText As String) As Integer

        Dim index As Integer
        Dim intCheckSum, intCharSum As Integer
        Dim strCharSum As String
        strCharSum = ""
        ' Each character's Asc code plus 1 is appended as decimal text: "A" has code 65 and adds
        ' "66".
        For index = 0 To originalText.Length - 1
            strCharSum = strCharSum & CStr(Asc(originalText.Chars(index)) + 1)
        Next

        ' The decimal digits of that text are summed: "66" gives 12.
        For index = 0 To strCharSum.Length - 1
            intCharSum = intCharSum + Val(strCharSum.Chars(index))
        Next

        ' Digit sum times 222 over 13, truncated, plus 9: 12 gives 2664 / 13 = 204.9, so 204 + 9 =
        ' 213. Sums of 5 or less give one or two digits and sums of 59 or more give four or more,
        ' which the callers pad or cut to three.
        intCheckSum = CInt(Decimal.Truncate(intCharSum * 222 / 13) + 9)

        Return intCheckSum

    End Function

    ''' <summary>
    ''' SetBarCodeReadingSettingData: สำหรับรูปแบบของ bar code
    ''' </summary>
    ''' <param name="dtBarCodeSetting">ข้อมูลการตั้งค่า bar code</param>
    ''' <returns> ค่าการอ่าน bar code </returns>
    ''' <remarks></remarks>
    Public Shared Function SetBarCodeReadingSettingData(ByVal dtBarCodeSetting As DataTable) As MaterialBarCodeReadingSetting
        ' Only the first row is read. With no rows the code start position is -1, which makes
        ' MaterialParsingToCodeAmountAndPrice return False.
        If dtBarCodeSetting.Rows.Count = 0 Then
            Return MaterialBarCodeReadingSetting.NewBarCodeReadingSetting(-1, -1, 0, 0, 0, 0, 0, 0, False)
        Else
            Return MaterialBarCodeReadingSetting.NewBarCodeReadingSetting(CInt(dtBarCodeSetting.Rows(0)("MaterialCodeStartPosition")), _
                                                        CInt(dtBarCodeSetting.Rows(0)("MaterialCodeNoDigit")), _
                                                        CInt(dtBarCodeSetting.Rows(0)("AmountStartPosition")), _
                                                        CInt(dtBarCodeSetting.Rows(0)("AmountNoDigit")), _
                                                        CInt(dtBarCodeSetting.Rows(0)("NoDecimalForAmount")), _
                                                        CInt(dtBarCodeSetting.Rows(0)("PriceStartPosition")), _
                                                        CInt(dtBarCodeSetting.Rows(0)("PriceNoDigit")), _
                                                        CInt(dtBarCodeSetting.Rows(0)("NoDecimalForPrice")), _
                                                        CInt(dtBarCodeSetting.Rows(0)("IsTotalPriceInCode")))
        End If

    End Function

    '----------Start Material Barcode Analyzing------------------

    ''' <summary>
    ''' MaterialParsingToCodeAmountAndPrice: สำหรับแยกรหัส จำนวน และราคาของ material จาก bar code
    ''' </summary>
    ''' <param name="barCodeReadingSetting">การตั้งค่าการอ่าน bar code</param>
    ''' <param name="inputBarCode">bar code ที่นำเข้า</param>
    ''' <param name="outputCode">รหัสที่อ่านได้</param>
    ''' <param name="outputAmount">จำนวนที่อ่านได้</param>
    ''' <param name="outputPricePerUnit">ราคาต่อหน่วยที่อ่านได้</param>
    ''' <returns>False ถ้าไม่ได้กำหนดตำแหน่งรหัส มิฉะนั้น True</returns>
    ''' <remarks></remarks>
    Public Shared Function MaterialParsingToCodeAmountAndPrice(ByVal barCodeReadingSetting As MaterialBarCodeReadingSetting, ByVal inputBarCode As String, ByRef outputCode As String, ByRef outputAmount As Decimal, ByRef outputPricePerUnit As Decimal) As Boolean

        ' Outputs are cleared first, so every return leaves them defined even when parsing stops
        ' early.
        outputCode = ""
        outputAmount = 0
        outputPricePerUnit = 0      'Clear output values

        If barCodeReadingSetting.CodeStartPosition = -1 Then
            outputCode = ""
            Return False
        End If

        ' A code start beyond the end of the barcode gives an empty code; amount and price are
        ' still read.
        If barCodeReadingSetting.CodeStartPosition > Len(inputBarCode) Then
            outputCode = ""
        Else
            outputCode = Mid(inputBarCode, barCodeReadingSetting.CodeStartPosition, barCodeReadingSetting.CodeNoDigit)
        End If

        outputCode = Trim(outputCode)
        ' Example settings: code at 1 for 5, amount at 6 for 4 with 3 decimals, price at 10 for 5
        ' with 2 decimals. Barcode "ABCDE015001250" then gives code "ABCDE", amount 0.150 and
        ' price 12.50.
        outputAmount = GetDecimalValueFromInputString(inputBarCode, barCodeReadingSetting.AmountStartPosition, barCodeReadingSetting.AmountNoDigit, barCodeReadingSetting.NoDecimalForAmount)
        outputPricePerUnit = GetDecimalValueFromInputString(inputBarCode, barCodeReadingSetting.PriceStartPosition, barCodeReadingSetting.PriceNoDigit, barCodeReadingSetting.NoDecimalForPrice)

        If barCodeReadingSetting.IsTotalPriceInCode Then
            If outputAmount = 0 Then
                outputPricePerUnit = 0
            Else
                ' When the barcode carries the total price, it is divided by the amount to get a
                ' unit price: 12.50 / 0.150 gives 83.33...; a zero amount gives a zero price
                ' instead of dividing.
                outputPricePerUnit = outputPricePerUnit / outputAmount      'Calculate PricePerUnit If the total price is stored in code 
            End If
        End If

        Return True

    End Function

    ''' <summary>
    '''Get Deciaml Value From Input String : ได้ ค่า Decimal จากค่า String ที่ นำเข้า
    ''' </summary>
    ''' <param name="inputBarCode">รูปแบบของ Bar Code ที่ นำเข้า</param>
    ''' <param name="startPos">รูปแบบของตำแหน่งเริ่มต้น</param>
    ''' <param name="noDigit">รูปแบบของ Digit</param>
    ''' <param name="noDecimalPosition">รูปแบบของ DecimalPosition</param>
    ''' <returns>  ค่าของ Decimal ที่ได้ จากการนำเข้า </returns>
    ''' <remarks></remarks>
    Private Shared Function GetDecimalValueFromInputString(ByVal inputBarCode As String, ByVal startPos As Integer, ByVal noDigit As Integer, ByVal noDecimalPosition As Integer) As Decimal

        Dim dclResult As Decimal
        dclResult = 0

        ' A start position of 0 or less means the value is not in the barcode and reads as 0.
        If startPos <= 0 Then
            Return dclResult
        End If

        Dim decimalString, integerString, strTemp As String

        'Get the string that use for integer and decimal value
        If startPos <= Len(inputBarCode) Then
            strTemp = Mid(inputBarCode, startPos, noDigit)   'Substring for number string
        Else
            strTemp = ""
        End If

        ' A barcode that ends early is padded with zeros on the right, so missing trailing digits
        ' count as zeros: "12" read as 4 digits with 2 decimals becomes "1200", which is 12.00.
        Do While Len(strTemp) < noDigit
            strTemp = strTemp & "0"
        Loop


        If noDecimalPosition <= 0 Then
            integerString = strTemp
            decimalString = ""
        Else
            ' The last noDecimalPosition digits become the fraction: "0150" with 3 decimals splits
            ' into "0" and "150", which is 0.150. When the field has no more digits than decimal
            ' places, all of it is fraction.
            If Len(strTemp) > noDecimalPosition Then
                integerString = Mid(strTemp, 1, Len(strTemp) - noDecimalPosition)
                decimalString = Mid(strTemp, Len(strTemp) - noDecimalPosition + 1)
            Else
                integerString = ""
                decimalString = strTemp
            End If
        End If

        'Formatting the decimal and integer string
        If Not IsNumeric(integerString) Then
            integerString = "0"
        End If
        If Not IsNumeric(decimalString) Then
            decimalString = "0"
        End If

        strTemp = integerString & "." & decimalString
        dclResult = CDec(strTemp)        'Convert into Decimal local Ex value 123.56
        Return dclResult

    End Function

    '----------End Material Barcode Analyzing------------------

    Public Shared Sub InsertKeyPadTextIntoTextBox(ByRef txtTarget As TextBox, ByVal insertText As String)
        ' Calls the main overload with no limit on repeating the inserted text.
        InsertKeyPadTextIntoTextBox(txtTarget, insertText, False)
    End Sub

    Public Shared Sub InsertKeyPadTextIntoTextBox(ByRef txtTarget As TextBox, ByVal insertText As String, ByVal isOnlyOneInTextBox As Boolean)
        ' With isOnlyOneInTextBox set, text already present is not inserted again, for a character
        ' that may appear only once in the box.
        If isOnlyOneInTextBox Then
            If InStr(txtTarget.Text, insertText) <> 0 Then
                Return
            End If
        End If
        Dim intCurrentLength As Integer
        intCurrentLength = Len(txtTarget.Text)
        ' Setting SelectedText inserts at the caret or replaces the current selection. Below
        ' MaxLength it always inserts; at MaxLength it only replaces a selection, so a full box
        ' without a selection stays unchanged.
        If intCurrentLength < txtTarget.MaxLength Then
            txtTarget.SelectedText = insertText
        ElseIf intCurrentLength = txtTarget.MaxLength Then
            If txtTarget.SelectedText <> "" Then
                txtTarget.SelectedText = insertText
            End If
        End If
    End Sub

    ''' <summary>
    ''' SetStaffTextBarCodeReadingSettingData() : สำหรับการตั้งค่าการอ่านรหัสพนักงาน
    ''' </summary>
    ''' <param name="dtStaffTextBarCodeSetting">การตั้งค่าการทำงานของ Staff</param>
    ''' <returns> ค่าการอ่านรหัสพนักงาน (ค่าเริ่มต้นถ้าไม่มีข้อมูลใน DataTable) </returns>
    ''' <remarks></remarks>
    Public Shared Function SetStaffTextBarCodeReadingSettingData(ByVal dtStaffTextBarCodeSetting As DataTable) As StaffTextBarCodeReadingSetting
        If dtStaffTextBarCodeSetting.Rows.Count = 0 Then
            ' With no settings row, the reading type is by position and the positions are -1, so the
            ' by-position types return the whole text as the user name.
            Return StaffTextBarCodeReadingSetting.NewStaffTextReadingSetting(StaffTextBarCodeReadingSetting.StaffReadingType.NameAndPasswordByPos, -1, -1, 0, 0, "", False)
        Else
            ' A null delimiter is written back into the caller's table as an empty string before
            ' CStr reads it; an empty delimiter makes the delimiter reading types return the whole
            ' text as the user name.
            If IsDBNull(dtStaffTextBarCodeSetting.Rows(0)("TextDelimiter")) Then
                dtStaffTextBarCodeSetting.Rows(0)("TextDelimiter") = ""
            End If
            Return StaffTextBarCodeReadingSetting.NewStaffTextReadingSetting(CInt(dtStaffTextBarCodeSetting.Rows(0)("ReadTextTypeID")), _
                                                        CInt(dtStaffTextBarCodeSetting.Rows(0)("UserCodeStartPosition")), _
                                                        CInt(dtStaffTextBarCodeSetting.Rows(0)("UserCodeNoDigit")), _
                                                        CInt(dtStaffTextBarCodeSetting.Rows(0)("PasswordStartPosition")), _
                                                        CInt(dtStaffTextBarCodeSetting.Rows(0)("PasswordNoDigit")), _
                                                        CStr(dtStaffTextBarCodeSetting.Rows(0)("TextDelimiter")), _
                                                        CInt(dtStaffTextBarCodeSetting.Rows(0)("UserNameUsePasswordChar")))
        End If

    End Function

    Public Shared Sub ExtractStaffUserNamePasswordTextFromReadingSetting(ByVal strText As String, ByVal userNameTextReading As StaffTextBarCodeReadingSetting, ByRef userName As String, ByRef password As String)
        ' Uses the same text as both the card-reader text and the full input text.
        ExtractStaffUserNamePasswordTextFromReadingSetting(strText, strText, userNameTextReading, userName, password)
    End Sub

    Public Shared Sub ExtractStaffUserNamePasswordTextFromReadingSetting(ByVal strTextReadFromMagnetic As String, ByVal strAllTextFromInput As String, ByVal userNameTextReading As StaffTextBarCodeReadingSetting, ByRef userName As String, ByRef password As String)
        Dim index As Integer
        Dim strText As String

        ' The reading types whose names end in WithOrginalText read from the full input text; all
        ' others read from the text the card reader extracted.
        Select Case userNameTextReading.ReadingType
            Case StaffTextBarCodeReadingSetting.StaffReadingType.NameAndPasswordUseDelimieterWithOrginalText, _
            StaffTextBarCodeReadingSetting.StaffReadingType.NameAndPasswordByPosWithOrginalText
                strText = strAllTextFromInput
            Case Else
                strText = strTextReadFromMagnetic
        End Select

        ' Reading types matched by neither case leave userName and password as the caller passed
        ' them.
        Select Case userNameTextReading.ReadingType
            Case StaffTextBarCodeReadingSetting.StaffReadingType.NameAndPasswordUseDelimieterWithOrginalText, StaffTextBarCodeReadingSetting.StaffReadingType.NameAndPasswordUseDelimiter
                If userNameTextReading.TextDelimiter = "" Then
                    userName = strText
                    password = ""
                Else
                    ' Splits at the first delimiter: "U01#1234" with "#" gives user "U01" and
                    ' password "1234"; text without the delimiter is all user name and the
                    ' password is empty.
                    index = InStr(strText, userNameTextReading.TextDelimiter)
                    If index = 0 Then
                        userName = strText
                        password = ""
                    Else
                        userName = Mid(strText, 1, index - 1)
                        password = Mid(strText, index + Len(userNameTextReading.TextDelimiter))
                    End If
                End If
            Case StaffTextBarCodeReadingSetting.StaffReadingType.NameAndPasswordByPosWithOrginalText, StaffTextBarCodeReadingSetting.StaffReadingType.NameAndPasswordByPos
                ' A start of -1 for either field means positions are not configured, so the whole
                ' text is the user name, as with the default setting built when no settings row
                ' exists.
                If userNameTextReading.CodeStartPosition = -1 Or userNameTextReading.PasswordStartPosition = -1 Then
                    userName = strText
                    password = ""
                    Return
                End If

                If userNameTextReading.CodeStartPosition > Len(strText) Then
                    userName = ""
                Else
                    ' Fields are cut at fixed positions: with the user at 1 for 4 and the password
                    ' at 5 for 4, "U0011234" gives "U001" and "1234". A start beyond the text
                    ' gives an empty value.
                    userName = Mid(strText, userNameTextReading.CodeStartPosition, userNameTextReading.CodeNoDigit)
                End If

                If userNameTextReading.PasswordStartPosition > Len(strText) Then
                    password = ""
                Else
                    password = Mid(strText, userNameTextReading.PasswordStartPosition, userNameTextReading.PasswordNoDigit)
                End If
        End Select

    End Sub

    ''' <summary>
    ''' HasFieldInDataTable() : สำหรับการค้นหา Field ใน Table
    ''' </summary>
    ''' <param name="dtField">table ที่ใช้ในการค้นหา</param>
    ''' <param name="fieldName">ชื่อ Field ที่ใช้ในการค้นหา</param>
    ''' <returns> True ถ้าพบ Field มิฉะนั้น False </returns>
    ''' <remarks></remarks>
    Public Shared Function HasFieldInDataTable(ByVal dtField As DataTable, ByVal fieldName As String) As Boolean
        Dim dr() As DataRow
        ' DataTable.Select takes a filter expression, so single quotes in the name are doubled to
        ' keep the string literal intact. The table must have a column named "Field".
        dr = dtField.Select("Field = '" & Replace(fieldName, "'", "''") & "'")
        If dr.Length > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Shared Function HasFieldInDataTableSQLServer(ByVal dtField As DataTable, ByVal fieldName As String) As Boolean
        Dim dr() As DataRow
        ' Same lookup as HasFieldInDataTable against a column named "Column_Name".
        dr = dtField.Select("Column_Name = '" & Replace(fieldName, "'", "''") & "'")
        If dr.Length > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Shared Function CreateTransKeyForSyncLog(ByVal transID As Integer, ByVal transComID As Integer) As String
        ' Joins the two IDs with a colon: 42 and 3 give "42:3".
        Return transID & ":" & transComID
    End Function

    ''' <summary>
    ''' JSon_ReturnDateTimeFromString: แปลง String เป็น DateTime (วันที่ 1900-01-01 จะได้ DateTime.MinValue)
    ''' </summary>
    ''' <param name="datetimeString"></param>
    ''' <returns> DateTime ที่แปลงได้ หรือ DateTime.MinValue ถ้าไม่ใช่วันที่ </returns>
    ''' <remarks></remarks>
    Public Shared Function JSon_ReturnDateTimeFromString(ByVal datetimeString As String) As DateTime
        ' Text that is not a date gives DateTime.MinValue. The fixed sentinel date built in the
        ' code is also turned into MinValue, matching JSon_ReturnStringFromDateTime, which writes
        ' MinValue as that sentinel. Only the sentinel at midnight matches, because the comparison
        ' includes the time.
        If IsDate(datetimeString) Then
            Dim dt As DateTime
            Dim ci As CultureInfo
            ci = CultureInfo.InvariantCulture
            dt = Convert.ToDateTime(datetimeString, ci)
            If dt = New Date(1900, 1, 1) Then
                dt = DateTime.MinValue
            End If
            Return dt
        Else
            Return DateTime.MinValue
        End If
    End Function

    ''' <summary>
    ''' JSon_ReturnStringFromDateTime: แปลง DateTime เป็น String รูปแบบ yyyy-MM-dd HH:mm:ss (DateTime.MinValue จะได้ 1900-01-01)
    ''' </summary>
    ''' <param name="dDateTime"></param>
    ''' <returns> String ของวันเวลา </returns>
    ''' <remarks></remarks>
    Public Shared Function JSon_ReturnStringFromDateTime(ByVal dDateTime As DateTime) As String
        ' MinValue is written as the sentinel date, which JSon_ReturnDateTimeFromString turns back
        ' into MinValue; the invariant culture keeps the Gregorian calendar and fixed separators.
        If dDateTime = DateTime.MinValue Then
            dDateTime = New Date(1900, 1, 1)
        End If

        Dim ci As CultureInfo
        ci = CultureInfo.InvariantCulture
        Return dDateTime.ToString("yyyy-MM-dd HH:mm:ss", ci)
    End Function

    Public Shared Sub CalculateAgeFromBirthDay(ByVal currentDate As DateTime, ByVal birthDayDate As DateTime, ByRef ageYear As Integer, ByRef ageMonth As Integer, ByRef ageDay As Integer)
        ageYear = 0
        ageMonth = 0
        ageDay = 0
        ' DateDiff by year counts calendar-year boundaries crossed, so one is taken off when this
        ' year's anniversary is still after the current date.
        ageYear = CInt(DateDiff(DateInterval.Year, birthDayDate, currentDate))
        Dim compareDate As DateTime
        compareDate = birthDayDate.AddYears(ageYear)

        If compareDate > currentDate Then
            ageYear = ageYear - 1
        End If

        compareDate = birthDayDate.AddYears(ageYear)
        ' Months are counted the same way from the last anniversary and reduced when adding them
        ' overshoots. A birthday on the 20th with a current date on the 10th, three calendar
        ' months after the anniversary, gives 3 months reduced to 2.
        ageMonth = CInt(DateDiff(DateInterval.Month, compareDate, currentDate))
        If ageMonth < 0 Then
            ageMonth = 0
        End If
        compareDate = compareDate.AddMonths(ageMonth)
        If compareDate > currentDate Then
            ageMonth = ageMonth - 1
        End If

        compareDate = birthDayDate.AddYears(ageYear).AddMonths(ageMonth)
        ' Days are counted from the last whole month mark to the current date; AddMonths moves a
        ' day past the end of a shorter month back to that month's last day.
        ageDay = CInt(DateDiff(DateInterval.Day, compareDate, currentDate))
    End Sub

End Class
