<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CXSetup
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CXSetup))
        Me.dlgOpenWordFile = New System.Windows.Forms.OpenFileDialog()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SourceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutCXToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BtnCont1 = New System.Windows.Forms.Button()
        Me.RBInstall = New System.Windows.Forms.RadioButton()
        Me.RBUpdate = New System.Windows.Forms.RadioButton()
        Me.LWordVer = New System.Windows.Forms.Label()
        Me.SWordVer = New System.Windows.Forms.Label()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.BtnAbort = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.LSPath = New System.Windows.Forms.Label()
        Me.LDpath = New System.Windows.Forms.Label()
        Me.LInstFrom = New System.Windows.Forms.Label()
        Me.LInstTo = New System.Windows.Forms.Label()
        Me.LOSPlatform = New System.Windows.Forms.Label()
        Me.SOSPlatform = New System.Windows.Forms.Label()
        Me.SOSName = New System.Windows.Forms.Label()
        Me.SOSVersion = New System.Windows.Forms.Label()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.RBUninstall = New System.Windows.Forms.RadioButton()
        Me.LOSVersion = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.CheckedListBox1 = New System.Windows.Forms.CheckedListBox()
        Me.LMessage = New System.Windows.Forms.Label()
        Me.BtnShow = New System.Windows.Forms.Button()
        Me.BtnPrev1 = New System.Windows.Forms.Button()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.AboutToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(836, 24)
        Me.MenuStrip1.TabIndex = 9
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExitToolStripMenuItem, Me.SourceToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(31, 20)
        Me.FileToolStripMenuItem.Text = "&Fil"
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(113, 22)
        Me.ExitToolStripMenuItem.Text = "&Avsluta"
        '
        'SourceToolStripMenuItem
        '
        Me.SourceToolStripMenuItem.Name = "SourceToolStripMenuItem"
        Me.SourceToolStripMenuItem.Size = New System.Drawing.Size(113, 22)
        Me.SourceToolStripMenuItem.Text = "&Källa"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AboutCXToolStripMenuItem})
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(39, 20)
        Me.AboutToolStripMenuItem.Text = "&Om"
        '
        'AboutCXToolStripMenuItem
        '
        Me.AboutCXToolStripMenuItem.Name = "AboutCXToolStripMenuItem"
        Me.AboutCXToolStripMenuItem.Size = New System.Drawing.Size(145, 22)
        Me.AboutCXToolStripMenuItem.Text = "Om CX Setup"
        '
        'BtnCont1
        '
        Me.BtnCont1.Location = New System.Drawing.Point(738, 244)
        Me.BtnCont1.Name = "BtnCont1"
        Me.BtnCont1.Size = New System.Drawing.Size(75, 23)
        Me.BtnCont1.TabIndex = 10
        Me.BtnCont1.Text = "&Nästa"
        Me.BtnCont1.UseVisualStyleBackColor = True
        '
        'RBInstall
        '
        Me.RBInstall.AutoSize = True
        Me.RBInstall.Location = New System.Drawing.Point(738, 66)
        Me.RBInstall.Name = "RBInstall"
        Me.RBInstall.Size = New System.Drawing.Size(68, 17)
        Me.RBInstall.TabIndex = 11
        Me.RBInstall.TabStop = True
        Me.RBInstall.Text = "&Standard"
        Me.RBInstall.UseVisualStyleBackColor = True
        '
        'RBUpdate
        '
        Me.RBUpdate.AutoSize = True
        Me.RBUpdate.Location = New System.Drawing.Point(738, 98)
        Me.RBUpdate.Name = "RBUpdate"
        Me.RBUpdate.Size = New System.Drawing.Size(72, 17)
        Me.RBUpdate.TabIndex = 12
        Me.RBUpdate.TabStop = True
        Me.RBUpdate.Text = "An&passad"
        Me.RBUpdate.UseVisualStyleBackColor = True
        '
        'LWordVer
        '
        Me.LWordVer.AutoSize = True
        Me.LWordVer.Location = New System.Drawing.Point(12, 158)
        Me.LWordVer.Name = "LWordVer"
        Me.LWordVer.Size = New System.Drawing.Size(74, 13)
        Me.LWordVer.TabIndex = 14
        Me.LWordVer.Text = "Word Version:"
        '
        'SWordVer
        '
        Me.SWordVer.AutoSize = True
        Me.SWordVer.Location = New System.Drawing.Point(101, 158)
        Me.SWordVer.Name = "SWordVer"
        Me.SWordVer.Size = New System.Drawing.Size(19, 13)
        Me.SWordVer.TabIndex = 15
        Me.SWordVer.Text = "----"
        '
        'BtnAbort
        '
        Me.BtnAbort.Location = New System.Drawing.Point(738, 169)
        Me.BtnAbort.Name = "BtnAbort"
        Me.BtnAbort.Size = New System.Drawing.Size(75, 23)
        Me.BtnAbort.TabIndex = 16
        Me.BtnAbort.Text = "Av&bryt"
        Me.BtnAbort.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'LSPath
        '
        Me.LSPath.AutoSize = True
        Me.LSPath.Location = New System.Drawing.Point(101, 188)
        Me.LSPath.Name = "LSPath"
        Me.LSPath.Size = New System.Drawing.Size(19, 13)
        Me.LSPath.TabIndex = 17
        Me.LSPath.Text = "----"
        '
        'LDpath
        '
        Me.LDpath.AutoSize = True
        Me.LDpath.Location = New System.Drawing.Point(101, 218)
        Me.LDpath.Name = "LDpath"
        Me.LDpath.Size = New System.Drawing.Size(19, 13)
        Me.LDpath.TabIndex = 18
        Me.LDpath.Text = "----"
        '
        'LInstFrom
        '
        Me.LInstFrom.AutoSize = True
        Me.LInstFrom.Location = New System.Drawing.Point(12, 188)
        Me.LInstFrom.Name = "LInstFrom"
        Me.LInstFrom.Size = New System.Drawing.Size(73, 13)
        Me.LInstFrom.TabIndex = 19
        Me.LInstFrom.Text = "Installera från:"
        '
        'LInstTo
        '
        Me.LInstTo.AutoSize = True
        Me.LInstTo.Location = New System.Drawing.Point(12, 218)
        Me.LInstTo.Name = "LInstTo"
        Me.LInstTo.Size = New System.Drawing.Size(64, 13)
        Me.LInstTo.TabIndex = 20
        Me.LInstTo.Text = "Installera till:"
        '
        'LOSPlatform
        '
        Me.LOSPlatform.AutoSize = True
        Me.LOSPlatform.Location = New System.Drawing.Point(12, 128)
        Me.LOSPlatform.Name = "LOSPlatform"
        Me.LOSPlatform.Size = New System.Drawing.Size(69, 13)
        Me.LOSPlatform.TabIndex = 21
        Me.LOSPlatform.Text = "OS Plattform:"
        '
        'SOSPlatform
        '
        Me.SOSPlatform.AutoSize = True
        Me.SOSPlatform.Location = New System.Drawing.Point(101, 128)
        Me.SOSPlatform.Name = "SOSPlatform"
        Me.SOSPlatform.Size = New System.Drawing.Size(19, 13)
        Me.SOSPlatform.TabIndex = 22
        Me.SOSPlatform.Text = "----"
        '
        'SOSName
        '
        Me.SOSName.AutoSize = True
        Me.SOSName.Location = New System.Drawing.Point(12, 68)
        Me.SOSName.Name = "SOSName"
        Me.SOSName.Size = New System.Drawing.Size(75, 13)
        Me.SOSName.TabIndex = 23
        Me.SOSName.Text = "OS name here"
        '
        'SOSVersion
        '
        Me.SOSVersion.AutoSize = True
        Me.SOSVersion.Location = New System.Drawing.Point(101, 98)
        Me.SOSVersion.Name = "SOSVersion"
        Me.SOSVersion.Size = New System.Drawing.Size(19, 13)
        Me.SOSVersion.TabIndex = 25
        Me.SOSVersion.Text = "----"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(15, 305)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(802, 10)
        Me.ProgressBar1.TabIndex = 26
        '
        'RBUninstall
        '
        Me.RBUninstall.AutoSize = True
        Me.RBUninstall.Location = New System.Drawing.Point(738, 128)
        Me.RBUninstall.Name = "RBUninstall"
        Me.RBUninstall.Size = New System.Drawing.Size(79, 17)
        Me.RBUninstall.TabIndex = 27
        Me.RBUninstall.TabStop = True
        Me.RBUninstall.Text = "Avinsta&llera"
        Me.RBUninstall.UseVisualStyleBackColor = True
        '
        'LOSVersion
        '
        Me.LOSVersion.AutoSize = True
        Me.LOSVersion.Location = New System.Drawing.Point(12, 98)
        Me.LOSVersion.Name = "LOSVersion"
        Me.LOSVersion.Size = New System.Drawing.Size(63, 13)
        Me.LOSVersion.TabIndex = 28
        Me.LOSVersion.Text = "OS Version:"
        '
        'TextBox1
        '
        Me.TextBox1.AcceptsReturn = True
        Me.TextBox1.Location = New System.Drawing.Point(252, 67)
        Me.TextBox1.MaximumSize = New System.Drawing.Size(500, 200)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox1.Size = New System.Drawing.Size(449, 200)
        Me.TextBox1.TabIndex = 30
        '
        'CheckedListBox1
        '
        Me.CheckedListBox1.FormattingEnabled = True
        Me.CheckedListBox1.Location = New System.Drawing.Point(548, 67)
        Me.CheckedListBox1.Name = "CheckedListBox1"
        Me.CheckedListBox1.Size = New System.Drawing.Size(153, 199)
        Me.CheckedListBox1.TabIndex = 31
        Me.CheckedListBox1.Visible = False
        '
        'LMessage
        '
        Me.LMessage.AutoSize = True
        Me.LMessage.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LMessage.Location = New System.Drawing.Point(249, 40)
        Me.LMessage.Name = "LMessage"
        Me.LMessage.Size = New System.Drawing.Size(57, 13)
        Me.LMessage.TabIndex = 32
        Me.LMessage.Text = "Message"
        '
        'BtnShow
        '
        Me.BtnShow.Location = New System.Drawing.Point(15, 244)
        Me.BtnShow.Name = "BtnShow"
        Me.BtnShow.Size = New System.Drawing.Size(75, 23)
        Me.BtnShow.TabIndex = 33
        Me.BtnShow.Text = "V&isa"
        Me.BtnShow.UseVisualStyleBackColor = True
        '
        'BtnPrev1
        '
        Me.BtnPrev1.Location = New System.Drawing.Point(738, 208)
        Me.BtnPrev1.Name = "BtnPrev1"
        Me.BtnPrev1.Size = New System.Drawing.Size(75, 23)
        Me.BtnPrev1.TabIndex = 34
        Me.BtnPrev1.Text = "&Bakåt"
        Me.BtnPrev1.UseVisualStyleBackColor = True
        '
        'CXSetup
        '
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(836, 327)
        Me.Controls.Add(Me.BtnPrev1)
        Me.Controls.Add(Me.BtnShow)
        Me.Controls.Add(Me.LMessage)
        Me.Controls.Add(Me.CheckedListBox1)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.LOSVersion)
        Me.Controls.Add(Me.RBUninstall)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.SOSVersion)
        Me.Controls.Add(Me.SOSName)
        Me.Controls.Add(Me.SOSPlatform)
        Me.Controls.Add(Me.LOSPlatform)
        Me.Controls.Add(Me.LInstTo)
        Me.Controls.Add(Me.LInstFrom)
        Me.Controls.Add(Me.LDpath)
        Me.Controls.Add(Me.LSPath)
        Me.Controls.Add(Me.BtnAbort)
        Me.Controls.Add(Me.SWordVer)
        Me.Controls.Add(Me.LWordVer)
        Me.Controls.Add(Me.RBUpdate)
        Me.Controls.Add(Me.RBInstall)
        Me.Controls.Add(Me.BtnCont1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximumSize = New System.Drawing.Size(900, 450)
        Me.Name = "CXSetup"
        Me.Text = "CX Setup"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dlgOpenWordFile As System.Windows.Forms.OpenFileDialog
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BtnCont1 As System.Windows.Forms.Button
    Friend WithEvents RBInstall As System.Windows.Forms.RadioButton
    Friend WithEvents RBUpdate As System.Windows.Forms.RadioButton
    Friend WithEvents LWordVer As System.Windows.Forms.Label
    Friend WithEvents SWordVer As System.Windows.Forms.Label
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents BtnAbort As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SourceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents LSPath As System.Windows.Forms.Label
    Friend WithEvents LDpath As System.Windows.Forms.Label
    Friend WithEvents LInstFrom As System.Windows.Forms.Label
    Friend WithEvents LInstTo As System.Windows.Forms.Label
    Friend WithEvents LOSPlatform As System.Windows.Forms.Label
    Friend WithEvents SOSPlatform As System.Windows.Forms.Label
    Friend WithEvents SOSName As System.Windows.Forms.Label
    Friend WithEvents SOSVersion As System.Windows.Forms.Label
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutCXToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RBUninstall As System.Windows.Forms.RadioButton
    Friend WithEvents LOSVersion As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents CheckedListBox1 As System.Windows.Forms.CheckedListBox
    Friend WithEvents LMessage As System.Windows.Forms.Label
    Friend WithEvents BtnShow As System.Windows.Forms.Button
    Friend WithEvents BtnPrev1 As System.Windows.Forms.Button
End Class
