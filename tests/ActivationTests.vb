''' <summary>
''' Opening the main window with a refused licence leaves Quick Dial and Update disabled and shows
''' the activation window, titled with a software key number. A single-space address and an unknown
''' address each draw exactly one message box with its own text, and SoftwareValid stays false.
''' </summary>
<Collection("Forms")>
Public Class ActivationTests
    <Fact>
    Public Sub RefusedLicenceLocksMainWindowAndActivateAnswers()
        Run(Sub() App.Forms.frmMain.Show())
        Run(Sub()
                Assert.False(App.Forms.frmMain.butQuickDial.Enabled)
                Assert.False(App.Forms.frmMain.butUpdate.Enabled)
                Assert.True(App.Forms.frmActivation.Visible)
                Assert.Matches("^Software Key -?[0-9]+$", App.Forms.frmActivation.Text)
                App.Forms.frmActivation.txtEmailAddress.Text = " "
            End Sub)
        Assert.Equal({"No Email address entered."}, Answering(DialogResult.OK, Sub() App.Forms.frmActivation.buActivate.PerformClick()))
        Run(Sub() App.Forms.frmActivation.txtEmailAddress.Text = "buyer@example.com")
        Assert.Equal({"Email address not found please use the email address you used to send payment."}, Answering(DialogResult.OK, Sub() App.Forms.frmActivation.buActivate.PerformClick()))
        Run(Sub() Assert.False(App.Forms.frmActivation.SoftwareValid))
    End Sub
End Class
