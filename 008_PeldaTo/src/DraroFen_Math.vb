Public Class DraroFen_Math
    Public Shared Function Dec2Bin(ByVal DecNum As Integer, ByVal ShowDecNum As Boolean) As String
        ' Ten rows give ten binary digits, so only the low ten bits show: 1023 gives "1111111111"
        ' and 1024 gives "".
        Dim PowerLimit As Integer = 10

        'Declare a recordset for the binary digits
        Dim Dec(PowerLimit, 2) As Integer 'PowerLimit = rows, 2=columns

        'put the decimal number into the first row
        Dec(0, 1) = DecNum


        'fill up recordset
        Dim i As Integer = 1
        Dim BinSwap As String = Nothing
        Dim BinStr As String
        For i = 1 To UBound(Dec, 1)
            Dec(i, 1) = Dec(i - 1, 1) \ 2
            Dec(i, 2) = Dec(i - 1, 1) Mod 2
            BinSwap = BinSwap + CStr(Dec(i, 2))
        Next i

        BinStr = StrReverse(BinSwap)
        ' Leading zeros are removed, e.g. 10 gives "1010" and 0 gives "".
        BinStr = BinStr.TrimStart("0"c)

        If ShowDecNum = True Then
            Return CStr(DecNum) + "(10) = " + BinStr + "(2)" 'Optional: include decimal number
        Else
            Return BinStr
        End If

    End Function 'Dec2Bin
End Class
