<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FileOutForm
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RbMotocho = New System.Windows.Forms.RadioButton()
        Me.RbShiwake = New System.Windows.Forms.RadioButton()
        Me.RbGenkin = New System.Windows.Forms.RadioButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.GroupBox1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RbMotocho)
        Me.GroupBox1.Controls.Add(Me.RbShiwake)
        Me.GroupBox1.Controls.Add(Me.RbGenkin)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(234, 85)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "帳簿を選択"
        '
        'RbMotocho
        '
        Me.RbMotocho.AutoSize = True
        Me.RbMotocho.Location = New System.Drawing.Point(70, 56)
        Me.RbMotocho.Name = "RbMotocho"
        Me.RbMotocho.Size = New System.Drawing.Size(83, 16)
        Me.RbMotocho.TabIndex = 2
        Me.RbMotocho.TabStop = True
        Me.RbMotocho.Text = "総勘定元帳"
        Me.RbMotocho.UseVisualStyleBackColor = True
        '
        'RbShiwake
        '
        Me.RbShiwake.AutoSize = True
        Me.RbShiwake.Location = New System.Drawing.Point(70, 34)
        Me.RbShiwake.Name = "RbShiwake"
        Me.RbShiwake.Size = New System.Drawing.Size(59, 16)
        Me.RbShiwake.TabIndex = 1
        Me.RbShiwake.TabStop = True
        Me.RbShiwake.Text = "仕訳帳"
        Me.RbShiwake.UseVisualStyleBackColor = True
        '
        'RbGenkin
        '
        Me.RbGenkin.AutoSize = True
        Me.RbGenkin.Location = New System.Drawing.Point(70, 12)
        Me.RbGenkin.Name = "RbGenkin"
        Me.RbGenkin.Size = New System.Drawing.Size(83, 16)
        Me.RbGenkin.TabIndex = 0
        Me.RbGenkin.TabStop = True
        Me.RbGenkin.Text = "現金出納帳"
        Me.RbGenkin.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Button1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 85)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(234, 63)
        Me.Panel1.TabIndex = 1
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(57, 18)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(108, 23)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "ファイル名入力..."
        Me.Button1.UseVisualStyleBackColor = True
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.Filter = """csv file (*.csv)|*.csv"""
        '
        'FileOutForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(234, 148)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "FileOutForm"
        Me.Text = "ファイルに出力"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RbMotocho As System.Windows.Forms.RadioButton
    Friend WithEvents RbShiwake As System.Windows.Forms.RadioButton
    Friend WithEvents RbGenkin As System.Windows.Forms.RadioButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents Button1 As System.Windows.Forms.Button
End Class
