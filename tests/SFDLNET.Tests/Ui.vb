Imports System.IO
Imports System.Threading

''' <summary>
''' Runs the tests on one thread of their own, where the program's default forms (frm_main and the
''' dialogs) live, and closes the dialogs that open there after handing them to OnDialog.
''' </summary>
Friend Module Ui

    ''' <summary>Captions of the dialogs that were opened, in order.</summary>
    Friend Dialogs As New List(Of String)
    ''' <summary>Gets each dialog once, before it is closed; it may fill it in and close it.</summary>
    Friend OnDialog As Action(Of Form)
    Private _seen As New HashSet(Of Form)

    Private ReadOnly _work As New Concurrent.BlockingCollection(Of Action)
    Private ReadOnly _thread As Thread = StartThread()

    ''' <summary>
    ''' One thread for all tests, as in the program: Mono ties the Windows Forms synchronization
    ''' context to the first thread that uses it.
    ''' </summary>
    Private Function StartThread() As Thread
        Dim _ui As New Thread(Sub()
                                  SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
                                  For Each _action As Action In _work.GetConsumingEnumerable()
                                      _action()
                                  Next
                              End Sub) With {.IsBackground = True}
        _ui.SetApartmentState(ApartmentState.STA)
        _ui.Start()
        Return _ui
    End Function

    Friend Sub Run(ByVal body As Action)
        Dim failure As Exception = Nothing
        Dialogs.Clear()
        Using _done As New ManualResetEventSlim()
            _work.Add(Sub()
                          Dim timer As Windows.Forms.Timer = Nothing
                          Try
                              timer = New Windows.Forms.Timer With {.Interval = 100}
                              AddHandler timer.Tick, AddressOf AnswerDialogs
                              timer.Start()
                              body()
                          Catch ex As Exception
                              failure = ex
                          Finally
                              ' Lets a row's retries that are still unwinding report to a live window.
                              WaitFor(Function() False, 1)
                              If timer IsNot Nothing Then timer.Dispose()
                              For Each _form As Form In Application.OpenForms.Cast(Of Form)().ToArray()
                                  _form.Dispose()
                              Next
                              _done.Set()
                          End Try
                      End Sub)
            _done.Wait()
        End Using
        OnDialog = Nothing
        _seen.Clear()
        File.Delete(New Tools().GetSettingsFilePath)
        If failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    Private Sub AnswerDialogs(ByVal sender As Object, ByVal e As EventArgs)
        For Each _form As Form In Application.OpenForms.Cast(Of Form)().ToArray()
            If _form.Modal AndAlso _seen.Add(_form) Then
                Dialogs.Add(_form.Text)
                ' Answered from the message queue, so that a dialog it opens in turn is answered too.
                _form.BeginInvoke(Sub()
                                      Try
                                          If OnDialog IsNot Nothing Then OnDialog(_form)
                                      Finally
                                          If Not _form.IsDisposed AndAlso _form.Visible Then _form.Close()
                                      End Try
                                  End Sub)
            End If
        Next
    End Sub

    ''' <summary>Writes settings.xml where the program reads it, then shows the main window.</summary>
    Friend Function ShowMain(ByVal _settings As Settings) As frm_main
        Call New Tools().XMLSerialize(_settings, New Tools().GetSettingsFilePath)
        Dim _main As frm_main = Global.SFDL.NET.My.MyProject.Forms.frm_main
        _main.Show()
        ' The test host's own arguments reach frm_main_Load as a container path.
        WaitFor(Function() Dialogs.Count > 0, 5)
        Dialogs.Clear()
        Return _main
    End Function

    Friend Function Rows(ByVal _main As frm_main) As ctrFTPClient()
        Return _main.MainLayoutPanel.Controls.OfType(Of ctrFTPClient)().ToArray()
    End Function

    ''' <summary>Keeps the message loop going until the condition holds or the time is up.</summary>
    Friend Function WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Integer = 60) As Boolean
        Dim _until As Date = Date.Now.AddSeconds(seconds)
        Do
            Application.DoEvents()
            If condition() Then Return True
            Thread.Sleep(20)
        Loop While Date.Now < _until
        Return False
    End Function

End Module
