' The example program: every control of the library on one window, and a button for each dialog
' and helper, with its result written in the label at the bottom.
Public Class ExampleForm
    Inherits Form

    ''' <summary>
    ''' With RightToLeft set to Yes, the flow panel places its controls from the right edge
    ''' leftward, which suits the Persian captions.
    ''' </summary>
    Private ReadOnly panel As New FlowLayoutPanel With {.Dock = DockStyle.Fill, .RightToLeft = RightToLeft.Yes}
    ''' <summary>
    ''' Each button writes its outcome here. The label is docked at the bottom, so it stays in view
    ''' however many buttons the panel holds.
    ''' </summary>
    Private ReadOnly result As New Label With {.Dock = DockStyle.Bottom, .Height = 60}
    Private ReadOnly amount As New AccNumber With {.Width = 150}
    Private ReadOnly amount2 As New AccNumber2 With {.Width = 150}
    Private ReadOnly currency As New AccCurrency With {.Width = 150}
    Private ReadOnly rial As New AccRialLabel With {.Width = 150}
    Private ReadOnly combo As New AzCombobox With {.StandardText = True, .Searchable = True, .Width = 150}
    Private ReadOnly search As New UcSearchBox With {.Width = 220}
    ''' <summary>
    ''' The starting text is an expression, so the calculation button has something to work on at
    ''' once. The bank account button reads this same box.
    ''' </summary>
    Private ReadOnly input As New TextBox With {.Width = 150, .Text = "1,500*2"}

    Public Sub New()
        Text = "DorraTia"
        Size = New Size(720, 420)
        ' Dock layout works through the Controls collection from its last member back. So the
        ' result label takes the bottom strip first, and the panel fills what is left. Added in
        ' the other order, the filling panel would be laid out first and the label would sit over
        ' it.
        Controls.Add(panel)
        Controls.Add(result)
        rial.Value = 1234567
        combo.Items.AddRange(New Object() {"كيك", "نان", "شير"})
        For Each c As Control In New Control() {amount, amount2, currency, rial, combo, search, input}
            panel.Controls.Add(c)
        Next
        ' Every change of the search text is echoed as its folded StandardText, so the folding can
        ' be watched while typing.
        AddHandler search.TextChanged, Sub(s, e) result.Text = search.StandardText
        Add("پیام", Sub() AzMsgBox.Show("متن <RED>قرمز</RED> و <B>پررنگ</B>", "پیام"))
        ' The DialogResult of the chosen button is shown by name, for example Yes or No.
        Add("پرسش", Sub() result.Text = AzMsgBox.Show("ادامه؟", "پرسش", MessageBoxButtons.YesNo, MessageBoxIcon.Question).ToString())
        Add("در دست ساخت", Sub() AzMsgBox.ShowUnderConstruction())
        Add("بدون دسترسی", Sub() AzMsgBox.ShowNoAccess())
        Add("جدول", Sub() AzTblBox.Show(Table(), "جدول نمونه"))
        Add("صبر", Sub()
                       WaitMessage.Show(Me, "لطفا صبر کنید", "Please wait")
                       ' The shared Hide is handed over as a delegate, and the Forms timer in
                       ' Later calls it on the UI thread.
                       Later(AddressOf WaitMessage.Hide)
                   End Sub)
        Add("چرخنده", Sub()
                          WaitSpinner.Show(Me)
                          Later(AddressOf WaitSpinner.Hide)
                      End Sub)
        ' The workbook goes to the user's temp folder, so no folder needs choosing.
        Add("اکسل", Sub() ExportExcel.ExportDataTableToExcel(Table(), "نمونه", IO.Path.GetTempPath()))
        Add("به حروف", Sub() result.Text = Tools.Num2Alphabet(amount.Value))
        Add("حساب ملی", Sub()
                            ' msg starts with the success text and is handed to the check. The
                            ' tests show the check writes its own reason into msg when an account
                            ' fails.
                            Dim msg As String = "درست است"
                            Tools.CheckBankMelliPersonAccount(input.Text, msg)
                            result.Text = msg
                        End Sub)
        Add("محاسبه", Sub() result.Text = Tools.CalcFloat(input.Text))
        Add("صفحه‌کلید", Sub()
                             ' Only English switches to Persian; Persian or any other layout
                             ' switches to English.
                             Language.Keyboard = If(Language.Keyboard = Language.Keyboards.English, Language.Keyboards.Persian, Language.Keyboards.English)
                             result.Text = Language.Keyboard.ToString()
                         End Sub)
        Add("استان‌ها", Sub()
                            ' The items are cleared first, so the provinces replace the sample
                            ' words. Item 0 is either the first province or, as the TTMS test
                            ' shows, the message naming the missing database file.
                            combo.Items.Clear()
                            TTMS.GetOstan(combo.Items)
                            result.Text = CStr(combo.Items(0))
                        End Sub)
    End Sub

    Private Sub Add(ByVal caption As String, ByVal act As Action)
        Dim b As New Button With {.Text = caption, .AutoSize = True}
        ' The Click handler drops the sender and event arguments, so any parameterless action can
        ' back a button.
        AddHandler b.Click, Sub() act()
        panel.Controls.Add(b)
    End Sub

    ' Runs act after 1.5 s while the message loop goes on, so a shown notice gets painted.
    Private Shared Sub Later(ByVal act As Action)
        Dim t As New Windows.Forms.Timer With {.Interval = 1500}
        AddHandler t.Tick, Sub()
                               ' Disposing the timer in its first tick makes it fire once. Without
                               ' this, act would run again every 1.5 s.
                               t.Dispose()
                               act()
                           End Sub
        t.Start()
    End Sub

    ''' <summary>
    ''' A new table is built on each call, so changes made by one dialog never reach the next.
    ''' </summary>
    Private Shared Function Table() As DataTable
        Dim dt As New DataTable("T")
        dt.Columns.Add("نام")
        dt.Columns.Add("مبلغ", GetType(Decimal))
        dt.Rows.Add("كيك", 12000D)
        dt.Rows.Add("نان", 2500D)
        Return dt
    End Function

    ''' <summary>
    ''' WinForms needs a single-threaded apartment for the clipboard, drag and drop and common
    ''' dialogs.
    ''' </summary>
    <STAThread>
    Public Shared Sub Main()
        Application.Run(New ExampleForm())
    End Sub
End Class
