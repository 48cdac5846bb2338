Imports System.Net

''' <summary>
''' Drives the help window through its topic menu and checks the text its browser shows. Topics
''' reads the drop-down entries and ChooseTopic clicks one by title. PageShows waits until the
''' loaded body contains a phrase. The last test points every web request at a port where nothing
''' listens, and puts the proxy back afterwards.
''' </summary>
<Collection("Forms")>
Public Class HelpTests
    Private ReadOnly ProgramFolder As String = AppDomain.CurrentDomain.BaseDirectory & "/"

    Private Function Topics() As String()
        Dim texts As String() = Nothing
        Run(Sub() texts = App.Forms.frmHelp.HelpMenuToolStripMenuItem.DropDownItems.Cast(Of ToolStripItem).Select(Function(item) item.Text).ToArray())
        Return texts
    End Function

    ''' <summary>
    ''' Document stays Nothing until a page has loaded, so it is tested before Body is read; WaitFor
    ''' keeps asking, and its Boolean is what each test asserts.
    ''' </summary>
    Private Function PageShows(ByVal text As String) As Boolean
        Return WaitFor(Function() App.Forms.frmHelp.WebBrowser1.Document IsNot Nothing AndAlso App.Forms.frmHelp.WebBrowser1.Document.Body.InnerText.Contains(text))
    End Function

    Private Sub ChooseTopic(ByVal title As String)
        Run(Sub() App.Forms.frmHelp.HelpMenuToolStripMenuItem.DropDownItems.Cast(Of ToolStripItem).First(Function(item) item.Text = title).PerformClick())
    End Sub

    <Fact>
    Public Sub HelpListsTopicsShowsPageAndCloseDeletesFiles()
        Run(Sub() App.Forms.frmHelp.Show())
        ' Only the first three topics are fixed by name; the menu must end with Close.
        Assert.Equal({"Quick Dial", "Activation", "Contact"}, Topics().Take(3))
        Assert.Equal("Close", Topics().Last())
        ChooseTopic("Quick Dial")
        Assert.True(PageShows("Quick Dial keeps a list of numbers"))
        ' Choosing Close must also remove the three help files kept beside the program.
        ChooseTopic("Close")
        Assert.False(File.Exists(ProgramFolder & "help.htm"))
        Assert.False(File.Exists(ProgramFolder & "nohelp.htm"))
        Assert.False(File.Exists(ProgramFolder & "help.txt"))
    End Sub

    <Fact>
    Public Sub TopicWithoutWebAddressShowsNoHelpPage()
        Run(Sub() App.Forms.frmHelp.Show())
        Try
            ChooseTopic("Contact")
            Assert.True(PageShows("Online help is unavailable at this time."))
        Finally
            Run(Sub() App.Forms.frmHelp.Close())
        End Try
    End Sub

    <Fact>
    Public Sub HelpWithoutListSaysUnavailable()
        ' The proxy in force is kept here so Finally can restore it for the tests that follow.
        Dim sites As IWebProxy = WebRequest.DefaultWebProxy
        ' Nothing listens here: the help site is out of reach.
        WebRequest.DefaultWebProxy = New WebProxy("http://127.0.0.1:9/")
        Try
            Run(Sub() App.Forms.frmHelp.Show())
            ' Without a topic list the menu starts with a single unavailable entry, and the page
            ' shows the fallback text.
            Assert.Equal("Online Help Unavailable", Topics().First())
            Assert.True(PageShows("Online help is unavailable at this time."))
        Finally
            WebRequest.DefaultWebProxy = sites
            Run(Sub() App.Forms.frmHelp.Close())
        End Try
    End Sub
End Class
