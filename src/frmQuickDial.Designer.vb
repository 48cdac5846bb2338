<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmQuickDial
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmQuickDial))
        Me.cobNumber = New System.Windows.Forms.ComboBox
        Me.txtName = New System.Windows.Forms.TextBox
        Me.txtPhoneNumber = New System.Windows.Forms.MaskedTextBox
        Me.butAdd = New System.Windows.Forms.Button
        Me.butDelete = New System.Windows.Forms.Button
        Me.butSave = New System.Windows.Forms.Button
        Me.labNumber = New System.Windows.Forms.Label
        Me.labPhoneNumber = New System.Windows.Forms.Label
        Me.labName = New System.Windows.Forms.Label
        Me.picHelp = New System.Windows.Forms.PictureBox
        Me.butClose = New System.Windows.Forms.Button
        Me.lvNumbers = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.labAreaCode = New System.Windows.Forms.Label
        Me.txtAreaCode = New System.Windows.Forms.MaskedTextBox
        Me.picUp = New System.Windows.Forms.PictureBox
        Me.picDown = New System.Windows.Forms.PictureBox
        Me.labTitle = New System.Windows.Forms.Label
        Me.picExit = New System.Windows.Forms.PictureBox
        Me.picStart = New System.Windows.Forms.PictureBox
        Me.DailNumberAddYesNo = New System.Windows.Forms.CheckBox
        CType(Me.picHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picUp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picExit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picStart, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cobNumber
        '
        Me.cobNumber.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(244, Byte), Integer), CType(CType(244, Byte), Integer))
        Me.cobNumber.FormattingEnabled = True
        Me.cobNumber.Location = New System.Drawing.Point(12, 80)
        Me.cobNumber.Name = "cobNumber"
        Me.cobNumber.Size = New System.Drawing.Size(62, 21)
        Me.cobNumber.TabIndex = 2
        '
        'txtName
        '
        Me.txtName.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(244, Byte), Integer), CType(CType(244, Byte), Integer))
        Me.txtName.Location = New System.Drawing.Point(177, 80)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(117, 20)
        Me.txtName.TabIndex = 4
        '
        'txtPhoneNumber
        '
        Me.txtPhoneNumber.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(244, Byte), Integer), CType(CType(244, Byte), Integer))
        Me.txtPhoneNumber.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPhoneNumber.Location = New System.Drawing.Point(80, 80)
        Me.txtPhoneNumber.Mask = "(999) 000-0000"
        Me.txtPhoneNumber.Name = "txtPhoneNumber"
        Me.txtPhoneNumber.Size = New System.Drawing.Size(91, 20)
        Me.txtPhoneNumber.TabIndex = 3
        '
        'butAdd
        '
        Me.butAdd.Location = New System.Drawing.Point(13, 283)
        Me.butAdd.Name = "butAdd"
        Me.butAdd.Size = New System.Drawing.Size(48, 23)
        Me.butAdd.TabIndex = 5
        Me.butAdd.TabStop = False
        Me.butAdd.Text = "Add"
        Me.butAdd.UseVisualStyleBackColor = True
        '
        'butDelete
        '
        Me.butDelete.Enabled = False
        Me.butDelete.Location = New System.Drawing.Point(67, 283)
        Me.butDelete.Name = "butDelete"
        Me.butDelete.Size = New System.Drawing.Size(49, 23)
        Me.butDelete.TabIndex = 6
        Me.butDelete.TabStop = False
        Me.butDelete.Text = "Delete"
        Me.butDelete.UseVisualStyleBackColor = True
        '
        'butSave
        '
        Me.butSave.Enabled = False
        Me.butSave.Location = New System.Drawing.Point(122, 283)
        Me.butSave.Name = "butSave"
        Me.butSave.Size = New System.Drawing.Size(49, 23)
        Me.butSave.TabIndex = 7
        Me.butSave.TabStop = False
        Me.butSave.Text = "Save"
        Me.butSave.UseVisualStyleBackColor = True
        '
        'labNumber
        '
        Me.labNumber.AutoSize = True
        Me.labNumber.BackColor = System.Drawing.Color.Transparent
        Me.labNumber.ForeColor = System.Drawing.Color.White
        Me.labNumber.Location = New System.Drawing.Point(17, 65)
        Me.labNumber.Name = "labNumber"
        Me.labNumber.Size = New System.Drawing.Size(51, 13)
        Me.labNumber.TabIndex = 8
        Me.labNumber.Text = "* Number"
        '
        'labPhoneNumber
        '
        Me.labPhoneNumber.AutoSize = True
        Me.labPhoneNumber.BackColor = System.Drawing.Color.Transparent
        Me.labPhoneNumber.ForeColor = System.Drawing.Color.White
        Me.labPhoneNumber.Location = New System.Drawing.Point(77, 65)
        Me.labPhoneNumber.Name = "labPhoneNumber"
        Me.labPhoneNumber.Size = New System.Drawing.Size(78, 13)
        Me.labPhoneNumber.TabIndex = 9
        Me.labPhoneNumber.Text = "Phone Number"
        '
        'labName
        '
        Me.labName.AutoSize = True
        Me.labName.BackColor = System.Drawing.Color.Transparent
        Me.labName.ForeColor = System.Drawing.Color.White
        Me.labName.Location = New System.Drawing.Point(174, 65)
        Me.labName.Name = "labName"
        Me.labName.Size = New System.Drawing.Size(35, 13)
        Me.labName.TabIndex = 10
        Me.labName.Text = "Name"
        '
        'picHelp
        '
        Me.picHelp.BackColor = System.Drawing.Color.Transparent
        Me.picHelp.BackgroundImage = CType(resources.GetObject("picHelp.BackgroundImage"), System.Drawing.Image)
        Me.picHelp.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.picHelp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picHelp.Location = New System.Drawing.Point(256, 12)
        Me.picHelp.Name = "picHelp"
        Me.picHelp.Size = New System.Drawing.Size(20, 18)
        Me.picHelp.TabIndex = 11
        Me.picHelp.TabStop = False
        '
        'butClose
        '
        Me.butClose.Location = New System.Drawing.Point(177, 283)
        Me.butClose.Name = "butClose"
        Me.butClose.Size = New System.Drawing.Size(49, 23)
        Me.butClose.TabIndex = 12
        Me.butClose.TabStop = False
        Me.butClose.Text = "Close"
        Me.butClose.UseVisualStyleBackColor = True
        '
        'lvNumbers
        '
        Me.lvNumbers.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(244, Byte), Integer), CType(CType(244, Byte), Integer))
        Me.lvNumbers.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3})
        Me.lvNumbers.FullRowSelect = True
        Me.lvNumbers.GridLines = True
        Me.lvNumbers.Location = New System.Drawing.Point(12, 105)
        Me.lvNumbers.MultiSelect = False
        Me.lvNumbers.Name = "lvNumbers"
        Me.lvNumbers.Size = New System.Drawing.Size(282, 172)
        Me.lvNumbers.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lvNumbers.TabIndex = 13
        Me.lvNumbers.TabStop = False
        Me.lvNumbers.UseCompatibleStateImageBehavior = False
        Me.lvNumbers.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Number"
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Phone Number"
        Me.ColumnHeader2.Width = 90
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Name"
        Me.ColumnHeader3.Width = 110
        '
        'labAreaCode
        '
        Me.labAreaCode.AutoSize = True
        Me.labAreaCode.BackColor = System.Drawing.Color.Transparent
        Me.labAreaCode.ForeColor = System.Drawing.Color.White
        Me.labAreaCode.Location = New System.Drawing.Point(56, 42)
        Me.labAreaCode.Name = "labAreaCode"
        Me.labAreaCode.Size = New System.Drawing.Size(82, 13)
        Me.labAreaCode.TabIndex = 14
        Me.labAreaCode.Text = "Your Area Code"
        '
        'txtAreaCode
        '
        Me.txtAreaCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(244, Byte), Integer), CType(CType(244, Byte), Integer))
        Me.txtAreaCode.Location = New System.Drawing.Point(12, 35)
        Me.txtAreaCode.Mask = "000"
        Me.txtAreaCode.Name = "txtAreaCode"
        Me.txtAreaCode.Size = New System.Drawing.Size(38, 20)
        Me.txtAreaCode.TabIndex = 1
        Me.txtAreaCode.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'picUp
        '
        Me.picUp.BackColor = System.Drawing.Color.Transparent
        Me.picUp.BackgroundImage = CType(resources.GetObject("picUp.BackgroundImage"), System.Drawing.Image)
        Me.picUp.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.picUp.Location = New System.Drawing.Point(238, 283)
        Me.picUp.Name = "picUp"
        Me.picUp.Size = New System.Drawing.Size(25, 23)
        Me.picUp.TabIndex = 15
        Me.picUp.TabStop = False
        '
        'picDown
        '
        Me.picDown.BackColor = System.Drawing.Color.Transparent
        Me.picDown.BackgroundImage = CType(resources.GetObject("picDown.BackgroundImage"), System.Drawing.Image)
        Me.picDown.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.picDown.Location = New System.Drawing.Point(269, 283)
        Me.picDown.Name = "picDown"
        Me.picDown.Size = New System.Drawing.Size(25, 23)
        Me.picDown.TabIndex = 16
        Me.picDown.TabStop = False
        '
        'labTitle
        '
        Me.labTitle.AutoSize = True
        Me.labTitle.BackColor = System.Drawing.Color.Transparent
        Me.labTitle.ForeColor = System.Drawing.Color.Black
        Me.labTitle.Location = New System.Drawing.Point(38, 15)
        Me.labTitle.Name = "labTitle"
        Me.labTitle.Size = New System.Drawing.Size(56, 13)
        Me.labTitle.TabIndex = 17
        Me.labTitle.Text = "Quick Dial"
        '
        'picExit
        '
        Me.picExit.BackColor = System.Drawing.Color.Transparent
        Me.picExit.BackgroundImage = CType(resources.GetObject("picExit.BackgroundImage"), System.Drawing.Image)
        Me.picExit.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.picExit.Location = New System.Drawing.Point(275, 12)
        Me.picExit.Name = "picExit"
        Me.picExit.Size = New System.Drawing.Size(20, 18)
        Me.picExit.TabIndex = 20
        Me.picExit.TabStop = False
        '
        'picStart
        '
        Me.picStart.BackColor = System.Drawing.Color.Transparent
        Me.picStart.Image = CType(resources.GetObject("picStart.Image"), System.Drawing.Image)
        Me.picStart.Location = New System.Drawing.Point(12, 11)
        Me.picStart.Name = "picStart"
        Me.picStart.Size = New System.Drawing.Size(20, 18)
        Me.picStart.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picStart.TabIndex = 21
        Me.picStart.TabStop = False
        '
        'DailNumberAddYesNo
        '
        Me.DailNumberAddYesNo.AutoSize = True
        Me.DailNumberAddYesNo.BackColor = System.Drawing.Color.Transparent
        Me.DailNumberAddYesNo.Checked = True
        Me.DailNumberAddYesNo.CheckState = System.Windows.Forms.CheckState.Checked
        Me.DailNumberAddYesNo.ForeColor = System.Drawing.Color.White
        Me.DailNumberAddYesNo.Location = New System.Drawing.Point(173, 41)
        Me.DailNumberAddYesNo.Name = "DailNumberAddYesNo"
        Me.DailNumberAddYesNo.Size = New System.Drawing.Size(118, 17)
        Me.DailNumberAddYesNo.TabIndex = 22
        Me.DailNumberAddYesNo.Text = "Dialed Number Add"
        Me.DailNumberAddYesNo.UseVisualStyleBackColor = False
        '
        'frmQuickDial
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(1, Byte), Integer))
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(307, 314)
        Me.Controls.Add(Me.DailNumberAddYesNo)
        Me.Controls.Add(Me.picStart)
        Me.Controls.Add(Me.picExit)
        Me.Controls.Add(Me.labTitle)
        Me.Controls.Add(Me.picDown)
        Me.Controls.Add(Me.picUp)
        Me.Controls.Add(Me.txtAreaCode)
        Me.Controls.Add(Me.labAreaCode)
        Me.Controls.Add(Me.lvNumbers)
        Me.Controls.Add(Me.butClose)
        Me.Controls.Add(Me.picHelp)
        Me.Controls.Add(Me.labName)
        Me.Controls.Add(Me.labPhoneNumber)
        Me.Controls.Add(Me.labNumber)
        Me.Controls.Add(Me.butSave)
        Me.Controls.Add(Me.butDelete)
        Me.Controls.Add(Me.butAdd)
        Me.Controls.Add(Me.txtPhoneNumber)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.cobNumber)
        Me.DoubleBuffered = True
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmQuickDial"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Quick Dial"
        Me.TopMost = True
        Me.TransparencyKey = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(1, Byte), Integer))
        CType(Me.picHelp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picUp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picExit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picStart, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cobNumber As System.Windows.Forms.ComboBox
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents txtPhoneNumber As System.Windows.Forms.MaskedTextBox
    Friend WithEvents butAdd As System.Windows.Forms.Button
    Friend WithEvents butDelete As System.Windows.Forms.Button
    Friend WithEvents butSave As System.Windows.Forms.Button
    Friend WithEvents labNumber As System.Windows.Forms.Label
    Friend WithEvents labPhoneNumber As System.Windows.Forms.Label
    Friend WithEvents labName As System.Windows.Forms.Label
    Friend WithEvents picHelp As System.Windows.Forms.PictureBox
    Friend WithEvents butClose As System.Windows.Forms.Button
    Friend WithEvents lvNumbers As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents labAreaCode As System.Windows.Forms.Label
    Friend WithEvents txtAreaCode As System.Windows.Forms.MaskedTextBox
    Friend WithEvents picUp As System.Windows.Forms.PictureBox
    Friend WithEvents picDown As System.Windows.Forms.PictureBox
    Friend WithEvents labTitle As System.Windows.Forms.Label
    Friend WithEvents picExit As System.Windows.Forms.PictureBox
    Friend WithEvents picStart As System.Windows.Forms.PictureBox
    Friend WithEvents DailNumberAddYesNo As System.Windows.Forms.CheckBox
End Class
