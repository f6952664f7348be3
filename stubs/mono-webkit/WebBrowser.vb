' The class that Mono.WebBrowser creates when MONO_BROWSER_ENGINE=webkit. Visual Basic cannot
' declare IWebBrowser.CreateNewWindow (its delegate returns a value), so WebBrowser does not
' implement IWebBrowser itself: EngineAttribute hands out a proxy that passes each IWebBrowser
' call to the Engine member of the same name and signature, and answers the others with the
' return type's default. Mono's own remoting runs it.
Imports System.Reflection
Imports System.Runtime.Remoting
Imports System.Runtime.Remoting.Activation
Imports System.Runtime.Remoting.Messaging
Imports System.Runtime.Remoting.Proxies

Namespace Mono.WebKit
    <Engine>
    Public Class WebBrowser
        Inherits ContextBoundObject
    End Class

    <AttributeUsage(AttributeTargets.Class)>
    Public Class EngineAttribute
        Inherits ProxyAttribute

        Public Overrides Function CreateInstance(ByVal serverType As Type) As MarshalByRefObject
            Return New EngineProxy().GetTransparentProxy()
        End Function
    End Class

    Public Class EngineProxy
        Inherits RealProxy
        Implements IRemotingTypeInfo
        Dim Target As New Engine

        Public Sub New()
            MyBase.New(GetType(WebBrowser))
        End Sub

        Public Property TypeName As String Implements IRemotingTypeInfo.TypeName

        Public Function CanCastTo(ByVal fromType As Type, ByVal o As Object) As Boolean Implements IRemotingTypeInfo.CanCastTo
            Return fromType.IsAssignableFrom(GetType(WebBrowser)) Or fromType Is GetType(IWebBrowser)
        End Function

        Public Overrides Function Invoke(ByVal msg As IMessage) As IMessage
            ' Mono's remoting answers the construction of WebBrowser with its internal ConstructionResponse.
            If TypeOf msg Is IConstructionCallMessage Then
                Return Activator.CreateInstance(GetType(ReturnMessage).Assembly.GetType("System.Runtime.Remoting.Messaging.ConstructionResponse"), BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Object() {GetTransparentProxy(), Nothing, msg}, Nothing)
            End If
            Dim Request As IMethodCallMessage = msg
            Dim Method As MethodInfo = Request.MethodBase
            Dim Found As MethodInfo = GetType(Engine).GetMethod(Method.Name, Array.ConvertAll(Method.GetParameters(), Function(p) p.ParameterType))
            Dim Result As Object = Nothing
            Try
                If Found IsNot Nothing Then
                    Result = Found.Invoke(Target, Request.Args)
                ElseIf Method.ReturnType.IsValueType And Method.ReturnType IsNot GetType(Void) Then
                    Result = Activator.CreateInstance(Method.ReturnType)
                End If
            Catch ex As TargetInvocationException
                Return New ReturnMessage(ex.InnerException, Request)
            End Try
            Return New ReturnMessage(Result, Nothing, 0, Request.LogicalCallContext, Request)
        End Function
    End Class
End Namespace
