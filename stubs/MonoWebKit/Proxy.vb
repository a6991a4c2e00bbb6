' Part of the stand-in for the web browser engine that WinForms' WebBrowser loads under Mono
' (MONO_BROWSER_ENGINE=webkit). Mono.WebBrowser's interfaces hold an event whose handler returns a
' value, which Visual Basic cannot declare, so each interface is served by a proxy that hands its
' calls to a plain object of this assembly: a member that the object lacks answers its type's default.

Namespace Mono.WebKit

    ''' <summary>A plain object behind a proxy: it keeps the handlers attached to it by event name.</summary>
    Public MustInherit Class DomObject
        Private ReadOnly _handlers As New Dictionary(Of String, [Delegate])(StringComparer.OrdinalIgnoreCase)
        Private _proxy As Object

        ''' <summary>This object as seen through Mono.WebBrowser's interfaces.</summary>
        Public Function AsInterface() As Object
            If _proxy Is Nothing Then _proxy = New InterfaceProxy(GetType(MarshalByRefObject), Me).GetTransparentProxy()
            Return _proxy
        End Function

        Public Sub AttachEventHandler(eventName As String, handler As [Delegate])
            Dim current As [Delegate] = Nothing
            _handlers.TryGetValue(eventName, current)
            _handlers(eventName) = [Delegate].Combine(current, handler)
        End Sub

        Public Sub DetachEventHandler(eventName As String, handler As [Delegate])
            Dim current As [Delegate] = Nothing
            If _handlers.TryGetValue(eventName, current) Then _handlers(eventName) = [Delegate].Remove(current, handler)
        End Sub

        ''' <summary>Calls the handlers attached under eventName with this object and e.</summary>
        Public Sub Raise(eventName As String, e As EventArgs)
            Dim current As [Delegate] = Nothing
            If _handlers.TryGetValue(eventName, current) AndAlso current IsNot Nothing Then current.DynamicInvoke(AsInterface(), e)
        End Sub
    End Class

    Friend Class InterfaceProxy
        Inherits RealProxy
        Implements IRemotingTypeInfo

        Private ReadOnly _target As DomObject

        Public Sub New(proxiedType As Type, target As DomObject)
            MyBase.New(proxiedType)
            _target = target
        End Sub

        Public Property TypeName As String Implements IRemotingTypeInfo.TypeName

        Public Function CanCastTo(fromType As Type, o As Object) As Boolean Implements IRemotingTypeInfo.CanCastTo
            Return True
        End Function

        Public Overrides Function Invoke(msg As IMessage) As IMessage
            If TypeOf msg Is IConstructionCallMessage Then Return New ConstructionReturn()
            Dim methodCall As IMethodCallMessage = CType(msg, IMethodCallMessage)
            Dim nameOfCall As String = methodCall.MethodName
            Dim result As Object = Nothing
            If nameOfCall.StartsWith("add_") Then
                _target.AttachEventHandler(nameOfCall.Substring(4), CType(methodCall.Args(0), [Delegate]))
            ElseIf nameOfCall.StartsWith("remove_") Then
                _target.DetachEventHandler(nameOfCall.Substring(7), CType(methodCall.Args(0), [Delegate]))
            Else
                Dim method As MethodInfo = _target.GetType().GetMethod(nameOfCall, CType(methodCall.MethodSignature, Type()))
                Dim returnType As Type = CType(methodCall.MethodBase, MethodInfo).ReturnType
                If method IsNot Nothing Then
                    result = method.Invoke(_target, methodCall.Args)
                    If TypeOf result Is DomObject Then result = CType(result, DomObject).AsInterface()
                ElseIf returnType.IsValueType AndAlso returnType IsNot GetType(Void) Then
                    result = Activator.CreateInstance(returnType)
                End If
            End If
            Return New ReturnMessage(result, Nothing, 0, methodCall.LogicalCallContext, methodCall)
        End Function
    End Class

    ''' <summary>Answers the constructor call of a proxied class; its object is the proxy itself.</summary>
    Friend Class ConstructionReturn
        Inherits ReturnMessage
        Implements IConstructionReturnMessage, IMethodReturnMessage

        Public Sub New()
            MyBase.New(Nothing, Nothing, 0, Nothing, Nothing)
        End Sub

        Public ReadOnly Property NoOutArgs As Object() Implements IMethodReturnMessage.OutArgs
            Get
                Return New Object() {}
            End Get
        End Property
    End Class

    ''' <summary>Makes "New WebBrowser" give the proxy of a new Engine.</summary>
    <AttributeUsage(AttributeTargets.Class)>
    Public Class EngineProxyAttribute
        Inherits ProxyAttribute

        Public Overrides Function CreateInstance(serverType As Type) As MarshalByRefObject
            Return CType(New Engine().AsInterface(), MarshalByRefObject)
        End Function
    End Class

    ''' <summary>The class that Mono.WebBrowser.Manager creates by name.</summary>
    <EngineProxy>
    Public Class WebBrowser
        Inherits ContextBoundObject
    End Class

End Namespace
