' Holds one shared spinner form. Show builds a new form when the field is empty or disposed, gives
' it the caller's form as owner, then displays and repaints it. Hide disposes the form and clears
' the field, so each Show after Hide starts fresh.
Imports Telerik.WinControls.UI
Public Class WaitSpinner
    Private Shared f As New WaitSpinner()

    Public Overloads Shared Sub Show(ByVal Owner As Form)
        If f Is Nothing OrElse f.IsDisposed = True Then
            f = New WaitSpinner()
        End If
        f.Owner = Owner
        f.Show()
        f.Refresh()
    End Sub
    Public Shared Sub Hide()
        If f IsNot Nothing Then
            f.Dispose()
            f = Nothing
        End If
    End Sub

    Private Sub WaitSpinner_Load(sender As Object, e As EventArgs) Handles Me.Load

    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs)
        Me.Close()
    End Sub
End Class
