' Stand-in page engine for Mono's WinForms WebBrowser (the real one is not on this machine).
' It fetches file:// and http:// pages, keeps a back and forward list and raises the load
' events on the UI thread; it draws nothing. WebBrowser.vb hands it out as IWebBrowser.
Imports System.Net
Imports System.Text.RegularExpressions

Namespace Mono.WebKit
    Public Class Engine
        Implements INavigation
        Dim Host As System.Windows.Forms.Control
        Dim HostEnabled As Boolean = True
        Dim Loading As Object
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

        ''' <summary>
        ''' Mono's WinForms also calls Refresh when a page is disabled or enabled again, as a message
        ''' box opens over it and closes: a page whose Enabled state changed is not loaded again.
        ''' </summary>
        Public Sub Reload() Implements INavigation.Reload
            If Host IsNot Nothing AndAlso Host.Enabled <> HostEnabled Then
                HostEnabled = Host.Enabled
            ElseIf Position >= 0 Then
                Fetch()
            End If
        End Sub

        Public Sub Reload(ByVal opt As ReloadOption) Implements INavigation.Reload
            Reload()
        End Sub

        ''' <summary>
        ''' A load that is stopped raises no more events; the page shown stays.
        ''' </summary>
        Public Sub [Stop]() Implements INavigation.Stop
            Loading = Nothing
        End Sub

        ''' <summary>
        ''' Fetches the current history entry on a worker thread. A page that cannot be fetched still
        ''' ends its load, with an empty title. LoadCommited comes after LoadFinished, because Mono's
        ''' WebBrowser only gives out the document, and so DocumentTitle, once LoadFinished has
        ''' marked it ready.
        ''' </summary>
        Private Sub Fetch()
            Dim Url As String = History(Position)
            Dim Load As New Object
            Loading = Load
            OnUi(Sub()
                     RaiseEvent LoadStarted(Me, New LoadStartedEventArgs(Url, ""))
                     RaiseEvent StatusChanged(Me, New StatusChangedEventArgs("Loading " & Url, 0))
                 End Sub)
            Threading.ThreadPool.QueueUserWorkItem(Sub() Fetched(Load, Url))
        End Sub

        Private Sub Fetched(ByVal load As Object, ByVal url As String)
            Dim Title As String = ""
            Dim Status As String = "Done"
            Try
                Dim Html As String = Text.Encoding.UTF8.GetString(New WebClient().DownloadData(New Uri(url)))
                Dim Found As Match = Regex.Match(Html, "<title[^>]*>(.*?)</title>", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
                If Found.Success Then Title = WebUtility.HtmlDecode(Found.Groups(1).Value).Trim
            Catch ex As System.Exception
                Status = ex.Message
            End Try
            OnUi(Sub()
                     If load IsNot Loading Then Exit Sub
                     Loading = Nothing
                     Page = New Page With {.Url = url, .Title = Title}
                     RaiseEvent StatusChanged(Me, New StatusChangedEventArgs(Status, 0))
                     RaiseEvent LoadFinished(Me, New LoadFinishedEventArgs(url))
                     RaiseEvent LoadCommited(Me, New LoadCommitedEventArgs(url))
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
