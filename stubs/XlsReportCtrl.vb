' Stand-in for the outside Excel-template report control. It does the work through NPOI: it
' opens an .xls template, fills copies of the template's sheet page by page, saves the report as
' an .xls file and, as its preview, shows a message that names the saved file.
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel

Namespace VBReport.XlsReportCtrl
    Public Enum xlCtrlMode
        Closed
        Opened
    End Enum

    Public Class XlsReportCtrl
        Inherits Control

        Private mBook As HSSFWorkbook
        Private mTemplate As Integer
        Private mPage As ISheet

        Public Property CtrlMode As xlCtrlMode = xlCtrlMode.Closed
        Public Property OutputFile As String = ""

        ' Opens the template; the report will be saved as strOutputFile.
        Public Sub Open(strTemplateFile As String, strSheetName As String, strOutputFile As String)
            Using fs As New IO.FileStream(strTemplateFile, IO.FileMode.Open, IO.FileAccess.Read)
                mBook = New HSSFWorkbook(fs)
            End Using
            mTemplate = mBook.GetSheetIndex(strSheetName)
            If mTemplate < 0 Then Throw New ArgumentException("シート " & strSheetName & " がありません。")
            OutputFile = strOutputFile
            CtrlMode = xlCtrlMode.Opened
        End Sub

        ' Starts a new page: a copy of the template's sheet, named with the page number.
        Public Sub NewPage(intPage As Integer)
            mPage = mBook.CloneSheet(mTemplate)
            mBook.SetSheetName(mBook.GetSheetIndex(mPage), mBook.GetSheetName(mTemplate) & intPage)
        End Sub

        ' Writes a value into the current page (row and column from 0).
        Public Sub Cell(intRow As Integer, intCol As Integer, strValue As String)
            Dim row As IRow = If(mPage.GetRow(intRow), mPage.CreateRow(intRow))
            Dim cel As ICell = If(row.GetCell(intCol), row.CreateCell(intCol))
            cel.SetCellValue(strValue)
        End Sub

        ' Drops the template's own sheet, keeping the pages, and saves the report.
        Public Sub Close()
            mBook.RemoveSheetAt(mTemplate)
            Using fs As New IO.FileStream(OutputFile, IO.FileMode.Create, IO.FileAccess.Write)
                mBook.Write(fs)
            End Using
            mBook.Close()
            mBook = Nothing
            CtrlMode = xlCtrlMode.Closed
        End Sub

        ' The preview: a message captioned strCaption that names the saved report.
        Public Sub Preview(strCaption As String)
            MessageBox.Show(OutputFile & " に帳票を保存しました。", strCaption, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Sub
    End Class
End Namespace
