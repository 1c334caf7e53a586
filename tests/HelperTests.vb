' Tests check the shared helpers of Language, Tools, TTMS and ExportExcel against fixed inputs and
' expected outputs. Answer clicks any message box a helper raises, and is set before the call that
' raises it. Some tests touch shared state: the keyboard layout, a temp settings file, and the
' thread culture, which the Excel test restores straight after the export it affects. The private
' ExportExcel method is reached through reflection so a file can be written to a chosen path.
Imports System.IO

Public Class HelperTests
    <Test>
    Public Sub StandardTextFamilyFoldsLettersAndDigits()
        ' By default digits fold to Persian; False keeps them Latin; ReverseStandardText undoes
        ' both letters and digits.
        Assert.AreEqual("كيك ۱۲", Language.StandardText("کیک 12"))
        Assert.AreEqual("كيك 12", Language.StandardText("کیک 12", False))
        Assert.AreEqual("کیک 12", Language.ReverseStandardText("كيك ۱۲"))
        Assert.AreEqual("12", Language.ReversNumFromStandardText("۱۲"))
        Assert.AreEqual(Language.StandardText("X"), "X".StandardText())
        ' RemoveSpace drops the spaces and also turns آ into ا and ئ into ی, giving "ابی".
        Assert.AreEqual("ابی", "آ ب ئ".RemoveSpace)
    End Sub

    <Test>
    Public Sub FilterStringsFindEveryWord()
        Dim dt As New DataTable()
        dt.Columns.Add("Name")
        dt.Rows.Add("نان شیرین")
        dt.Rows.Add("شیرینی")
        dt.Rows.Add("نان")
        ' Every word must appear. Only "نان شیرین" holds both نان and شیر; "شیرینی" lacks نان, and
        ' "نان" lacks شیر.
        Assert.AreEqual(1, dt.Select(Language.MakeFilterString("Name", "نان شیر", False, " ")).Length)
        ' The exact filter matches whole words, so "نان شیرین" and "نان" match but "شیرینی" does
        ' not, giving 2.
        Assert.AreEqual(2, dt.Select(Language.MakeExactFilterString("Name", "نان", True, " ")).Length)
    End Sub

    <Test>
    Public Sub KeyboardSwitchKeepsToAKnownLayout()
        Language.Keyboard = Language.Keyboards.English
        Assert.AreEqual(Language.Keyboards.English, Language.Keyboard)
    End Sub

    <Test>
    Public Sub BankAccountRules()
        Dim msg As String = Nothing
        ' Thirteen digits pass, and so do twelve surrounded by spaces, so the check trims its
        ' input.
        Assert.IsTrue(Tools.CheckBankMelliPersonAccount("0123456789001", msg))
        Assert.IsTrue(Tools.CheckBankMelliPersonAccount(" 123456789001 ", msg))
        ' "12345" fails with a message quoting its length of 5.
        Assert.IsFalse(Tools.CheckBankMelliPersonAccount("12345", msg))
        StringAssert.Contains("5", msg)
        ' A 13-digit number starting with 2 is rejected as a government account, and a 12-digit
        ' one starting with 2 as a deposit account.
        Assert.IsFalse(Tools.CheckBankMelliPersonAccount("2123456789001", msg))
        StringAssert.Contains("دولتي", msg)
        Assert.IsFalse(Tools.CheckBankMelliPersonAccount("223456789001", msg))
        StringAssert.Contains("سپرده", msg)
        ' This number differs from the passing "123456789001" only in its tenth digit, 1 instead
        ' of 0, so the 00 rule covers that position.
        Assert.IsFalse(Tools.CheckBankMelliPersonAccount("123456789101", msg))
        StringAssert.Contains("00", msg)
    End Sub

    <Test>
    Public Sub NumbersInWords()
        Assert.AreEqual("", Tools.Num2Alphabet(-5))
        StringAssert.Contains("هزار", Tools.Num2Alphabet(1250))
        StringAssert.Contains("ميليون", Tools.Num2Alphabet(2000000))
    End Sub

    <Test>
    Public Sub CalcFloatComputesOrReports()
        ' Commas are dropped: 1500 times 5 is 7500, and 7500 divided by 1000 gives 7.5.
        Assert.AreEqual("7.5", Tools.CalcFloat("1,500*5/1000"))
        Dim shown = Answer("btn2")
        ' "2*(3+4)" computes to 14 without a message. "2+*" comes back with a point added and
        ' raises the unrecognized-input box that Answer catches.
        Assert.AreEqual("14", Tools.CalcFloat("2*(3+4)"))
        Assert.AreEqual("2+*.", Tools.CalcFloat("2+*"))
        StringAssert.Contains("غیر قابل شناسایی", shown())
        shown = Answer("btn2")
        Tools.CalcFloat("1/0")
        Assert.IsNotEmpty(shown())
    End Sub

    <Test>
    Public Sub ApplicationSettingIsRewritten()
        Dim file = Path.GetTempFileName()
        IO.File.WriteAllText(file, "<configuration><applicationSettings><My.MySettings><setting name=""A""><value>1</value></setting><setting name=""B""><value>2</value></setting></My.MySettings></applicationSettings></configuration>")
        ' Only B's value is rewritten. A file with no settings section gives False.
        Assert.IsTrue(Tools.ChangeApplicationSetting(file, "B", "9"))
        StringAssert.Contains("<value>9</value>", IO.File.ReadAllText(file))
        IO.File.WriteAllText(file, "<configuration/>")
        Assert.IsFalse(Tools.ChangeApplicationSetting(file, "B", "9"))
    End Sub

    <Test>
    Public Sub SmallTextAndColourHelpers()
        ' A light background gets black text and a dark one white.
        Assert.AreEqual(Color.Black, Tools.IdealTextColor(Color.White))
        Assert.AreEqual(Color.White, Tools.IdealTextColor(Color.Navy))
        ' The characters not allowed in file names, such as : and ?, are removed.
        Assert.AreEqual("ab.txt", Tools.FileNameClear("a:b?.txt"))
        Assert.IsTrue(Tools.AllIsDigit("۱۲3"))
        Assert.IsFalse(Tools.AllIsDigit("1a"))
    End Sub

    <Test>
    Public Sub TtmsReportsItsMissingFile()
        Dim cb As New ComboBox()
        Dim items = cb.Items
        ' The database file is absent here. The list form of GetOstan returns False and adds a
        ' message naming the file; the string form returns an empty string.
        Assert.IsFalse(TTMS.Exists())
        Assert.IsFalse(TTMS.GetOstan(items))
        StringAssert.Contains("TTMS_96.mdb", items(0).ToString())
        Assert.AreEqual("", TTMS.GetOstan("abc"))
    End Sub

    <Test>
    Public Sub ExcelFilesAreWrittenAndReadBack()
        Dim dir = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())
        Directory.CreateDirectory(dir)
        Dim export = GetType(ExportExcel).GetMethod("ExportExcel", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static)
        For Each ext In {".xls", ".xlsx"}
            Dim file = Path.Combine(dir, "t" & ext)
            Assert.IsTrue(CBool(export.Invoke(Nothing, New Object() {file, Table()})))
            Using s = IO.File.OpenRead(file)
                Dim sheet = NPOI.SS.UserModel.WorkbookFactory.Create(s).GetSheetAt(0)
                ' Row 0 holds the headers, so row 2 is the second data row, "ب" with 2.5.
                Assert.AreEqual("ب", sheet.GetRow(2).GetCell(0).StringCellValue)
                Assert.AreEqual(2.5, sheet.GetRow(2).GetCell(1).NumericCellValue)
            End Using
        Next
        Dim shown = Answer("btn2")
        Dim culture = Threading.Thread.CurrentThread.CurrentCulture
        ' German uses a decimal comma. The test expects the number format and the written values
        ' to stay the same under it.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Dim named = Table()
        named.TableName = "T/1:[2]"
        Dim xlsx = Path.Combine(dir, "n.xlsx")
        Dim written = CBool(export.Invoke(Nothing, New Object() {xlsx, named}))
        Threading.Thread.CurrentThread.CurrentCulture = culture
        Assert.IsTrue(written)
        Using s = IO.File.OpenRead(xlsx)
            Dim sheet = NPOI.SS.UserModel.WorkbookFactory.Create(s).GetSheetAt(0)
            ' The characters /, : and the brackets, which sheet names may not hold, each become a
            ' space: "T/1:[2]" turns into "T 1  2 ".
            Assert.AreEqual("T 1  2 ", sheet.SheetName)
            Assert.AreEqual("#,#0.##;[RED](#,#0.##);0", sheet.GetRow(1).GetCell(1).CellStyle.GetDataFormatString())
        End Using
        Dim xml = Path.Combine(dir, "t.xml")
        Assert.IsTrue(ExportExcel.ExportXML(xml, Table()))
        Dim back As New DataSet()
        back.ReadXml(xml)
        Assert.AreEqual(2, back.Tables(0).Rows.Count)
        ' The box caught by the Answer set before the culture change is raised by one of the
        ' exports that follow; the test only expects its text to contain 2.
        StringAssert.Contains("2", shown())
    End Sub

    ''' <summary>
    ''' A new two-row table is built per call; the second row's 2.5 is what the Excel checks read
    ''' back.
    ''' </summary>
    Private Shared Function Table() As DataTable
        Dim dt As New DataTable("T")
        dt.Columns.Add("Name")
        dt.Columns.Add("Amount", GetType(Decimal))
        dt.Rows.Add("الف", 1D)
        dt.Rows.Add("ب", 2.5D)
        Return dt
    End Function
End Class
