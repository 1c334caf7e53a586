' Exports a caller's DataTable to a file the user picks, either as indented XML or as an Excel
' workbook. ExportDataTableToExcel shows the save dialog, turns characters Windows forbids in file
' names into spaces for the suggested name, and routes to ExportXML or the private ExportExcel by
' the chosen filter. ExportExcel writes a bold header row and one sheet row per table row, giving
' decimal and date columns numeric and date cells with their own formats, while a wait message is
' shown. After the Excel path the passed table has been cleared and disposed, so callers must not
' reuse it.
Imports System.Data
Imports System.IO
Imports System.Text
Imports System.Windows.Forms
Imports System.Xml
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel
Imports NPOI.XSSF.UserModel

Public Class ExportExcel

    ''' <summary>
    ''' Returns True when the user cancels or picks XML; only the Excel path can return False.
    ''' </summary>
    Public Shared Function ExportDataTableToExcel(ByRef dt As DataTable, ByVal TableName As String, ByVal InitialDirectory As String) As Boolean
        Dim SaveFile As New SaveFileDialog
        With SaveFile
            .InitialDirectory = InitialDirectory
            .OverwritePrompt = True

            .CheckFileExists = False
            .CheckPathExists = True

            .RestoreDirectory = True
            .Title = "تعيين فايل براي ذخيره اطلاعات نمايش داده شده."
            ' Each character Windows rejects in file names becomes a space, so a table named
            ' "Sales/Q1" suggests "Sales Q1.xls".
            TableName = TableName.Replace("/", " ").Replace("\", " ").Replace(":", " ").Replace("*", " ").Replace("?", " ").Replace("""", " ").Replace("<", " ").Replace(">", " ").Replace("|", " ")
            .FileName = TableName & ".xls"
            .DefaultExt = "xls"
            .Filter = "XML files (*.XML)|*.xml|Excel files (*.XLS)|*.xls"
            ' FilterIndex is 1-based: 2 preselects the Excel filter, and the check below treats 1
            ' as XML.
            .FilterIndex = 2
            .AddExtension = True
            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                If .FileName <> "" Then
                    If .FilterIndex = 1 Then
                        ExportXML(.FileName, dt)
                    Else
                        Return ExportExcel(.FileName, dt)
                    End If
                End If
            End If
            .Dispose()
            Return True
        End With
    End Function
    Public Shared Function ExportXML(ByVal FileName As String, ByVal dt As DataTable) As Boolean
        Dim writer As XmlTextWriter = New XmlTextWriter(FileName, Encoding.UTF8)
        writer.Formatting = Formatting.Indented
        ' IgnoreSchema writes only the row data without an inline schema, so column types are not
        ' kept in the file.
        dt.WriteXml(writer, XmlWriteMode.IgnoreSchema, False)
        writer.Close()
        AzMsgBox.Show("تعداد «" & dt.Rows.Count & "» سطر با موفقيت ذخيره شد.")
        Return True
    End Function
    Private Shared Function ExportExcel(ByVal FileName As String, ByVal dt As DataTable) As Boolean
        Dim Result As Boolean = True
        If dt Is Nothing Then Return False
        Dim workbook As IWorkbook = Nothing
        WaitMessage.Show("در حال ایجاد فایل " & vbCr & FileName, "")
        Try
            ' Only a .xls extension gives the binary HSSF format; any other name, such as one the
            ' user typed ending in .xlsx, gets an XSSF workbook.
            If Path.GetExtension(FileName).ToLower = ".xls" Then
                workbook = New HSSFWorkbook()
            Else
                workbook = New XSSFWorkbook()
            End If
            Dim Title As String = dt.TableName
            ' Sheet names are cut to 30 characters, so a 40-character table name keeps only its
            ' first 30, and characters Excel forbids in them, such as / : [ ], become spaces.
            If Title.Length > 30 Then Title = Title.Substring(0, 30)
            Dim Sheet As ISheet = workbook.CreateSheet(NPOI.SS.Util.WorkbookUtil.CreateSafeSheetName(Title, " "c))
            Sheet.IsRightToLeft = True
            Dim FontTitle As IFont = workbook.CreateFont()
            FontTitle.FontHeightInPoints = 12
            FontTitle.FontName = "Segoe UI"
            FontTitle.IsBold = True

            Dim FontText As IFont = workbook.CreateFont()
            FontText.FontHeightInPoints = 12
            FontText.FontName = "Segoe UI"
            FontText.IsBold = False

            Dim StyleTitle As ICellStyle = workbook.CreateCellStyle()
            StyleTitle.SetFont(FontTitle)
            Dim StyleText As ICellStyle = workbook.CreateCellStyle()
            StyleText.SetFont(FontText)

            ' creating the headers of table
            Dim rowIndex As Integer = 0
            Dim row As IRow = Sheet.CreateRow(rowIndex)
            For Colindex = 0 To dt.Columns.Count - 1
                Dim cell As ICell = row.CreateCell(Colindex)
                cell.CellStyle = StyleTitle
                cell.SetCellValue(dt.Columns(Colindex).ColumnName)
            Next
            Dim StyleNumber As ICellStyle = workbook.CreateCellStyle()
            Dim dataFormat As IDataFormat = workbook.CreateDataFormat()
            ' Excel format codes always take "," for grouping, whatever the culture, and Excel shows
            ' its own separator: 1234.5 shows 1,234.5, -1234.5 shows a red (1,234.5) and zero 0.
            StyleNumber.DataFormat = dataFormat.GetFormat("#,#0.##;[RED](#,#0.##);0")
            StyleNumber.SetFont(FontText)
            Dim StyleDate As ICellStyle = workbook.CreateCellStyle()
            StyleDate.DataFormat = dataFormat.GetFormat("yyyy-M-d H:mm")
            ' creating data rows
            For i As Integer = 0 To dt.Rows.Count - 1

                ' Row 0 holds the headers, so table row i goes to sheet row i + 1.
                Dim dataRow As IRow = Sheet.CreateRow(i + 1)
                For j As Integer = 0 To dt.Columns.Count - 1
                    Dim cell As ICell = dataRow.CreateCell(j)
                    cell.CellStyle = StyleText
                    ' Every cell is first written as text; the decimal and date checks below
                    ' overwrite value and style only for non-null cells of those column types, so
                    ' DBNull values stay as text.
                    cell.SetCellValue(Language.StandardTextPer(dt.Rows(i)(j).ToString, False))

                    If dt.Columns(j).DataType Is GetType(Decimal) AndAlso Not IsDBNull(dt.Rows(i)(j)) Then
                        cell.CellStyle = StyleNumber
                        cell.SetCellValue(CDbl(dt.Rows(i)(j)))
                    End If

                    If dt.Columns(j).DataType Is GetType(DateTime) AndAlso Not IsDBNull(dt.Rows(i)(j)) Then
                        cell.CellStyle = StyleDate
                        cell.SetCellValue(CDate(dt.Rows(i)(j)))
                    End If
                Next
            Next

            Sheet.RowSumsBelow = False
            Sheet.ForceFormulaRecalculation = True
            ' FileMode.Create replaces an existing file; the dialog's overwrite prompt has already
            ' asked the user.
            Using filewrite As New FileStream(FileName, FileMode.Create, FileAccess.Write)
                workbook.Write(filewrite, False)
            End Using

        Catch ex As Exception
            azExceptionShow.Show(ex, String.Empty, String.Empty)
            Result = False
        Finally
            workbook.Dispose()
            workbook = Nothing

            ' dt is the caller's own table, so this empties and disposes it whether or not the
            ' write succeeded.
            dt.Clear()
            dt.Columns.Clear()
            dt.Dispose()
            ' Runs in Finally so the wait message closes after both success and error.
            WaitMessage.Hide()
        End Try

        Return Result
    End Function

End Class
