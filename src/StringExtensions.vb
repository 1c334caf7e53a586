' String extensions that hand on to the Language helpers of the same names.
Imports System.Runtime.CompilerServices

Public Module StringExtensions
    <Extension()>
    Public Function StandardText(ByVal sValue As String) As String
        Return Language.StandardText(sValue)
    End Function

    <Extension()>
    Public Function RemoveSpace(ByVal sValue As String) As String
        Return Language.RemoveSpace(sValue)
    End Function
End Module
