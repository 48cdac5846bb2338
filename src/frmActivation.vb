''' <summary>
''' Decides whether the application may keep running by querying an activation web service, and lets
''' the user activate with a payment email address. A volume serial number from the first fixed
''' drive becomes the computer key that goes into every request URL. Each request loads a page in
''' the embedded WebBrowser1 and waits for it to finish. The page's plain text then sets
''' SoftwareValid and decides whether the form hides or stays shown. SoftwareActivated runs the
''' whole check: a usage count, a possible increment, and a validity check once the count passes
''' ActivationNumber.
''' </summary>
Public Class frmActivation
    Public ItemPrice As String
    ''' <summary>
    ''' Usage limit compared numerically with the count the server returns in SoftwareActivated. A
    ''' count equal to this value still counts as within the limit.
    ''' </summary>
    Public ActivationNumber As String = 10
    Public SoftwareValid As Boolean = False
    Private BuyNowLink As String = "https://www.paypal.com/cgi-bin/webscr?cmd=_s-xclick&hosted_button_id=YOUR_BUTTON_ID"
    Private DisplayText As String = "magicJack Blocker has run more then 10 times. If you have all ready paid for this software please enter your paypal email address you used when you sent payment. Please click on the help icon for more information."
    Private PageText As String = ""
    ''' <summary>
    ''' Set only by WebBrowser1_DocumentCompleted and polled by SendActivationLink, so each
    ''' navigation has to reset it to False first.
    ''' </summary>
    Private WepComplete As Boolean = False
    Private FormH As Integer = 200
    Private ServerTime As Date
    ''' <summary>
    ''' Holds the drive serial from SerialNumber and is sent as txtComputerName in every request.
    ''' </summary>
    Private ComputerName As String = Nothing
    Private Online As Boolean = False
    Private UrlLink As String = ""
    ''' <summary>
    ''' Sets Online to True only if the service root answers without an exception. Any failure,
    ''' including an HTTP error status, leaves it False.
    ''' </summary>
    Public Sub CheckSite()
        ' Refreshes ComputerName before callers build URLs from it.
        SerialNumber()
        Dim httpReq As System.Net.WebRequest
        Dim httpResp As System.Net.HttpWebResponse
        Dim httpURL As String = "http://www.activation-vendor.example"
        httpReq = System.Net.WebRequest.Create(httpURL)
        Try
            httpResp = httpReq.GetResponse
            httpReq.Abort()
            httpResp.Close()
            Online = True
        Catch ex As Exception
            Online = False
        End Try
    End Sub
    ''' <summary>
    ''' Loads the URL, waits for the document, then reads the page body as text into PageText, which
    ''' SoftwareActivated reads afterwards.
    ''' </summary>
    Public Sub SendActivationLink(ByVal UrlLink)
        WepComplete = False
        WebBrowser1.Navigate(UrlLink)
        ' Pumps the message loop so the DocumentCompleted event can fire. Without this, the loop
        ' would never see WepComplete change.
        Do While WepComplete = False
            System.Windows.Forms.Application.DoEvents()
        Loop
        Try
            Dim answer As String
            PageText = Trim(WebBrowser1.Document.Body.InnerText)
            ' Line breaks are removed so multi-line replies can match the exact strings below.
            PageText = Replace(PageText, vbCrLf, "")
            ' Text that matches none of these cases, such as a count reply, leaves SoftwareValid
            ' unchanged.
            Select Case PageText
                Case "Software is now activated. Thank You"
                    answer = MsgBox("You have correctly activated this software. Thank You.", MsgBoxStyle.Information, "Software activated.")
                    SoftwareValid = True
                    Opacity = 0
                    Hide()
                Case "Software already activated on anther computer."
                    answer = MsgBox("Software already activated on anther computer.", MsgBoxStyle.Information, "Software activated.")
                    ' Enlarges the form so the browser shows the reset page. That navigation is
                    ' not awaited, so its reply is read only on a later SendActivationLink call.
                    Height = 440
                    Dim url As Object = "http://www.activation-vendor.example/Activation/reset.aspx?txtProductName=" & My.Application.Info.ProductName & "&txtComputerName=" & ComputerName & "&txtEmail=" & Trim(txtEmailAddress.Text)
                    WebBrowser1.Navigate(url)
                    SoftwareValid = False
                Case "Software is now reset. You may close this window."
                    answer = MsgBox("You have correctly reset your software key. Thank You.", MsgBoxStyle.Information, "Software activated.")
                    SoftwareValid = True
                    Opacity = 0
                    Hide()
                Case "Email address not found!"
                    MessageBox.Show("Email address not found please use the email address you used to send payment.", "Email not Found", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    SoftwareValid = False
                Case "ENABLED"
                    SoftwareValid = True
                    Opacity = 0
                    Hide()
                Case "DISABLED"
                    MessageBox.Show("Software has been disabled on this computer. If you have gotten a refund for this software this is why. Please use anther email address.", "Software Disabled", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    SoftwareValid = False
                Case "NOT ACTIVATED"
                    SoftwareValid = False

            End Select
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Returns True when offline, when the count is within the limit, or when the check reports
    ''' valid. Otherwise it returns False and shows the form.
    ''' </summary>
    Public Function SoftwareActivated()
        CheckSite()
        ' An unreachable service is treated as activated.
        If Online = False Then
            Return True
        End If
        UrlLink = "http://www.activation-vendor.example/Activation/activate.aspx?txtProductName=" & My.Application.Info.ProductName & "&txtComputerName=" & ComputerName & "&txtUse=Show"
        SendActivationLink(UrlLink)
        ' For example, a reply "uses]7" splits into two parts, so sumCal is 7. Because 10 >= 7, a
        ' use is added and the result is True. For "uses]12", 12 exceeds 10, so the Check request
        ' runs. A reply without "]" gives a single part and falls through to False.
        Dim tempcal As Array = Split(PageText, "]")
        If tempcal.Length <> 1 Then
            Dim sumCal As Integer = Int(tempcal(1))
            If ActivationNumber >= sumCal Then
                UrlLink = "http://www.activation-vendor.example/Activation/activate.aspx?txtProductName=" & My.Application.Info.ProductName & "&txtComputerName=" & ComputerName & "&txtUse=Add"
                SendActivationLink(UrlLink)
                Return True
            ElseIf sumCal >= ActivationNumber Then
                SoftwareCheck()
                If SoftwareValid = True Then
                    Return True
                Else
                    Opacity = 1
                    Show()
                    Return False
                End If

            End If
        End If
        ' Reached when the count reply has no "]" separator.
        Return False
    End Function
    ''' <summary>
    ''' Result arrives through SoftwareValid, set by the page text handled in SendActivationLink.
    ''' </summary>
    Public Sub SoftwareCheck()
        UrlLink = "http://www.activation-vendor.example/Activation/activate.aspx?txtProductName=" & My.Application.Info.ProductName & "&txtComputerName=" & ComputerName & "&txtUse=Check"
        SendActivationLink(UrlLink)
    End Sub
    ''' <summary>
    ''' Late-bound Scripting.FileSystemObject calls walk the drives and stop at the first one whose
    ''' DriveType is 2, which is a fixed disk. That serial becomes both the form caption and
    ''' ComputerName.
    ''' </summary>
    Public Sub SerialNumber()
        Dim FsoObj As Object
        Dim DrivesObj As Object
        Dim cVol As Object
        Dim SerialNum As String
        FsoObj = CreateObject("Scripting.FileSystemObject")
        DrivesObj = FsoObj.GetType().InvokeMember("Drives", Reflection.BindingFlags.GetProperty, Nothing, FsoObj, Nothing)
        SerialNum = Nothing
        For Each cVol In DrivesObj
            Dim driveType As Integer = cVol.GetType.InvokeMember("DriveType", Reflection.BindingFlags.GetProperty, Nothing, cVol, Nothing)
            If driveType = 2 Then
                SerialNum = DirectCast(cVol.GetType.InvokeMember("SerialNumber", Reflection.BindingFlags.GetProperty, Nothing, cVol, Nothing), Integer)
                Exit For
            End If
        Next cVol
        SerialNum = Replace(SerialNum, "-", "")
        Text = "Software Key " & SerialNum
        ComputerName = SerialNum
    End Sub
    ''' <summary>
    ''' Shows the compact layout first. SendActivationLink later enlarges it for the reset page.
    ''' </summary>
    Private Sub frmActivation_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Height = FormH
        TopMost = True
        labDiscription.Text = DisplayText
        SerialNumber()
    End Sub
    ''' <summary>
    ''' Checks that the service is reachable before validating the email. The page reply is then
    ''' handled by SendActivationLink's cases.
    ''' </summary>
    Private Sub buActivate_Click(sender As Object, e As EventArgs) Handles buActivate.Click
        CheckSite()
        If Online = False Then
            MsgBox("Site is temporarily down please try again later.")
            Exit Sub
        End If
        If Trim(txtEmailAddress.Text) = "" Then
            MsgBox("No Email address entered.", MsgBoxStyle.Information, "Invaild Email Address")
            Exit Sub
        End If
        UrlLink = "http://www.activation-vendor.example/Activation/activate.aspx?txtProductName=" & My.Application.Info.ProductName & "&txtEmail=" & Trim(txtEmailAddress.Text) & "&txtComputerName=" & ComputerName & "&txtUse=Activate"
        SendActivationLink(UrlLink)
    End Sub
    Private Sub buClose_Click(sender As Object, e As EventArgs) Handles buClose.Click
        Opacity = 0
        Hide()
    End Sub
    Private Sub PictureBox2_Click(sender As Object, e As EventArgs) Handles PictureBox2.Click
        frmHelp.Show()
    End Sub
    ''' <summary>
    ''' Ends the wait loop in SendActivationLink.
    ''' </summary>
    Private Sub WebBrowser1_DocumentCompleted(sender As Object, e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles WebBrowser1.DocumentCompleted
        WepComplete = True
    End Sub
    Private Sub PictureBox1_Click(sender As Object, e As EventArgs) Handles PictureBox1.Click
        ' Opens the purchase link in Internet Explorer. The link label below does the same.
        System.Diagnostics.Process.Start("IEXPLORE.EXE", BuyNowLink)
    End Sub
    Private Sub Panel1_Paint(sender As Object, e As PaintEventArgs) Handles Panel1.Paint

    End Sub

    ''' <summary>
    ''' Requires network availability before opening the local help page from the application
    ''' folder.
    ''' </summary>
    Private Sub Label1_Click(sender As Object, e As EventArgs) Handles Label1.Click
        Dim MyConnected As Boolean = My.Computer.Network.IsAvailable
        If MyConnected = False Then
            MsgBox("You must first connect to the internet.", MsgBoxStyle.Information, "Conection not found.")
            Exit Sub
        End If
        Dim filepath As String
        filepath = My.Application.Info.DirectoryPath & "\Help\activation.htm"
        Process.Start("IEXPLORE.EXE", filepath)
    End Sub

    Private Sub Label3_Click(sender As Object, e As EventArgs) Handles Label3.Click

    End Sub

    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        System.Diagnostics.Process.Start("IEXPLORE.EXE", BuyNowLink)
    End Sub

End Class
