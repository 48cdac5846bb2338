Public Class frmMain
    ''' <summary>
    ''' True while frmQuickDial has number.txt open.
    ''' </summary>
    Public FileOpened As Boolean = False
    Public AreaCode As String

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Without a licence the buttons stay disabled and nothing else starts.
        If frmActivation.SoftwareActivated() = False Then Exit Sub
        butQuickDial.Enabled = True
        butUpdate.Enabled = True
        frmUpdate.CheckForUpdate()
    End Sub

    Private Sub butQuickDial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butQuickDial.Click
        frmQuickDial.Show()
    End Sub

    Private Sub butUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butUpdate.Click
        frmUpdate.Show()
    End Sub
End Class
