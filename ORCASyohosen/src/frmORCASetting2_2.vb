''' <summary>
''' Edits the database connection settings. Load copies the module fields into the text boxes. Save
''' trims every value except the password back into the fields and writes them to the ini. Cancel
''' closes without touching the fields.
''' </summary>
Public Class frmORCASetting2_2

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Close()
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Dim r As Integer

        ' The new values are used from the next connection, i.e. the next start.
        strORCAIPAddress = txtHost.Text.Trim
        strORCAPort = txtPort.Text.Trim
        strORCADBName = txtDB.Text.Trim
        strORCAUser = txtUser.Text.Trim
        ' The password keeps its spaces, as Create_Connection_Npgsql2 also uses it untrimmed.
        strORCAPassword = txtPassword.Text

        r = Put_Sys_ORCA2()

        Close()
    End Sub

    Private Sub frmORCASetting2_2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Icon = My.Forms.frmMain.Icon

        txtHost.Text = strORCAIPAddress
        txtPort.Text = strORCAPort
        txtDB.Text = strORCADBName
        txtUser.Text = strORCAUser
        txtPassword.Text = strORCAPassword
    End Sub
End Class
