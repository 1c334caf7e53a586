' Extends ComboBox with list-item autocompletion set up at construction, an opt-in rewrite of the
' text on every change, and a switch between typeable and pick-only styles. The rewrite runs the
' text through two Language conversions and writes it back only when the result differs.
' *************************************************************************************************
' *************************************************************************************************
' *************************************************************************************************
<System.CLSCompliant(True)> _
Public Class AzCombobox
    Inherits ComboBox
' ===============================================================================================
    Private vStandardText As Boolean
    ''' <summary>
    ''' Set while the handler assigns Text, because that assignment raises TextChanged again and
    ''' would otherwise re-enter the handler.
    ''' </summary>
    Private iChangingText As Boolean = False

    Public Sub New()
        Me.AutoCompleteMode = Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.AutoCompleteSource = Windows.Forms.AutoCompleteSource.ListItems
    End Sub

    Public Property StandardText As Boolean
        Get
            Return vStandardText
        End Get
        Set(ByVal value As Boolean)
            vStandardText = value
        End Set
    End Property

    Private Sub me_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.TextChanged
        If vStandardText AndAlso Not iChangingText Then
            iChangingText = True
            Dim std As String = Language.StandardText(Me.Text, False)
            std = Language.ReversNumFromStandardText(std)
            If std <> Me.Text Then
                Dim pos As Integer = Me.SelectionStart
                Me.Text = std
                ' The caret is reapplied only if it fits the new text; for example, caret 5 in
                ' text shortened to 3 characters, or caret 0, is not reapplied.
                If pos > 0 AndAlso pos <= std.Length Then
                    Me.SelectionStart = pos
                End If
            End If
            iChangingText = False
        End If
    End Sub

    Public Property Searchable As Boolean
        Get
            ' Simple style also reads as False, so setting False always gives DropDownList.
            Return Me.DropDownStyle = Windows.Forms.ComboBoxStyle.DropDown
        End Get
        Set(ByVal value As Boolean)
            If value Then
                Me.DropDownStyle = Windows.Forms.ComboBoxStyle.DropDown
            Else
                Me.DropDownStyle = Windows.Forms.ComboBoxStyle.DropDownList
            End If
        End Set
    End Property
End Class
' *************************************************************************************************
