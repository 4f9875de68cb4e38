''' <summary>
''' 致命的エラーは確認メッセージの後にプログラムを終了する (子プロセスで起動)
''' </summary>
<Collection("UI")>
Public Class FatalPathTests

    Private Shared Function fncRun(ByVal strFile As String, ByVal strArgs As String) As String
        Dim psi As New ProcessStartInfo(strFile, strArgs) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using prc As Process = Process.Start(psi)
            Dim strOut As String = prc.StandardOutput.ReadToEnd()
            prc.WaitForExit()
            Return strOut
        End Using
    End Function

    <Fact>
    Public Sub UnreachableDatabase_ShowsMessageThenEnds()
        Dim strDir As String = IO.Path.Combine(IO.Path.GetTempPath(), "h2554mh_fatal")
        If IO.Directory.Exists(strDir) Then IO.Directory.Delete(strDir, True)
        IO.Directory.CreateDirectory(IO.Path.Combine(strDir, "INI"))
        For Each strFile As String In IO.Directory.GetFiles(gstrOutDir).Where(Function(f) f.EndsWith(".dll") OrElse f.EndsWith("H2554MH.exe"))
            IO.File.Copy(strFile, IO.Path.Combine(strDir, IO.Path.GetFileName(strFile)))
        Next
        For Each strFile As String In IO.Directory.GetFiles(IO.Path.Combine(gstrOutDir, "INI"))
            IO.File.WriteAllText(IO.Path.Combine(strDir, "INI", IO.Path.GetFileName(strFile)),
                                 IO.File.ReadAllText(strFile).Replace("Port=5432", "Port=1"))
        Next
        Dim psi As New ProcessStartInfo("mono", "H2554MH.exe") With {.WorkingDirectory = strDir, .UseShellExecute = False}
        psi.EnvironmentVariables("MONO_IOMAP") = "all"
        Using prc As Process = Process.Start(psi)
            Try
                Dim strWin As String = Nothing
                Dim sw = Stopwatch.StartNew()
                ' 確認が表示されて (IsViewable) から Enter を送る; 終了するまで繰り返す
                Do While Not prc.HasExited AndAlso sw.ElapsedMilliseconds < 40000
                    Threading.Thread.Sleep(200)
                    Dim strFound As String = fncRun("xwininfo", "-root -tree").Split({vbLf}, StringSplitOptions.None).
                        Where(Function(l) l.Contains("""確認""")).Select(Function(l) l.Trim.Split(" "c)(0)).FirstOrDefault
                    If strFound IsNot Nothing AndAlso fncRun("xwininfo", "-id " & strFound).Contains("IsViewable") Then
                        strWin = strFound
                        fncRun("xdotool", "windowfocus " & strWin & " key Return")
                        prc.WaitForExit(3000)
                    End If
                Loop
                Assert.NotNull(strWin)
                Assert.True(prc.WaitForExit(15000))
                Assert.Equal(0, prc.ExitCode)
            Finally
                If Not prc.HasExited Then prc.Kill()
            End Try
        End Using
    End Sub

End Class
