Imports System.Collections.Concurrent
Imports System.Reflection
Imports System.Runtime.ExceptionServices
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs each test's body on one UI thread, and answers the modal dialogs that the body opens from
''' a timer on that thread, in the order the body queued the answers. A dialog with no answer left
''' is cancelled.
''' </summary>
Public Class Ui

    Private Shared ReadOnly Work As New BlockingCollection(Of Action)
    Private Shared UiThread As Thread
    Private Shared ReadOnly Answers As New Queue(Of Action(Of Form))
    Private Shared ReadOnly Handled As New HashSet(Of Form)
    Private Shared AnswerError As Exception

    ''' <summary>
    ''' The text of every dialog answered so far in this test: a message box's message, or
    ''' another dialog's title.
    ''' </summary>
    Public Shared ReadOnly Seen As New List(Of String)

    Public Shared Sub Answer(ParamArray Results() As DialogResult)
        For Each Result As DialogResult In Results
            Answers.Enqueue(Sub(Dialog) Dialog.DialogResult = Result)
        Next
    End Sub

    Public Shared Sub Answer(ByVal Handler As Action(Of Form))
        Answers.Enqueue(Handler)
    End Sub

    ''' <summary>
    ''' What the program does when it is idle, as between two clicks of the user.
    ''' </summary>
    Public Shared Sub Idle()
        Application.DoEvents()
        My.MyApplication.EnableDialogOwners(Nothing, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' A key pressed in the control, as the control raises it.
    ''' </summary>
    Public Shared Sub PressKey(ByVal Target As Control, ByVal Key As Keys)
        GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Target, New Object() {New KeyEventArgs(Key)})
    End Sub

    ''' <summary>
    ''' A new empty application-data folder (so a new base path) and the Desktop folder that
    ''' SendMail changes to.
    ''' </summary>
    Public Shared Function NewBase() As String
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Path.Combine(Path.GetTempPath(), "atena-" & Guid.NewGuid.ToString("N")))
        Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory))
        Return WelratorFunc.GetBasePath()
    End Function

    ''' <summary>
    ''' Shows the main window as the program does, answering its start-up question when a recent
    ''' file exists.
    ''' </summary>
    Public Shared Function ShowMain(ParamArray StartAnswers() As DialogResult) As MainForm
        Answer(StartAnswers)
        Dim Main As New MainForm
        Main.Show()
        Application.DoEvents()
        Return Main
    End Function

    Public Shared Sub Run(ByVal Body As Action)
        If UiThread Is Nothing Then
            UiThread = New Thread(AddressOf PumpLoop)
            UiThread.SetApartmentState(ApartmentState.STA)
            UiThread.IsBackground = True
            UiThread.Start()
        End If

        Dim Done As New ManualResetEventSlim
        Dim Failure As Exception = Nothing
        Work.Add(Sub()
                     Try
                         Answers.Clear()
                         Seen.Clear()
                         AnswerError = Nothing
                         Body()
                         If AnswerError IsNot Nothing Then
                             Failure = AnswerError
                         End If
                     Catch ex As Exception
                         Failure = If(AnswerError, ex)
                     Finally
                         For Each Open As Form In Application.OpenForms.Cast(Of Form).ToList
                             Open.Dispose()
                         Next
                         Done.Set()
                     End Try
                 End Sub)
        If Not Done.Wait(TimeSpan.FromMinutes(2)) Then
            Throw New TimeoutException("the test's dialogs were not answered")
        End If
        If Failure IsNot Nothing Then
            ExceptionDispatchInfo.Capture(Failure).Throw()
        End If
    End Sub

    Private Shared Sub PumpLoop()
        Dim Timer As New System.Windows.Forms.Timer With {.Interval = 100}
        AddHandler Timer.Tick, AddressOf AnswerDialog
        Timer.Start()
        ' As the program's start does.
        AddHandler Application.Idle, AddressOf My.MyApplication.EnableDialogOwners
        Do
            Dim Item As Action = Nothing
            If Work.TryTake(Item, 20) Then
                Item()
            Else
                Application.DoEvents()
            End If
        Loop
    End Sub

    Private Shared Sub AnswerDialog(ByVal sender As Object, ByVal e As EventArgs)
        For Each Dialog As Form In Application.OpenForms.Cast(Of Form).ToList
            If Not Dialog.Modal OrElse Not Dialog.Visible OrElse Handled.Contains(Dialog) Then
                Continue For
            End If
            Handled.Add(Dialog)
            Dim MessageField As FieldInfo = Dialog.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
            Seen.Add(If(MessageField Is Nothing, Dialog.Text, CStr(MessageField.GetValue(Dialog))))
            ' Answered after this tick returns, so that a dialog the answer opens gets its own tick.
            Dim Handler As Action(Of Form) = If(Answers.Count = 0, Sub(Unexpected) Unexpected.DialogResult = DialogResult.Cancel, Answers.Dequeue())
            Dialog.BeginInvoke(New MethodInvoker(Sub()
                                                     Try
                                                         Handler(Dialog)
                                                     Catch ex As Exception
                                                         AnswerError = ex
                                                         Dialog.DialogResult = DialogResult.Cancel
                                                     End Try
                                                 End Sub))
            Exit For
        Next
    End Sub

End Class
