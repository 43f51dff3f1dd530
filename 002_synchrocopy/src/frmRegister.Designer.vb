<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRegister
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRegister))
        Me.lbl_registerTo = New System.Windows.Forms.Label
        Me.radioButtonCurrent = New System.Windows.Forms.RadioButton
        Me.radioButtonAll = New System.Windows.Forms.RadioButton
        Me.btnClose = New System.Windows.Forms.Button
        Me.btn_Register = New System.Windows.Forms.Button
        Me.txtReg = New System.Windows.Forms.TextBox
        Me.lbl_register = New System.Windows.Forms.Label
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.Button1 = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lbl_registerTo
        '
        Me.HelpProvider1.SetHelpKeyword(Me.lbl_registerTo, "licence.htm")
        Me.HelpProvider1.SetHelpNavigator(Me.lbl_registerTo, System.Windows.Forms.HelpNavigator.Topic)
        Me.lbl_registerTo.Location = New System.Drawing.Point(12, 24)
        Me.lbl_registerTo.Name = "lbl_registerTo"
        Me.HelpProvider1.SetShowHelp(Me.lbl_registerTo, True)
        Me.lbl_registerTo.Size = New System.Drawing.Size(101, 49)
        Me.lbl_registerTo.TabIndex = 45
        Me.lbl_registerTo.Text = "Registered to:"
        '
        'radioButtonCurrent
        '
        Me.radioButtonCurrent.AutoSize = True
        Me.radioButtonCurrent.Checked = True
        Me.radioButtonCurrent.Enabled = False
        Me.HelpProvider1.SetHelpKeyword(Me.radioButtonCurrent, "licence.htm")
        Me.HelpProvider1.SetHelpNavigator(Me.radioButtonCurrent, System.Windows.Forms.HelpNavigator.Topic)
        Me.radioButtonCurrent.Location = New System.Drawing.Point(129, 47)
        Me.radioButtonCurrent.Name = "radioButtonCurrent"
        Me.HelpProvider1.SetShowHelp(Me.radioButtonCurrent, True)
        Me.radioButtonCurrent.Size = New System.Drawing.Size(160, 17)
        Me.radioButtonCurrent.TabIndex = 44
        Me.radioButtonCurrent.TabStop = True
        Me.radioButtonCurrent.Text = "Current user of this computer"
        Me.radioButtonCurrent.UseVisualStyleBackColor = True
        '
        'radioButtonAll
        '
        Me.radioButtonAll.AutoSize = True
        Me.radioButtonAll.Enabled = False
        Me.HelpProvider1.SetHelpKeyword(Me.radioButtonAll, "licence.htm")
        Me.HelpProvider1.SetHelpNavigator(Me.radioButtonAll, System.Windows.Forms.HelpNavigator.Topic)
        Me.radioButtonAll.Location = New System.Drawing.Point(129, 24)
        Me.radioButtonAll.Name = "radioButtonAll"
        Me.HelpProvider1.SetShowHelp(Me.radioButtonAll, True)
        Me.radioButtonAll.Size = New System.Drawing.Size(64, 17)
        Me.radioButtonAll.TabIndex = 43
        Me.radioButtonAll.Text = "All users"
        Me.radioButtonAll.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.HelpProvider1.SetHelpKeyword(Me.btnClose, "licence.htm")
        Me.HelpProvider1.SetHelpNavigator(Me.btnClose, System.Windows.Forms.HelpNavigator.Topic)
        Me.btnClose.Image = CType(resources.GetObject("btnClose.Image"), System.Drawing.Image)
        Me.btnClose.Location = New System.Drawing.Point(317, 215)
        Me.btnClose.Name = "btnClose"
        Me.HelpProvider1.SetShowHelp(Me.btnClose, True)
        Me.btnClose.Size = New System.Drawing.Size(40, 32)
        Me.btnClose.TabIndex = 42
        '
        'btn_Register
        '
        Me.HelpProvider1.SetHelpKeyword(Me.btn_Register, "licence.htm")
        Me.HelpProvider1.SetHelpNavigator(Me.btn_Register, System.Windows.Forms.HelpNavigator.Topic)
        Me.btn_Register.Location = New System.Drawing.Point(125, 219)
        Me.btn_Register.Name = "btn_Register"
        Me.HelpProvider1.SetShowHelp(Me.btn_Register, True)
        Me.btn_Register.Size = New System.Drawing.Size(186, 23)
        Me.btn_Register.TabIndex = 41
        Me.btn_Register.Text = "&Register"
        '
        'txtReg
        '
        Me.HelpProvider1.SetHelpKeyword(Me.txtReg, "licence.htm")
        Me.HelpProvider1.SetHelpNavigator(Me.txtReg, System.Windows.Forms.HelpNavigator.Topic)
        Me.txtReg.Location = New System.Drawing.Point(125, 75)
        Me.txtReg.Multiline = True
        Me.txtReg.Name = "txtReg"
        Me.HelpProvider1.SetShowHelp(Me.txtReg, True)
        Me.txtReg.Size = New System.Drawing.Size(232, 128)
        Me.txtReg.TabIndex = 39
        '
        'lbl_register
        '
        Me.HelpProvider1.SetHelpKeyword(Me.lbl_register, "licence.htm")
        Me.HelpProvider1.SetHelpNavigator(Me.lbl_register, System.Windows.Forms.HelpNavigator.Topic)
        Me.lbl_register.Location = New System.Drawing.Point(16, 87)
        Me.lbl_register.Name = "lbl_register"
        Me.HelpProvider1.SetShowHelp(Me.lbl_register, True)
        Me.lbl_register.Size = New System.Drawing.Size(101, 116)
        Me.lbl_register.TabIndex = 40
        Me.lbl_register.Text = "Paste Registration Infos Here"
        '
        'Button1
        '
        Me.HelpProvider1.SetHelpKeyword(Me.Button1, "licence.htm")
        Me.HelpProvider1.SetHelpNavigator(Me.Button1, System.Windows.Forms.HelpNavigator.Topic)
        Me.Button1.Location = New System.Drawing.Point(15, 219)
        Me.Button1.Name = "Button1"
        Me.HelpProvider1.SetShowHelp(Me.Button1, True)
        Me.Button1.Size = New System.Drawing.Size(102, 23)
        Me.Button1.TabIndex = 46
        Me.Button1.Text = "&EULA"
        '
        'frmRegister
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(374, 257)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.lbl_registerTo)
        Me.Controls.Add(Me.radioButtonCurrent)
        Me.Controls.Add(Me.radioButtonAll)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btn_Register)
        Me.Controls.Add(Me.txtReg)
        Me.Controls.Add(Me.lbl_register)
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.HelpProvider1.SetHelpString(Me, "licence.htm")
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmRegister"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.Text = "frmRegister"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents lbl_registerTo As System.Windows.Forms.Label
    Private WithEvents radioButtonCurrent As System.Windows.Forms.RadioButton
    Private WithEvents radioButtonAll As System.Windows.Forms.RadioButton
    Private WithEvents btnClose As System.Windows.Forms.Button
    Private WithEvents btn_Register As System.Windows.Forms.Button
    Private WithEvents txtReg As System.Windows.Forms.TextBox
    Private WithEvents lbl_register As System.Windows.Forms.Label
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Private WithEvents Button1 As System.Windows.Forms.Button
End Class
