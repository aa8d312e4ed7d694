<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Me.BtnLoad = New System.Windows.Forms.Button()
        Me.BtnFix1 = New System.Windows.Forms.Button()
        Me.BtnSave = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.BtnFix2 = New System.Windows.Forms.Button()
        Me.CbDoubleRom = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TbStatus = New System.Windows.Forms.TextBox()
        Me.LblID1 = New System.Windows.Forms.Label()
        Me.LblID2 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'BtnLoad
        '
        Me.BtnLoad.BackColor = System.Drawing.Color.Lime
        Me.BtnLoad.Location = New System.Drawing.Point(40, 69)
        Me.BtnLoad.Name = "BtnLoad"
        Me.BtnLoad.Size = New System.Drawing.Size(145, 25)
        Me.BtnLoad.TabIndex = 0
        Me.BtnLoad.Text = "Load 14CUX file"
        Me.BtnLoad.UseVisualStyleBackColor = False
        '
        'BtnFix1
        '
        Me.BtnFix1.BackColor = System.Drawing.Color.Silver
        Me.BtnFix1.Enabled = False
        Me.BtnFix1.Location = New System.Drawing.Point(40, 110)
        Me.BtnFix1.Name = "BtnFix1"
        Me.BtnFix1.Size = New System.Drawing.Size(145, 26)
        Me.BtnFix1.TabIndex = 1
        Me.BtnFix1.Text = "Rom1 Not Present"
        Me.BtnFix1.UseVisualStyleBackColor = False
        '
        'BtnSave
        '
        Me.BtnSave.BackColor = System.Drawing.Color.Silver
        Me.BtnSave.Enabled = False
        Me.BtnSave.Location = New System.Drawing.Point(39, 273)
        Me.BtnSave.Name = "BtnSave"
        Me.BtnSave.Size = New System.Drawing.Size(145, 25)
        Me.BtnSave.TabIndex = 2
        Me.BtnSave.Text = "Save 14CUX file"
        Me.BtnSave.UseVisualStyleBackColor = False
        '
        'OpenFileDialog1
        '
        '
        'BtnFix2
        '
        Me.BtnFix2.BackColor = System.Drawing.Color.Silver
        Me.BtnFix2.Enabled = False
        Me.BtnFix2.Location = New System.Drawing.Point(40, 164)
        Me.BtnFix2.Name = "BtnFix2"
        Me.BtnFix2.Size = New System.Drawing.Size(145, 26)
        Me.BtnFix2.TabIndex = 3
        Me.BtnFix2.Text = "Rom2 Not Present"
        Me.BtnFix2.UseVisualStyleBackColor = False
        '
        'CbDoubleRom
        '
        Me.CbDoubleRom.AutoSize = True
        Me.CbDoubleRom.Enabled = False
        Me.CbDoubleRom.Location = New System.Drawing.Point(50, 223)
        Me.CbDoubleRom.Name = "CbDoubleRom"
        Me.CbDoubleRom.Size = New System.Drawing.Size(124, 17)
        Me.CbDoubleRom.TabIndex = 4
        Me.CbDoubleRom.Text = "Copy Rom1 to Rom2"
        Me.CbDoubleRom.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.ForeColor = System.Drawing.Color.DarkGray
        Me.Label2.Location = New System.Drawing.Point(63, 243)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(89, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "(For 2xx256 Chip)"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(37, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(155, 15)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = " (C) Contoso 2013 "
        '
        'TbStatus
        '
        Me.TbStatus.BackColor = System.Drawing.SystemColors.Control
        Me.TbStatus.Location = New System.Drawing.Point(12, 36)
        Me.TbStatus.Name = "TbStatus"
        Me.TbStatus.ReadOnly = True
        Me.TbStatus.Size = New System.Drawing.Size(202, 20)
        Me.TbStatus.TabIndex = 8
        Me.TbStatus.Text = "Please Load A File"
        Me.TbStatus.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'LblID1
        '
        Me.LblID1.AutoSize = True
        Me.LblID1.ForeColor = System.Drawing.Color.Silver
        Me.LblID1.Location = New System.Drawing.Point(90, 139)
        Me.LblID1.Name = "LblID1"
        Me.LblID1.Size = New System.Drawing.Size(41, 13)
        Me.LblID1.TabIndex = 9
        Me.LblID1.Text = "ID-xxxx"
        '
        'LblID2
        '
        Me.LblID2.AutoSize = True
        Me.LblID2.ForeColor = System.Drawing.Color.Silver
        Me.LblID2.Location = New System.Drawing.Point(90, 193)
        Me.LblID2.Name = "LblID2"
        Me.LblID2.Size = New System.Drawing.Size(41, 13)
        Me.LblID2.TabIndex = 10
        Me.LblID2.Text = "ID-xxxx"
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(225, 314)
        Me.Controls.Add(Me.LblID2)
        Me.Controls.Add(Me.LblID1)
        Me.Controls.Add(Me.TbStatus)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.CbDoubleRom)
        Me.Controls.Add(Me.BtnFix2)
        Me.Controls.Add(Me.BtnSave)
        Me.Controls.Add(Me.BtnFix1)
        Me.Controls.Add(Me.BtnLoad)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "MainForm"
        Me.Text = "14CUX Toolkit V1.2"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BtnLoad As System.Windows.Forms.Button
    Friend WithEvents BtnFix1 As System.Windows.Forms.Button
    Friend WithEvents BtnSave As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents BtnFix2 As System.Windows.Forms.Button
    Friend WithEvents CbDoubleRom As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TbStatus As System.Windows.Forms.TextBox
    Friend WithEvents LblID1 As System.Windows.Forms.Label
    Friend WithEvents LblID2 As System.Windows.Forms.Label

End Class
