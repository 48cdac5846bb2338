Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the program's forms for the tests. My.Forms keeps its default instances per thread, so
''' every form lives on one thread with its own message loop, as in the program.
''' </summary>
Public Module UI
    Private Host As Form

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
    ''' Runs the action, answering each message box or dialog it opens with the given button.
    ''' Returns the text of each message box in the order they opened.
    ''' </summary>
    Public Function Answering(ByVal answer As DialogResult, ByVal action As Action) As List(Of String)
        Dim texts As New List(Of String)
        Run(Sub()
                Dim answered As New HashSet(Of Form)
                Dim timer As New Windows.Forms.Timer With {.Interval = 100}
                AddHandler timer.Tick, Sub()
                                           For Each box As Form In Application.OpenForms.Cast(Of Form).ToList()
                                               If Not box.Modal OrElse answered.Contains(box) Then Continue For
                                               Dim text = box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                               If text IsNot Nothing Then texts.Add(CStr(text.GetValue(box)))
                                               answered.Add(box)
                                               box.DialogResult = answer
                                           Next
                                       End Sub
                timer.Start()
                Try
                    action()
                Finally
                    timer.Dispose()
                End Try
            End Sub)
        Return texts
    End Function

    ''' <summary>
    ''' Pumps the forms' messages for the given time, so that timers and late events run.
    ''' </summary>
    Public Sub Pump(ByVal milliseconds As Integer)
        Dim until As Date = Now.AddMilliseconds(milliseconds)
        Run(Sub()
                While Now < until
                    Application.DoEvents()
                    Thread.Sleep(10)
                End While
            End Sub)
    End Sub

    ''' <summary>
    ''' Waits until a window whose title matches the pattern is on the display.
    ''' </summary>
    Public Function WindowShown(ByVal titlePattern As String, Optional ByVal seconds As Integer = 30) As Boolean
        For i As Integer = 1 To seconds * 4
            Using search As Process = Process.Start(New ProcessStartInfo("xdotool", "search --name """ & titlePattern & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
                Dim found As String = search.StandardOutput.ReadToEnd()
                search.WaitForExit()
                If found.Trim() <> "" Then Return True
            End Using
            Thread.Sleep(250)
        Next
        Return False
    End Function
End Module
