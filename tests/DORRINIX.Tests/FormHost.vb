Imports System.Threading

''' <summary>
''' Starts the program as its entry point does (the application framework, whose main form is the
''' default instance Main) on one UI thread that all tests share, and runs test code on it.
''' </summary>
Public Module FormHost
    Private uiThread As Thread
    Private ReadOnly started As New ManualResetEvent(False)
    Private runningForm As DORRINIX.Main

    ''' <summary>The running main form. Default instances are kept per thread, so it is taken on the UI thread.</summary>
    Public ReadOnly Property MainForm As DORRINIX.Main
        Get
            Start()
            Return runningForm
        End Get
    End Property

    Private Sub Start()
        SyncLock started
            If uiThread IsNot Nothing Then Return
            ' The engine is found in the current folder, so tests run from the program's own folder.
            Dim programFolder As String = AppDomain.CurrentDomain.BaseDirectory
            Environment.CurrentDirectory = programFolder
            ' Under the test host the program's startup folder is the host's, so the files the
            ' program keeps beside itself are put there, and the settings saved last are dropped.
            For Each name In {"iniParamsDefault.txt", "UserGuide.txt", "me2gfP4_1345c4.exe"}
                If File.Exists(Path.Combine(programFolder, name)) Then File.Copy(Path.Combine(programFolder, name), Path.Combine(Application.StartupPath, name), True)
            Next
            File.Delete(Path.Combine(Application.StartupPath, "DORRINIX.cfg"))
            uiThread = New Thread(Sub()
                                      AddHandler Application.Idle, Sub()
                                                                       runningForm = DORRINIX.My.MyProject.Forms.Main
                                                                       started.Set()
                                                                   End Sub
                                      Dim app As New DORRINIX.My.MyApplication()
                                      app.Run(New String() {})
                                  End Sub)
            uiThread.IsBackground = True
            uiThread.SetApartmentState(ApartmentState.STA)
            uiThread.Start()
            Assert.True(started.WaitOne(60000), "the main form did not start")
        End SyncLock
    End Sub

    ''' <summary>Runs action on the UI thread; a dialog left open fails the test instead of hanging it.</summary>
    Public Sub OnUI(action As Action, Optional timeoutSeconds As Integer = 120)
        Dim form = MainForm
        Dim failure As Exception = Nothing
        Dim done As New ManualResetEvent(False)
        form.BeginInvoke(Sub()
                             Try
                                 action()
                             Catch ex As Exception
                                 failure = ex
                             End Try
                             done.Set()
                         End Sub)
        Assert.True(done.WaitOne(timeoutSeconds * 1000), "the UI action did not finish (a dialog may be open)")
        If failure IsNot Nothing Then Throw New Exception("UI action failed", failure)
    End Sub

    ''' <summary>Reads a private field of the main form.</summary>
    Public Function Field(name As String) As Object
        Return GetType(DORRINIX.Main).GetField(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(MainForm)
    End Function

    ''' <summary>Presses Enter in a text box, as the user does after typing a path.</summary>
    Public Sub PressEnter(handlerName As String)
        GetType(DORRINIX.Main).GetMethod(handlerName, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(MainForm, {MainForm, New KeyEventArgs(Keys.Enter)})
    End Sub

    ''' <summary>
    ''' Raises a button's Click as a mouse click does. PerformClick does nothing under Mono once the
    ''' button's tab page was removed and inserted again, as an earlier test's data load does.
    ''' </summary>
    Public Sub Click(button As ButtonBase)
        GetType(ButtonBase).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(button, {EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' Runs action while a timer, which ticks in the program's own message loops, calls onTick and
    ''' closes every message box that opens; returns the texts of the messages shown.
    ''' </summary>
    Public Function WithMessages(action As Action, Optional onTick As Action = Nothing) As List(Of String)
        Dim messages As New List(Of String)
        Dim ticker As New Windows.Forms.Timer With {.Interval = 1000}
        AddHandler ticker.Tick, Sub()
                                    If onTick IsNot Nothing Then onTick()
                                    For Each box In Application.OpenForms.Cast(Of Form)().Where(Function(o) o.GetType().Name = "MessageBoxForm").ToList()
                                        messages.Add(CStr(box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(box)))
                                        box.Close()
                                    Next
                                End Sub
        ticker.Start()
        Try
            action()
        Finally
            ticker.Stop()
        End Try
        Return messages
    End Function

    ''' <summary>The data of three known factors (data\base).</summary>
    Public ReadOnly BaseData As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "data", "base"))

    ''' <summary>
    ''' Loads data\base with the Enter key and makes base runs of three factors with the Run button,
    ''' writing into a new output folder, which it returns. Runs on the UI thread.
    ''' </summary>
    Public Function RunBaseRuns(runs As Integer, qualifier As String) As String
        Dim outFolder As String = PrepareBaseRuns(runs, qualifier)
        Click(MainForm.btnStartBaseRuns)
        Assert.True(DORRINIX.Module1.haveBaseResults)
        Return outFolder
    End Function

    ''' <summary>Loads data\base and fills the base-run boxes as RunBaseRuns does, without pressing Run.</summary>
    Public Function PrepareBaseRuns(runs As Integer, qualifier As String) As String
        Dim f = MainForm
        Dim outFolder As String = Path.Combine(Path.GetTempPath(), qualifier & Guid.NewGuid().ToString("N"))
        f.tcMain.SelectedTab = f.tpgInputData
        f.txtConcData.Text = Path.Combine(BaseData, "conc.csv")
        PressEnter("txtConcData_KeyUp")
        f.txtUncData.Text = Path.Combine(BaseData, "unc.csv")
        PressEnter("txtUncData_KeyUp")
        f.txtOutputFolder.Text = outFolder
        f.txtOutputFileQualifier.Text = qualifier
        ' Later runs of a test write into the same new folder; no overwrite question may stop them.
        f.chkOverwriteWarning.Checked = False
        f.txtNumBaseRuns.Text = runs.ToString
        f.txtNumBaseFactors.Text = "3"
        f.tcMain.SelectedTab = f.tpgModelExecution
        f.tcModelExecution.SelectedTab = f.tpgBaseModelRuns
        Return outFolder
    End Function
End Module
