Imports System.IO

''' <summary>basAutoUpdate against a local update page: the version check and the exe download.</summary>
Public Class UpdateTests

    <Fact>
    Public Sub CheckUpdate_ComparesPageVersion_DownloadKeepsOldExe()
        ' Port 0 lets the system pick a free port. The TcpListener is stopped before HttpListener
        ' binds that port.
        Dim tcp As New System.Net.Sockets.TcpListener(System.Net.IPAddress.Loopback, 0)
        tcp.Start()
        Dim strBase As String = "http://127.0.0.1:" & CType(tcp.LocalEndpoint, System.Net.IPEndPoint).Port & "/update/"
        tcp.Stop()
        Dim strPage As String = ""
        Dim bytNew() As Byte = {77, 90, 1, 2, 3}
        Dim http As New System.Net.HttpListener()
        http.Prefixes.Add(strBase)
        http.Start()
        Dim thServe As New Threading.Thread(Sub()
                                                Try
                                                    ' Serves until http.Close makes GetContext throw,
                                                    ' which the empty Catch turns into the thread's end.
                                                    Do
                                                        Dim ctx = http.GetContext()
                                                        ' strPage is read per request, so reassigning it
                                                        ' below changes what the next check sees.
                                                        Dim bytBody() As Byte = If(ctx.Request.Url.AbsolutePath.EndsWith(".exe"), bytNew, System.Text.Encoding.GetEncoding(932).GetBytes(strPage))
                                                        ctx.Response.OutputStream.Write(bytBody, 0, bytBody.Length)
                                                        ctx.Response.Close()
                                                    Loop
                                                Catch
                                                End Try
                                            End Sub) With {.IsBackground = True}
        thServe.Start()

        Dim strExe As String = Path.Combine(Get_AppPath2(), "ORCA_Syohosen.exe")
        Dim strOld As String = Path.Combine(Get_AppPath2(), "ORCA_Syohosen.old")
        ' The original bytes are kept to compare with the .old copy.
        Dim bytExe() As Byte = File.ReadAllBytes(strExe)
        Try
            strUpdateURL = strBase & "ORCA_Syohosen.html"
            ' The running version, as My.Application.Info gives it: the program's own.
            strPage = "<html><body>" & vbCrLf & "Ver-" & GetType(frmMain).Assembly.GetName().Version.ToString & " は最新版です。</body></html>"
            Assert.False(Check_Update())
            strPage = "<html><body>" & vbCrLf & "Ver-9.9.9.9 は最新版です。</body></html>"
            Assert.True(Check_Update())
            Assert.Equal("Ver-9.9.9.9", strUpdate_Version)

            ' 0 is the result expected from a completed download.
            Assert.Equal(0, Download_Update_File())
            Assert.Equal(bytNew, File.ReadAllBytes(strExe))
            Assert.Equal(bytExe, File.ReadAllBytes(strOld))
        Finally
            http.Close()
            ' The exe is restored only when the download moved it aside.
            If File.Exists(strOld) Then
                File.Delete(strExe)
                File.Move(strOld, strExe)
            End If
        End Try
    End Sub

End Class
