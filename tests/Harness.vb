Imports System.Net
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts Firefly as My.MyApplication does, on a thread of its own, with the command line a
''' user would type, settings in a scratch registry and pages served on 127.0.0.1.
''' </summary>
Public Class Harness
    Implements IDisposable
    Public Shared ReadOnly Folder As String = IO.Path.GetDirectoryName(GetType(Form1).Assembly.Location)
    Public Shared ReadOnly Pages As New Dictionary(Of String, Byte())
    Public Shared ReadOnly Hits As New Dictionary(Of String, Integer)
    Public Shared Site As String
    Shared Listener As HttpListener
    ''' <summary>
    ''' Every run of the program uses this one thread: Mono's WinForms posts asynchronous work
    ''' (WebClient, PictureBox) to the thread that first made a synchronization context.
    ''' </summary>
    Shared ReadOnly Runs As New Concurrent.BlockingCollection(Of Action)
    Public Form As Form1
    Dim Ended As New ManualResetEvent(False)

    <DllImport("__Internal")>
    Shared Function mono_runtime_set_main_args(ByVal argc As Integer, <MarshalAs(UnmanagedType.LPArray, ArraySubType:=UnmanagedType.LPStr)> ByVal argv As String()) As Integer
    End Function

    Shared Sub New()
        Environment.SetEnvironmentVariable("MONO_BROWSER_ENGINE", "webkit")
        ' Mono keeps a user's settings under ~/.mono/registry: the tests keep theirs in a scratch folder.
        GetType(Object).Assembly.GetType("Microsoft.Win32.KeyHandler").GetField("user_store", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, IO.Path.Combine(Folder, "registry"))
        Listener = New HttpListener
        Dim Port As Integer = New Random().Next(20000, 60000)
        Site = "http://127.0.0.1:" & Port & "/"
        Listener.Prefixes.Add(Site)
        Listener.Start()
        Dim Server As New Thread(AddressOf Serve)
        Server.IsBackground = True
        Server.Start()
        Dim UiThread As New Thread(Sub()
                                       For Each Run As Action In Runs.GetConsumingEnumerable()
                                           Run()
                                       Next
                                   End Sub)
        UiThread.IsBackground = True
        UiThread.SetApartmentState(ApartmentState.STA)
        UiThread.Start()
    End Sub

    Shared Sub Serve()
        Do
            Dim Context As HttpListenerContext = Listener.GetContext()
            Dim Body As Byte() = Nothing
            If Context.Request.Url.AbsolutePath = "/slow.html" Then Thread.Sleep(5000)
            SyncLock Pages
                Hits(Context.Request.Url.AbsolutePath) = If(Hits.ContainsKey(Context.Request.Url.AbsolutePath), Hits(Context.Request.Url.AbsolutePath), 0) + 1
                If Not Pages.TryGetValue(Context.Request.Url.AbsolutePath, Body) Then Context.Response.StatusCode = 404 : Body = Text.Encoding.UTF8.GetBytes("<html><head><title>Not Found</title></head></html>")
            End SyncLock
            Context.Response.OutputStream.Write(Body, 0, Body.Length)
            Context.Response.Close()
        Loop
    End Sub

    ''' <summary>Serves a page with the given title at path and gives back its URL.</summary>
    Public Shared Function Page(ByVal path As String, ByVal title As String) As String
        Return Serve(path, Text.Encoding.UTF8.GetBytes("<html><head><title>" & title & "</title></head><body>" & title & "</body></html>"))
    End Function

    ''' <summary>Serves data at path and gives back its URL.</summary>
    Public Shared Function Serve(ByVal path As String, ByVal data As Byte()) As String
        SyncLock Pages
            Pages(path) = data
        End SyncLock
        Return Site & path.TrimStart("/"c)
    End Function

    ''' <summary>Raises a control's own protected event method, as a click or key press does.</summary>
    Public Shared Sub Raise(ByVal target As Object, ByVal name As String, ByVal e As EventArgs)
        target.GetType.GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, New Object() {e})
    End Sub

    ''' <summary>
    ''' Raises an event that opens a message box, without waiting for it, and answers the box with
    ''' the button named answer.
    ''' </summary>
    Public Sub Answer(ByVal target As Object, ByVal name As String, ByVal e As EventArgs, ByVal answer As String)
        Form.BeginInvoke(Sub() Raise(target, name, e))
        Dim Box As Button = Nothing
        WaitFor(Function()
                    For Each Open As Form In Application.OpenForms
                        For Each Choice As Control In Open.Controls
                            If TypeOf Choice Is Button AndAlso Choice.Text.Replace("&", "") = answer AndAlso Open.Visible Then Box = Choice
                        Next
                    Next
                    Return Box IsNot Nothing
                End Function)
        Ui(Sub() Box.PerformClick())
        Settle(500)
    End Sub

    Public Shared Sub Press(ByVal target As Control, ByVal key As Keys)
        Raise(target, "OnKeyDown", New KeyEventArgs(key))
        Raise(target, "OnKeyUp", New KeyEventArgs(key))
    End Sub

    ''' <summary>Forgets the saved settings, history and bookmarks, as on a first run.</summary>
    Public Shared Sub FirstRun()
        If GetAllSettings("Firefly", "settings") IsNot Nothing Then DeleteSetting("Firefly")
        For Each Name As String In {"fireflyhist.ini", "bookmarks.ini"}
            IO.File.Delete(IO.Path.Combine(Folder, Name))
        Next
        For Each Name As String In IO.Directory.GetFiles(Folder, "*.bmp")
            IO.File.Delete(Name)
        Next
    End Sub

    Public Sub New(ByVal ParamArray args As String())
        Dim Argv As New List(Of String)
        Argv.Add(IO.Path.Combine(Folder, "Firefly.exe"))
        Argv.AddRange(args)
        mono_runtime_set_main_args(Argv.Count, Argv.ToArray)
        Runs.Add(Sub()
                     Try
                         Call New Program(Me).Run(args)
                     Finally
                         ' A new run starts with new windows, as a new process would.
                         My.MyProject.Forms.m_BookmarkWin = Nothing
                         My.MyProject.Forms.m_Notify = Nothing
                         Ended.Set()
                     End Try
                 End Sub)
        ' The first start in a process can be slow (WinForms and fonts set themselves up).
        Dim Until As Date = Now.AddSeconds(300)
        Do While Form Is Nothing And Now < Until
            Thread.Sleep(100)
        Loop
        WaitFor(Function() Form.IsHandleCreated AndAlso Form.Timer1.Enabled, 120)
        Settle()
        WaitFor(Function() Form.SiteIcon1.Image IsNot Nothing)
    End Sub

    ''' <summary>My.MyApplication as it is, telling the harness which main window it made.</summary>
    Private Class Program
        Inherits My.MyApplication
        Dim Owner As Harness

        Public Sub New(ByVal owner As Harness)
            Me.Owner = owner
        End Sub

        Protected Overrides Sub OnCreateMainForm()
            MyBase.OnCreateMainForm()
            Owner.Form = MainForm
        End Sub
    End Class

    ''' <summary>Runs work on Firefly's UI thread.</summary>
    Public Function Ui(Of T)(ByVal work As Func(Of T)) As T
        Return Form.Invoke(work)
    End Function

    Public Sub Ui(ByVal work As Action)
        Form.Invoke(work)
    End Sub

    Public Function WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Integer = 15) As Boolean
        Dim Until As Date = Now.AddSeconds(seconds)
        Do Until Now > Until
            If Form IsNot Nothing AndAlso Form.IsHandleCreated AndAlso Ui(condition) Then Return True
            Thread.Sleep(100)
        Loop
        Return False
    End Function

    ''' <summary>Lets pending loads, icon look-ups and timers run.</summary>
    Public Sub Settle(Optional ByVal milliseconds As Integer = 1500)
        Thread.Sleep(milliseconds)
        Ui(Sub() Application.DoEvents())
    End Sub

    ''' <summary>Types into the URL box and presses Go, as a user does.</summary>
    Public Sub Go(ByVal url As String)
        Ui(Sub()
               Form.UrlBox.Text = url
               Form.Button1.PerformClick()
           End Sub)
    End Sub

    Public ReadOnly Property Caption As String
        Get
            Return Ui(Function() Form.Text)
        End Get
    End Property

    ''' <summary>Closes the main window, as the user does, and waits for the program to end.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If Not Ended.WaitOne(0) Then
            ' Mono's DoEvents takes the quit message that closing the window posts, so the window is
            ' closed from the main loop only: the pop-up check (DoEvents for each window) is stopped
            ' and an icon look-up under way (DoEvents while it waits) is let finish first.
            Ui(Sub() Form.Timer1.Enabled = False)
            Settle()
            Ui(Sub() Form.Close())
            Ended.WaitOne(30000)
        End If
    End Sub
End Class
