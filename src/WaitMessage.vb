' Keeps one shared notice that each Show reuses, or rebuilds after Hide or the cancel button
' disposes it, showing the second-language line only when there is one; Load then sizes, centres
' and picks its font on each new instance's first showing.
Public Class WaitMessage
  ' instance
  Private Shared f As New WaitMessage

  Public Sub New()
    InitializeComponent()
  End Sub

  Public Overloads Shared Sub Show(Owner As Form, Message As String, Optional LatMessage As String = "")
    If f Is Nothing OrElse f.IsDisposed Then f = New WaitMessage()
    f.lblText.Text = Message
    f.lblLatin.Text = LatMessage
    f.lblLatin.Visible = (LatMessage.Trim.Length > 0)
    f.Owner = Owner
    f.Show()
    ' Refresh paints the notice now, even while the caller keeps the UI thread busy.
    f.Refresh()
  End Sub
  ''' <summary>
  ''' Owner is left unchanged here, so a reused notice keeps any earlier owner.
  ''' </summary>
  Public Overloads Shared Sub Show(Message As String, Optional LatMessage As String = "")
    If f Is Nothing OrElse f.IsDisposed Then f = New WaitMessage()
    f.lblText.Text = Message
    f.lblLatin.Text = LatMessage
    f.lblLatin.Visible = (LatMessage.Trim.Length > 0)
    f.Show()
    f.Refresh()
  End Sub
  Public Shared Sub Hide()
    If Not f Is Nothing Then
      f.Dispose()
      f = Nothing
    End If
  End Sub


  Private Sub WaitMessage_Load(sender As Object, e As EventArgs) Handles Me.Load
    lblLatin.Visible = (lblLatin.Text.Trim.Length > 0)
    ' A 1920-pixel working area gives width 1280, left edge 320 and, below, font size 16.
    Width = My.Computer.Screen.WorkingArea.Width * 2 / 3
    Location = New Point((My.Computer.Screen.WorkingArea.Width - Width) / 2,
                         Location.Y)

    If Width < 400 Then
      lblText.Font = New Font(lblText.Font.FontFamily, 10, lblText.Font.Style, lblText.Font.Unit, lblText.Font.GdiCharSet, lblText.Font.GdiVerticalFont)
    ElseIf Width < 600 Then
      lblText.Font = New Font(lblText.Font.FontFamily, 12, lblText.Font.Style, lblText.Font.Unit, lblText.Font.GdiCharSet, lblText.Font.GdiVerticalFont)
    ElseIf Width > 1024 Then
      lblText.Font = New Font(lblText.Font.FontFamily, 16, lblText.Font.Style, lblText.Font.Unit, lblText.Font.GdiCharSet, lblText.Font.GdiVerticalFont)
    End If
  End Sub

  Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
    ' Closing a modeless form disposes it, so the next Show sees IsDisposed and rebuilds.
    Close()
  End Sub
End Class
