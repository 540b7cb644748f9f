' Stand-in for the third-party WakoDateTimePicker control: a DateTimePicker whose Value may be
' Nothing. Then the box shows blank and Text is empty; a date set or picked shows in Format.
Namespace WakoDateTimePicker
    Public Class WakoDateTimePicker
        Inherits DateTimePicker

        Private blnNull As Boolean = False
        Private fmtShow As DateTimePickerFormat = DateTimePickerFormat.Short

        Public Shadows Property Value As Object
            Get
                If blnNull Then Return Nothing
                Return MyBase.Value
            End Get
            Set(ByVal v As Object)
                If v Is Nothing Then
                    blnNull = True
                    MyBase.Format = DateTimePickerFormat.Custom
                    MyBase.CustomFormat = " "
                Else
                    blnNull = False
                    MyBase.Format = fmtShow
                    MyBase.Value = CDate(v)
                End If
            End Set
        End Property

        Public Shadows Property Format As DateTimePickerFormat
            Get
                Return fmtShow
            End Get
            Set(ByVal v As DateTimePickerFormat)
                fmtShow = v
                If Not blnNull Then MyBase.Format = v
            End Set
        End Property

        Public Overrides Property Text As String
            Get
                If blnNull Then Return ""
                Return MyBase.Text
            End Get
            Set(ByVal v As String)
                MyBase.Text = v
            End Set
        End Property

        ' A date picked by the user ends the blank state.
        Protected Overrides Sub OnValueChanged(ByVal e As EventArgs)
            If blnNull Then
                blnNull = False
                MyBase.Format = fmtShow
            End If
            MyBase.OnValueChanged(e)
        End Sub
    End Class
End Namespace
