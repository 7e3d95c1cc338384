' Runs a window test on its own STA thread. Every modal form that opens meanwhile (a dialog or a
' message box) has its caption recorded and is handed to Answer, so no test waits on one.
Friend Module Ui

    Public Captions As New List(Of String)
    Public Answer As Action(Of Form)

    ' The licence dialog is answered with 試用; anything else with its accept button (OK, Yes, Save).
    Public Sub Default_Answer(f As Form)
        If TypeOf f Is frmKaniPass Then
            DirectCast(f, frmKaniPass).cmdTrial.PerformClick()
        Else
            f.AcceptButton.PerformClick()
        End If
    End Sub

    ' Fills the ORCA settings dialog and presses OK; anything else is answered by default.
    Public Function Answer_Settings(fill As Action(Of frmORCASetting2)) As Action(Of Form)
        Return Sub(f)
                   If TypeOf f Is frmORCASetting2 Then
                       fill(DirectCast(f, frmORCASetting2))
                       DirectCast(f, frmORCASetting2).cmdOK.PerformClick()
                   Else
                       Default_Answer(f)
                   End If
               End Sub
    End Function

    ' Presses the button captioned strText (a message box's "No", a file dialog's "Cancel").
    Public Sub Press(f As Form, strText As String)
        f.Controls.OfType(Of Button).First(Function(b) b.Text = strText).PerformClick()
    End Sub

    Public Function AppFile(strName As String) As String
        Return IO.Path.Combine(Get_AppPath2(), strName)
    End Function

    ' Points the settings at the stand-in ORCA database (stubs/orca/setup.sh) and starts a new
    ' trial, so that the licence dialog offers 試用.
    Public Sub Prepare(Optional strPort As String = "5432")
        IO.File.WriteAllLines(AppFile(ORCA_SETTING_FILE), {"localhost", strPort, "orca", "orca", "orca"})
        IO.File.Delete(AppFile(TRIAL_FILE))
    End Sub

    ' Starts the search window as the program does; the licence dialog comes first.
    Public Function Start_Main() As frmMain
        Dim frm As New frmMain
        frm.Show()
        Return frm
    End Function

    ' One column of the grid, top to bottom.
    Public Function Column(frm As frmMain, intCol As Integer) As String()
        Return frm.dgvData.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(intCol).Value)).ToArray()
    End Function

    ' Runs body on an STA thread with a timer that hands each new modal form to answer.
    Public Sub Run(body As Action, Optional answer As Action(Of Form) = Nothing)
        Dim err As Exception = Nothing
        Dim t As New Threading.Thread(
            Sub()
                Dim seen As New HashSet(Of Form)
                Using tm As New Timer With {.Interval = 50}
                    AddHandler tm.Tick,
                        Sub()
                            For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                If f.Modal AndAlso f.Visible AndAlso seen.Add(f) Then
                                    Captions.Add(f.Text)
                                    f.BeginInvoke(Sub() Ui.Answer(f))
                                End If
                            Next
                        End Sub
                    tm.Start()
                    Try
                        body()
                    Catch ex As Exception
                        err = ex
                    End Try
                End Using
            End Sub)
        Captions.Clear()
        Ui.Answer = If(answer, AddressOf Default_Answer)
        t.SetApartmentState(Threading.ApartmentState.STA)
        t.Start()
        t.Join()
        If err IsNot Nothing Then Throw New Exception(err.ToString(), err)
    End Sub

End Module
