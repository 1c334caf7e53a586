' Shared helpers that switch the Windows Forms input language and rewrite strings so that Persian
' and Arabic text can be searched, compared and shown in a consistent form. Most text methods walk
' the input one Char at a time through a Select Case table and build a new string, and any
' character without a case is copied unchanged. The filter builders split a search string into
' LIKE clauses joined by AND, and MakeFilterString runs each term through RemoveSpace first.
' StandardText and its overloads fold Persian letter forms toward Arabic ones, while
' StandardTextPer and ReverseStandardText fold them back. The digit helpers convert between ASCII
' and Persian digits in either direction, and the only shared state is DigitConverted, which only
' the three-argument StandardText writes.
Imports System.Globalization
Imports System.Text
Imports System.Windows.Forms
Imports System.Runtime.InteropServices

Public Class Language
    ''' <summary>
    ''' Set to True after a digit is converted and to False after a character is bracket-escaped in
    ''' the three-argument StandardText, and reset to False before that method returns.
    ''' </summary>
    Private Shared DigitConverted As Boolean = False

    Public Enum Keyboards
        Persian
        English
    End Enum
    ''' <summary>
    ''' The getter reports Persian only when the current input language's culture is "fa-IR", and it
    ''' reports English for every other language.
    ''' </summary>
    Public Shared Property Keyboard() As Keyboards
        Get
            Dim locale As String = InputLanguage.CurrentInputLanguage.Culture.Name
            If locale = "fa-IR" Then
                Return Keyboards.Persian
            Else
                Return Keyboards.English
            End If
        End Get
        Set(ByVal value As Keyboards)
            Dim locale As String
            If value = Keyboards.English Then
                locale = "en-US"
            Else
                locale = "fa-IR"
            End If

            ' FromCulture looks up the input language installed for the culture, and the Persian
            ' check below reads CurrentInputLanguage back after this assignment.
            InputLanguage.CurrentInputLanguage = InputLanguage.FromCulture(New System.Globalization.CultureInfo(locale))

            Select Case value
                Case Keyboards.Persian
                    ' If the language that became active is not Persian, for example because no
                    ' fa-IR layout is installed, the setter tries ar-SA so that an Arabic-script
                    ' layout is used instead.
                    If InputLanguage.CurrentInputLanguage.Culture.TwoLetterISOLanguageName <> "fa" Then
                        locale = "ar-sa"
                        InputLanguage.CurrentInputLanguage = InputLanguage.FromCulture(New System.Globalization.CultureInfo(locale))
                    End If
            End Select
        End Set
    End Property
    ''' <summary>
    ''' Builds an AND-joined LIKE filter from each separated term without normalising it. For
    ''' example, field "Name", value "ali reza" and FromStart True give "Name like 'ali%' AND Name
    ''' like '%reza%'".
    ''' </summary>
    Public Shared Function MakeExactFilterString(ByVal sFiled As String, ByVal sValue As String, ByVal FromStart As Boolean, ByVal Separator As String) As String
        ' Split treats every character of Separator as a delimiter, so ",;" splits on either
        ' character, and an empty separator falls back to a space.
        If Separator = String.Empty Then
            Separator = " "
        End If
        ' sValue must not be Nothing, because Split is called on it directly.
        Dim Names() As String = sValue.Split(Separator.ToCharArray)
        Dim Filter As String = String.Empty
        For Each name As String In Names
            Select Case name.Length
                ' Empty pieces come from leading or doubled separators. They add no clause but
                ' switch prefix matching off, so " ali" yields "Name like '%ali%'".
                Case Is <= 0
                    FromStart = False
                Case Else
                    ' Once any clause exists, FromStart is cleared, so only the first term can
                    ' ever be a prefix match.
                    If Filter <> String.Empty Then
                        Filter = Filter & " AND "
                        FromStart = False
                    End If

                    If FromStart Then
                        ' Doubling single quotes keeps an apostrophe inside the quoted literal, so
                        ' "o'neil" becomes 'o''neil%'.
                        Filter = Filter & sFiled & " like '" & name.Replace("'", "''") & "%'"
                    Else
                        Filter = Filter & sFiled & " like '%" & name.Replace("'", "''") & "%'"
                    End If
            End Select
        Next
        ' An empty value, or a value made only of separators, returns an empty string rather than
        ' a clause.
        Return Filter
    End Function
    ''' <summary>
    ''' Works like MakeExactFilterString, except that each term is first folded by RemoveSpace and
    ''' Equal can request one exact comparison.
    ''' </summary>
    Public Shared Function MakeFilterString(ByVal sFiled As String, ByVal sValue As String, ByVal FromStart As Boolean, ByVal Separator As String, Optional Equal As Boolean = False) As String
        If Separator = String.Empty Then
            Separator = " "
        End If
        Dim Filter As String = String.Empty

        ' In Equal mode the value is not split. All spaces are removed, so "ali reza" gives "Name
        ' = 'alireza'", and an empty value gives "Name = ''".
        If Equal Then
            Filter = Filter + String.Format("{0} = '{1}'", sFiled, RemoveSpace(sValue).Replace("'", "''"))
        Else
            Dim Names() As String = sValue.Split(Separator.ToCharArray)
            For Each name As String In Names
                ' A term made only of removed marks becomes empty here and is skipped like an
                ' empty piece, which also turns off prefix matching.
                Dim Term As String = RemoveSpace(name)

                Select Case Term.Length
                    Case Is <= 0
                        FromStart = False
                    Case Else
                        If Filter <> String.Empty Then
                            Filter = Filter & " AND "
                            FromStart = False
                        End If

                        If FromStart Then
                            Filter = Filter & sFiled & String.Format(" like '{0}%'", Term.Replace("'", "''"))
                        Else
                            Filter = Filter & sFiled & String.Format(" like '%{0}%'", Term.Replace("'", "''"))
                        End If
                End Select
            Next
        End If
        Return Filter
    End Function
    ''' <summary>
    ''' Folds text for loose matching and returns "" for Nothing. It drops spacing and marks, maps
    ''' three alef forms to plain alef, and maps 1574 to the Persian yeh.
    ''' </summary>
    Public Shared Function RemoveSpace(sValue As String) As String
        If sValue Is Nothing Then
            Return ""
        End If
        Dim charArray() As Char
        Dim NewString As String = ""

        charArray = sValue.ToCharArray
        For i As Integer = 0 To charArray.Length - 1
            Select Case charArray(i)
                ' Every character listed here is dropped: tab, space, 173, 727, the tatweel 1600
                ' and the combining Arabic marks 1611 to 1621.
                Case ControlChars.Tab, Chr(32), ChrW(173), ChrW(727), ChrW(1600), ChrW(1611), ChrW(1612), ChrW(1613), ChrW(1614), ChrW(1615), ChrW(1616), ChrW(1617), ChrW(1618), ChrW(1619), ChrW(1620), ChrW(1621) ' Chr(32) => Space
                ' Alef forms carrying a madda or hamza become bare alef, so words typed with or
                ' without the mark fold to the same string.
                Case ChrW(1570), ChrW(1571), ChrW(1573)
                    NewString &= "ا"
                Case ChrW(1574)
                    NewString &= "ی"
                Case Else
                    NewString &= charArray(i)
            End Select
        Next

        RemoveSpace = NewString
    End Function
    ''' <summary>
    ''' Maps yeh 1740 to 1610 and keheh 1705 to 1603, and converts Persian digits to ASCII, so "۱۲"
    ''' becomes "12". sValue must not be Nothing.
    ''' </summary>
    Public Shared Function StandardTextForAccDate(sValue As String, Optional ForSelect As Boolean = False) As String
        Dim charArray() As Char
        Dim NewString As String = ""

        charArray = sValue.ToCharArray
        For i As Integer = 0 To charArray.Length - 1
            Select Case charArray(i)
                Case ChrW(1740)
                    NewString &= ChrW(1610)
                Case ChrW(1705)
                    NewString &= ChrW(1603)
                Case ChrW(1616)
                    NewString &= ChrW(1609)

                Case ChrW(1776)
                    NewString &= Chr(48)
                Case ChrW(1777)
                    NewString &= Chr(49)
                Case ChrW(1778)
                    NewString &= Chr(50)
                Case ChrW(1779)
                    NewString &= Chr(51)
                Case ChrW(1780)
                    NewString &= Chr(52)
                Case ChrW(1781)
                    NewString &= Chr(53)
                Case ChrW(1782)
                    NewString &= Chr(54)
                Case ChrW(1783)
                    NewString &= Chr(55)
                Case ChrW(1784)
                    NewString &= Chr(56)
                Case ChrW(1785)
                    NewString &= Chr(57)
                Case Else
                    NewString &= charArray(i)
            End Select
        Next

        StandardTextForAccDate = NewString
    End Function

    ''' <summary>
    ''' This is the default overload, with no LIKE escaping and with digits converted to Persian.
    ''' </summary>
    Public Shared Function StandardText(sValue As String) As String
        Return StandardText(sValue, False, True)
    End Function

    ''' <summary>
    ''' Returns the input exactly as given.
    ''' </summary>
    Public Shared Function StandardTextForShow(sValue As String) As String
        Return sValue
    End Function

    ''' <summary>
    ''' Converts ASCII digits to Persian digits and leaves everything else alone, so "12.5" becomes
    ''' "۱۲.۵" with the period unchanged.
    ''' </summary>
    Public Shared Function StandardNumber(ByVal sValue As String) As String
        Dim charArray() As Char
        Dim NewString As String = ""

        charArray = sValue.ToCharArray
        For i As Integer = 0 To charArray.Length - 1
            Select Case charArray(i)
                Case Chr(48)
                    NewString &= ChrW(1776)
                Case Chr(49)
                    NewString &= ChrW(1777)
                Case Chr(50)
                    NewString &= ChrW(1778)
                Case Chr(51)
                    NewString &= ChrW(1779)
                Case Chr(52)
                    NewString &= ChrW(1780)
                Case Chr(53)
                    NewString &= ChrW(1781)
                Case Chr(54)
                    NewString &= ChrW(1782)
                Case Chr(55)
                    NewString &= ChrW(1783)
                Case Chr(56)
                    NewString &= ChrW(1784)
                Case Chr(57)
                    NewString &= ChrW(1785)
                Case Else
                    NewString &= charArray(i)
            End Select
        Next

        StandardNumber = NewString
    End Function
    ''' <summary>
    ''' Removes every Unicode control, format, private-use, surrogate and unassigned character, as
    ''' well as the no-break space. Removing the zero-width non-joiner joins letters that a Persian
    ''' half-space kept apart.
    ''' </summary>
    Public Shared Function CleanText(ByVal sValue As String) As String
        Return System.Text.RegularExpressions.Regex.Replace(sValue, "[\p{C}\u00A0\u200B\u200C\u200D\u2060]", "")
    End Function
    ''' <summary>
    '''  این تابع رشته ورودی را از نظر ایجکه حروف فارسی کاملا مطابق با استانداردهای حروف فارسی باشد اصلاح میکند
    ''' </summary>
    ''' <param name="sValue"></param>
    ''' <param name="ForSelect"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>

    Public Shared Function StandardText(sValue As String, ForSelect As Boolean, ConvertDigit As Boolean) As String

        ' Letter folding runs first, then ForSelect escaping, then digit conversion. A character
        ' handled by an earlier stage is not seen by a later stage.
        Dim charArray() As Char
        Dim NewString As String = ""
        charArray = sValue.ToCharArray
        For i As Integer = 0 To charArray.Length - 1
            Select Case charArray(i)
                ' Percent signs become 1642 before the ForSelect stage, so a typed "%" leaves as
                ' that character and never reaches the bracket case below. For example, "5%"
                ' becomes "۵" followed by 1642.
                Case "%"c
                    NewString &= ChrW(1642)
                ' The marks 8206 and 1616 are dropped here without adding anything to the output.
                Case ChrW(8206)
                ' Six yeh-like forms (1740, 1609, 1741, 1742, 1744 and 1745) all collapse into
                ' 1610, so the reverse helpers cannot tell which form was typed.
                Case ChrW(1740)
                    NewString &= ChrW(1610)
                Case ChrW(1609)
                    NewString &= ChrW(1610)
                Case ChrW(1741)
                    NewString &= ChrW(1610)
                Case ChrW(1742)
                    NewString &= ChrW(1610)
                Case ChrW(1744)
                    NewString &= ChrW(1610)
                Case ChrW(1745)
                    NewString &= ChrW(1610)

                Case ChrW(1705)
                    NewString &= ChrW(1603)

                Case ChrW(1616)
                Case Else

                    Dim IsSet As Boolean = False
                    ' With ForSelect, characters that have meaning in a filter-expression LIKE
                    ' pattern are wrapped in brackets so they match literally. An apostrophe is
                    ' also doubled, so "a'1" becomes "a['']۱" when digits are converted.
                    If ForSelect Then
                        IsSet = True
                        Select Case charArray(i)
                            Case ChrW(91)
                                NewString &= (String.Format("[{0}]", charArray(i)))
                            Case ChrW(42)
                                NewString &= (String.Format("[{0}]", charArray(i)))
                            Case ChrW(40)
                                NewString &= (String.Format("[{0}]", charArray(i)))
                            Case ChrW(41)
                                NewString &= (String.Format("[{0}]", charArray(i)))
                            Case ChrW(35)
                                NewString &= (String.Format("[{0}]", charArray(i)))
                            Case ChrW(92)
                                NewString &= (String.Format("[{0}]", charArray(i)))
                            Case ChrW(47)
                                NewString &= (String.Format("[{0}]", charArray(i)))
                            Case ChrW(61)
                                NewString &= (String.Format("[{0}]", charArray(i)))
                            Case ChrW(126)
                                NewString &= (String.Format("[{0}]", charArray(i)))
                            Case ChrW(60)
                                NewString &= (String.Format("[{0}]", charArray(i)))
                            Case ChrW(62)
                                NewString &= (String.Format("[{0}]", charArray(i)))
                            Case ChrW(43)
                                NewString &= (String.Format("[{0}]", charArray(i)))
                            Case ChrW(45)
                                NewString &= (String.Format("[{0}]", charArray(i)))
                            Case ChrW(37)
                                NewString &= (String.Format("[{0}]", charArray(i)))
                            Case ChrW(38)
                                NewString &= (String.Format("[{0}]", charArray(i)))
                            Case ChrW(124)
                                NewString &= (String.Format("[{0}]", charArray(i)))
                            Case ChrW(94)
                                NewString &= (String.Format("[{0}]", charArray(i)))
                            Case ChrW(39)
                                NewString &= (String.Format("[{0}{1}]", charArray(i), charArray(i)))
                            Case ChrW(34)
                                NewString &= (String.Format("[{0}]", charArray(i)))
                            Case Else
                                IsSet = False
                        End Select
                    End If
                    ' A bracket-escaped character is already written, so IsSet stays True and the
                    ' digit stage below is skipped for it.
                    If IsSet Then
                        DigitConverted = False
                    End If
                    ' Digit conversion only sees characters that the escaping stage did not take.
                    ' ASCII 0 to 9 become Persian digits, and anything else falls through to the
                    ' plain copy.
                    If ConvertDigit AndAlso Not IsSet Then
                        IsSet = True
                        Select Case charArray(i)
                            Case Chr(48)
                                NewString &= ChrW(1776)
                            Case Chr(49)
                                NewString &= ChrW(1777)
                            Case Chr(50)
                                NewString &= ChrW(1778)
                            Case Chr(51)
                                NewString &= ChrW(1779)
                            Case Chr(52)
                                NewString &= ChrW(1780)
                            Case Chr(53)
                                NewString &= ChrW(1781)
                            Case Chr(54)
                                NewString &= ChrW(1782)
                            Case Chr(55)
                                NewString &= ChrW(1783)
                            Case Chr(56)
                                NewString &= ChrW(1784)
                            Case Chr(57)
                                NewString &= ChrW(1785)
                            Case Else
                                IsSet = False
                        End Select
                        If IsSet Then
                            DigitConverted = True
                        End If
                    End If
                    ' This fallback copies the character when neither stage wrote it.
                    If Not IsSet Then
                        NewString &= charArray(i)
                    End If
            End Select
        Next

        ' The flag is cleared before returning, so its per-character values last only for the
        ' duration of the loop.
        DigitConverted = False

        StandardText = NewString
    End Function

    ''' <summary>
    '''  این تابع رشته ورودی را از نظر ایجکه حروف فارسی کاملا مطابق با استانداردهای حروف فارسی باشد اصلاح میکند
    ''' </summary>
    ''' <param name="sValue"></param>
    ''' <param name="ConvertDigit"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>

    Public Shared Function StandardText(sValue As String, ConvertDigit As Boolean) As String

        ' A narrower fold than the three-argument overload. It drops 8206, maps 1740 to 1610, 1705
        ' to 1603 and 1616 to 1609, and leaves "%" and 1609 as they are. "ک1" with ConvertDigit
        ' True becomes 1603 followed by "۱".
        Dim charArray() As Char
        Dim NewString As String = ""
        charArray = sValue.ToCharArray
        For i As Integer = 0 To charArray.Length - 1
            Select Case charArray(i)
                Case ChrW(8206)
                Case ChrW(1740)
                    NewString &= ChrW(1610)
                Case ChrW(1705)
                    NewString &= ChrW(1603)
                Case ChrW(1616)
                    NewString &= ChrW(1609)
                Case Else
                    If ConvertDigit Then
                        Select Case charArray(i)
                            Case Chr(48)
                                NewString &= ChrW(1776)
                            Case Chr(49)
                                NewString &= ChrW(1777)
                            Case Chr(50)
                                NewString &= ChrW(1778)
                            Case Chr(51)
                                NewString &= ChrW(1779)
                            Case Chr(52)
                                NewString &= ChrW(1780)
                            Case Chr(53)
                                NewString &= ChrW(1781)
                            Case Chr(54)
                                NewString &= ChrW(1782)
                            Case Chr(55)
                                NewString &= ChrW(1783)
                            Case Chr(56)
                                NewString &= ChrW(1784)
                            Case Chr(57)
                                NewString &= ChrW(1785)
                            Case Else
                                NewString &= charArray(i)
                        End Select
                    Else
                        NewString &= charArray(i)
                    End If

            End Select
        Next

        StandardText = NewString
    End Function

    ''' <summary>
    ''' Folds in the Persian direction, mapping 1610 to 1740 and 1603 to 1705, which is the reverse
    ''' of the letter step in StandardText. It also drops 8206 and can convert ASCII digits to
    ''' Persian ones.
    ''' </summary>
    Public Shared Function StandardTextPer(sValue As String, ConvertDigit As Boolean) As String

        Dim charArray() As Char
        Dim NewString As String = ""
        charArray = sValue.ToCharArray
        For i As Integer = 0 To charArray.Length - 1
            Select Case charArray(i)
                Case ChrW(8206)
                Case ChrW(1610)
                    NewString &= ChrW(1740)
                Case ChrW(1603)
                    NewString &= ChrW(1705)
                Case ChrW(1616)
                    NewString &= ChrW(1609)
                Case Else
                    If ConvertDigit Then
                        Select Case charArray(i)
                            Case Chr(48)
                                NewString &= ChrW(1776)
                            Case Chr(49)
                                NewString &= ChrW(1777)
                            Case Chr(50)
                                NewString &= ChrW(1778)
                            Case Chr(51)
                                NewString &= ChrW(1779)
                            Case Chr(52)
                                NewString &= ChrW(1780)
                            Case Chr(53)
                                NewString &= ChrW(1781)
                            Case Chr(54)
                                NewString &= ChrW(1782)
                            Case Chr(55)
                                NewString &= ChrW(1783)
                            Case Chr(56)
                                NewString &= ChrW(1784)
                            Case Chr(57)
                                NewString &= ChrW(1785)
                            Case Else
                                NewString &= charArray(i)
                        End Select
                    Else
                        NewString &= charArray(i)
                    End If
            End Select
        Next

        StandardTextPer = NewString
    End Function

    ''' <summary>
    ''' Undoes StandardText for display or storage by mapping the letters back to their Persian
    ''' forms and the Persian digits back to ASCII. sValue must not be Nothing.
    ''' </summary>
    Public Shared Function ReverseStandardText(sValue As String) As String
        Dim charArray() As Char
        Dim NewString As String = ""
        charArray = sValue.ToCharArray
        For i As Integer = 0 To charArray.Length - 1
            Select Case charArray(i)
                Case ChrW(1610)
                    NewString &= ChrW(1740)
                Case ChrW(1603)
                    NewString &= ChrW(1705)
                ' 1609 is kept as it is. A 1609 that StandardText had folded into 1610 therefore
                ' comes back as 1740, so a round trip does not always return the original text.
                Case ChrW(1609)
                    NewString &= ChrW(1609)
                Case ChrW(1776)
                    NewString &= Chr(48)
                Case ChrW(1777)
                    NewString &= Chr(49)
                Case ChrW(1778)
                    NewString &= Chr(50)
                Case ChrW(1779)
                    NewString &= Chr(51)
                Case ChrW(1780)
                    NewString &= Chr(52)
                Case ChrW(1781)
                    NewString &= Chr(53)
                Case ChrW(1782)
                    NewString &= Chr(54)
                Case ChrW(1783)
                    NewString &= Chr(55)
                Case ChrW(1784)
                    NewString &= Chr(56)
                Case ChrW(1785)
                    NewString &= Chr(57)
                ' Soft hyphen 173 becomes an ASCII hyphen-minus, so hyphenated numbers parse after
                ' conversion.
                Case ChrW(173)
                    NewString &= ChrW(45)

                Case Else
                    NewString &= charArray(i)
            End Select
        Next

        Return NewString
    End Function

    Public Shared Function ReversNumFromStandardText(sValue As String) As String
        ' Nothing, empty and whitespace-only input are returned as given, so a caller passing
        ' Nothing gets Nothing back rather than an empty string.
        If String.IsNullOrWhiteSpace(sValue) Then
            Return sValue
        End If
        Dim charArray() As Char
        Dim NewString As String = "", CharCode As Integer
        charArray = sValue.ToCharArray
        For i As Integer = 0 To charArray.Length - 1
            Select Case charArray(i)
                Case ChrW(173)
                    NewString &= ChrW(45)
                Case ChrW(1776)
                    NewString &= Chr(48)
                Case ChrW(1777)
                    NewString &= Chr(49)
                Case ChrW(1778)
                    NewString &= Chr(50)
                Case ChrW(1779)
                    NewString &= Chr(51)
                Case ChrW(1780)
                    NewString &= Chr(52)
                Case ChrW(1781)
                    NewString &= Chr(53)
                Case ChrW(1782)
                    NewString &= Chr(54)
                Case ChrW(1783)
                    NewString &= Chr(55)
                Case ChrW(1784)
                    NewString &= Chr(56)
                Case ChrW(1785)
                    NewString &= Chr(57)
                Case Else
                    ' Code points 0x30 to 0x39 are ASCII digits, which are appended as the same
                    ' character. Every other character is copied unchanged.
                    CharCode = AscW(charArray(i))
                    If &H30 <= CharCode AndAlso CharCode <= &H39 Then
                        NewString &= ChrW(CharCode)
                    Else

                        NewString &= charArray(i)
                    End If
            End Select
        Next

        Return NewString
    End Function

End Class
