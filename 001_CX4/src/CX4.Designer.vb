Partial Class CX4
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CX4))
        Me.SourceBox = New System.Windows.Forms.ComboBox()
        Me.DestinBox = New System.Windows.Forms.ComboBox()
        Me.ConvStepAtoGBox = New System.Windows.Forms.ComboBox()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripDropDownButtonFile = New System.Windows.Forms.ToolStripDropDownButton()
        Me.SourceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DestinationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CloseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripDropDownButtonTables = New System.Windows.Forms.ToolStripDropDownButton()
        Me.TableNameToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LoadTablesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripDropDownButtonDebug = New System.Windows.Forms.ToolStripDropDownButton()
        Me.TracePointToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BreakAtToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripDropDownButtonRun = New System.Windows.Forms.ToolStripDropDownButton()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BatchToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripAbout = New System.Windows.Forms.ToolStripDropDownButton()
        Me.AboutCXToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.OpenFileDialog2 = New System.Windows.Forms.OpenFileDialog()
        Me.BtnRun = New System.Windows.Forms.Button()
        Me.RBTabI = New System.Windows.Forms.RadioButton()
        Me.RBTabA = New System.Windows.Forms.RadioButton()
        Me.RBTabB = New System.Windows.Forms.RadioButton()
        Me.RBTabC = New System.Windows.Forms.RadioButton()
        Me.RBTabD = New System.Windows.Forms.RadioButton()
        Me.RBTabE = New System.Windows.Forms.RadioButton()
        Me.RBTabF = New System.Windows.Forms.RadioButton()
        Me.RBTabG = New System.Windows.Forms.RadioButton()
        Me.RBTabH = New System.Windows.Forms.RadioButton()
        Me.RBTabO = New System.Windows.Forms.RadioButton()
        Me.TxTabISz = New System.Windows.Forms.TextBox()
        Me.TxTabASz = New System.Windows.Forms.TextBox()
        Me.TxTabBSz = New System.Windows.Forms.TextBox()
        Me.TxTabCSz = New System.Windows.Forms.TextBox()
        Me.TxTabDSz = New System.Windows.Forms.TextBox()
        Me.TxTabESz = New System.Windows.Forms.TextBox()
        Me.TxTabFSz = New System.Windows.Forms.TextBox()
        Me.TxTabGSz = New System.Windows.Forms.TextBox()
        Me.TxTabHSz = New System.Windows.Forms.TextBox()
        Me.TxTabOSz = New System.Windows.Forms.TextBox()
        Me.BtnShowTbl = New System.Windows.Forms.Button()
        Me.CheckBoxI = New System.Windows.Forms.CheckBox()
        Me.CheckBoxA = New System.Windows.Forms.CheckBox()
        Me.CheckBoxB = New System.Windows.Forms.CheckBox()
        Me.CheckBoxC = New System.Windows.Forms.CheckBox()
        Me.CheckBoxD = New System.Windows.Forms.CheckBox()
        Me.CheckBoxE = New System.Windows.Forms.CheckBox()
        Me.CheckBoxF = New System.Windows.Forms.CheckBox()
        Me.CheckBoxG = New System.Windows.Forms.CheckBox()
        Me.CheckBoxH = New System.Windows.Forms.CheckBox()
        Me.CheckBoxO = New System.Windows.Forms.CheckBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.BtnDestin = New System.Windows.Forms.Button()
        Me.BtnLdTable = New System.Windows.Forms.Button()
        Me.BtnSource = New System.Windows.Forms.Button()
        Me.ShowBufer = New System.Windows.Forms.Button()
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown()
        Me.RBTabR = New System.Windows.Forms.RadioButton()
        Me.TxTabRSz = New System.Windows.Forms.TextBox()
        Me.TxTabTSz = New System.Windows.Forms.TextBox()
        Me.RBTabT = New System.Windows.Forms.RadioButton()
        Me.BtnSearch = New System.Windows.Forms.Button()
        Me.TBSearch = New System.Windows.Forms.TextBox()
        Me.ToolStripTextBox1 = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStrip1.SuspendLayout()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SourceBox
        '
        Me.SourceBox.FormattingEnabled = True
        Me.SourceBox.Location = New System.Drawing.Point(12, 51)
        Me.SourceBox.Name = "SourceBox"
        Me.SourceBox.Size = New System.Drawing.Size(288, 21)
        Me.SourceBox.TabIndex = 0
        '
        'DestinBox
        '
        Me.DestinBox.FormattingEnabled = True
        Me.DestinBox.Location = New System.Drawing.Point(13, 363)
        Me.DestinBox.Name = "DestinBox"
        Me.DestinBox.Size = New System.Drawing.Size(288, 21)
        Me.DestinBox.TabIndex = 1
        '
        'ConvStepAtoGBox
        '
        Me.ConvStepAtoGBox.FormattingEnabled = True
        Me.ConvStepAtoGBox.Location = New System.Drawing.Point(12, 90)
        Me.ConvStepAtoGBox.Name = "ConvStepAtoGBox"
        Me.ConvStepAtoGBox.Size = New System.Drawing.Size(288, 21)
        Me.ConvStepAtoGBox.TabIndex = 4
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripDropDownButtonFile, Me.ToolStripDropDownButtonTables, Me.ToolStripDropDownButtonDebug, Me.ToolStripDropDownButtonRun, Me.ToolStripAbout})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(814, 25)
        Me.ToolStrip1.TabIndex = 11
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripDropDownButtonFile
        '
        Me.ToolStripDropDownButtonFile.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripDropDownButtonFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SourceToolStripMenuItem, Me.DestinationToolStripMenuItem, Me.CloseToolStripMenuItem})
        Me.ToolStripDropDownButtonFile.Image = CType(resources.GetObject("ToolStripDropDownButtonFile.Image"), System.Drawing.Image)
        Me.ToolStripDropDownButtonFile.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripDropDownButtonFile.Margin = New System.Windows.Forms.Padding(0, 1, 5, 2)
        Me.ToolStripDropDownButtonFile.Name = "ToolStripDropDownButtonFile"
        Me.ToolStripDropDownButtonFile.Size = New System.Drawing.Size(38, 22)
        Me.ToolStripDropDownButtonFile.Text = "File"
        '
        'SourceToolStripMenuItem
        '
        Me.SourceToolStripMenuItem.Name = "SourceToolStripMenuItem"
        Me.SourceToolStripMenuItem.Size = New System.Drawing.Size(134, 22)
        Me.SourceToolStripMenuItem.Text = "Source"
        '
        'DestinationToolStripMenuItem
        '
        Me.DestinationToolStripMenuItem.Name = "DestinationToolStripMenuItem"
        Me.DestinationToolStripMenuItem.Size = New System.Drawing.Size(134, 22)
        Me.DestinationToolStripMenuItem.Text = "Destination"
        '
        'CloseToolStripMenuItem
        '
        Me.CloseToolStripMenuItem.Name = "CloseToolStripMenuItem"
        Me.CloseToolStripMenuItem.Size = New System.Drawing.Size(134, 22)
        Me.CloseToolStripMenuItem.Text = "Close"
        '
        'ToolStripDropDownButtonTables
        '
        Me.ToolStripDropDownButtonTables.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripDropDownButtonTables.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TableNameToolStripMenuItem, Me.LoadTablesToolStripMenuItem})
        Me.ToolStripDropDownButtonTables.Image = CType(resources.GetObject("ToolStripDropDownButtonTables.Image"), System.Drawing.Image)
        Me.ToolStripDropDownButtonTables.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripDropDownButtonTables.Margin = New System.Windows.Forms.Padding(0, 1, 5, 2)
        Me.ToolStripDropDownButtonTables.Name = "ToolStripDropDownButtonTables"
        Me.ToolStripDropDownButtonTables.Size = New System.Drawing.Size(54, 22)
        Me.ToolStripDropDownButtonTables.Text = "Tables"
        '
        'TableNameToolStripMenuItem
        '
        Me.TableNameToolStripMenuItem.Name = "TableNameToolStripMenuItem"
        Me.TableNameToolStripMenuItem.Size = New System.Drawing.Size(106, 22)
        Me.TableNameToolStripMenuItem.Text = "Name"
        '
        'LoadTablesToolStripMenuItem
        '
        Me.LoadTablesToolStripMenuItem.Name = "LoadTablesToolStripMenuItem"
        Me.LoadTablesToolStripMenuItem.Size = New System.Drawing.Size(106, 22)
        Me.LoadTablesToolStripMenuItem.Text = "Load"
        '
        'ToolStripDropDownButtonDebug
        '
        Me.ToolStripDropDownButtonDebug.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripDropDownButtonDebug.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TracePointToolStripMenuItem, Me.BreakAtToolStripMenuItem})
        Me.ToolStripDropDownButtonDebug.Image = CType(resources.GetObject("ToolStripDropDownButtonDebug.Image"), System.Drawing.Image)
        Me.ToolStripDropDownButtonDebug.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripDropDownButtonDebug.Margin = New System.Windows.Forms.Padding(0, 1, 5, 2)
        Me.ToolStripDropDownButtonDebug.Name = "ToolStripDropDownButtonDebug"
        Me.ToolStripDropDownButtonDebug.Size = New System.Drawing.Size(55, 22)
        Me.ToolStripDropDownButtonDebug.Text = "Debug"
        '
        'TracePointToolStripMenuItem
        '
        Me.TracePointToolStripMenuItem.Name = "TracePointToolStripMenuItem"
        Me.TracePointToolStripMenuItem.Size = New System.Drawing.Size(134, 22)
        Me.TracePointToolStripMenuItem.Text = "Trace point"
        '
        'BreakAtToolStripMenuItem
        '
        Me.BreakAtToolStripMenuItem.Name = "BreakAtToolStripMenuItem"
        Me.BreakAtToolStripMenuItem.Size = New System.Drawing.Size(134, 22)
        Me.BreakAtToolStripMenuItem.Text = "Break at"
        '
        'ToolStripDropDownButtonRun
        '
        Me.ToolStripDropDownButtonRun.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripDropDownButtonRun.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.BatchToolStripMenuItem})
        Me.ToolStripDropDownButtonRun.Image = CType(resources.GetObject("ToolStripDropDownButtonRun.Image"), System.Drawing.Image)
        Me.ToolStripDropDownButtonRun.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripDropDownButtonRun.Margin = New System.Windows.Forms.Padding(0, 1, 5, 2)
        Me.ToolStripDropDownButtonRun.Name = "ToolStripDropDownButtonRun"
        Me.ToolStripDropDownButtonRun.Size = New System.Drawing.Size(41, 22)
        Me.ToolStripDropDownButtonRun.Text = "Run"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(104, 22)
        Me.FileToolStripMenuItem.Text = "File"
        '
        'BatchToolStripMenuItem
        '
        Me.BatchToolStripMenuItem.Name = "BatchToolStripMenuItem"
        Me.BatchToolStripMenuItem.Size = New System.Drawing.Size(104, 22)
        Me.BatchToolStripMenuItem.Text = "Batch"
        '
        'ToolStripAbout
        '
        Me.ToolStripAbout.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripAbout.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AboutCXToolStripMenuItem, Me.ToolStripTextBox1})
        Me.ToolStripAbout.Image = CType(resources.GetObject("ToolStripAbout.Image"), System.Drawing.Image)
        Me.ToolStripAbout.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripAbout.Margin = New System.Windows.Forms.Padding(0, 1, 5, 2)
        Me.ToolStripAbout.Name = "ToolStripAbout"
        Me.ToolStripAbout.Size = New System.Drawing.Size(53, 22)
        Me.ToolStripAbout.Text = "About"
        '
        'AboutCXToolStripMenuItem
        '
        Me.AboutCXToolStripMenuItem.Name = "AboutCXToolStripMenuItem"
        Me.AboutCXToolStripMenuItem.Size = New System.Drawing.Size(125, 22)
        Me.AboutCXToolStripMenuItem.Text = "About CX"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'OpenFileDialog2
        '
        Me.OpenFileDialog2.FileName = "OpenFileDialog2"
        '
        'BtnRun
        '
        Me.BtnRun.Location = New System.Drawing.Point(319, 306)
        Me.BtnRun.Name = "BtnRun"
        Me.BtnRun.Size = New System.Drawing.Size(75, 23)
        Me.BtnRun.TabIndex = 14
        Me.BtnRun.Text = "Run"
        Me.BtnRun.UseVisualStyleBackColor = True
        '
        'RBTabI
        '
        Me.RBTabI.AutoSize = True
        Me.RBTabI.Location = New System.Drawing.Point(13, 132)
        Me.RBTabI.Name = "RBTabI"
        Me.RBTabI.Size = New System.Drawing.Size(49, 17)
        Me.RBTabI.TabIndex = 15
        Me.RBTabI.TabStop = True
        Me.RBTabI.Text = "Input"
        Me.RBTabI.UseVisualStyleBackColor = True
        '
        'RBTabA
        '
        Me.RBTabA.AutoSize = True
        Me.RBTabA.Location = New System.Drawing.Point(13, 152)
        Me.RBTabA.Name = "RBTabA"
        Me.RBTabA.Size = New System.Drawing.Size(64, 17)
        Me.RBTabA.TabIndex = 16
        Me.RBTabA.TabStop = True
        Me.RBTabA.Text = "Tabell A"
        Me.RBTabA.UseVisualStyleBackColor = True
        '
        'RBTabB
        '
        Me.RBTabB.AutoSize = True
        Me.RBTabB.Location = New System.Drawing.Point(13, 172)
        Me.RBTabB.Name = "RBTabB"
        Me.RBTabB.Size = New System.Drawing.Size(64, 17)
        Me.RBTabB.TabIndex = 17
        Me.RBTabB.TabStop = True
        Me.RBTabB.Text = "Tabell B"
        Me.RBTabB.UseVisualStyleBackColor = True
        '
        'RBTabC
        '
        Me.RBTabC.AutoSize = True
        Me.RBTabC.Location = New System.Drawing.Point(13, 192)
        Me.RBTabC.Name = "RBTabC"
        Me.RBTabC.Size = New System.Drawing.Size(64, 17)
        Me.RBTabC.TabIndex = 18
        Me.RBTabC.TabStop = True
        Me.RBTabC.Text = "Tabell C"
        Me.RBTabC.UseVisualStyleBackColor = True
        '
        'RBTabD
        '
        Me.RBTabD.AutoSize = True
        Me.RBTabD.Location = New System.Drawing.Point(13, 212)
        Me.RBTabD.Name = "RBTabD"
        Me.RBTabD.Size = New System.Drawing.Size(65, 17)
        Me.RBTabD.TabIndex = 19
        Me.RBTabD.TabStop = True
        Me.RBTabD.Text = "Tabell D"
        Me.RBTabD.UseVisualStyleBackColor = True
        '
        'RBTabE
        '
        Me.RBTabE.AutoSize = True
        Me.RBTabE.Location = New System.Drawing.Point(13, 232)
        Me.RBTabE.Name = "RBTabE"
        Me.RBTabE.Size = New System.Drawing.Size(64, 17)
        Me.RBTabE.TabIndex = 20
        Me.RBTabE.TabStop = True
        Me.RBTabE.Text = "Tabell E"
        Me.RBTabE.UseVisualStyleBackColor = True
        '
        'RBTabF
        '
        Me.RBTabF.AutoSize = True
        Me.RBTabF.Location = New System.Drawing.Point(13, 252)
        Me.RBTabF.Name = "RBTabF"
        Me.RBTabF.Size = New System.Drawing.Size(63, 17)
        Me.RBTabF.TabIndex = 21
        Me.RBTabF.TabStop = True
        Me.RBTabF.Text = "Tabell F"
        Me.RBTabF.UseVisualStyleBackColor = True
        '
        'RBTabG
        '
        Me.RBTabG.AutoSize = True
        Me.RBTabG.Location = New System.Drawing.Point(13, 272)
        Me.RBTabG.Name = "RBTabG"
        Me.RBTabG.Size = New System.Drawing.Size(65, 17)
        Me.RBTabG.TabIndex = 22
        Me.RBTabG.TabStop = True
        Me.RBTabG.Text = "Tabell G"
        Me.RBTabG.UseVisualStyleBackColor = True
        '
        'RBTabH
        '
        Me.RBTabH.AutoSize = True
        Me.RBTabH.Location = New System.Drawing.Point(13, 292)
        Me.RBTabH.Name = "RBTabH"
        Me.RBTabH.Size = New System.Drawing.Size(65, 17)
        Me.RBTabH.TabIndex = 23
        Me.RBTabH.TabStop = True
        Me.RBTabH.Text = "Tabell H"
        Me.RBTabH.UseVisualStyleBackColor = True
        '
        'RBTabO
        '
        Me.RBTabO.AutoSize = True
        Me.RBTabO.Location = New System.Drawing.Point(13, 312)
        Me.RBTabO.Name = "RBTabO"
        Me.RBTabO.Size = New System.Drawing.Size(57, 17)
        Me.RBTabO.TabIndex = 24
        Me.RBTabO.TabStop = True
        Me.RBTabO.Text = "Output"
        Me.RBTabO.UseVisualStyleBackColor = True
        '
        'TxTabISz
        '
        Me.TxTabISz.Location = New System.Drawing.Point(80, 132)
        Me.TxTabISz.Name = "TxTabISz"
        Me.TxTabISz.Size = New System.Drawing.Size(72, 20)
        Me.TxTabISz.TabIndex = 25
        Me.TxTabISz.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxTabASz
        '
        Me.TxTabASz.Location = New System.Drawing.Point(80, 152)
        Me.TxTabASz.Name = "TxTabASz"
        Me.TxTabASz.Size = New System.Drawing.Size(72, 20)
        Me.TxTabASz.TabIndex = 26
        Me.TxTabASz.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxTabBSz
        '
        Me.TxTabBSz.Location = New System.Drawing.Point(80, 172)
        Me.TxTabBSz.Name = "TxTabBSz"
        Me.TxTabBSz.Size = New System.Drawing.Size(72, 20)
        Me.TxTabBSz.TabIndex = 27
        Me.TxTabBSz.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxTabCSz
        '
        Me.TxTabCSz.Location = New System.Drawing.Point(80, 192)
        Me.TxTabCSz.Name = "TxTabCSz"
        Me.TxTabCSz.Size = New System.Drawing.Size(72, 20)
        Me.TxTabCSz.TabIndex = 28
        Me.TxTabCSz.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxTabDSz
        '
        Me.TxTabDSz.Location = New System.Drawing.Point(80, 212)
        Me.TxTabDSz.Name = "TxTabDSz"
        Me.TxTabDSz.Size = New System.Drawing.Size(72, 20)
        Me.TxTabDSz.TabIndex = 29
        Me.TxTabDSz.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxTabESz
        '
        Me.TxTabESz.Location = New System.Drawing.Point(80, 232)
        Me.TxTabESz.Name = "TxTabESz"
        Me.TxTabESz.Size = New System.Drawing.Size(72, 20)
        Me.TxTabESz.TabIndex = 30
        Me.TxTabESz.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxTabFSz
        '
        Me.TxTabFSz.Location = New System.Drawing.Point(80, 252)
        Me.TxTabFSz.Name = "TxTabFSz"
        Me.TxTabFSz.Size = New System.Drawing.Size(72, 20)
        Me.TxTabFSz.TabIndex = 31
        Me.TxTabFSz.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxTabGSz
        '
        Me.TxTabGSz.Location = New System.Drawing.Point(80, 272)
        Me.TxTabGSz.Name = "TxTabGSz"
        Me.TxTabGSz.Size = New System.Drawing.Size(72, 20)
        Me.TxTabGSz.TabIndex = 32
        Me.TxTabGSz.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxTabHSz
        '
        Me.TxTabHSz.Location = New System.Drawing.Point(80, 292)
        Me.TxTabHSz.Name = "TxTabHSz"
        Me.TxTabHSz.Size = New System.Drawing.Size(72, 20)
        Me.TxTabHSz.TabIndex = 33
        Me.TxTabHSz.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxTabOSz
        '
        Me.TxTabOSz.Location = New System.Drawing.Point(80, 312)
        Me.TxTabOSz.Name = "TxTabOSz"
        Me.TxTabOSz.Size = New System.Drawing.Size(72, 20)
        Me.TxTabOSz.TabIndex = 34
        Me.TxTabOSz.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'BtnShowTbl
        '
        Me.BtnShowTbl.Location = New System.Drawing.Point(319, 189)
        Me.BtnShowTbl.Name = "BtnShowTbl"
        Me.BtnShowTbl.Size = New System.Drawing.Size(75, 23)
        Me.BtnShowTbl.TabIndex = 35
        Me.BtnShowTbl.Text = "Show Table"
        Me.BtnShowTbl.UseVisualStyleBackColor = True
        '
        'CheckBoxI
        '
        Me.CheckBoxI.AutoSize = True
        Me.CheckBoxI.Location = New System.Drawing.Point(158, 135)
        Me.CheckBoxI.Name = "CheckBoxI"
        Me.CheckBoxI.Size = New System.Drawing.Size(56, 17)
        Me.CheckBoxI.TabIndex = 36
        Me.CheckBoxI.Text = "Active"
        Me.CheckBoxI.UseVisualStyleBackColor = True
        '
        'CheckBoxA
        '
        Me.CheckBoxA.AutoSize = True
        Me.CheckBoxA.Location = New System.Drawing.Point(158, 154)
        Me.CheckBoxA.Name = "CheckBoxA"
        Me.CheckBoxA.Size = New System.Drawing.Size(56, 17)
        Me.CheckBoxA.TabIndex = 37
        Me.CheckBoxA.Text = "Active"
        Me.CheckBoxA.UseVisualStyleBackColor = True
        '
        'CheckBoxB
        '
        Me.CheckBoxB.AutoSize = True
        Me.CheckBoxB.Location = New System.Drawing.Point(158, 173)
        Me.CheckBoxB.Name = "CheckBoxB"
        Me.CheckBoxB.Size = New System.Drawing.Size(56, 17)
        Me.CheckBoxB.TabIndex = 38
        Me.CheckBoxB.Text = "Active"
        Me.CheckBoxB.UseVisualStyleBackColor = True
        '
        'CheckBoxC
        '
        Me.CheckBoxC.AutoSize = True
        Me.CheckBoxC.Location = New System.Drawing.Point(158, 193)
        Me.CheckBoxC.Name = "CheckBoxC"
        Me.CheckBoxC.Size = New System.Drawing.Size(56, 17)
        Me.CheckBoxC.TabIndex = 39
        Me.CheckBoxC.Text = "Active"
        Me.CheckBoxC.UseVisualStyleBackColor = True
        '
        'CheckBoxD
        '
        Me.CheckBoxD.AutoSize = True
        Me.CheckBoxD.Location = New System.Drawing.Point(158, 213)
        Me.CheckBoxD.Name = "CheckBoxD"
        Me.CheckBoxD.Size = New System.Drawing.Size(56, 17)
        Me.CheckBoxD.TabIndex = 40
        Me.CheckBoxD.Text = "Active"
        Me.CheckBoxD.UseVisualStyleBackColor = True
        '
        'CheckBoxE
        '
        Me.CheckBoxE.AutoSize = True
        Me.CheckBoxE.Location = New System.Drawing.Point(158, 232)
        Me.CheckBoxE.Name = "CheckBoxE"
        Me.CheckBoxE.Size = New System.Drawing.Size(56, 17)
        Me.CheckBoxE.TabIndex = 41
        Me.CheckBoxE.Text = "Active"
        Me.CheckBoxE.UseVisualStyleBackColor = True
        '
        'CheckBoxF
        '
        Me.CheckBoxF.AutoSize = True
        Me.CheckBoxF.Location = New System.Drawing.Point(158, 253)
        Me.CheckBoxF.Name = "CheckBoxF"
        Me.CheckBoxF.Size = New System.Drawing.Size(56, 17)
        Me.CheckBoxF.TabIndex = 42
        Me.CheckBoxF.Text = "Active"
        Me.CheckBoxF.UseVisualStyleBackColor = True
        '
        'CheckBoxG
        '
        Me.CheckBoxG.AutoSize = True
        Me.CheckBoxG.Location = New System.Drawing.Point(158, 273)
        Me.CheckBoxG.Name = "CheckBoxG"
        Me.CheckBoxG.Size = New System.Drawing.Size(56, 17)
        Me.CheckBoxG.TabIndex = 43
        Me.CheckBoxG.Text = "Active"
        Me.CheckBoxG.UseVisualStyleBackColor = True
        '
        'CheckBoxH
        '
        Me.CheckBoxH.AutoSize = True
        Me.CheckBoxH.Location = New System.Drawing.Point(158, 293)
        Me.CheckBoxH.Name = "CheckBoxH"
        Me.CheckBoxH.Size = New System.Drawing.Size(56, 17)
        Me.CheckBoxH.TabIndex = 44
        Me.CheckBoxH.Text = "Active"
        Me.CheckBoxH.UseVisualStyleBackColor = True
        '
        'CheckBoxO
        '
        Me.CheckBoxO.AutoSize = True
        Me.CheckBoxO.Location = New System.Drawing.Point(158, 313)
        Me.CheckBoxO.Name = "CheckBoxO"
        Me.CheckBoxO.Size = New System.Drawing.Size(56, 17)
        Me.CheckBoxO.TabIndex = 45
        Me.CheckBoxO.Text = "Active"
        Me.CheckBoxO.UseVisualStyleBackColor = True
        '
        'TextBox1
        '
        Me.TextBox1.HideSelection = False
        Me.TextBox1.Location = New System.Drawing.Point(424, 51)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox1.Size = New System.Drawing.Size(378, 333)
        Me.TextBox1.TabIndex = 46
        '
        'BtnDestin
        '
        Me.BtnDestin.AllowDrop = True
        Me.BtnDestin.Location = New System.Drawing.Point(319, 363)
        Me.BtnDestin.Name = "BtnDestin"
        Me.BtnDestin.Size = New System.Drawing.Size(75, 23)
        Me.BtnDestin.TabIndex = 47
        Me.BtnDestin.Text = "Destination"
        Me.BtnDestin.UseVisualStyleBackColor = True
        '
        'BtnLdTable
        '
        Me.BtnLdTable.Location = New System.Drawing.Point(319, 90)
        Me.BtnLdTable.Name = "BtnLdTable"
        Me.BtnLdTable.Size = New System.Drawing.Size(75, 23)
        Me.BtnLdTable.TabIndex = 48
        Me.BtnLdTable.Text = "Load Table"
        Me.BtnLdTable.UseVisualStyleBackColor = True
        '
        'BtnSource
        '
        Me.BtnSource.Location = New System.Drawing.Point(319, 49)
        Me.BtnSource.Name = "BtnSource"
        Me.BtnSource.Size = New System.Drawing.Size(75, 23)
        Me.BtnSource.TabIndex = 49
        Me.BtnSource.Text = "Source"
        Me.BtnSource.UseVisualStyleBackColor = True
        '
        'ShowBufer
        '
        Me.ShowBufer.Location = New System.Drawing.Point(319, 229)
        Me.ShowBufer.Name = "ShowBufer"
        Me.ShowBufer.Size = New System.Drawing.Size(75, 23)
        Me.ShowBufer.TabIndex = 50
        Me.ShowBufer.Text = "Show Buffer"
        Me.ShowBufer.UseVisualStyleBackColor = True
        '
        'NumericUpDown1
        '
        Me.NumericUpDown1.Location = New System.Drawing.Point(253, 231)
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown1.Size = New System.Drawing.Size(51, 20)
        Me.NumericUpDown1.TabIndex = 51
        '
        'RBTabR
        '
        Me.RBTabR.AutoSize = True
        Me.RBTabR.Location = New System.Drawing.Point(252, 135)
        Me.RBTabR.Name = "RBTabR"
        Me.RBTabR.Size = New System.Drawing.Size(52, 17)
        Me.RBTabR.TabIndex = 52
        Me.RBTabR.TabStop = True
        Me.RBTabR.Text = "Rules"
        Me.RBTabR.UseVisualStyleBackColor = True
        '
        'TxTabRSz
        '
        Me.TxTabRSz.Location = New System.Drawing.Point(319, 135)
        Me.TxTabRSz.Name = "TxTabRSz"
        Me.TxTabRSz.Size = New System.Drawing.Size(72, 20)
        Me.TxTabRSz.TabIndex = 53
        Me.TxTabRSz.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxTabTSz
        '
        Me.TxTabTSz.Location = New System.Drawing.Point(319, 157)
        Me.TxTabTSz.Name = "TxTabTSz"
        Me.TxTabTSz.Size = New System.Drawing.Size(72, 20)
        Me.TxTabTSz.TabIndex = 54
        Me.TxTabTSz.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'RBTabT
        '
        Me.RBTabT.AutoSize = True
        Me.RBTabT.Location = New System.Drawing.Point(252, 158)
        Me.RBTabT.Name = "RBTabT"
        Me.RBTabT.Size = New System.Drawing.Size(54, 17)
        Me.RBTabT.TabIndex = 55
        Me.RBTabT.TabStop = True
        Me.RBTabT.Text = "Types"
        Me.RBTabT.UseVisualStyleBackColor = True
        '
        'BtnSearch
        '
        Me.BtnSearch.Location = New System.Drawing.Point(319, 269)
        Me.BtnSearch.Name = "BtnSearch"
        Me.BtnSearch.Size = New System.Drawing.Size(75, 23)
        Me.BtnSearch.TabIndex = 56
        Me.BtnSearch.Text = "Search"
        Me.BtnSearch.UseVisualStyleBackColor = True
        '
        'TBSearch
        '
        Me.TBSearch.Location = New System.Drawing.Point(252, 272)
        Me.TBSearch.Name = "TBSearch"
        Me.TBSearch.Size = New System.Drawing.Size(54, 20)
        Me.TBSearch.TabIndex = 57
        '
        'ToolStripTextBox1
        '
        Me.ToolStripTextBox1.Name = "ToolStripTextBox1"
        Me.ToolStripTextBox1.Size = New System.Drawing.Size(100, 23)
        '
        'CX4
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(814, 407)
        Me.Controls.Add(Me.TBSearch)
        Me.Controls.Add(Me.BtnSearch)
        Me.Controls.Add(Me.RBTabT)
        Me.Controls.Add(Me.TxTabTSz)
        Me.Controls.Add(Me.TxTabRSz)
        Me.Controls.Add(Me.RBTabR)
        Me.Controls.Add(Me.NumericUpDown1)
        Me.Controls.Add(Me.ShowBufer)
        Me.Controls.Add(Me.BtnSource)
        Me.Controls.Add(Me.BtnLdTable)
        Me.Controls.Add(Me.BtnDestin)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.CheckBoxO)
        Me.Controls.Add(Me.CheckBoxH)
        Me.Controls.Add(Me.CheckBoxG)
        Me.Controls.Add(Me.CheckBoxF)
        Me.Controls.Add(Me.CheckBoxE)
        Me.Controls.Add(Me.CheckBoxD)
        Me.Controls.Add(Me.CheckBoxC)
        Me.Controls.Add(Me.CheckBoxB)
        Me.Controls.Add(Me.CheckBoxA)
        Me.Controls.Add(Me.CheckBoxI)
        Me.Controls.Add(Me.BtnShowTbl)
        Me.Controls.Add(Me.TxTabOSz)
        Me.Controls.Add(Me.TxTabHSz)
        Me.Controls.Add(Me.TxTabGSz)
        Me.Controls.Add(Me.TxTabFSz)
        Me.Controls.Add(Me.TxTabESz)
        Me.Controls.Add(Me.TxTabDSz)
        Me.Controls.Add(Me.TxTabCSz)
        Me.Controls.Add(Me.TxTabBSz)
        Me.Controls.Add(Me.TxTabASz)
        Me.Controls.Add(Me.TxTabISz)
        Me.Controls.Add(Me.RBTabO)
        Me.Controls.Add(Me.RBTabH)
        Me.Controls.Add(Me.RBTabG)
        Me.Controls.Add(Me.RBTabF)
        Me.Controls.Add(Me.RBTabE)
        Me.Controls.Add(Me.RBTabD)
        Me.Controls.Add(Me.RBTabC)
        Me.Controls.Add(Me.RBTabB)
        Me.Controls.Add(Me.RBTabA)
        Me.Controls.Add(Me.RBTabI)
        Me.Controls.Add(Me.BtnRun)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.ConvStepAtoGBox)
        Me.Controls.Add(Me.DestinBox)
        Me.Controls.Add(Me.SourceBox)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "CX4"
        Me.Text = "CX4"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
