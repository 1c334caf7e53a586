' Reads place and goods-type data from a local Jet database, fills combo-box item lists, and
' converts between names, codes and list positions. The lookups work on a copy, TTMSS.mdb, made
' from TTMS_96.mdb. Most database methods call Exists first, which makes the copy once and then
' rewrites its Zone names through StandardOstanShahr, so later lookups compare normalised text.
' Each lookup opens its own connection, runs one query and closes it. The database methods catch
' exceptions and report failure as an empty string, zero, -1, the exception text, or an entry
' added to the list.
Imports System.Data.OleDb

Public Class TTMS
    ''' <summary>
    ''' Both database paths sit beside the executable: TTMSFile is the source and TTMSCopyFile is
    ''' the working copy that the lookups read.
    ''' </summary>
    Private Shared TTMSFile As String = (Application.StartupPath & "\TTMS_96.mdb")
    Private Shared TTMSCopyFile As String = (Application.StartupPath & "\TTMSS.mdb")
    ''' <summary>
    ''' ConnStr opens the source file and is used only by StandardOstanShahr. CopyConnStr opens
    ''' the copy, and GetForoushNum reuses it by replacing the copy's path with another file name.
    ''' </summary>
    Private Shared ConnStr As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TTMSFile & ";Persist Security Info=False;"
    Private Shared CopyConnStr As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TTMSCopyFile & ";Persist Security Info=False;"
    ''' <summary>
    ''' This text is added to a combo list in place of items when the copy cannot be found or made.
    ''' </summary>
    Private Shared MDBFileNotFound As String = "فایل TTMS_96.mdb یافت نشد."

    ''' <summary>
    ''' Returns True when the copy exists, and False when neither file exists. On the first call,
    ''' when only the source exists, it copies it and returns the result of normalising the copy. If
    ''' that normalising fails, the copy is deleted, so later calls try again.
    ''' </summary>
    Public Shared Function Exists() As Boolean
        Exists = IO.File.Exists(TTMSCopyFile)
        If Exists = False Then
            'TTMSS.mdb which is tien file to convert did not found, so take a copy of original file with extension mdb
            If IO.File.Exists(TTMSFile) = True Then
                ' File.Copy does not overwrite, but this branch runs only when the copy is absent.
                IO.File.Copy(TTMSFile, TTMSCopyFile)
                ' Normalisation runs only right after the copy is made. StandardOstanShahr calls
                ' Exists again, but that inner call finds the copy and goes no further. A copy
                ' that could not be normalised is deleted, so the next call makes it again.
                Exists = StandardOstanShahr()
                If Not Exists Then IO.File.Delete(TTMSCopyFile)
            End If
        End If
    End Function
    ''' <summary>
    ''' Adds the second column of each KalaType row whose first column is positive, in the order the
    ''' table returns the rows.
    ''' </summary>
    Public Shared Function GetKalaType(ByRef cbObjects As ComboBox.ObjectCollection) As Boolean
        Try
            cbObjects.Clear()
            If Exists() = True Then
                Dim con As New OleDb.OleDbConnection(CopyConnStr)
                Dim cmd As New OleDb.OleDbCommand("", con)
                con.Open()
                Try
                    cmd.CommandText = "Select * from KalaType"
                    Dim dr As OleDb.OleDbDataReader = cmd.ExecuteReader
                    While dr.Read
                        If dr.GetInt32(0) > 0 Then cbObjects.Add(dr.GetString(1))
                    End While
                    ' The prompt entry is appended after the data, so it is the last item on
                    ' success. On failure the list holds only the not-found text or the error text.
                    cbObjects.Add("انتخاب کنید")
                    Return True
                Finally
                    con.Close()
                End Try
            Else
                cbObjects.Add(MDBFileNotFound)
                Return False
            End If
        Catch ex As Exception
            cbObjects.Add(ex.Message)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Returns the title for an exact ID, or an empty string when no row matches or the copy is
    ''' missing. On failure it returns the exception message, so an error comes back looking like a
    ''' title.
    ''' </summary>
    Public Shared Function GetKalaType(ByVal ID As Integer) As String
        Try
            If Exists() = True Then
                Dim con As New OleDb.OleDbConnection(CopyConnStr)
                Dim cmd As New OleDb.OleDbCommand("", con)
                con.Open()
                Try
                    cmd.CommandText = "Select Title from KalaType WHERE ID=?"
                    cmd.Parameters.AddWithValue("@ID", ID)
                    Dim dr As OleDb.OleDbDataReader = cmd.ExecuteReader
                    If dr.Read Then
                        Return dr.GetString(0)
                    Else
                        Return ""
                    End If
                Finally
                    con.Close()
                End Try
            Else
                Return ""
            End If
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function
    ''' <summary>
    ''' Gives the position of ID among all KalaType IDs sorted ascending, counting every row,
    ''' including non-positive IDs. For IDs 1, 3 and 7, an ID of 7 gives 2. An absent ID or any
    ''' failure gives -1.
    ''' </summary>
    Public Shared Function GetKalaTypeIndex(ByVal ID As Integer) As Integer
        Try
            If Exists() = True Then
                Dim con As New OleDb.OleDbConnection(CopyConnStr)
                Dim cmd As New OleDb.OleDbCommand("", con)
                con.Open()
                Try
                    cmd.CommandText = "Select ID from KalaType ORDER BY ID"
                    Dim dr As OleDb.OleDbDataReader = cmd.ExecuteReader
                    Dim Index As Integer = 0
                    While dr.Read
                        If dr.GetInt32(0) = ID Then
                            Return Index
                        End If
                        Index += 1
                    End While
                    Return -1
                Finally
                    con.Close()
                End Try
            Else
                Return -1
            End If
        Catch ex As Exception
            Return -1
        End Try
    End Function
    ''' <summary>
    ''' An exact title match returns its ID, and a Nothing title is sent as an empty string. No
    ''' match or any error returns 0.
    ''' </summary>
    Public Shared Function GetKalaTypeID(ByVal Title As String) As Long
        Try
            If Exists() = True Then
                Dim con As New OleDb.OleDbConnection(CopyConnStr)
                Dim cmd As New OleDb.OleDbCommand("", con)
                con.Open()
                Try
                    cmd.CommandText = "Select ID from KalaType WHERE Title=?"
                    cmd.Parameters.AddWithValue("@Title", If(Title, ""))
                    Dim dr As OleDb.OleDbDataReader = cmd.ExecuteReader
                    If dr.Read Then
                        Return dr.GetInt32(0)
                    Else
                        Return 0
                    End If
                Finally
                    con.Close()
                End Try
            Else
                Return 0
            End If
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Grouping on code and name lists each province once, sorted by name, and skips codes of zero
    ''' or below. The prompt entry is appended after the connection closes.
    ''' </summary>
    Public Shared Function GetOstan(ByRef cbObjects As ComboBox.ObjectCollection) As Boolean
        Try
            cbObjects.Clear()
            If Exists() = True Then
                Dim con As New OleDb.OleDbConnection(CopyConnStr)
                Dim cmd As New OleDb.OleDbCommand("", con)
                con.Open()
                Try
                    cmd.CommandText = "Select [Zone].[OstanCode], [Zone].[Ostan] from [Zone] group by [Zone].[OstanCode], [Zone].[Ostan] Order By [Zone].[Ostan]"
                    Dim dr As OleDb.OleDbDataReader = cmd.ExecuteReader
                    While dr.Read
                        If dr.GetInt32(0) > 0 Then cbObjects.Add(dr.GetString(1))
                    End While
                    cbObjects.Add("انتخاب کنید")
                    Return True
                Finally
                    con.Close()
                End Try
            Else
                cbObjects.Add(MDBFileNotFound)
                Return False
            End If
        Catch ex As Exception
            cbObjects.Add(ex.Message)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Lists the cities of the named province, leaving out the row whose ShahrCode equals OstanCode
    ''' times 100000. For OstanCode 23, the row coded 2300000 is skipped. ShahrCode is read as
    ''' Decimal here.
    ''' </summary>
    Public Shared Function GetShahr(ByVal Ostan As String, ByRef cbObjects As ComboBox.ObjectCollection) As Boolean
        Try
            cbObjects.Clear()
            If Exists() = True Then
                Dim con As New OleDb.OleDbConnection(CopyConnStr)
                Dim cmd As New OleDb.OleDbCommand("", con)
                con.Open()
                Try
                    cmd.CommandText = "Select [Zone].[ShahrCode], [Zone].[Shahr] from [Zone] where [Zone].[Ostan] = ? and ([Zone].[ShahrCode])<>([Zone].[OstanCode]*100000) Order By [Zone].[Shahr]"
                    cmd.Parameters.AddWithValue("@Ostan", If(Ostan, ""))
                    Dim dr As OleDb.OleDbDataReader = cmd.ExecuteReader
                    While dr.Read
                        If dr.GetDecimal(0) > 0 Then cbObjects.Add(dr.GetString(1))
                    End While
                    cbObjects.Add("انتخاب کنید")
                    Return True
                Finally
                    con.Close()
                End Try
            Else
                cbObjects.Add(MDBFileNotFound)
                Return False
            End If
        Catch ex As Exception
            cbObjects.Add(ex.Message)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' A code that does not parse as Long, including Nothing or blank text, yields an empty string
    ''' without touching the database.
    ''' </summary>
    Public Shared Function GetOstan(ByVal CityCode As String) As String
        Dim Code As Long = 0
        If Long.TryParse(CityCode, Code) = True Then
            Return GetOstan(Code)
        Else
            Return ""
        End If
    End Function
    ''' <summary>
    ''' The numeric code is written straight into the SQL text, and the Ostan column of the first
    ''' matching row is returned. It returns an empty string when no row matches, and the exception
    ''' message on failure.
    ''' </summary>
    Public Shared Function GetOstan(ByVal CityCode As Long) As String
        Try
            If Exists() = True Then
                Dim con As New OleDb.OleDbConnection(CopyConnStr)
                Dim cmd As New OleDb.OleDbCommand("", con)
                con.Open()
                Try
                    cmd.CommandText = "Select [Zone].[ShahrCode], [Zone].[Shahr], [Zone].[Ostan] from [Zone] where [Zone].[ShahrCode] = " & CityCode
                    Dim dr As OleDb.OleDbDataReader = cmd.ExecuteReader
                    If dr.Read Then
                        Return dr.GetString(2)
                    Else
                        Return ""
                    End If
                Finally
                    con.Close()
                End Try
            Else
                Return ""
            End If
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function
    ''' <summary>
    ''' Uses the same parsing rule as GetOstan(String), then returns the city name for the code.
    ''' </summary>
    Public Shared Function GetShahr(ByVal CityCode As String) As String
        Dim Code As Long = 0
        If Long.TryParse(CityCode, Code) = True Then
            Return GetShahr(Code)
        Else
            Return ""
        End If
    End Function
    ''' <summary>
    ''' Joins city and province in SQL with a backslash, which gives the same text as the items from
    ''' GetOstanShahrList.
    ''' </summary>
    Public Shared Function GetShahrOstan(ByVal CityCode As Long) As String
        Try
            If Exists() = True Then
                Dim con As New OleDb.OleDbConnection(CopyConnStr)
                Dim cmd As New OleDb.OleDbCommand("", con)
                con.Open()
                Try
                    cmd.CommandText = "Select [Zone].[ShahrCode], [Zone].[Shahr]+'\'+[Zone].[Ostan] from [Zone] where [Zone].[ShahrCode] = " & CityCode
                    Dim dr As OleDb.OleDbDataReader = cmd.ExecuteReader
                    If dr.Read Then
                        Return dr.GetString(1)
                    Else
                        Return ""
                    End If
                Finally
                    con.Close()
                End Try
            Else
                Return ""
            End If
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function
    ''' <summary>
    ''' Runs the same query as GetOstan(Long) but returns column 1, the city name.
    ''' </summary>
    Public Shared Function GetShahr(ByVal CityCode As Long) As String
        Try
            If Exists() = True Then
                Dim con As New OleDb.OleDbConnection(CopyConnStr)
                Dim cmd As New OleDb.OleDbCommand("", con)
                con.Open()
                Try
                    cmd.CommandText = "Select [Zone].[ShahrCode], [Zone].[Shahr], [Zone].[Ostan] from [Zone] where [Zone].[ShahrCode] = " & CityCode
                    Dim dr As OleDb.OleDbDataReader = cmd.ExecuteReader
                    If dr.Read Then
                        Return dr.GetString(1)
                    Else
                        Return ""
                    End If
                Finally
                    con.Close()
                End Try
            Else
                Return ""
            End If
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function
    ''' <summary>
    ''' Maps a city and province name pair to a ShahrCode, and the first matching row wins. It
    ''' returns 0 for no match, a missing copy, or any exception, including the one a Nothing
    ''' CityName raises at Contains.
    ''' </summary>
    Public Shared Function GetShahrCode(ByVal CityName As String, ByVal OstanName As String) As Long
        Try
            If Exists() = True Then
                Dim con As New OleDb.OleDbConnection(CopyConnStr)
                Dim cmd As New OleDb.OleDbCommand("", con)
                con.Open()
                Try
                    ' Alternative forms of one city name are rewritten to a single target name
                    ' before matching.
                    If CityName = "كرج" Then CityName = "مركزي كرج"
                    If CityName = "كرج(مركزي)" Then CityName = "مركزي كرج"
                    ' Within that one province, any city name containing that marker word is
                    ' mapped to one city name.
                    If CityName.Contains("منطقه") = True AndAlso OstanName = "تهران" Then CityName = "تهران"
                    ' The two Replace calls shrink runs of up to four spaces to one: four become
                    ' two, then one. StandardOstanShahr applies the same steps to the stored
                    ' names, so both sides are normalised alike.
                    CityName = CityName.StandardText().Replace("  ", " ").Replace("  ", " ")
                    OstanName = OstanName.StandardText().Replace("  ", " ").Replace("  ", " ")
                    ' Space-free forms are also tried, and each side of the query accepts either
                    ' the normalised name or the space-free name.
                    Dim CityNameH As String = CityName.RemoveSpace
                    Dim OstanNameH As String = OstanName.RemoveSpace
                    cmd.CommandText = "Select [Zone].[ShahrCode] from [Zone] where ([Zone].[Shahr] = ? OR [Zone].[Shahr] = ?) AND ([Zone].[Ostan] = ? OR [Zone].[Ostan] = ?)"
                    cmd.Parameters.AddWithValue("@CityName", If(CityName, ""))
                    cmd.Parameters.AddWithValue("@CityNameH", If(CityNameH, ""))
                    cmd.Parameters.AddWithValue("@OstanName", If(OstanName, ""))
                    cmd.Parameters.AddWithValue("@OstanNameH", If(OstanNameH, ""))
                    Dim dr As OleDb.OleDbDataReader = cmd.ExecuteReader
                    If dr.Read Then
                        ' ShahrCode is read as Decimal and converted to Long on return.
                        Return dr.GetDecimal(0)
                    Else
                        Return 0
                    End If
                Finally
                    con.Close()
                End Try
            Else
                Return 0
            End If
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Maps type codes 5 to 8 onto positions 0 to 3, and anything else to -1. GetOrderTypeID
    ''' produces these codes from titles, so the two chain from a title to a position.
    ''' </summary>
    Public Shared Function GetType1CodeIndex(ByVal Type1Code As Integer) As Integer
        Select Case Type1Code
            Case 5
                Return 0
            Case 6
                Return 1
            Case 7
                Return 2
            Case 8
                Return 3
            Case Else
                Return -1
        End Select
    End Function
    ''' <summary>
    ''' Exact match on four fixed titles, giving 5, 6, 7 or 8. Any other text, including different
    ''' spacing, gives 0.
    ''' </summary>
    Public Shared Function GetOrderTypeID(ByVal Title As String) As Integer
        Select Case Title
            Case "مودی مشمول ثبت نام در نظام مالیاتی"
                Return 5
            Case "مشمولین حقیقی ماده 81 ق.م.م"
                Return 6
            Case "اشخاصی که ملزم به ثبت نام در نظام مالیاتی نیستند"
                Return 7
            Case "مصرف کننده نهایی"
                Return 8
            Case Else
                Return 0
        End Select
    End Function
    ''' <summary>
    ''' Counts Foroush rows with a non-null Code in the Jet file at the given path, using the copy's
    ''' connection string with its path swapped. It does not call Exists, and any failure, such as a
    ''' missing file, returns 0.
    ''' </summary>
    Public Shared Function GetForoushNum(ByVal FileName As String) As Integer
        Try
            Dim con As New OleDb.OleDbConnection(CopyConnStr.Replace(TTMSCopyFile, FileName))
            Dim cmd As New OleDb.OleDbCommand("", con)
            con.Open()
            Try
                cmd.CommandText = "Select Count(Code) from Foroush"
                Dim dr As OleDb.OleDbDataReader = cmd.ExecuteReader
                If dr.Read Then
                    Return dr.GetInt32(0)
                Else
                    Return 0
                End If
            Finally
                con.Close()
            End Try
        Catch ex As Exception
            Return 0
        End Try

    End Function
    ''' <summary>
    ''' Builds every city as a "city\province" item, sorted by city name, with the same province-row
    ''' exclusion as GetShahr.
    ''' </summary>
    Public Shared Function GetOstanShahrList(ByRef cbObjects As ComboBox.ObjectCollection) As Boolean
        Try
            cbObjects.Clear()
            If Exists() = True Then
                Dim con As New OleDb.OleDbConnection(CopyConnStr)
                Dim cmd As New OleDb.OleDbCommand("", con)
                con.Open()
                Try
                    cmd.CommandText = "Select [Zone].[ShahrCode], [Zone].[Shahr]+'\'+[Zone].[Ostan] from [Zone] where ([Zone].[ShahrCode])<>([Zone].[OstanCode]*100000) Order By [Zone].[Shahr]"
                    Dim dr As OleDb.OleDbDataReader = cmd.ExecuteReader
                    While dr.Read
                        If dr.GetDecimal(0) > 0 Then cbObjects.Add(dr.GetString(1))
                    End While
                    cbObjects.Add("انتخاب کنید")
                    Return True
                Finally
                    con.Close()
                End Try
            Else
                cbObjects.Add(MDBFileNotFound)
                Return False
            End If
        Catch ex As Exception
            cbObjects.Add(ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Copies each Zone row's city and province names from the source into the copy, normalising
    ''' them with the same steps GetShahrCode uses. Rows are matched by ShahrCode and OstanCode.
    ''' </summary>
    Public Shared Function StandardOstanShahr() As Boolean
        Try
            If Exists() = True Then
                Dim con As New OleDb.OleDbConnection(ConnStr)
                Dim cmd As New OleDb.OleDbCommand("", con)
                Dim copyCon As New OleDb.OleDbConnection(CopyConnStr)
                Dim copyCmd As New OleDb.OleDbCommand("", copyCon)
                ' Both connections stay open together, because the reader walks the source while
                ' each update runs on the copy.
                con.Open()
                Try
                    copyCon.Open()
                    cmd.CommandText = "Select [Zone].[ShahrCode], [Zone].[OstanCode], [Zone].[Shahr], [Zone].[Ostan] from [Zone]"
                    Dim dr As OleDb.OleDbDataReader = cmd.ExecuteReader
                    While dr.Read
                        ' The codes are concatenated into the WHERE clause, while the names go in as
                        ' parameters.
                        copyCmd.CommandText = "update [Zone] set [Zone].[Shahr]=?, [Zone].[Ostan]=? where [Zone].[ShahrCode]=" & dr.GetDecimal(0) & " AND [Zone].[OstanCode]=" & dr.GetInt32(1)
                        ' The one command is reused for every row, so old parameters must be
                        ' cleared. Otherwise the positional markers would keep binding the first
                        ' row's names.
                        copyCmd.Parameters.Clear()
                        copyCmd.Parameters.AddWithValue("@Shahr", dr.GetString(2).StandardText().Replace("  ", " ").Replace("  ", " "))
                        copyCmd.Parameters.AddWithValue("@Ostan", dr.GetString(3).StandardText().Replace("  ", " ").Replace("  ", " "))
                        ' A row with no counterpart in the copy updates nothing and raises no error.
                        copyCmd.ExecuteNonQuery()
                    End While
                    Return True
                Finally
                    con.Close()
                    copyCon.Close()
                End Try
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function
End Class
