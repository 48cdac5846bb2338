' Stand-in for Internet Explorer's engine inside the WebBrowser control, which Mono lacks.
' With MONO_BROWSER_ENGINE=webkit, Mono's WebBrowser loads this assembly (mono-webkit.dll) from
' the program's folder, creates Mono.WebKit.WebBrowser and casts it to IWebBrowser. It renders
' nothing: Navigation.Go loads the address (http through the proxy that http_proxy names, or a
' local file), raises ProgressChanged and LoadFinished, and Document.Body.InnerText gives the
' page's text as it shows: without its tags, white space collapsed.
' Visual Basic cannot implement IWebBrowser itself (its CreateNewWindow event's handler returns a
' value), so the interfaces are answered by a proxy that calls the member of the same name on
' Engine or Page; a member they lack, never called by Windows Forms or the program, answers its
' type's default.
Imports System.Net
Imports System.Reflection
Imports System.Runtime.Remoting
Imports System.Runtime.Remoting.Activation
Imports System.Runtime.Remoting.Messaging
Imports System.Runtime.Remoting.Proxies
Imports System.Text.RegularExpressions

''' <summary>
''' The class Mono creates; its attribute hands out an Engine behind a proxy instead.
''' </summary>
<EngineProxy>
Public Class WebBrowser
    Inherits ContextBoundObject
End Class

<AttributeUsage(AttributeTargets.Class)>
Public Class EngineProxyAttribute
    Inherits ProxyAttribute

    Public Overrides Function CreateInstance(ByVal serverType As Type) As MarshalByRefObject
        Return DirectCast(New StandIn(serverType, New Engine()).GetTransparentProxy(), MarshalByRefObject)
    End Function
End Class

Public Class Engine
    Private Page As Object
    Public Event ProgressChanged As ProgressChangedEventHandler
    Public Event LoadFinished As LoadFinishedEventHandler

    Public Function Load(ByVal handle As IntPtr, ByVal width As Integer, ByVal height As Integer) As Boolean
        Return True
    End Function

    Public ReadOnly Property Navigation As Engine
        Get
            Return Me
        End Get
    End Property

    Public ReadOnly Property Document As Object
        Get
            Return Page
        End Get
    End Property

    Public Sub Go(ByVal url As String)
        RaiseEvent ProgressChanged(Me, New ProgressChangedEventArgs(0, 100))
        Dim html As String
        Try
            Using client As New WebClient()
                html = client.DownloadString(url)
            End Using
        Catch ex As System.Exception
            ' Like a browser's error page, the failure is shown and the load still finishes.
            html = ex.Message
        End Try
        Page = New StandIn(GetType(IDocument), New Page With {.InnerHTML = html}).GetTransparentProxy()
        RaiseEvent ProgressChanged(Me, New ProgressChangedEventArgs(100, 100))
        RaiseEvent LoadFinished(Me, New LoadFinishedEventArgs(url))
    End Sub
End Class

''' <summary>
''' A loaded page: its document, which is also its body.
''' </summary>
Public Class Page
    Public InnerHTML As String

    Public ReadOnly Property Body As Page
        Get
            Return Me
        End Get
    End Property

    Public ReadOnly Property InnerText As String
        Get
            Dim content As Match = Regex.Match(InnerHTML, "<body[^>]*>(.*)</body>", RegexOptions.Singleline Or RegexOptions.IgnoreCase)
            ' As a page shows it: without tags, each run of white space one space.
            Return Regex.Replace(WebUtility.HtmlDecode(Regex.Replace(If(content.Success, content.Groups(1).Value, InnerHTML), "<[^>]*>", "")), "\s+", " ")
        End Get
    End Property
End Class

''' <summary>
''' Answers the calls made through Mono's browser interfaces with the target's member of the
''' same name and parameters; the target handing out itself hands out this proxy.
''' </summary>
Public Class StandIn
    Inherits RealProxy
    Implements IRemotingTypeInfo

    Private ReadOnly Target As Object

    Public Sub New(ByVal proxied As Type, ByVal target As Object)
        MyBase.New(proxied)
        Me.Target = target
    End Sub

    Public Property TypeName As String Implements IRemotingTypeInfo.TypeName

    Public Function CanCastTo(ByVal fromType As Type, ByVal o As Object) As Boolean Implements IRemotingTypeInfo.CanCastTo
        Return fromType.Namespace.StartsWith("Mono.WebBrowser")
    End Function

    Public Overrides Function Invoke(ByVal msg As IMessage) As IMessage
        If TypeOf msg Is IConstructionCallMessage Then Return New Constructed()
        Dim called As IMethodCallMessage = DirectCast(msg, IMethodCallMessage)
        Dim member As MethodInfo = Target.GetType().GetMethod(called.MethodName, DirectCast(called.MethodSignature, Type()))
        Dim result As Object = Nothing
        Dim returns As Type = DirectCast(called.MethodBase, MethodInfo).ReturnType
        Try
            If member IsNot Nothing Then
                result = member.Invoke(Target, called.Args)
            ElseIf returns.IsValueType AndAlso returns IsNot GetType(Void) Then
                result = Activator.CreateInstance(returns)
            End If
        Catch ex As TargetInvocationException
            Return New ReturnMessage(ex.InnerException, called)
        End Try
        If result Is Target Then result = GetTransparentProxy()
        Return New ReturnMessage(result, Nothing, 0, called.LogicalCallContext, called)
    End Function
End Class

''' <summary>
''' The answer to Mono's construction of WebBrowser: nothing more to build.
''' </summary>
Public Class Constructed
    Implements IConstructionReturnMessage
    Public ReadOnly Property Properties As IDictionary Implements IMessage.Properties
    Public ReadOnly Property ArgCount As Integer Implements IMethodMessage.ArgCount
    Public ReadOnly Property Args As Object() Implements IMethodMessage.Args
    Public ReadOnly Property HasVarArgs As Boolean Implements IMethodMessage.HasVarArgs
    Public ReadOnly Property LogicalCallContext As LogicalCallContext Implements IMethodMessage.LogicalCallContext
    Public ReadOnly Property MethodBase As MethodBase Implements IMethodMessage.MethodBase
    Public ReadOnly Property MethodName As String Implements IMethodMessage.MethodName
    Public ReadOnly Property MethodSignature As Object Implements IMethodMessage.MethodSignature
    Public ReadOnly Property TypeName As String Implements IMethodMessage.TypeName
    Public ReadOnly Property Uri As String Implements IMethodMessage.Uri
    Public Function GetArg(ByVal index As Integer) As Object Implements IMethodMessage.GetArg : End Function
    Public Function GetArgName(ByVal index As Integer) As String Implements IMethodMessage.GetArgName : End Function
    Public ReadOnly Property Exception As System.Exception Implements IMethodReturnMessage.Exception
    Public ReadOnly Property OutArgCount As Integer Implements IMethodReturnMessage.OutArgCount
    Public ReadOnly Property OutArgs As Object() = {} Implements IMethodReturnMessage.OutArgs
    Public ReadOnly Property ReturnValue As Object Implements IMethodReturnMessage.ReturnValue
    Public Function GetOutArg(ByVal index As Integer) As Object Implements IMethodReturnMessage.GetOutArg : End Function
    Public Function GetOutArgName(ByVal index As Integer) As String Implements IMethodReturnMessage.GetOutArgName : End Function
End Class
