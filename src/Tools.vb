' Static helpers shared by the desktop tools, grouped in one class with no instance state. The
' only shared mutable state is the pair of default beep settings, which MultiBeep and the
' parameterless SystemBeep read. Num2Alphabet is the one multi-step path: Break splits a rounded
' amount into three-digit groups held in a TripletCollection, each Triplet turns its digits into
' words, and Num2Alphabet joins the groups with scale suffixes. CalcFloat hands typed arithmetic
' to a DataTable expression column and reports failures in message boxes. The other helpers stand
' alone and do not call each other.
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Resources
Imports System.Windows.Forms

''' <summary>
''' انواع مختلف توابع عمومی
''' </summary>
Public Class Tools

    ''' <summary>
    ''' Binds the Kernel32 Beep function under another name so it does not clash with the Visual
    ''' Basic Beep used in MultiBeep; frequency is in hertz and duration in milliseconds.
    ''' </summary>
    Private Declare Function Beep2 Lib "Kernel32" Alias "Beep" (ByVal dwfreq As Integer, ByVal dwduration As Integer) As Integer
    ''' <summary>
    ''' Public and shared, so a change here alters every later MultiBeep and parameterless
    ''' SystemBeep call across the program.
    ''' </summary>
    Public Shared SystemBeepFreq As Integer = 150
    Public Shared SystemBeepDuration As Integer = 50

    ''' <summary>
    ''' چک کردن کد صحيح حساب بانك ملی
    ''' </summary>
    ''' <param name="Account">حساب را وارد فرمایید</param>
    ''' <param name="Msg">پیغام خطا را در یافت خواهید کرد</param>
    ''' <returns>True اگر درست باشد در غیر اینصورت FALSE</returns>
    Public Shared Function CheckBankMelliPersonAccount(ByVal Account As String, ByRef Msg As String) As Boolean
        ' Trimming first means surrounding spaces do not count toward the length; a Nothing
        ' argument throws here. Msg is set only on failure, so callers should not read it after a
        ' True result.
        Account = Account.Trim()
        ' Only the length and a few fixed positions are checked; other characters are not tested
        ' for being digits.
        If Account.Length <> 12 AndAlso Account.Length <> 13 Then

            Msg = [String].Format("طول شماره حساب نادرست است. طول آن «{0:D}» است.", Account.Length)

            Return False
        Else

            ' A 13-character number must start with 0 and have 00 at positions 10 and 11, the two
            ' characters before the last one; for example 0123456789001 passes.
            If Account.Length = 13 Then
                If Not Account.StartsWith("0") Then
                    If Account.StartsWith("21") Then
                        Msg = "شماره حساب داده شده، يك حساب دولتي است."
                    Else
                        Msg = "شماره حساب داده شده، صحيح نيست. بايد با صفر شروع شود."
                    End If
                    Return False
                End If
                If Account.Substring(10, 2) <> "00" Then
                    Msg = "شماره حساب داده شده، صحيح نيست. بايد قبل از رقم آخر، 00 (دو صفر) باشد."
                    Return False
                End If
            End If

            ' A 12-character number must start with 1 or 3 and have 00 at positions 9 and 10; for
            ' example 123456789001 passes, and one starting with 2 or 4 gets the deposit-account
            ' message instead.
            If Account.Length = 12 Then
                If Not Account.StartsWith("1") AndAlso Not Account.StartsWith("3") Then
                    If Account.StartsWith("2") OrElse Account.StartsWith("4") Then
                        Msg = "شماره حساب داده شده، يك حساب سپرده است."
                    Else
                        Msg = "شماره حساب داده شده، صحيح نيست. بايد با 1 يا 3 شروع شود."
                    End If
                    Return False
                End If
                If Account.Substring(9, 2) <> "00" Then
                    Msg = "شماره حساب داده شده، صحيح نيست. بايد قبل از رقم آخر، 00 (دو صفر) باشد."
                    Return False
                End If
            End If
            Return True
        End If

    End Function


    ''' <summary>
    ''' Scale suffixes indexed by group position, starting with units; index 0 is empty so the
    ''' lowest group gets no suffix.
    ''' </summary>
    Private Shared TMB() As String = {"", " هزار", " ميليون", " ميليارد", " تريليارد"}

    ''' <summary>
    ''' Builds a string of n zero characters by repeated concatenation; zero or negative n returns
    ''' an empty string.
    ''' </summary>
    Public Shared Function Zeros(ByVal n As Integer) As String
        Dim S As String = String.Empty
        Dim i As Integer
        For i = 1 To n
            S = S & "0"
        Next
        Return S
    End Function

    ''' <summary>
    ''' 0 Name
    ''' 1 Bold=1,Ordinary=0
    ''' 2 Size
    ''' </summary>
    Public Shared Function Font2Str4Print(ByVal f As Font) As String
        ' Produces Name;Bold;Size, for example Tahoma;1;9 for a bold 9-point font; the size is
        ' formatted with the current culture, so its decimal mark can vary.
        Return f.Name & ";" & IIf(f.Bold, 1, 0).ToString & ";" & f.Size.ToString
    End Function

    Public Shared Function IdealTextColor(ByVal bg As Color) As Color
        Dim Threshold As Integer = 105
        ' Weighted brightness of the background with weights 0.299, 0.587 and 0.114. White gives
        ' 255, and pure red gives 76.245, which rounds to 76.
        Dim Brightness As Integer = Convert.ToInt32((bg.R * 0.299) + (bg.G * 0.587) + (bg.B * 0.114))
        ' Black is chosen when the brightness is above 150, that is when 255 minus it falls below
        ' 105. Yellow (255,255,0) scores 226 and gets black; pure red scores 76 and gets white.
        Return If(255 - Brightness < Threshold, Color.Black, Color.White)
    End Function


    Public Shared Sub MultiBeep()
        ' Plays the configured tone and then the standard system beep, one after the other.
        Beep2(SystemBeepFreq, SystemBeepDuration)
        Beep()
    End Sub

    Public Shared Sub SystemBeep(ByVal Freq As Integer, ByVal Duration As Integer)
        Beep2(Freq, Duration)
    End Sub
    ''' <summary>
    ''' اشاره ای خواهد كرد
    ''' </summary>
    Public Shared Sub SystemBeep()
        Beep2(SystemBeepFreq, SystemBeepDuration)
    End Sub
    ''' <summary>
    ''' تبدیل کاراکتر به بایت
    ''' </summary>
    Public Shared Function CharToByte(ByVal c As Char) As Byte
        ' Asc uses the current ANSI code page; CByte throws OverflowException for any result
        ' outside 0 to 255.
        Return CByte(Asc(c))
    End Function
    ''' <summary>
    ''' ویرایش تنظیمات برنامه (Application) در فایل تنظیمات
    ''' </summary>
    ''' <param name="ConfigFile">نام فایل تنظیمات</param>
    ''' <param name="Setting">نام قسمت مورد نظر</param>
    ''' <param name="NewValue">مقدار جدیدی که به عنوان مقدار جدید نوشته خواهد شد</param>
    ''' <returns>در صورتی که عملیات با موفقیت انجام شود</returns>
    Public Shared Function ChangeApplicationSetting(ByVal ConfigFile As String, ByVal Setting As String, ByVal NewValue As String) As Boolean
        Dim Doc As New System.Xml.XmlDocument
        ' With no resolver, loading does not fetch external DTDs or entities.
        Doc.XmlResolver = Nothing
        Try
            Doc.Load(ConfigFile)
            ' Takes the first applicationSettings element, then searches the children of its first
            ' child for an element whose name attribute equals Setting, and overwrites the text of
            ' that element's first child.
            Dim root As System.Xml.XmlNode = Doc.GetElementsByTagName("applicationSettings")(0)
            For a As Integer = 0 To root.FirstChild.ChildNodes.Count - 1
                If root.FirstChild.ChildNodes(a).Attributes("name").Value = Setting Then
                    root.FirstChild.ChildNodes(a).ChildNodes(0).InnerText = NewValue
                    Exit For
                End If
            Next
            ' The file is saved and True is returned even when no setting matched. Missing
            ' elements or attributes throw, which the catch turns into False.
            Doc.Save(ConfigFile)
            Return True
        Catch ex As Exception
            ' Error details are shown only while Alt is held down; otherwise the failure is silent
            ' apart from the False result.
            If Control.ModifierKeys = Keys.Alt Then azExceptionShow.Show(ex, ConfigFile & "-" & Setting, ex.Message)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' تبدیل عدد به حروف
    ''' </summary>
    Public Shared Function Num2Alphabet(ByVal Num As Decimal) As String
        ' Negative amounts return an empty string. Zero also ends up empty, because its only group
        ' yields no words.
        If Num < 0 Then
            Return ""
        Else
            Dim S As String = ""
            ' Groups arrive least significant first, and each later group is put in front of the
            ' text already built.
            Dim Groups As TripletCollection = [Break](Num)
            Dim Scale As Integer = 0
            For Each Group As Triplet In Groups
                ' An all-zero group adds nothing, but Scale still advances. So 1000005 yields the
                ' words for one million and five, with no thousand part.
                If Group.GetEquivalent <> "" Then

                    If S = String.Empty Then
                        S = Group.GetEquivalent & TMB(Scale) & S
                    Else
                        ' For 1005 the first group gives the word for five; the second then gives
                        ' the word for one, the thousand suffix and the conjunction in front of
                        ' it.
                        S = Group.GetEquivalent & TMB(Scale) & " و " & S
                    End If

                End If
                Scale += 1
                ' Capping at 4 makes the sixth and later groups reuse the largest suffix.
                If Scale > 4 Then Scale = 4
            Next
            ' The words describe the rounded value; an ellipsis marks that a fractional part was
            ' dropped.
            If Math.Round(Num, 0) <> Num Then S += "..."
            Return S
        End If
    End Function

    Private Shared Function [Break](ByVal Number As Decimal) As TripletCollection
        ' Math.Round on a Decimal rounds half to even, so 2.5 becomes 2.
        Dim Num As String = Math.Round(Number).ToString
        Dim t As New TripletCollection
        ' Cuts three digits at a time from the right: 12345 gives 345 and then the remainder 12.
        Do While Num.Length > 2
            t.Add(New Triplet(Integer.Parse(Num.Substring(Num.Length - 3, 3))))
            Num = Num.Substring(0, Num.Length - 3)
        Loop
        If Num <> String.Empty Then t.Add(New Triplet(Integer.Parse(Num)))
        Return t
    End Function
    ''' <summary>
    ''' كالكسیونی از سه گانه كه در هر گروه بین 0 تا 999 است
    ''' </summary>
    Private Class TripletCollection
        Inherits CollectionBase
        ''' <summary>
        ''' Casts the stored object back to Triplet; Add, IndexOf and Remove likewise pass straight
        ''' through to the list kept by CollectionBase.
        ''' </summary>
        Default Public Property Item(ByVal Index As Integer) As Triplet
            Get
                Return CType(List(Index), Triplet)
            End Get
            Set(ByVal Value As Triplet)
                List(Index) = Value
            End Set
        End Property

        Public Function Add(ByVal value As Triplet) As Integer
            Return (List.Add(value))
        End Function

        Public Function IndexOf(ByVal value As Triplet) As Integer
            Return (List.IndexOf(value))
        End Function

        Public Sub Remove(ByVal value As Triplet)
            List.Remove(value)
        End Sub

    End Class

    Private Class Triplet
        Private _Value As String
        Public Sub New(ByVal Number As Long)
            MyBase.New()

            ' Pads the number to exactly three characters, so 7 becomes 007. A number with more
            ' than three digits leaves _Value unset, and GetEquivalent then returns an empty
            ' string.
            If Number.ToString.Length <= 3 Then

                Select Case Number.ToString.Length
                    Case 0
                        _Value = "000"
                    Case 1
                        _Value = "00" & Number.ToString
                    Case 2
                        _Value = "0" & Number.ToString

                    Case 3
                        _Value = Number.ToString
                End Select

            End If

        End Sub

        Public Function GetEquivalent() As String

            Try
                Dim s() As Char = _Value.ToCharArray
                ' Characters are passed from last to first, so units, tens and hundreds map to Y,
                ' D and S; 215 becomes Y=5, D=1, S=2.
                Return Equivalent(Byte.Parse(s(2)), Byte.Parse(s(1)), Byte.Parse(s(0)))
            Catch ex As Exception
                ' Any failure, including an unset _Value, yields an empty string, which
                ' Num2Alphabet treats as a group to skip.
                Return ""
            End Try

        End Function

        ''' <summary>
        ''' Index 0 in Yekan, Sadghan and Dakghan2 is empty so a zero digit adds no word. Dakghan1
        ''' holds ten to nineteen, indexed by the units digit.
        ''' </summary>
        Private Yekan() As String = {"", "يك", "دو", "سه", "چهار", "پنج", "شش", "هفت", "هشت", "نه"}
        Private Dakghan1() As String = {"ده", "يازده", "دوازده", "سيزده", "چهارده", "پانزده", "شانزده", "هفده", "هجده", "نوزده"}
        Private Dakghan2() As String = {"", "", "بيست", "سي", "چهل", "پنجاه", "شصت", "هفتاد", "هشتاد", "نود"}
        Private Sadghan() As String = {"", "يكصد", "دويست", "سيصد", "چهارصد", "پانصد", "ششصد", "هفتصد", "هشتصد", "نهصد"}

        Private Function Equivalent(ByVal Y As Byte, ByVal D As Byte, ByVal S As Byte) As String
            ' A tens digit of 1 picks from the teens list; 0 uses the units word alone; 2 to 9
            ' uses the tens word, joined to the units word by the conjunction when units is not
            ' zero.
            If S = 0 Then
                If D = 1 Then
                    Equivalent = Dakghan1(Y)
                ElseIf D = 0 Then
                    Equivalent = Yekan(Y)
                Else
                    If Y = 0 Then
                        Equivalent = Dakghan2(D)
                    Else
                        Equivalent = Dakghan2(D) & " و " & Yekan(Y)
                    End If
                End If
            Else
                ' With hundreds present, the same three cases are prefixed by the hundreds word
                ' and the conjunction. For 215 this gives the word for two hundred joined to the
                ' word for fifteen; for 340, three hundred and forty.
                If D = 1 Then
                    Equivalent = Sadghan(S) & " و " & Dakghan1(Y)
                ElseIf D = 0 Then
                    If Y = 0 Then
                        Equivalent = Sadghan(S)
                    Else
                        Equivalent = Sadghan(S) & " و " & Yekan(Y)
                    End If
                Else
                    If Y = 0 Then
                        Equivalent = Sadghan(S) & " و " & Dakghan2(D)
                    Else
                        Equivalent = Sadghan(S) & " و " & Dakghan2(D) & " و " & Yekan(Y)
                    End If
                End If
            End If
        End Function

    End Class

    Public Shared Function GetReaderIndex(ByRef dbReader As OleDbDataReader, ByVal Name As String) As Integer
        ' Both names are lowered, so the match ignores case. The first matching column wins, and
        ' -1 means no column had that name.
        Name = Name.ToLower
        For i As Integer = 0 To dbReader.FieldCount - 1
            If dbReader.GetName(i).ToLower = Name Then
                Return i
            End If
        Next
        Return -1
    End Function

    ''' <summary>
    ''' كمپیوتر
    ''' </summary>
    Public Shared Function Computer() As Devices.Computer
        ' Returns the shared My.Computer object for callers outside this assembly's My namespace.
        Return My.Computer
    End Function

    ''' <summary>
    ''' Is all chars digit
    ''' </summary>
    Public Shared Function AllIsDigit(ByVal s As String) As Boolean
        ' An empty string returns True. Char.IsDigit also accepts Unicode decimal digits of other
        ' scripts, such as Persian digits.
        For Each ch As Char In s
            If Not Char.IsDigit(ch) Then
                Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Is all chars digit Or Slash(/)
    ''' </summary>
    Public Shared Function AllIsDigitOrSlash(ByVal s As String) As Boolean
        For Each ch As Char In s
            ' Allows only digits and slashes, so 12/3 passes; an empty string returns True.
            If Not (Char.IsDigit(ch) OrElse ch = "/") Then
                Return False
            End If
        Next
        Return True
    End Function

    Public Shared Function FileNameClear(ByVal FileName As String) As String
        ' Deletes the characters Windows rejects in file names, so a:b?.txt becomes ab.txt. Other
        ' characters and reserved names are left as they are.
        FileName = FileName.Replace("/", "")
        FileName = FileName.Replace("\", "")
        FileName = FileName.Replace(":", "")
        FileName = FileName.Replace("*", "")
        FileName = FileName.Replace("?", "")
        FileName = FileName.Replace("""", "")
        FileName = FileName.Replace("<", "")
        FileName = FileName.Replace(">", "")
        FileName = FileName.Replace("|", "")
        Return FileName
    End Function
    ''' <summary>
    ''' از داده تیبل برای محاسبات استفاده می کند
    ''' </summary>
    Public Shared Function CalcFloat(ByVal s As String) As String

        Dim DT As New DataTable("tbl")
        Try
            ' Group separators are removed so that typed input such as 1,234+5 reads as plain
            ' numbers in the expression.
            s = s.Replace(My.Application.Culture.NumberFormat.NumberGroupSeparator, "")
            ' When no point is present, one is appended to the end of the expression unless it ends
            ' in a closing parenthesis, where a point is no number; the overflow hint below reflects
            ' that integer-only expressions can overflow Int32.
            If Not s.Contains(".") AndAlso Not s.EndsWith(")") Then s += "."
            s = s.Replace("/00", "")
            ' The expression column makes the DataTable evaluate s when the row is read; bad
            ' syntax or unknown names raise the exceptions caught below.
            DT.Columns.Add(New DataColumn("calc", GetType(Decimal), s))
            Dim dr As DataRow = DT.NewRow
            DT.Rows.Add(dr)
            Dim r As String = CDec(DT.Rows(0).Item("calc")).ToString("N10") '' Format and Round 10 digits after (.) char
            ' N10 output such as 0.2500000000 is trimmed to 0.25, and 3.0000000000 to 3. The
            ' separator check keeps the zeros of a whole number like 100 from being trimmed.
            If r.Contains(My.Application.Culture.NumberFormat.NumberDecimalSeparator) Then
                Do While r.EndsWith("0")
                    r = r.Substring(0, r.Length - 1)
                Loop
                If r.EndsWith(My.Application.Culture.NumberFormat.NumberDecimalSeparator) Then
                    r = r.Substring(0, r.Length - 1)
                End If
            End If
            Return r
        Catch ex As OverflowException
            AzMsgBox.Show("نتیجه محاسبات بیش از حد بزرگ یا کوچک شده است." & CStr(IIf(ex.Message.Contains("'Int32'"), vbCrLf & "<B>راهنمایی</B>:<GRN>برای کار با حروف بزرگتر، از اعشار استفاده کنید</GRN>", "")) & vbCrLf & vbCrLf & ex.Message, "خطا در محاسبات")
            ' Every error path returns s after the separator removal and the appended point, not
            ' the text the caller passed in.
            Return s
        Catch ex As SyntaxErrorException
            AzMsgBox.Show("از علامت یا حرف غیر قابل شناسایی استفاده شده است" & vbCrLf & vbCrLf & ex.Message, "خطا در محاسبات")
            Return s
        Catch ex As EvaluateException
            AzMsgBox.Show("از علامت یا حرف غیر قابل شناسایی استفاده شده است" & vbCrLf & vbCrLf & ex.Message, "خطا در محاسبات")
            Return s
        Catch ex As Exception
            azExceptionShow.Show(ex, "خطا در محاسبات", "")
            Return s
        Finally
            ' The temporary table is disposed on every path, including the error returns.
            DT.Dispose()
        End Try
    End Function


End Class
