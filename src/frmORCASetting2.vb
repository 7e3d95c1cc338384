' ORCAの接続設定（アドレス、ポート、データベース、ユーザー、パスワード）
Public Class frmORCASetting2
    Inherits Form

    Friend WithEvents txtAddress As New TextBox With {.Location = New Point(130, 20), .Width = 200}
    Friend WithEvents txtPort As New TextBox With {.Location = New Point(130, 50), .Width = 80}
    Friend WithEvents txtDBName As New TextBox With {.Location = New Point(130, 80), .Width = 200}
    Friend WithEvents txtUser As New TextBox With {.Location = New Point(130, 110), .Width = 200}
    ''' <summary>
    ''' The password is masked on screen and stored as typed.
    ''' </summary>
    Friend WithEvents txtPassword As New TextBox With {.Location = New Point(130, 140), .Width = 200, .PasswordChar = "*"c}
    Friend WithEvents cmdOK As New Button With {.Location = New Point(130, 180), .Size = New Size(95, 30), .Text = "OK"}
    ''' <summary>
    ''' Cancel closes through DialogResult and CancelButton without touching the globals or the
    ''' settings file.
    ''' </summary>
    Friend WithEvents cmdCancel As New Button With {.Location = New Point(235, 180), .Size = New Size(95, 30), .Text = "キャンセル",
                                                    .DialogResult = DialogResult.Cancel}

    Public Sub New()
        ' Each label is placed 30 pixels below the one before, starting at y=23, so each lines up
        ' with the text box at y=20, 50, 80 and so on. This order must match the order of the text
        ' boxes.
        Dim strLabels() As String = {"ORCAアドレス", "ポート", "データベース", "ユーザー", "パスワード"}

        Me.Text = "ORCA設定"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ClientSize = New Size(360, 230)
        For intLoop As Integer = 0 To strLabels.Length - 1
            Me.Controls.Add(New Label With {.Location = New Point(20, 23 + intLoop * 30), .AutoSize = True, .Text = strLabels(intLoop)})
        Next
        Me.Controls.AddRange({txtAddress, txtPort, txtDBName, txtUser, txtPassword, cmdOK, cmdCancel})
        Me.AcceptButton = cmdOK
        Me.CancelButton = cmdCancel
    End Sub

    Private Sub frmORCASetting2_Load(sender As Object, e As EventArgs) Handles Me.Load
        txtAddress.Text = strORCAIPAddress
        ' An empty saved port or database shows 5432 or orca. These defaults reach the globals and
        ' the file only if OK is pressed.
        txtPort.Text = If(strORCAPort.Length > 0, strORCAPort, "5432")
        txtDBName.Text = If(strORCADBName.Length > 0, strORCADBName, "orca")
        txtUser.Text = strORCAUser
        txtPassword.Text = strORCAPassword
    End Sub

    ''' <summary>
    ''' The values are written to the globals first and then saved by Put_Sys_ORCA2. The password is
    ''' not trimmed, so its spaces are kept. Setting DialogResult at the end closes the dialog only
    ''' after the save has returned.
    ''' </summary>
    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        strORCAIPAddress = txtAddress.Text.Trim
        strORCAPort = txtPort.Text.Trim
        strORCADBName = txtDBName.Text.Trim
        strORCAUser = txtUser.Text.Trim
        strORCAPassword = txtPassword.Text
        Put_Sys_ORCA2()
        Me.DialogResult = DialogResult.OK
    End Sub

End Class
