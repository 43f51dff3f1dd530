<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim configurationAppSettings As System.Configuration.AppSettingsReader
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        configurationAppSettings = New System.Configuration.AppSettingsReader()
        Me.Button_Refresh = New System.Windows.Forms.Button()
        Me.Button_Copy = New System.Windows.Forms.Button()
        Me.Button_Source = New System.Windows.Forms.Button()
        Me.Button_Target = New System.Windows.Forms.Button()
        Me.lblTolerance = New System.Windows.Forms.Label()
        Me.DataGrid1 = New System.Windows.Forms.DataGrid()
        Me.DataGridContextMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.DeleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenFileOrgToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GotoFolderOrgToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenFileDestToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GoToFolderDestToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CompareFilesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyMoveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.lblExtension = New System.Windows.Forms.Label()
        Me.cboExt = New System.Windows.Forms.ComboBox()
        Me.btn_swap = New System.Windows.Forms.Button()
        Me.cbo_from = New System.Windows.Forms.ComboBox()
        Me.cbo_to = New System.Windows.Forms.ComboBox()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.Button_Abort = New System.Windows.Forms.Button()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.resultLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.lblDeltaText = New System.Windows.Forms.Label()
        Me.lblToleranceText = New System.Windows.Forms.Label()
        Me.lblDelta = New System.Windows.Forms.Label()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRecentFolders = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuQuit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOptions = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExt = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAdvanced = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSaveOptions = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurestoreOptions = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRestoreDefault = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLang = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFR = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuES = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMainHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuContent = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRegister = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelpdesk = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAbout = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.DataGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DataGridContextMenuStrip.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button_Refresh
        '
        Me.Button_Refresh.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpProvider1.SetHelpKeyword(Me.Button_Refresh, "intro.htm")
        Me.HelpProvider1.SetHelpNavigator(Me.Button_Refresh, System.Windows.Forms.HelpNavigator.Topic)
        Me.Button_Refresh.Location = New System.Drawing.Point(731, 27)
        Me.Button_Refresh.Name = "Button_Refresh"
        Me.HelpProvider1.SetShowHelp(Me.Button_Refresh, True)
        Me.Button_Refresh.Size = New System.Drawing.Size(119, 24)
        Me.Button_Refresh.TabIndex = 5
        Me.Button_Refresh.Text = "Refresh List*"
        '
        'Button_Copy
        '
        Me.Button_Copy.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpProvider1.SetHelpKeyword(Me.Button_Copy, "intro.htm")
        Me.HelpProvider1.SetHelpNavigator(Me.Button_Copy, System.Windows.Forms.HelpNavigator.Topic)
        Me.Button_Copy.Location = New System.Drawing.Point(731, 52)
        Me.Button_Copy.Name = "Button_Copy"
        Me.HelpProvider1.SetShowHelp(Me.Button_Copy, True)
        Me.Button_Copy.Size = New System.Drawing.Size(119, 24)
        Me.Button_Copy.TabIndex = 6
        Me.Button_Copy.Text = "Copy*"
        Me.Button_Copy.Visible = False
        '
        'Button_Source
        '
        Me.HelpProvider1.SetHelpKeyword(Me.Button_Source, "intro.htm")
        Me.HelpProvider1.SetHelpNavigator(Me.Button_Source, System.Windows.Forms.HelpNavigator.Topic)
        Me.Button_Source.Image = CType(resources.GetObject("Button_Source.Image"), System.Drawing.Image)
        Me.Button_Source.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Button_Source.Location = New System.Drawing.Point(13, 31)
        Me.Button_Source.Name = "Button_Source"
        Me.HelpProvider1.SetShowHelp(Me.Button_Source, True)
        Me.Button_Source.Size = New System.Drawing.Size(130, 24)
        Me.Button_Source.TabIndex = 1
        Me.Button_Source.Text = " Source Folder"
        Me.Button_Source.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Button_Target
        '
        Me.HelpProvider1.SetHelpKeyword(Me.Button_Target, "intro.htm")
        Me.HelpProvider1.SetHelpNavigator(Me.Button_Target, System.Windows.Forms.HelpNavigator.Topic)
        Me.Button_Target.Image = CType(resources.GetObject("Button_Target.Image"), System.Drawing.Image)
        Me.Button_Target.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Button_Target.Location = New System.Drawing.Point(13, 80)
        Me.Button_Target.Name = "Button_Target"
        Me.HelpProvider1.SetShowHelp(Me.Button_Target, True)
        Me.Button_Target.Size = New System.Drawing.Size(130, 24)
        Me.Button_Target.TabIndex = 3
        Me.Button_Target.Text = "Target Folder"
        Me.Button_Target.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTolerance
        '
        Me.lblTolerance.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpProvider1.SetHelpKeyword(Me.lblTolerance, "intro.htm")
        Me.HelpProvider1.SetHelpNavigator(Me.lblTolerance, System.Windows.Forms.HelpNavigator.Topic)
        Me.lblTolerance.Location = New System.Drawing.Point(516, 56)
        Me.lblTolerance.Name = "lblTolerance"
        Me.HelpProvider1.SetShowHelp(Me.lblTolerance, True)
        Me.lblTolerance.Size = New System.Drawing.Size(109, 15)
        Me.lblTolerance.TabIndex = 19
        Me.lblTolerance.Text = "Tolérance (sec.)"
        '
        'DataGrid1
        '
        Me.DataGrid1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGrid1.ContextMenuStrip = Me.DataGridContextMenuStrip
        Me.DataGrid1.DataMember = ""
        Me.DataGrid1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.HelpProvider1.SetHelpKeyword(Me.DataGrid1, "intro.htm")
        Me.HelpProvider1.SetHelpNavigator(Me.DataGrid1, System.Windows.Forms.HelpNavigator.Topic)
        Me.DataGrid1.Location = New System.Drawing.Point(11, 109)
        Me.DataGrid1.Name = "DataGrid1"
        Me.HelpProvider1.SetShowHelp(Me.DataGrid1, True)
        Me.DataGrid1.Size = New System.Drawing.Size(839, 385)
        Me.DataGrid1.TabIndex = 8
        Me.DataGrid1.Visible = False
        '
        'DataGridContextMenuStrip
        '
        Me.DataGridContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DeleteToolStripMenuItem, Me.OpenFileOrgToolStripMenuItem, Me.GotoFolderOrgToolStripMenuItem, Me.OpenFileDestToolStripMenuItem, Me.GoToFolderDestToolStripMenuItem, Me.CompareFilesToolStripMenuItem, Me.CopyMoveToolStripMenuItem})
        Me.DataGridContextMenuStrip.Name = "DataGridContextMenuStrip"
        Me.DataGridContextMenuStrip.Size = New System.Drawing.Size(169, 158)
        '
        'DeleteToolStripMenuItem
        '
        Me.DeleteToolStripMenuItem.Name = "DeleteToolStripMenuItem"
        Me.DeleteToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.DeleteToolStripMenuItem.Text = "Delete Row*"
        '
        'OpenFileOrgToolStripMenuItem
        '
        Me.OpenFileOrgToolStripMenuItem.Name = "OpenFileOrgToolStripMenuItem"
        Me.OpenFileOrgToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.OpenFileOrgToolStripMenuItem.Text = "OpenFileOrg*"
        '
        'GotoFolderOrgToolStripMenuItem
        '
        Me.GotoFolderOrgToolStripMenuItem.Name = "GotoFolderOrgToolStripMenuItem"
        Me.GotoFolderOrgToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.GotoFolderOrgToolStripMenuItem.Text = "GotoFolderOrg*"
        '
        'OpenFileDestToolStripMenuItem
        '
        Me.OpenFileDestToolStripMenuItem.Name = "OpenFileDestToolStripMenuItem"
        Me.OpenFileDestToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.OpenFileDestToolStripMenuItem.Text = "OpenFileDest*"
        '
        'GoToFolderDestToolStripMenuItem
        '
        Me.GoToFolderDestToolStripMenuItem.Name = "GoToFolderDestToolStripMenuItem"
        Me.GoToFolderDestToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.GoToFolderDestToolStripMenuItem.Text = "GoToFolderDest*"
        '
        'CompareFilesToolStripMenuItem
        '
        Me.CompareFilesToolStripMenuItem.Name = "CompareFilesToolStripMenuItem"
        Me.CompareFilesToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.CompareFilesToolStripMenuItem.Text = "Compare Files*"
        '
        'CopyMoveToolStripMenuItem
        '
        Me.CopyMoveToolStripMenuItem.Name = "CopyMoveToolStripMenuItem"
        Me.CopyMoveToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.CopyMoveToolStripMenuItem.Text = "CopyMove*"
        '
        'lblExtension
        '
        Me.lblExtension.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpProvider1.SetHelpKeyword(Me.lblExtension, "intro.htm")
        Me.HelpProvider1.SetHelpNavigator(Me.lblExtension, System.Windows.Forms.HelpNavigator.Topic)
        Me.lblExtension.Location = New System.Drawing.Point(516, 83)
        Me.lblExtension.Name = "lblExtension"
        Me.HelpProvider1.SetShowHelp(Me.lblExtension, True)
        Me.lblExtension.Size = New System.Drawing.Size(70, 18)
        Me.lblExtension.TabIndex = 25
        Me.lblExtension.Text = "Extension"
        '
        'cboExt
        '
        Me.cboExt.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpProvider1.SetHelpKeyword(Me.cboExt, "extensions.htm")
        Me.HelpProvider1.SetHelpNavigator(Me.cboExt, System.Windows.Forms.HelpNavigator.Topic)
        Me.cboExt.Items.AddRange(New Object() {"*.*", "*.JPG", "*.ZIP"})
        Me.cboExt.Location = New System.Drawing.Point(643, 73)
        Me.cboExt.Name = "cboExt"
        Me.HelpProvider1.SetShowHelp(Me.cboExt, True)
        Me.cboExt.Size = New System.Drawing.Size(56, 21)
        Me.cboExt.TabIndex = 99
        Me.cboExt.Text = "*.*"
        '
        'btn_swap
        '
        Me.HelpProvider1.SetHelpKeyword(Me.btn_swap, "intro.htm")
        Me.HelpProvider1.SetHelpNavigator(Me.btn_swap, System.Windows.Forms.HelpNavigator.Topic)
        Me.btn_swap.Image = CType(resources.GetObject("btn_swap.Image"), System.Drawing.Image)
        Me.btn_swap.Location = New System.Drawing.Point(60, 55)
        Me.btn_swap.Name = "btn_swap"
        Me.HelpProvider1.SetShowHelp(Me.btn_swap, True)
        Me.btn_swap.Size = New System.Drawing.Size(39, 24)
        Me.btn_swap.TabIndex = 27
        '
        'cbo_from
        '
        Me.HelpProvider1.SetHelpKeyword(Me.cbo_from, "intro.htm")
        Me.HelpProvider1.SetHelpNavigator(Me.cbo_from, System.Windows.Forms.HelpNavigator.Topic)
        Me.cbo_from.Location = New System.Drawing.Point(149, 31)
        Me.cbo_from.Name = "cbo_from"
        Me.HelpProvider1.SetShowHelp(Me.cbo_from, True)
        Me.cbo_from.Size = New System.Drawing.Size(358, 21)
        Me.cbo_from.TabIndex = 2
        Me.cbo_from.Text = CType(configurationAppSettings.GetValue("cbo_from.Text", GetType(System.String)), String)
        '
        'cbo_to
        '
        Me.HelpProvider1.SetHelpKeyword(Me.cbo_to, "intro.htm")
        Me.HelpProvider1.SetHelpNavigator(Me.cbo_to, System.Windows.Forms.HelpNavigator.Topic)
        Me.cbo_to.Location = New System.Drawing.Point(149, 80)
        Me.cbo_to.Name = "cbo_to"
        Me.HelpProvider1.SetShowHelp(Me.cbo_to, True)
        Me.cbo_to.Size = New System.Drawing.Size(358, 21)
        Me.cbo_to.TabIndex = 4
        Me.cbo_to.Text = CType(configurationAppSettings.GetValue("cbo_to.Text", GetType(System.String)), String)
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ProgressBar1.Location = New System.Drawing.Point(0, 506)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(862, 10)
        Me.ProgressBar1.Step = 1
        Me.ProgressBar1.TabIndex = 30
        Me.ProgressBar1.Visible = False
        '
        'Button_Abort
        '
        Me.Button_Abort.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_Abort.Enabled = False
        Me.HelpProvider1.SetHelpKeyword(Me.Button_Abort, "intro.htm")
        Me.HelpProvider1.SetHelpNavigator(Me.Button_Abort, System.Windows.Forms.HelpNavigator.Topic)
        Me.Button_Abort.Location = New System.Drawing.Point(731, 77)
        Me.Button_Abort.Name = "Button_Abort"
        Me.HelpProvider1.SetShowHelp(Me.Button_Abort, True)
        Me.Button_Abort.Size = New System.Drawing.Size(119, 24)
        Me.Button_Abort.TabIndex = 7
        Me.Button_Abort.Text = "&Abort"
        '
        'BackgroundWorker1
        '
        Me.BackgroundWorker1.WorkerReportsProgress = True
        Me.BackgroundWorker1.WorkerSupportsCancellation = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.resultLabel})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 484)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(862, 22)
        Me.StatusStrip1.TabIndex = 39
        '
        'resultLabel
        '
        Me.resultLabel.Name = "resultLabel"
        Me.resultLabel.Size = New System.Drawing.Size(0, 17)
        '
        'lblDeltaText
        '
        Me.lblDeltaText.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpProvider1.SetHelpKeyword(Me.lblDeltaText, "intro.htm")
        Me.HelpProvider1.SetHelpNavigator(Me.lblDeltaText, System.Windows.Forms.HelpNavigator.Topic)
        Me.lblDeltaText.Location = New System.Drawing.Point(640, 34)
        Me.lblDeltaText.Name = "lblDeltaText"
        Me.HelpProvider1.SetShowHelp(Me.lblDeltaText, True)
        Me.lblDeltaText.Size = New System.Drawing.Size(62, 15)
        Me.lblDeltaText.TabIndex = 41
        Me.lblDeltaText.Text = "+ 12 h 45m"
        Me.lblDeltaText.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblToleranceText
        '
        Me.lblToleranceText.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpProvider1.SetHelpKeyword(Me.lblToleranceText, "intro.htm")
        Me.HelpProvider1.SetHelpNavigator(Me.lblToleranceText, System.Windows.Forms.HelpNavigator.Topic)
        Me.lblToleranceText.Location = New System.Drawing.Point(640, 54)
        Me.lblToleranceText.Name = "lblToleranceText"
        Me.HelpProvider1.SetShowHelp(Me.lblToleranceText, True)
        Me.lblToleranceText.Size = New System.Drawing.Size(33, 15)
        Me.lblToleranceText.TabIndex = 43
        Me.lblToleranceText.Text = "nada"
        '
        'lblDelta
        '
        Me.lblDelta.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpProvider1.SetHelpKeyword(Me.lblDelta, "intro.htm")
        Me.HelpProvider1.SetHelpNavigator(Me.lblDelta, System.Windows.Forms.HelpNavigator.Topic)
        Me.lblDelta.Location = New System.Drawing.Point(516, 34)
        Me.lblDelta.Name = "lblDelta"
        Me.HelpProvider1.SetShowHelp(Me.lblDelta, True)
        Me.lblDelta.Size = New System.Drawing.Size(127, 15)
        Me.lblDelta.TabIndex = 44
        Me.lblDelta.Text = "Décalage"
        Me.lblDelta.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuOptions, Me.mnuMainHelp})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(862, 24)
        Me.MenuStrip1.TabIndex = 45
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuRecentFolders, Me.mnuQuit})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(41, 20)
        Me.mnuFile.Text = "File*"
        '
        'mnuRecentFolders
        '
        Me.mnuRecentFolders.Name = "mnuRecentFolders"
        Me.mnuRecentFolders.Size = New System.Drawing.Size(163, 22)
        Me.mnuRecentFolders.Text = "Recent Folders*"
        '
        'mnuQuit
        '
        Me.mnuQuit.Name = "mnuQuit"
        Me.mnuQuit.Size = New System.Drawing.Size(163, 22)
        Me.mnuQuit.Text = "Quit*"
        '
        'mnuOptions
        '
        Me.mnuOptions.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuExt, Me.mnuAdvanced, Me.mnuSaveOptions, Me.mnurestoreOptions, Me.mnuRestoreDefault, Me.mnuLang})
        Me.mnuOptions.Name = "mnuOptions"
        Me.mnuOptions.Size = New System.Drawing.Size(62, 20)
        Me.mnuOptions.Text = "Options*"
        '
        'mnuExt
        '
        Me.mnuExt.Name = "mnuExt"
        Me.mnuExt.Size = New System.Drawing.Size(163, 22)
        Me.mnuExt.Text = "mnuExt"
        '
        'mnuAdvanced
        '
        Me.mnuAdvanced.Name = "mnuAdvanced"
        Me.mnuAdvanced.Size = New System.Drawing.Size(163, 22)
        Me.mnuAdvanced.Text = "Advanced*"
        '
        'mnuSaveOptions
        '
        Me.mnuSaveOptions.Name = "mnuSaveOptions"
        Me.mnuSaveOptions.Size = New System.Drawing.Size(163, 22)
        Me.mnuSaveOptions.Text = "Save Options*"
        '
        'mnurestoreOptions
        '
        Me.mnurestoreOptions.Name = "mnurestoreOptions"
        Me.mnurestoreOptions.Size = New System.Drawing.Size(163, 22)
        Me.mnurestoreOptions.Text = "Restore Options"
        '
        'mnuRestoreDefault
        '
        Me.mnuRestoreDefault.Name = "mnuRestoreDefault"
        Me.mnuRestoreDefault.Size = New System.Drawing.Size(163, 22)
        Me.mnuRestoreDefault.Text = "Restore Default"
        '
        'mnuLang
        '
        Me.mnuLang.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuEN, Me.mnuFR, Me.mnuES})
        Me.mnuLang.Name = "mnuLang"
        Me.mnuLang.Size = New System.Drawing.Size(163, 22)
        Me.mnuLang.Text = "mnuLang"
        '
        'mnuEN
        '
        Me.mnuEN.Name = "mnuEN"
        Me.mnuEN.Size = New System.Drawing.Size(104, 22)
        Me.mnuEN.Text = "EN*"
        '
        'mnuFR
        '
        Me.mnuFR.Name = "mnuFR"
        Me.mnuFR.Size = New System.Drawing.Size(104, 22)
        Me.mnuFR.Text = "FR*"
        '
        'mnuES
        '
        Me.mnuES.Name = "mnuES"
        Me.mnuES.Size = New System.Drawing.Size(104, 22)
        Me.mnuES.Text = "ES*"
        '
        'mnuMainHelp
        '
        Me.mnuMainHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuContent, Me.mnuRegister, Me.mnuHelpdesk, Me.mnuAbout})
        Me.mnuMainHelp.Name = "mnuMainHelp"
        Me.mnuMainHelp.Size = New System.Drawing.Size(46, 20)
        Me.mnuMainHelp.Text = "Help*"
        '
        'mnuContent
        '
        Me.mnuContent.Name = "mnuContent"
        Me.mnuContent.Size = New System.Drawing.Size(134, 22)
        Me.mnuContent.Text = "Content*"
        '
        'mnuRegister
        '
        Me.mnuRegister.Name = "mnuRegister"
        Me.mnuRegister.Size = New System.Drawing.Size(134, 22)
        Me.mnuRegister.Text = "Register*"
        '
        'mnuHelpdesk
        '
        Me.mnuHelpdesk.Name = "mnuHelpdesk"
        Me.mnuHelpdesk.Size = New System.Drawing.Size(134, 22)
        Me.mnuHelpdesk.Text = "Helpdesk*"
        '
        'mnuAbout
        '
        Me.mnuAbout.Name = "mnuAbout"
        Me.mnuAbout.Size = New System.Drawing.Size(134, 22)
        Me.mnuAbout.Text = "About*"
        '
        'frmMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(862, 516)
        Me.Controls.Add(Me.lblDelta)
        Me.Controls.Add(Me.lblToleranceText)
        Me.Controls.Add(Me.lblDeltaText)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.Button_Abort)
        Me.Controls.Add(Me.cbo_from)
        Me.Controls.Add(Me.btn_swap)
        Me.Controls.Add(Me.lblExtension)
        Me.Controls.Add(Me.cboExt)
        Me.Controls.Add(Me.lblTolerance)
        Me.Controls.Add(Me.DataGrid1)
        Me.Controls.Add(Me.Button_Target)
        Me.Controls.Add(Me.Button_Source)
        Me.Controls.Add(Me.Button_Copy)
        Me.Controls.Add(Me.cbo_to)
        Me.Controls.Add(Me.Button_Refresh)
        Me.HelpButton = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MinimumSize = New System.Drawing.Size(843, 300)
        Me.Name = "frmMain"
        Me.Text = "Synchro Copy"
        CType(Me.DataGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DataGridContextMenuStrip.ResumeLayout(False)
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button_Refresh As System.Windows.Forms.Button
    Friend WithEvents Button_Copy As System.Windows.Forms.Button
    Friend WithEvents Button_Source As System.Windows.Forms.Button
    Friend WithEvents Button_Target As System.Windows.Forms.Button
    Friend WithEvents lblTolerance As System.Windows.Forms.Label
    Friend WithEvents DataGrid1 As System.Windows.Forms.DataGrid
    Friend WithEvents lblExtension As System.Windows.Forms.Label
    Friend WithEvents cboExt As System.Windows.Forms.ComboBox
    Friend WithEvents btn_swap As System.Windows.Forms.Button
    Friend WithEvents cbo_to As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_from As System.Windows.Forms.ComboBox
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents Button_Abort As System.Windows.Forms.Button
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents resultLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents lblDeltaText As System.Windows.Forms.Label
    Friend WithEvents lblToleranceText As System.Windows.Forms.Label
    Friend WithEvents lblDelta As System.Windows.Forms.Label
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRecentFolders As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuQuit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOptions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMainHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuContent As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRegister As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpdesk As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExt As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAdvanced As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSaveOptions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnurestoreOptions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRestoreDefault As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLang As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEN As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFR As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuES As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DataGridContextMenuStrip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents DeleteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GotoFolderOrgToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GoToFolderDestToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenFileOrgToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenFileDestToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CompareFilesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyMoveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
