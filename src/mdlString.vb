Imports System.IO.File
Imports System.Convert
Imports System.Math

Module mdlString

    Public Const cmpEqual = 0
    Public Const cmp1In2 = 1
    Public Const cmp2In1 = 2
    Public Const cmpEqualNorm = 3
    Public Const cmp1In2Norm = 4
    Public Const cmp2In1Norm = 5
    Public Const cmpNear = 6
    Public Const cmpDifferent = 7

    Private Const NStopChars = 12
    Private Const NStopWords = 6

    ''' <summary>
    ''' Index 0 is never used, because the loop in DeleteStopChars runs from 1 to NStopChars. A
    ''' character added here needs NStopChars raised to its index.
    ''' </summary>
    Private StopChars() As Char = {vbNullChar, ".", ",", ";", ":", ControlChars.Quote, "'", "&", "(", ")", vbCr, vbLf, vbTab}
    ''' <summary>
    ''' Index 0 is skipped the same way, and NStopWords must equal the last index.
    ''' </summary>
    Private StopWords() As String = {"", "MR", "LTD", "INC", "AND", "GROUP", "T/A"}


    Public Sub InitStringModule()

    End Sub

    Function DeleteStopChars(ByVal sSource As String) As String
        'Replace all the stop characters in the source string sSource with blanks

        If String.IsNullOrEmpty(sSource) Then Return ""

        Dim NewStr As String

        NewStr = sSource.Trim
        If NewStr = "" Then Return ""

        'CharCode 0 is discarded because of different encodings and stop word possibilities
        For CharCode As Integer = 1 To NStopChars
            NewStr = NewStr.Replace(StopChars(CharCode), " ")
        Next CharCode

        Return NewStr
    End Function

    Function DeleteStopWords(ByVal sSource As String) As String
        ' Delete the stop words contained in the string sSource.
        'Stop words must be surrounded by blanks

        Dim NewStr As String
        Dim lastPos As Integer, SearchStr As String, Pos As Integer

        If String.IsNullOrEmpty(sSource) Then Return ""

        ' The padding lets a word at the very start or end match the blank-surrounded pattern.
        NewStr = " " & sSource.Trim & " "
        If NewStr = "  " Then Return ""

        For WordCode As Integer = 1 To NStopWords
            SearchStr = " " & StopWords(WordCode) & " "  'Stop words must be surrounded by blanks
            lastPos = SearchStr.Length - 2
            Pos = InStr(1, NewStr.ToUpper, SearchStr) 'Search is case-insensitive
            Do While Pos > 0
                ' InStr gives a 1-based position of the leading blank, and Remove counts from 0.
                ' So this removes only the word and keeps both of its blanks, e.g. " MR SMITH "
                ' becomes "  SMITH ".
                NewStr = NewStr.Remove(Pos, lastPos)
                Pos = InStr(Pos + 1, NewStr.ToUpper, SearchStr)
            Loop
        Next WordCode
        Return NewStr.Trim
    End Function

    Function PackBlanks(ByVal sSource As String) As String
        'Reduce every run of blanks in sSource to a single blank
        Dim Length As Integer, lastBlank As Integer
        Dim NewStr As String
        Dim NBlanks As Integer, BlankPos As Integer
        If String.IsNullOrEmpty(sSource) Then Return ""

        NewStr = sSource.Trim
        If NewStr = "" Then Return ""

        'First double blank inside the string
        BlankPos = NewStr.IndexOf("  ") 'Double blank
        Do While BlankPos >= 0
            'There is a double blank in the string

            Length = NewStr.Length
            NBlanks = 0
            lastBlank = BlankPos + 1

            'Count the blanks after BlankPos
            Do While (lastBlank < Length) AndAlso (NewStr.Chars(lastBlank) = " ")
                NBlanks = NBlanks + 1
                lastBlank = lastBlank + 1
            Loop

            'Leave only one blank
            NewStr = NewStr.Remove(BlankPos + 1, NBlanks)

            'Looking for Another Pair of blanks
            BlankPos = NewStr.IndexOf("  ")

        Loop

        Return NewStr

    End Function
    Function StrNormalize(ByVal sSource As String) As String
        'Normalize the string contained in sSource for string comparison.

        If String.IsNullOrEmpty(sSource) OrElse sSource.Trim = "" Then Return ""

        Dim NewStr As String
        NewStr = sSource.Trim.ToUpper

        ' Stop characters go first so that "LTD." becomes "LTD " and matches as a word. PackBlanks
        ' runs last because both earlier steps leave extra blanks.
        Return PackBlanks(DeleteStopWords(DeleteStopChars(NewStr))).Trim

    End Function

    Function StrCompare(ByVal s1 As String, ByVal s2 As String) As Integer
        'Compare two string
        'Return a code that indicates their similarity

        'First check empty strings
        StrCompare = -1

        If String.IsNullOrEmpty(s1) Then
            If String.IsNullOrEmpty(s2) Then
                StrCompare = cmpEqual  'Both empty Strings
            Else
                StrCompare = cmpDifferent
            End If
        ElseIf String.IsNullOrEmpty(s2) Then
            StrCompare = cmpDifferent
        End If

        ' -1 means no result yet, and each stage exits once a code is set.
        If StrCompare >= 0 Then Exit Function

        Dim S1Upper As String, S2Upper As String  'Uppercase copies of s1 and s2

        S1Upper = s1.Trim.ToUpper
        S2Upper = s2.Trim.ToUpper

        'First check empty strings after uppercase
        If S1Upper = "" Then
            If S2Upper = "" Then
                StrCompare = cmpEqual
            Else : StrCompare = cmpDifferent

            End If
        ElseIf S2Upper = "" Then
            StrCompare = cmpDifferent
        End If
        If StrCompare >= 0 Then Exit Function

        'Search for equal substrings
        If S1Upper = S2Upper Then
            ' 0 = equal
            StrCompare = cmpEqual
        ElseIf S2Upper.Contains(S1Upper) Then
            ' 1 = got s1 in s2
            StrCompare = cmp1In2
        ElseIf S1Upper.Contains(S2Upper) Then
            ' 2 = got s2 in s1
            StrCompare = cmp2In1
        End If

        If StrCompare >= 0 Then Exit Function


        ' A name made only of stop words normalizes to "", which rates different from any name
        ' that does not also normalize to "".
        S1Upper = StrNormalize(S1Upper)
        S2Upper = StrNormalize(S2Upper)

        If S1Upper = S2Upper Then
            '3 = Normalized Equal
            StrCompare = cmpEqualNorm
        ElseIf S1Upper = "" Or S2Upper = "" Then
            StrCompare = cmpDifferent
        ElseIf S2Upper.Contains(S1Upper) Then
            '4 = Got normalized  S1 In Normalized S2
            StrCompare = cmp1In2Norm
        ElseIf S1Upper.Contains(S2Upper) Then
            '5 = Got Normalized S2 in Normalized S1
            StrCompare = cmp2In1Norm
        End If

        If StrCompare >= 0 Then Exit Function


        'maxDiff = length of the shorter string; up to one difference in five characters still counts as near

        Dim Diff As Integer, P1 As Integer, maxDiff As Integer
        Diff = 0

        maxDiff = IIf((S1Upper.Length < S2Upper.Length), S1Upper.Length, S2Upper.Length)

        ' This compares position by position, so one inserted character shifts every later one.
        ' "JONSON" against "JONSEN" has 1 difference in 6 and rates near.
        For P1 = 0 To maxDiff - 1
            If S1Upper(P1) <> S2Upper(P1) Then Diff += 1
        Next

        StrCompare = IIf(
       Diff * 5 <= maxDiff,
       cmpNear, cmpDifferent)

    End Function


End Module
