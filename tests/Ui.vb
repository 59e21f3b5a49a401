Imports System.Collections.Concurrent
Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports Alert_for_J_cluster2000

''' <summary>
''' Runs every test body on one UI thread, where the program's default form instances (My.Forms)
''' live, and starts each test from a fresh program: no settings.ini, empty alert lists.
''' </summary>
Friend Module Ui
    Private ReadOnly work As New BlockingCollection(Of Action)
    ' An exception the program leaves unhandled on the UI thread fails the test (instead of the
    ' exception dialog holding the thread).
    Private unhandled As Exception
    Private ReadOnly uiThread As Thread = StartThread()

    Private Function StartThread() As Thread
        ' Under the test host Application.StartupPath is the host's folder, not this one: the files
        ' the program opens there (html, sound) are put beside it.
        For Each folder As String In {"html", "sound"}
            Directory.CreateDirectory(Path.Combine(Application.StartupPath, folder))
            For Each source As String In Directory.GetFiles(folder)
                File.Copy(source, Path.Combine(Application.StartupPath, source), True)
            Next
        Next
        Dim t As New Thread(Sub()
                                AddHandler Application.ThreadException, Sub(sender, e) unhandled = If(unhandled, e.Exception)
                                For Each item As Action In work.GetConsumingEnumerable()
                                    item()
                                Next
                            End Sub)
        t.IsBackground = True
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        Return t
    End Function

    Public Sub Run(body As Action)
        Dim failure As Exception = Nothing
        Using done As New ManualResetEventSlim()
            work.Add(Sub()
                         Try
                             unhandled = Nothing
                             body()
                             If unhandled IsNot Nothing Then Throw unhandled
                         Catch ex As Exception
                             failure = If(unhandled, ex)
                         Finally
                             done.Set()
                         End Try
                     End Sub)
            done.Wait()
        End Using
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    ''' <summary>Disposes the program's forms and files and shows a new main window.</summary>
    Public Function StartProgram(Optional keepFiles As Boolean = False) As FormMain
        Global.Alert_for_J_cluster2000.My.MyProject.Forms.FormMain = Nothing
        Global.Alert_for_J_cluster2000.My.MyProject.Forms.DialogSettings = Nothing
        Global.Alert_for_J_cluster2000.My.MyProject.Forms.FormMini = Nothing
        If Not keepFiles Then
            File.Delete(Path.Combine(Application.StartupPath, "settings.ini"))
            ' The empty list as the program ships it.
            For Each name As String In {"alert_list.csv", "alert_list_sp.csv"}
                File.Copy("empty_alert_list.csv", name, True)
            Next
        End If
        Dim form As FormMain = Global.Alert_for_J_cluster2000.My.MyProject.Forms.FormMain
        form.Show()
        Pump(0.2)
        Return form
    End Function

    Public Function WaitFor(condition As Func(Of Boolean), seconds As Double) As Boolean
        Dim deadline As DateTime = DateTime.Now.AddSeconds(seconds)
        While Not condition() AndAlso DateTime.Now < deadline AndAlso unhandled Is Nothing
            Application.DoEvents()
            Thread.Sleep(10)
        End While
        Return condition()
    End Function

    Public Sub Pump(seconds As Double)
        WaitFor(Function() False, seconds)
    End Sub

    ''' <summary>
    ''' Runs an action that shows message boxes, answers each with the given result and returns
    ''' their texts (caption: message, one a line), or Nothing when no box came.
    ''' </summary>
    Public Function AnswerMessageBox(action As Action, Optional answer As DialogResult = DialogResult.OK) As String
        Dim seen As String = Nothing
        Using watcher As New System.Windows.Forms.Timer() With {.Interval = 50}
            AddHandler watcher.Tick, Sub()
                                         For Each open As Form In Application.OpenForms.Cast(Of Form).ToList()
                                             Dim message As FieldInfo = open.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
                                             If message IsNot Nothing AndAlso open.Visible Then
                                                 seen &= If(seen Is Nothing, "", vbLf) & open.Text & ": " & CStr(message.GetValue(open))
                                                 open.DialogResult = answer
                                             End If
                                         Next
                                     End Sub
            watcher.Start()
            action()
            Pump(0.2)
        End Using
        Return seen
    End Function

    ''' <summary>Runs an action that shows a modal form, inspects the form and closes it.</summary>
    Public Sub WhileModal(action As Action, isIt As Func(Of Form, Boolean), inspect As Action(Of Form))
        Using watcher As New System.Windows.Forms.Timer() With {.Interval = 50}
            AddHandler watcher.Tick, Sub()
                                         For Each open As Form In Application.OpenForms.Cast(Of Form).ToList()
                                             If open.Visible AndAlso isIt(open) Then
                                                 watcher.Stop()
                                                 inspect(open)
                                                 open.Close()
                                             End If
                                         Next
                                     End Sub
            watcher.Start()
            action()
        End Using
    End Sub

    ''' <summary>Raises a control's protected On... event method, as the user's mouse would.</summary>
    Public Sub Raise(target As Control, method As String, e As EventArgs)
        target.GetType().GetMethod(method, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(target, {e})
    End Sub
End Module
