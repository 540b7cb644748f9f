Public Class frmKaniPass

    Private Sub frmKaniPass_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim wIniFile As String
        Dim RetInt As Integer
        Dim sb As New System.Text.StringBuilder
        Dim dtFirstDay As Date
        Dim intZan As Integer
        sb.Capacity = 256

        Icon = My.Forms.frmMain.Icon

        wIniFile = Get_AppPath2() & "\" & Get_AppExeName2() & ".ini"

        ' The result is set here so that it holds however the dialog is closed. It is never set
        ' to 1: no pass can be checked by this program.
        intUserComplet = -1

        RetInt = GetPrivateProfileString("Pass", "FirstDay", "", sb, sb.Capacity, wIniFile)

        If sb.Length = 0 Then
            ' 初回起動: 今日を試用開始日として記録する。記録できなければ試用は続けられない。
            sb.Append(Today.ToString("yyyy/MM/dd", Globalization.CultureInfo.InvariantCulture))
            If WritePrivateProfileString("Pass", "FirstDay", sb.ToString, wIniFile) = 0 Then
                lblMessage.Text = "試用開始日を記録できないため、起動できません。"
                Exit Sub
            End If
        End If

        If Date.TryParseExact(sb.ToString.Trim, "yyyy/MM/dd", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, dtFirstDay) = False _
            OrElse dtFirstDay > Today Then
            lblMessage.Text = "試用開始日が正しくないため、試用期間は終了しています。"
            Exit Sub
        End If

        ' The first start day counts as day 1, so it shows intFreeDay days left.
        intZan = intFreeDay - (Today - dtFirstDay).Days

        If intZan <= 0 Then
            lblMessage.Text = "試用期間は終了しました。"
        Else
            intUserComplet = 0
            lblMessage.Text = "試用期間 残り " & intZan & " 日"
        End If
    End Sub

    Private Sub cmdBuy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuy.Click
        Try
            System.Diagnostics.Process.Start(strMemberHP)
        Catch ex As Exception
            MessageBox.Show(strMemberHP & vbCrLf & ex.Message, "パス購入", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub cmdPass_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPass.Click
        ' No pass can be checked by this program, so every pass is refused.
        MessageBox.Show("このプログラムではパスを確認できないため、パスは受け付けられません。", "パス認証", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Close()
    End Sub
End Class
