''' <summary>
''' Setting types that pRoMiSeUtil reads. Global keeps the namespace out of the root namespace, so
''' that Imports POSTypeClass finds it.
''' </summary>
Namespace Global.POSTypeClass

    Public Enum RoundType
        noRounding
        floor
        ceil
        round
        roundTo1Decimal
        roundTo2Decimal
        roundTo4Decimal
        Round_To_Integer
        Roun_To_3F
        Round_To_7_8
        Round_To_E
        Round_To_E3
        Round_To_E4
        Round_To_0_1
    End Enum

    Public Enum RoundTo
        RoundUp
        RoundDown
    End Enum

    ''' <summary>
    ''' How to read the data out of a magnetic card swipe. The caller creates it and fills it in.
    ''' </summary>
    Public Class MagneticReaderProperty
        Public Enum MagneticReadingType
            ByPosition
            BackWard
            ByDelimiter
        End Enum

        Public TrackDelimiter As String = ""
        Public EndDataDelimiter As String = ""
        Public DataTrackNo As Integer
        Public StartPosition As Integer
        Public EndPosition As Integer
        Public PositionFromBack As Integer
        Public ReadingType As MagneticReadingType
    End Class

    ''' <summary>
    ''' Where the material code, amount and price stand in a material barcode. Positions are
    ''' 1-based, and a code start of -1 means no setting.
    ''' </summary>
    Public Class MaterialBarCodeReadingSetting
        Public CodeStartPosition As Integer
        Public CodeNoDigit As Integer
        Public AmountStartPosition As Integer
        Public AmountNoDigit As Integer
        Public NoDecimalForAmount As Integer
        Public PriceStartPosition As Integer
        Public PriceNoDigit As Integer
        Public NoDecimalForPrice As Integer
        Public IsTotalPriceInCode As Boolean

        Public Shared Function NewBarCodeReadingSetting(ByVal codeStartPosition As Integer, ByVal codeNoDigit As Integer, ByVal amountStartPosition As Integer, ByVal amountNoDigit As Integer, ByVal noDecimalForAmount As Integer, ByVal priceStartPosition As Integer, ByVal priceNoDigit As Integer, ByVal noDecimalForPrice As Integer, ByVal isTotalPriceInCode As Boolean) As MaterialBarCodeReadingSetting
            Dim setting As New MaterialBarCodeReadingSetting
            setting.CodeStartPosition = codeStartPosition
            setting.CodeNoDigit = codeNoDigit
            setting.AmountStartPosition = amountStartPosition
            setting.AmountNoDigit = amountNoDigit
            setting.NoDecimalForAmount = noDecimalForAmount
            setting.PriceStartPosition = priceStartPosition
            setting.PriceNoDigit = priceNoDigit
            setting.NoDecimalForPrice = noDecimalForPrice
            setting.IsTotalPriceInCode = isTotalPriceInCode
            Return setting
        End Function
    End Class

    ''' <summary>
    ''' How to read a staff user name and password from a card or barcode. Positions are 1-based,
    ''' and -1 means the whole text is the user name.
    ''' </summary>
    Public Class StaffTextBarCodeReadingSetting
        Public Enum StaffReadingType
            NameAndPasswordByPos
            NameAndPasswordUseDelimiter
            NameAndPasswordByPosWithOrginalText
            NameAndPasswordUseDelimieterWithOrginalText
        End Enum

        Public ReadingType As StaffReadingType
        Public CodeStartPosition As Integer
        Public CodeNoDigit As Integer
        Public PasswordStartPosition As Integer
        Public PasswordNoDigit As Integer
        Public TextDelimiter As String
        Public UserNameUsePasswordChar As Boolean

        Public Shared Function NewStaffTextReadingSetting(ByVal readingType As StaffReadingType, ByVal codeStartPosition As Integer, ByVal codeNoDigit As Integer, ByVal passwordStartPosition As Integer, ByVal passwordNoDigit As Integer, ByVal textDelimiter As String, ByVal userNameUsePasswordChar As Boolean) As StaffTextBarCodeReadingSetting
            Dim setting As New StaffTextBarCodeReadingSetting
            setting.ReadingType = readingType
            setting.CodeStartPosition = codeStartPosition
            setting.CodeNoDigit = codeNoDigit
            setting.PasswordStartPosition = passwordStartPosition
            setting.PasswordNoDigit = passwordNoDigit
            setting.TextDelimiter = textDelimiter
            setting.UserNameUsePasswordChar = userNameUsePasswordChar
            Return setting
        End Function
    End Class

End Namespace
