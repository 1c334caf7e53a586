' Tests open each dialog for real and let timers from Ui click its buttons, since AzMsgBox and
' AzTblBox do not return until they close. Each Answer or WhenShown call must come before the Show
' it serves. The captured text or values are read only after Show returns. The wait forms are
' modeless, so they are found through Application.OpenForms instead.
Imports System.ComponentModel

Public Class DialogTests
    <Test>
    Public Sub MsgBoxReturnsTheChosenButton()
        ' For YesNo, btn3 is the button the test expects to give No.
        Dim shown = Answer("btn3")
        Dim r = AzMsgBox.Show("آیا ادامه می‌دهید؟", "پرسش", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        Assert.AreEqual(DialogResult.No, r)
        StringAssert.Contains("ادامه", shown())
    End Sub

    <Test>
    Public Sub MsgBoxDropsTheTags()
        Dim shown = Answer("btn2")
        AzMsgBox.Show("ساده <RED>قرمز</RED> و <B>پررنگ</B>", "عنوان")
        StringAssert.Contains("ساده قرمز و پررنگ", shown())
        shown = Answer("btn2")
        ' With True the text is read differently: the shown text is expected to start with "bold
        ' plain", without the b and \b0 marks.
        AzMsgBox.Show("b bold\b0  plain", True)
        StringAssert.StartsWith("bold plain", shown())
    End Sub

    <Test>
    Public Sub MsgBoxHandsBackTheRepeatAnswerBox()
        ' The handler ticks the repeat box and clicks btn1. The test expects Yes, and the ByRef
        ' repeat flag to come back True.
        WhenShown(Of AzMsgBox)(Sub(f)
                                   Dim cb = Find(Of CheckBox)(f, "cbRepeatAnswer")
                                   Assert.IsTrue(cb.Visible)
                                   cb.Checked = True
                                   Find(Of Button)(f, "btn1").PerformClick()
                               End Sub)
        Dim repeat As Boolean = True
        Dim r = AzMsgBox.Show("دوباره بپرسم؟", "پرسش", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1, repeat)
        Assert.AreEqual(DialogResult.Yes, r)
        Assert.IsTrue(repeat)
    End Sub

    <Test>
    Public Sub MsgBoxShortcutsShowTheirNotices()
        Dim shown = Answer("btn2")
        AzMsgBox.ShowNoAccess()
        Assert.IsNotEmpty(shown())
    End Sub

    <Test>
    Public Sub TblBoxShowsTheTable()
        Dim dt As New DataTable()
        dt.Columns.Add("نام")
        dt.Rows.Add("الف")
        dt.Rows.Add("ب")
        ' The handler stores rows and cell in these locals, because the grid is gone once the box
        ' closes.
        Dim rows As Integer, cell As Object = Nothing
        WhenShown(Of AzTblBox)(Sub(f)
                                   Dim grid = Find(Of DataGridView)(f, "grdMain")
                                   rows = grid.Rows.Count
                                   cell = grid.Rows(1).Cells(0).Value
                                   ' Clicking btn2 closes the table box, which lets Show return.
                                   Find(Of Button)(f, "btn2").PerformClick()
                               End Sub)
        AzTblBox.Show(dt, "جدول")
        ' DataGridView counts its new-row line in Rows.Count, so 2 for two data rows means adding
        ' rows is switched off.
        Assert.AreEqual(2, rows)
        Assert.AreEqual("ب", cell)
    End Sub

    <Test>
    Public Sub WaitFormsShowAndHide()
        WaitMessage.Show("لطفا صبر کنید")
        ' A second Show must reuse the notice, since Single throws if two are open. With a Latin
        ' line given, lblLatin must be visible.
        WaitMessage.Show("لطفا صبر کنید", "Please wait")
        Dim notice = Application.OpenForms.OfType(Of WaitMessage).Single
        Assert.IsTrue(notice.Visible)
        Assert.IsTrue(Find(Of Label)(notice, "lblLatin").Visible)
        WaitMessage.Hide()
        Dim owner As New Form()
        WaitSpinner.Show(Nothing)
        ' Shown first without an owner and then with one, the spinner stays a single form, owned
        ' by the last owner given.
        WaitSpinner.Show(owner)
        Dim spinner = Application.OpenForms.OfType(Of WaitSpinner).Single
        Assert.IsTrue(spinner.Visible)
        Assert.AreSame(owner, spinner.Owner)
        WaitSpinner.Hide()
        owner.Dispose()
        ' After Hide, neither wait form may remain open.
        Assert.IsEmpty(Application.OpenForms.OfType(Of WaitMessage))
        Assert.IsEmpty(Application.OpenForms.OfType(Of WaitSpinner))
    End Sub

    <Test>
    Public Sub ExceptionShowsTitleMessageAndError()
        Dim shown = Answer("btn2")
        ' The box is expected to show the caller's message followed by the exception's own
        ' message.
        azExceptionShow.Show(New InvalidOperationException("خرابی"), "عنوان", "پیام")
        StringAssert.Contains("پیام", shown())
        StringAssert.Contains("خرابی", shown())
    End Sub
End Class
