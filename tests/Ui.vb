' Drives the library's dialogs from code: a timer, started before the dialog opens, finds the
' first visible form of the wanted type and hands it to the test's action.
Friend Module Ui
    Friend Sub WhenShown(Of T As Form)(ByVal act As Action(Of T))
        Dim tm As New Timer With {.Interval = 50}
        AddHandler tm.Tick, Sub()
                                For Each f As Form In Application.OpenForms
                                    If TypeOf f Is T AndAlso f.Visible Then
                                        tm.Stop()
                                        tm.Dispose()
                                        act(DirectCast(f, T))
                                        Exit For
                                    End If
                                Next
                            End Sub
        tm.Start()
    End Sub

    Friend Function Find(Of T As Control)(ByVal parent As Control, ByVal name As String) As T
        Return DirectCast(parent.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>Clicks the named button of the next AzMsgBox and keeps the text it showed.</summary>
    Friend Function Answer(ByVal button As String) As Func(Of String)
        Dim shown As String = Nothing
        WhenShown(Of AzMsgBox)(Sub(f)
                                   shown = Find(Of RichTextBox)(f, "lblMsg").Text
                                   Find(Of Button)(f, button).PerformClick()
                               End Sub)
        Return Function() shown
    End Function
End Module
