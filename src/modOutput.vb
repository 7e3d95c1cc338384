' The file dialog, the CSV export and the Excel-template report of the grid.
Module modOutput

    ' 保存先の指定。キャンセルなら空文字
    Public Function Get_FileName(ByVal strName As String, ByVal strDir As String, ByVal strFilter As String, ByVal strTitle As String) As String
        Using dlg As New SaveFileDialog()
            dlg.FileName = strName
            dlg.InitialDirectory = strDir
            dlg.Filter = strFilter
            dlg.Title = strTitle
            ' 上書きの確認は呼び出し元で行う
            dlg.OverwritePrompt = False
            ' Only OK returns a name; Cancel or closing the dialog falls through to "".
            If dlg.ShowDialog() = DialogResult.OK Then Return dlg.FileName
        End Using
        Return ""
    End Function

    ' Gridの見出しと全行をCSV（Shift_JIS、各項目を""で囲む）に出力。成功で0、失敗で-1
    Public Function DGV2CSV(ByVal dgv As DataGridView, ByVal strFile As String) As Integer
        Try
            ' False overwrites an existing file, and the text is encoded as Shift_JIS.
            Using sw As New IO.StreamWriter(strFile, False, System.Text.Encoding.GetEncoding("shift_jis"))
                sw.NewLine = vbCrLf
                ' The header comes from HeaderText in column collection order, the same order the
                ' cells are written in each row.
                sw.WriteLine(String.Join(",", dgv.Columns.Cast(Of DataGridViewColumn).Select(Function(c) CSV_Field(c.HeaderText))))
                For Each row As DataGridViewRow In dgv.Rows
                    sw.WriteLine(String.Join(",", row.Cells.Cast(Of DataGridViewCell).Select(Function(c) CSV_Field(c.Value))))
                Next
            End Using
        Catch ex As Exception
            ' Any exception, such as a file locked by another program, ends in -1 without a
            ' message here.
            Return -1
        End Try
        Return 0
    End Function

    Private Function CSV_Field(ByVal objValue As Object) As String
        ' Nothing becomes "", and inner quotes are doubled: a"b becomes "a""b".
        Return """" & If(objValue, "").ToString.Replace("""", """""") & """"
    End Function

    ' Gridの内容をテンプレートのシートに1ページ intPageRows 行で出力し、プレビューする
    Public Function DGV2EXCEL(ByVal xlsCtrl As VBReport.XlsReportCtrl.XlsReportCtrl, ByVal dgv As DataGridView,
                              ByVal strTemplate As String, ByVal strSheet As String, ByVal intPageRows As Integer) As Integer
        ' 見出しの行（テンプレートの表題の下）。明細はその次の行から
        Const HEAD_ROW As Integer = 2
        Dim intRow As Integer
        Dim intCol As Integer

        Try
            ' The report is saved in the program folder as the sheet name plus a timestamp to the
            ' second.
            xlsCtrl.Open(strTemplate, strSheet, IO.Path.Combine(Get_AppPath2(), strSheet & DateTime.Now.ToString("yyyyMMdd-HHmmss") & ".xls"))
            For intRow = 0 To dgv.Rows.Count - 1
                ' Every intPageRows rows a new cloned page starts and gets the headers again. With
                ' 42, rows 0 to 41 go to page 1 and row 42 begins page 2.
                If intRow Mod intPageRows = 0 Then
                    xlsCtrl.NewPage(intRow \ intPageRows + 1)
                    For intCol = 0 To dgv.Columns.Count - 1
                        xlsCtrl.Cell(HEAD_ROW, intCol, dgv.Columns(intCol).HeaderText)
                    Next
                End If
                For intCol = 0 To dgv.Columns.Count - 1
                    ' Mod binds tighter than +, so the target row is HEAD_ROW + 1 + (intRow Mod
                    ' intPageRows). With 42 rows a page, the details fill sheet rows 3 to 44 on
                    ' each page.
                    xlsCtrl.Cell(HEAD_ROW + 1 + intRow Mod intPageRows, intCol, If(dgv.Rows(intRow).Cells(intCol).Value, "").ToString)
                Next
            Next
            ' Close has to come before Preview, because Close writes the file that Preview names.
            xlsCtrl.Close()
            xlsCtrl.Preview(strViewCaption)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "帳票発行エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return -1
        End Try
        Return 0
    End Function

End Module
