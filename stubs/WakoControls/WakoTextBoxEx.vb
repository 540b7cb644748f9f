' Stand-in for the third-party WakoTextBoxEx control: a TextBox whose back colour is
' OnBackColor while it has the focus and OutBackColor otherwise.
Namespace WakoTextBoxEx
    Public Class WakoTextBoxEx
        Inherits TextBox

        Public Property OnBackColor As Color = Color.LemonChiffon
        Public Property OutBackColor As Color = Color.White

        Protected Overrides Sub OnEnter(ByVal e As EventArgs)
            BackColor = OnBackColor
            MyBase.OnEnter(e)
        End Sub

        Protected Overrides Sub OnLeave(ByVal e As EventArgs)
            BackColor = OutBackColor
            MyBase.OnLeave(e)
        End Sub
    End Class
End Namespace
