Partial Public Class frmAbout
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents pbIcon As System.Windows.Forms.PictureBox
    Private WithEvents lbl011 As System.Windows.Forms.Label
    Friend WithEvents lblAvailable As System.Windows.Forms.Label
    Private WithEvents lbl010 As System.Windows.Forms.Label
    Friend WithEvents lblDaysLeft As System.Windows.Forms.Label
    Private WithEvents lbl009 As System.Windows.Forms.Label
    Friend WithEvents lblReg As System.Windows.Forms.Label
    Private WithEvents lbl007 As System.Windows.Forms.Label
    Private WithEvents lbl006 As System.Windows.Forms.Label
    Private WithEvents lbl005 As System.Windows.Forms.Label
    Private WithEvents lbl002 As System.Windows.Forms.Label
    Private WithEvents lbl001 As System.Windows.Forms.Label
    Friend WithEvents lblProduct As System.Windows.Forms.Label
    Friend WithEvents lblCompany As System.Windows.Forms.Label
    Friend WithEvents lblCodebase As System.Windows.Forms.Label
    Friend WithEvents lblCopyright As System.Windows.Forms.Label
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Private WithEvents lbl012 As System.Windows.Forms.Label
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Private WithEvents lbl004 As System.Windows.Forms.Label
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAbout))
        Me.pbIcon = New System.Windows.Forms.PictureBox()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.lbl011 = New System.Windows.Forms.Label()
        Me.lblAvailable = New System.Windows.Forms.Label()
        Me.lbl010 = New System.Windows.Forms.Label()
        Me.lblDaysLeft = New System.Windows.Forms.Label()
        Me.lbl009 = New System.Windows.Forms.Label()
        Me.lblReg = New System.Windows.Forms.Label()
        Me.lbl007 = New System.Windows.Forms.Label()
        Me.lbl006 = New System.Windows.Forms.Label()
        Me.lbl005 = New System.Windows.Forms.Label()
        Me.lbl002 = New System.Windows.Forms.Label()
        Me.lbl001 = New System.Windows.Forms.Label()
        Me.lblProduct = New System.Windows.Forms.Label()
        Me.lblCompany = New System.Windows.Forms.Label()
        Me.lblCodebase = New System.Windows.Forms.Label()
        Me.lblCopyright = New System.Windows.Forms.Label()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.lbl012 = New System.Windows.Forms.Label()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.lbl004 = New System.Windows.Forms.Label()
        Me.lblDescription = New System.Windows.Forms.Label()
        CType(Me.pbIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pbIcon
        '
        Me.pbIcon.Image = CType(resources.GetObject("pbIcon.Image"), System.Drawing.Image)
        Me.pbIcon.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.pbIcon.Location = New System.Drawing.Point(16, 16)
        Me.pbIcon.Name = "pbIcon"
        Me.pbIcon.Size = New System.Drawing.Size(38, 37)
        Me.pbIcon.TabIndex = 0
        Me.pbIcon.TabStop = False
        '
        'cmdOK
        '
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.HelpProvider1.SetHelpNavigator(Me.cmdOK, System.Windows.Forms.HelpNavigator.TableOfContents)
        Me.cmdOK.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdOK.Location = New System.Drawing.Point(589, 388)
        Me.cmdOK.Name = "cmdOK"
        Me.HelpProvider1.SetShowHelp(Me.cmdOK, True)
        Me.cmdOK.Size = New System.Drawing.Size(75, 23)
        Me.cmdOK.TabIndex = 4
        Me.cmdOK.Text = "OK"
        '
        'lbl011
        '
        Me.lbl011.Location = New System.Drawing.Point(62, 356)
        Me.lbl011.Name = "lbl011"
        Me.lbl011.Size = New System.Drawing.Size(104, 18)
        Me.lbl011.TabIndex = 53
        Me.lbl011.Text = "Available for"
        '
        'lblAvailable
        '
        Me.lblAvailable.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblAvailable.Location = New System.Drawing.Point(202, 356)
        Me.lblAvailable.Name = "lblAvailable"
        Me.lblAvailable.Size = New System.Drawing.Size(320, 18)
        Me.lblAvailable.TabIndex = 52
        Me.lblAvailable.Text = "Current User"
        '
        'lbl010
        '
        Me.lbl010.Location = New System.Drawing.Point(62, 332)
        Me.lbl010.Name = "lbl010"
        Me.lbl010.Size = New System.Drawing.Size(104, 18)
        Me.lbl010.TabIndex = 51
        Me.lbl010.Text = "Licence validity"
        '
        'lblDaysLeft
        '
        Me.lblDaysLeft.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblDaysLeft.Location = New System.Drawing.Point(202, 332)
        Me.lblDaysLeft.Name = "lblDaysLeft"
        Me.lblDaysLeft.Size = New System.Drawing.Size(320, 18)
        Me.lblDaysLeft.TabIndex = 50
        Me.lblDaysLeft.Text = "Days Left"
        '
        'lbl009
        '
        Me.lbl009.Location = New System.Drawing.Point(62, 262)
        Me.lbl009.Name = "lbl009"
        Me.lbl009.Size = New System.Drawing.Size(104, 18)
        Me.lbl009.TabIndex = 49
        Me.lbl009.Text = "Registered to"
        '
        'lblReg
        '
        Me.lblReg.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblReg.Location = New System.Drawing.Point(202, 262)
        Me.lblReg.Name = "lblReg"
        Me.lblReg.Size = New System.Drawing.Size(455, 55)
        Me.lblReg.TabIndex = 48
        Me.lblReg.Text = "username"
        '
        'lbl007
        '
        Me.lbl007.Location = New System.Drawing.Point(62, 189)
        Me.lbl007.Name = "lbl007"
        Me.lbl007.Size = New System.Drawing.Size(104, 18)
        Me.lbl007.TabIndex = 45
        Me.lbl007.Text = "Exécutable"
        '
        'lbl006
        '
        Me.lbl006.Location = New System.Drawing.Point(62, 154)
        Me.lbl006.Name = "lbl006"
        Me.lbl006.Size = New System.Drawing.Size(104, 18)
        Me.lbl006.TabIndex = 44
        Me.lbl006.Text = "Copyright"
        '
        'lbl005
        '
        Me.lbl005.Location = New System.Drawing.Point(62, 119)
        Me.lbl005.Name = "lbl005"
        Me.lbl005.Size = New System.Drawing.Size(104, 18)
        Me.lbl005.TabIndex = 43
        Me.lbl005.Text = "Version"
        '
        'lbl002
        '
        Me.lbl002.Location = New System.Drawing.Point(62, 53)
        Me.lbl002.Name = "lbl002"
        Me.lbl002.Size = New System.Drawing.Size(104, 18)
        Me.lbl002.TabIndex = 40
        Me.lbl002.Text = "Produit"
        '
        'lbl001
        '
        Me.lbl001.Location = New System.Drawing.Point(62, 18)
        Me.lbl001.Name = "lbl001"
        Me.lbl001.Size = New System.Drawing.Size(104, 18)
        Me.lbl001.TabIndex = 39
        Me.lbl001.Text = "Société"
        '
        'lblProduct
        '
        Me.lblProduct.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblProduct.Location = New System.Drawing.Point(202, 51)
        Me.lblProduct.Name = "lblProduct"
        Me.lblProduct.Size = New System.Drawing.Size(444, 20)
        Me.lblProduct.TabIndex = 38
        Me.lblProduct.Text = "Application Product"
        '
        'lblCompany
        '
        Me.lblCompany.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblCompany.Location = New System.Drawing.Point(202, 18)
        Me.lblCompany.Name = "lblCompany"
        Me.lblCompany.Size = New System.Drawing.Size(444, 24)
        Me.lblCompany.TabIndex = 37
        Me.lblCompany.Text = "Application Company"
        '
        'lblCodebase
        '
        Me.lblCodebase.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblCodebase.Location = New System.Drawing.Point(202, 182)
        Me.lblCodebase.Name = "lblCodebase"
        Me.lblCodebase.Size = New System.Drawing.Size(462, 24)
        Me.lblCodebase.TabIndex = 36
        Me.lblCodebase.Text = "path to exec"
        '
        'lblCopyright
        '
        Me.lblCopyright.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblCopyright.Location = New System.Drawing.Point(202, 149)
        Me.lblCopyright.Name = "lblCopyright"
        Me.lblCopyright.Size = New System.Drawing.Size(320, 24)
        Me.lblCopyright.TabIndex = 35
        Me.lblCopyright.Text = "Copyright"
        '
        'lblVersion
        '
        Me.lblVersion.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblVersion.Location = New System.Drawing.Point(202, 116)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(455, 24)
        Me.lblVersion.TabIndex = 33
        Me.lblVersion.Text = "Application Version"
        '
        'lbl012
        '
        Me.lbl012.Location = New System.Drawing.Point(62, 219)
        Me.lbl012.Name = "lbl012"
        Me.lbl012.Size = New System.Drawing.Size(139, 18)
        Me.lbl012.TabIndex = 55
        Me.lbl012.Text = "Parameters*"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New System.Drawing.Point(207, 218)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(41, 13)
        Me.LinkLabel1.TabIndex = 56
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "linkfiles"
        '
        'lbl004
        '
        Me.lbl004.Location = New System.Drawing.Point(62, 84)
        Me.lbl004.Name = "lbl004"
        Me.lbl004.Size = New System.Drawing.Size(104, 18)
        Me.lbl004.TabIndex = 58
        Me.lbl004.Text = "Description*"
        '
        'lblDescription
        '
        Me.lblDescription.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblDescription.Location = New System.Drawing.Point(202, 82)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(455, 30)
        Me.lblDescription.TabIndex = 57
        Me.lblDescription.Text = "Description*"
        '
        'frmAbout
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.cmdOK
        Me.ClientSize = New System.Drawing.Size(676, 423)
        Me.Controls.Add(Me.lbl004)
        Me.Controls.Add(Me.lblDescription)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.lbl012)
        Me.Controls.Add(Me.lbl011)
        Me.Controls.Add(Me.lblAvailable)
        Me.Controls.Add(Me.lbl010)
        Me.Controls.Add(Me.lblDaysLeft)
        Me.Controls.Add(Me.lbl009)
        Me.Controls.Add(Me.lblReg)
        Me.Controls.Add(Me.lbl007)
        Me.Controls.Add(Me.lbl006)
        Me.Controls.Add(Me.lbl005)
        Me.Controls.Add(Me.lbl002)
        Me.Controls.Add(Me.lbl001)
        Me.Controls.Add(Me.lblProduct)
        Me.Controls.Add(Me.lblCompany)
        Me.Controls.Add(Me.lblCodebase)
        Me.Controls.Add(Me.lblCopyright)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.pbIcon)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAbout"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "About ..."
        CType(Me.pbIcon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region
End Class
