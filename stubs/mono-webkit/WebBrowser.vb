' Stand-in browser engine for Mono's WebBrowser: the class Mono loads from mono-webkit when
' MONO_BROWSER_ENGINE=webkit. IWebBrowser's CreateNewWindow event has a delegate that returns a value,
' which Visual Basic cannot declare, so this class is made through a proxy that answers as an
' IWebBrowser and hands each call to the Engine member of the same name (no such member: nothing).
Imports System.Reflection
Imports System.Runtime.Remoting
Imports System.Runtime.Remoting.Activation
Imports System.Runtime.Remoting.Messaging
Imports System.Runtime.Remoting.Proxies
Imports System.Runtime.Remoting.Services

Namespace Mono.WebKit
    <EngineProxy>
    Public Class WebBrowser
        Inherits ContextBoundObject
    End Class

    <AttributeUsage(AttributeTargets.Class)>
    Public Class EngineProxyAttribute
        Inherits ProxyAttribute
        Public Overrides Function CreateInstance(serverType As Type) As MarshalByRefObject
            Return New EngineProxy().GetTransparentProxy()
        End Function
    End Class

    Public Class EngineProxy
        Inherits RealProxy
        Implements IRemotingTypeInfo
        Private ReadOnly engine As New Engine

        ''' <summary>Mono calls a context-bound proxy's class directly, not through Invoke, when the proxy's
        ''' context is the calling thread's. A finalizer thread has none, and neither had this proxy, so a
        ''' WebBrowser's finalizer failed in Shutdown; a context of its own sends every call to Invoke.</summary>
        Public Sub New()
            MyBase.New(GetType(WebBrowser))
            GetType(RealProxy).GetField("_targetContext", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(Me, New Contexts.Context())
        End Sub

        Public Overrides Function Invoke(msg As IMessage) As IMessage
            If TypeOf msg Is IConstructionCallMessage Then Return EnterpriseServicesHelper.CreateConstructionReturnMessage(msg, GetTransparentProxy())
            Dim c As IMethodCallMessage = msg
            Dim m As MethodInfo = engine.GetType().GetMethod(c.MethodName, CType(c.MethodSignature, Type()))
            Dim type As Type = CType(c.MethodBase, MethodInfo).ReturnType
            Try
                Dim result As Object = If(m IsNot Nothing, m.Invoke(engine, c.Args), If(type.IsValueType AndAlso type IsNot GetType(Void), Activator.CreateInstance(type), Nothing))
                Return New ReturnMessage(result, Nothing, 0, c.LogicalCallContext, c)
            Catch ex As TargetInvocationException
                Return New ReturnMessage(ex.InnerException, c)
            End Try
        End Function

        Public Function CanCastTo(toType As Type, o As Object) As Boolean Implements IRemotingTypeInfo.CanCastTo
            Return toType.IsAssignableFrom(GetType(WebBrowser)) OrElse toType Is GetType(Global.Mono.WebBrowser.IWebBrowser)
        End Function

        Public Property TypeName As String Implements IRemotingTypeInfo.TypeName
    End Class
End Namespace
