<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.butQuickDial = New System.Windows.Forms.Button()
        Me.butUpdate = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'butQuickDial
        '
        Me.butQuickDial.Enabled = False
        Me.butQuickDial.Location = New System.Drawing.Point(12, 12)
        Me.butQuickDial.Name = "butQuickDial"
        Me.butQuickDial.Size = New System.Drawing.Size(100, 32)
        Me.butQuickDial.TabIndex = 0
        Me.butQuickDial.Text = "Quick Dial"
        Me.butQuickDial.UseVisualStyleBackColor = True
        '
        'butUpdate
        '
        Me.butUpdate.Enabled = False
        Me.butUpdate.Location = New System.Drawing.Point(118, 12)
        Me.butUpdate.Name = "butUpdate"
        Me.butUpdate.Size = New System.Drawing.Size(100, 32)
        Me.butUpdate.TabIndex = 1
        Me.butUpdate.Text = "Update"
        Me.butUpdate.UseVisualStyleBackColor = True
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(230, 56)
        Me.Controls.Add(Me.butUpdate)
        Me.Controls.Add(Me.butQuickDial)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "magicJack Blocker"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents butQuickDial As System.Windows.Forms.Button
    Friend WithEvents butUpdate As System.Windows.Forms.Button
End Class
