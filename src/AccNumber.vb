' Turns TextBox controls into amount entry boxes that keep their text as a culture-formatted
' decimal with group separators, plus a read-only box that shows a stored Decimal through a format
' string. In AccNumber, TextChanged and Validating rewrite the text after edits while KeyDown
' filters keys, turns + and * into scaling of Value (and - too when negatives are off), and opens
' a calculator on Ctrl+P. AccNumber2 instead reformats only on Validating and when Value is set.
' The decimal separator is read from the current culture on first use and cached per instance. The
' calculator launchers keep one Shared CalcProc per declaring class and feed it text by simulated
' keystrokes.
Imports System.Globalization

<System.CLSCompliant(True)> _
Public Class AccNumber
	Inherits TextBox
	''' <summary>
	''' When False, group separators are stripped from the reformatted text.
	''' </summary>
	Private _AllowThousands As Boolean = True
	''' <summary>
	''' When True, the minus keys are let through to type a sign instead of dividing Value by 1000.
	''' </summary>
	Private _AllowNegative As Boolean = False
	''' <summary>
	''' Culture decimal separator, filled on the first TextChanged pass and used to count fraction
	''' digits.
	''' </summary>
	Private DecimalSeparator As String = ""
	''' <summary>
	''' Set when KeyDown consumed a key, so the KeyPress that follows is swallowed as well and no
	''' character is inserted.
	''' </summary>
	Private BypassKey As Boolean = False
	''' <summary>
	''' While set, both focus handlers return at once, so focus events raised during an alignment
	''' change are ignored.
	''' </summary>
	Private _ChangingTextAlign As Boolean = False
	''' <summary>
	''' Shared by every AccNumber so one calculator window is reused.
	''' </summary>
	Public Shared CalcProc As System.Diagnostics.Process

	Protected Overloads Property Text As String	'Do not show Text Property at designer
		Get
			Return MyBase.Text
		End Get
		Set(value As String)
			MyBase.Text = value
		End Set
	End Property

	Public Overloads Property Value As Decimal
		Get
			' A sign at either end is stripped and applied afterwards, and "0" is prefixed so
			' empty text parses; a failed parse leaves d at 0. The provider is Nothing, so the
			' current culture is used. Example: "1,250.5-" becomes "01,250.5", parses to 1250.5
			' and returns -1250.5.
			Dim str = Text.Trim
			Dim d As Decimal
			If str.StartsWith("-") Then
				Decimal.TryParse("0" & str.Substring(1), Globalization.NumberStyles.Number, Nothing, d)
				d = Decimal.Negate(d)
			ElseIf str.EndsWith("-") Then
				Decimal.TryParse("0" & str.Substring(0, str.Length - 1), Globalization.NumberStyles.Number, Nothing, d)
				d = Decimal.Negate(d)
			Else
				Decimal.TryParse("0" & str, Globalization.NumberStyles.Number, Nothing, d)
			End If
			Return d
		End Get
		Set(value As Decimal)
			Dim str = value.ToString
			' Uses only the decimals the value really has: for 1234.500 the separator is at index
			' 4, so count starts at 8-4-1 = 3, the two trailing zeros bring it to 1, and N1 gives
			' "1,234.5".
			Dim count = str.LastIndexOf(DecimalSeparator)
			If count >= 0 Then
				count = str.Length - count - 1
				' A trailing sign is not a fraction digit, so it is removed before zeros are
				' counted.
				If str.EndsWith("-") Then
					count -= 1
					str = str.Substring(0, str.Length - 1)
				End If
				Do While str.EndsWith("0")
					count -= 1
					str = str.Substring(0, str.Length - 1)
				Loop
				str = value.ToString("N" & count)
				If str.EndsWith(DecimalSeparator) Then
					str = str.Substring(0, str.Length - 1)
				End If
			End If
			Text = str
		End Set
	End Property

	Public Property AllowThousands As Boolean
		Get
			Return _AllowThousands
		End Get
		Set(value As Boolean)
			_AllowThousands = value
		End Set
	End Property

	Public Property AllowNegative As Boolean
		Get
			Return _AllowNegative
		End Get
		Set(value As Boolean)
			_AllowNegative = value
		End Set
	End Property

	''' <summary>
	''' On WM_KEYDOWN the virtual-key codes 37 (Left) and 39 (Right) are exchanged before the base
	''' class sees them, so each arrow moves the caret the other way.
	''' </summary>
	Protected Overrides Function ProcessKeyEventArgs(ByRef m As Message) As Boolean
		Select Case m.Msg
			Case &H100
				Select Case m.WParam.ToInt32
					Case Keys.Left
						m.WParam = New IntPtr(Keys.Right)
					Case Keys.Right
						m.WParam = New IntPtr(Keys.Left)
				End Select
		End Select
		Return MyBase.ProcessKeyEventArgs(m)
	End Function

	Private Sub AccNumber_TextChanged(sender As Object, e As EventArgs) Handles Me.TextChanged
		' Runs on every edit: the text goes through Language.ReversNumFromStandardText first, and
		' if that changes it the caret is shifted by the change in length.
		Dim str = Language.ReversNumFromStandardText(Text)
		If str <> Me.Text Then
			Dim sl = SelectionStart
			Dim OldLength = Text.Length
			Me.Text = str
			sl += (Text.Length - OldLength)
			SelectionStart = sl
		End If

		If DecimalSeparator = String.Empty Then
			' Formatting 1.1 with the current culture puts the decimal separator at index 1.
			DecimalSeparator = 1.1.ToString("#.#").Substring(1, 1)
		End If
		' Both "/" and "." are mapped to the culture separator before the separator is looked for
		' and the fraction digits are counted, keeping the caret where it was.
		Dim caret = SelectionStart
		If Text.Contains("/") AndAlso DecimalSeparator <> "/" Then 'اگر لوکال دقیق با انگلیسی نباشه
			Text = Text.Replace("/", DecimalSeparator)
			SelectionStart = caret
		End If
		If Text.Contains(".") AndAlso DecimalSeparator <> "." Then 'اگر لوکال دقیق با انگلیسی نباشه
			Text = Text.Replace(".", DecimalSeparator)
			SelectionStart = caret
		End If
		' A real TextChanged with a separator present stops here so fraction digits can still be
		' typed; Validating passes Nothing as sender to force the full reformat.
		If sender IsNot Nothing AndAlso Text.Contains(DecimalSeparator) Then
			Return
		End If
		' Empty text becomes 0, which is then fully selected so the next digit replaces it.
		If Text.Trim = String.Empty Then Text = "0"
		If Text = "0" Then Me.SelectAll()
		Dim i = Me.SelectionStart
		' Text starting with 0 or a group separator is left as typed.
		If Text.StartsWith("0") OrElse Text.StartsWith(NumberFormatInfo.CurrentInfo.NumberGroupSeparator) Then
			Return
		End If
		' count ends as the number of fraction digits to keep, leaving out a trailing sign and
		' trailing zeros.
		Dim count = Text.LastIndexOf(DecimalSeparator)
		If count = -1 Then
			count = 0
		ElseIf count >= 0 Then
			count = Me.TextLength - count - 1
			If Text.EndsWith("-") Then count -= 1
			Dim str2 = Text
			Do While str2.EndsWith("0")
				count -= 1
				str2 = str2.Substring(0, str2.Length - 1)
			Loop
		End If


		Dim res = "0"
		Try
			' A lone "-" is kept so a negative number can be started; anything else is parsed and
			' written back with N and count decimals, e.g. "-1234" with count 0 becomes "-1,234"
			' in a culture that writes the minus first.
			If Text.StartsWith("-") Then
				If Text.Trim <> "-" Then
					res = Decimal.Parse(Text, Globalization.NumberStyles.Number).ToString("N" & count)
					' If the culture puts the minus after the number, it is moved to the front
					' while the box has focus.
					If res.EndsWith("-") AndAlso Me.Focused Then res = "-" & res.Substring(0, res.Length - 1)
				Else
					res = Text
				End If
			Else
				res = Decimal.Parse("0" & Text, Globalization.NumberStyles.Number).ToString("N" & count)
			End If
		Catch ex As Exception
			' Unparsable text is reported in a message box titled with the control's Name and
			' replaced by 0.
			AzMsgBox.Show("شماره " & Text & " قابل شناسايي نيست!", Me.Name)
			res = "0"
		End Try
		If _AllowThousands = False Then
			res = res.Replace(System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberGroupSeparator, "")
		End If
		' The caret moves by the change in length: typing a fourth digit into "123" leaves "1234"
		' with the caret at 4, which becomes "1,234" with the caret at 5.
		If Text <> res Then
			i += res.Length - Text.Length
			Text = res
			If i < 0 Then i = 0
		End If
		' The caret is only moved while the box has focus.
		If Me.Focused AndAlso Me.SelectionStart <> i AndAlso i >= 0 Then SelectionStart = i
	End Sub

	Public Sub New()
		MyBase.Text = "0"
	End Sub

	''' <summary>
	''' Drops the character of a key KeyDown already consumed, then clears the flag so only one
	''' KeyPress is affected.
	''' </summary>
	Private Sub AccNumber_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
		If BypassKey Then
			BypassKey = False
			e.Handled = True
		End If
	End Sub

	Private Sub AccNumber_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
		' Digits without modifiers, numpad digits, both separator keys, editing and navigation
		' keys pass through. P is always consumed and opens the calculator only when Ctrl is held.
		If (e.KeyCode >= Keys.D0 AndAlso e.KeyCode <= Keys.D9 AndAlso e.Modifiers = Keys.None) OrElse
		(e.KeyCode >= Keys.NumPad0 AndAlso e.KeyCode <= Keys.NumPad9) OrElse
		e.KeyCode = Keys.Decimal OrElse e.KeyCode = Keys.Divide OrElse
		e.KeyCode = Keys.OemPeriod OrElse e.KeyCode = Keys.OemQuestion OrElse
		e.KeyCode = Keys.Back OrElse e.KeyCode = Keys.Delete OrElse
		e.KeyCode = Keys.Left OrElse e.KeyCode = Keys.Right OrElse
		e.KeyCode = Keys.Home OrElse e.KeyCode = Keys.End OrElse e.KeyCode = Keys.P Then
			If e.KeyCode = Keys.P Then
				ShowCalculator()
				e.Handled = True
				BypassKey = True
			Else
				e.Handled = False
				BypassKey = False
			End If
		ElseIf (e.KeyCode = Keys.Subtract OrElse e.KeyCode = Keys.OemMinus) AndAlso _AllowNegative Then
			'nothing
		ElseIf e.Modifiers = Keys.Control AndAlso (e.KeyCode = Keys.V OrElse e.KeyCode = Keys.C OrElse e.KeyCode = Keys.X) Then
			'nothing
		Else
			' Any other key is consumed. + and = multiply Value by 1000, * or Shift+8 by 100, each
			' refused with a beep when Text.Length exceeds MaxLength - 3 or - 2 or the product
			' would pass Decimal.MaxValue; the caret moves right 4 or 3, the digits added plus one
			' for a group separator.
			Dim i = Me.SelectionStart
			If e.KeyCode = Keys.Add OrElse e.KeyCode = Keys.Oemplus Then
				If Text.Length <= Me.MaxLength - 3 AndAlso Math.Abs(Me.Value) <= Decimal.MaxValue / 1000 Then
					Me.Value *= 1000
					i += 4
				Else
					Beep()
				End If
			ElseIf e.KeyCode = Keys.Multiply OrElse (e.KeyCode = Keys.D8 AndAlso e.Modifiers = Keys.Shift) Then
				If Text.Length <= Me.MaxLength - 2 AndAlso Math.Abs(Me.Value) <= Decimal.MaxValue / 100 Then
					Me.Value *= 100
					i += 3
				Else
					Beep()
				End If
			ElseIf e.KeyCode = Keys.Subtract OrElse e.KeyCode = Keys.OemMinus Then
				' Reached only without AllowNegative: the minus keys divide Value by 1000 and pull
				' the caret back 4, clamped at 0.
				Me.Value /= 1000
				i -= 4
				If i < 0 Then i = 0
			ElseIf e.KeyCode = Keys.OemQuestion Then
				Me.Value /= 100
				i -= 3
				If i < 0 Then i = 0
			End If
			' The caret is clamped to the new text length.
			If i > Text.Length Then i = Text.Length
			If Me.Focused AndAlso Me.SelectionStart <> i AndAlso i >= 0 Then SelectionStart = i
			e.Handled = True
		End If
		' Remembering Handled lets KeyPress drop the character of a consumed key, such as the "+"
		' itself.
		BypassKey = e.Handled
	End Sub

	''' <summary>
	''' On focus the text is right-aligned and fully selected; on losing focus it goes back to left
	''' alignment.
	''' </summary>
	Private Sub AccNumber_GotFocus(sender As Object, e As EventArgs) Handles Me.GotFocus
		If _ChangingTextAlign = True Then Exit Sub
		_ChangingTextAlign = True
		MyBase.SuspendLayout()
		Me.TextAlign = HorizontalAlignment.Right
		Me.SelectAll()
		MyBase.ResumeLayout()
		_ChangingTextAlign = False
	End Sub

	Private Sub AccNumber_LostFocus(sender As Object, e As EventArgs) Handles Me.LostFocus
		If _ChangingTextAlign = True Then Exit Sub
		_ChangingTextAlign = True
		Me.TextAlign = HorizontalAlignment.Left
		_ChangingTextAlign = False
	End Sub

	''' <summary>
	''' Exposes the alignment guard to other code; hidden from the property grid.
	''' </summary>
	<System.ComponentModel.Browsable(False)>
	Public ReadOnly Property ChangingTextAlign As Boolean
		Get
			Return _ChangingTextAlign
		End Get
	End Property

	''' <summary>
	''' Works only with Ctrl held. A value in parentheses loses its first and last character. If the
	''' shared calculator is still running it is activated and sent the box's full text; otherwise a
	''' new CALC.EXE is started through the shell.
	''' </summary>
	Private Sub ShowCalculator()
		If Control.ModifierKeys = Keys.Control Then
			Dim str = Text.Trim
			If str.StartsWith("(") Then
				str = str.Substring(1, str.Length - 2)
			End If
			If CalcProc Is Nothing Then
				CalcProc = New Process
			ElseIf CalcProc.HasExited Then
				CalcProc.Close()
				CalcProc.Dispose()
				CalcProc = New Process
			Else
				AppActivate(CalcProc.Id)
				My.Computer.Keyboard.SendKeys(Me.Text, True)
				Exit Sub
			End If
			With CalcProc.StartInfo
				.UseShellExecute = True
				.RedirectStandardOutput = False
				.FileName = "CALC.EXE"
			End With
			CalcProc.Start()
			Try
				' Activation is tried twice with 800 ms pauses and errors ignored before the keys
				' are sent, blocking the UI thread for about 1.6 seconds.
				AppActivate(CalcProc.Id)
			Catch ex As Exception
			End Try
			Threading.Thread.Sleep(800)
			Try
				AppActivate(CalcProc.Id)
			Catch ex As Exception
			End Try
			Threading.Thread.Sleep(800)
			My.Computer.Keyboard.SendKeys(str, True)
		End If
	End Sub

	Private Sub InitializeComponent()
		Me.SuspendLayout()
		'AccNumber
		Me.ResumeLayout(False)

	End Sub

	Private Sub AccNumber_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Validating
		' Forces the full reformat that TextChanged skips while a separator is present.
		AccNumber_TextChanged(Nothing, Nothing)
	End Sub


End Class

''' <summary>
''' Amount box that leaves the text alone while typing and reformats it only on Validating or when
''' Value is set; it has no AllowThousands or AllowNegative switches.
''' </summary>
<System.CLSCompliant(True)> _
Public Class AccNumber2
	Inherits TextBox
	Private BypassKey As Boolean = False
	Private _ChangingTextAlign As Boolean = False
	Public Shared CalcProc As System.Diagnostics.Process
	''' <summary>
	''' Filled on the first Validating pass or the first read of Value.
	''' </summary>
	Private DecimalSeparator As String = ""

	Protected Overloads Property Text As String	'Do not show Text Property at designer
		Get
			Return MyBase.Text
		End Get
		Set(value As String)
			MyBase.Text = value
		End Set
	End Property

	Public Overloads Property Value As Decimal
		Get
			' Reading Value also rewrites any "." in Text to the culture separator, which is
			' filled here when no Validating has run yet.
			If DecimalSeparator = String.Empty Then
				DecimalSeparator = 1.1.ToString("#.#").Substring(1, 1)
			End If
			If Text.Contains(".") AndAlso DecimalSeparator <> "." Then 'اگر لوکال دقیق با انگلیسی نباشه
				Text = Text.Replace(".", DecimalSeparator)
			End If
			Dim d As Decimal
			' A leading minus is parsed as is; otherwise "0" is prefixed so empty text gives 0. A
			' failed parse also gives 0.
			If Text.StartsWith("-") Then
				Decimal.TryParse(Text, Globalization.NumberStyles.Number, Nothing, d)
			Else
				Decimal.TryParse("0" & Text, Globalization.NumberStyles.Number, Nothing, d)
			End If
			Return d
		End Get
		Set(value As Decimal)
			' The plain ToString text is then reformatted by running the Validating handler
			' directly.
			Text = value.ToString
			AccNumber2_Validating(Nothing, New System.ComponentModel.CancelEventArgs)
		End Set
	End Property

	''' <summary>
	''' Same Left and Right swap as in AccNumber.
	''' </summary>
	Protected Overrides Function ProcessKeyEventArgs(ByRef m As Message) As Boolean
		Select Case m.Msg
			Case &H100
				Select Case m.WParam.ToInt32
					Case Keys.Left
						m.WParam = New IntPtr(Keys.Right)
					Case Keys.Right
						m.WParam = New IntPtr(Keys.Left)
				End Select
		End Select
		Return MyBase.ProcessKeyEventArgs(m)
	End Function

	Public Sub New()
		MyBase.Text = "0"
	End Sub

	Private Sub AccNumber_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
		If BypassKey Then
			BypassKey = False
			e.Handled = True
		End If
	End Sub

	''' <summary>
	''' Same pass-through keys as AccNumber. Keys that match no shortcut here stay unhandled and
	''' reach the box.
	''' </summary>
	Private Sub AccNumber_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
		If (e.KeyCode >= Keys.D0 AndAlso e.KeyCode <= Keys.D9 AndAlso e.Modifiers = Keys.None) OrElse
		(e.KeyCode >= Keys.NumPad0 AndAlso e.KeyCode <= Keys.NumPad9) OrElse
		e.KeyCode = Keys.Decimal OrElse e.KeyCode = Keys.Divide OrElse
		e.KeyCode = Keys.OemPeriod OrElse e.KeyCode = Keys.OemQuestion OrElse
		e.KeyCode = Keys.Back OrElse e.KeyCode = Keys.Delete OrElse
		e.KeyCode = Keys.Left OrElse e.KeyCode = Keys.Right OrElse
		e.KeyCode = Keys.Home OrElse e.KeyCode = Keys.End OrElse e.KeyCode = Keys.P Then
			If e.KeyCode = Keys.P Then
				ShowCalculator()
				e.Handled = True
			Else
				e.Handled = False
			End If
		Else
			Dim i = Me.SelectionStart
			If e.KeyCode = Keys.Add OrElse e.KeyCode = Keys.Oemplus Then
				' A refused scaling still consumes the key after the beep.
				If Text.Length <= Me.MaxLength - 3 AndAlso Math.Abs(Me.Value) <= Decimal.MaxValue / 1000 Then
					Me.Value *= 1000
					i += 4
					e.Handled = True
				Else
					Beep()
					e.Handled = True
				End If
			ElseIf e.KeyCode = Keys.Multiply OrElse (e.KeyCode = Keys.D8 AndAlso e.Modifiers = Keys.Shift) Then
				If Text.Length <= Me.MaxLength - 2 AndAlso Math.Abs(Me.Value) <= Decimal.MaxValue / 100 Then
					Me.Value *= 100
					i += 3
					e.Handled = True
				Else
					Beep()
					e.Handled = True
				End If
			Else
				' Without Ctrl the minus key stays unhandled, so it types a sign.
				If e.Control Then
					If e.KeyCode = Keys.Subtract OrElse e.KeyCode = Keys.OemMinus Then
						Me.Value /= 1000
						i -= 4
						If i < 0 Then i = 0
						e.Handled = True
					End If
				End If
				If e.KeyCode = Keys.OemQuestion Then
					Me.Value /= 100
					i -= 3
					If i < 0 Then i = 0
					e.Handled = True
				End If
			End If
			If i > Text.Length Then i = Text.Length
			If Me.Focused AndAlso Me.SelectionStart <> i AndAlso i >= 0 Then SelectionStart = i
		End If
		' Lets KeyPress drop the character of a consumed key.
		BypassKey = e.Handled
	End Sub

	Private Sub AccNumber_GotFocus(sender As Object, e As EventArgs) Handles Me.GotFocus
		If _ChangingTextAlign = True Then Exit Sub
		_ChangingTextAlign = True
		MyBase.SuspendLayout()
		Me.TextAlign = HorizontalAlignment.Right
		Me.SelectAll()
		MyBase.ResumeLayout()
		_ChangingTextAlign = False
	End Sub

	Private Sub AccNumber_LostFocus(sender As Object, e As EventArgs) Handles Me.LostFocus
		If _ChangingTextAlign = True Then Exit Sub
		_ChangingTextAlign = True
		Me.TextAlign = HorizontalAlignment.Left
		_ChangingTextAlign = False
	End Sub

	<System.ComponentModel.Browsable(False)>
	Public ReadOnly Property ChangingTextAlign As Boolean
		Get
			Return _ChangingTextAlign
		End Get
	End Property

	''' <summary>
	''' Same calculator hand-off as in AccNumber, using this class's own shared process.
	''' </summary>
	Private Sub ShowCalculator()
		If Control.ModifierKeys = Keys.Control Then
			Dim str = Text.Trim
			If str.StartsWith("(") Then
				str = str.Substring(1, str.Length - 2)
			End If
			If CalcProc Is Nothing Then
				CalcProc = New Process
			ElseIf CalcProc.HasExited Then
				CalcProc.Close()
				CalcProc.Dispose()
				CalcProc = New Process
			Else
				AppActivate(CalcProc.Id)
				My.Computer.Keyboard.SendKeys(Me.Text, True)
				Exit Sub
			End If
			With CalcProc.StartInfo
				.UseShellExecute = True
				.RedirectStandardOutput = False
				.FileName = "CALC.EXE"
			End With
			CalcProc.Start()
			Try
				AppActivate(CalcProc.Id)
			Catch ex As Exception
			End Try
			Threading.Thread.Sleep(800)
			Try
				AppActivate(CalcProc.Id)
			Catch ex As Exception
			End Try
			Threading.Thread.Sleep(800)
			My.Computer.Keyboard.SendKeys(str, True)
		End If
	End Sub

	Private Sub AccNumber2_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Validating
		' Reformats with N and the number of characters after the separator, keeping trailing
		' zeros: with "." as separator, "1234.50" has count 7-4-1 = 2 and becomes "1,234.50". Text
		' starting with 0 is left unchanged.
		If DecimalSeparator = String.Empty Then
			DecimalSeparator = 1.1.ToString("#.#").Substring(1, 1)
		End If

		If Text.Trim = String.Empty Then Text = "0"
		If Text = "0" Then Me.SelectAll()
		Dim i = Me.SelectionStart
		If Text.StartsWith("0") OrElse Text.StartsWith(NumberFormatInfo.CurrentInfo.NumberGroupSeparator) Then
			Exit Sub
		End If
		Dim count = Text.LastIndexOf(DecimalSeparator)
		If count = -1 Then
			count = 0
		ElseIf count >= 0 Then
			count = Me.TextLength - count - 1
		End If

		Dim res = "0"
		Try
			' Negative text is parsed, negated to a positive number, formatted and prefixed with
			' "-", so the sign always comes first: "1234-" and "-1234" both become "-1,234".
			If Text.StartsWith("-") OrElse Value < 0 Then
				If Text.Trim <> "-" Then
					res = "-" & Decimal.Negate(Decimal.Parse(Text, Globalization.NumberStyles.Number)).ToString("N" & count)
				Else
					res = Text
				End If
			Else
				res = Decimal.Parse("0" & Text, Globalization.NumberStyles.Number).ToString("N" & count)
			End If
		Catch ex As Exception
			' On a parse failure the message is shown and Validating is cancelled so focus stays;
			' res is still 0, so the text becomes 0.
			AzMsgBox.Show("شماره " & Text & " قابل شناسايي نيست!", Me.Name)
			e.Cancel = True
		End Try

		' The caret shifts by the change in length, clamped at 0.
		If Text <> res Then
			i += res.Length - Text.Length
			Text = res
			If i < 0 Then i = 0
		End If
		If Me.Focused AndAlso Me.SelectionStart <> i AndAlso i >= 0 Then SelectionStart = i
	End Sub
End Class

''' <summary>
''' AccNumber with an extra TextChanged handler that fills its own DecimalSeparator; the base
''' class's private field of the same name is separate.
''' </summary>
<System.CLSCompliant(True)> _
Public Class AccCurrency
	Inherits AccNumber
	Private DecimalSeparator As String = ""
	Public Sub New()
	End Sub

	Private Sub AccCurrency_TextChanged(sender As Object, e As EventArgs) Handles MyBase.TextChanged
		If DecimalSeparator = String.Empty Then
			DecimalSeparator = 1.1.ToString("#.#").Substring(1, 1)
		End If
	End Sub
End Class

''' <summary>
''' Read-only box that shows a stored Decimal through a format string and changes what is copied to
''' the clipboard.
''' </summary>
Public Class AccRialLabel
	Inherits TextBox
	Const WM_COPY As Integer = &H301

	''' <summary>
	''' WM_COPY is handled here and not passed to the base class. The selection goes to the
	''' clipboard with a leading non-digit removed, and an empty selection copies nothing.
	''' </summary>
	Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
		If m.Msg = WM_COPY Then
			Dim str As String = Me.SelectedText
			If Not String.IsNullOrEmpty(str) Then
				System.Windows.Forms.Clipboard.SetText(ModifyForClipboard(str))
			End If
		Else
			MyBase.WndProc(m)
		End If
	End Sub

	''' <summary>
	''' A value in parentheses is copied as a negative number: "(1,200)" gives "-1,200". Otherwise
	''' only the first character is dropped, and only when it is not a digit: "-1,200" gives "1,200".
	''' </summary>
	Private Function ModifyForClipboard(ByVal s As String) As String
		If String.IsNullOrEmpty(s) Then
			ModifyForClipboard = s
		ElseIf s.Length > 2 AndAlso s.StartsWith("(") AndAlso s.EndsWith(")") Then
			ModifyForClipboard = "-" & s.Substring(1, s.Length - 2)
		ElseIf Not Char.IsDigit(s.Chars(0)) Then
			If s.Length > 1 Then
				ModifyForClipboard = s.Substring(1)
			Else
				ModifyForClipboard = ""
			End If
		Else
			ModifyForClipboard = s
		End If
	End Function

	Public Shared CalcProc As System.Diagnostics.Process
	''' <summary>
	''' Nothing for a Decimal is 0.
	''' </summary>
	Private _Value As Decimal = Nothing
	Private _Format As String
	Public Sub New()
		' Positive values show as "1,234.5", negatives in parentheses as "(1,234.5)", and zero as
		' "0".
		Format = "#,#0.##;(#,#0.##)"
		MyBase.ReadOnly = True
	End Sub

	<System.ComponentModel.Category("Behavior")> _
	Public Overloads Property [ReadOnly] As Boolean
		Get
			Return MyBase.ReadOnly
		End Get
		Set(value As Boolean)
			' The value passed in is ignored, so the box stays read-only.
			MyBase.ReadOnly = True
		End Set
	End Property

	Public Property Format As String
		Get
			Return _Format
		End Get
		Set(value As String)
			_Format = value
		End Set
	End Property

	Public Property Value As Decimal
		Get
			Return _Value
		End Get
		Set(value As Decimal)
			' Setting Value rewrites the text; changing Format alone does not.
			_Value = value
			MyBase.Text = _Value.ToString(Format)
		End Set
	End Property

	''' <summary>
	''' With Ctrl held, if the shared calculator is running, it is activated and sent a + keystroke,
	''' or - when Alt is also down. The text follows after two 800 ms waits only if it parses as a
	''' plain number, so a parenthesised negative sends just the operator. Otherwise CALC.EXE is
	''' started and sent the trimmed text.
	''' </summary>
	Private Sub AccRialLabel_DoubleClick(sender As Object, e As EventArgs) Handles Me.DoubleClick
		If Control.ModifierKeys = Keys.Control Then
			Dim str = Me.Text.Trim
			Dim d As Decimal
			If CalcProc Is Nothing Then
				CalcProc = New Process
			ElseIf CalcProc.HasExited Then
				CalcProc.Close()
				CalcProc.Dispose()
				CalcProc = New Process
			Else
				AppActivate(CalcProc.Id)
				If My.Computer.Keyboard.AltKeyDown Then
					Tools.MultiBeep()
					My.Computer.Keyboard.SendKeys("{-}", True)
				Else
					Beep()
					My.Computer.Keyboard.SendKeys("{+}", True)
				End If
				If Not Decimal.TryParse(str, Globalization.NumberStyles.Number, Nothing, d) Then
					Exit Sub
				End If
				Threading.Thread.Sleep(800)
				Try
					AppActivate(CalcProc.Id)
				Catch ex As Exception
				End Try
				Threading.Thread.Sleep(800)
				My.Computer.Keyboard.SendKeys(str, True)
				Exit Sub
			End If
			With CalcProc.StartInfo
				.UseShellExecute = True
				.RedirectStandardOutput = False
				.FileName = "CALC.EXE"
			End With
			CalcProc.Start()
			Threading.Thread.Sleep(800)
			Try
				AppActivate(CalcProc.Id)
			Catch ex As Exception
			End Try
			Threading.Thread.Sleep(800)
			My.Computer.Keyboard.SendKeys(str, True)
		End If
	End Sub
End Class
