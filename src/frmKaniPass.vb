' 使用許諾の確認：製品ID、試用期間の残り日数、パスワードによる登録
Public Class frmKaniPass
    Inherits Form

    Friend WithEvents lblProduct As New Label With {.Location = New Point(20, 20), .AutoSize = True}
    Friend WithEvents lblDays As New Label With {.Location = New Point(20, 50), .AutoSize = True}
    Friend WithEvents lblPass As New Label With {.Location = New Point(20, 83), .AutoSize = True, .Text = "パスワード"}
    Friend WithEvents txtPass As New TextBox With {.Location = New Point(110, 80), .Width = 220}
    Friend WithEvents cmdRegist As New Button With {.Location = New Point(20, 120), .Size = New Size(95, 30), .Text = "登録"}
    Friend WithEvents cmdTrial As New Button With {.Location = New Point(128, 120), .Size = New Size(95, 30), .Text = "試用"}
    Friend WithEvents cmdEnd As New Button With {.Location = New Point(236, 120), .Size = New Size(95, 30), .Text = "終了"}
    ''' <summary>
    ''' strMemberHP is both the link's text, set on Load, and the target passed to Process.Start
    ''' when the link is clicked.
    ''' </summary>
    Friend WithEvents lnkMember As New LinkLabel With {.Location = New Point(20, 165), .AutoSize = True}

    Public Sub New()
        Me.Text = "ORCA 患者検索 - 使用許諾"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ClientSize = New Size(480, 200)
        Me.Controls.AddRange({lblProduct, lblDays, lblPass, txtPass, cmdRegist, cmdTrial, cmdEnd, lnkMember})
    End Sub

    ''' <summary>
    ''' Get_TrialDaysLeft runs first because it creates the trial file on the first launch.
    ''' Resetting intUserComplet to -1 makes closing by the title bar or by 終了 count as quitting.
    ''' </summary>
    Private Sub frmKaniPass_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim intDays As Integer = Get_TrialDaysLeft()

        ' 試用・登録のどちらも選ばずに閉じれば終了
        intUserComplet = -1
        ' The two ID halves are shown joined by a hyphen, while Check_Password gets them joined
        ' with nothing between.
        lblProduct.Text = "製品ID: " & strProductID1 & "-" & strProductID2
        If intDays > 0 Then
            lblDays.Text = "試用期間の残り: " & intDays & "日"
        Else
            lblDays.Text = "試用期間は終了しました。"
        End If
        ' With no days left, only 登録 and 終了 can close the dialog with a choice.
        cmdTrial.Enabled = intDays > 0
        lnkMember.Text = strMemberHP
    End Sub

    ' 試用期間の残り日数（初回起動日から intFreeDay 日）。初回起動日が読めなければ0
    Private Function Get_TrialDaysLeft() As Integer
        ' The trial file sits next to the executable. The first call writes today's date into it,
        ' so the trial counts from the first launch.
        Dim strFile As String = IO.Path.Combine(Get_AppPath2(), TRIAL_FILE)
        Dim dtFirst As Date

        If Not IO.File.Exists(strFile) Then IO.File.WriteAllText(strFile, Date.Today.ToString("yyyyMMdd"))
        ' Content that is not a valid yyyyMMdd date counts as an expired trial (0), not as a new
        ' one.
        If Not Date.TryParseExact(IO.File.ReadAllText(strFile).Trim, "yyyyMMdd", Globalization.CultureInfo.InvariantCulture,
                                  Globalization.DateTimeStyles.None, dtFirst) Then Return 0
        ' Example: intFreeDay 30 and a start 10 days ago give 30 - 10 = 20. The inner Max turns a
        ' start date in the future into 0 elapsed days, so the result never exceeds intFreeDay.
        ' The outer Max keeps an expired trial at 0 rather than a negative number.
        Return Math.Max(0, intFreeDay - Math.Max(0, (Date.Today - dtFirst).Days))
    End Function

    Private Sub cmdRegist_Click(sender As Object, e As EventArgs) Handles cmdRegist.Click
        ' On success the code sets intUserComplet to 1 before closing, so the caller sees a
        ' registered user. On failure the dialog stays open for another try.
        If KaniPassCheck.PassCheck.Check_Password(strProductID1 & strProductID2, intPassHoushiki, txtPass.Text) Then
            intUserComplet = 1
            Me.Close()
        Else
            MessageBox.Show("パスワードが正しくありません。", "登録エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

    Private Sub cmdTrial_Click(sender As Object, e As EventArgs) Handles cmdTrial.Click
        ' This button is enabled only while trial days remain, so 0 is set only within the trial.
        intUserComplet = 0
        Me.Close()
    End Sub

    ''' <summary>
    ''' This leaves intUserComplet at the -1 set on Load.
    ''' </summary>
    Private Sub cmdEnd_Click(sender As Object, e As EventArgs) Handles cmdEnd.Click
        Me.Close()
    End Sub

    Private Sub lnkMember_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkMember.LinkClicked
        Process.Start(strMemberHP)
    End Sub

End Class
