<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class testPrinterForm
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(testPrinterForm))
        Me.sndTestPage = New System.Windows.Forms.Button()
        Me.CleanStep = New System.Windows.Forms.Label()
        Me.testAll = New System.Windows.Forms.Button()
        Me.PrinterCB = New System.Windows.Forms.ComboBox()
        Me.FixIt = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.fixProbCtxHelp = New System.Windows.Forms.Label()
        Me.CleanProgress = New System.Windows.Forms.ProgressBar()
        Me.sendReportLink = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lnkWELTATRO = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.shCutDesktop = New System.Windows.Forms.Label()
        Me.lblCheckForUpdates = New System.Windows.Forms.Label()
        Me.lnkFb = New System.Windows.Forms.Label()
        Me.lnkSupportForum = New System.Windows.Forms.Label()
        Me.FurtherHelpTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'sndTestPage
        '
        Me.sndTestPage.BackColor = System.Drawing.Color.Gold
        Me.sndTestPage.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.sndTestPage.FlatAppearance.BorderSize = 2
        Me.sndTestPage.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.sndTestPage.Font = New System.Drawing.Font("Franklin Gothic Demi Cond", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sndTestPage.ForeColor = System.Drawing.Color.Black
        Me.sndTestPage.Location = New System.Drawing.Point(17, 88)
        Me.sndTestPage.Name = "sndTestPage"
        Me.sndTestPage.Size = New System.Drawing.Size(175, 33)
        Me.sndTestPage.TabIndex = 0
        Me.sndTestPage.Text = "Send Test Page"
        Me.sndTestPage.UseVisualStyleBackColor = False
        '
        'CleanStep
        '
        Me.CleanStep.AutoSize = True
        Me.CleanStep.Font = New System.Drawing.Font("Franklin Gothic Medium Cond", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CleanStep.Location = New System.Drawing.Point(84, 33)
        Me.CleanStep.Name = "CleanStep"
        Me.CleanStep.Size = New System.Drawing.Size(58, 21)
        Me.CleanStep.TabIndex = 2
        Me.CleanStep.Text = "Ready..."
        '
        'testAll
        '
        Me.testAll.Font = New System.Drawing.Font("Franklin Gothic Demi Cond", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.testAll.ForeColor = System.Drawing.Color.Black
        Me.testAll.Location = New System.Drawing.Point(239, 88)
        Me.testAll.Name = "testAll"
        Me.testAll.Size = New System.Drawing.Size(192, 33)
        Me.testAll.TabIndex = 2
        Me.testAll.Text = "Test All Printers"
        Me.testAll.UseVisualStyleBackColor = True
        '
        'PrinterCB
        '
        Me.PrinterCB.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PrinterCB.FormattingEnabled = True
        Me.PrinterCB.Location = New System.Drawing.Point(7, 46)
        Me.PrinterCB.Name = "PrinterCB"
        Me.PrinterCB.Size = New System.Drawing.Size(434, 24)
        Me.PrinterCB.TabIndex = 1
        '
        'FixIt
        '
        Me.FixIt.BackColor = System.Drawing.Color.Red
        Me.FixIt.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.FixIt.FlatAppearance.BorderSize = 3
        Me.FixIt.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.FixIt.Font = New System.Drawing.Font("Franklin Gothic Demi Cond", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FixIt.ForeColor = System.Drawing.Color.White
        Me.FixIt.Location = New System.Drawing.Point(155, 96)
        Me.FixIt.Name = "FixIt"
        Me.FixIt.Size = New System.Drawing.Size(132, 49)
        Me.FixIt.TabIndex = 4
        Me.FixIt.Text = "Fix It!"
        Me.FixIt.UseVisualStyleBackColor = False
        '
        'btnClose
        '
        Me.btnClose.BackColor = System.Drawing.Color.DarkGreen
        Me.btnClose.FlatAppearance.BorderColor = System.Drawing.Color.Ivory
        Me.btnClose.FlatAppearance.BorderSize = 2
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.Font = New System.Drawing.Font("Franklin Gothic Demi Cond", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.ForeColor = System.Drawing.Color.Ivory
        Me.btnClose.Location = New System.Drawing.Point(366, 477)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(93, 33)
        Me.btnClose.TabIndex = 5
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.PrinterCB)
        Me.GroupBox1.Controls.Add(Me.testAll)
        Me.GroupBox1.Controls.Add(Me.sndTestPage)
        Me.GroupBox1.Font = New System.Drawing.Font("Franklin Gothic Demi Cond", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.Color.Yellow
        Me.GroupBox1.Location = New System.Drawing.Point(12, 194)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(447, 139)
        Me.GroupBox1.TabIndex = 8
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Test It"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.fixProbCtxHelp)
        Me.GroupBox2.Controls.Add(Me.CleanProgress)
        Me.GroupBox2.Controls.Add(Me.CleanStep)
        Me.GroupBox2.Controls.Add(Me.FixIt)
        Me.GroupBox2.Controls.Add(Me.sendReportLink)
        Me.GroupBox2.Font = New System.Drawing.Font("Franklin Gothic Demi Cond", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.ForeColor = System.Drawing.Color.Lime
        Me.GroupBox2.Location = New System.Drawing.Point(12, 27)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(447, 158)
        Me.GroupBox2.TabIndex = 9
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Fix It"
        '
        'fixProbCtxHelp
        '
        Me.fixProbCtxHelp.AutoSize = True
        Me.fixProbCtxHelp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.fixProbCtxHelp.Font = New System.Drawing.Font("Franklin Gothic Demi Cond", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fixProbCtxHelp.ForeColor = System.Drawing.Color.Yellow
        Me.fixProbCtxHelp.Location = New System.Drawing.Point(316, 108)
        Me.fixProbCtxHelp.Name = "fixProbCtxHelp"
        Me.fixProbCtxHelp.Size = New System.Drawing.Size(50, 24)
        Me.fixProbCtxHelp.TabIndex = 6
        Me.fixProbCtxHelp.Text = "Help!"
        Me.fixProbCtxHelp.Visible = False
        '
        'CleanProgress
        '
        Me.CleanProgress.Location = New System.Drawing.Point(87, 57)
        Me.CleanProgress.Name = "CleanProgress"
        Me.CleanProgress.Size = New System.Drawing.Size(274, 23)
        Me.CleanProgress.TabIndex = 5
        '
        'sendReportLink
        '
        Me.sendReportLink.AutoSize = True
        Me.sendReportLink.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.sendReportLink.Cursor = System.Windows.Forms.Cursors.Hand
        Me.sendReportLink.Font = New System.Drawing.Font("Franklin Gothic Demi Cond", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sendReportLink.ForeColor = System.Drawing.Color.SkyBlue
        Me.sendReportLink.Location = New System.Drawing.Point(6, 83)
        Me.sendReportLink.Name = "sendReportLink"
        Me.sendReportLink.Size = New System.Drawing.Size(176, 63)
        Me.sendReportLink.TabIndex = 7
        Me.sendReportLink.Text = "Please help us improve" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Requires NO personal " & _
            "info." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "           Click here"
        Me.sendReportLink.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Orange
        Me.Label1.Location = New System.Drawing.Point(239, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(204, 22)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Print Queue Cleaner 1.7"
        '
        'lnkWELTATRO
        '
        Me.lnkWELTATRO.AutoSize = True
        Me.lnkWELTATRO.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lnkWELTATRO.Font = New System.Drawing.Font("Franklin Gothic Medium Cond", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkWELTATRO.ForeColor = System.Drawing.Color.Orange
        Me.lnkWELTATRO.Location = New System.Drawing.Point(9, 492)
        Me.lnkWELTATRO.Name = "lnkWELTATRO"
        Me.lnkWELTATRO.Size = New System.Drawing.Size(209, 17)
        Me.lnkWELTATRO.TabIndex = 11
        Me.lnkWELTATRO.Text = "Example Software - vendor.example"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.shCutDesktop)
        Me.GroupBox3.Controls.Add(Me.lblCheckForUpdates)
        Me.GroupBox3.Controls.Add(Me.lnkFb)
        Me.GroupBox3.Controls.Add(Me.lnkSupportForum)
        Me.GroupBox3.Cursor = System.Windows.Forms.Cursors.Default
        Me.GroupBox3.Font = New System.Drawing.Font("Franklin Gothic Demi Cond", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.ForeColor = System.Drawing.Color.DeepSkyBlue
        Me.GroupBox3.Location = New System.Drawing.Point(12, 346)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(447, 110)
        Me.GroupBox3.TabIndex = 12
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Next Steps"
        '
        'shCutDesktop
        '
        Me.shCutDesktop.AutoSize = True
        Me.shCutDesktop.Cursor = System.Windows.Forms.Cursors.Hand
        Me.shCutDesktop.Font = New System.Drawing.Font("Franklin Gothic Demi Cond", 13.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.shCutDesktop.ForeColor = System.Drawing.Color.Orange
        Me.shCutDesktop.Location = New System.Drawing.Point(195, 42)
        Me.shCutDesktop.Name = "shCutDesktop"
        Me.shCutDesktop.Size = New System.Drawing.Size(185, 23)
        Me.shCutDesktop.TabIndex = 3
        Me.shCutDesktop.Text = "Create Desktop Shortcut"
        '
        'lblCheckForUpdates
        '
        Me.lblCheckForUpdates.AutoSize = True
        Me.lblCheckForUpdates.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblCheckForUpdates.Font = New System.Drawing.Font("Franklin Gothic Demi Cond", 13.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCheckForUpdates.ForeColor = System.Drawing.Color.MediumTurquoise
        Me.lblCheckForUpdates.Location = New System.Drawing.Point(196, 72)
        Me.lblCheckForUpdates.Name = "lblCheckForUpdates"
        Me.lblCheckForUpdates.Size = New System.Drawing.Size(217, 23)
        Me.lblCheckForUpdates.TabIndex = 2
        Me.lblCheckForUpdates.Text = "Updates and Announcements"
        '
        'lnkFb
        '
        Me.lnkFb.AutoSize = True
        Me.lnkFb.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lnkFb.Font = New System.Drawing.Font("Franklin Gothic Demi Cond", 13.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkFb.ForeColor = System.Drawing.Color.PaleGoldenrod
        Me.lnkFb.Location = New System.Drawing.Point(9, 72)
        Me.lnkFb.Name = "lnkFb"
        Me.lnkFb.Size = New System.Drawing.Size(79, 23)
        Me.lnkFb.TabIndex = 1
        Me.lnkFb.Text = "Facebook"
        '
        'lnkSupportForum
        '
        Me.lnkSupportForum.AutoSize = True
        Me.lnkSupportForum.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lnkSupportForum.Font = New System.Drawing.Font("Franklin Gothic Demi Cond", 13.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkSupportForum.ForeColor = System.Drawing.Color.PaleGoldenrod
        Me.lnkSupportForum.Location = New System.Drawing.Point(9, 43)
        Me.lnkSupportForum.Name = "lnkSupportForum"
        Me.lnkSupportForum.Size = New System.Drawing.Size(115, 23)
        Me.lnkSupportForum.TabIndex = 0
        Me.lnkSupportForum.Text = "Support Forum"
        '
        'FurtherHelpTip
        '
        Me.FurtherHelpTip.ToolTipTitle = "Additional Help"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(200, 5)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(37, 36)
        Me.PictureBox1.TabIndex = 13
        Me.PictureBox1.TabStop = False
        '
        'testPrinterForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.ClientSize = New System.Drawing.Size(471, 520)
        Me.ControlBox = False
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.lnkWELTATRO)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnClose)
        Me.ForeColor = System.Drawing.Color.DarkOrange
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "testPrinterForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents sndTestPage As System.Windows.Forms.Button
    Friend WithEvents CleanStep As System.Windows.Forms.Label
    Friend WithEvents PrinterCB As System.Windows.Forms.ComboBox
    Friend WithEvents FixIt As System.Windows.Forms.Button
    Friend WithEvents testAll As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lnkWELTATRO As System.Windows.Forms.Label
    Friend WithEvents CleanProgress As System.Windows.Forms.ProgressBar
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents lnkSupportForum As System.Windows.Forms.Label
    Friend WithEvents lnkFb As System.Windows.Forms.Label
    Friend WithEvents lblCheckForUpdates As System.Windows.Forms.Label
    Friend WithEvents shCutDesktop As System.Windows.Forms.Label
    Friend WithEvents fixProbCtxHelp As System.Windows.Forms.Label
    Friend WithEvents sendReportLink As System.Windows.Forms.Label
    Friend WithEvents FurtherHelpTip As System.Windows.Forms.ToolTip
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
End Class
