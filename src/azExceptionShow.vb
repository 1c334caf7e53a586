' Shows a caught exception to the user in an AzMsgBox with the error icon: the caller's title,
' its message, then the exception's own message.
Public Class azExceptionShow
    Public Shared Sub Show(ByVal ex As Exception, ByVal title As String, ByVal msg As String)
        AzMsgBox.Show(If(String.IsNullOrEmpty(msg), "", msg & vbCrLf) & ex.Message, title, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub
End Class
