''' <summary>
''' 子プロセスで起動する: 致命的エラーは確認メッセージの後に終了、起動時の未登録担当者は一覧から選ぶ
''' </summary>
<Collection("UI")>
Public Class FatalPathTests

    ''' <summary>
    ''' Runs a command and returns its standard output. The output is read to the end before
    ''' WaitForExit, because waiting first can hang once the child fills the pipe. Standard error is
    ''' not redirected.
    ''' </summary>
    Friend Shared Function fncRun(ByVal strFile As String, ByVal strArgs As String) As String
        Dim psi As New ProcessStartInfo(strFile, strArgs) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using prc As Process = Process.Start(psi)
            Dim strOut As String = prc.StandardOutput.ReadToEnd()
            prc.WaitForExit()
            Return strOut
        End Using
    End Function

    ''' <summary>
    ''' プログラムを一時フォルダに写し、設定の strFind を strSet に替えて (テストDBで) 起動する; strOmit の設定ファイルは写さない
    ''' </summary>
    Private Shared Function fncStartChild(ByVal strFind As String, ByVal strSet As String, Optional ByVal strOmit As String = "") As Process
        ' Uses a fixed folder and deletes it first, so files from an earlier child do not remain.
        ' Tests in the UI collection run one at a time, so two children never share the folder.
        Dim strDir As String = IO.Path.Combine(IO.Path.GetTempPath(), "h2554mh_child")
        If IO.Directory.Exists(strDir) Then IO.Directory.Delete(strDir, True)
        IO.Directory.CreateDirectory(IO.Path.Combine(strDir, "INI"))
        ' Only the assemblies and the executable are copied here. The INI files are written below
        ' after editing.
        For Each strFile As String In IO.Directory.GetFiles(gstrOutDir).Where(Function(f) f.EndsWith(".dll") OrElse f.EndsWith("H2554MH.exe"))
            IO.File.Copy(strFile, IO.Path.Combine(strDir, IO.Path.GetFileName(strFile)))
        Next
        ' Each settings file except strOmit is rewritten, with strFind used as a regular
        ' expression. An empty pattern with an empty replacement leaves the text unchanged. Every
        ' copy is pointed at the h2554mh_test database.
        For Each strFile As String In IO.Directory.GetFiles(IO.Path.Combine(gstrOutDir, "INI")).Where(Function(f) IO.Path.GetFileName(f) <> strOmit)
            IO.File.WriteAllText(IO.Path.Combine(strDir, "INI", IO.Path.GetFileName(strFile)),
                                 Text.RegularExpressions.Regex.Replace(IO.File.ReadAllText(strFile), strFind, strSet).Replace("Database=h2554mh;", "Database=h2554mh_test;"))
        Next
        ' Runs under Mono from the copy folder so that relative paths resolve there.
        ' MONO_IOMAP=all makes Mono match file paths regardless of case and separator.
        Dim psi As New ProcessStartInfo("mono", "H2554MH.exe") With {.WorkingDirectory = strDir, .UseShellExecute = False}
        psi.EnvironmentVariables("MONO_IOMAP") = "all"
        Return Process.Start(psi)
    End Function

    ''' <summary>
    ''' 名前が strName の窓が表示されて (IsViewable) いればキーを送る
    ''' </summary>
    Private Shared Function fncSendKey(ByVal strName As String, ByVal strKey As String) As Boolean
        ' xwininfo -root -tree prints one window per line with its title in quotes, and the first
        ' token of a matching line is the window id. Only the first match is used.
        Dim strFound As String = fncRun("xwininfo", "-root -tree").Split({vbLf}, StringSplitOptions.None).
            Where(Function(l) l.Contains("""" & strName & """")).Select(Function(l) l.Trim.Split(" "c)(0)).FirstOrDefault
        ' A window can be listed before it is mapped, so keys are sent only once xwininfo reports
        ' IsViewable.
        If strFound Is Nothing OrElse Not fncRun("xwininfo", "-id " & strFound).Contains("IsViewable") Then Return False
        fncRun("xdotool", "windowfocus " & strFound & " key " & strKey)
        Return True
    End Function

    ''' <summary>
    ''' DBに繋がらない、画面定義ファイルがない: どちらも確認の後に終了する
    ''' </summary>
    <Theory>
    <InlineData("Port=5432", "Port=1", "")>
    <InlineData("", "", "H2554MH_歩積み変更入力.xml")>
    Public Sub UnreachableDatabaseOrNoScreenDefinition_ShowsMessageThenEnds(ByVal strFind As String, ByVal strSet As String, ByVal strOmit As String)
        ' The first case points the connection at port 1 so the database cannot be reached. The
        ' second leaves the settings unchanged but leaves out the screen definition file.
        Using prc As Process = fncStartChild(strFind, strSet, strOmit)
            Try
                Dim blnShown As Boolean = False
                Dim sw = Stopwatch.StartNew()
                ' 確認が表示されてから Enter を送る; 終了するまで繰り返す
                Do While Not prc.HasExited AndAlso sw.ElapsedMilliseconds < 40000
                    Threading.Thread.Sleep(200)
                    If fncSendKey("確認", "Return") Then
                        blnShown = True
                        prc.WaitForExit(3000)
                    End If
                Loop
                ' The message must have been seen, and the child must then end on its own with
                ' exit code 0.
                Assert.True(blnShown)
                Assert.True(prc.WaitForExit(15000))
                Assert.Equal(0, prc.ExitCode)
            Finally
                ' Kills the child on failure so that it does not hold the copy folder for the next
                ' test.
                If Not prc.HasExited Then prc.Kill()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub UnknownStaffAtStart_StaffListPickSignsIn()
        ' Writes staff number 0 into the settings, so the child starts with an unknown staff
        ' member and asks for one from the list.
        Using prc As Process = fncStartChild("<Xml担当者>\d*</Xml担当者>", "<Xml担当者>0</Xml担当者>")
            Try
                Dim sw = Stopwatch.StartNew()
                ' 一覧の先頭 (1 山田 太郎) を Enter で選び、使えるようになった画面を F1 で閉じる
                Do While Not prc.HasExited AndAlso sw.ElapsedMilliseconds < 40000
                    Threading.Thread.Sleep(500)
                    ' While the staff list is shown, Enter picks its first row. Once the list is
                    ' gone, F1 goes to the main window to close it.
                    If Not fncSendKey("担当者検索", "Return") Then fncSendKey("GcMultiRow1", "F1")
                Loop
                Assert.True(prc.HasExited)
                ' The pick must be written back as staff 1 into the child's own copy of
                ' 共通初期設定.xml.
                Assert.Contains("<Xml担当者>1</Xml担当者>", IO.File.ReadAllText(IO.Path.Combine(IO.Path.GetTempPath(), "h2554mh_child", "INI", "共通初期設定.xml")))
            Finally
                If Not prc.HasExited Then prc.Kill()
            End Try
        End Using
    End Sub

End Class
