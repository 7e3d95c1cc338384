' The start, the licence dialog, the ORCA settings and the menus.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class StartTests

    <Fact>
    Public Sub Trial_opens_the_search_window_with_the_payment_methods()
        ' Prepare points the settings at port 5432 and removes the trial file, so the licence
        ' dialog offers 試用, which Default_Answer presses.
        Prepare()
        ' With manual.pdf absent, the manual menu must be disabled; Help_menus_and_end writes the
        ' file to check the enabled case.
        IO.File.Delete(AppFile("manual.pdf"))
        Ui.Run(Sub()
                   Using frm As frmMain = Start_Main()
                       Assert.Equal("ORCA 患者検索 - 試用中", frm.Text)
                       Assert.Equal({"01-現金", "02-振込", "03-口座振替"}, frm.cmbNyukin.Items.Cast(Of String).ToArray())
                       Assert.Equal(Date.Today.AddMonths(-2), frm.txtLDay.Value.Date)
                       Assert.False(frm.mnuHelpManual.Enabled)
                   End Using
               End Sub)
        ' Only the licence dialog's caption is recorded, so no other modal form opened while the
        ' window started.
        Assert.Equal({"ORCA 患者検索 - 使用許諾"}, Ui.Captions)
        Assert.Equal(0, intUserComplet)
    End Sub

    ' Shows the licence dialog with the given first-start text; records what it offers, tries 登録
    ' with a password, then 試用 and finally 終了.
    Private Function Licence(strFirstStart As String, ByRef strDays As String, ByRef blnTrial As Boolean) As Integer
        ' These locals exist because a VB lambda cannot use the ByRef parameters; they are copied
        ' out once Run has joined.
        Dim strLabel As String = ""
        Dim blnEnabled As Boolean

        ' A 30-day trial fixes the counts: a first start 10 days ago leaves 30 - 10 = 20 days, and
        ' one 30 days ago leaves none.
        intFreeDay = 30
        IO.File.WriteAllText(AppFile(TRIAL_FILE), strFirstStart)
        Ui.Run(Sub()
                   Using dlg As New frmKaniPass
                       dlg.ShowDialog()
                   End Using
               End Sub,
               Sub(f)
                   If TypeOf f Is frmKaniPass Then
                       Dim dlg As frmKaniPass = DirectCast(f, frmKaniPass)
                       ' The label and the 試用 state are read before any button is pressed, so they
                       ' show what the dialog first offers.
                       strLabel = dlg.lblDays.Text
                       blnEnabled = dlg.cmdTrial.Enabled
                       ' The test expects a 登録エラー caption, so this password is refused; that
                       ' message box reaches Default_Answer through the Else branch.
                       dlg.txtPass.Text = "FT89W-0000-0000"
                       dlg.cmdRegist.PerformClick()
                       ' 試用 is pressed either way; a disabled button ignores PerformClick, so an
                       ' expired trial leaves the dialog open.
                       dlg.cmdTrial.PerformClick()
                       ' If the dialog is still shown, 終了 closes it, so ShowDialog returns and
                       ' Run's body can finish.
                       If dlg.Visible Then dlg.cmdEnd.PerformClick()
                   Else
                       Default_Answer(f)
                   End If
               End Sub)
        strDays = strLabel
        blnTrial = blnEnabled
        Return intUserComplet
    End Function

    <Fact>
    Public Sub Licence_counts_the_trial_days_and_refuses_every_password()
        Dim strDays As String = ""
        Dim blnTrial As Boolean

        Assert.Equal(0, Licence(Date.Today.AddDays(-10).ToString("yyyyMMdd"), strDays, blnTrial))
        Assert.Equal("試用期間の残り: 20日", strDays)
        Assert.Equal({"ORCA 患者検索 - 使用許諾", "登録エラー"}, Ui.Captions)

        ' expired, or a first start that cannot be read: only a password passes, and none does
        For Each strFirst As String In {Date.Today.AddDays(-30).ToString("yyyyMMdd"), "unreadable"}
            ' Both an expired trial and an unparsable first-start date give -1 and disable 試用.
            Assert.Equal(-1, Licence(strFirst, strDays, blnTrial))
            Assert.Equal("試用期間は終了しました。", strDays)
            Assert.False(blnTrial)
            Assert.Equal({"ORCA 患者検索 - 使用許諾", "登録エラー"}, Ui.Captions)
        Next
        IO.File.Delete(AppFile(TRIAL_FILE))
    End Sub

    <Fact>
    Public Sub First_start_asks_for_the_settings_and_connects_with_them()
        Dim strOffered() As String = Nothing

        Prepare()
        ' With no settings file, start shows 初回起動 and then the ORCA settings dialog before the
        ' window opens.
        IO.File.Delete(AppFile(ORCA_SETTING_FILE))
        Ui.Run(Sub()
                   Using frm As frmMain = Start_Main()
                       Assert.Equal(3, frm.cmbNyukin.Items.Count)
                   End Using
               End Sub,
               Answer_Settings(Sub(dlg)
                                   ' The dialog's defaults are captured before the fields are
                                   ' overwritten.
                                   strOffered = {dlg.txtAddress.Text, dlg.txtPort.Text, dlg.txtDBName.Text}
                                   dlg.txtAddress.Text = "localhost"
                                   dlg.txtUser.Text = "orca"
                                   dlg.txtPassword.Text = "orca"
                               End Sub))
        Assert.Equal({"", "5432", "orca"}, strOffered)
        Assert.Equal({"ORCA 患者検索 - 使用許諾", "初回起動", "ORCA設定"}, Ui.Captions)
        ' The settings file holds five lines: address, port, database, user and password.
        Assert.Equal({"localhost", "5432", "orca", "orca", "orca"}, IO.File.ReadAllLines(AppFile(ORCA_SETTING_FILE)))

        ' The address is emptied first, so the connection string asserted below reflects what
        ' Get_Sys_ORCA2 reads back.
        strORCAIPAddress = ""
        Get_Sys_ORCA2()
        Assert.Equal("Server=localhost;Port=5432;Database=orca;User Id=orca;Password=orca;", Create_Connection_Npgsql())
    End Sub

    <Fact>
    Public Sub ORCA_setting_with_a_wrong_port_shows_the_error_and_the_right_one_reconnects()
        ' The answer lambda reads strPort at each dialog, so the first settings dialog gets port 1
        ' and fails with エラー.
        Dim strPort As String = "1"

        Prepare()
        Ui.Run(Sub()
                   Using frm As frmMain = Start_Main()
                       frm.mnuToolORCA.PerformClick()
                       Assert.NotEqual(Data.ConnectionState.Open, NpgsqlConn.State)
                       ' Changing the port before the second click makes the next settings dialog
                       ' submit 5432, which connects.
                       strPort = "5432"
                       frm.mnuToolORCA.PerformClick()
                       Assert.Equal(Data.ConnectionState.Open, NpgsqlConn.State)
                       frm.cmdSearch.PerformClick()
                       Assert.Equal(7, frm.dgvData.Rows.Count)
                   End Using
               End Sub,
               Answer_Settings(Sub(dlg) dlg.txtPort.Text = strPort))
        Assert.Equal({"ORCA 患者検索 - 使用許諾", "ORCA設定", "エラー", "ORCA設定"}, Ui.Captions)
        ' Index 1 of the settings file is the port, so the last accepted value was saved.
        Assert.Equal("5432", IO.File.ReadAllLines(AppFile(ORCA_SETTING_FILE))(1))
    End Sub

    <Fact>
    Public Sub Help_menus_and_end()
        Dim strAbout As String = ""

        Prepare()
        ' An empty manual.pdf is enough to enable the manual menu.
        IO.File.WriteAllText(AppFile("manual.pdf"), "")
        Ui.Run(Sub()
                   Using frm As frmMain = Start_Main()
                       Assert.True(frm.mnuHelpManual.Enabled)
                       frm.mnuHelpAbout.PerformClick()
                       frm.cmdEnd.PerformClick()
                       Assert.True(frm.IsDisposed)
                   End Using
                   ' A second window checks that the File menu's end item also disposes the form.
                   Using frm As frmMain = Start_Main()
                       frm.mnuFileEnd.PerformClick()
                       Assert.True(frm.IsDisposed)
                   End Using
               End Sub,
               Sub(f)
                   If TypeOf f Is frmAbout Then
                       With DirectCast(f, frmAbout)
                           ' The About labels are read before Default_Answer presses its accept
                           ' button and closes it.
                           strAbout = .lblTitle.Text & " " & .lblVersion.Text & " " & .lblCopyright.Text
                       End With
                   End If
                   Default_Answer(f)
               End Sub)
        IO.File.Delete(AppFile("manual.pdf"))
        Assert.Equal("ORCA 患者検索 バージョン 1.0.0.0 Copyright (C) 2026", strAbout)
        Assert.Contains("バージョン情報", Ui.Captions)
    End Sub

End Class
