<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmExt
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmExt))
        Me.btnEsc = New System.Windows.Forms.Button
        Me.btnClose = New System.Windows.Forms.Button
        Me.DataGrid1 = New System.Windows.Forms.DataGrid
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        CType(Me.DataGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnEsc
        '
        Me.btnEsc.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.HelpProvider1.SetHelpKeyword(Me.btnEsc, "extensions.htm")
        Me.HelpProvider1.SetHelpNavigator(Me.btnEsc, System.Windows.Forms.HelpNavigator.Topic)
        Me.btnEsc.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEsc.Location = New System.Drawing.Point(12, 203)
        Me.btnEsc.Name = "btnEsc"
        Me.HelpProvider1.SetShowHelp(Me.btnEsc, True)
        Me.btnEsc.Size = New System.Drawing.Size(95, 24)
        Me.btnEsc.TabIndex = 21
        Me.btnEsc.Text = "Annuler"
        '
        'btnClose
        '
        Me.btnClose.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.HelpProvider1.SetHelpKeyword(Me.btnClose, "extensions.htm")
        Me.HelpProvider1.SetHelpNavigator(Me.btnClose, System.Windows.Forms.HelpNavigator.Topic)
        Me.btnClose.Image = CType(resources.GetObject("btnClose.Image"), System.Drawing.Image)
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.Location = New System.Drawing.Point(271, 203)
        Me.btnClose.Name = "btnClose"
        Me.HelpProvider1.SetShowHelp(Me.btnClose, True)
        Me.btnClose.Size = New System.Drawing.Size(89, 24)
        Me.btnClose.TabIndex = 20
        Me.btnClose.Text = "Apply"
        Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        '
        'DataGrid1
        '
        Me.DataGrid1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGrid1.DataMember = ""
        Me.DataGrid1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.HelpProvider1.SetHelpKeyword(Me.DataGrid1, "extensions.htm")
        Me.HelpProvider1.SetHelpNavigator(Me.DataGrid1, System.Windows.Forms.HelpNavigator.Topic)
        Me.DataGrid1.Location = New System.Drawing.Point(12, 12)
        Me.DataGrid1.Name = "DataGrid1"
        Me.HelpProvider1.SetShowHelp(Me.DataGrid1, True)
        Me.DataGrid1.Size = New System.Drawing.Size(348, 184)
        Me.DataGrid1.TabIndex = 24
        '
        'frmExt
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(372, 238)
        Me.Controls.Add(Me.DataGrid1)
        Me.Controls.Add(Me.btnEsc)
        Me.Controls.Add(Me.btnClose)
        Me.HelpButton = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximumSize = New System.Drawing.Size(380, 1000)
        Me.MinimumSize = New System.Drawing.Size(380, 200)
        Me.Name = "frmExt"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Extensions"
        CType(Me.DataGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents btnEsc As System.Windows.Forms.Button
    Private WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents DataGrid1 As System.Windows.Forms.DataGrid
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider

End Class
