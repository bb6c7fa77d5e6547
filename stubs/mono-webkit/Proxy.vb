' Part of the mono-webkit stand-in engine (see WebKit.vb). Mono creates Mono.WebKit.WebBrowser and
' casts it to Mono.WebBrowser.IWebBrowser. That interface has an event whose delegate returns a
' value (CreateNewWindow), which a Visual Basic class cannot implement, so WebBrowser is created as
' a remoting proxy that answers as an IWebBrowser and hands every call to an Engine by name.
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
            Return DirectCast(New EngineProxy(serverType).GetTransparentProxy(), MarshalByRefObject)
        End Function
    End Class

    Public Class EngineProxy
        Inherits RealProxy
        Implements IRemotingTypeInfo
        Private ReadOnly engine As New Engine()

        Public Sub New(serverType As Type)
            MyBase.New(serverType)
            ' Mono's remoting wrapper skips Invoke and runs the called (bodiless) interface method
            ' itself when a context-bound proxy's target context is the thread's. This proxy's was
            ' Nothing, as is the finalizer thread's when the program ends, so a WebBrowser finalized
            ' then threw BadImageFormatException (exit code 255). A context of its own that no
            ' thread runs in sends every call through Invoke.
            GetType(RealProxy).GetField("_targetContext", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(Me, New Contexts.Context())
        End Sub

        Public Overrides Function Invoke(msg As IMessage) As IMessage
            Dim construction = TryCast(msg, IConstructionCallMessage)
            If construction IsNot Nothing Then
                Return EnterpriseServicesHelper.CreateConstructionReturnMessage(construction, DirectCast(GetTransparentProxy(), MarshalByRefObject))
            End If
            Dim c = DirectCast(msg, IMethodCallMessage)
            Dim types = DirectCast(c.MethodBase, MethodInfo).GetParameters().Select(Function(p) p.ParameterType).ToArray()
            Dim method = GetType(Engine).GetMethod(c.MethodName, types)
            Try
                Return New ReturnMessage(method.Invoke(engine, c.Args), Nothing, 0, c.LogicalCallContext, c)
            Catch ex As TargetInvocationException
                Return New ReturnMessage(ex.InnerException, c)
            End Try
        End Function

        Public Function CanCastTo(fromType As Type, o As Object) As Boolean Implements IRemotingTypeInfo.CanCastTo
            Return fromType Is GetType(IWebBrowser) OrElse fromType.IsAssignableFrom(GetType(WebBrowser))
        End Function
        Public Property TypeName As String Implements IRemotingTypeInfo.TypeName
    End Class
End Namespace
