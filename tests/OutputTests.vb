' CSV出力 and 発行 of the search result, through the search window's own grid.
Imports NPOI.HSSF.UserModel

''' <summary>
''' The expected caption lists in these tests name every dialog in the order it appeared, starting
''' with the licence dialog.
''' </summary>
Public Class OutputTests

    ''' <summary>
    ''' The file is read as Shift_JIS to match the encoding DGV2CSV writes.
    ''' </summary>
    Private Function Read_CSV(strFile As String) As String()
        Return IO.File.ReadAllLines(strFile, System.Text.Encoding.GetEncoding("shift_jis"))
    End Function

    <Fact>
    Public Sub CSV_export_writes_the_grid_and_keeps_an_old_file_when_told_No()
        Dim strFile As String = AppFile("患者検索結果テスト.csv")
        ' The handler captures strSaveAs and strDelete, and the test changes them partway through
        ' to steer later dialogs: first a save answered No, then Yes, then Cancel.
        Dim strSaveAs As String = strFile
        Dim strDelete As String = "No"
        Dim strOld() As String = Nothing

        Prepare()
        IO.File.Delete(strFile)
        Ui.Run(Sub()
                   Using frm As frmMain = Start_Main()
                       frm.cmdSearch.PerformClick()
                       ' A value with double quotes checks the quote doubling shown in the
                       ' expected second line.
                       frm.dgvData.Rows(0).Cells(2).Value = "伊藤 ""さくら"""
                       frm.cmdOut.PerformClick()
                       ' The file was deleted beforehand, so this first export shows no 削除確認, only
                       ' the save dialog and the CSVファイル出力 message.
                       strOld = Read_CSV(strFile)

                       frm.dgvData.Rows(0).Cells(2).Value = "変更後"
                       frm.cmdOut.PerformClick()
                       ' Answering No to 削除確認 leaves the old file unchanged and brings no
                       ' completion message.
                       Assert.Equal(strOld, Read_CSV(strFile))
                       strDelete = "Yes"
                       frm.cmdOut.PerformClick()
                       Assert.Contains("""変更後""", Read_CSV(strFile)(1))

                       ' An empty strSaveAs makes the handler cancel the save dialog, which leads
                       ' to ファイル名未指定.
                       strSaveAs = ""
                       frm.cmdOut.PerformClick()
                       frm.txtCode.Text = "99999"
                       frm.cmdSearch.PerformClick()
                       ' After a search that finds nothing, the export shows 指定エラー without opening
                       ' the save dialog, so the empty-grid check comes before it.
                       frm.cmdOut.PerformClick()
                   End Using
               End Sub,
               Sub(f)
                   If f.Text = "保存先の指定" AndAlso strSaveAs.Length > 0 Then
                       ' The file name box is found as the combo box whose text ends in .csv.
                       f.Controls.OfType(Of ComboBox).First(Function(c) c.Text.EndsWith(".csv")).Text = strSaveAs
                       Default_Answer(f)
                   ElseIf f.Text = "保存先の指定" Then
                       Press(f, "Cancel")
                   ElseIf f.Text = "削除確認" Then
                       Press(f, strDelete)
                   Else
                       Default_Answer(f)
                   End If
               End Sub)
        ' Eight lines are the header plus the seven patients that the condition-free search
        ' returns.
        Assert.Equal(8, strOld.Length)
        Assert.Equal("""患者番号"",""フリガナ"",""患者名"",""性"",""生年月日"",""最終来院"",""勤務先名"",""勤務先電話"",""帰省先名"",""帰省先電話"",""入金方法""", strOld(0))
        ' Every field is quoted, empty cells become "", and the era column carries the converted
        ' date.
        Assert.Equal("""00035"",""イトウ サクラ"",""伊藤 """"さくら"""""",""女"",""H31.04.30"",""2026/11/30"",""伊藤商店"",""03-6666-6666"","""","""",""振込""", strOld(1))
        Assert.Equal({"ORCA 患者検索 - 使用許諾", "保存先の指定", "CSVファイル出力", "保存先の指定", "削除確認", "保存先の指定", "削除確認",
                      "CSVファイル出力", "保存先の指定", "ファイル名未指定", "指定エラー"}, Ui.Captions)
        IO.File.Delete(strFile)
    End Sub

    <Fact>
    Public Sub Report_fills_42_rows_a_page_with_the_headers_on_each()
        ' Report files are named as the sheet plus a timestamp, so the pattern 患者検索結果2* matches
        ' reports but not the template.
        Dim strTemplate As String = AppFile("患者検索結果.xls")
        Dim strReport As String

        Prepare()
        For Each strOld As String In IO.Directory.GetFiles(Get_AppPath2(), "患者検索結果2*.xls")
            IO.File.Delete(strOld)
        Next
        Ui.Run(Sub()
                   Using frm As frmMain = Start_Main()
                       ' Printing before any search is refused with 患者検索発行不可 and writes no file.
                       frm.cmdPrint.PerformClick()
                       frm.cmdSearch.PerformClick()
                       ' Thirty-six added rows plus the seven found make 43, so page 1 holds 42
                       ' rows and page 2 holds 1.
                       For intRow As Integer = 8 To 43
                           frm.dgvData.Rows.Add(intRow.ToString("00000"), "", "患者" & intRow)
                       Next
                       frm.cmdPrint.PerformClick()

                       ' With the template moved away, Open throws and DGV2EXCEL shows 帳票発行エラー.
                       ' Finally restores the template even if the click fails.
                       IO.File.Move(strTemplate, strTemplate & ".bak")
                       Try
                           frm.cmdPrint.PerformClick()
                       Finally
                           IO.File.Move(strTemplate & ".bak", strTemplate)
                       End Try
                   End Using
               End Sub)
        Assert.Equal({"ORCA 患者検索 - 使用許諾", "患者検索発行不可", "患者検索結果", "帳票発行エラー"}, Ui.Captions)

        ' Single holds because the failed run threw in Open, before any file was written.
        strReport = IO.Directory.GetFiles(Get_AppPath2(), "患者検索結果2*.xls").Single()
        Using fs As New IO.FileStream(strReport, IO.FileMode.Open, IO.FileAccess.Read)
            Dim book As New HSSFWorkbook(fs)
            ' Close removed the template sheet, leaving only the two cloned pages.
            Assert.Equal(2, book.NumberOfSheets)
            For intPage As Integer = 0 To 1
                Dim sheet As NPOI.SS.UserModel.ISheet = book.GetSheetAt(intPage)
                ' Row 0 comes from the template, so each cloned page keeps its title.
                Assert.Equal("患者検索結果", sheet.GetRow(0).GetCell(0).StringCellValue)
                Assert.Equal("患者番号", sheet.GetRow(2).GetCell(0).StringCellValue)
                Assert.Equal("入金方法", sheet.GetRow(2).GetCell(10).StringCellValue)
            Next
            Assert.Equal("00035", book.GetSheetAt(0).GetRow(3).GetCell(0).StringCellValue)
            Assert.Equal("H31.04.30", book.GetSheetAt(0).GetRow(3).GetCell(4).StringCellValue)
            ' Sheet row 44 is the 42nd detail row. Grid row 41 is the 35th added row, numbered 42.
            Assert.Equal("00042", book.GetSheetAt(0).GetRow(44).GetCell(0).StringCellValue)
            Assert.Equal("患者43", book.GetSheetAt(1).GetRow(3).GetCell(2).StringCellValue)
            ' Page 2 has a single detail row at row 3, so row 4 was never created.
            Assert.Null(book.GetSheetAt(1).GetRow(4))
        End Using
        IO.File.Delete(strReport)
    End Sub

End Class
