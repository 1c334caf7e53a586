' The project's images, read from Resources.resx. All are blank placeholders.
Namespace My.Resources

    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("DorraTia.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Private Function GetBitmap(ByVal name As String) As Global.System.Drawing.Bitmap
            Return CType(ResourceManager.GetObject(name), Global.System.Drawing.Bitmap)
        End Function

        Friend ReadOnly Property IC_Cancel() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("IC_Cancel")
            End Get
        End Property

        Friend ReadOnly Property ClipboardCopy() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("ClipboardCopy")
            End Get
        End Property

        Friend ReadOnly Property DeleteHS() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("DeleteHS")
            End Get
        End Property

        Friend ReadOnly Property PrintHS() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("PrintHS")
            End Get
        End Property

        Friend ReadOnly Property export_excel() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("export_excel")
            End Get
        End Property

        Friend ReadOnly Property help() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("help")
            End Get
        End Property

        Friend ReadOnly Property Spinner() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("Spinner")
            End Get
        End Property
    End Module
End Namespace
