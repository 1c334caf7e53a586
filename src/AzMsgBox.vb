' Shows a modal, right-to-left message dialog whose text, title, icon and Persian-labelled buttons
' are set by one core ShowDialog overload. Every other ShowDialog and every Shared Show overload
' only fills in defaults and forwards to it, and the Shared Show overloads create and dispose a
' fresh form for each call. In plain mode the core method strips <RED>, <GRN>, <BLU> and <B> tag
' pairs from the text and records each range, then colours or bolds those ranges. CorrectIndexes
' keeps earlier ranges aligned as later tags are removed. A hidden label mirrors the message text
' and its size drives the form's size, while event handlers cover printing, clipboard copy, forced
' exit and dragging the window by its surface.
Imports System.Drawing.Printing

Public Class AzMsgBox
    ''' <summary>
    ''' Win32 hit-test message and two of its result codes; WndProc rewrites the result so the
    ''' form's own surface behaves like a title bar.
    ''' </summary>
    Private Const WM_NCHITTEST As Integer = &H84
    Private Const HTCLIENT As Integer = &H1
    Private Const HTCAPTION As Integer = &H2

    ''' <summary>
    ''' Saved by the core ShowDialog so the Enter handler can repeat the same focus choice later.
    ''' </summary>
    Private _Buttons As MessageBoxButtons
    Private _DefaultButton As MessageBoxDefaultButton
    ''' <summary>
    ''' Upper limit of tag pairs handled per kind. The range arrays are declared with this upper
    ''' bound, so they hold 51 slots, but the loops stop after 50 pairs and any further tags of that
    ''' kind stay in the text.
    ''' </summary>
    Private Const MaxMsgTags As Integer = 50
    ''' <summary>
    ''' Set while the form is being resized from the hidden label, so the size handlers do not react
    ''' to that resize.
    ''' </summary>
    Private Resizing As Boolean = False

    ''' <summary>
    ''' The base handler computes the hit-test first. When it reports the client area or nowhere
    ''' (0), the answer becomes HTCAPTION, so pressing and dragging on the form's background moves
    ''' the window, which has no control box. Child controls get their own hit-tests and are not
    ''' affected. In design mode every message goes straight to the base handler.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As Message)
        If Not DesignMode Then
            Select Case m.Msg
                Case WM_NCHITTEST
                    MyBase.WndProc(m)
                    If m.Result.ToInt32() = HTCLIENT OrElse m.Result.ToInt32() = 0 Then
                        m.Result = CType(HTCAPTION, IntPtr)
                    End If
                    ' Return here so the base handler does not run a second time and overwrite the
                    ' changed result.
                    Return
            End Select
        End If

        MyBase.WndProc(m)
    End Sub

    Public Function AddLineFeed(ByVal Str As String) As String
        Return Str
    End Function

    ''' <summary>
    ''' Reads and writes the check state of the repeat-answer box; the Shared Show overloads read it
    ''' after the dialog closes to report the user's choice.
    ''' </summary>
    Public Property RepeatAnswerCheched As Boolean
        Get
            Return cbRepeatAnswer.Checked
        End Get
        Set(value As Boolean)
            cbRepeatAnswer.Checked = value
        End Set
    End Property

    ''' <summary>
    ''' These instance overloads only fill in defaults before reaching the core overload:
    ''' right-to-left layout, plain-tag mode (no RTF) and no repeat-answer box.
    ''' </summary>
    Public Overloads Function ShowDialog(ByVal msg As String, ByVal Title As String, ByVal Buttons As MessageBoxButtons, ByVal icon As MessageBoxIcon, ByVal DefaultButton As MessageBoxDefaultButton, ByVal Options As MessageBoxOptions) As DialogResult
        Return ShowDialog(msg, Title, Buttons, icon, DefaultButton, Options, RightToLeft.Yes, False, False)
    End Function

    Public Overloads Function ShowDialog(ByVal msg As String, ByVal Title As String, ByVal Buttons As MessageBoxButtons, ByVal icon As MessageBoxIcon, ByVal DefaultButton As MessageBoxDefaultButton, ByVal Options As MessageBoxOptions, ByVal RTL As RightToLeft) As DialogResult
        Return ShowDialog(msg, Title, Buttons, icon, DefaultButton, Options, RTL, False, False)
    End Function

    Public Overloads Function ShowDialog(ByVal msg As String, ByVal Title As String, ByVal Buttons As MessageBoxButtons, ByVal icon As MessageBoxIcon, ByVal DefaultButton As MessageBoxDefaultButton, ByVal Options As MessageBoxOptions, ByVal RTL As RightToLeft, UseRtf As Boolean) As DialogResult
        Return ShowDialog(msg, Title, Buttons, icon, DefaultButton, Options, RTL, UseRtf, False)
    End Function

    ''' <summary>
    ''' Shifts already recorded ranges after a later tag pair was cut out of the text. aStart holds
    ''' range starts and aEnd holds range lengths, not end positions. i and j are the positions of
    ''' the opening and closing tag before the cut, and TagLen is the tag name length (3 for RED, 1
    ''' for B), so the opening tag is 2+TagLen characters and both tags together 5+2*TagLen.
    ''' Example: blue range (4,3) in one prefix character plus "&lt;B&gt;abc&lt;/B&gt;", bold at
    ''' i=1, j=7: the end 7 is not past j and start 4 is past i, so the range becomes (1,3).
    ''' </summary>
    Private Sub CorrectIndexes(ByVal aStart() As Integer, ByVal aEnd() As Integer, ByVal aCount As Integer, ByVal i As Integer, ByVal j As Integer, ByVal TagLen As Integer)
        For k = 0 To aCount - 1
            Dim EndOfTag As Integer

            ' Handle tags which end after the second tag starts
            EndOfTag = aStart(k) + aEnd(k)
            ' The range runs past the closing tag. If it also began at or before the opening tag,
            ' both tags lay inside it and its length shrinks by the whole pair. If it began
            ' between the tags, the length shrinks by the closing tag, 3+TagLen.
            If EndOfTag > j Then
                ' move ending tags
                If aStart(k) <= i Then
                    aEnd(k) -= 5 + 2 * TagLen      ' ** EndChar = Pos + Len
                ElseIf aStart(k) <= j Then
                    aEnd(k) -= 3 + TagLen
                End If
            ElseIf EndOfTag > i Then
                ' The range ends between the two tags and began at or before the opening tag, so
                ' only the opening tag was inside it.
                If aStart(k) <= i Then
                    aEnd(k) -= 2 + TagLen
                End If
            End If

            ' subsequent tags which start after the first tag
            If aStart(k) > j Then
                ' Ranges starting after the closing tag move left by both tags; those starting
                ' between the tags move left by the opening tag only. Ranges before the opening
                ' tag keep their start.
                aStart(k) -= 5 + 2 * TagLen
            ElseIf aStart(k) > i Then
                aStart(k) -= 2 + TagLen      ' to remove the "<B>"
            End If
        Next
    End Sub

    ''' <summary>
    ''' Core overload that all others reach. It prepares the text and fills in the title, icon and
    ''' buttons. It then shows the form modally with TopMost set and returns the DialogResult of
    ''' whatever closed it, disposing the form before returning. ShowRepeatAnswer only decides
    ''' whether the repeat-answer box is visible and usable; its state is read afterwards through
    ''' RepeatAnswerCheched.
    ''' </summary>
    Public Overloads Function ShowDialog(ByVal msg As String, ByVal Title As String, ByVal Buttons As MessageBoxButtons, ByVal icon As MessageBoxIcon, ByVal DefaultButton As MessageBoxDefaultButton, ByVal Options As MessageBoxOptions, ByVal RTL As RightToLeft, UseRtf As Boolean, ShowRepeatAnswer As Boolean) As DialogResult
        ' A carriage return is put in front of the message and every CR LF pair becomes a single
        ' CR, so each line break is one character in the text that tag positions are computed on.
        msg = ControlChars.Cr & msg.Replace(ControlChars.CrLf, ControlChars.Cr)
        msg = Language.ReverseStandardText(msg)

        _Buttons = Buttons
        _DefaultButton = DefaultButton
        lblMsg.RightToLeft = RTL
        lblTemp.RightToLeft = RTL
        ' Hidden and disabled unless the caller asks for the box.
        cbRepeatAnswer.Visible = ShowRepeatAnswer
        cbRepeatAnswer.Enabled = ShowRepeatAnswer

        ' Important, to prevent a weird display error (like "Hello, my caption title!")
        Me.Refresh()

        msg = AddLineFeed(msg)
        lblTitle.Text = Title
        ' The hidden, auto-sizing label gets the same text; its ClientSizeChanged handler then
        ' resizes the form to fit it.
        lblTemp.Text = msg

        If UseRtf Then
            ' The message is inserted as the raw RTF body after a header. The header sets code
            ' page 1256, a right-to-left right-aligned paragraph, 12-point size (\fs24 counts
            ' half-points) and a colour table whose entry 1 is red, so callers can write \cf1 for
            ' red text. No tag parsing is done in this mode.
            lblMsg.Rtf = "{\rtf1\fbidis\ansi\ansicpg1256\deff0\deflang1065{\colortbl ;\red255\green0\blue0;}\viewkind4\uc1\pard\rtlpar\qr\rtlch\fs24\" & msg & "}"
        Else
            Dim i, j, Count As Integer
            ' Each tag kind keeps parallel arrays of start positions and lengths, measured in the
            ' text as it is after all removals. Count, CountGrn, CountBlu and CountB say how many
            ' entries are filled.
            Dim aStart(MaxMsgTags) As Integer
            Dim aEnd(MaxMsgTags) As Integer

            ' All searching and cutting works on lblMsg.Text. Each assignment raises TextChanged,
            ' which copies the current text into the hidden sizing label.
            lblMsg.Text = msg

            i = lblMsg.Text.IndexOf("<RED>")
            Count = 0
            ' The first <RED> is searched again from the start after each cut. The test j <= i
            ' also covers a missing closing tag (-1): the loop ends and the unmatched tag stays
            ' visible.
            While (i >= 0) AndAlso (Count < MaxMsgTags)
                j = lblMsg.Text.IndexOf("</RED>", i)

                If j <= i Then Exit While
                ' Cuts the 5-character opening tag and the 6-character closing tag and keeps the
                ' text between them. Example: "ab<RED>cd</RED>e" with i=2, j=9 becomes "abcde",
                ' recorded as start 2 and length 9-2-5=2.
                lblMsg.Text = lblMsg.Text.Substring(0, i) + lblMsg.Text.Substring(i + 5, j - i - 5) + lblMsg.Text.Substring(j + 6)
                aStart(Count) = i
                aEnd(Count) = j - i - 5
                Count += 1
                i = lblMsg.Text.IndexOf("<RED>")

            End While

            ' Green
            i = lblMsg.Text.IndexOf("<GRN>")
            Dim aStartGrn(MaxMsgTags) As Integer
            Dim aEndGrn(MaxMsgTags) As Integer
            Dim CountGrn As Integer = 0
            ' Green pairs are handled like red ones, and each cut moves the red ranges already
            ' recorded, so those are corrected with TagLen 3. Ranges of the same kind need no
            ' correction for non-nested pairs, because pairs are found left to right and a later
            ' cut lies after them.
            While (i >= 0) AndAlso (CountGrn < MaxMsgTags)
                j = lblMsg.Text.IndexOf("</GRN>", i)
                If j <= i Then Exit While
                lblMsg.Text = lblMsg.Text.Substring(0, i) + lblMsg.Text.Substring(i + 5, j - i - 5) + lblMsg.Text.Substring(j + 6)
                aStartGrn(CountGrn) = i
                aEndGrn(CountGrn) = j - i - 5
                CorrectIndexes(aStart, aEnd, Count, i, j, 3)
                CountGrn += 1
                i = lblMsg.Text.IndexOf("<GRN>")
            End While

            ' Blue
            i = lblMsg.Text.IndexOf("<BLU>")
            Dim aStartBlu(MaxMsgTags) As Integer
            Dim aEndBlu(MaxMsgTags) As Integer
            Dim CountBlu As Integer = 0
            While (i >= 0) AndAlso (CountBlu < MaxMsgTags)
                j = lblMsg.Text.IndexOf("</BLU>", i)
                If j <= i Then Exit While
                lblMsg.Text = lblMsg.Text.Substring(0, i) + lblMsg.Text.Substring(i + 5, j - i - 5) + lblMsg.Text.Substring(j + 6)

                aStartBlu(CountBlu) = i
                aEndBlu(CountBlu) = j - i - 5
                ' A blue cut shifts both the red and the green ranges recorded before it.
                CorrectIndexes(aStart, aEnd, Count, i, j, 3)
                CorrectIndexes(aStartGrn, aEndGrn, CountGrn, i, j, 3)
                CountBlu += 1
                i = lblMsg.Text.IndexOf("<BLU>")
            End While

            ' Bold
            i = lblMsg.Text.IndexOf("<B>")
            Dim aStartB(MaxMsgTags) As Integer
            Dim aEndB(MaxMsgTags) As Integer
            Dim CountB As Integer = 0
            Dim k As Integer
            ' Bold uses the 3-character "<B>" and 4-character "</B>", hence offsets 3 and 4 and
            ' TagLen 1, and all three colour kinds are corrected. k holds the closing position
            ' here.
            While (i >= 0) AndAlso (CountB < MaxMsgTags)
                k = lblMsg.Text.IndexOf("</B>", i)
                If k <= i Then Exit While
                lblMsg.Text = lblMsg.Text.Substring(0, i) + lblMsg.Text.Substring(i + 3, k - i - 3) + lblMsg.Text.Substring(k + 4)
                aStartB(CountB) = i
                aEndB(CountB) = k - i - 3
                CorrectIndexes(aStart, aEnd, Count, i, k, 1)
                CorrectIndexes(aStartGrn, aEndGrn, CountGrn, i, k, 1)
                CorrectIndexes(aStartBlu, aEndBlu, CountBlu, i, k, 1)
                i = lblMsg.Text.IndexOf("<B>")
                CountB += 1
            End While

            ' Styling runs only after every tag is gone, so the recorded positions match the final
            ' text. Each range is selected and coloured, then the selection collapses to the start
            ' so no text stays highlighted.
            While Count > 0
                Count -= 1
                lblMsg.Select(aStart(Count), aEnd(Count))
                lblMsg.SelectionColor = Color.DarkRed
                lblMsg.Select(0, 0)
            End While

            While CountGrn > 0
                CountGrn -= 1
                lblMsg.Select(aStartGrn(CountGrn), aEndGrn(CountGrn))
                lblMsg.SelectionColor = Color.DarkGreen
                lblMsg.Select(0, 0)
            End While

            While CountBlu > 0
                CountBlu -= 1
                lblMsg.Select(aStartBlu(CountBlu), aEndBlu(CountBlu))
                lblMsg.SelectionColor = Color.DodgerBlue
                lblMsg.Select(0, 0)
            End While

            While CountB > 0
                CountB -= 1
                lblMsg.Select(aStartB(CountB), aEndB(CountB))
                ' Replaces the selection's font with a bold one in the control's family and size;
                ' the colours set above are left in place.
                lblMsg.SelectionFont = New System.Drawing.Font(lblMsg.Font.FontFamily, lblMsg.Font.Size, FontStyle.Bold)
                lblMsg.Select(0, 0)
            End While
        End If    'Select-case icon
        ' Information, Error and Warning share values with Asterisk, Hand/Stop and Exclamation in
        ' the MessageBoxIcon enum, so those names pick the same images.
        Select Case icon
            Case MessageBoxIcon.Information
                lblIcon.ImageKey = "MSGINFO.ICO"
            Case MessageBoxIcon.Error
                lblIcon.ImageKey = "MSGerror.ico"
            Case MessageBoxIcon.Warning
                lblIcon.ImageKey = "MSGwarning.ico"
            Case MessageBoxIcon.None
                lblIcon.ImageKey = ""
            Case MessageBoxIcon.Question
                lblIcon.ImageKey = "MSGquestion.ico"
        End Select

        'Now set up the buttons
        Select Case Buttons
            ' The buttons sit right to left as btn1, the wide btn2 and btn3. Each case sets which
            ' buttons are visible, their Persian captions and the DialogResult each returns;
            ' clicking a button with a DialogResult closes a modal form with that result.
            ' AcceptButton and CancelButton choose what Enter and Esc do.
            Case MessageBoxButtons.AbortRetryIgnore
                btn1.Visible = True
                btn2.Visible = True
                btn3.Visible = True
                btn1.Text = "ات&مام"
                btn2.Text = "&تلاش مجدد"
                btn3.Text = "چ&شم پوشی"
                btn1.DialogResult = Windows.Forms.DialogResult.Abort
                btn2.DialogResult = Windows.Forms.DialogResult.Retry
                btn3.DialogResult = Windows.Forms.DialogResult.Ignore
                Select Case DefaultButton
                    Case MessageBoxDefaultButton.Button1
                        btn1.Focus()
                    Case MessageBoxDefaultButton.Button2
                        btn2.Focus()
                    Case Else
                        btn3.Focus()
                End Select
                ' In this layout Enter answers Retry and Esc answers Ignore, whatever the default
                ' button is.
                AcceptButton = btn2
                CancelButton = btn3

            Case MessageBoxButtons.OK
                btn1.Visible = False
                btn2.Visible = True
                btn3.Visible = False
                btn2.Text = "&تایید"
                btn2.DialogResult = Windows.Forms.DialogResult.OK
                AcceptButton = btn2
                ' Only the middle button is shown, so Enter and Esc both return OK.
                CancelButton = btn2

            Case MessageBoxButtons.OKCancel
                btn1.Visible = True
                btn2.Visible = False
                btn3.Visible = True
                btn1.Text = "&تایید"
                btn3.Text = "ا&نصراف"
                btn1.DialogResult = Windows.Forms.DialogResult.OK
                btn3.DialogResult = Windows.Forms.DialogResult.Cancel
                ' With two buttons, Button1 focuses btn1 and any other default focuses btn3.
                If DefaultButton = MessageBoxDefaultButton.Button1 Then
                    btn1.Focus()
                Else
                    btn3.Focus()
                End If
                AcceptButton = btn1
                CancelButton = btn3

            Case MessageBoxButtons.RetryCancel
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
                AcceptButton = btn1
                CancelButton = btn3

            Case MessageBoxButtons.YesNo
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
                AcceptButton = btn1

                CancelButton = btn3
            Case MessageBoxButtons.YesNoCancel
                btn1.Visible = True
                btn2.Visible = True
                btn3.Visible = True
                btn1.Text = "بل&ه"
                btn2.Text = "&خیر"
                btn3.Text = "ا&نصراف"
                btn1.DialogResult = Windows.Forms.DialogResult.Yes
                btn2.DialogResult = Windows.Forms.DialogResult.No
                btn3.DialogResult = Windows.Forms.DialogResult.Cancel
                Select Case DefaultButton
                    Case MessageBoxDefaultButton.Button1
                        btn1.Focus()
                    Case MessageBoxDefaultButton.Button2
                        btn2.Focus()
                    Case Else
                        btn3.Focus()
                End Select
                AcceptButton = btn1
                CancelButton = btn3
        End Select
        ' The form stays above other windows; the base parameterless ShowDialog blocks until a
        ' button or a close sets DialogResult.
        TopMost = True
        Dim Res = Me.ShowDialog
        ' The form is disposed as soon as the dialog returns, so an instance serves a single call.
        Me.Dispose()
        Return Res
    End Function

    ''' <summary>
    ''' The remaining instance overloads fill in defaults step by step: DefaultDesktopOnly options,
    ''' Button2 as default button, the Information icon, OK only, and a fixed Persian title.
    ''' </summary>
    Public Overloads Function ShowDialog(ByVal msg As String, ByVal Title As String, ByVal Buttons As MessageBoxButtons, ByVal Icon As MessageBoxIcon, ByVal DefaultButton As MessageBoxDefaultButton, ByVal RTL As RightToLeft, UseRtf As Boolean) As DialogResult
        Return ShowDialog(msg, Title, Buttons, Icon, DefaultButton, MessageBoxOptions.DefaultDesktopOnly, RTL, UseRtf)
    End Function


    Public Overloads Function ShowDialog(ByVal msg As String, ByVal Title As String, ByVal Buttons As MessageBoxButtons, ByVal Icon As MessageBoxIcon, ByVal RTL As RightToLeft, UseRtf As Boolean) As DialogResult
        Return ShowDialog(msg, Title, Buttons, Icon, MessageBoxDefaultButton.Button2, RTL, UseRtf)
    End Function

    Public Overloads Function ShowDialog(ByVal msg As String, ByVal Title As String, ByVal Buttons As MessageBoxButtons, ByVal RTL As RightToLeft, UseRtf As Boolean) As DialogResult
        Return ShowDialog(msg, Title, Buttons, MessageBoxIcon.Information, RTL, UseRtf)
    End Function

    Public Overloads Function ShowDialog(ByVal msg As String, ByVal Title As String, ByVal RTL As RightToLeft, UseRtf As Boolean) As DialogResult
        Return ShowDialog(msg, Title, MessageBoxButtons.OK, RTL, UseRtf)
    End Function

    Public Overloads Function ShowDialog(ByVal msg As String, ByVal RTL As RightToLeft, UseRtf As Boolean) As DialogResult
        Return ShowDialog(msg, "دقت نمایید", RTL, UseRtf)
    End Function

    ''' <summary>
    ''' Creates a fresh form for each call. ShowRepeatAnswer is ByRef: on entry it decides whether
    ''' the repeat-answer box is shown, and on return it holds whether the user ticked it.
    ''' </summary>
    Public Overloads Shared Function Show(ByVal msg As String, ByVal Title As String, ByVal Buttons As MessageBoxButtons, ByVal icon As MessageBoxIcon, ByVal DefaultButton As MessageBoxDefaultButton, ByVal Options As MessageBoxOptions, ByVal RTL As RightToLeft, UseRtf As Boolean, ByRef ShowRepeatAnswer As Boolean) As DialogResult
        Dim Box As New AzMsgBox()
        Dim result As DialogResult = Box.ShowDialog(msg, Title, Buttons, icon, DefaultButton, Options, RTL, UseRtf, ShowRepeatAnswer)
        ShowRepeatAnswer = Box.RepeatAnswerCheched
        Box.Dispose()
        Return result
    End Function

    ''' <summary>
    ''' This overload renders msg as RTF (UseRtf True) with right-to-left layout.
    ''' </summary>
    Public Overloads Shared Function Show(ByVal msg As String, ByVal Title As String, ByVal Buttons As MessageBoxButtons, ByVal icon As MessageBoxIcon, ByVal DefaultButton As MessageBoxDefaultButton, ByVal Options As MessageBoxOptions, ByRef ShowRepeatAnswer As Boolean) As DialogResult
        Return Show(msg, Title, Buttons, icon, DefaultButton, Options, RightToLeft.Yes, True, ShowRepeatAnswer)
    End Function

    ''' <summary>
    ''' The other Shared overloads forward with defaults. These are right-to-left layout, plain-tag
    ''' text, no repeat-answer box, Button2 as default button, and DefaultDesktopOnly options
    ''' (RightAlign in the four-argument form that takes an icon).
    ''' </summary>
    Public Overloads Shared Function Show(ByVal msg As String, ByVal Title As String, ByVal Buttons As MessageBoxButtons, ByVal icon As MessageBoxIcon, ByVal DefaultButton As MessageBoxDefaultButton, ByVal Options As MessageBoxOptions) As DialogResult
        Return Show(msg, Title, Buttons, icon, DefaultButton, Options, RightToLeft.Yes, False, False)

    End Function

    Public Overloads Shared Function Show(ByVal msg As String, ByVal Title As String, ByVal Buttons As MessageBoxButtons, ByVal icon As MessageBoxIcon, ByVal DefaultButton As MessageBoxDefaultButton, ByVal Options As MessageBoxOptions, ByVal RTL As RightToLeft) As DialogResult
        Return Show(msg, Title, Buttons, icon, DefaultButton, Options, RTL, False, False)
    End Function

    Public Overloads Shared Function Show(ByVal msg As String, ByVal Title As String, ByVal Buttons As MessageBoxButtons, ByVal icon As MessageBoxIcon, ByVal DefaultButton As MessageBoxDefaultButton, ByVal Options As MessageBoxOptions, ByVal RTL As RightToLeft, UseRtf As Boolean) As DialogResult
        Return Show(msg, Title, Buttons, icon, DefaultButton, Options, RTL, UseRtf, False)
    End Function


    Public Overloads Shared Function Show(ByVal msg As String, ByVal Title As String, ByVal Buttons As MessageBoxButtons, ByVal Icon As MessageBoxIcon, ByVal DefaultButton As MessageBoxDefaultButton, ByVal RTL As RightToLeft, UseRtf As Boolean) As DialogResult
        Return Show(msg, Title, Buttons, Icon, DefaultButton, MessageBoxOptions.DefaultDesktopOnly, RTL, UseRtf)
    End Function

    Public Overloads Shared Function Show(ByVal msg As String, ByVal Title As String, ByVal Buttons As MessageBoxButtons, ByVal Icon As MessageBoxIcon, ByVal DefaultButton As MessageBoxDefaultButton, ByRef ShowRepeatAnswer As Boolean) As DialogResult
        Return Show(msg, Title, Buttons, Icon, DefaultButton, MessageBoxOptions.DefaultDesktopOnly, RightToLeft.Yes, False, ShowRepeatAnswer)
    End Function

    Public Overloads Shared Function Show(ByVal msg As String, ByVal Title As String, ByVal Buttons As MessageBoxButtons, ByVal Icon As MessageBoxIcon, ByVal DefaultButton As MessageBoxDefaultButton) As DialogResult
        Return Show(msg, Title, Buttons, Icon, DefaultButton, MessageBoxOptions.DefaultDesktopOnly, RightToLeft.Yes, False, False)
    End Function

    Public Overloads Shared Function Show(ByVal msg As String, ByVal Title As String, ByVal Buttons As MessageBoxButtons, ByVal Icon As MessageBoxIcon, ByVal RTL As RightToLeft, UseRtf As Boolean) As DialogResult
        Return Show(msg, Title, Buttons, Icon, MessageBoxDefaultButton.Button2, RTL, UseRtf)
    End Function

    Public Overloads Shared Function Show(ByVal msg As String, ByVal Title As String, ByVal Buttons As MessageBoxButtons, ByVal Icon As MessageBoxIcon) As DialogResult
        Return Show(msg, Title, Buttons, Icon, MessageBoxDefaultButton.Button2, MessageBoxOptions.RightAlign, RightToLeft.Yes, False)
    End Function

    Public Overloads Shared Function Show(ByVal msg As String, ByVal Title As String, ByVal Buttons As MessageBoxButtons, ByVal RTL As RightToLeft, UseRtf As Boolean) As DialogResult
        Return Show(msg, Title, Buttons, MessageBoxIcon.Information, RTL, UseRtf)
    End Function

    ''' <summary>
    ''' Defaults to the Information icon.
    ''' </summary>
    Public Overloads Shared Function Show(ByVal msg As String, ByVal Title As String, ByVal Buttons As MessageBoxButtons) As DialogResult
        Return Show(msg, Title, Buttons, MessageBoxIcon.Information)
    End Function


    Public Overloads Shared Function Show(ByVal msg As String, ByVal Title As String, ByVal RTL As RightToLeft, UseRtf As Boolean) As DialogResult
        Return Show(msg, Title, MessageBoxButtons.OK, RTL, UseRtf)
    End Function

    Public Overloads Shared Function Show(ByVal msg As String, ByVal RTL As RightToLeft, UseRtf As Boolean) As DialogResult
        Return Show(msg, "دقت نمایید", MessageBoxButtons.OK, RTL, UseRtf)
    End Function

    Public Overloads Shared Function Show(ByVal msg As String, UseRtf As Boolean) As DialogResult
        Return Show(msg, "دقت نمایید", RightToLeft.Yes, UseRtf)
    End Function


    Public Overloads Shared Function Show(ByVal msg As String, ByVal RTL As RightToLeft) As DialogResult
        Return Show(msg, "دقت نمایید", RTL, False)
    End Function

    Public Overloads Shared Function Show(ByVal msg As String, ByVal Title As String) As DialogResult
        Return Show(msg, Title, RightToLeft.Yes, False)
    End Function

    Public Overloads Shared Function Show(ByVal msg As String) As DialogResult
        Return Show(msg, "دقت نمایید", RightToLeft.Yes, False)
    End Function

    Public Overloads Shared Function ShowUnderConstruction() As DialogResult
        Dim str As String
        ' Only the first line is wrapped in blue tags.
        str = "<BLU>این امكان راه اندازی نشده است.</BLU>" & ControlChars.CrLf & "بزودی كامل می‌شود."
        Return Show(str, "عذرخواهی", RightToLeft.Yes, False)
    End Function
    Public Overloads Shared Function ShowInConstruction() As DialogResult
        ' Nested tags: bold is stripped after blue, so CorrectIndexes shifts the blue range; the
        ' second paragraph is red.
        Dim str As String = "<B><BLU>این امكان در حال راه‌اندازی است.</BLU></B>" & ControlChars.CrLf & ControlChars.CrLf & "<RED>لطفاً با احتیاط استفاده شود.</RED>"
        Return Show(str, "تذکر", RightToLeft.Yes, False)
    End Function
    Public Overloads Shared Function ShowNoAccess() As DialogResult
        ' Uses the Error icon with a single OK button.
        Return Show("شما دسترسی به این قسمت را ندارید." & vbCrLf & "جهت راهنمایی بیشتر با مدیر سیستم تماس بگیرید.", _
                "عدم دسترسی", MessageBoxButtons.OK, MessageBoxIcon.Error, RightToLeft.Yes, False)
    End Function

    ''' <summary>
    ''' The hidden label auto-sizes to the text and the form follows it: height = label height × 1.1
    ''' + 160, width = label width + 400. Example: a 451×90 label gives height CInt(259) = 259 and
    ''' width 851, which the form's 800×600 MaximumSize clamps to 800. Resizing keeps the
    ''' SizeChanged handler from moving btnClose during these changes.
    ''' </summary>
    Private Sub lblTemp_ClientSizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblTemp.ClientSizeChanged
        If Not Resizing AndAlso Me.Height <> lblTemp.ClientSize.Height + 160 Then
            Resizing = True
            Me.Height = CInt(lblTemp.ClientSize.Height * 1.1 + 160)
            Me.Width = lblTemp.ClientSize.Width + 400
            Resizing = False
        End If

    End Sub

    Private Sub Button_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.DialogResult = CType(sender, Button).DialogResult
        Me.Close()
    End Sub

    ''' <summary>
    ''' Keeps the hidden sizing label in step with the displayed text, including every intermediate
    ''' text during tag removal.
    ''' </summary>
    Private Sub lblMsg_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblMsg.TextChanged
        lblTemp.Text = lblMsg.Text
    End Sub

    ''' <summary>
    ''' Suggests landscape in the print dialog. Printing starts only if the user confirms, and the
    ''' chosen settings are copied to the document, whose PrintPage handler draws the text.
    ''' </summary>
    Private Sub btnPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        PrintDialog1.PrinterSettings.DefaultPageSettings.Landscape = True
        If PrintDialog1.ShowDialog = DialogResult.OK Then
            PrintDocument1.PrinterSettings = PrintDialog1.PrinterSettings
            PrintDocument1.Print()
        End If
    End Sub

    ''' <summary>
    ''' Draws the message's plain text, without colours or bold, on a single page. It uses the
    ''' MessageFont application setting and measures in points. For right-to-left text it uses a
    ''' right-to-left, no-wrap format and places the text at x = page bounds width minus 330 instead
    ''' of 0.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, _
        ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim FMT As System.Drawing.StringFormat

        If lblMsg.RightToLeft = RightToLeft.Yes Then
            FMT = New System.Drawing.StringFormat( _
                StringFormatFlags.NoWrap Or _
                StringFormatFlags.DirectionRightToLeft Or _
                StringFormatFlags.FitBlackBox Or _
                StringFormatFlags.MeasureTrailingSpaces)
        Else
            FMT = New System.Drawing.StringFormat()
        End If
        FMT.Trimming = StringTrimming.Character
        Dim f As Font
        f = My.Settings.MessageFont

        FMT.Alignment = StringAlignment.Near
        ' the next code is required to set the dimensions and resolution of page
        e.Graphics.PageUnit = GraphicsUnit.Point

        If lblMsg.RightToLeft = RightToLeft.Yes Then
            e.Graphics.DrawString(lblMsg.Text, f, Brushes.Black, PrintDocument1.DefaultPageSettings.Bounds.Width - 330, 0, FMT)
        Else
            e.Graphics.DrawString(lblMsg.Text, f, Brushes.Black, 0, 0, FMT)
        End If


    End Sub


    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' The close button carries DialogResult Cancel, so closing here makes ShowDialog return
        ' Cancel.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs when focus enters the form and repeats the core method's focus choice from the saved
    ''' fields; layouts with only an OK button are not handled here.
    ''' </summary>
    Private Sub AzMsgBox_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Enter
        Select Case _Buttons
            Case MessageBoxButtons.AbortRetryIgnore, MessageBoxButtons.YesNoCancel
                Select Case _DefaultButton
                    Case MessageBoxDefaultButton.Button1
                        btn1.Focus()
                    Case MessageBoxDefaultButton.Button2
                        btn2.Focus()
                    Case Else
                        btn3.Focus()
                End Select


            Case MessageBoxButtons.OKCancel, MessageBoxButtons.RetryCancel, MessageBoxButtons.YesNo
                If _DefaultButton = MessageBoxDefaultButton.Button1 Then
                    btn1.Focus()
                Else
                    btn3.Focus()
                End If


        End Select
    End Sub

    ''' <summary>
    ''' Copies the selection when it has any non-blank character, otherwise the whole message, in
    ''' both cases as plain text.
    ''' </summary>
    Private Sub btnCopyClipboard_Click(sender As Object, e As EventArgs) Handles btnCopyClipboard.Click
        If lblMsg.SelectedText.Trim.Length > 0 Then
            My.Computer.Clipboard.SetText(lblMsg.SelectedText)
        Else
            My.Computer.Clipboard.SetText(lblMsg.Text)
        End If
    End Sub
    Private Sub AzMsgBox_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        ' Places the close button 30 pixels in from the form's right edge, except during the
        ' label-driven resize.
        If Not Resizing Then btnClose.Left = Me.Width - btnClose.Width - 30
    End Sub
    Private Sub btnExitApplication_Click(sender As Object, e As EventArgs) Handles btnExitApplication.Click
        ' Only a click made while Shift is held does anything. It ends the whole process at once
        ' with exit code 1, without the normal form closing.
        If My.Computer.Keyboard.ShiftKeyDown Then
            Environment.Exit(1)
        End If
    End Sub
End Class
