' Tests check the amount boxes, the rial label, the combo and the search box by setting Text or
' Value and comparing what comes back. Small subclasses reach protected hooks: Amount raises
' OnKeyDown and OnValidating, Amount2 returns the Cancel flag of validation, and Rial sends a copy
' message through WndProc. Whenever an entry is refused, Answer from Ui clicks the message box it
' raises.
Imports System.ComponentModel

Public Class ControlTests
    Private Class Amount
        Inherits AccNumber
        Sub Press(ByVal key As Keys)
            OnKeyDown(New KeyEventArgs(key))
        End Sub
        ''' <summary>
        ''' Validate discards Cancel. Amount2.Validate returns it, so a test can assert that an
        ''' entry was refused.
        ''' </summary>
        Sub Validate()
            OnValidating(New CancelEventArgs())
        End Sub
    End Class

    Private Class Amount2
        Inherits AccNumber2
        Function Validate() As Boolean
            Dim e As New CancelEventArgs()
            OnValidating(e)
            Return e.Cancel
        End Function
    End Class

    Private Class Rial
        Inherits AccRialLabel
        Sub Copy()
            ' &H301 is the Win32 WM_COPY message. Reading Handle creates the window, so the
            ' message has a target.
            Dim m = Message.Create(Handle, &H301, IntPtr.Zero, IntPtr.Zero)
            WndProc(m)
        End Sub
    End Class

    <Test>
    Public Sub AmountGroupsDigitsAndReadsPersianDigits()
        Dim box As New Amount()
        box.Text = "1234567"
        Assert.AreEqual("1,234,567", box.Text)
        box.Text = "۱۲۳۴"
        Assert.AreEqual("1,234", box.Text)
        Assert.AreEqual(1234D, box.Value)
        box.Value = 2500.5D
        box.Validate()
        Assert.AreEqual(2500.5D, box.Value)
        ' A slash stands for the decimal point: "12/" reads back as "12.", and "12/5" validates to
        ' 12.5.
        box.Text = "12/"
        Assert.AreEqual("12.", box.Text)
        box.Text = "12/5"
        box.Validate()
        Assert.AreEqual(12.5D, box.Value)
    End Sub

    <Test>
    Public Sub AmountKeysMultiplyAndDivide()
        Dim box As New Amount()
        box.Value = 12
        ' The worked chain runs 12 to 12000 with Add (times 1000), then to 1,200,000 with Multiply
        ' (times 100), then to 1200 with Subtract (divided by 1000).
        box.Press(Keys.Add)
        Assert.AreEqual(12000D, box.Value)
        box.Press(Keys.Multiply)
        Assert.AreEqual(1200000D, box.Value)
        box.Press(Keys.Subtract)
        Assert.AreEqual(1200D, box.Value)
        ' With MaxLength 4, a further Add would need 1,200,000, which is longer than four
        ' characters, so the value stays 1200.
        box.MaxLength = 4
        box.Press(Keys.Add)
        Assert.AreEqual(1200D, box.Value)
    End Sub

    <Test>
    Public Sub AmountRefusesTextItCannotRead()
        Dim box As New Amount()
        ' Answer goes in before Validate, because the message box is modal and Validate does not
        ' return until the box is clicked.
        Dim shown = Answer("btn2")
        box.Text = "12.5.3"
        box.Validate()
        Assert.AreEqual("0", box.Text)
        StringAssert.Contains("12.5.3", shown())
    End Sub

    <Test>
    Public Sub Amount2AndCurrencyReformat()
        Dim box As New Amount2()
        box.Text = "12.5"
        Assert.AreEqual(12.5D, box.Value)
        box.Text = "1234.50"
        Assert.AreEqual("1234.50", box.Text)
        ' Amount2 keeps the typed text as it is until validation. Validation then groups it and
        ' does not cancel.
        Assert.IsFalse(box.Validate())
        Assert.AreEqual("1,234.50", box.Text)
        Dim shown = Answer("btn2")
        box.Text = "12a"
        Assert.IsTrue(box.Validate())
        Dim cur As New AccCurrency()
        cur.Text = "98765"
        Assert.AreEqual("98,765", cur.Text)
    End Sub

    <Test>
    Public Sub RialLabelFormatsAndCopiesWithoutTheSign()
        Dim lbl As New Rial()
        lbl.ReadOnly = False
        Assert.IsTrue(lbl.ReadOnly)
        lbl.Value = -1234.5D
        ' Negatives show in parentheses on screen but copy with a leading minus sign.
        Assert.AreEqual("(1,234.5)", lbl.Text)
        lbl.SelectAll()
        lbl.Copy()
        Assert.AreEqual("-1,234.5", Clipboard.GetText())
    End Sub

    <Test>
    Public Sub ComboFoldsAndSearches()
        Dim cb As New AzCombobox With {.StandardText = True, .Searchable = True}
        cb.Items.AddRange(New Object() {"كيك", "نان"})
        ' Persian kaf and yeh fold to their Arabic forms, and the Persian digits fold to Latin.
        cb.Text = "کیک ۱۲"
        Assert.AreEqual("كيك 12", cb.Text)
    End Sub

    <Test>
    Public Sub SearchBoxFoldsClearsAndRaisesTextChanged()
        Dim sb As New UcSearchBox()
        Dim raised As Integer
        AddHandler sb.TextChanged, Sub(s, e) raised += 1
        sb.Text = "کیک 12"
        Assert.AreEqual(Language.StandardText("کیک 12", False), sb.StandardText)
        ' StandardTextAndDigit folds the letters as StandardText does but turns the digits
        ' Persian.
        Assert.AreEqual("كيك ۱۲", sb.StandardTextAndDigit)
        Assert.AreEqual(1, raised)
        ' The first menu item clears the text, raising TextChanged a second time. The second item
        ' sets OnSorted.
        Dim menu = sb.ContextMenuStrip.Items.OfType(Of ToolStripMenuItem).ToList()
        menu(0).PerformClick()
        Assert.AreEqual("", sb.Text)
        Assert.AreEqual(2, raised)
        menu(1).PerformClick()
        Assert.IsTrue(sb.OnSorted)
    End Sub
End Class
