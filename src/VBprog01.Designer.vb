<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class VBprog01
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
        Me.cmdOlvas = New System.Windows.Forms.Button()
        Me.cmdKilep = New System.Windows.Forms.Button()
        Me.Input1 = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.LabelZem = New System.Windows.Forms.Label()
        Me.LabelZdel = New System.Windows.Forms.Label()
        Me.LabelAtm = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.LabelFile = New System.Windows.Forms.Label()
        Me.LabelFileIr = New System.Windows.Forms.Label()
        Me.SuspendLayout
        '
        'cmdOlvas
        '
        Me.cmdOlvas.AccessibleDescription = ""
        Me.cmdOlvas.Location = New System.Drawing.Point(27, 178)
        Me.cmdOlvas.Name = "cmdOlvas"
        Me.cmdOlvas.Size = New System.Drawing.Size(91, 26)
        Me.cmdOlvas.TabIndex = 0
        Me.cmdOlvas.Text = "Végrehajtás"
        Me.cmdOlvas.UseVisualStyleBackColor = True
        '
        'cmdKilep
        '
        Me.cmdKilep.Location = New System.Drawing.Point(157, 178)
        Me.cmdKilep.Name = "cmdKilep"
        Me.cmdKilep.Size = New System.Drawing.Size(91, 26)
        Me.cmdKilep.TabIndex = 0
        Me.cmdKilep.Text = "Kilépés"
        Me.cmdKilep.UseVisualStyleBackColor = True
        '
        'Input1
        '
        Me.Input1.Location = New System.Drawing.Point(131, 81)
        Me.Input1.Name = "Input1"
        Me.Input1.Size = New System.Drawing.Size(55, 20)
        Me.Input1.TabIndex = 3
        Me.Input1.Text = "0.2"
        '
        'Label1
        '
        Me.Label1.AutoSize = true
        Me.Label1.Location = New System.Drawing.Point(30, 84)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(90, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Szerszám átmérő:"
        '
        'Label3
        '
        Me.Label3.AutoSize = true
        Me.Label3.Location = New System.Drawing.Point(30, 112)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(94, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Talált Z emelések:"
        '
        'Label4
        '
        Me.Label4.AutoSize = true
        Me.Label4.Location = New System.Drawing.Point(30, 135)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(81, 13)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Z eltávolítások:"
        '
        'LabelZem
        '
        Me.LabelZem.AutoSize = true
        Me.LabelZem.Location = New System.Drawing.Point(128, 112)
        Me.LabelZem.Name = "LabelZem"
        Me.LabelZem.Size = New System.Drawing.Size(10, 13)
        Me.LabelZem.TabIndex = 5
        Me.LabelZem.Text = "-"
        '
        'LabelZdel
        '
        Me.LabelZdel.AutoSize = true
        Me.LabelZdel.Location = New System.Drawing.Point(128, 135)
        Me.LabelZdel.Name = "LabelZdel"
        Me.LabelZdel.Size = New System.Drawing.Size(10, 13)
        Me.LabelZdel.TabIndex = 6
        Me.LabelZdel.Text = "-"
        '
        'LabelAtm
        '
        Me.LabelAtm.AutoSize = true
        Me.LabelAtm.Location = New System.Drawing.Point(203, 84)
        Me.LabelAtm.Name = "LabelAtm"
        Me.LabelAtm.Size = New System.Drawing.Size(0, 13)
        Me.LabelAtm.TabIndex = 13
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(27, 24)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(91, 26)
        Me.Button1.TabIndex = 14
        Me.Button1.Text = "Tallózás"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'LabelFile
        '
        Me.LabelFile.AutoSize = true
        Me.LabelFile.Location = New System.Drawing.Point(131, 22)
        Me.LabelFile.Name = "LabelFile"
        Me.LabelFile.Size = New System.Drawing.Size(10, 13)
        Me.LabelFile.TabIndex = 15
        Me.LabelFile.Text = "-"
        '
        'LabelFileIr
        '
        Me.LabelFileIr.AutoSize = true
        Me.LabelFileIr.Location = New System.Drawing.Point(131, 39)
        Me.LabelFileIr.Name = "LabelFileIr"
        Me.LabelFileIr.Size = New System.Drawing.Size(10, 13)
        Me.LabelFileIr.TabIndex = 16
        Me.LabelFileIr.Text = "-"
        '
        'VBprog01
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(328, 231)
        Me.Controls.Add(Me.LabelFileIr)
        Me.Controls.Add(Me.LabelFile)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.LabelAtm)
        Me.Controls.Add(Me.LabelZdel)
        Me.Controls.Add(Me.LabelZem)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Input1)
        Me.Controls.Add(Me.cmdKilep)
        Me.Controls.Add(Me.cmdOlvas)
        Me.Name = "VBprog01"
        Me.Text = "FlatCAM SolderMask file rendező  v1.0"
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub
    Friend WithEvents cmdOlvas As System.Windows.Forms.Button
    Friend WithEvents cmdKilep As System.Windows.Forms.Button
    Friend WithEvents Input1 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents LabelZem As System.Windows.Forms.Label
    Friend WithEvents LabelZdel As System.Windows.Forms.Label
    Friend WithEvents LabelAtm As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents LabelFile As System.Windows.Forms.Label
    Friend WithEvents LabelFileIr As System.Windows.Forms.Label

End Class
