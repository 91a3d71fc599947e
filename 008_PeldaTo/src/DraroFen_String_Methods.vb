' Static string helpers that strip or substitute characters in text before it is parsed or shown.
' The functions share no state and can be called in any order; each returns a new string.
' RemoveSpecialChars and RemoveWhitespace catch any failure and return Nothing, while the others
' let exceptions reach the caller.
Imports System.Globalization
Imports System.Text.RegularExpressions

Public Class DraroFen_String_Methods

    Public Shared Function IsAlphaNumeric(ByVal value As String) As Boolean

        Dim alphaNumRegex As Regex = New Regex("[^a-zA-Z0-9]")

        ' The pattern finds any character outside ASCII letters and digits, so "" gives True and
        ' "é" gives False.
        Return (Not alphaNumRegex.IsMatch(value))
    End Function

    Public Shared Function FixRegionalDecimal(ByVal value As String) As String

        Dim ndx As Integer

        ' Passing True uses the user's own separator override. For example, "3.5" becomes "3,5"
        ' where the separator is a comma. Every dot is replaced, not just the first.
        Dim formatInfo As NumberFormatInfo = New CultureInfo(CultureInfo.CurrentCulture.Name, True).NumberFormat
        Dim decimalSep As String = formatInfo.NumberDecimalSeparator

        ndx = InStr(1, value, ".", CompareMethod.Text)
        If ndx > 0 Then ' need to fix country specific numbers
            FixRegionalDecimal = Replace(value, ".", formatInfo.NumberDecimalSeparator)
        Else
            FixRegionalDecimal = value
        End If
    End Function

    Public Shared Function removeCharactor(ByVal value As String, ByVal charToRemove As String) As String
        Return value.Replace(charToRemove, "")
    End Function

    Public Shared Function removeForwardslashes(ByVal value As String) As String
        Return value.Replace("/", "")
    End Function

    Public Shared Function removeBackslashes(ByVal value As String) As String
        Return value.Replace("\", "")
    End Function

    Public Shared Function RemoveKeyValueQuotes(ByVal value As String) As String

        Dim v As String = Replace(value, """", "")

        Return v

    End Function

    Public Shared Function RemoveSpecialChars(ByVal value As String) As String

        Dim ndx As Integer
        Dim charArray() As Char = Nothing
        Dim newStr As String = Nothing

        Try

            ' A null value throws here and Nothing is returned. An empty string skips the loop, so
            ' it also returns Nothing rather than "".
            charArray = value.ToCharArray

            For ndx = 0 To charArray.Length - 1
                ' IsSymbol drops math, currency and modifier symbols such as "+" or "$", but keeps
                ' punctuation such as "!" or "-".
                If Char.IsSymbol(CChar(charArray(ndx))) = False Then
                    ' Only append characters that are not symbols to newStr. 
                    newStr &= charArray(ndx).ToString()
                End If
            Next ndx

        Catch ex As Exception
            newStr = Nothing
        End Try

        Return newStr

    End Function


    Public Shared Function RemoveWhitespace(ByVal value As String) As String

        Dim ndx As Integer
        Dim charArray() As Char = Nothing
        Dim newStr As String = Nothing

        Try

            ' As in RemoveSpecialChars, both null and empty input return Nothing.
            charArray = value.ToCharArray

            For ndx = 0 To charArray.Length - 1
                If Char.IsWhiteSpace(CChar(charArray(ndx))) = False Then
                    ' Only append non-whitespace characters to newStr. 
                    newStr &= charArray(ndx).ToString()
                End If
            Next ndx

        Catch ex As Exception
            newStr = Nothing
        End Try

        Return newStr

    End Function

    Public Shared Function removeQuotes(ByVal value As String) As String

        Dim ndx As Integer
        Dim vArray() As String
        Dim rVal As String = Nothing
        Dim lastWasDelim As Boolean = False

        ' Text that already contains a tab is returned unchanged.
        If (InStr(value, ControlChars.Tab) > 0) Then
            ' no need to search for quotes
            Return value
        End If

        ' Split() breaks on each whitespace character, so a run of n spaces yields n-1 empty
        ' entries. "a b" gives "ab", while "a   b" gives "a", Tab, "b". An empty value gives a
        ' lone Tab.
        vArray = value.Split()

        If Not vArray Is Nothing Then
            For ndx = 0 To vArray.Length - 1
                If vArray(ndx) <> "" Then
                    rVal &= vArray(ndx)
                    lastWasDelim = False
                Else
                    If lastWasDelim = False Then
                        rVal &= ControlChars.Tab
                        lastWasDelim = True
                    End If
                End If
            Next
        End If

        Return rVal

    End Function


    Public Shared Function insertLineFeedChar(ByVal perfdata As String) As String
        ' VB strings have no escapes, so the two characters backslash and n are replaced with a
        ' real line feed.
        Return Replace(perfdata, "\n", vbLf)
    End Function

    Public Shared Function insertTabChar(ByVal perfdata As String) As String
        ' Likewise, the two characters backslash and t become a tab.
        Return Replace(perfdata, "\t", ControlChars.Tab)
    End Function

    Public Shared Function InsertColonDelim(ByVal value As String, ByVal replaceVal As String) As String
        Return Replace(value, replaceVal, ":")
    End Function

    Public Shared Function ChangeChar(ByVal value As String, ByVal oldChar As String, ByVal newChar As String) As String
        Return value.Replace(oldChar, newChar)
    End Function
End Class
