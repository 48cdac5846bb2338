Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

<CollectionDefinition("Forms")>
Public Class FormsCollection
    Implements ICollectionFixture(Of FormsLeftOpen)
End Class

''' <summary>
''' Closes the forms the tests leave open, once they have all run, while the display is still
''' there: Mono's forms left to be finalized with the test domain fail and keep the domain from
''' unloading.
''' </summary>
Public Class FormsLeftOpen
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        Run(Sub()
                For Each form As Form In Application.OpenForms.Cast(Of Form).ToList()
                    form.Dispose()
                Next
                App.Forms.frmMain = Nothing
                App.Forms.frmActivation = Nothing
                App.Forms.frmHelp = Nothing
                App.Forms.frmQuickDial = Nothing
                App.Forms.frmErrorBox = Nothing
                App.Forms.frmUpdate = Nothing
                Host.Dispose()
            End Sub)
        GC.Collect()
        GC.WaitForPendingFinalizers()
    End Sub
End Class

''' <summary>
''' Runs the program's forms for the tests. My.Forms keeps its default instances per thread, so
''' every form lives on one thread with its own message loop, as in the program.
''' </summary>
Public Module UI
    Friend Host As Form

    ''' <summary>
    ''' Runs the action on the forms' thread and waits for it; its exception is thrown here.
    ''' </summary>
    Public Sub Run(ByVal action As Action)
        If Host Is Nothing Then
            Dim ready As New ManualResetEvent(False)
            Dim loopThread As New Thread(Sub()
                                             Host = New Form()
                                             Dim handle As IntPtr = Host.Handle
                                             ready.Set()
                                             Application.Run()
                                         End Sub)
            loopThread.IsBackground = True
            loopThread.SetApartmentState(ApartmentState.STA)
            loopThread.Start()
            ready.WaitOne()
        End If
        Dim failure As Exception = Nothing
        Host.Invoke(New Action(Sub()
                                   Try
                                       action()
                                   Catch ex As Exception
                                       failure = ex
                                   End Try
                               End Sub))
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    ''' <summary>
    ''' Runs the action, on the forms' thread unless told otherwise, answering each message box or
    ''' dialog that opens meanwhile with the given button. Returns the text of each message box in
    ''' the order they opened.
    ''' </summary>
    Public Function Answering(ByVal answer As DialogResult, ByVal action As Action, Optional ByVal onFormsThread As Boolean = True) As List(Of String)
        Dim texts As New List(Of String)
        Dim timer As Windows.Forms.Timer = Nothing
        Run(Sub()
                Dim answered As New HashSet(Of Form)
                timer = New Windows.Forms.Timer With {.Interval = 100}
                AddHandler timer.Tick, Sub()
                                           For Each box As Form In Application.OpenForms.Cast(Of Form).ToList()
                                               If Not box.Modal OrElse answered.Contains(box) Then Continue For
                                               Dim text As FieldInfo = box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                                               If text IsNot Nothing Then texts.Add(CStr(text.GetValue(box)))
                                               answered.Add(box)
                                               box.DialogResult = answer
                                           Next
                                       End Sub
                timer.Start()
            End Sub)
        Try
            If onFormsThread Then Run(action) Else action()
        Finally
            Run(Sub() timer.Dispose())
        End Try
        Return texts
    End Function

    ''' <summary>
    ''' Pumps the forms' messages until the condition holds or the time is up; returns the condition.
    ''' </summary>
    Public Function WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Integer = 20) As Boolean
        Dim until As Date = Now.AddSeconds(seconds)
        Dim met As Boolean = False
        Do
            Run(Sub()
                    Application.DoEvents()
                    met = condition()
                End Sub)
            If met OrElse Now > until Then Return met
            Thread.Sleep(50)
        Loop
    End Function

    ''' <summary>
    ''' Raises a control's event the way Windows Forms does, through its protected On method.
    ''' </summary>
    Public Sub Raise(ByVal target As Control, ByVal onMethod As String, ByVal args As EventArgs)
        target.GetType().GetMethod(onMethod, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {args.GetType()}, Nothing).Invoke(target, {args})
    End Sub

    ''' <summary>
    ''' Runs xdotool with the arguments and returns what it printed.
    ''' </summary>
    Public Function Xdotool(ByVal arguments As String) As String
        Using tool As Process = Process.Start(New ProcessStartInfo("xdotool", arguments) With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Dim printed As String = tool.StandardOutput.ReadToEnd()
            tool.WaitForExit()
            Return printed
        End Using
    End Function

    ''' <summary>
    ''' The ids of the windows on the display whose title matches the pattern.
    ''' </summary>
    Public Function Windows(ByVal titlePattern As String) As String()
        Return Xdotool("search --name """ & titlePattern & """").Split({vbLf}, StringSplitOptions.RemoveEmptyEntries)
    End Function

    ''' <summary>
    ''' Waits until a window whose title matches the pattern shows that was not there before.
    ''' </summary>
    Public Function WindowShown(ByVal titlePattern As String, ByVal before As String()) As Boolean
        For i As Integer = 1 To 120
            If Windows(titlePattern).Except(before).Any() Then Return True
            Thread.Sleep(250)
        Next
        Return False
    End Function
End Module
