''' <summary>
''' Main patient-search window: the search button checks the birth-date range and calls Set_Data,
''' which builds a SQL query from whichever filter controls are filled in, runs it through
''' Execute_QueryNpgSQL and copies the shared NpgsqlDataRdr rows into dgvData. The load handler must
''' run before anything else. It shows frmKaniPass, loads settings, creates the grid columns with
''' Set_Grid, opens the shared Npgsql connection and fills the payment-method list. Once the grid
''' has rows, it feeds CSV export through DGV2CSV and printing through DGV2EXCEL, and both refuse to
''' run while it is empty. Connection state lives in the shared NpgsqlConn, NpgsqlCmd and
''' NpgsqlConnOpen, which the settings menu rebuilds after its dialog closes.
''' </summary>
Public Class frmMain

    ''' <summary>
    ''' Does the same as mnuFileEnd_Click; both only close this form.
    ''' </summary>
    Private Sub cmdEnd_Click(sender As Object, e As EventArgs) Handles cmdEnd.Click

        Me.Close()

    End Sub

    Private Sub cmdOut_Click(sender As Object, e As EventArgs) Handles cmdOut.Click

        Dim strFile As String
        Dim intRC As Integer

        ' Export works only on rows that Set_Data has put in the grid, so a zero row count stops
        ' here before any file dialog opens.
        If dgvData.Rows.Count = 0 Then
            MessageBox.Show("検索実行後にCSV出力を実行して下さい。", "指定エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        ' CSVファイル出力
        '-----------------------------------------------------------------------------

        strFile = Get_FileName("患者検索結果" & DateTime.Now.ToString("yyyyMMdd-HHmmss") & ".csv", _
                    Get_AppPath2(), _
                    "CSVファイル(*.csv)|*.csv|すべてのファイル(*.*)|*.*", _
                    "保存先の指定")
        ' Get_FileName is offered a default name made of a fixed prefix plus the current time in
        ' yyyyMMdd-HHmmss form, in the Get_AppPath2 folder; an empty return is taken as no file
        ' chosen.
        If strFile.Length = 0 Then
            MessageBox.Show("ファイル指定が必要です。", "ファイル名未指定", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        ' DGV2CSV is only called once no file with this name remains, and the delete runs only
        ' after the user answers Yes.
        If System.IO.File.Exists(strFile) = True Then
            ' Answering No cancels the export and leaves the old file as it was.
            If MessageBox.Show("同一名のファイルがあります。削除後に実施しますか？", "削除確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                System.IO.File.Delete(strFile)
            Else
                Exit Sub
            End If
        End If

        ' The wait cursor stays on during the write and is reset after the result message, whether
        ' the write succeeded or not.
        Cursor.Current = Cursors.WaitCursor

        ' DGV2CSV is handed the grid itself, so the file reflects exactly the rows and cells
        ' Set_Data filled; a return of 0 counts as success and any other value as failure.
        intRC = DGV2CSV(dgvData, strFile)

        If intRC = 0 Then
            MessageBox.Show(strFile & "で出力しました。", "CSVファイル出力", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            MessageBox.Show("CSVファイルに失敗しました。", "エラー発生", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If

        Cursor.Current = Cursors.Default

    End Sub

    Private Sub cmdPrint_Click(sender As Object, e As EventArgs) Handles cmdPrint.Click

        Dim intRC As Integer

        ' Uses the same empty-grid test as the CSV export.
        If dgvData.Rows.Count = 0 Then
            MessageBox.Show("検索を行って実行して下さい。", "患者検索発行不可", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        ' The shared caption is set before the report call, so anything that reads it during that
        ' call sees this search's title.
        strViewCaption = "患者検索結果"

        ' The report is built from the template 患者検索結果.xls in the Get_AppPath2 folder together
        ' with the grid contents; the return code is not checked here.
        intRC = DGV2EXCEL(XlsReportCtrl1, dgvData, Get_AppPath2() & "\患者検索結果.xls", "患者検索結果", 42)

    End Sub

    Private Sub cmdSearch_Click(sender As Object, e As EventArgs) Handles cmdSearch.Click

        Dim intRC As Integer

        ' 生年月日のチェック
        '----------------------------------------------------------------------------------------------------
        If txtBirthday1.Text.Length > 0 OrElse txtBirthday2.Text.Length > 0 Then
            ' Filling either field forces both to be valid dates, so a range with only a start or
            ' only an end is rejected. With both fields empty, the birth-date filter is skipped.
            ' Set_Data converts both values without checking them again, so it relies on this
            ' test.
            If IsDate(txtBirthday1.Text) = True AndAlso IsDate(txtBirthday2.Text) = True Then
            Else
                MessageBox.Show("生年月日の指定が誤りです。", "生年月日指定エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
        End If

        Cursor.Current = Cursors.WaitCursor
        ' Set_Data shows its own error messages; its return value (0 normally, -1 after an
        ' exception) is not used.
        intRC = Set_Data()
        Cursor.Current = Cursors.Default

    End Sub

    Private Sub frmMain_Load(sender As Object, e As EventArgs) Handles Me.Load

        Dim intRC As Integer
        Dim strCommand As String
        Dim frmKani As frmKaniPass
        Dim ex As Exception

        ' The steps run in a fixed order: product values, password dialog, settings, grid, default
        ' filters, connection, payment list. An exception at any step skips all later ones, so a
        ' failed connection leaves the payment combo unfilled.
        Try
            ' パスワード関連
            intFreeDay = 30
            strProductID1 = "FT"
            strProductID2 = "89W"
            intPassHoushiki = 1
            strMemberHP = "http://www.product-vendor.example/pass/member_orca_patient_search.htm"

            ' パスに送る情報の組み立て
            frmKani = New frmKaniPass()
            frmKani.ShowInTaskbar = False
            ' ShowDialog blocks until frmKaniPass closes; its outcome comes back only through the
            ' shared intUserComplet.
            frmKani.ShowDialog(Me)
            frmKani.Dispose()
            ' A value of -1 ends the whole process with End, before the grid or connection are set
            ' up; a value of 0 adds a suffix to the window title below.
            If intUserComplet = -1 Then End

            ' コマンドラインに"Debug55"があればデバック動作用とする
            strCommand = Get_CommandLine()
            If strCommand.Length > 0 Then
                If strCommand.Trim = "Debug55" Then
                    intUserComplet = 1
                End If
            End If

            ' システム環境を取り込む（ORCA)
            intRC = Get_Sys_ORCA2()

            ' This test runs after the command-line step, so the title reflects the final value of
            ' intUserComplet.
            If intUserComplet = 0 Then
                Me.Text = Me.Text & " - 試用中"
            End If

            ' マニュアルファイルの有無の確認
            mnuHelpManual.Enabled = System.IO.File.Exists(Get_AppPath2() & "\manual.pdf")

            ' This test comes after Get_Sys_ORCA2 has loaded settings. An empty server address
            ' opens the settings dialog before any connection is tried.
            If strORCAIPAddress.Length = 0 Then
                MessageBox.Show("ORCAの接続設定を行って下さい。", "初回起動", MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' This uses the form's default instance and is not disposed, unlike the dialogs
                ' created with New elsewhere in this class.
                frmORCASetting2.ShowDialog(Me)
            End If

            ' Set_Grid appends columns each time it runs, and Set_Data writes cells by index 0 to
            ' 10, so Set_Grid must run exactly once and before the first search.
            intRC = Set_Grid()

            ' These texts must match the literals Set_Data compares against. For the patient-code
            ' field, a text matching none of them adds no condition at all.
            cmbCode.Text = "完全一致"
            cmbName.Text = "完全一致"

            cmbOfficeName.Text = "完全一致"
            cmbKiseiName.Text = "完全一致"

            ' With 無視, Set_Data skips the last-visit condition entirely.
            cmbLastDay.Text = "無視"
            ' Today's date is passed as a yyyy/MM/dd string with -2, and CDate parses the string
            ' that Add_Month_lastday returns.
            txtLDay.Value = CDate(Add_Month_lastday(Date.Today.ToString("yyyy/MM/dd"), -2))   ' 2か月前に設定

            ' The connection string is built from the settings loaded above. The connection stays
            ' open in the shared NpgsqlConn and is used by later queries.
            strNpgsqlConnection = Create_Connection_Npgsql()

            ' コネクションの作成
            NpgsqlConn = New Npgsql.NpgsqlConnection(strNpgsqlConnection)
            ' コマンドオブジェクトの作成
            NpgsqlCmd = New Npgsql.NpgsqlCommand

            '  ORCAのSQLサーバーに接続する
            NpgsqlConn.Open()
            ' The flag becomes True only after Open returns. When Open fails, the Catch below sets
            ' it False if the message shows a connection failure.
            NpgsqlConnOpen = True

            ' Runs only after the connection opened, because a failing Open jumps straight to the
            ' Catch.
            intRC = Set_Nyukin_Data()

        Catch ex
            ' A connection failure is recognised by a fragment of the exception message text. Any
            ' other error shows its raw message and leaves NpgsqlConnOpen unchanged.
            If ex.Message.IndexOf("接続の確立に失敗") >= 0 Then
                MessageBox.Show("ORCAに接続できません。", "ORCA接続エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                NpgsqlConnOpen = False
            Else
                MessageBox.Show(ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try


    End Sub

    Private Sub mnuFileEnd_Click(sender As Object, e As EventArgs) Handles mnuFileEnd.Click

        Me.Close()

    End Sub

    Private Sub mnuToolORCA_Click(sender As Object, e As EventArgs) Handles mnuToolORCA.Click

        ' A fresh settings dialog is created on each click and disposed once it closes.
        Dim frmORCA As frmORCASetting2 = New frmORCASetting2
        Dim ex As Exception

        Try
            frmORCA.ShowInTaskbar = False
            frmORCA.ShowDialog(Me)
            frmORCA.Dispose()

            ' After the dialog closes, the connection is always rebuilt from the current settings.
            ' Both branches replace NpgsqlConn and NpgsqlCmd; the Else branch first closes the
            ' connection that was open.
            If NpgsqlConnOpen = False Then
                strNpgsqlConnection = Create_Connection_Npgsql()

                ' コネクションの作成
                NpgsqlConn = New Npgsql.NpgsqlConnection(strNpgsqlConnection)
                ' コマンドオブジェクトの作成
                NpgsqlCmd = New Npgsql.NpgsqlCommand

                '  ORCAのSQLサーバーに接続する
                NpgsqlConn.Open()
                NpgsqlConnOpen = True
            Else
                ' The open connection is closed before NpgsqlConn is reassigned, so the old object
                ' is not left open once it is replaced.
                NpgsqlConn.Close()

                strNpgsqlConnection = Create_Connection_Npgsql()

                ' コネクション作成
                NpgsqlConn = New Npgsql.NpgsqlConnection(strNpgsqlConnection)
                ' コマンドオブジェクト作成
                NpgsqlCmd = New Npgsql.NpgsqlCommand

                '  ORCAのSQLサーバーに接続する
                NpgsqlConn.Open()
                NpgsqlConnOpen = True
            End If

        Catch ex
            ' Uses the same message-fragment test as the load handler. Only a connection failure
            ' clears the flag.
            If ex.Message.IndexOf("接続の確立に失敗") >= 0 Then
                MessageBox.Show("ORCAに接続できません。", "ORCA接続エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                NpgsqlConnOpen = False
            Else
                MessageBox.Show(ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Process.Start opens the PDF with whatever program the system associates with .pdf files.
    ''' </summary>
    Private Sub mnuHelpManual_Click(sender As Object, e As EventArgs) Handles mnuHelpManual.Click

        ' The menu item is enabled at load only if manual.pdf exists in the same Get_AppPath2 folder.
        System.Diagnostics.Process.Start(Get_AppPath2() & "\manual.pdf")

    End Sub

    Private Sub mnuHelpAbout_Click(sender As Object, e As EventArgs) Handles mnuHelpAbout.Click

        Dim frmAbout As frmAbout

        ' A new About form is created and disposed on each click.
        frmAbout = New frmAbout
        frmAbout.ShowInTaskbar = False
        frmAbout.ShowDialog(Me)
        frmAbout.Dispose()

    End Sub

    ' データ取り込み
    '----------------------------------------------------------------------------------------------
    Private Function Set_Data() As Integer
        ' Starts at -1 and becomes 0 only once the read loop has finished, so any exception
        ' returns -1.
        Dim intRC As Integer = -1

        ' intKensu counts the rows read. intCount is reused first as the clearing loop counter and
        ' then as the index of the grid row being filled.
        Dim intKensu As Integer = 0         ' ORCAに登録されている件数
        Dim intCount As Integer = 0         ' シーケンシャルに採番

        Dim strName As String

        Dim strBirth_Date As String
        Dim strS_Date As String
        Dim strE_Date As String
        Dim strSelect As String
        Dim strGroupBy As String
        Dim strSql As String = ""
        Dim strOrder As String
        Dim strTagName As String

        Dim strPtNum As String
        Dim strKanaName As String
        Dim strOffice_Name As String
        Dim strOffice_Tel As String

        Dim strKisei_Name As String
        Dim strKisei_Tel As String
        Dim strSex As String

        Dim intWhere As Integer
        Dim intCol As Integer

        Dim ex As Exception

        Try
            Cursor.Current = Cursors.WaitCursor

            ' The SELECT, the WHERE built below and the GROUP BY are joined in that order when the
            ' query runs. Every non-aggregated column in this SELECT must also appear in
            ' strGroupBy, or PostgreSQL rejects the query.
            strSql = "SELECT tbl_ptnum.ptnum, tbl_ptinf.ptid, tbl_ptinf.kananame, tbl_ptinf.name, " & _
                     "tbl_ptinf.sex, tbl_ptinf.birthday,tbl_ptinf.office_name,tbl_ptinf.office_tel,tbl_ptinf.kisei_name,tbl_ptinf.kisei_tel, " & _
                     "Max(case when nyugaikbn='1' then sryymd else Null end)  AS nlastday, " & _
                     "Max(case when nyugaikbn='2' then sryymd else Null end) AS glastday, tbl_ptinf.nyukin_hoho " & _
                     "FROM (tbl_ptinf INNER JOIN tbl_ptnum ON tbl_ptinf.ptid = tbl_ptnum.ptid) " & _
                     "LEFT JOIN tbl_jyurrk ON tbl_ptinf.ptid = tbl_jyurrk.ptid"

            ' strSelect keeps the base query because strSql is reused below to build the WHERE
            ' part.
            strSelect = strSql

            strGroupBy = " GROUP BY tbl_ptnum.ptnum, tbl_ptinf.ptid,  tbl_ptinf.kananame, tbl_ptinf.name, " & _
                        "tbl_ptinf.sex, tbl_ptinf.birthday,tbl_ptinf.office_name,tbl_ptinf.office_tel,tbl_ptinf.kisei_name,tbl_ptinf.kisei_tel, tbl_ptinf.nyukin_hoho"

            ' Where句の生成
            intWhere = 0
            ' intWhere records whether " WHERE" has been written yet. The first condition starts
            ' with WHERE and every later one is appended with AND, so conditions can be added or
            ' reordered freely as long as each keeps this pattern.
            strSql = ""

            '  患者番号の検索条件
            If txtCode.Text.Length > 0 Then
                ' The four match modes map to SQL this way: 完全一致 gives equality, 先頭一致 gives
                ' value%, 最後一致 gives %value and 部分一致 gives %value%. For example, code 123 with
                ' 先頭一致 becomes ptnum Like '123%'. Name, office name and kisei name use the same
                ' four modes.
                If cmbCode.Text = "完全一致" Then
                    ' The patient-code condition is always the first one checked, so it assigns
                    ' strSql directly instead of appending.
                    strSql = " WHERE ptnum='" & Escape_Sql(txtCode.Text) & "'"
                    intWhere = 1
                ElseIf cmbCode.Text = "先頭一致" Then
                    strSql = " WHERE ptnum Like '" & Escape_Sql(txtCode.Text) & "%'"
                    intWhere = 1
                ElseIf cmbCode.Text = "最後一致" Then
                    strSql = " WHERE ptnum Like '%" & Escape_Sql(txtCode.Text) & "'"
                    intWhere = 1
                ElseIf cmbCode.Text = "部分一致" Then
                    strSql = " WHERE ptnum Like '%" & Escape_Sql(txtCode.Text) & "%'"
                    intWhere = 1
                End If

            End If

            '  性別
            If cmbSex.Text.Length > 0 Then
                ' 男 becomes sex='1' and 女 becomes sex='2'; the read loop maps the stored value
                ' back to text.
                If cmbSex.Text = "男" Then
                    strKanaName = " sex='1'"
                ElseIf cmbSex.Text = "女" Then
                    strKanaName = " sex='2'"
                End If
                If intWhere = 0 Then
                    strSql = " WHERE " & strKanaName
                    intWhere = 1
                Else
                    strSql = strSql & " AND " & strKanaName
                End If
            End If
            ' strKanaName is scratch space shared by several conditions, so it is emptied between
            ' them.
            strKanaName = ""

            '  患者名条件
            If txtName.Text.Length > 0 Then
                ' 文字セットの確認（英語か日本語）
                intRC = Check_CharacterSet(txtName.Text)
                ' A Check_CharacterSet result of 3 searches the name column; any other result
                ' searches kananame.
                If intRC = 3 Then
                    ' ひらがな・カタカナ・漢字

                    If cmbName.Text = "完全一致" Then
                        strTagName = " name='" & Escape_Sql(txtName.Text) & "'"
                    ElseIf cmbName.Text = "先頭一致" Then
                        strTagName = " name Like '" & Escape_Sql(txtName.Text) & "%'"
                    ElseIf cmbName.Text = "最後一致" Then
                        strTagName = " name Like '%" & Escape_Sql(txtName.Text) & "'"
                    ElseIf cmbName.Text = "部分一致" Then
                        strTagName = " name Like '%" & Escape_Sql(txtName.Text) & "%'"
                    End If

                Else

                    If cmbName.Text = "完全一致" Then
                        strTagName = " kananame='" & Escape_Sql(txtName.Text) & "'"
                    ElseIf cmbName.Text = "先頭一致" Then
                        strTagName = " kananame Like '" & Escape_Sql(txtName.Text) & "%'"
                    ElseIf cmbName.Text = "最後一致" Then
                        strTagName = " kananame Like '%" & Escape_Sql(txtName.Text) & "'"
                    ElseIf cmbName.Text = "部分一致" Then
                        strTagName = " kananame Like '%" & Escape_Sql(txtName.Text) & "%'"
                    End If
                End If

                ' Same pattern as every condition: the first one written opens with WHERE and
                ' later ones are appended with AND.
                If intWhere = 0 Then
                    strSql = " WHERE " & strTagName
                    intWhere = 1
                Else
                    strSql = strSql & " AND " & strTagName
                End If

            End If
            strKanaName = ""

            '  患者名の頭文字
            If cmbKashira1.Text.Length > 0 OrElse cmbKashira2.Text.Length > 0 Then

                ' Taking the two initials as A and B: with both set, the pattern 'A% B%' needs
                ' kananame to start with A and to have a space followed by B later on. With only B
                ' set, '% B%' needs a space followed by B anywhere.
                If cmbKashira1.Text.Length > 0 AndAlso cmbKashira2.Text.Length > 0 Then
                    strKanaName = " kananame Like '" & Escape_Sql(cmbKashira1.Text) & "% " & Escape_Sql(cmbKashira2.Text) & "%'"
                ElseIf cmbKashira1.Text.Length > 0 AndAlso cmbKashira2.Text.Length = 0 Then
                    strKanaName = " kananame Like '" & Escape_Sql(cmbKashira1.Text) & "%'"
                ElseIf cmbKashira1.Text.Length = 0 AndAlso cmbKashira2.Text.Length > 0 Then
                    strKanaName = " kananame Like '% " & Escape_Sql(cmbKashira2.Text) & "%'"
                End If

                If intWhere = 0 Then
                    strSql = " WHERE " & strKanaName
                    intWhere = 1
                Else
                    strSql = strSql & " AND " & strKanaName
                End If
            End If
            strKanaName = ""

            ' 数字データの生年月日を日付けの値であるか確認
            '-----------------------------------------------------
            If txtBirthday1.Text.Length > 0 AndAlso txtBirthday2.Text.Length > 0 Then
                ' Both dates become yyyyMMdd strings and BETWEEN includes both ends. For example,
                ' 19800101 to 19801231 takes every birthday in that year. A start later than the
                ' end matches nothing.
                strS_Date = CovertData_YYYYMMDD2(txtBirthday1.Text, "yyyyMMdd")
                strE_Date = CovertData_YYYYMMDD2(txtBirthday2.Text, "yyyyMMdd")

                ' to_date(birthday, 'YYYYMMDD') in the month condition treats birthday as
                ' eight-digit text, and fixed-width yyyyMMdd strings sort in date order, so this
                ' string range works as a date range.
                strKanaName = " birthday between '" & strS_Date & "' And '" & strE_Date & "'"

                If intWhere = 0 Then
                    strSql = " WHERE " & strKanaName
                    intWhere = 1
                Else
                    strSql = strSql & " AND " & strKanaName
                End If
            End If

            strKanaName = ""

            '  生年月日の月
            If cmbBirthMonth.Text.Length > 0 Then

                ' 現在の値は月に先頭に" "もしくは"10月"などなので" "であれば"0"に置換
                strS_Date = cmbBirthMonth.Text.Replace("月", "")
                ' For example, " 3月" first becomes " 3" and then "03", while "10月" becomes "10",
                ' matching the two-digit text from to_char with MM.
                strS_Date = strS_Date.Replace(" ", "0")

                strKanaName = " to_char(to_date(birthday, 'YYYYMMDD'),'MM')='" & Escape_Sql(strS_Date) & "'"

                If intWhere = 0 Then
                    strSql = " WHERE " & strKanaName
                    intWhere = 1
                Else
                    strSql = strSql & " AND " & strKanaName
                End If
            End If
            strKanaName = ""

            '  会社名
            If txtOfficeName.Text.Length > 0 Then
                If cmbOfficeName.Text = "完全一致" Then
                    strKanaName = " office_name='" & Escape_Sql(txtOfficeName.Text) & "'"
                ElseIf cmbOfficeName.Text = "先頭一致" Then
                    strKanaName = " office_name Like '" & Escape_Sql(txtOfficeName.Text) & "%'"
                ElseIf cmbOfficeName.Text = "最後一致" Then
                    strKanaName = " office_name Like '%" & Escape_Sql(txtOfficeName.Text) & "'"
                ElseIf cmbOfficeName.Text = "部分一致" Then
                    strKanaName = " office_name Like '%" & Escape_Sql(txtOfficeName.Text) & "%'"
                End If
                
                If intWhere = 0 Then
                    strSql = " WHERE " & strKanaName
                    intWhere = 1
                Else
                    strSql = strSql & " AND " & strKanaName
                End If

            End If
            strKanaName = ""

            '  会社電話
            If txtOfficeTel.Text.Length > 0 Then
                ' Phone numbers are only matched exactly; no match-mode combo applies to them.
                strKanaName = " office_tel='" & Escape_Sql(txtOfficeTel.Text) & "'"

                If intWhere = 0 Then
                    strSql = " WHERE " & strKanaName
                    intWhere = 1
                Else
                    strSql = strSql & " AND " & strKanaName
                End If
            End If
            strKanaName = ""

            '  帰省名
            If txtKiseiName.Text.Length > 0 Then
                If cmbKiseiName.Text = "完全一致" Then
                    strKanaName = " Kisei_name='" & Escape_Sql(txtKiseiName.Text) & "'"
                ElseIf cmbKiseiName.Text = "先頭一致" Then
                    strKanaName = " Kisei_name Like '" & Escape_Sql(txtKiseiName.Text) & "%'"
                ElseIf cmbKiseiName.Text = "最後一致" Then
                    strKanaName = " Kisei_name Like '%" & Escape_Sql(txtKiseiName.Text) & "'"
                ElseIf cmbKiseiName.Text = "部分一致" Then
                    strKanaName = " Kisei_name Like '%" & Escape_Sql(txtKiseiName.Text) & "%'"
                End If
                If intWhere = 0 Then
                    strSql = " WHERE " & strKanaName
                    intWhere = 1
                Else
                    strSql = strSql & " AND " & strKanaName
                End If
            End If
            strKanaName = ""

            '  帰省先電話
            If txtKiseiTel.Text.Length > 0 Then
                strKanaName = " Kisei_tel='" & Escape_Sql(txtKiseiTel.Text) & "'"
                If intWhere = 0 Then
                    strSql = " WHERE " & strKanaName
                    intWhere = 1
                Else
                    strSql = strSql & " AND " & strKanaName
                End If
            End If

            '  最終来院条件
            If cmbLastDay.Text <> "無視" Then

                ' The condition tests each visit row before GROUP BY, and only visit rows with
                ' nyugaikbn '2' can pass. A patient is returned if any such visit passes the date
                ' test, and glastday is then the maximum over the passing visits only.
                strKanaName = " (nyugaikbn='2' AND sryymd"

                If cmbLastDay.Text = "以前" Then
                    strKanaName = strKanaName & "<='" & txtLDay.Value.ToString("yyyyMMdd") & "')"
                ElseIf cmbLastDay.Text = "完全一致" Then
                    strKanaName = strKanaName & "='" & txtLDay.Value.ToString("yyyyMMdd") & "')"
                ElseIf cmbLastDay.Text = "年月一致" Then
                    ' For 年月一致, the range runs from the 1st of txtLDay's month (yyyyMM01) to the
                    ' month-end from Get_GetumatuDay with its slashes removed, for example
                    ' yyyy0301 to yyyy0331.
                    strS_Date = txtLDay.Value.ToString("yyyyMM01")
                    strE_Date = Get_GetumatuDay(txtLDay.Value.ToString("yyyy/MM/dd"))

                    strE_Date = strE_Date.Replace("/", "")
                    strKanaName = strKanaName & ">='" & strS_Date & "' AND sryymd<='" & strE_Date & "')"

                ElseIf cmbLastDay.Text = "以後" Then
                    strKanaName = strKanaName & ">='" & txtLDay.Value.ToString("yyyyMMdd") & "')"

                End If


                If intWhere = 0 Then
                    strSql = " WHERE " & strKanaName
                    intWhere = 1
                Else
                    strSql = strSql & " AND " & strKanaName
                End If

            End If

            ' 入金方法条件
            If cmbNyukin.Text.Length > 0 Then
                If intWhere = 0 Then
                    ' Takes the first two characters of the selected text. An item "02-name" built
                    ' by Set_Nyukin_Data gives "02". A typed text shorter than two characters
                    ' makes Substring throw, which the Catch reports.
                    strSql = " WHERE nyukin_hoho='" & Escape_Sql(cmbNyukin.Text.Substring(0, 2)) & "'"
                    intWhere = 1
                Else
                    strSql = strSql & " AND nyukin_hoho='" & Escape_Sql(cmbNyukin.Text.Substring(0, 2)) & "'"
                End If
            End If

            ' Order区の生成
            strOrder = ""
            ' If no sort option is checked, no ORDER BY is added.
            If optSort1.Checked = True Then
                strOrder = " ORDER BY kananame"
            ElseIf optSort2.Checked = True Then
                strOrder = " ORDER BY ptnum"
            ElseIf optSort3.Checked = True Then
                ' The start position LENGTH-2+1 selects the last two characters. For example,
                ' ptnum "12345" starts at position 4 and gives "45"; the full ptnum then breaks
                ' ties.
                strOrder = " ORDER BY SUBSTR(ptnum,LENGTH(ptnum)-2+1,LENGTH(ptnum)),ptnum"
            End If

            '  データグリッドのクリア
            With dgvData
                ' Rows.Count is read once when the loop starts, and removing row 0 that many times
                ' empties the grid; hiding it avoids a repaint after each removal.
                .Visible = False

                If .Rows.Count > 0 Then
                    For intCount = 1 To .Rows.Count
                        .Rows.RemoveAt(0)
                    Next
                End If
                .Visible = True
            End With

            '  ORCAのデータベースからデータを取得
            intRC = Execute_QueryNpgSQL(strSelect & strSql & strGroupBy & strOrder, 1)

            ' データがあるか確認する
            '-----------------------------------------------------------------------------------------
            Cursor.Current = Cursors.WaitCursor

            ' SELECTしたレコードのReadが可能か調べる
            If NpgsqlDataRdr Is Nothing = False AndAlso NpgsqlDataRdr.HasRows = True Then
                ' If the reader is Nothing or has no rows, the grid stays empty and the function
                ' still returns 0.
                intCount = -1    ' GridのIndex番号は0から始まる
                intKensu = 0

                With dgvData
                    '  Gridの再表示停止
                    .Visible = False

                    ' SELECTしたデータの読込開始
                    Do While NpgsqlDataRdr.Read() = True
                        ' The index is raised before Rows.Add, so starting from -1 it matches the
                        ' new row's index; this relies on the grid having been emptied above.
                        intCount = intCount + 1

                        '  Gridの新行追加
                        .Rows.Add()

                        ' 患者番号
                        strPtNum = NpgsqlDataRdr("ptnum").ToString.Trim
                        ' Column indexes 0 to 10 follow the order in which Set_Grid adds columns,
                        ' so a new column needs the same position in both places.
                        intCol = 0
                        .Rows(intCount).Cells(intCol).Value = strPtNum

                        '  患者名(カナ)
                        strKanaName = NpgsqlDataRdr("kananame").ToString.Trim
                        intCol = intCol + 1
                        .Rows(intCount).Cells(intCol).Value = strKanaName

                        '  患者名
                        strName = NpgsqlDataRdr("name").ToString.Trim
                        intCol = intCol + 1
                        .Rows(intCount).Cells(intCol).Value = strName

                        '  性別
                        strSex = "男"
                        ' Any value other than "2", including an empty one, is shown as 男.
                        If NpgsqlDataRdr("sex").ToString = "2" Then strSex = "女"
                        intCol = intCol + 1
                        .Rows(intCount).Cells(intCol).Value = strSex

                        '  生年
                        strBirth_Date = Convert_ORCADate_Wareki2(NpgsqlDataRdr("birthday").ToString.Trim)
                        intCol = intCol + 1
                        .Rows(intCount).Cells(intCol).Value = strBirth_Date

                        '  来院
                        strKanaName = Convert_ORCADate(NpgsqlDataRdr("glastday").ToString.Trim)
                        ' The last-visit column shows glastday only; nlastday is selected but not
                        ' displayed.
                        intCol = intCol + 1
                        .Rows(intCount).Cells(intCol).Value = strKanaName

                        '  勤務先名
                        strOffice_Name = NpgsqlDataRdr("office_name").ToString.Trim
                        intCol = intCol + 1
                        .Rows(intCount).Cells(intCol).Value = strOffice_Name

                        '  勤務先TEL
                        strOffice_Tel = NpgsqlDataRdr("office_tel").ToString.Trim
                        intCol = intCol + 1
                        .Rows(intCount).Cells(intCol).Value = strOffice_Tel

                        '  帰省先名
                        strKisei_Name = NpgsqlDataRdr("kisei_name").ToString.Trim
                        intCol = intCol + 1
                        .Rows(intCount).Cells(intCol).Value = strKisei_Name

                        '  帰省先TEL
                        strKisei_Tel = NpgsqlDataRdr("kisei_tel").ToString.Trim
                        intCol = intCol + 1
                        .Rows(intCount).Cells(intCol).Value = strKisei_Tel

                        '  入金方法
                        strKanaName = NpgsqlDataRdr("nyukin_hoho").ToString.Trim
                        intCol = intCol + 1
                        ' The stored payment code is turned into display text by
                        ' ORCA_Get_NyukinName.
                        .Rows(intCount).Cells(intCol).Value = ORCA_Get_NyukinName(strKanaName)

                        intKensu = intKensu + 1

                        '  OSの処理を実行させる（IoWait, Gid Repaint)
                        Application.DoEvents()
                    Loop

                    '  Gridを再表示
                    .Visible = True
                End With

                NpgsqlDataRdr.Close()
            End If

            ' Reached only when every step above completed without an exception.
            intRC = 0

        Catch ex
            ' The grid may have been hidden mid-fill, so it is shown again here; any rows already
            ' added stay in place.
            dgvData.Visible = True
            Cursor.Current = Cursors.Default
            MessageBox.Show(ex.Message, "エラー発生", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

        ' Resets the cursor on both the normal and the error path.
        Cursor.Current = Cursors.Default

        Return intRC

    End Function

    ' Gridの初期化
    '------------------------------------------------------------------------------------
    Private Function Set_Grid() As Integer
        ' Returns 0 unless adding the columns throws.
        Dim intRC = 0
        Dim ex As Exception

        Cursor.Current = Cursors.WaitCursor

        Try
            With dgvData

                '  表示を一時停止
                .Visible = False

                ' RowTemplate height applies to rows added later, including those that Set_Data
                ' adds with Rows.Add.
                .RowTemplate.Height = 30

                ' ヘッダーの整列
                '--------------------------------------------------------------------------------------
                .RowHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                '　グリッド列の追加
                '--------------------------------------------------------------------------------------
                .Columns.Add("column1", "患者番号")
                ' Columns are addressed by position right after each Add, so the order of these
                ' Add calls fixes the indexes that Set_Data writes to.
                .Columns(0).HeaderText = "患者番号"
                .Columns(0).Width = 100
                .Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

                .Columns.Add("column2", "フリガナ")
                .Columns(1).HeaderText = "フリガナ"
                .Columns(1).Width = 160
                .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

                .Columns.Add("column3", "患者名")
                .Columns(2).HeaderText = "患者名"
                .Columns(2).Width = 160
                .Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

                .Columns.Add("column4", "性別")
                .Columns(3).HeaderText = "性"
                .Columns(3).Width = 30
                .Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

                .Columns.Add("column5", "生年月日")
                .Columns(4).HeaderText = "生年月日"
                .Columns(4).Width = 100
                .Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

                ' Unlike the other columns, this column keeps the grid's default alignment.
                .Columns.Add("column6", "最終来院")
                .Columns(5).HeaderText = "最終来院"
                .Columns(5).Width = 100

                .Columns.Add("column7", "勤務先名")
                .Columns(6).HeaderText = "勤務先名"
                .Columns(6).Width = 180
                .Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

                .Columns.Add("column8", "勤務先電話")
                .Columns(7).HeaderText = "勤務先電話"
                .Columns(7).Width = 120
                .Columns(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

                .Columns.Add("column9", "帰省先名")
                .Columns(8).HeaderText = "帰省先名"
                .Columns(8).Width = 180
                .Columns(8).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

                .Columns.Add("column10", "帰省先電話")
                .Columns(9).HeaderText = "帰省先電話"
                .Columns(9).Width = 120
                .Columns(9).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

                .Columns.Add("column11", "入金方法")
                .Columns(10).HeaderText = "入金方法"
                .Columns(10).Width = 120
                .Columns(10).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

            End With

            ' セル選択を１行単位にする
            dgvData.SelectionMode = DataGridViewSelectionMode.FullRowSelect

            ' 表示を再開する
            dgvData.Visible = True

            intRC = 0

        Catch ex
            MessageBox.Show(ex.Message, "エラー発生", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            intRC = -1
        End Try

        Return intRC

    End Function

    Private Function Set_Nyukin_Data() As Integer
        Dim intLoop As Integer
        Dim ex As Exception

        Try
            ' The shared intORCANyukinCount holds the count, and the code and name arrays are read
            ' from index 1 up to and including that count.
            intORCANyukinCount = ORCA_Get_NyukinCD()
            ' A count of zero or less leaves the combo's existing items untouched.
            If intORCANyukinCount > 0 Then
                cmbNyukin.Items.Clear()
                For intLoop = 1 To intORCANyukinCount
                    ' Items have the form code-dash-name; Set_Data takes the first two characters
                    ' back out as the code.
                    cmbNyukin.Items.Add(strORCANyukinCode(intLoop) & "-" & strORCANyukinName(intLoop))
                Next
            End If
        Catch ex
            MessageBox.Show(ex.Message, "エラー発生", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return -1
        End Try

        Return 0

    End Function

    ' SQL文字列リテラル用に単一引用符をエスケープ
    Private Function Escape_Sql(ByVal strValue As String) As String
        ' Nothing becomes an empty string. Each single quote is doubled, so a'b becomes a''b and
        ' the value stays inside its quoted SQL literal.
        If strValue Is Nothing Then Return ""
        Return strValue.Replace("'", "''")
    End Function
End Class
