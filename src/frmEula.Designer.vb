<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEula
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEula))
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.rdbEulaDecline = New System.Windows.Forms.RadioButton()
        Me.rdbEulaAgree = New System.Windows.Forms.RadioButton()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'RichTextBox1
        '
        Me.RichTextBox1.Location = New System.Drawing.Point(15, 12)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.ReadOnly = True
        Me.RichTextBox1.Size = New System.Drawing.Size(575, 128)
        Me.RichTextBox1.TabIndex = 0
        Me.RichTextBox1.Text = resources.GetString("RichTextBox1.Text")
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rdbEulaDecline)
        Me.GroupBox1.Controls.Add(Me.rdbEulaAgree)
        Me.GroupBox1.Location = New System.Drawing.Point(58, 155)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(489, 64)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Please select one of the options below to continue"
        '
        'rdbEulaDecline
        '
        Me.rdbEulaDecline.AutoSize = True
        Me.rdbEulaDecline.Location = New System.Drawing.Point(29, 41)
        Me.rdbEulaDecline.Name = "rdbEulaDecline"
        Me.rdbEulaDecline.Size = New System.Drawing.Size(362, 17)
        Me.rdbEulaDecline.TabIndex = 1
        Me.rdbEulaDecline.TabStop = True
        Me.rdbEulaDecline.Text = "I DO NOT agree with the above Software End-User License Agreement"
        Me.rdbEulaDecline.UseVisualStyleBackColor = True
        '
        'rdbEulaAgree
        '
        Me.rdbEulaAgree.AutoSize = True
        Me.rdbEulaAgree.Location = New System.Drawing.Point(29, 18)
        Me.rdbEulaAgree.Name = "rdbEulaAgree"
        Me.rdbEulaAgree.Size = New System.Drawing.Size(454, 17)
        Me.rdbEulaAgree.TabIndex = 0
        Me.rdbEulaAgree.TabStop = True
        Me.rdbEulaAgree.Text = "I have read, understood,  and agree with the above Software End-User License Agre" & _
    "ement"
        Me.rdbEulaAgree.UseVisualStyleBackColor = True
        '
        'frmEula
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(602, 232)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.RichTextBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmEula"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Software Product License"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rdbEulaDecline As System.Windows.Forms.RadioButton
    Friend WithEvents rdbEulaAgree As System.Windows.Forms.RadioButton
End Class
