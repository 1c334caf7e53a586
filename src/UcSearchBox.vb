' The control wraps a SearchBox text field and passes its text, selection, length limit, scroll
' bars and text back color straight through, so a host screen can treat the whole thing as one
' input. Typing in the inner field raises the control's own TextChanged event with an empty
' MyTextChangedEvent argument. The clear button empties the field, and the context menu's clear
' item reuses that button, so both routes clear the field the same way. The sorted-columns flag
' lives only in the check box, which the menu item writes to and whose changes tick the item.
' ShowAdvance shows or hides the help button and the check box together.
Imports Telerik.WinControls.UI
Imports System.Windows.Forms
Imports System.Drawing

<AttributeUsage(System.AttributeTargets.All, inherited:=True, AllowMultiple:=False), _
System.CLSCompliantAttribute(True), System.ComponentModel.DefaultEvent("TextChanged")> _
Partial Public Class UcSearchBox
    Inherits System.Windows.Forms.UserControl

    Public Sub New()
        InitializeComponent()
        ' Set after InitializeComponent so it wins over any designer value; it matches the inner
        ' field's beige.
        MyBase.BackColor = Color.Beige
    End Sub

    Protected Overloads Overrides Sub OnCreateControl()
        MyBase.OnCreateControl()
        Me.SetStyle(ControlStyles.UserPaint, True)
    End Sub
    <System.ComponentModel.Browsable(False)> _
   Public ReadOnly Property StandardText() As String
        Get
            ' Hidden from the designer grid and computed entirely by SearchBox; this control adds
            ' no logic of its own.
            Return txtSearchBox.StandardText
        End Get
    End Property
    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property StandardTextAndDigit() As String
        Get
            Return txtSearchBox.StandardTextAndDigit
        End Get
    End Property

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Class MyTextChangedEvent
        Inherits EventArgs
    End Class
    Public Delegate Sub MyTextChangedHandler(ByVal sender As Object, ByVal e As MyTextChangedEvent)
    ''' <summary>
    ''' This declaration implicitly shadows Control.TextChanged, so only code holding a UcSearchBox
    ''' reference receives it; handlers attached through a plain Control reference do not.
    ''' </summary>
    Public Event TextChanged As MyTextChangedHandler
    Private Sub txtSearchBox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSearchBox.TextChanged
        RaiseEvent TextChanged(Me, New MyTextChangedEvent())
    End Sub
    ''' <summary>
    ''' No text is stored here. Setting this writes to txtSearchBox, whose own TextChanged is
    ''' forwarded by the handler above.
    ''' </summary>
    Public Overrides Property Text As String
        Get
            Return txtSearchBox.Text
        End Get
        Set(ByVal value As String)
            txtSearchBox.Text = value
        End Set
    End Property

    ''' <summary>
    ''' The value lives only in cbOnSorted.Checked, so the check box, the menu item and callers all
    ''' read the same state.
    ''' </summary>
    Public Property OnSorted As Boolean
        Get
            Return cbOnSorted.Checked
        End Get
        Set(ByVal value As Boolean)
            cbOnSorted.Checked = value
        End Set
    End Property

    Public Sub SelectAll()
        txtSearchBox.SelectAll()
    End Sub

    Public Property SelectionStart As Integer
        Get
            Return txtSearchBox.SelectionStart
        End Get
        Set(ByVal value As Integer)
            txtSearchBox.SelectionStart = value
        End Set
    End Property

    Protected Property SelectionLength As Integer
        Get
            Return txtSearchBox.SelectionLength
        End Get
        Set(ByVal value As Integer)
            txtSearchBox.SelectionLength = value
        End Set
    End Property
    Protected Property SelectedText As String
        Get
            Return txtSearchBox.SelectedText
        End Get
        Set(ByVal value As String)
            txtSearchBox.SelectedText = value
        End Set
    End Property
    ''' <summary>
    ''' Gets or sets a value specifying the maximum number of characters that can be entered by a user.
    ''' </summary>
    ''' <returns>Returns an integer.</returns>
    ''' <remarks>This property returns the value of the MaxLength, which defines the maximum count of allowed characters.</remarks>

    Public Property MaxLength As Integer
        Get
            Return txtSearchBox.MaxLength
        End Get
        Set(ByVal value As Integer)
            txtSearchBox.MaxLength = value
        End Set
    End Property
    ''' <summary> 
    ''' Represents the root of the element tree.
    ''' </summary>
    ''' <value>An root of elements.</value>
    ''' <returns>An RootRadElement value.</returns>

    Public ReadOnly Property RootElement As Telerik.WinControls.RootRadElement
        Get
            Return txtSearchBox.RootElement
        End Get
    End Property
    ''' <summary>
    ''' Determines whether the RadTextBoxBaseElement can display scroll bars.
    ''' </summary>
    ''' <value>The default values are None</value>
    ''' <returns>Returns a ScrollBars enumeration values.</returns>
    ''' <remarks> see <see cref="ScrollBars">More</see></remarks>

    Public Property ScrollBars() As ScrollBars
        Get
            Return txtSearchBox.ScrollBars
        End Get
        Set(ByVal value As ScrollBars)
            txtSearchBox.ScrollBars = value
        End Set
    End Property
    Public Property TextBackColor() As Color
        Get
            Return txtSearchBox.BackColor
        End Get
        Set(value As Color)
            txtSearchBox.BackColor = value
        End Set
    End Property

    ''' <summary>
    ''' Defaults to True to match the designer, where the help button and the check box start
    ''' visible.
    ''' </summary>
    Private fShowAdvance As Boolean = True
    Public Property ShowAdvance As Boolean
        Get
            Return fShowAdvance
        End Get
        Set(ByVal value As Boolean)
            fShowAdvance = value
            ' The clear button is not affected and stays visible in both states.
            btnHelp.Visible = fShowAdvance
            cbOnSorted.Visible = fShowAdvance
        End Set
    End Property

    ''' <summary>
    ''' This focuses the UserControl itself; OnEnter below then moves focus to the inner field.
    ''' </summary>
    Public Overloads Function Focus() As Boolean
        Return MyBase.Focus()
    End Function
    Protected Overrides Sub OnEnter(ByVal e As System.EventArgs)
        MyBase.OnEnter(e)
        ' The guard skips the call when the field is not assigned or cannot take focus, for
        ' example when it is hidden or disabled.
        If txtSearchBox IsNot Nothing AndAlso txtSearchBox.CanFocus Then txtSearchBox.Focus()
    End Sub

    Private Sub btnClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClear.Click
        ' If the field already held text, this raises the forwarded TextChanged with an empty
        ' value.
        txtSearchBox.Text = String.Empty
    End Sub

    Private Sub miOnSorted_Click(sender As Object, e As EventArgs) Handles miOnSorted.Click
        ' Because the designer sets CheckOnClick, Checked has already flipped when Click runs. For
        ' example, if the item is unchecked, one click makes Checked True, and this line then
        ' checks cbOnSorted.
        cbOnSorted.Checked = miOnSorted.Checked
    End Sub

    Private Sub cbOnSorted_CheckedChanged(sender As Object, e As EventArgs) Handles cbOnSorted.CheckedChanged
        ' Keeps the menu item's tick in step when the check box is ticked directly or through
        ' OnSorted.
        miOnSorted.Checked = cbOnSorted.Checked
    End Sub

    Private Sub miClear_Click(sender As Object, e As EventArgs) Handles miClear.Click
        ' Routes through btnClear_Click so clearing logic lives in one handler. The Ctrl+X
        ' shortcut set in the designer also ends up here.
        btnClear.PerformClick()
    End Sub

    Private Sub btnHelp_Click(sender As Object, e As EventArgs) Handles btnHelp.Click
        ' The help text is shown with a single OK button and an information icon. The tag markers
        ' inside the string are passed to AzMsgBox.Show unchanged.
        AzMsgBox.Show("متنی که در این قسمت وارد می‌کنید در کلیه ستون‌های جدول نمایش داده شده جستجو می‌شود و فقط سطر‌های حاوی متن داده شده در یکی از ستون‌ها نمایش داده می‌شود." &
                      vbCrLf & "در این خصوص به موارد زیر دقت نمایید." & vbCrLf &
                      "<BLU><B>1- اگر می‌خواهید جستجو فقط در یک ستون صورت گیرد، روی عنوان آن ستون کلیک کنید تا مرتب شود، سپس تیک کناری را بزنید." & vbCrLf &
                      "2- جستجو در اعداد از ابتدا صورت می‌گیرد. ولی در متون و تاریخ‌ها جستجو آزاد صورت می‌گیرد و هر جای متن باشد یافت می‌شود." & vbCrLf &
                      "3- برای حذف کل متن جهت وارد کردن متن جستجوی دیگری، استفاده از کلید تعبیه شده سریعتر از حذف با کی‌برد هست." & vbCrLf &
                      "4- اگر تعداد اطلاعات جدول زیاد باشد (ستون‌هاxسطرها)ممکن است نمایش نتیجه جستجوی اولین حروف زمانبر باشد.</B></BLU>",
                      "راهنما", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub
End Class
