Imports System.Threading
Imports System.Reflection

''' <summary>
''' テスト用: 1本のUIスレッドで画面を動かし、モーダル画面(メッセージ等)に順に応答する
''' </summary>
Public Module modTestUI

    ''' <summary>
    ''' mfrmHost exists only to own a window handle on the UI thread, so Invoke can run test bodies
    ''' there.
    ''' </summary>
    Private mfrmHost As Form
    ''' <summary>
    ''' The WinForms timer ticks on the UI thread, even while a modal dialog runs its own message
    ''' loop there. That lets it answer dialogs that block the test code.
    ''' </summary>
    Private mtmrDialog As System.Windows.Forms.Timer
    ''' <summary>
    ''' Dialogs already answered during their current showing, so each display gets one answer only.
    ''' </summary>
    Private ReadOnly mhsHandled As New HashSet(Of Form)
    ''' <summary>
    ''' Pending answers, consumed one per modal dialog in the order the dialogs appear.
    ''' </summary>
    Public ReadOnly gqueAnswer As New Queue(Of Action(Of Form))
    ''' <summary>
    ''' The message or title of every modal dialog seen. It is cleared at the start of each
    ''' subRunUI.
    ''' </summary>
    Public ReadOnly glstShown As New List(Of String)
    Public gstrOutDir As String = AppDomain.CurrentDomain.BaseDirectory

#Region "UIスレッド"
    ''' <summary>
    ''' act をUIスレッドで実行し、例外はそのまま返す
    ''' </summary>
    Public Sub subRunUI(ByVal act As Action)
        If mfrmHost Is Nothing Then subStartUI()
        Dim exErr As Exception = Nothing
        ' Invoke blocks until act finishes on the UI thread. Clearing the queue and the list first
        ' stops a previous test's leftovers from answering this test's dialogs.
        mfrmHost.Invoke(New MethodInvoker(Sub()
                                              Try
                                                  glstShown.Clear()
                                                  gqueAnswer.Clear()
                                                  act()
                                              Catch ex As Exception
                                                  exErr = ex
                                              End Try
                                          End Sub))
        ' ExceptionDispatchInfo rethrows on the calling test thread with the original stack trace,
        ' so assertion failures are reported normally.
        If exErr IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(exErr).Throw()
    End Sub

    Private Sub subStartUI()
        subSetTestDB()
        ' Reading Handle binds mfrmHost to the new thread. The event holds subRunUI back until
        ' that handle exists, because Invoke needs it.
        Dim evtReady As New ManualResetEvent(False)
        Dim thd As New Thread(Sub()
                                  mfrmHost = New Form
                                  Dim h = mfrmHost.Handle
                                  mtmrDialog = New System.Windows.Forms.Timer With {.Interval = 50}
                                  AddHandler mtmrDialog.Tick, AddressOf subDialogTick
                                  mtmrDialog.Start()
                                  evtReady.Set()
                                  ' Application.Run with no form keeps the message loop alive.
                                  ' IsBackground lets the process exit anyway, and STA is required
                                  ' by WinForms.
                                  Application.Run()
                              End Sub)
        thd.IsBackground = True
        thd.SetApartmentState(ApartmentState.STA)
        thd.Start()
        evtReady.WaitOne()
    End Sub

    ''' <summary>
    ''' 共通設定の接続先をテストDBへ
    ''' </summary>
    Private Sub subSetTestDB()
        Dim strFile As String = IO.Path.Combine(gstrOutDir, "INI", "共通初期設定.xml")
        Dim strXml As String = IO.File.ReadAllText(strFile)
        ' The settings file itself is rewritten before any form opens, so every screen connects to
        ' h2554mh_test. A second call finds nothing left to replace.
        IO.File.WriteAllText(strFile, strXml.Replace("Database=h2554mh;", "Database=h2554mh_test;"))
    End Sub
#End Region

#Region "モーダル画面への応答"
    Private Sub subDialogTick(sender As Object, e As EventArgs)
        ' OpenForms is copied first because answering a dialog can close forms while the loop
        ' runs.
        For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
            ' Only one dialog is handled per tick (Exit For). A dialog opened by an answer is
            ' picked up on a later tick.
            If frm.Modal AndAlso frm.Visible AndAlso Not mhsHandled.Contains(frm) Then
                mhsHandled.Add(frm)
                AddHandler frm.VisibleChanged, AddressOf subForget
                glstShown.Add(fncFormText(frm))
                Try
                    If gqueAnswer.Count > 0 Then
                        gqueAnswer.Dequeue()(frm)
                    Else
                        ' With no queued answer, the dialog is cancelled, so an unexpected dialog
                        ' cannot hang the test.
                        frm.DialogResult = DialogResult.Cancel
                    End If
                Catch ex As Exception
                    ' A failing answer is logged and the dialog cancelled, so the test continues
                    ' instead of waiting on an open modal.
                    Console.WriteLine("応答失敗: " & fncFormText(frm) & " " & ex.ToString)
                    frm.DialogResult = DialogResult.Cancel
                End Try
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' 閉じた画面は次に開いた時にまた応答する
    ''' </summary>
    Private Sub subForget(sender As Object, e As EventArgs)
        Dim frm As Form = CType(sender, Form)
        ' VisibleChanged also fires when the dialog is shown. Only hiding makes the form
        ' answerable again if it is reopened.
        If frm.Visible Then Exit Sub
        RemoveHandler frm.VisibleChanged, AddressOf subForget
        mhsHandled.Remove(frm)
    End Sub

    ''' <summary>
    ''' メッセージボックスは本文、その他は画面タイトル
    ''' </summary>
    Public Function fncFormText(ByVal frm As Form) As String
        ' A form type with a private instance field msgbox_text is treated as a message box, and
        ' its body text is recorded instead of its title.
        Dim fld As FieldInfo = frm.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        If fld IsNot Nothing Then Return CStr(fld.GetValue(frm))
        Return frm.Text
    End Function

    ''' <summary>
    ''' 次のモーダル画面に結果を返す応答を積む
    ''' </summary>
    Public Sub subAnswer(ByVal ParamArray rlt() As DialogResult)
        ' Each result becomes its own queued answer, so subAnswer(Yes, Yes) answers the next two
        ' dialogs in turn.
        For Each r As DialogResult In rlt
            gqueAnswer.Enqueue(Sub(f) f.DialogResult = r)
        Next
    End Sub

    Public Sub subAnswer(ByVal act As Action(Of Form))
        gqueAnswer.Enqueue(act)
    End Sub
#End Region

#Region "待ち・操作"
    Public Sub subWait(ByVal fnc As Func(Of Boolean), Optional ByVal intMs As Integer = 5000)
        Dim sw = Stopwatch.StartNew()
        ' Messages are pumped while polling so conditions that depend on UI events can change. The
        ' default limit is 5000 ms, after which TimeoutException is thrown.
        Do Until fnc()
            If sw.ElapsedMilliseconds > intMs Then Throw New TimeoutException("条件が満たされません")
            Application.DoEvents()
            Thread.Sleep(10)
        Loop
    End Sub

    Public Sub subPump(Optional ByVal intMs As Integer = 100)
        Dim sw = Stopwatch.StartNew()
        ' subPump runs for a fixed time, letting queued focus, validation and timer messages be
        ' processed before the next assertion.
        Do While sw.ElapsedMilliseconds < intMs
            Application.DoEvents()
            Thread.Sleep(5)
        Loop
    End Sub

    ''' <summary>
    ''' 画面を起動し、初期処理(Shown)の終わりまで待つ
    ''' </summary>
    Public Function fncStartForm() As H2554MH.frmH2554MH
        Dim frm As New H2554MH.frmH2554MH
        frm.Show()
        ' The key panel becoming enabled is taken as the end of the Shown processing. The extra
        ' pump lets any remaining messages run.
        subWait(Function() frm.pnlKey.Enabled)
        subPump()
        Return frm
    End Function

    ''' <summary>
    ''' キーを押す (フォームの KeyPreview を経て対象へ)
    ''' </summary>
    Public Sub subKey(ByVal ctl As Control, ByVal key As Keys)
        Dim e As New KeyEventArgs(key)
        Dim frm As Form = ctl.FindForm()
        ' This mimics KeyPreview: the form sees the key first, and the control gets it only if the
        ' form did not mark it Handled. A dialog opened here blocks inside OnKeyDown until the
        ' timer answers it.
        If frm IsNot Nothing AndAlso frm.KeyPreview AndAlso frm IsNot ctl Then subInvoke(frm, "OnKeyDown", e)
        If Not e.Handled Then subInvoke(ctl, "OnKeyDown", e)
        subPump(20)
    End Sub

    Public Sub subInvoke(ByVal obj As Object, ByVal strName As String, ByVal ParamArray args() As Object)
        Dim mi As MethodInfo = Nothing
        Dim typ As Type = obj.GetType
        ' DeclaredOnly plus walking BaseType finds protected methods such as OnKeyDown on
        ' whichever ancestor declares them, taking the nearest match by name.
        Do While mi Is Nothing AndAlso typ IsNot Nothing
            mi = typ.GetMethod(strName, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.DeclaredOnly)
            typ = typ.BaseType
        Loop
        mi.Invoke(obj, args)
    End Sub

    ''' <summary>
    ''' テスト用DBのSQL結果
    ''' </summary>
    Public Function fncQuery(ByVal strSQL As String, ByVal ParamArray objPrm() As Object) As DataTable
        ' The parameter values are passed straight to pfcGetDataTable, in the order the SQL names
        ' them, for example @p0.
        Return H2554MH.gobjCommDB.pfcGetDataTable(strSQL, objPrm)
    End Function
#End Region

End Module
