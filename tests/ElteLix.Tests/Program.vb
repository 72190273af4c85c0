Imports System.Threading
Imports System.Windows.Forms

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the program's main window on one UI thread for all tests, as the program itself does,
''' and answers the modal dialogs that the tested jobs open.
''' </summary>
Public NotInheritable Class Program
    Private Shared _thread As Thread
    Private Shared _invoker As Control
    Private Shared ReadOnly _answers As New Queue(Of Action(Of Form))
    Private Shared ReadOnly _seen As New HashSet(Of Form)
    Private Shared _loaded As Boolean
    Public Shared ReadOnly Messages As New List(Of String)
    Public Shared MainForm As frm_Start

    Public Shared ReadOnly AppData As String = "/usr/share/SyveVel/"

    ''' <summary>Installs the shipped start-up data where the program reads it, so that every run starts from it.</summary>
    Public Shared Sub Install()
        Dim shipped = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "AppData")
        For Each f In Directory.GetFiles(shipped, "*", SearchOption.AllDirectories)
            Dim target = AppData & f.Substring(shipped.Length + 1)
            Directory.CreateDirectory(Path.GetDirectoryName(target))
            File.Copy(f, target, True)
        Next
    End Sub

    ''' <summary>Starts the main window once, on the UI thread.</summary>
    Public Shared Sub Start()
        If _thread IsNot Nothing Then Return
        Install()
        Dim ready As New ManualResetEvent(False)
        _thread = New Thread(Sub()
                                 _invoker = New Control()
                                 _invoker.CreateControl()
                                 Dim timer As New System.Windows.Forms.Timer With {.Interval = 100}
                                 AddHandler timer.Tick, AddressOf AnswerDialogs
                                 timer.Start()
                                 MainForm = New frm_Start()
                                 MainForm.Show()
                                 _loaded = True
                                 ready.Set()
                                 Application.Run()
                             End Sub)
        _thread.SetApartmentState(ApartmentState.STA)
        _thread.IsBackground = True
        _thread.Start()
        ready.WaitOne()
        ' The test host's folder holds no SyveVel.ini, so start-up has just said so; that box is not a test's.
        Messages.Clear()
    End Sub

    ''' <summary>
    ''' Runs a step of a test on the UI thread and waits for it. Finalizers run first, while the UI thread
    ''' waits, as libgdiplus frees fonts unsafely when they run beside its work. A step that fails or
    ''' hangs drops the answers still queued and has its dialogs closed, so the next test starts clean.
    ''' </summary>
    Public Shared Sub Run(work As Action)
        Start()
        If Not _invoker.InvokeRequired Then
            work()
            Return
        End If
        Dim failure As Exception = Nothing
        Dim done = _invoker.BeginInvoke(Sub()
                                            Try
                                                GC.Collect()
                                                GC.WaitForPendingFinalizers()
                                                work()
                                            Catch ex As Exception
                                                failure = ex
                                            End Try
                                        End Sub)
        Dim finished = done.AsyncWaitHandle.WaitOne(TimeSpan.FromMinutes(2))
        If finished AndAlso failure Is Nothing Then Return
        Dim open = String.Join(", ", Application.OpenForms.Cast(Of Form).Select(Function(x) x.GetType().Name & If(x.Modal, " modal", "") & If(x.Visible, " shown", "")))
        SyncLock _answers
            _answers.Clear()
        End SyncLock
        For i = 1 To 20
            If done.AsyncWaitHandle.WaitOne(500) Then Exit For
            _invoker.BeginInvoke(Sub()
                                     For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal).ToList()
                                         CloseDialog(f)
                                     Next
                                 End Sub)
        Next
        If Not finished Then Throw New TimeoutException("The step did not finish within two minutes. Open: " & open & " Dialogs seen: " & String.Join(" | ", Messages))
        Throw New Exception(failure.Message, failure)
    End Sub

    ''' <summary>The text of a PDF the program wrote, through pdftotext (with options such as -layout).</summary>
    Public Shared Function PdfText(file As String, Optional options As String = "") As String
        Dim psi As New ProcessStartInfo("pdftotext", options & """" & file.Replace("\", "/") & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using p = Process.Start(psi)
            Dim text = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return text
        End Using
    End Function

    ''' <summary>Closes the open competition from the File menu, which enables its items as it drops down.</summary>
    Public Shared Sub CloseCompetition()
        Run(Sub()
                MainForm.M0.ShowDropDown()
                MainForm.M0.HideDropDown()
                MainForm.tsmi_FileCloseComp.PerformClick()
            End Sub)
    End Sub

    ''' <summary>
    ''' The next modal dialog that opens is given to this action; dialogs with no answer queued are closed.
    ''' The action runs inside a timer tick, which Mono does not fire again until it returns: an action that
    ''' opens another modal dialog must do so through f.BeginInvoke.
    ''' </summary>
    Public Shared Sub Answer(action As Action(Of Form))
        SyncLock _answers
            _answers.Enqueue(action)
        End SyncLock
    End Sub

    Private Shared Sub AnswerDialogs(sender As Object, e As EventArgs)
        ' Mono reuses some dialog forms (file dialogs), so a hidden one may be answered again.
        _seen.RemoveWhere(Function(x) Not x.Visible)
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If Not f.Modal OrElse _seen.Contains(f) Then Continue For
            _seen.Add(f)
            Dim boxText = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            Messages.Add(f.Text & ": " & If(boxText IsNot Nothing, CStr(boxText.GetValue(f)) & " ", "") & String.Join(" ", f.Controls.Cast(Of Control).Select(Function(c) c.Text)))
            Dim action As Action(Of Form) = Nothing
            ' Start-up's own boxes don't take the answers queued for a test.
            SyncLock _answers
                If _loaded AndAlso _answers.Count > 0 Then action = _answers.Dequeue()
            End SyncLock
            If action IsNot Nothing Then action(f) Else CloseDialog(f)
        Next
    End Sub

    ''' <summary>A box that a worker thread shows is closed on its own thread, without waiting for it.</summary>
    Private Shared Sub CloseDialog(f As Form)
        If f.InvokeRequired Then f.BeginInvoke(New MethodInvoker(AddressOf f.Close)) Else f.Close()
    End Sub
End Class
