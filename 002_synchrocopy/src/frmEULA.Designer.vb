<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEULA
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
        Me.lbl_Title = New System.Windows.Forms.Label
        Me.txt_EULA = New System.Windows.Forms.TextBox
        Me.cmdOK = New System.Windows.Forms.Button
        Me.chk_Agree = New System.Windows.Forms.CheckBox
        Me.SuspendLayout()
        '
        'lbl_Title
        '
        Me.lbl_Title.AutoSize = True
        Me.lbl_Title.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Title.Location = New System.Drawing.Point(25, 18)
        Me.lbl_Title.Name = "lbl_Title"
        Me.lbl_Title.Size = New System.Drawing.Size(67, 18)
        Me.lbl_Title.TabIndex = 0
        Me.lbl_Title.Text = "lbl_Title*"
        '
        'txt_EULA
        '
        Me.txt_EULA.AcceptsReturn = True
        Me.txt_EULA.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_EULA.Location = New System.Drawing.Point(23, 45)
        Me.txt_EULA.Multiline = True
        Me.txt_EULA.Name = "txt_EULA"
        Me.txt_EULA.ReadOnly = True
        Me.txt_EULA.Size = New System.Drawing.Size(739, 281)
        Me.txt_EULA.TabIndex = 99
        '
        'cmdOK
        '
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOK.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdOK.Location = New System.Drawing.Point(687, 338)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(75, 23)
        Me.cmdOK.TabIndex = 5
        Me.cmdOK.Text = "OK"
        '
        'chk_Agree
        '
        Me.chk_Agree.AutoSize = True
        Me.chk_Agree.Checked = True
        Me.chk_Agree.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_Agree.Location = New System.Drawing.Point(536, 342)
        Me.chk_Agree.Name = "chk_Agree"
        Me.chk_Agree.Size = New System.Drawing.Size(78, 17)
        Me.chk_Agree.TabIndex = 1
        Me.chk_Agree.Text = "chk_Agree"
        Me.chk_Agree.UseVisualStyleBackColor = True
        '
        'frmEULA
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(792, 373)
        Me.Controls.Add(Me.chk_Agree)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.txt_EULA)
        Me.Controls.Add(Me.lbl_Title)
        Me.Name = "frmEULA"
        Me.Text = "EULA*"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbl_Title As System.Windows.Forms.Label
    Friend WithEvents txt_EULA As System.Windows.Forms.TextBox
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents chk_Agree As System.Windows.Forms.CheckBox
End Class
