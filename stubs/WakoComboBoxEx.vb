' Stand-in for the outside WakoComboBoxEx control: a ComboBox that shows OnBackColor while it
' has the focus and OutBackColor otherwise.
Namespace WakoCombBoxEx
    Public Class WakoComboBoxEx
        Inherits ComboBox

        Public Property OnBackColor As Color = Color.White
        Public Property OutBackColor As Color = Color.White

        Protected Overrides Sub OnEnter(e As EventArgs)
            Me.BackColor = OnBackColor
            MyBase.OnEnter(e)
        End Sub

        Protected Overrides Sub OnLeave(e As EventArgs)
            Me.BackColor = OutBackColor
            MyBase.OnLeave(e)
        End Sub
    End Class
End Namespace
