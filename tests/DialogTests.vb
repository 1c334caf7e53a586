Public Class DialogTests
    <Test>
    Public Sub MsgBoxReturnsTheChosenButton()
        Dim shown = Answer("btn3")
        Dim r = AzMsgBox.Show("آیا ادامه می‌دهید؟", "پرسش", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        Assert.AreEqual(DialogResult.No, r)
        StringAssert.Contains("ادامه", shown())
    End Sub
End Class
