Imports Microsoft.VisualBasic.CompilerServices
Imports Telerik.WinControls.UI
Public Class vbTest
    ''' <summary>
    ''' بررسی میکند کلید کنترل در وضعیت فشرده بودن قرار دارد یا خیر
    ''' </summary>
    ''' <returns>[True]: در حالت فشرده, [False]: در حالت رها</returns>
    Public Shared Function CtrlDown() As Boolean
        Return My.Computer.Keyboard.CtrlKeyDown
    End Function
End Class
