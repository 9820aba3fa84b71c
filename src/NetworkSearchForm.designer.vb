<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NetworkSearchForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(NetworkSearchForm))
        Me.NetworkSearchTextBox = New System.Windows.Forms.TextBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.NetworkJoinButton = New System.Windows.Forms.Button()
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown()
        Me.NetworkDetectButton = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.NetworkSearchGroupBox = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NetworkSearchGroupBox.SuspendLayout()
        Me.SuspendLayout()
        '
        'NetworkSearchTextBox
        '
        Me.NetworkSearchTextBox.BackColor = System.Drawing.Color.WhiteSmoke
        Me.NetworkSearchTextBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.NetworkSearchTextBox.Cursor = System.Windows.Forms.Cursors.Arrow
        resources.ApplyResources(Me.NetworkSearchTextBox, "NetworkSearchTextBox")
        Me.NetworkSearchTextBox.Name = "NetworkSearchTextBox"
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = My.Resources.Resources.spinner
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabStop = False
        '
        'NetworkJoinButton
        '
        Me.NetworkJoinButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(15, Byte), Integer))
        resources.ApplyResources(Me.NetworkJoinButton, "NetworkJoinButton")
        Me.NetworkJoinButton.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(15, Byte), Integer))
        Me.NetworkJoinButton.FlatAppearance.BorderSize = 2
        Me.NetworkJoinButton.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.NetworkJoinButton.Name = "NetworkJoinButton"
        Me.NetworkJoinButton.UseVisualStyleBackColor = False
        '
        'NumericUpDown1
        '
        resources.ApplyResources(Me.NumericUpDown1, "NumericUpDown1")
        Me.NumericUpDown1.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.NumericUpDown1.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown1.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'NetworkDetectButton
        '
        Me.NetworkDetectButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(15, Byte), Integer))
        Me.NetworkDetectButton.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(15, Byte), Integer))
        Me.NetworkDetectButton.FlatAppearance.BorderSize = 2
        resources.ApplyResources(Me.NetworkDetectButton, "NetworkDetectButton")
        Me.NetworkDetectButton.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.NetworkDetectButton.Name = "NetworkDetectButton"
        Me.NetworkDetectButton.UseVisualStyleBackColor = False
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Label1.Name = "Label1"
        '
        'NetworkSearchGroupBox
        '
        Me.NetworkSearchGroupBox.BackColor = System.Drawing.Color.WhiteSmoke
        Me.NetworkSearchGroupBox.Controls.Add(Me.Label2)
        Me.NetworkSearchGroupBox.Controls.Add(Me.Label1)
        Me.NetworkSearchGroupBox.Controls.Add(Me.NumericUpDown1)
        Me.NetworkSearchGroupBox.Controls.Add(Me.NetworkDetectButton)
        Me.NetworkSearchGroupBox.Controls.Add(Me.NetworkJoinButton)
        Me.NetworkSearchGroupBox.Controls.Add(Me.PictureBox1)
        Me.NetworkSearchGroupBox.Controls.Add(Me.NetworkSearchTextBox)
        Me.NetworkSearchGroupBox.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        resources.ApplyResources(Me.NetworkSearchGroupBox, "NetworkSearchGroupBox")
        Me.NetworkSearchGroupBox.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(15, Byte), Integer))
        Me.NetworkSearchGroupBox.Name = "NetworkSearchGroupBox"
        Me.NetworkSearchGroupBox.TabStop = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label2.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'NetworkSearchForm
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.Controls.Add(Me.NetworkSearchGroupBox)
        Me.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "NetworkSearchForm"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.NetworkSearchGroupBox.ResumeLayout(False)
        Me.NetworkSearchGroupBox.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents NetworkSearchTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents NetworkJoinButton As System.Windows.Forms.Button
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NetworkDetectButton As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents NetworkSearchGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
