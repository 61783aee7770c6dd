<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.OPENFILE = New System.Windows.Forms.Button()
        Me.GO = New System.Windows.Forms.Button()
        Me.Filename = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'OPENFILE
        '
        Me.OPENFILE.Location = New System.Drawing.Point(34, 25)
        Me.OPENFILE.Name = "OPENFILE"
        Me.OPENFILE.Size = New System.Drawing.Size(75, 23)
        Me.OPENFILE.TabIndex = 0
        Me.OPENFILE.Text = "Select file"
        Me.OPENFILE.UseVisualStyleBackColor = True
        '
        'GO
        '
        Me.GO.Location = New System.Drawing.Point(205, 25)
        Me.GO.Name = "GO"
        Me.GO.Size = New System.Drawing.Size(75, 23)
        Me.GO.TabIndex = 1
        Me.GO.Text = "Convert"
        Me.GO.UseVisualStyleBackColor = True
        '
        'Filename
        '
        Me.Filename.AutoSize = True
        Me.Filename.Location = New System.Drawing.Point(31, 70)
        Me.Filename.Name = "Filename"
        Me.Filename.Size = New System.Drawing.Size(80, 13)
        Me.Filename.TabIndex = 2
        Me.Filename.Text = "No file selected"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.minilogo
        Me.PictureBox1.Location = New System.Drawing.Point(205, 68)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(96, 15)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 3
        Me.PictureBox1.TabStop = False
        '
        'OpenFileDialog
        '
        Me.OpenFileDialog.DereferenceLinks = False
        Me.OpenFileDialog.Filter = "Disk images (*.dsk)|*.dsk"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(313, 99)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Filename)
        Me.Controls.Add(Me.GO)
        Me.Controls.Add(Me.OPENFILE)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Apple DSK to NIB Converter"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OPENFILE As Button
    Friend WithEvents GO As Button
    Friend WithEvents Filename As Label
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents OpenFileDialog As OpenFileDialog
End Class
