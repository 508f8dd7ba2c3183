' STAND-IN: the browser engine that Mono's WebBrowser control loads when MONO_BROWSER_ENGINE=webkit
' (the assembly mono-webkit, class Mono.WebKit.WebBrowser). Debian ships no browser engine, so this
' one draws nothing and runs no script. It holds one page: loading a page (DocumentText, Render, or
' a navigation to a local file) raises LoadStarted, LoadCommited and LoadFinished, so ReadyState
' reaches Complete and DocumentCompleted fires; a reload loads the page held again, without
' LoadCommited. GetElementById finds an element in the page text. With WEBBROWSER_STANDIN_DIR set,
' each page loaded (not reloaded) is also written there as a numbered .htm file.
' Members that nothing calls throw NotImplementedException.
'
' Visual Basic cannot implement IWebBrowser.CreateNewWindow (its delegate returns a value), so
' Mono's interfaces are answered through a Dispatcher proxy that hands each call to the member of
' the same name on the plain classes below.
Imports System.IO
Imports System.Net
Imports System.Reflection
Imports System.Runtime.Remoting
Imports System.Runtime.Remoting.Activation
Imports System.Runtime.Remoting.Messaging
Imports System.Runtime.Remoting.Proxies
Imports System.Text.RegularExpressions
Imports Mono.WebBrowser
Imports Mono.WebBrowser.DOM

Namespace Mono.WebKit

    ''' <summary>
    ''' The class that Mono creates by name; what it gets is a Dispatcher for an Engine.
    ''' </summary>
    <Engine>
    Public Class WebBrowser
        Inherits ContextBoundObject
    End Class

    <AttributeUsage(AttributeTargets.Class)>
    Public Class EngineAttribute
        Inherits ProxyAttribute

        Public Overrides Function CreateInstance(ByVal serverType As Type) As MarshalByRefObject
            Return CType(New Dispatcher(serverType, New Engine).GetTransparentProxy(), MarshalByRefObject)
        End Function
    End Class

    ''' <summary>
    ''' Answers the calls made through one of Mono's engine interfaces: each goes to the member of
    ''' the same name and parameters on the target; adding or removing an event handler keeps it in
    ''' Handlers; any other member throws NotImplementedException.
    ''' </summary>
    Friend Class Dispatcher
        Inherits RealProxy
        Implements IRemotingTypeInfo

        Private ReadOnly myTarget As Object
        Friend ReadOnly Handlers As New Dictionary(Of String, [Delegate])

        Friend Sub New(ByVal ProxiedType As Type, ByVal Target As Object)
            MyBase.New(ProxiedType)
            myTarget = Target
            Target.GetType.GetField("Self", BindingFlags.NonPublic Or BindingFlags.Instance)?.SetValue(Target, Me)
        End Sub

        Friend Shared Function [For](Of T)(ByVal Target As Object) As T
            Return CType(New Dispatcher(GetType(T), Target).GetTransparentProxy(), T)
        End Function

        Friend Sub Raise(ByVal EventName As String, ByVal e As EventArgs)
            If Handlers.ContainsKey(EventName) Then Handlers(EventName).DynamicInvoke(GetTransparentProxy(), e)
        End Sub

        Public Property TypeName As String Implements IRemotingTypeInfo.TypeName

        Public Function CanCastTo(ByVal fromType As Type, ByVal o As Object) As Boolean Implements IRemotingTypeInfo.CanCastTo
            Return True
        End Function

        Public Overrides Function Invoke(ByVal message As IMessage) As IMessage
            If TypeOf message Is IConstructionCallMessage Then
                Return Services.EnterpriseServicesHelper.CreateConstructionReturnMessage(CType(message, IConstructionCallMessage), CType(GetTransparentProxy(), MarshalByRefObject))
            End If
            Dim c As IMethodCallMessage = CType(message, IMethodCallMessage)
            Dim result As Object = Nothing
            Try
                Dim name As String = c.MethodName
                If name.StartsWith("add_") OrElse name.StartsWith("remove_") Then
                    Dim eventName As String = name.Substring(name.IndexOf("_") + 1)
                    Dim current As [Delegate] = Nothing
                    Handlers.TryGetValue(eventName, current)
                    If name.StartsWith("add_") Then
                        Handlers(eventName) = [Delegate].Combine(current, CType(c.Args(0), [Delegate]))
                    Else
                        Handlers(eventName) = [Delegate].Remove(current, CType(c.Args(0), [Delegate]))
                    End If
                Else
                    Dim types() As Type = Array.ConvertAll(c.MethodBase.GetParameters, Function(p) p.ParameterType)
                    Dim method As MethodInfo = myTarget.GetType.GetMethod(name, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic, Nothing, types, Nothing)
                    If method Is Nothing Then Throw New NotImplementedException(c.MethodBase.DeclaringType.Name & "." & name)
                    result = method.Invoke(myTarget, c.Args)
                End If
            Catch ex As TargetInvocationException
                Return New ReturnMessage(ex.InnerException, c)
            Catch ex As Exception
                Return New ReturnMessage(ex, c)
            End Try
            Return New ReturnMessage(result, Nothing, 0, c.LogicalCallContext, c)
        End Function
    End Class

    ''' <summary>
    ''' The engine behind IWebBrowser.
    ''' </summary>
    Friend Class Engine
        Private Self As Dispatcher
        Private ReadOnly myDocument As New Document(Me)
        Private ReadOnly myNavigation As New Navigation(Me)

        ''' <summary>
        ''' Loads html (Nothing for a web address, which has no page here) after LoadStarted, unless
        ''' a handler cancels it. A reload stays at the same address: it raises no LoadCommited
        ''' (Navigated, on which the channel logo, hidden for a channel without one, would show
        ''' again after every dialog) and writes no new page file.
        ''' </summary>
        Friend Sub LoadPage(ByVal html As String, ByVal uri As String, Optional ByVal Reloading As Boolean = False)
            Dim started As New LoadStartedEventArgs(uri, "")
            Self.Raise("LoadStarted", started)
            If started.Cancel OrElse html Is Nothing Then Return
            myDocument.Page = html
            myDocument.Url = uri
            Dim folder As String = Environment.GetEnvironmentVariable("WEBBROWSER_STANDIN_DIR")
            If Len(folder) > 0 AndAlso Not Reloading Then
                File.WriteAllText(Path.Combine(folder, (Directory.GetFiles(folder, "*.htm").Length + 1).ToString("0000") & ".htm"), html)
            End If
            If Not Reloading Then Self.Raise("LoadCommited", New LoadCommitedEventArgs(uri))
            Self.Raise("LoadFinished", New LoadFinishedEventArgs(uri))
        End Sub

        Private Function Load(ByVal handle As IntPtr, ByVal width As Integer, ByVal height As Integer) As Boolean
            Return True
        End Function

        Private ReadOnly Property Initialized As Boolean = True
        Private ReadOnly Property Offline As Boolean = False

        Private Sub Render(ByVal data As Byte())
            LoadPage(Text.Encoding.UTF8.GetString(data), "about:blank")
        End Sub

        Private Sub Render(ByVal html As String)
            LoadPage(html, "about:blank")
        End Sub

        Private Sub Render(ByVal html As String, ByVal uri As String, ByVal contentType As String)
            LoadPage(html, uri)
        End Sub

        Friend Sub Reload()
            LoadPage(myDocument.Page, myDocument.Url, True)
        End Sub

        Private ReadOnly Property Document As IDocument
            Get
                Return Dispatcher.For(Of IDocument)(myDocument)
            End Get
        End Property

        Private ReadOnly Property Navigation As INavigation
            Get
                Return Dispatcher.For(Of INavigation)(myNavigation)
            End Get
        End Property

        ' Nothing to show, focus or free.
        Private Sub Activate()
        End Sub
        Private Sub Deactivate()
        End Sub
        Private Sub FocusIn(ByVal focus As FocusOption)
        End Sub
        Private Sub FocusOut()
        End Sub
        Private Sub Resize(ByVal width As Integer, ByVal height As Integer)
        End Sub
        Private Sub Shutdown()
        End Sub
    End Class

    Friend Class Navigation
        Private ReadOnly myEngine As Engine

        Friend Sub New(ByVal Engine As Engine)
            myEngine = Engine
        End Sub

        ''' <summary>
        ''' A local file is read and loaded at once; a web address only starts (there is no network).
        ''' </summary>
        Private Sub Go(ByVal url As String)
            If url.StartsWith("http:", StringComparison.OrdinalIgnoreCase) OrElse url.StartsWith("https:", StringComparison.OrdinalIgnoreCase) Then
                myEngine.LoadPage(Nothing, url)
            Else
                Dim file As New Uri(Path.GetFullPath(If(url.StartsWith("file:"), New Uri(url).LocalPath, url)))
                myEngine.LoadPage(IO.File.ReadAllText(file.LocalPath), file.AbsoluteUri)
            End If
        End Sub

        ''' <summary>
        ''' Mono's WebBrowser.Refresh (called whenever the control is disabled or enabled, as when its
        ''' form opens a modal dialog) drops its Document and reloads; the page held is loaded again.
        ''' </summary>
        Private Sub Reload(ByVal [option] As ReloadOption)
            myEngine.Reload()
        End Sub
    End Class

    Friend Class Document
        Friend Page As String = ""
        Friend Url As String = "about:blank"
        Friend ReadOnly Engine As Engine

        Friend Sub New(ByVal Engine As Engine)
            Me.Engine = Engine
        End Sub

        Private Function GetElementById(ByVal id As String) As IElement
            Dim found As New Element(Me, "<(\w+)(?=[^>]*\sid\s*=\s*[""']?" & Regex.Escape(id) & "[""'\s>])[^>]*>")
            If found.OuterHTML Is Nothing Then Return Nothing
            Return Dispatcher.For(Of IElement)(found)
        End Function

        Private ReadOnly Property Body As IElement
            Get
                Return Dispatcher.For(Of IElement)(New Element(Me, "<(body)\b[^>]*>"))
            End Get
        End Property

        Private ReadOnly Property DocumentElement As IElement
            Get
                Return Dispatcher.For(Of IElement)(New Element(Me, Nothing))
            End Get
        End Property
    End Class

    ''' <summary>
    ''' An element of the page, found by the pattern of its opening tag (Nothing: the whole page).
    ''' </summary>
    Friend Class Element
        Private ReadOnly myDocument As Document
        Private ReadOnly myOpeningTag As String
        Private Property ScrollLeft As Integer

        Friend Sub New(ByVal Document As Document, ByVal OpeningTag As String)
            myDocument = Document
            myOpeningTag = OpeningTag
        End Sub

        ''' <summary>
        ''' The element's text from its opening to its closing tag, counting nested tags of the same
        ''' name; Nothing when the page has no such element. Setting it on the whole page loads a page.
        ''' </summary>
        Friend Property OuterHTML As String
            Get
                Dim page As String = myDocument.Page
                If myOpeningTag Is Nothing Then Return page
                Dim opening As Match = Regex.Match(page, myOpeningTag, RegexOptions.IgnoreCase)
                If Not opening.Success Then Return Nothing
                Dim depth As Integer = 0
                For Each tag As Match In New Regex("<(/?)" & opening.Groups(1).Value & "\b[^>]*>", RegexOptions.IgnoreCase).Matches(page, opening.Index)
                    depth += If(tag.Groups(1).Value = "/", -1, 1)
                    If depth = 0 Then Return page.Substring(opening.Index, tag.Index + tag.Length - opening.Index)
                Next
                Return page.Substring(opening.Index)
            End Get
            Set(ByVal value As String)
                If myOpeningTag IsNot Nothing Then Throw New NotImplementedException
                myDocument.Engine.LoadPage(value, "about:blank")
            End Set
        End Property

        Private ReadOnly Property InnerHTML As String
            Get
                If myOpeningTag Is Nothing Then Return OuterHTML
                Return Regex.Replace(Regex.Replace(OuterHTML, "^<[^>]*>", ""), "</[^>]*>$", "")
            End Get
        End Property

        Private ReadOnly Property InnerText As String
            Get
                Return WebUtility.HtmlDecode(Regex.Replace(InnerHTML, "<[^>]*>", ""))
            End Get
        End Property
    End Class

End Namespace
