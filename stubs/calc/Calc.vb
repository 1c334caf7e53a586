' Stand-in for the Windows calculator CALC.EXE that the amount boxes start and type into. It adds
' up what it is sent: digits and a point make a number, + and - add it to or take it from the
' total, = or Enter shows the total.
Public Class Calc
    Inherits Form

    Private ReadOnly display As New TextBox With {.Dock = DockStyle.Top, .ReadOnly = True, .TextAlign = HorizontalAlignment.Right}
    Private total As Decimal, entry As String = "", sign As Integer = 1

    Public Sub New()
        Text = "Calculator"
        KeyPreview = True
        Controls.Add(display)
        display.Text = "0"
    End Sub

    Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
        Select Case e.KeyChar
            Case "0"c To "9"c, "."c
                entry &= e.KeyChar
                display.Text = entry
            Case "+"c, "-"c, "="c, ChrW(13)
                total += sign * Val(entry)
                entry = ""
                sign = If(e.KeyChar = "-"c, -1, 1)
                display.Text = total.ToString()
        End Select
        e.Handled = True
    End Sub

    <STAThread>
    Public Shared Sub Main()
        Application.Run(New Calc())
    End Sub
End Class
