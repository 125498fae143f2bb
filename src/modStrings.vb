Option Explicit On

Module modStrings
    Private Const S_OK As Short = 0

    ''' <summary>
    ''' Splits ItemList on Delimiter and returns the element at the 1-based ItemNumber, so "a,b,c"
    ''' with "," and 2 yields "b". If ItemNumber is out of range the indexing line fails, Resume
    ''' Next skips it, and the result stays Nothing.
    ''' </summary>
    Public Function GetListItem(ByRef ItemList As Object, ByRef Delimiter As Object, _
                                ByRef ItemNumber As Object) _
                                    As Object

        On Error Resume Next
        Dim vList As Object

        vList = Split(ItemList, Delimiter)
        GetListItem = vList(ItemNumber - 1)

    End Function

    'Returns the leading zeros for a string
    Public Function LeadingZeros(ByRef ExpectedLen As Short, ByRef ActualLen As Short) As String
        ' Math.Max keeps the count at zero or more, so ExpectedLen 5 and ActualLen 3 give "00",
        ' while an ActualLen longer than ExpectedLen gives an empty string instead of an error.
        Return New String("0"c, Math.Max(ExpectedLen - ActualLen, 0))
    End Function

    'Get the substring data by delimiting with start & end strings
    Public Function GetSubString(ByRef SourceString As Object, ByRef StartString As Object, ByRef EndString As Object) As String
        On Error GoTo ExitProc
        Dim intStartPos As Integer
        Dim intEndPos As Integer

        ' Both searches ignore case. The end search starts just past StartString, so "<a>xy</a>"
        ' with "<a>" and "</a>" finds 1 and then 6, and Mid takes 6 - 4 = 2 characters from
        ' position 4, giving "xy".
        intStartPos = InStr(1, SourceString, StartString, CompareMethod.Text)
        intEndPos = InStr(intStartPos + Len(StartString), SourceString, EndString, CompareMethod.Text)
        ' Both positions must be found. If StartString is missing, intStartPos is 0 and the end
        ' search may still succeed, so checking intEndPos alone would not be enough.
        If intStartPos > 0 And intEndPos > 0 Then
            GetSubString = Mid(SourceString, intStartPos + Len(StartString), intEndPos - (intStartPos + Len(StartString)))

        Else
            GetSubString = ""
        End If
        Exit Function

' On a runtime error the return value is never assigned, so the caller gets Nothing rather than
' "".
ExitProc:
        'The function exits here.
        On Error Resume Next

    End Function

    'Get the substring data by delimiting with start & end strings
    Public Function GetSubStringEx(ByRef SourceString As Object, ByRef StartString As Object, ByRef EndString As Object) As Object
        On Error GoTo ExitProc
        Dim intStartPos As Object
        Dim intEndPos As Object
        Dim varSubstringEx As String

        intStartPos = InStr(1, SourceString, StartString, CompareMethod.Text)
        intEndPos = InStr(intStartPos + Len(StartString), SourceString, EndString, CompareMethod.Text)
        If intStartPos > 0 And intEndPos > 0 Then
            varSubstringEx = Mid(SourceString, intStartPos + Len(StartString), intEndPos - (intStartPos + Len(StartString)))
            ' Tabs anywhere in the extracted text are removed, then leading and trailing spaces
            ' are trimmed.
            GetSubStringEx = Trim(Replace(varSubstringEx, vbTab, ""))

        Else
            GetSubStringEx = ""
        End If
        Exit Function

ExitProc:
        'The function exits here.
        On Error Resume Next

    End Function

    'Get the header items based on start and end index of the string array.
    Public Function GetHeaderItem(ByRef SourceString As String, ByRef StartString As String, ByRef EndString As String) As String
        On Error GoTo ExitProc
        Dim aString() As String
        Dim i As Integer

        ' Only CRLF pairs split the text, so lines ending in a bare LF stay joined to the next
        ' line.
        aString = Split(SourceString, vbCrLf)
        For i = 0 To UBound(aString)
            ' A line matches only when StartString sits at its very start, compared without case.
            ' The first matching line wins.
            If InStr(1, aString(i), StartString, CompareMethod.Text) = 1 Then
                ' The rest of the line is returned unchanged, so "Subject: Hi" with "Subject:"
                ' gives " Hi" with its leading space.
                GetHeaderItem = Right(aString(i), Len(aString(i)) - Len(StartString))
                Exit Function
            End If
        Next i

        GetHeaderItem = ""
        Exit Function

ExitProc:
        'The function exits here.
        On Error Resume Next

    End Function

    'Get the number of fields in the string array
    Public Function GetFieldCount(ByRef InString As Object, ByRef FieldDelimiter As Object) As Integer
        Dim i As Integer
        Dim delimpos As Integer

        delimpos = 0
        i = 0

        Do
            ' Counts delimiters plus one. For "a|b|c" with "|" the loop finds positions 2 and 4,
            ' then 0, giving 3. A string with no delimiter gives 1, and the count never exceeds
            ' 50.
            delimpos = InStr(delimpos + 1, InString, FieldDelimiter)
            i = i + 1
        Loop While delimpos > 0 And i < 50

        GetFieldCount = i

    End Function

End Module
