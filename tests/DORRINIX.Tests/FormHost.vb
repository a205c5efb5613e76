Imports System.Threading

''' <summary>
''' Starts the program as its entry point does (the application framework, whose main form is the
''' default instance Main) on one UI thread that all tests share, and runs test code on it.
''' </summary>
Public Module FormHost
    Private uiThread As Thread
    Private ReadOnly started As New ManualResetEvent(False)

    Public ReadOnly Property MainForm As DORRINIX.Main
        Get
            Start()
            Return DORRINIX.My.MyProject.Forms.Main
        End Get
    End Property

    Private Sub Start()
        SyncLock started
            If uiThread IsNot Nothing Then Return
            ' The engine is found in the current folder, so tests run from the program's own folder.
            Environment.CurrentDirectory = AppDomain.CurrentDomain.BaseDirectory
            uiThread = New Thread(Sub()
                                      AddHandler Application.Idle, Sub() started.Set()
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
    Public Sub OnUI(action As Action, Optional timeoutSeconds As Integer = 300)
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
End Module
