' Shows a modal, right-to-left message dialog with a title, an icon, the message, up to three
' reusable buttons and a data grid, and returns the DialogResult of the button used. Every Show
' and ShowDialog overload fills in defaults and funnels into the nine-argument ShowDialog. That
' method lays out the message, picks the icon and the button texts and results, then runs the
' modal loop and disposes the form, so each instance serves one dialog. Plain messages are scanned
' for colour and bold tag pairs in a fixed order, and each later pass corrects the spans recorded
' by earlier ones through CorrectIndexes. The grid's table reaches the form through a shared field
' set before the form is built, the button choice is kept in fields so focus can be restored
' later, and WndProc lets the window be dragged from anywhere in its client area.
Imports System.Drawing.Text

Public Class AzTblBox
    ''' <summary>
    ''' Win32 hit-test message and two of its results; WndProc uses them to make client-area hits
    ''' behave like title-bar hits.
    ''' </summary>
    Private Const WM_NCHITTEST As Integer = &H84
    Private Const HTCLIENT As Integer = &H1
    Private Const HTCAPTION As Integer = &H2

    ''' <summary>
    ''' Kept from the last ShowDialog call so AzTblBox_Enter can put focus back on the default
    ''' button.
    ''' </summary>
    Private _Buttons As MessageBoxButtons
    Private _DefaultButton As MessageBoxDefaultButton
    ''' <summary>
    ''' Upper limit on the tag pairs converted per tag kind; pairs beyond it stay in the text as
    ''' literal tags.
    ''' </summary>
    Private Const MaxMsgTags = 50
    ''' <summary>
    ''' Shared by all instances: Show(dt, msg) stores the table here and every later ShowDialog
    ''' binds the grid to it, so a table stays bound until another one is assigned.
    ''' </summary>
    Private Shared GridTable As DataTable

    ''' <summary>
    ''' The base handler computes the hit test first, and only results of client or nowhere (0) are
    ''' rewritten, so real border hits keep their meaning; in the designer all messages pass through
    ''' unchanged.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As Message)
        If Not DesignMode Then
            Select Case m.Msg
                Case WM_NCHITTEST
                    MyBase.WndProc(m)
                    If m.Result.ToInt32() = HTCLIENT OrElse m.Result.ToInt32() = 0 Then
                        m.Result = CType(HTCAPTION, IntPtr)
                    End If
                    Return
            End Select
        End If
        MyBase.WndProc(m)
    End Sub

    Public Function AddLineFeed(Str As String) As String
        Return Str
    End Function

    Public Shadows Function ShowDialog(ByVal msg As String, ByVal Title As String, ByVal Buttons As System.Windows.Forms.MessageBoxButtons, ByVal icon As MessageBoxIcon, ByVal DefaultButton As MessageBoxDefaultButton, ByVal Options As MessageBoxOptions) As System.Windows.Forms.DialogResult
        Return ShowDialog(msg, Title, Buttons, icon, DefaultButton, Options, RightToLeft.Yes, False, False) ' RightToLeft.Yes
    End Function

    Public Shadows Function ShowDialog(ByVal msg As String, ByVal Title As String, ByVal Buttons As System.Windows.Forms.MessageBoxButtons, ByVal icon As MessageBoxIcon, ByVal DefaultButton As MessageBoxDefaultButton, ByVal Options As MessageBoxOptions, ByVal RTL As RightToLeft) As System.Windows.Forms.DialogResult
        Return ShowDialog(msg, Title, Buttons, icon, DefaultButton, Options, RTL, False, False)
    End Function

    Public Shadows Function ShowDialog(ByVal msg As String, ByVal Title As String, ByVal Buttons As System.Windows.Forms.MessageBoxButtons, ByVal icon As MessageBoxIcon, ByVal DefaultButton As MessageBoxDefaultButton, ByVal Options As MessageBoxOptions, ByVal RTL As RightToLeft, ByVal UseRtf As Boolean) As System.Windows.Forms.DialogResult
        Return ShowDialog(msg, Title, Buttons, icon, DefaultButton, Options, RTL, UseRtf, False)
    End Function

    ''' <summary>
    ''' Adjusts earlier spans (aStart = start, aEnd = length, first aCount entries) after a tag pair
    ''' of another kind was cut out; i and j are the opening and closing tag positions before the
    ''' cut, an opening tag being 2 + TagLen characters and a closing tag 3 + TagLen. With
    ''' &lt;GRN&gt; (TagLen 3) at i = 4 and &lt;/GRN&gt; at j = 12, a span at 0 of length 20
    ''' encloses both and shrinks by 11 to 9, while a span starting at 15 moves back by 11 to 4.
    ''' </summary>
    Private Sub CorrectIndexes(ByVal aStart() As Integer, ByVal aEnd() As Integer, ByVal aCount As Integer, ByVal i As Integer, ByVal j As Integer, ByVal TagLen As Integer)
        Dim k As Integer
        For k = 0 To aCount - 1
            ' Lengths are split by where the span ends: past the closing tag, or between the two
            ' tags.
            If aStart(k) + aEnd(k) > j Then
                If aStart(k) <= i Then
                    aEnd(k) -= 5 + 2 * TagLen
                Else
                    If aStart(k) <= j Then
                        aEnd(k) -= 3 + TagLen
                    End If
                End If
            Else
                If aStart(k) + aEnd(k) > i Then
                    If aStart(k) <= i Then
                        aEnd(k) -= 2 + TagLen
                    End If
                End If
            End If
            ' Starts are shifted on their own: a span after the closing tag loses both tags in
            ' front of it, and one between the tags loses only the opening tag.
            If aStart(k) > j Then
                aStart(k) -= 5 + 2 * TagLen
            Else
                If aStart(k) > i Then
                    aStart(k) -= 2 + TagLen
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Does the work for every overload and must run on a fresh instance, because it ends by
    ''' disposing the form.
    ''' </summary>
    Public Shadows Function ShowDialog(ByVal msg As String, ByVal Title As String, ByVal Buttons As System.Windows.Forms.MessageBoxButtons, ByVal icon As MessageBoxIcon, ByVal DefaultButton As MessageBoxDefaultButton, ByVal Options As MessageBoxOptions, ByVal RTL As RightToLeft, ByVal UseRtf As Boolean, ByVal ShowRepeatAnswer As Boolean) As System.Windows.Forms.DialogResult
        grdMain.DataSource = GridTable
        grdMain.ShowRowHeaderColumn = False

        ' Prefixes a carriage return, giving a blank first line, and turns each CRLF into a single
        ' CR so every line break is one character in the text the tag passes index.
        msg = vbCr + msg.Replace(vbCrLf, vbCr)
        _Buttons = Buttons
        _DefaultButton = DefaultButton

        lblMsg.RightToLeft = RTL
        lblTemp.RightToLeft = RTL

        Refresh()
        msg = AddLineFeed(msg)
        lblTitle.Text = Title
        ' lblTemp gets the message with tags still in; lblMsg_TextChanged then overwrites it
        ' whenever lblMsg's text changes.
        lblTemp.Text = msg

        ' ---------------------------------------------------
        ' ----       Convert Special Tags to Rtf
        ' ---------------------------------------------------
        If UseRtf Then
            ' msg is spliced into the RTF body as it is, so it may carry RTF control words, such
            ' as \cf1 for the single red colour-table entry, and any braces or backslashes in it
            ' are read as RTF; the tag passes below are not run on this path.
            lblMsg.Rtf = "{\rtf1\fbidis\ansi\ansicpg1256\deff0\deflang1065{\colortbl ;\red255\green0\blue0;}" +
                "\viewkind4\uc1\pard\rtlpar\qr\rtlch\fs24\" + msg + "}"
        Else
            ' Every position below is read from lblMsg.Text after each assignment, so the offsets
            ' match what Select expects.
            lblMsg.Text = msg
            Dim i, aStart() As Integer
            Dim aEnd(), aStartGrn() As Integer
            Dim aEndGrn(), aStartBlu() As Integer
            Dim aEndBlu(), aStartB() As Integer
            Dim Count As Integer
            Dim CountGrn As Integer
            Dim CountBlu As Integer
            Dim CountB As Integer
            Dim aEndB() As Integer
            Dim j As Integer

            ' The pass order RED, GRN, BLU, B matters: each pass removes its own tags from the
            ' live text and corrects the spans of every earlier kind, so spans collected earlier
            ' stay valid; tags are matched case-sensitively.
            i = lblMsg.Text.IndexOf("<RED>")
            ' An upper bound of MaxMsgTags gives 51 slots, enough for the at most 50 pairs the
            ' loop admits.
            ReDim aStart(MaxMsgTags), aEnd(MaxMsgTags)
            Count = 0

            ' Pairs are matched first to first: the earliest opening tag with the first closing
            ' tag after it.
            While i >= 0 And Count < MaxMsgTags
                j = lblMsg.Text.IndexOf("</RED>", i)
                ' IndexOf returns -1 when no closing tag follows, which ends this pass and leaves
                ' that opening tag and any later ones as text.
                If j <= i Then
                    Exit While
                End If
                ' Cuts both tags and keeps the inner text: for "ab<RED>xyz</RED>c", i = 2 and
                ' j = 10, giving "abxyzc" and a span at start 2 with length 10 - 2 - 5 = 3.
                lblMsg.Text = lblMsg.Text.Substring(0, i) + lblMsg.Text.Substring(i + 5, j - i - 5) + lblMsg.Text.Substring(j + 6)
                aStart(Count) = i
                aEnd(Count) = j - i - 5
                i = lblMsg.Text.IndexOf("<RED>")
                Count = Count + 1
            End While

            i = lblMsg.Text.IndexOf("<GRN>")
            ReDim aStartGrn(MaxMsgTags), aEndGrn(MaxMsgTags)
            CountGrn = 0
            While i >= 0 And CountGrn < MaxMsgTags
                j = lblMsg.Text.IndexOf("</GRN>", i)
                If j <= i Then
                    Exit While
                End If
                lblMsg.Text = lblMsg.Text.Substring(0, i) + lblMsg.Text.Substring(i + 5, j - i - 5) + lblMsg.Text.Substring(j + 6)
                aStartGrn(CountGrn) = i
                aEndGrn(CountGrn) = j - i - 5
                ' <GRN> is 2 + 3 characters long, hence TagLen 3; the red spans were measured in
                ' text that still held these tags.
                CorrectIndexes(aStart, aEnd, Count, i, j, 3) ' Correct <RED> positions 
                i = lblMsg.Text.IndexOf("<GRN>")
                CountGrn = CountGrn + 1
            End While

            i = lblMsg.Text.IndexOf("<BLU>")
            ReDim aStartBlu(MaxMsgTags), aEndBlu(MaxMsgTags)
            CountBlu = 0
            While i >= 0 And CountBlu < MaxMsgTags
                j = lblMsg.Text.IndexOf("</BLU>", i)
                If j <= i Then
                    Exit While
                End If
                lblMsg.Text = lblMsg.Text.Substring(0, i) + lblMsg.Text.Substring(i + 5, j - i - 5) + lblMsg.Text.Substring(j + 6)
                aStartBlu(CountBlu) = i
                aEndBlu(CountBlu) = j - i - 5
                ' Each blue pair corrects both earlier kinds, red first and then green.
                CorrectIndexes(aStart, aEnd, Count, i, j, 3) ' Correct <RED> positions 
                CorrectIndexes(aStartGrn, aEndGrn, CountGrn, i, j, 3) ' Correct <GRN> positions 
                i = lblMsg.Text.IndexOf("<BLU>")
                CountBlu = CountBlu + 1
            End While

            i = lblMsg.Text.IndexOf("<B>")
            ReDim aStartB(MaxMsgTags), aEndB(MaxMsgTags)
            CountB = 0
            While i >= 0 And CountB < MaxMsgTags
                j = lblMsg.Text.IndexOf("</B>", i)
                If j <= i Then
                    Exit While
                End If
                ' <B> and </B> are 3 and 4 characters long, so TagLen is 1 in this pass.
                lblMsg.Text = lblMsg.Text.Substring(0, i) + lblMsg.Text.Substring(i + 3, j - i - 3) + lblMsg.Text.Substring(j + 4)
                aStartB(CountB) = i
                aEndB(CountB) = j - i - 3
                CorrectIndexes(aStart, aEnd, Count, i, j, 1) ' Correct <RED> positions 
                CorrectIndexes(aStartGrn, aEndGrn, CountGrn, i, j, 1) ' Correct <GRN> positions 
                CorrectIndexes(aStartBlu, aEndBlu, CountBlu, i, j, 1) ' Correct <BLU> positions 
                i = lblMsg.Text.IndexOf("<B>")
                CountB = CountB + 1
            End While

            ' Formatting is applied only after all tags are gone, so the stored spans refer to the
            ' final text; each loop walks its spans from last to first.
            While Count > 0
                Count = Count - 1
                lblMsg.Select(aStart(Count), aEnd(Count))
                lblMsg.SelectionColor = Color.DarkRed
                ' Clears the selection so no text is left highlighted when the dialog appears.
                lblMsg.Select(0, 0)
            End While

            While CountGrn > 0 ' Select <GRN> sections
                CountGrn = CountGrn - 1
                lblMsg.Select(aStartGrn(CountGrn), aEndGrn(CountGrn))
                lblMsg.SelectionColor = Color.DarkGreen
                lblMsg.Select(0, 0)
            End While

            While CountBlu > 0 ' Select <BLU> sections (DodgerBlue= Light Blue)
                CountBlu = CountBlu - 1
                lblMsg.Select(aStartBlu(CountBlu), aEndBlu(CountBlu))
                lblMsg.SelectionColor = Color.DodgerBlue
                lblMsg.Select(0, 0)
            End While

            While CountB > 0
                CountB = CountB - 1
                lblMsg.Select(aStartB(CountB), aEndB(CountB))
                ' Each span gets a new bold Font built from the control's own family and size.
                lblMsg.SelectionFont = New Font(lblMsg.Font.FontFamily, lblMsg.Font.Size, FontStyle.Bold)
                lblMsg.Select(0, 0)
            End While
        End If
        ' ---------------------------------------

        Select Case icon
            ' Keys name entries in ImageList1, which lblIcon draws from; None clears the key so no
            ' icon is shown.
            Case MessageBoxIcon.Information, MessageBoxIcon.Asterisk
                lblIcon.ImageKey = "MSGINFO.ICO" ' or "Asterisk"
            Case MessageBoxIcon.Error, MessageBoxIcon.Hand, MessageBoxIcon.Stop
                lblIcon.ImageKey = "MSGerror.ico" ' or "Hand" or "Stop"
            Case MessageBoxIcon.Warning, MessageBoxIcon.Exclamation
                lblIcon.ImageKey = "MSGwarning.ico" ' or "Exclamation"
            Case MessageBoxIcon.None
                lblIcon.ImageKey = String.Empty
            Case MessageBoxIcon.Question
                lblIcon.ImageKey = "MSGquestion.ico" ' "Question"
        End Select

        ' btn1, btn2 and btn3 sit right, centre and left; two-button sets use btn1 and btn3 and
        ' hide btn2.
        Select Case Buttons
            Case System.Windows.Forms.MessageBoxButtons.AbortRetryIgnore
                btn1.Visible = True
                btn2.Visible = True
                btn3.Visible = True
                btn1.Text = "ات&مام"
                btn2.Text = "&تلاش مجدد"
                btn3.Text = "چ&شم پوشی"
                btn1.DialogResult = Windows.Forms.DialogResult.Abort
                btn2.DialogResult = Windows.Forms.DialogResult.Retry
                btn3.DialogResult = Windows.Forms.DialogResult.Ignore
                ' Button3 and any other value focus btn3.
                If DefaultButton = MessageBoxDefaultButton.Button1 Then
                    btn1.Focus()
                ElseIf DefaultButton = MessageBoxDefaultButton.Button2 Then
                    btn2.Focus()
                Else
                    btn3.Focus()
                End If
                ' Enter always maps to Retry and Esc to Ignore, whichever button has focus.
                Me.AcceptButton = btn2
                Me.CancelButton = btn3
            Case System.Windows.Forms.MessageBoxButtons.OK
                btn1.Visible = False
                btn2.Visible = True
                btn3.Visible = False
                btn2.Text = "&تایید"
                btn2.DialogResult = Windows.Forms.DialogResult.OK
                Me.AcceptButton = btn2
                ' The single button is both accept and cancel button, so Enter and Esc both return
                ' OK.
                Me.CancelButton = btn2
            Case System.Windows.Forms.MessageBoxButtons.OKCancel
                btn1.Visible = True
                btn2.Visible = False
                btn3.Visible = True
                btn1.Text = "&تایید"
                btn3.Text = "ا&نصراف"
                btn1.DialogResult = Windows.Forms.DialogResult.OK
                btn3.DialogResult = Windows.Forms.DialogResult.Cancel
                ' Only Button1 focuses btn1; any other default focuses btn3.
                If DefaultButton = MessageBoxDefaultButton.Button1 Then
                    btn1.Focus()
                Else
                    btn3.Focus()
                End If
                Me.AcceptButton = btn1
                Me.CancelButton = btn3
            Case System.Windows.Forms.MessageBoxButtons.RetryCancel
                btn1.Visible = True
                btn2.Visible = False
                btn3.Visible = True
                btn1.Text = "&سعی مجدد"
                btn3.Text = "ا&نصراف"
                btn1.DialogResult = Windows.Forms.DialogResult.Retry
                btn3.DialogResult = Windows.Forms.DialogResult.Cancel
                If DefaultButton = MessageBoxDefaultButton.Button1 Then
                    btn1.Focus()
                Else
                    btn3.Focus()
                End If
                Me.AcceptButton = btn1
                Me.CancelButton = btn3
            Case System.Windows.Forms.MessageBoxButtons.YesNo
                btn1.Visible = True
                btn2.Visible = False
                btn3.Visible = True
                btn1.Text = "بل&ه"
                btn3.Text = "&خیر"
                btn1.DialogResult = Windows.Forms.DialogResult.Yes
                btn3.DialogResult = Windows.Forms.DialogResult.No
                If DefaultButton = MessageBoxDefaultButton.Button1 Then
                    btn1.Focus()
                Else
                    btn3.Focus()
                End If
                Me.AcceptButton = btn1
                Me.CancelButton = btn3
            Case System.Windows.Forms.MessageBoxButtons.YesNoCancel
                btn1.Visible = True
                btn2.Visible = True
                btn3.Visible = True
                btn1.Text = "بل&ه"
                btn2.Text = "&خیر"
                btn3.Text = "ا&نصراف"
                btn1.DialogResult = Windows.Forms.DialogResult.Yes
                btn2.DialogResult = Windows.Forms.DialogResult.No
                btn3.DialogResult = Windows.Forms.DialogResult.Cancel
                If DefaultButton = MessageBoxDefaultButton.Button1 Then
                    btn1.Focus()
                ElseIf DefaultButton = MessageBoxDefaultButton.Button2 Then
                    btn2.Focus()
                Else
                    btn3.Focus()
                End If
                Me.AcceptButton = btn1
                Me.CancelButton = btn3
        End Select
        Me.TopMost = True
        ' MyBase is needed because the Shadows overloads hide Form.ShowDialog by name; the call
        ' blocks until a button with a DialogResult, btnClose (Cancel) or Close ends the modal
        ' loop.
        ShowDialog = MyBase.ShowDialog()
        ' Disposes the form once the modal loop returns, so an instance serves one dialog.
        MyBase.Dispose()

    End Function

    ''' <summary>
    ''' The remaining instance overloads fill in defaults step by step: DefaultDesktopOnly options,
    ''' Button2 as default, the Asterisk icon, OK only, and a fixed Persian title.
    ''' </summary>
    Public Shadows Function ShowDialog(ByVal msg As String, ByVal Title As String, ByVal Buttons As System.Windows.Forms.MessageBoxButtons, ByVal Icon As MessageBoxIcon, ByVal DefaultButton As MessageBoxDefaultButton, ByVal RTL As RightToLeft, ByVal UseRtf As Boolean) As System.Windows.Forms.DialogResult
        Return ShowDialog(msg, Title, Buttons, Icon, DefaultButton, MessageBoxOptions.DefaultDesktopOnly, RTL, UseRtf)
    End Function

    Public Shadows Function ShowDialog(ByVal msg As String, ByVal Title As String, ByVal Buttons As System.Windows.Forms.MessageBoxButtons, ByVal Icon As MessageBoxIcon, ByVal RTL As RightToLeft, ByVal UseRtf As Boolean) As System.Windows.Forms.DialogResult
        Return ShowDialog(msg, Title, Buttons, Icon, MessageBoxDefaultButton.Button2, RTL, UseRtf)
    End Function

    Public Shadows Function ShowDialog(ByVal msg As String, ByVal Title As String, ByVal Buttons As System.Windows.Forms.MessageBoxButtons, ByVal RTL As RightToLeft, ByVal UseRtf As Boolean) As System.Windows.Forms.DialogResult
        Return ShowDialog(msg, Title, Buttons, MessageBoxIcon.Asterisk, RTL, UseRtf)
    End Function

    Public Shadows Function ShowDialog(ByVal msg As String, ByVal Title As String, ByVal RTL As RightToLeft, ByVal UseRtf As Boolean) As System.Windows.Forms.DialogResult
        Return ShowDialog(msg, Title, MessageBoxButtons.OK, RTL, UseRtf)
    End Function

    Public Shadows Function ShowDialog(ByVal msg As String, ByVal RTL As RightToLeft, ByVal UseRtf As Boolean) As System.Windows.Forms.DialogResult
        Return ShowDialog(msg, "دقت نمایید", RTL, UseRtf)
    End Function

    Public Shared Shadows Function Show(ByVal msg As String, ByVal Title As String, ByVal Buttons As System.Windows.Forms.MessageBoxButtons, ByVal icon As MessageBoxIcon, ByVal DefaultButton As MessageBoxDefaultButton,
                                        ByVal Options As MessageBoxOptions, ByVal RTL As RightToLeft, ByVal UseRtf As Boolean, ByRef ShowRepeatAnswer As Boolean) As System.Windows.Forms.DialogResult
        ' A new instance per call, since ShowDialog disposes the form it runs on.
        Dim c As New AzTblBox
        Show = c.ShowDialog(msg, Title, Buttons, icon, DefaultButton, Options, RTL, UseRtf, ShowRepeatAnswer)
        c.Dispose()
    End Function

    Public Shared Shadows Function Show(ByVal msg As String, ByVal Title As String, ByVal Buttons As System.Windows.Forms.MessageBoxButtons, ByVal icon As MessageBoxIcon, ByVal DefaultButton As MessageBoxDefaultButton,
                                        ByVal Options As MessageBoxOptions, ByRef ShowRepeatAnswer As Boolean) As System.Windows.Forms.DialogResult
        ' With ShowRepeatAnswer given, this overload turns RTF mode on, so msg must be RTF body
        ' text.
        Return Show(msg, Title, Buttons, icon, DefaultButton, Options, Windows.Forms.RightToLeft.Yes, True, ShowRepeatAnswer)
    End Function

    Public Shared Shadows Function Show(ByVal msg As String, ByVal Title As String, ByVal Buttons As System.Windows.Forms.MessageBoxButtons, ByVal icon As MessageBoxIcon, ByVal DefaultButton As MessageBoxDefaultButton, ByVal Options As MessageBoxOptions) As System.Windows.Forms.DialogResult
        Return Show(msg, Title, Buttons, icon, DefaultButton, Options, Windows.Forms.RightToLeft.Yes, False, False)
    End Function

    Public Shared Shadows Function Show(ByVal msg As String, ByVal Title As String, ByVal Buttons As System.Windows.Forms.MessageBoxButtons, ByVal icon As MessageBoxIcon, ByVal DefaultButton As MessageBoxDefaultButton,
                                        ByVal Options As MessageBoxOptions, ByVal RTL As RightToLeft) As System.Windows.Forms.DialogResult
        Return Show(msg, Title, Buttons, icon, DefaultButton, Options, RTL, False, False)
    End Function

    Public Shared Shadows Function Show(ByVal msg As String, ByVal Title As String, ByVal Buttons As System.Windows.Forms.MessageBoxButtons, ByVal icon As MessageBoxIcon, ByVal DefaultButton As MessageBoxDefaultButton,
                                        ByVal Options As MessageBoxOptions, ByVal RTL As RightToLeft, ByVal UseRtf As Boolean) As System.Windows.Forms.DialogResult
        Return Show(msg, Title, Buttons, icon, DefaultButton, Options, RTL, UseRtf, False)
    End Function

    Public Shared Shadows Function Show(ByVal msg As String, ByVal Title As String, ByVal Buttons As System.Windows.Forms.MessageBoxButtons, ByVal Icon As MessageBoxIcon, ByVal DefaultButton As MessageBoxDefaultButton,
                                        ByVal RTL As RightToLeft, ByVal UseRtf As Boolean) As System.Windows.Forms.DialogResult
        Return Show(msg, Title, Buttons, Icon, DefaultButton, MessageBoxOptions.DefaultDesktopOnly, RTL, UseRtf)
    End Function

    Public Shared Shadows Function Show(ByVal msg As String, ByVal Title As String, ByVal Buttons As System.Windows.Forms.MessageBoxButtons, ByVal Icon As MessageBoxIcon, ByVal DefaultButton As MessageBoxDefaultButton, ByRef ShowRepeatAnswer As Boolean) As System.Windows.Forms.DialogResult
        ' Unlike the overload taking Options and ShowRepeatAnswer, this one keeps plain-text mode.
        Return Show(msg, Title, Buttons, Icon, DefaultButton, MessageBoxOptions.DefaultDesktopOnly, Windows.Forms.RightToLeft.Yes, False, ShowRepeatAnswer)
    End Function

    Public Shared Shadows Function Show(ByVal msg As String, ByVal Title As String, ByVal Buttons As System.Windows.Forms.MessageBoxButtons, ByVal Icon As MessageBoxIcon, ByVal DefaultButton As MessageBoxDefaultButton) As System.Windows.Forms.DialogResult
        Return Show(msg, Title, Buttons, Icon, DefaultButton, MessageBoxOptions.DefaultDesktopOnly, Windows.Forms.RightToLeft.Yes, False, False)
    End Function

    Public Shared Shadows Function Show(ByVal msg As String, ByVal Title As String, ByVal Buttons As System.Windows.Forms.MessageBoxButtons, ByVal Icon As MessageBoxIcon, ByVal RTL As RightToLeft, ByVal UseRtf As Boolean) As System.Windows.Forms.DialogResult
        Return Show(msg, Title, Buttons, Icon, MessageBoxDefaultButton.Button2, RTL, UseRtf)
    End Function

    Public Shared Shadows Function Show(ByVal msg As String, ByVal Title As String, ByVal Buttons As System.Windows.Forms.MessageBoxButtons, ByVal Icon As MessageBoxIcon) As System.Windows.Forms.DialogResult
        ' Defaults to Button2, RightAlign options and plain text.
        Return Show(msg, Title, Buttons, Icon, MessageBoxDefaultButton.Button2, MessageBoxOptions.RightAlign, Windows.Forms.RightToLeft.Yes, False)
    End Function


    Public Shared Shadows Function Show(ByVal msg As String, ByVal Title As String, ByVal Buttons As System.Windows.Forms.MessageBoxButtons, ByVal RTL As RightToLeft, ByVal UseRtf As Boolean) As System.Windows.Forms.DialogResult
        Return Show(msg, Title, Buttons, MessageBoxIcon.Asterisk, RTL, UseRtf)
    End Function

    Public Shared Shadows Function Show(ByVal msg As String, ByVal Title As String, ByVal Buttons As System.Windows.Forms.MessageBoxButtons) As System.Windows.Forms.DialogResult
        Return Show(msg, Title, Buttons, MessageBoxIcon.Asterisk)
    End Function

    Public Shared Shadows Function Show(ByVal msg As String, ByVal Title As String, ByVal RTL As RightToLeft, ByVal UseRtf As Boolean) As System.Windows.Forms.DialogResult
        Return Show(msg, Title, MessageBoxButtons.OK, RTL, UseRtf)
    End Function

    Public Shared Shadows Function Show(ByVal msg As String, ByVal RTL As RightToLeft, ByVal UseRtf As Boolean) As System.Windows.Forms.DialogResult
        Return Show(msg, "دقت نمایید", MessageBoxButtons.OK, RTL, UseRtf)
    End Function

    Public Shared Shadows Function Show(ByVal msg As String, ByVal UseRtf As Boolean) As System.Windows.Forms.DialogResult
        Return Show(msg, "دقت نمایید", RightToLeft.Yes, UseRtf)
    End Function

    Public Shared Shadows Function Show(ByVal msg As String, ByVal RTL As RightToLeft) As System.Windows.Forms.DialogResult
        Return Show(msg, "دقت نمایید", RTL, False)
    End Function

    Public Shared Shadows Function Show(ByVal msg As String, ByVal Title As String) As System.Windows.Forms.DialogResult
        Return Show(msg, Title, RightToLeft.Yes, False)
    End Function

    Public Shared Shadows Function Show(ByVal dt as DataTable, ByVal msg As String) As System.Windows.Forms.DialogResult
        ' Set before the form exists because ShowDialog binds the grid from this shared field.
        GridTable = dt
        Return Show(msg, "دقت نمایید", RightToLeft.Yes, False)
    End Function

    Public Shared Function ShowUnderConstruction() As DialogResult
        ' Fixed Persian notice; it reaches the Asterisk icon, OK button and Button2 default
        ' through the chained overloads.
        Return AzTblBox.Show("این امكان راه اندازی نشده است." & vbCrLf & "بزودی كامل می‌شود.", "عذرخواهی", RightToLeft.Yes, False)
    End Function
    Public Shared Function ShowNoAccess() As DialogResult
        ' Same as ShowUnderConstruction, but with the Error icon.
        Return AzTblBox.Show("شما دسترسی به این قسمت را ندارید." & vbCrLf & "جهت راهنمایی بیشتر با مدیر سیستم تماس بگیرید.", "عدم دسترسی",
                      MessageBoxButtons.OK, MessageBoxIcon.Error, RightToLeft.Yes, False)
    End Function


    Private Sub lblTemp_ClientSizeChanged(sender As Object, e As EventArgs) Handles lblTemp.ClientSizeChanged
    End Sub

    Private Sub Button_Click(sender As Object, e As EventArgs)
        Me.DialogResult = CType(sender, Button).DialogResult
        Close()
    End Sub

    ''' <summary>
    ''' Mirrors each change of lblMsg's text, including every tag removal, into the hidden lblTemp.
    ''' </summary>
    Private Sub lblMsg_TextChanged(sender As Object, e As EventArgs) Handles lblMsg.TextChanged
        lblTemp.Text = lblMsg.Text
    End Sub

    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click
        ' Landscape is set on the dialog's settings before it is shown, and the chosen settings
        ' are then copied to PrintDocument1.
        PrintDialog1.PrinterSettings.DefaultPageSettings.Landscape = True
        If PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            PrintDocument1.PrinterSettings = PrintDialog1.PrinterSettings
            PrintDocument1.Print()
        End If
    End Sub

    ''' <summary>
    ''' Prints lblMsg's plain text only, so tag colours and bold are lost; one page is printed
    ''' because HasMorePages stays false.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(sender As Object, e As Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim format As StringFormat
        ' Right-to-left messages are drawn with RTL, no-wrap formatting from an x origin of page
        ' width minus 330; others start at the top-left corner.
        If lblMsg.RightToLeft = RightToLeft.Yes Then
            format = New StringFormat(StringFormatFlags.DirectionRightToLeft _
                                        Or StringFormatFlags.FitBlackBox _
                                        Or StringFormatFlags.MeasureTrailingSpaces _
                                        Or StringFormatFlags.NoWrap)
        Else
            format = New StringFormat()
        End If
        format.Trimming = StringTrimming.Character


        ' Uses the application's MessageFont setting rather than the on-screen font.
        Dim Font As System.Drawing.Font = My.Settings.MessageFont
        format.Alignment = StringAlignment.Near
        e.Graphics.PageUnit = GraphicsUnit.Point

        If lblMsg.RightToLeft = RightToLeft.Yes Then
            e.Graphics.DrawString(lblMsg.Text, Font, Brushes.Black, PrintDocument1.DefaultPageSettings.Bounds.Width - 330, 0, format)
        Else
            e.Graphics.DrawString(lblMsg.Text, Font, Brushes.Black, 0, 0, format)
        End If
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Close()
    End Sub

    ''' <summary>
    ''' Repeats the default-button focus choice from ShowDialog, using the stored fields, whenever
    ''' the form gains focus; OK has no case here since btn2 is its only button.
    ''' </summary>
    Private Sub AzTblBox_Enter(sender As Object, e As EventArgs) Handles Me.Enter
        Select Case _Buttons
            Case System.Windows.Forms.MessageBoxButtons.AbortRetryIgnore, System.Windows.Forms.MessageBoxButtons.YesNoCancel
                If _DefaultButton = MessageBoxDefaultButton.Button1 Then
                    btn1.Focus()
                ElseIf _DefaultButton = MessageBoxDefaultButton.Button2 Then
                    btn2.Focus()
                Else
                    btn3.Focus()
                End If
            Case System.Windows.Forms.MessageBoxButtons.OKCancel, System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxButtons.RetryCancel
                If _DefaultButton = MessageBoxDefaultButton.Button1 Then
                    btn1.Focus()
                Else
                    btn3.Focus()
                End If
        End Select
    End Sub

    Private Sub btnCopyClipboard_Click(sender As Object, e As EventArgs) Handles btnCopyClipboard.Click
        ' Copies the selection when it holds non-blank text, otherwise the whole message, as plain
        ' text without formatting.
        If lblMsg.SelectedText.Trim.Length > 0 Then
            My.Computer.Clipboard.SetText(lblMsg.SelectedText)
        Else
            My.Computer.Clipboard.SetText(lblMsg.Text)
        End If
    End Sub

    Private Sub AzTblBox_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        ' Keeps btnClose 15 pixels from the form's right edge unless Resizing is set.
        If Not Resizing Then btnClose.Left = Me.Width - btnClose.Width - 15
    End Sub

    Private Resizing As Boolean = False

    Private Sub btnExcel_Click(sender As Object, e As EventArgs) Handles btnExcel.Click

    End Sub

    Private Sub btnExitApplication_Click(sender As Object, e As EventArgs) Handles btnExitApplication.Click
        ' Acts only while Shift is held; Environment.Exit ends the whole process at once with exit
        ' code 1, not just this dialog.
        If My.Computer.Keyboard.ShiftKeyDown Then
            Environment.Exit(1)
        End If
    End Sub
End Class
