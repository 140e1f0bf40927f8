''' <summary>
''' Builds a numeric code from a project ID, a four-digit shop code, the sale month, the Thai
''' Buddhist-era year, the receipt number, a bill-type digit and the sale mode, all taken from a
''' transaction row, then shortens it to base 36. CreateQRSurveyFullLoopUniquePath joins these
''' fields as text and passes the result to ConvertIntValueToBase as a Decimal.
''' </summary>
Public Class QRSurvey_FullLoopFunction
    Shared Function CreateQRSurveyFullLoopUniquePath(ByVal shopCodeForCreateQRSurvey As String, ByVal projectID As String, ByVal rTransDetail As DataRow) As String
        Dim newString As String
        newString = projectID
        Dim strShopCode As String
        strShopCode = shopCodeForCreateQRSurvey

        ' ตัดเอาเฉพาะ  4 digit แรกสุด และ ให้เป็น  ในรูปแบบ ‘0xxx’ จะใช้ การตัดค่าของตัวแปร shopcode ดังนี้

        If (Not IsNumeric(strShopCode)) Then
            ' A non-numeric shop code becomes "0" and is later padded to "0000"; a longer numeric
            ' code keeps only its first four characters.
            strShopCode = "0"
        ElseIf (Len(strShopCode) > 4) Then
            strShopCode = Mid(strShopCode, 1, 4)
        End If

        While (Len(strShopCode) < 4)
            strShopCode = "0" + strShopCode
        End While

        newString = newString + strShopCode

        ' ปี ค.ศ. ทำการ +543 เพื่อเป็น พ.ศ.

        Dim nYear As Integer

        Dim SaleDate As Date
        SaleDate = rTransDetail("SaleDate")

        Dim newSTR As String
        newSTR = SaleDate.Month
        If (newSTR.Length = 1) Then
            newSTR = "0" + newSTR
        End If

        newString = newString + newSTR

        ' Adding 543 turns the Gregorian year into the Buddhist-era year, for example 2024 becomes
        ' 2567.
        nYear = SaleDate.Year + 543
        newSTR = nYear
        While newSTR.Length < 4
            newSTR = "0" + newSTR
        End While

        newString = newString + newSTR

        newSTR = rTransDetail("ReceiptID")
        ' ReceiptID is padded to at least six digits, but a longer ID is kept whole, so this
        ' field's width can vary.
        While newSTR.Length < 6
            newSTR = "0" + newSTR
        End While
        newString = newString + newSTR

        'ใส่ ตัวแทน ว่าบิลนี้เป็นการขายปกติ
        '   1 ถ้าเป็นบิลรับสมัคร หรือ ต่ออายุสมาชิก แต่ถ้าเป็นการขายปกติใส่ ตัวเลข 2 

        If (rTransDetail("MemberDiscountID") <> 0) Then
            newSTR = "1"
        Else
            newSTR = "2"
        End If

        newString = newString + newSTR

        newSTR = rTransDetail("SaleMode")

        newString = newString + newSTR

        ' If the joined string is not numeric, the function returns an empty string instead of a
        ' code.
        If (IsNumeric(newString) = False) Then
            newString = ""
        Else

            newString = ConvertIntValueToBase(Convert.ToDecimal(newString), 36)

        End If

        Return newString

    End Function
    Public Shared Function ConvertIntValueToBase(ByVal value As Decimal, ByVal base As Integer) As String
        Dim chars As String = "0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZ"

        If (base < 2) Or (base > chars.Length) Then
            Return ""
        End If

        Dim strResult As String = ""
        Dim remainder As Integer

        ' Each pass takes value Mod base as the next digit from the right. For 75 in base 36, the
        ' remainder 3 leaves value 2, which gives "23".
        While (value >= base)
            remainder = Convert.ToInt32(value Mod base)
            strResult = chars.Substring(remainder, 1) + strResult
            value -= remainder
            value = value / base
        End While

        If (value > 0) Then
            strResult = chars.Substring(Convert.ToInt32(value), 1) + strResult
        End If

        ' An input of zero adds no digits in either step, so "0" is returned.
        If (String.IsNullOrEmpty(strResult)) Then
            strResult = "0"
        End If

        remainder = Nothing
        chars = Nothing

        Return strResult
    End Function
End Class
