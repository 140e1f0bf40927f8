''' <summary>
''' Prints an amount in Thai and English words, its VAT at 7% and its price rounded up to the half.
''' </summary>
Module Program
    Function Main(ByVal args() As String) As Integer
        If args.Length = 0 OrElse Not IsNumeric(args(0)) Then
            Console.WriteLine("usage: dotnet run --project example -- AMOUNT   (for example 1234.50)")
            Return 1
        End If
        Dim amount As Decimal = CDec(args(0))
        Console.WriteLine("Thai:    " & pRoMiSeUtil.ConvertMoneyToAlphabet(amount))
        Console.WriteLine("English: " & pRoMiSeUtil.ConvertMoneyToAlphabetInEnglish(amount))
        Console.WriteLine("VAT 7%:  " & pRoMiSeUtil.CalculateProductVAT(amount, 7))
        Console.WriteLine("Rounded: " & pRoMiSeUtil.RoundingPrice(amount, RoundType.roundTo2Decimal, RoundTo.RoundUp, 0))
        Return 0
    End Function
End Module
