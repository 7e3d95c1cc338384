' バージョン情報：プログラム名、バージョン、著作権をアセンブリから表示する
Public Class frmAbout
    Inherits Form

    Friend WithEvents lblTitle As New Label With {.Location = New Point(20, 20), .AutoSize = True}
    Friend WithEvents lblVersion As New Label With {.Location = New Point(20, 50), .AutoSize = True}
    Friend WithEvents lblCopyright As New Label With {.Location = New Point(20, 80), .AutoSize = True}
    ''' <summary>
    ''' With DialogResult OK the button closes the dialog when it is shown modally, so it needs no
    ''' Click handler.
    ''' </summary>
    Friend WithEvents cmdOK As New Button With {.Location = New Point(220, 115), .Size = New Size(95, 30), .Text = "OK",
                                                .DialogResult = DialogResult.OK}

    Public Sub New()
        Dim asm As Reflection.Assembly = GetType(frmAbout).Assembly

        Me.Text = "バージョン情報"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ClientSize = New Size(340, 160)
        Me.Controls.AddRange({lblTitle, lblVersion, lblCopyright, cmdOK})
        Me.AcceptButton = cmdOK
        lblTitle.Text = CType(Attribute.GetCustomAttribute(asm, GetType(Reflection.AssemblyTitleAttribute)), Reflection.AssemblyTitleAttribute).Title
        ' Version.ToString gives all four parts, such as 1.2.0.0.
        lblVersion.Text = "バージョン " & asm.GetName().Version.ToString()
        lblCopyright.Text = CType(Attribute.GetCustomAttribute(asm, GetType(Reflection.AssemblyCopyrightAttribute)), Reflection.AssemblyCopyrightAttribute).Copyright
    End Sub

End Class
