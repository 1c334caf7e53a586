' The text field inside UcSearchBox. It adds to the text box only the two folded forms of its
' text that the search reads, both computed by Language.StandardText.
Public Class SearchBox
    Inherits Telerik.WinControls.UI.RadTextBox

    Public ReadOnly Property StandardText() As String
        Get
            Return Language.StandardText(Me.Text, False)
        End Get
    End Property

    Public ReadOnly Property StandardTextAndDigit() As String
        Get
            Return Language.StandardText(Me.Text, True)
        End Get
    End Property
End Class
