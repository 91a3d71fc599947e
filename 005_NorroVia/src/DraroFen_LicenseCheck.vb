''' <summary>
''' Checks four-part license keys against per-product segment rules and builds a 16-character
''' machine code from hardware data. Verify_License splits a key into four six-character segments
''' and, depending on the product, passes each segment position to one of the four CheckElement
''' rules, which share BasicValidity, CharValidity and the three character tables.
''' Generate_MachineCode combines the lowest MAC address with the last four ProcessorId characters.
''' It falls back to Generate_Machinecode_OLD, which condenses motherboard device data to 16
''' characters, whenever that result cannot be built.
''' </summary>
Public Class DraroFen_LicenseCheck
    Public Enum Product_Name
        ASX
        FSXE
        ASXFSXEBundle
        XHangar
        XPax
        ASE
    End Enum
#Region "Vars"
    ''' <summary>
    ''' Uppercase letters allowed in every position of CheckElement2 and in the last position of
    ''' CheckElement3; lowercase letters are rejected by both.
    ''' </summary>
    Dim ValidChars() As Char = New Char() {"A"c, "B"c, "C"c, "F"c, "J"c, "K"c, "N"c, "R"c, "Q"c, "Z"c}
    ''' <summary>
    ''' Odd digits allowed wherever CheckElement1 finds a digit, so 9 is rejected there.
    ''' </summary>
    Dim ValidNums1() As Char = New Char() {"1"c, "3"c, "5"c, "7"c}
    ''' <summary>
    ''' Digits required in the first five positions of CheckElement3.
    ''' </summary>
    Dim ValidNums2() As Char = New Char() {"2"c, "3"c, "4"c, "6"c, "7"c, "8"c}
#End Region
#Region "Public Verification of Licenses"
    ''' <summary>
    ''' Returns True only when all four segments pass the rules assigned to their positions for the
    ''' given product.
    ''' </summary>
    Public Function Verify_License(ByVal inkey As String, ByVal prod As Product_Name) As Boolean
        Dim sarray() As String
        If inkey Is Nothing Then Return False
        ' Four segments of six characters plus three dashes make 27; the later per-segment length
        ' check then forces the 6-6-6-6 split.
        If inkey.Length <> 27 Then Return False
        If InStr(inkey, "-") <= 0 Then Return False
        sarray = Split(inkey, "-")
        If sarray Is Nothing Then Return False
        ' UBound 3 means exactly four segments, so a key with more or fewer dashes fails here.
        If UBound(sarray) <> 3 Then Return False
        ' Each product maps the four rules to a different segment order. For ASX, segments 0 to 3
        ' use rules 1 to 4, while FSXE puts the checksum segment first. XPax and XHangar use the
        ' identical order, so a key valid for one is valid for the other.
        Select Case prod
            Case Product_Name.ASX
                If Not CheckElement1(sarray(0)) Then Return False
                If Not CheckElement2(sarray(1)) Then Return False
                If Not CheckElement3(sarray(2)) Then Return False
                If Not CheckElement4(sarray(3)) Then Return False
            Case Product_Name.FSXE
                If Not CheckElement1(sarray(1)) Then Return False
                If Not CheckElement2(sarray(2)) Then Return False
                If Not CheckElement3(sarray(3)) Then Return False
                If Not CheckElement4(sarray(0)) Then Return False
            Case Product_Name.ASXFSXEBundle
                If Not CheckElement1(sarray(3)) Then Return False
                If Not CheckElement2(sarray(2)) Then Return False
                If Not CheckElement3(sarray(0)) Then Return False
                If Not CheckElement4(sarray(1)) Then Return False
            Case Product_Name.XPax
                If Not CheckElement1(sarray(2)) Then Return False
                If Not CheckElement2(sarray(3)) Then Return False
                If Not CheckElement3(sarray(1)) Then Return False
                If Not CheckElement4(sarray(0)) Then Return False
            Case Product_Name.XHangar
                If Not CheckElement1(sarray(2)) Then Return False
                If Not CheckElement2(sarray(3)) Then Return False
                If Not CheckElement3(sarray(1)) Then Return False
                If Not CheckElement4(sarray(0)) Then Return False
            Case Product_Name.ASE
                If Not CheckElement1(sarray(3)) Then Return False
                If Not CheckElement2(sarray(2)) Then Return False
                If Not CheckElement3(sarray(1)) Then Return False
                If Not CheckElement4(sarray(0)) Then Return False
        End Select
        Return True
    End Function
#End Region
#Region "Basic Functions"
    ''' <summary>
    ''' True only for a non-null string of exactly six characters; every CheckElement calls this
    ''' first, so the Substring calls after it cannot run past the end.
    ''' </summary>
    Public Function BasicValidity(ByVal inelement As String) As Boolean
        Dim isValid As Boolean = False
        If inelement IsNot Nothing Then If inelement.Length = 6 Then isValid = True
        If isValid Then Return True Else Return False
    End Function

    ''' <summary>
    ''' Linear search of the given table; an empty array returns False.
    ''' </summary>
    Public Function CharValidity(ByVal inchar As Char, ByVal validchars As System.Array) As Boolean
        Dim i As Integer
        For i = 0 To UBound(validchars)
            If inchar = validchars(i) Then Return True
        Next
        Return False
    End Function
#End Region
#Region "Licensingfunctions 4 x 6 key"
    ''' <summary>
    ''' Accepts a segment with one or two non-digit characters, of any kind, where every digit comes
    ''' from ValidNums1. For example, "A13K57" has two letters and the digits 1, 3, 5 and 7, so it
    ''' passes. "A19K57" fails on the 9, and "135713" fails because it has no non-digit.
    ''' </summary>
    Public Function CheckElement1(ByVal inelement As String) As Boolean
        Dim isValid As Boolean
        Dim char1 As Char
        Dim char2 As Char
        Dim char3 As Char
        Dim char4 As Char
        Dim char5 As Char
        Dim char6 As Char
        Dim numchars As Integer

        isValid = BasicValidity(inelement)
        If Not isValid Then Return False
        char1 = inelement.Substring(0, 1)
        char2 = inelement.Substring(1, 1)
        char3 = inelement.Substring(2, 1)
        char4 = inelement.Substring(3, 1)
        char5 = inelement.Substring(4, 1)
        char6 = inelement.Substring(5)
        numchars = 0
        If Not IsNumeric(char1) Then numchars = numchars + 1
        If Not IsNumeric(char2) Then numchars = numchars + 1
        If Not IsNumeric(char3) Then numchars = numchars + 1
        If Not IsNumeric(char4) Then numchars = numchars + 1
        If Not IsNumeric(char5) Then numchars = numchars + 1
        If Not IsNumeric(char6) Then numchars = numchars + 1
        ' Rejects a segment that is all digits or that has three or more non-digits.
        If numchars < 1 Or numchars > 2 Then Return False

        If IsNumeric(char1) And Not CharValidity(char1, ValidNums1) Then Return False
        If IsNumeric(char2) And Not CharValidity(char2, ValidNums1) Then Return False
        If IsNumeric(char3) And Not CharValidity(char3, ValidNums1) Then Return False
        If IsNumeric(char4) And Not CharValidity(char4, ValidNums1) Then Return False
        If IsNumeric(char5) And Not CharValidity(char5, ValidNums1) Then Return False
        If IsNumeric(char6) And Not CharValidity(char6, ValidNums1) Then Return False
        Return True
    End Function

    ''' <summary>
    ''' All six characters must come from ValidChars, for example "ABCFJK"; any digit or lowercase
    ''' letter fails.
    ''' </summary>
    Public Function CheckElement2(ByVal inelement As String) As Boolean
        Dim isValid As Boolean
        Dim char1 As Char
        Dim char2 As Char
        Dim char3 As Char
        Dim char4 As Char
        Dim char5 As Char
        Dim char6 As Char

        isValid = BasicValidity(inelement)
        If Not isValid Then Return False
        char1 = inelement.Substring(0, 1)
        char2 = inelement.Substring(1, 1)
        char3 = inelement.Substring(2, 1)
        char4 = inelement.Substring(3, 1)
        char5 = inelement.Substring(4, 1)
        char6 = inelement.Substring(5)
        If Not CharValidity(char1, ValidChars) Then Return False
        If Not CharValidity(char2, ValidChars) Then Return False
        If Not CharValidity(char3, ValidChars) Then Return False
        If Not CharValidity(char4, ValidChars) Then Return False
        If Not CharValidity(char5, ValidChars) Then Return False
        If Not CharValidity(char6, ValidChars) Then Return False
        Return True
    End Function

    ''' <summary>
    ''' Five digits from ValidNums2 followed by one letter from ValidChars, for example "23467Q"; a
    ''' 1, 5 or 9 in the first five positions fails.
    ''' </summary>
    Public Function CheckElement3(ByVal inelement As String) As Boolean
        Dim char1 As Char
        Dim char2 As Char
        Dim char3 As Char
        Dim char4 As Char
        Dim char5 As Char
        Dim char6 As Char
        Dim isValid As Boolean

        isValid = BasicValidity(inelement)
        If Not isValid Then Return False

        char1 = inelement.Substring(0, 1)
        char2 = inelement.Substring(1, 1)
        char3 = inelement.Substring(2, 1)
        char4 = inelement.Substring(3, 1)
        char5 = inelement.Substring(4, 1)
        char6 = inelement.Substring(5)
        ' A digit in the last position fails here before the table checks run.
        If IsNumeric(char6) Then Return False
        If Not CharValidity(char1, ValidNums2) Then Return False
        If Not CharValidity(char2, ValidNums2) Then Return False
        If Not CharValidity(char3, ValidNums2) Then Return False
        If Not CharValidity(char4, ValidNums2) Then Return False
        If Not CharValidity(char5, ValidNums2) Then Return False
        If Not CharValidity(char6, ValidChars) Then Return False
        Return True
    End Function

    ''' <summary>
    ''' Acts as a checksum: all six characters must be digits, and the last digit must equal the sum
    ''' of the first two. The middle three digits are not checked.
    ''' </summary>
    Public Function CheckElement4(ByVal inelement As String) As Boolean
        Dim char1 As Char
        Dim char2 As Char
        Dim char3 As Char
        Dim char4 As Char
        Dim char5 As Char
        Dim char6 As Char
        Dim isValid As Boolean
        Dim totalsum As Integer

        isValid = BasicValidity(inelement)
        If Not isValid Then Return False

        char1 = inelement.Substring(0, 1)
        char2 = inelement.Substring(1, 1)
        char3 = inelement.Substring(2, 1)
        char4 = inelement.Substring(3, 1)
        char5 = inelement.Substring(4, 1)
        char6 = inelement.Substring(5)
        If Not IsNumeric(char1) Then Return False
        If Not IsNumeric(char2) Then Return False
        If Not IsNumeric(char3) Then Return False
        If Not IsNumeric(char4) Then Return False
        If Not IsNumeric(char5) Then Return False
        If Not IsNumeric(char6) Then Return False
        ' Example: "25xxx7" passes because 2+5=7, while "56xxx1" fails because 5+6=11 exceeds 9,
        ' which a single digit cannot hold.
        totalsum = Val(char1) + Val(char2)
        If totalsum > 9 Then Return False
        If totalsum <> Val(char6) Then Return False
        Return True
    End Function
#End Region
#Region "Machinecode generation"
    ''' <summary>
    ''' Returns 12 MAC hex digits plus 4 ProcessorId characters, or the fallback code when that
    ''' cannot be assembled; any exception also leads to the fallback.
    ''' </summary>
    Public Function Generate_MachineCode(ByVal ASAAppData As String) As String
        PeldaTo.DraroFen_Logging.LogMessage(ASAAppData, "Generating Machine Code .....", "ASE_Log.txt", False, True)
        Try
            Dim moth As System.Management.ManagementObject
            Dim searchit As System.Management.ManagementObjectSearcher = New System.Management.ManagementObjectSearcher("select * from Win32_NetworkAdapterConfiguration WHERE IPEnabled = True")
            Dim resulter As System.Management.ManagementObjectCollection = searchit.Get()
            Dim mothstring As String
            Dim macaddress As String, CPUID As String, MachineCode As String
            mothstring = Nothing
            Dim macarray As New ArrayList
            For Each moth In resulter
                macarray.Add(moth("MACAddress"))
            Next
            ' Sorting and taking the first entry gives the same adapter on every run, regardless
            ' of the order WMI enumerates them.
            macarray.Sort()
            If macarray.Count > 0 Then mothstring = CStr(macarray.Item(0)) Else Return Generate_Machinecode_OLD()
            If mothstring Is Nothing Then mothstring = "00:00:00:00:00:00"
            macaddress = mothstring
            ' CPU die ID
            searchit.Dispose()
            searchit = New System.Management.ManagementObjectSearcher("select * from Win32_Processor")
            resulter = searchit.Get()
            ' Only the first processor returned is used.
            For Each moth In resulter
                mothstring = CStr(moth("ProcessorId"))
                Exit For
            Next
            If mothstring Is Nothing Then mothstring = "00000000000000"
            CPUID = mothstring
            MachineCode = macaddress
            MachineCode = Replace(MachineCode, ":", "")
            ' Example: MAC "00:1A:2B:3C:4D:5E" becomes "001A2B3C4D5E", and a ProcessorId ending in
            ' "06F2" yields "001A2B3C4D5E06F2". A ProcessorId shorter than four characters makes
            ' Substring throw, which sends control to the Catch.
            MachineCode &= CPUID.Substring(CPUID.Length - 4)
            ' Any length other than 16, such as from an unusual MAC format, uses the fallback
            ' instead.
            If MachineCode.Length = 16 Then Return MachineCode Else Return Generate_Machinecode_OLD()
        Catch ex As Exception
            Return Generate_Machinecode_OLD()
        End Try
    End Function

    ''' <summary>
    ''' Concatenates PNPDeviceID and SystemName of every motherboard device, strips
    ''' non-alphanumerics, and trims or pads the result to 16 characters. If no device is returned,
    ''' mothstring stays Nothing, its Length access throws, and the Catch returns the fixed code.
    ''' </summary>
    Public Function Generate_Machinecode_OLD() As String
        Dim mothstring As String = Nothing
        Dim x As Integer
        Try
            Dim moth As System.Management.ManagementObject
            Dim searchit As System.Management.ManagementObjectSearcher = New System.Management.ManagementObjectSearcher("select * from Win32_MotherboardDevice")
            Dim resulter As System.Management.ManagementObjectCollection = searchit.Get()
            For Each moth In resulter
                mothstring += moth("PNPDeviceID")
                mothstring += moth("SystemName")
            Next
            ' Short input gets seventeen leading zeros, so the string stays at least 16 characters
            ' long after stripping unless the device text itself shrinks.
            If mothstring.Length < 16 Then
                mothstring = "00000000000000000" & mothstring
            End If
            'scramble it!
            mothstring = StripSpecialCharacters(mothstring)
            'if longer than 16, take out every nth digit, alternating through the string
            x = 1
            ' Deletes the character at index x and moves x right, wrapping back to 1 near the end,
            ' so index 0 is never removed. Example: for 18 characters "ABCDEFGHIJKLMNOPQR", B goes
            ' at x=1, then D at x=2, leaving "ACEFGHIJKLMNOPQR".
            Do While mothstring.Length > 16
                mothstring = mothstring.Substring(0, x) & mothstring.Substring(x + 1)
                If x > mothstring.Length - 2 Then
                    x = 1
                Else
                    x += 1
                End If
            Loop
            ' Pads on the right with zeros when stripping left fewer than 16 characters.
            Do While mothstring.Length < 16
                mothstring = mothstring & "0"
            Loop
            Return mothstring
        Catch ex As Exception
            mothstring = "0000000500000000"
        End Try
        Return mothstring
    End Function

    ''' <summary>
    ''' Reads characters from dest and writes the kept ones into outString at position j. Because j
    ''' never passes i, kept characters shift left over ones already read, and the unused tail is
    ''' cut off at the end. For example, "A-B_1" gives "AB1", and an empty or all-symbol input gives
    ''' "".
    ''' </summary>
    Private Function StripSpecialCharacters(ByVal sIn As String) As String
        Dim inchar As String
        Dim dest As String
        Dim charcode As Integer
        ' get length of incoming string
        Dim strLength As Long = Len(sIn)
        dest = Space(strLength)
        dest = sIn
        ' pre-assign outgoing string
        Dim outString As String = dest
        ' counter for position in outgoing string
        Dim j As Long = 1
        Dim i As Long
        ' main processing loop
        For i = 1 To strLength
            ' get the ith character of the incoming string
            inchar = Mid(dest, i, 1)
            ' check the character code of the incoming character
            charcode = Asc(inchar)
            ' For this version, always test against the string
            ' 0-9, A-Z, a-z (charcodes 48-57, 65-90, 97-122)
            If (charcode >= 48 And charcode <= 57) Or _
                (charcode >= 65 And charcode <= 90) Or _
                (charcode >= 97 And charcode <= 122) Then
                ' write a valid character to the outgoing string
                ' (counted by variable j)
                Mid(outString, j, 1) = inchar
                ' increment the pointer into the outgoing string
                j = j + 1
            Else
                ' this character is not one of the valid characters
                ' so ignore it
            End If
        Next i
        ' return the sting up to but not including the j-th position
        If j > 1 Then
            outString = Left(outString, j - 1)
        Else
            outString = ""
        End If
        ' return the outgoing string
        Return outString
    End Function

#End Region
End Class
