<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDisplay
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDisplay))
        Me.btnEsc = New System.Windows.Forms.Button
        Me.btnClose = New System.Windows.Forms.Button
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.chkUpdContent = New System.Windows.Forms.CheckBox
        Me.chkUpd = New System.Windows.Forms.CheckBox
        Me.chkNew = New System.Windows.Forms.CheckBox
        Me.rdbNewCopy = New System.Windows.Forms.RadioButton
        Me.rdbNewNoCopy = New System.Windows.Forms.RadioButton
        Me.chkDeleted = New System.Windows.Forms.CheckBox
        Me.chkIdenticalContent = New System.Windows.Forms.CheckBox
        Me.chkSystem = New System.Windows.Forms.CheckBox
        Me.chkSubfolder = New System.Windows.Forms.CheckBox
        Me.chkOverwrite = New System.Windows.Forms.CheckBox
        Me.cbo_plus = New System.Windows.Forms.ComboBox
        Me.lblDelta = New System.Windows.Forms.Label
        Me.NumericUpDownMM = New System.Windows.Forms.NumericUpDown
        Me.NumericUpDownHH = New System.Windows.Forms.NumericUpDown
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblPrecision = New System.Windows.Forms.Label
        Me.cbo_second = New System.Windows.Forms.ComboBox
        Me.chkDelToBIN = New System.Windows.Forms.CheckBox
        Me.chkTemp = New System.Windows.Forms.CheckBox
        Me.chk_debug = New System.Windows.Forms.CheckBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.chkHidden = New System.Windows.Forms.CheckBox
        CType(Me.NumericUpDownMM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownHH, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnEsc
        '
        Me.btnEsc.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.HelpProvider1.SetHelpKeyword(Me.btnEsc, "advanced.htm")
        Me.HelpProvider1.SetHelpNavigator(Me.btnEsc, System.Windows.Forms.HelpNavigator.Topic)
        Me.btnEsc.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEsc.Location = New System.Drawing.Point(625, 417)
        Me.btnEsc.Name = "btnEsc"
        Me.HelpProvider1.SetShowHelp(Me.btnEsc, True)
        Me.btnEsc.Size = New System.Drawing.Size(95, 26)
        Me.btnEsc.TabIndex = 21
        Me.btnEsc.Text = "Annuler"
        '
        'btnClose
        '
        Me.btnClose.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.HelpProvider1.SetHelpKeyword(Me.btnClose, "advanced.htm")
        Me.HelpProvider1.SetHelpNavigator(Me.btnClose, System.Windows.Forms.HelpNavigator.Topic)
        Me.btnClose.Image = CType(resources.GetObject("btnClose.Image"), System.Drawing.Image)
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.Location = New System.Drawing.Point(738, 417)
        Me.btnClose.Name = "btnClose"
        Me.HelpProvider1.SetShowHelp(Me.btnClose, True)
        Me.btnClose.Size = New System.Drawing.Size(89, 26)
        Me.btnClose.TabIndex = 20
        Me.btnClose.Text = "Apply"
        Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        '
        'chkUpdContent
        '
        Me.chkUpdContent.AutoSize = True
        Me.HelpProvider1.SetHelpKeyword(Me.chkUpdContent, "advanced.htm")
        Me.HelpProvider1.SetHelpNavigator(Me.chkUpdContent, System.Windows.Forms.HelpNavigator.Topic)
        Me.chkUpdContent.Location = New System.Drawing.Point(296, 19)
        Me.chkUpdContent.Name = "chkUpdContent"
        Me.HelpProvider1.SetShowHelp(Me.chkUpdContent, True)
        Me.chkUpdContent.Size = New System.Drawing.Size(349, 17)
        Me.chkUpdContent.TabIndex = 22
        Me.chkUpdContent.Text = "Check content of updated files (same length,  Source is more recent)"
        Me.chkUpdContent.UseVisualStyleBackColor = True
        '
        'chkUpd
        '
        Me.chkUpd.AutoSize = True
        Me.HelpProvider1.SetHelpKeyword(Me.chkUpd, "advanced.htm")
        Me.HelpProvider1.SetHelpNavigator(Me.chkUpd, System.Windows.Forms.HelpNavigator.Topic)
        Me.chkUpd.Location = New System.Drawing.Point(25, 19)
        Me.chkUpd.Name = "chkUpd"
        Me.HelpProvider1.SetShowHelp(Me.chkUpd, True)
        Me.chkUpd.Size = New System.Drawing.Size(179, 17)
        Me.chkUpd.TabIndex = 28
        Me.chkUpd.Text = "Search and display updated files"
        Me.chkUpd.UseVisualStyleBackColor = True
        '
        'chkNew
        '
        Me.chkNew.AutoSize = True
        Me.HelpProvider1.SetHelpKeyword(Me.chkNew, "advanced.htm")
        Me.HelpProvider1.SetHelpNavigator(Me.chkNew, System.Windows.Forms.HelpNavigator.Topic)
        Me.chkNew.Location = New System.Drawing.Point(25, 24)
        Me.chkNew.Name = "chkNew"
        Me.HelpProvider1.SetShowHelp(Me.chkNew, True)
        Me.chkNew.Size = New System.Drawing.Size(150, 17)
        Me.chkNew.TabIndex = 30
        Me.chkNew.Text = "Display new files in source"
        Me.chkNew.UseVisualStyleBackColor = True
        '
        'rdbNewCopy
        '
        Me.rdbNewCopy.AutoSize = True
        Me.rdbNewCopy.Checked = True
        Me.HelpProvider1.SetHelpKeyword(Me.rdbNewCopy, "advanced.htm")
        Me.HelpProvider1.SetHelpNavigator(Me.rdbNewCopy, System.Windows.Forms.HelpNavigator.Topic)
        Me.rdbNewCopy.Location = New System.Drawing.Point(332, 15)
        Me.rdbNewCopy.Name = "rdbNewCopy"
        Me.HelpProvider1.SetShowHelp(Me.rdbNewCopy, True)
        Me.rdbNewCopy.Size = New System.Drawing.Size(159, 17)
        Me.rdbNewCopy.TabIndex = 31
        Me.rdbNewCopy.TabStop = True
        Me.rdbNewCopy.Text = "Search and display new files"
        Me.rdbNewCopy.UseVisualStyleBackColor = True
        '
        'rdbNewNoCopy
        '
        Me.rdbNewNoCopy.AutoSize = True
        Me.HelpProvider1.SetHelpKeyword(Me.rdbNewNoCopy, "advanced.htm")
        Me.HelpProvider1.SetHelpNavigator(Me.rdbNewNoCopy, System.Windows.Forms.HelpNavigator.Topic)
        Me.rdbNewNoCopy.Location = New System.Drawing.Point(332, 38)
        Me.rdbNewNoCopy.Name = "rdbNewNoCopy"
        Me.HelpProvider1.SetShowHelp(Me.rdbNewNoCopy, True)
        Me.rdbNewNoCopy.Size = New System.Drawing.Size(303, 17)
        Me.rdbNewNoCopy.TabIndex = 32
        Me.rdbNewNoCopy.Text = "Search and display new files but do not mark them for copy"
        Me.rdbNewNoCopy.UseVisualStyleBackColor = True
        '
        'chkDeleted
        '
        Me.chkDeleted.AutoSize = True
        Me.HelpProvider1.SetHelpKeyword(Me.chkDeleted, "advanced.htm")
        Me.HelpProvider1.SetHelpNavigator(Me.chkDeleted, System.Windows.Forms.HelpNavigator.Topic)
        Me.chkDeleted.Location = New System.Drawing.Point(25, 19)
        Me.chkDeleted.Name = "chkDeleted"
        Me.HelpProvider1.SetShowHelp(Me.chkDeleted, True)
        Me.chkDeleted.Size = New System.Drawing.Size(243, 17)
        Me.chkDeleted.TabIndex = 33
        Me.chkDeleted.Text = "Search and display files to be deleted in target"
        Me.chkDeleted.UseVisualStyleBackColor = True
        '
        'chkIdenticalContent
        '
        Me.chkIdenticalContent.AutoSize = True
        Me.HelpProvider1.SetHelpKeyword(Me.chkIdenticalContent, "advanced.htm")
        Me.HelpProvider1.SetHelpNavigator(Me.chkIdenticalContent, System.Windows.Forms.HelpNavigator.Topic)
        Me.chkIdenticalContent.Location = New System.Drawing.Point(22, 19)
        Me.chkIdenticalContent.Name = "chkIdenticalContent"
        Me.HelpProvider1.SetShowHelp(Me.chkIdenticalContent, True)
        Me.chkIdenticalContent.Size = New System.Drawing.Size(326, 17)
        Me.chkIdenticalContent.TabIndex = 24
        Me.chkIdenticalContent.Text = "Check content of files that have the same name and  timestamp"
        Me.chkIdenticalContent.UseVisualStyleBackColor = True
        '
        'chkSystem
        '
        Me.chkSystem.AutoSize = True
        Me.HelpProvider1.SetHelpKeyword(Me.chkSystem, "advanced.htm")
        Me.HelpProvider1.SetHelpNavigator(Me.chkSystem, System.Windows.Forms.HelpNavigator.Topic)
        Me.chkSystem.Location = New System.Drawing.Point(500, 19)
        Me.chkSystem.Name = "chkSystem"
        Me.HelpProvider1.SetShowHelp(Me.chkSystem, True)
        Me.chkSystem.Size = New System.Drawing.Size(123, 17)
        Me.chkSystem.TabIndex = 34
        Me.chkSystem.Text = "Display  system files*"
        Me.chkSystem.UseVisualStyleBackColor = True
        '
        'chkSubfolder
        '
        Me.chkSubfolder.AutoSize = True
        Me.HelpProvider1.SetHelpKeyword(Me.chkSubfolder, "advanced.htm")
        Me.HelpProvider1.SetHelpNavigator(Me.chkSubfolder, System.Windows.Forms.HelpNavigator.Topic)
        Me.chkSubfolder.Location = New System.Drawing.Point(329, 19)
        Me.chkSubfolder.Name = "chkSubfolder"
        Me.HelpProvider1.SetShowHelp(Me.chkSubfolder, True)
        Me.chkSubfolder.Size = New System.Drawing.Size(100, 17)
        Me.chkSubfolder.TabIndex = 35
        Me.chkSubfolder.Text = "Use subfolders*"
        Me.chkSubfolder.UseVisualStyleBackColor = True
        '
        'chkOverwrite
        '
        Me.chkOverwrite.AutoSize = True
        Me.HelpProvider1.SetHelpKeyword(Me.chkOverwrite, "advanced.htm")
        Me.HelpProvider1.SetHelpNavigator(Me.chkOverwrite, System.Windows.Forms.HelpNavigator.Topic)
        Me.chkOverwrite.Location = New System.Drawing.Point(26, 19)
        Me.chkOverwrite.Name = "chkOverwrite"
        Me.HelpProvider1.SetShowHelp(Me.chkOverwrite, True)
        Me.chkOverwrite.Size = New System.Drawing.Size(203, 17)
        Me.chkOverwrite.TabIndex = 36
        Me.chkOverwrite.Text = "Automatically Overwrite target version"
        Me.chkOverwrite.UseVisualStyleBackColor = True
        '
        'cbo_plus
        '
        Me.cbo_plus.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbo_plus.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpProvider1.SetHelpKeyword(Me.cbo_plus, "advanced.htm")
        Me.HelpProvider1.SetHelpNavigator(Me.cbo_plus, System.Windows.Forms.HelpNavigator.Topic)
        Me.cbo_plus.Items.AddRange(New Object() {"+", "-"})
        Me.cbo_plus.Location = New System.Drawing.Point(27, 78)
        Me.cbo_plus.Name = "cbo_plus"
        Me.HelpProvider1.SetShowHelp(Me.cbo_plus, True)
        Me.cbo_plus.Size = New System.Drawing.Size(35, 25)
        Me.cbo_plus.TabIndex = 52
        Me.cbo_plus.Text = "+"
        '
        'lblDelta
        '
        Me.lblDelta.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpProvider1.SetHelpKeyword(Me.lblDelta, "intro.htm")
        Me.HelpProvider1.SetHelpNavigator(Me.lblDelta, System.Windows.Forms.HelpNavigator.Topic)
        Me.lblDelta.Location = New System.Drawing.Point(194, 85)
        Me.lblDelta.Name = "lblDelta"
        Me.HelpProvider1.SetShowHelp(Me.lblDelta, True)
        Me.lblDelta.Size = New System.Drawing.Size(411, 18)
        Me.lblDelta.TabIndex = 51
        Me.lblDelta.Text = "Target time shift"
        Me.lblDelta.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NumericUpDownMM
        '
        Me.NumericUpDownMM.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpProvider1.SetHelpKeyword(Me.NumericUpDownMM, "intro.htm")
        Me.HelpProvider1.SetHelpNavigator(Me.NumericUpDownMM, System.Windows.Forms.HelpNavigator.Topic)
        Me.NumericUpDownMM.Location = New System.Drawing.Point(137, 83)
        Me.NumericUpDownMM.Maximum = New Decimal(New Integer() {59, 0, 0, 0})
        Me.NumericUpDownMM.Name = "NumericUpDownMM"
        Me.HelpProvider1.SetShowHelp(Me.NumericUpDownMM, True)
        Me.NumericUpDownMM.Size = New System.Drawing.Size(38, 20)
        Me.NumericUpDownMM.TabIndex = 50
        Me.NumericUpDownMM.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'NumericUpDownHH
        '
        Me.NumericUpDownHH.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpProvider1.SetHelpKeyword(Me.NumericUpDownHH, "advanced.htm")
        Me.HelpProvider1.SetHelpNavigator(Me.NumericUpDownHH, System.Windows.Forms.HelpNavigator.Topic)
        Me.NumericUpDownHH.Location = New System.Drawing.Point(77, 83)
        Me.NumericUpDownHH.Maximum = New Decimal(New Integer() {11, 0, 0, 0})
        Me.NumericUpDownHH.Name = "NumericUpDownHH"
        Me.HelpProvider1.SetShowHelp(Me.NumericUpDownHH, True)
        Me.NumericUpDownHH.Size = New System.Drawing.Size(38, 20)
        Me.NumericUpDownHH.TabIndex = 49
        Me.NumericUpDownHH.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpProvider1.SetHelpKeyword(Me.Label6, "intro.htm")
        Me.HelpProvider1.SetHelpNavigator(Me.Label6, System.Windows.Forms.HelpNavigator.Topic)
        Me.Label6.Location = New System.Drawing.Point(144, 83)
        Me.Label6.Name = "Label6"
        Me.HelpProvider1.SetShowHelp(Me.Label6, True)
        Me.Label6.Size = New System.Drawing.Size(28, 20)
        Me.Label6.TabIndex = 48
        Me.Label6.Text = "Min"
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpProvider1.SetHelpKeyword(Me.Label2, "intro.htm")
        Me.HelpProvider1.SetHelpNavigator(Me.Label2, System.Windows.Forms.HelpNavigator.Topic)
        Me.Label2.Location = New System.Drawing.Point(83, 83)
        Me.Label2.Name = "Label2"
        Me.HelpProvider1.SetShowHelp(Me.Label2, True)
        Me.Label2.Size = New System.Drawing.Size(21, 20)
        Me.Label2.TabIndex = 45
        Me.Label2.Text = "H"
        '
        'lblPrecision
        '
        Me.lblPrecision.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpProvider1.SetHelpKeyword(Me.lblPrecision, "intro.htm")
        Me.HelpProvider1.SetHelpNavigator(Me.lblPrecision, System.Windows.Forms.HelpNavigator.Topic)
        Me.lblPrecision.Location = New System.Drawing.Point(592, 89)
        Me.lblPrecision.Name = "lblPrecision"
        Me.HelpProvider1.SetShowHelp(Me.lblPrecision, True)
        Me.lblPrecision.Size = New System.Drawing.Size(119, 15)
        Me.lblPrecision.TabIndex = 44
        Me.lblPrecision.Text = "Tolérance (sec.)"
        Me.lblPrecision.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbo_second
        '
        Me.cbo_second.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.HelpProvider1.SetHelpKeyword(Me.cbo_second, "advanced.htm")
        Me.HelpProvider1.SetHelpNavigator(Me.cbo_second, System.Windows.Forms.HelpNavigator.Topic)
        Me.cbo_second.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.cbo_second.Location = New System.Drawing.Point(738, 83)
        Me.cbo_second.Name = "cbo_second"
        Me.HelpProvider1.SetShowHelp(Me.cbo_second, True)
        Me.cbo_second.Size = New System.Drawing.Size(56, 21)
        Me.cbo_second.TabIndex = 43
        Me.cbo_second.Text = "1"
        '
        'chkDelToBIN
        '
        Me.chkDelToBIN.AutoSize = True
        Me.HelpProvider1.SetHelpKeyword(Me.chkDelToBIN, "advanced.htm")
        Me.HelpProvider1.SetHelpNavigator(Me.chkDelToBIN, System.Windows.Forms.HelpNavigator.Topic)
        Me.chkDelToBIN.Location = New System.Drawing.Point(329, 47)
        Me.chkDelToBIN.Name = "chkDelToBIN"
        Me.HelpProvider1.SetShowHelp(Me.chkDelToBIN, True)
        Me.chkDelToBIN.Size = New System.Drawing.Size(92, 17)
        Me.chkDelToBIN.TabIndex = 53
        Me.chkDelToBIN.Text = "Send To BIN*"
        Me.chkDelToBIN.UseVisualStyleBackColor = True
        '
        'chkTemp
        '
        Me.chkTemp.AutoSize = True
        Me.HelpProvider1.SetHelpKeyword(Me.chkTemp, "advanced.htm")
        Me.HelpProvider1.SetHelpNavigator(Me.chkTemp, System.Windows.Forms.HelpNavigator.Topic)
        Me.chkTemp.Location = New System.Drawing.Point(26, 47)
        Me.chkTemp.Name = "chkTemp"
        Me.HelpProvider1.SetShowHelp(Me.chkTemp, True)
        Me.chkTemp.Size = New System.Drawing.Size(143, 17)
        Me.chkTemp.TabIndex = 54
        Me.chkTemp.Text = "Clear temp folder on exit*"
        Me.chkTemp.UseVisualStyleBackColor = True
        '
        'chk_debug
        '
        Me.chk_debug.AutoSize = True
        Me.HelpProvider1.SetHelpKeyword(Me.chk_debug, "advanced.htm")
        Me.HelpProvider1.SetHelpNavigator(Me.chk_debug, System.Windows.Forms.HelpNavigator.Topic)
        Me.chk_debug.Location = New System.Drawing.Point(738, 47)
        Me.chk_debug.Name = "chk_debug"
        Me.HelpProvider1.SetShowHelp(Me.chk_debug, True)
        Me.chk_debug.Size = New System.Drawing.Size(35, 17)
        Me.chk_debug.TabIndex = 55
        Me.chk_debug.Text = "M"
        Me.chk_debug.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkHidden)
        Me.GroupBox1.Controls.Add(Me.chk_debug)
        Me.GroupBox1.Controls.Add(Me.chkTemp)
        Me.GroupBox1.Controls.Add(Me.chkDelToBIN)
        Me.GroupBox1.Controls.Add(Me.NumericUpDownMM)
        Me.GroupBox1.Controls.Add(Me.lblDelta)
        Me.GroupBox1.Controls.Add(Me.NumericUpDownHH)
        Me.GroupBox1.Controls.Add(Me.cbo_plus)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.chkSystem)
        Me.GroupBox1.Controls.Add(Me.chkSubfolder)
        Me.GroupBox1.Controls.Add(Me.cbo_second)
        Me.GroupBox1.Controls.Add(Me.lblPrecision)
        Me.GroupBox1.Controls.Add(Me.chkOverwrite)
        Me.GroupBox1.Location = New System.Drawing.Point(25, 295)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(804, 117)
        Me.GroupBox1.TabIndex = 37
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "General"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.chkUpd)
        Me.GroupBox2.Controls.Add(Me.chkUpdContent)
        Me.GroupBox2.Location = New System.Drawing.Point(25, 12)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(804, 57)
        Me.GroupBox2.TabIndex = 38
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Updated Files"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.rdbNewNoCopy)
        Me.GroupBox3.Controls.Add(Me.chkNew)
        Me.GroupBox3.Controls.Add(Me.rdbNewCopy)
        Me.GroupBox3.Location = New System.Drawing.Point(25, 151)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(804, 61)
        Me.GroupBox3.TabIndex = 39
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "New Files"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.chkDeleted)
        Me.GroupBox4.Location = New System.Drawing.Point(25, 228)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(804, 51)
        Me.GroupBox4.TabIndex = 40
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Deleted Files"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.chkIdenticalContent)
        Me.GroupBox5.Location = New System.Drawing.Point(25, 85)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(804, 50)
        Me.GroupBox5.TabIndex = 41
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Identical Files"
        '
        'chkHidden
        '
        Me.chkHidden.AutoSize = True
        Me.HelpProvider1.SetHelpKeyword(Me.chkHidden, "advanced.htm")
        Me.HelpProvider1.SetHelpNavigator(Me.chkHidden, System.Windows.Forms.HelpNavigator.Topic)
        Me.chkHidden.Location = New System.Drawing.Point(500, 47)
        Me.chkHidden.Name = "chkHidden"
        Me.HelpProvider1.SetShowHelp(Me.chkHidden, True)
        Me.chkHidden.Size = New System.Drawing.Size(123, 17)
        Me.chkHidden.TabIndex = 56
        Me.chkHidden.Text = "Display  hidden files*"
        Me.chkHidden.UseVisualStyleBackColor = True
        '
        'frmDisplay
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(838, 448)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnEsc)
        Me.Controls.Add(Me.btnClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.HelpButton = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmDisplay"
        Me.Text = "Advanced"
        CType(Me.NumericUpDownMM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownHH, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents btnEsc As System.Windows.Forms.Button
    Private WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents chkUpdContent As System.Windows.Forms.CheckBox
    Friend WithEvents chkUpd As System.Windows.Forms.CheckBox
    Friend WithEvents chkNew As System.Windows.Forms.CheckBox
    Friend WithEvents rdbNewCopy As System.Windows.Forms.RadioButton
    Friend WithEvents rdbNewNoCopy As System.Windows.Forms.RadioButton
    Friend WithEvents chkDeleted As System.Windows.Forms.CheckBox
    Friend WithEvents chkIdenticalContent As System.Windows.Forms.CheckBox
    Friend WithEvents chkSystem As System.Windows.Forms.CheckBox
    Friend WithEvents chkSubfolder As System.Windows.Forms.CheckBox
    Friend WithEvents chkOverwrite As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents lblDelta As System.Windows.Forms.Label
    Friend WithEvents cbo_plus As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_second As System.Windows.Forms.ComboBox
    Friend WithEvents lblPrecision As System.Windows.Forms.Label
    Friend WithEvents NumericUpDownMM As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDownHH As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents chkDelToBIN As System.Windows.Forms.CheckBox
    Friend WithEvents chkTemp As System.Windows.Forms.CheckBox
    Friend WithEvents chk_debug As System.Windows.Forms.CheckBox
    Friend WithEvents chkHidden As System.Windows.Forms.CheckBox

End Class
