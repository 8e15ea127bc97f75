Imports System.Reflection
Imports System.Threading

''' <summary>
''' Test helper: starts EvraFen the way a user does (its entry point, My.MyApplication, on a UI
''' thread of its own) and lets tests call into the running frmMain on that thread. Modal dialogs
''' that a call opens are answered, in order, by the handlers a test queues with Answer.
''' </summary>
Public NotInheritable Class Program
    Private Shared mThread As Thread
    Private Shared mMain As EvraFen.frmMain
    Private Shared ReadOnly mAnswers As New Queue(Of Action(Of Form))
    Private Shared ReadOnly mSeen As New List(Of Form)
    Private Shared WithEvents mTimer As System.Windows.Forms.Timer

    ''' <summary>Texts of the message boxes answered so far (caption and message).</summary>
    Public Shared ReadOnly Messages As New List(Of String)

    ''' <summary>frmMain's caption and traffic-light text as the start left them, before any test ran.</summary>
    Public Shared StartTitle, StartTrafficLight As String

    Public Shared ReadOnly Property Main() As EvraFen.frmMain
        Get
            Start()
            Return mMain
        End Get
    End Property

    Public Shared Sub Start()
        If mThread IsNot Nothing Then Return
        ' frmMain_Load takes an existing file named in the command line for a message; the runner's
        ' own arguments name the test assembly, so the program starts in a folder where it is not.
        Environment.CurrentDirectory = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "evrafen-tests-" & Guid.NewGuid().ToString("N"))).FullName
        mThread = New Thread(Sub() GetType(EvraFen.frmMain).Assembly.EntryPoint.Invoke(Nothing, New Object() {New String() {}}))
        mThread.SetApartmentState(ApartmentState.STA)
        mThread.IsBackground = True
        mThread.Start()
        Dim until As Date = Now.AddSeconds(120)
        ' The splash screen closes once frmMain's Load has ended.
        Dim forms() As Form
        Do
            Thread.Sleep(200)
            forms = Application.OpenForms.Cast(Of Form).ToArray()
            If Now > until Then Throw New TimeoutException("frmMain did not open")
        Loop Until forms.Any(Function(f) TypeOf f Is EvraFen.frmMain AndAlso f.Visible) AndAlso Not forms.Any(Function(f) TypeOf f Is EvraFen.SplashScreen)
        mMain = forms.OfType(Of EvraFen.frmMain).First()
        mMain.Invoke(New MethodInvoker(Sub()
                                           StartTitle = mMain.Text
                                           StartTrafficLight = mMain.butTrafficLight.Text
                                           mTimer = New System.Windows.Forms.Timer()
                                           mTimer.Interval = 100
                                           mTimer.Start()
                                       End Sub))
    End Sub

    ''' <summary>Queues a handler for the next modal dialog that opens.</summary>
    Public Shared Sub Answer(ByVal handler As Action(Of Form))
        SyncLock mAnswers
            mAnswers.Enqueue(handler)
        End SyncLock
    End Sub

    ''' <summary>Queues a plain answer (Yes, No, OK...) for the next modal dialog.</summary>
    Public Shared Sub Answer(ByVal result As DialogResult)
        Answer(Sub(f) f.DialogResult = result)
    End Sub

    Private Shared Sub mTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles mTimer.Tick
        mSeen.RemoveAll(Function(f) f.IsDisposed OrElse Not f.Visible)
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
            If f.Modal AndAlso f.Visible AndAlso Not mSeen.Contains(f) Then
                Dim handler As Action(Of Form) = Nothing
                SyncLock mAnswers
                    If mAnswers.Count > 0 Then handler = mAnswers.Dequeue()
                End SyncLock
                If handler Is Nothing Then Return
                mSeen.Add(f)
                Messages.Add(DialogText(f))
                handler(f)
            End If
        Next
    End Sub

    ''' <summary>The caption and, for a message box, its message.</summary>
    Public Shared Function DialogText(ByVal f As Form) As String
        Dim text As String = f.Text
        For Each fi As FieldInfo In f.GetType().GetFields(BindingFlags.Instance Or BindingFlags.NonPublic)
            If fi.FieldType Is GetType(String) AndAlso fi.DeclaringType Is f.GetType() Then text &= " | " & CStr(fi.GetValue(f))
        Next
        Return text
    End Function

    ''' <summary>Runs code on the UI thread and waits for it, while queued answers close its dialogs.</summary>
    Public Shared Function UI(Of T)(ByVal fn As Func(Of T), Optional ByVal seconds As Integer = 60) As T
        Dim result As IAsyncResult = Main.BeginInvoke(fn)
        If Not result.AsyncWaitHandle.WaitOne(seconds * 1000) Then
            Throw New TimeoutException("The UI call did not end; open forms: " & String.Join(", ", Application.OpenForms.Cast(Of Form).Select(Function(f) DialogText(f))))
        End If
        Return DirectCast(Main.EndInvoke(result), T)
    End Function

    Public Shared Sub UI(ByVal action As Action, Optional ByVal seconds As Integer = 60)
        UI(Function()
               action()
               Return True
           End Function, seconds)
    End Sub

    ''' <summary>Calls one of frmMain's own (private) methods on the UI thread.</summary>
    Public Shared Function CallMain(ByVal name As String, ParamArray args() As Object) As Object
        Dim m As MethodInfo = GetType(EvraFen.frmMain).GetMethods(BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic).First(Function(x) x.Name = name AndAlso x.GetParameters().Length = args.Length)
        Return UI(Function()
                      Try
                          Return m.Invoke(Main, args)
                      Catch ex As TargetInvocationException
                          Throw ex.InnerException
                      End Try
                  End Function)
    End Function

    ''' <summary>What the ACE Client stand-in of a computer (ws002, ws003) has logged so far.</summary>
    Public Shared Function Received(ByVal computer As String) As String
        Dim log As String = Path.Combine(Environment.GetEnvironmentVariable("EVRAFEN_RUN_DIR"), computer, "received.log")
        Return If(File.Exists(log), File.ReadAllText(log), "")
    End Function

    ''' <summary>Waits until the condition, read on the UI thread, holds.</summary>
    Public Shared Function WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Integer = 60) As Boolean
        Dim until As Date = Now.AddSeconds(seconds)
        Do
            If UI(condition) Then Return True
            Thread.Sleep(200)
        Loop While Now < until
        Return False
    End Function
End Class
