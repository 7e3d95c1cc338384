' The patient search against the stand-in ORCA database (stubs/orca/orca.sql).
Public Class SearchTests

    ' Clears every condition, then sets the given ones as a user would (control, text, control,
    ' text, ...; a sort option is checked), presses 検索 and returns the patient numbers found.
    Private Function Search(frm As frmMain, ParamArray settings() As Object) As String()
        ' Every condition is reset to the same baseline so that no setting carries over between
        ' calls. Text is cleared, including the combo boxes whose empty text means no condition.
        ' The match modes go to 完全一致, the last-visit mode to 無視 and the sort to optSort1.
        For Each ctl As Control In {frm.txtCode, frm.txtName, frm.txtBirthday1, frm.txtBirthday2, frm.txtOfficeName, frm.txtOfficeTel,
                                    frm.txtKiseiName, frm.txtKiseiTel, frm.cmbSex, frm.cmbKashira1, frm.cmbKashira2, frm.cmbBirthMonth, frm.cmbNyukin}
            ctl.Text = ""
        Next
        For Each cmb As ComboBox In {frm.cmbCode, frm.cmbName, frm.cmbOfficeName, frm.cmbKiseiName}
            cmb.Text = "完全一致"
        Next
        frm.cmbLastDay.Text = "無視"
        frm.optSort1.Checked = True
        ' Settings are read in pairs. For a radio button the paired value is ignored but must
        ' still be given, which is why the sort calls pass "".
        For intLoop As Integer = 0 To settings.Length - 1 Step 2
            If TypeOf settings(intLoop) Is RadioButton Then
                DirectCast(settings(intLoop), RadioButton).Checked = True
            Else
                DirectCast(settings(intLoop), Control).Text = CStr(settings(intLoop + 1))
            End If
        Next
        frm.cmdSearch.PerformClick()
        Return Column(frm, 0)
    End Function

    <Fact>
    Public Sub Search_fills_the_grid_in_kana_order()
        Prepare()
        Ui.Run(Sub()
                   Using frm As frmMain = Start_Main()
                       ' With no conditions, all seven patients come back.
                       Assert.Equal({"00035", "00042", "00012", "00102", "00023", "00001", "00002"}, Search(frm))
                       Dim row As DataGridViewRow = frm.dgvData.Rows(5)
                       Assert.Equal({"00001", "ヤマダ タロウ", "山田 太郎", "男", "S40.04.02", "2026/11/20", "山田商事", "03-1111-1111",
                                     "山田 一郎", "0791-11-1111", "現金"}, row.Cells.Cast(Of DataGridViewCell).Select(Function(c) CStr(c.Value)))
                       Assert.Equal(11, frm.dgvData.Columns.Count)
                       ' These values sit on both sides of era boundaries, so the grid shows
                       ' Convert_ORCADate_Wareki2's output at each edge.
                       Assert.Equal({"H31.04.30", "S05.06.12", "H01.01.08", "S64.01.07", "R01.05.01", "S40.04.02", "S45.04.15"}, Column(frm, 4))
                       ' A patient with no last visit shows an empty cell rather than an error.
                       Assert.Equal({"2026/11/30", "", "2026/08/05", "2026/11/20", "2025/03/10", "2026/11/20", "2026/10/15"}, Column(frm, 5))
                       Assert.Equal({"女", "男"}, Column(frm, 3).Take(2))
                   End Using
               End Sub)
        Assert.Equal({"ORCA 患者検索 - 使用許諾"}, Ui.Captions)
    End Sub

    <Fact>
    Public Sub Each_condition_kind_and_their_combination()
        Prepare()
        Ui.Run(Sub()
                   Using frm As frmMain = Start_Main()
                       ' patient number, its four modes
                       Assert.Equal({"00012"}, Search(frm, frm.txtCode, "00012"))
                       ' Prefix match: "0000" finds only the two numbers that start with it.
                       Assert.Equal({"00001", "00002"}, Search(frm, frm.txtCode, "0000", frm.cmbCode, "先頭一致"))
                       ' Suffix match: "2" finds the four numbers that end in 2.
                       Assert.Equal({"00042", "00012", "00102", "00002"}, Search(frm, frm.txtCode, "2", frm.cmbCode, "最後一致"))
                       ' Substring match: "10" appears only in 00102.
                       Assert.Equal({"00102"}, Search(frm, frm.txtCode, "10", frm.cmbCode, "部分一致"))
                       ' sex
                       Assert.Equal({"00035", "00102", "00002"}, Search(frm, frm.cmbSex, "女"))
                       ' name: full-width text searches the name column, in four modes
                       Assert.Equal({"00001"}, Search(frm, frm.txtName, "山田 太郎"))
                       Assert.Equal({"00001", "00002"}, Search(frm, frm.txtName, "山田", frm.cmbName, "先頭一致"))
                       Assert.Equal({"00002"}, Search(frm, frm.txtName, "花子", frm.cmbName, "最後一致"))
                       Assert.Equal({"00035", "00042", "00012"}, Search(frm, frm.txtName, "藤", frm.cmbName, "部分一致"))
                       ' initials: first, second, both
                       Assert.Equal({"00001", "00002"}, Search(frm, frm.cmbKashira1, "ヤ"))
                       Assert.Equal({"00001"}, Search(frm, frm.cmbKashira2, "タ"))
                       Assert.Equal({"00002"}, Search(frm, frm.cmbKashira1, "ヤ", frm.cmbKashira2, "ハ"))
                       ' birth date range (both ends included) and birth month
                       Assert.Equal({"00012", "00102"}, Search(frm, frm.txtBirthday1, "1989/1/7", frm.txtBirthday2, "1989/1/8"))
                       ' The month option's text starts with a space, as the combo box lists it.
                       Assert.Equal({"00035", "00001", "00002"}, Search(frm, frm.cmbBirthMonth, " 4月"))
                       ' office and kisei names in their modes, and the phones
                       Assert.Equal({"00042"}, Search(frm, frm.txtOfficeName, "O'Neil商会"))
                       Assert.Equal({"00035", "00042", "00001"}, Search(frm, frm.txtOfficeName, "商", frm.cmbOfficeName, "部分一致"))
                       Assert.Equal({"00002"}, Search(frm, frm.txtOfficeTel, "03-2222-2222"))
                       Assert.Equal({"00012"}, Search(frm, frm.txtKiseiName, "佐藤", frm.cmbKiseiName, "先頭一致"))
                       Assert.Equal({"00102"}, Search(frm, frm.txtKiseiName, "一", frm.cmbKiseiName, "最後一致"))
                       Assert.Equal({"00102"}, Search(frm, frm.txtKiseiTel, "0793-44-4444"))
                       ' payment method, and conditions combined with AND
                       Assert.Equal({"00102"}, Search(frm, frm.cmbNyukin, "03-口座振替"))
                       ' Conditions combine with AND, and column 10 shows the payment name.
                       Assert.Equal({"00042", "00012", "00023", "00001"}, Search(frm, frm.cmbSex, "男", frm.cmbNyukin, "01-現金"))
                       Assert.Equal({"現金", "現金", "現金", "現金"}, Column(frm, 10))
                   End Using
               End Sub)
        Assert.Equal({"ORCA 患者検索 - 使用許諾"}, Ui.Captions)
    End Sub

    <Fact>
    Public Sub Last_visit_conditions_and_sort_orders()
        Prepare()
        Ui.Run(Sub()
                   Using frm As frmMain = Start_Main()
                       ' The date picker gives the reference date for every last-visit mode below.
                       frm.txtLDay.Value = New Date(2026, 11, 20)
                       ' 以前 and 以後 both include the reference day itself, since the patients seen
                       ' on that day appear in both lists. 年月一致 compares year and month only.
                       Assert.Equal({"00012", "00102", "00023", "00001", "00002"}, Search(frm, frm.cmbLastDay, "以前"))
                       Assert.Equal({"00102", "00001"}, Search(frm, frm.cmbLastDay, "完全一致"))
                       Assert.Equal({"00035", "00102", "00001"}, Search(frm, frm.cmbLastDay, "年月一致"))
                       Assert.Equal({"00035", "00102", "00001"}, Search(frm, frm.cmbLastDay, "以後"))
                       ' the last-visit column shows the latest visit that passed
                       frm.txtLDay.Value = New Date(2026, 11, 10)
                       Assert.Equal({"00012", "00023", "00001", "00002"}, Search(frm, frm.cmbLastDay, "以前"))
                       ' The column shows the latest visit on or before the reference date; for
                       ' one patient that is now an earlier visit than the one shown before.
                       Assert.Equal({"2026/08/05", "2025/03/10", "2026/11/01", "2026/10/15"}, Column(frm, 5))
                       Assert.Equal({"00001", "00002", "00012", "00023", "00035", "00042", "00102"}, Search(frm, frm.optSort2, ""))
                       Assert.Equal({"00001", "00002", "00102", "00012", "00023", "00035", "00042"}, Search(frm, frm.optSort3, ""))
                   End Using
               End Sub)
        Assert.Equal({"ORCA 患者検索 - 使用許諾"}, Ui.Captions)
    End Sub

    <Fact>
    Public Sub Refused_ranges_empty_results_and_a_lost_connection()
        Prepare()
        Ui.Run(Sub()
                   Using frm As frmMain = Start_Main()
                       ' This first search fills the grid with seven rows, so the refused searches
                       ' can be shown to leave them in place.
                       Search(frm)
                       ' a half-filled or wrong birth range is refused and the grid stays as it was
                       Assert.Equal(7, Search(frm, frm.txtBirthday1, "1989/1/7").Length)
                       ' Month 13 cannot be parsed, so the search is refused the same way.
                       Assert.Equal(7, Search(frm, frm.txtBirthday1, "1989/1/7", frm.txtBirthday2, "1989/13/1").Length)
                       ' a search after one that found nothing still works
                       Assert.Empty(Search(frm, frm.txtCode, "99999"))
                       Assert.Equal({"00012"}, Search(frm, frm.txtCode, "00012"))
                       ' with the connection down the error shows and the window stays usable
                       NpgsqlConn.Close()
                       Assert.Empty(Search(frm))
                       Assert.True(frm.dgvData.Visible)
                   End Using
               End Sub)
        Assert.Equal({"ORCA 患者検索 - 使用許諾", "生年月日指定エラー", "生年月日指定エラー", "エラー発生"}, Ui.Captions)
    End Sub

    <Fact>
    Public Sub Era_dates_and_date_rules()
        ' Each era's first day is paired with the day before it. The 1912 day before the new era
        ' still counts as M, with 1912 - 1867 = 45, and "" gives "".
        Assert.Equal({"M45.07.29", "T01.07.30", "T15.12.24", "S01.12.25", "S64.01.07", "H01.01.08", "H31.04.30", "R01.05.01", ""},
                     {"19120729", "19120730", "19261224", "19261225", "19890107", "19890108", "20190430", "20190501", ""}.Select(AddressOf Convert_ORCADate_Wareki2))
        Assert.Equal("", Convert_ORCADate(""))
        Assert.Equal("2026/02/28", Add_Month_lastday("2026/04/30", -2))
        Assert.Equal("2024/02/29", Get_GetumatuDay("2024/02/10"))
        Assert.Equal("19650402", CovertData_YYYYMMDD2("1965/4/2", "yyyyMMdd"))
        ' Half-width katakana and ASCII count as 1, and hiragana, full-width katakana and kanji
        ' count as 3.
        Assert.Equal({3, 3, 3, 1, 1}, {"やまだ", "ヤマダ", "山田", "ﾔﾏﾀﾞ", "yamada"}.Select(AddressOf Check_CharacterSet))
    End Sub

End Class
