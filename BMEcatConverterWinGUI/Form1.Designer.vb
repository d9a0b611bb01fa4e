<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.btStartConversion = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.mn1File = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnChooseInfile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnChooseOutDir = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnChooseSchema = New System.Windows.Forms.ToolStripMenuItem()
        Me.mn1Actions = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnStartConversion = New System.Windows.Forms.ToolStripMenuItem()
        Me.mn1Help = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnFAQ = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.rtbLog = New System.Windows.Forms.RichTextBox()
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel()
        Me.lblDownloadSchema = New System.Windows.Forms.LinkLabel()
        Me.ckboxTestmode = New System.Windows.Forms.CheckBox()
        Me.LinkLabel3 = New System.Windows.Forms.LinkLabel()
        Me.MenuStrip1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(41, 74)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(159, 27)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "Choose InFile"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(206, 75)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(553, 23)
        Me.TextBox1.TabIndex = 1
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(206, 104)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(553, 23)
        Me.TextBox2.TabIndex = 3
        '
        'btStartConversion
        '
        Me.btStartConversion.Location = New System.Drawing.Point(41, 170)
        Me.btStartConversion.Name = "btStartConversion"
        Me.btStartConversion.Size = New System.Drawing.Size(159, 27)
        Me.btStartConversion.TabIndex = 2
        Me.btStartConversion.Text = "Start Conversion"
        Me.btStartConversion.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(41, 104)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(159, 27)
        Me.Button3.TabIndex = 4
        Me.Button3.Text = "Choose Output Directory"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(41, 137)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(159, 27)
        Me.Button4.TabIndex = 7
        Me.Button4.Text = "Choose Schema (optional)"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(206, 137)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(553, 23)
        Me.TextBox3.TabIndex = 6
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mn1File, Me.mn1Actions, Me.mn1Help})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(908, 24)
        Me.MenuStrip1.TabIndex = 8
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'mn1File
        '
        Me.mn1File.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnChooseInfile, Me.mnChooseOutDir, Me.mnChooseSchema})
        Me.mn1File.Name = "mn1File"
        Me.mn1File.Size = New System.Drawing.Size(37, 20)
        Me.mn1File.Text = "File"
        '
        'mnChooseInfile
        '
        Me.mnChooseInfile.Name = "mnChooseInfile"
        Me.mnChooseInfile.ShortcutKeys = System.Windows.Forms.Keys.F10
        Me.mnChooseInfile.Size = New System.Drawing.Size(239, 22)
        Me.mnChooseInfile.Text = "Choose InFile"
        '
        'mnChooseOutDir
        '
        Me.mnChooseOutDir.Name = "mnChooseOutDir"
        Me.mnChooseOutDir.ShortcutKeys = System.Windows.Forms.Keys.F11
        Me.mnChooseOutDir.Size = New System.Drawing.Size(239, 22)
        Me.mnChooseOutDir.Text = "Set Output Directory"
        '
        'mnChooseSchema
        '
        Me.mnChooseSchema.Name = "mnChooseSchema"
        Me.mnChooseSchema.ShortcutKeys = System.Windows.Forms.Keys.F12
        Me.mnChooseSchema.Size = New System.Drawing.Size(239, 22)
        Me.mnChooseSchema.Text = "Choose Schema (optional)"
        '
        'mn1Actions
        '
        Me.mn1Actions.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnStartConversion})
        Me.mn1Actions.Name = "mn1Actions"
        Me.mn1Actions.Size = New System.Drawing.Size(59, 20)
        Me.mn1Actions.Text = "Actions"
        '
        'mnStartConversion
        '
        Me.mnStartConversion.Name = "mnStartConversion"
        Me.mnStartConversion.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.mnStartConversion.Size = New System.Drawing.Size(180, 22)
        Me.mnStartConversion.Text = "Start Conversion"
        '
        'mn1Help
        '
        Me.mn1Help.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnFAQ, Me.mnAbout})
        Me.mn1Help.Name = "mn1Help"
        Me.mn1Help.Size = New System.Drawing.Size(44, 20)
        Me.mn1Help.Text = "Help"
        '
        'mnFAQ
        '
        Me.mnFAQ.Name = "mnFAQ"
        Me.mnFAQ.ShortcutKeys = System.Windows.Forms.Keys.F1
        Me.mnFAQ.Size = New System.Drawing.Size(314, 22)
        Me.mnFAQ.Text = "FAQ"
        '
        'mnAbout
        '
        Me.mnAbout.Name = "mnAbout"
        Me.mnAbout.Size = New System.Drawing.Size(314, 22)
        Me.mnAbout.Text = "Website: www.catalogtools.example | Email: info@catalogtools.example"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Font = New System.Drawing.Font("Segoe UI", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.LinkLabel1.Location = New System.Drawing.Point(6, 19)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(0, 13)
        Me.LinkLabel1.TabIndex = 10
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rtbLog)
        Me.GroupBox1.Controls.Add(Me.LinkLabel1)
        Me.GroupBox1.Location = New System.Drawing.Point(206, 170)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.GroupBox1.Size = New System.Drawing.Size(560, 298)
        Me.GroupBox1.TabIndex = 11
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Infos"
        '
        'rtbLog
        '
        Me.rtbLog.BackColor = System.Drawing.SystemColors.Control
        Me.rtbLog.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtbLog.Font = New System.Drawing.Font("Segoe UI", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.rtbLog.Location = New System.Drawing.Point(6, 37)
        Me.rtbLog.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.rtbLog.Name = "rtbLog"
        Me.rtbLog.Size = New System.Drawing.Size(548, 245)
        Me.rtbLog.TabIndex = 11
        Me.rtbLog.Text = ""
        '
        'LinkLabel2
        '
        Me.LinkLabel2.AutoSize = True
        Me.LinkLabel2.Location = New System.Drawing.Point(774, 76)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Size = New System.Drawing.Size(112, 15)
        Me.LinkLabel2.TabIndex = 12
        Me.LinkLabel2.TabStop = True
        Me.LinkLabel2.Tag = ""
        Me.LinkLabel2.Text = "Download Template"
        '
        'lblDownloadSchema
        '
        Me.lblDownloadSchema.AutoSize = True
        Me.lblDownloadSchema.Location = New System.Drawing.Point(774, 137)
        Me.lblDownloadSchema.Name = "lblDownloadSchema"
        Me.lblDownloadSchema.Size = New System.Drawing.Size(109, 15)
        Me.lblDownloadSchema.TabIndex = 13
        Me.lblDownloadSchema.TabStop = True
        Me.lblDownloadSchema.Tag = ""
        Me.lblDownloadSchema.Text = "Download Schema "
        '
        'ckboxTestmode
        '
        Me.ckboxTestmode.AutoSize = True
        Me.ckboxTestmode.Location = New System.Drawing.Point(41, 203)
        Me.ckboxTestmode.Name = "ckboxTestmode"
        Me.ckboxTestmode.Size = New System.Drawing.Size(113, 19)
        Me.ckboxTestmode.TabIndex = 14
        Me.ckboxTestmode.Text = "Run in testmode"
        Me.ckboxTestmode.UseVisualStyleBackColor = True
        '
        'LinkLabel3
        '
        Me.LinkLabel3.AutoSize = True
        Me.LinkLabel3.Location = New System.Drawing.Point(773, 182)
        Me.LinkLabel3.Name = "LinkLabel3"
        Me.LinkLabel3.Size = New System.Drawing.Size(86, 15)
        Me.LinkLabel3.TabIndex = 15
        Me.LinkLabel3.TabStop = True
        Me.LinkLabel3.Tag = ""
        Me.LinkLabel3.Text = "Give Feedback "
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(908, 480)
        Me.Controls.Add(Me.LinkLabel3)
        Me.Controls.Add(Me.ckboxTestmode)
        Me.Controls.Add(Me.lblDownloadSchema)
        Me.Controls.Add(Me.LinkLabel2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.btStartConversion)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "Form1"
        Me.Text = "BMEcatConverterWinGUI"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents FolderBrowserDialog1 As FolderBrowserDialog
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    Friend WithEvents Button1 As Button
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents TextBox2 As TextBox
    Friend WithEvents btStartConversion As Button
    Friend WithEvents Button3 As Button
    Friend WithEvents Button4 As Button
    Friend WithEvents TextBox3 As TextBox
    Friend WithEvents MenuStrip1 As MenuStrip
    Friend WithEvents mn1File As ToolStripMenuItem
    Friend WithEvents mn1Help As ToolStripMenuItem
    Friend WithEvents mnChooseInfile As ToolStripMenuItem
    Friend WithEvents mnChooseOutDir As ToolStripMenuItem
    Friend WithEvents mnChooseSchema As ToolStripMenuItem
    Friend WithEvents mnFAQ As ToolStripMenuItem
    Friend WithEvents mnAbout As ToolStripMenuItem
    Friend WithEvents mn1Actions As ToolStripMenuItem
    Friend WithEvents mnStartConversion As ToolStripMenuItem
    Friend WithEvents LinkLabel1 As LinkLabel
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents rtbLog As RichTextBox
    Friend WithEvents LinkLabel2 As LinkLabel
    Friend WithEvents lblDownloadSchema As LinkLabel
    Friend WithEvents ckboxTestmode As CheckBox
    Friend WithEvents LinkLabel3 As LinkLabel
End Class
