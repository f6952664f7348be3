' Stand-in page engine for Mono's WinForms WebBrowser (the real one is not on this machine).
' It fetches file:// and http:// pages, keeps a back and forward list and raises the load
' events on the UI thread; it draws nothing. WebBrowser.vb hands it out as IWebBrowser.
Imports System.Net
Imports System.Text.RegularExpressions

Namespace Mono.WebKit
    Public Class Engine
        Implements INavigation
        Dim Host As System.Windows.Forms.Control
        Dim Loader As WebClient
        Dim History As New List(Of String)
        Dim Position As Integer = -1
        Dim Page As Page

        Public Function Load(ByVal handle As IntPtr, ByVal width As Integer, ByVal height As Integer) As Boolean
            Host = System.Windows.Forms.Control.FromHandle(handle)
            Return True
        End Function

        Public ReadOnly Property Document As IDocument
            Get
                Return Page
            End Get
        End Property

        Public ReadOnly Property Navigation As INavigation
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property CanGoBack As Boolean Implements INavigation.CanGoBack
            Get
                Return Position > 0
            End Get
        End Property

        Public ReadOnly Property CanGoForward As Boolean Implements INavigation.CanGoForward
            Get
                Return Position < History.Count - 1
            End Get
        End Property

        Public ReadOnly Property HistoryCount As Integer Implements INavigation.HistoryCount
            Get
                Return History.Count
            End Get
        End Property

        Public Sub Go(ByVal url As String) Implements INavigation.Go
            Dim Address As Uri = Nothing
            If Not Uri.TryCreate(url, UriKind.Absolute, Address) Then Uri.TryCreate("http://" & url, UriKind.Absolute, Address)
            If Address Is Nothing Then Exit Sub
            History.RemoveRange(Position + 1, History.Count - Position - 1)
            History.Add(Address.ToString)
            Position = History.Count - 1
            Fetch()
        End Sub

        Public Function Back() As Boolean Implements INavigation.Back
            If Not CanGoBack Then Return False
            Position = Position - 1
            Fetch()
            Return True
        End Function

        Public Function Forward() As Boolean Implements INavigation.Forward
            If Not CanGoForward Then Return False
            Position = Position + 1
            Fetch()
            Return True
        End Function

        Public Sub Reload() Implements INavigation.Reload
            If Position >= 0 Then Fetch()
        End Sub

        Public Sub Reload(ByVal opt As ReloadOption) Implements INavigation.Reload
            Reload()
        End Sub

        ''' <summary>
        ''' A load that is stopped raises no more events; the page shown stays.
        ''' </summary>
        Public Sub [Stop]() Implements INavigation.Stop
            If Loader IsNot Nothing Then Loader.CancelAsync()
            Loader = Nothing
        End Sub

        Private Sub Fetch()
            Dim Url As String = History(Position)
            [Stop]()
            Loader = New WebClient
            AddHandler Loader.DownloadDataCompleted, AddressOf Fetched
            OnUi(Sub()
                     RaiseEvent LoadStarted(Me, New LoadStartedEventArgs(Url, ""))
                     RaiseEvent StatusChanged(Me, New StatusChangedEventArgs("Loading " & Url, 0))
                 End Sub)
            Loader.DownloadDataAsync(New Uri(Url), Url)
        End Sub

        ''' <summary>
        ''' A page that cannot be fetched still ends its load, with an empty title. LoadCommited
        ''' comes after LoadFinished, because Mono's WebBrowser only gives out the document, and so
        ''' DocumentTitle, once LoadFinished has marked it ready.
        ''' </summary>
        Private Sub Fetched(ByVal sender As Object, ByVal e As DownloadDataCompletedEventArgs)
            If sender IsNot Loader OrElse e.Cancelled Then Exit Sub
            Loader = Nothing
            Dim Url As String = e.UserState
            Dim Title As String = ""
            Dim Status As String = "Done"
            If e.Error Is Nothing Then
                Dim Found As Match = Regex.Match(Text.Encoding.UTF8.GetString(e.Result), "<title[^>]*>(.*?)</title>", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
                If Found.Success Then Title = WebUtility.HtmlDecode(Found.Groups(1).Value).Trim
            Else
                Status = e.Error.Message
            End If
            OnUi(Sub()
                     Page = New Page With {.Url = Url, .Title = Title}
                     RaiseEvent StatusChanged(Me, New StatusChangedEventArgs(Status, 0))
                     RaiseEvent LoadFinished(Me, New LoadFinishedEventArgs(Url))
                     RaiseEvent LoadCommited(Me, New LoadCommitedEventArgs(Url))
                 End Sub)
        End Sub

        Private Sub OnUi(ByVal work As Action)
            If Host Is Nothing Then work() Else Host.BeginInvoke(work)
        End Sub

        Public Event LoadStarted As LoadStartedEventHandler
        Public Event LoadCommited As LoadCommitedEventHandler
        Public Event LoadFinished As LoadFinishedEventHandler
        Public Event StatusChanged As StatusChangedEventHandler

        ' What follows is not used by Firefly through Mono's WebBrowser and stays empty.
        Public Sub Home() Implements INavigation.Home
        End Sub
        Public Sub Go(ByVal index As Integer) Implements INavigation.Go
        End Sub
        Public Sub Go(ByVal index As Integer, ByVal relative As Boolean) Implements INavigation.Go
        End Sub
        Public Sub Go(ByVal url As String, ByVal flags As LoadFlags) Implements INavigation.Go
        End Sub
    End Class
End Namespace
