<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NetworkRMStatus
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
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(NetworkRMStatus))
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.DataGridRMFirmware = New System.Windows.Forms.DataGridView()
        Me.NetworkRMStatusCancelButton = New System.Windows.Forms.Button()
        Me.WaitingSpinner = New System.Windows.Forms.PictureBox()
        Me.NetworkRMStatusLabel = New System.Windows.Forms.Label()
        Me.netSID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Location = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.netEvent = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.netDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.DataGridRMFirmware, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WaitingSpinner, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DataGridRMFirmware
        '
        Me.DataGridRMFirmware.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.DataGridRMFirmware.AllowUserToDeleteRows = False
        Me.DataGridRMFirmware.AllowUserToResizeColumns = False
        Me.DataGridRMFirmware.AllowUserToResizeRows = False
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.White
        Me.DataGridRMFirmware.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridRMFirmware.BackgroundColor = System.Drawing.Color.WhiteSmoke
        Me.DataGridRMFirmware.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DataGridRMFirmware.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(195, Byte), Integer), CType(CType(195, Byte), Integer), CType(CType(195, Byte), Integer))
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridRMFirmware.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        resources.ApplyResources(Me.DataGridRMFirmware, "DataGridRMFirmware")
        Me.DataGridRMFirmware.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.DataGridRMFirmware.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.netSID, Me.Location, Me.netEvent, Me.netDate})
        Me.DataGridRMFirmware.EnableHeadersVisualStyles = False
        Me.DataGridRMFirmware.GridColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(15, Byte), Integer))
        Me.DataGridRMFirmware.Name = "DataGridRMFirmware"
        Me.DataGridRMFirmware.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridRMFirmware.RowHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridRMFirmware.RowHeadersVisible = False
        DataGridViewCellStyle17.BackColor = System.Drawing.Color.WhiteSmoke
        Me.DataGridRMFirmware.RowsDefaultCellStyle = DataGridViewCellStyle17
        '
        'NetworkRMStatusCancelButton
        '
        Me.NetworkRMStatusCancelButton.BackColor = System.Drawing.Color.LightGray
        Me.NetworkRMStatusCancelButton.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(15, Byte), Integer))
        Me.NetworkRMStatusCancelButton.FlatAppearance.BorderSize = 2
        resources.ApplyResources(Me.NetworkRMStatusCancelButton, "NetworkRMStatusCancelButton")
        Me.NetworkRMStatusCancelButton.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(15, Byte), Integer))
        Me.NetworkRMStatusCancelButton.Name = "NetworkRMStatusCancelButton"
        Me.NetworkRMStatusCancelButton.UseVisualStyleBackColor = False
        '
        'WaitingSpinner
        '
        Me.WaitingSpinner.BackColor = System.Drawing.Color.Transparent
        Me.WaitingSpinner.Image = Global.Mesh_Monitor_Utility.My.Resources.Resources.spinner
        resources.ApplyResources(Me.WaitingSpinner, "WaitingSpinner")
        Me.WaitingSpinner.Name = "WaitingSpinner"
        Me.WaitingSpinner.TabStop = False
        '
        'NetworkRMStatusLabel
        '
        Me.NetworkRMStatusLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.NetworkRMStatusLabel.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.NetworkRMStatusLabel, "NetworkRMStatusLabel")
        Me.NetworkRMStatusLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(15, Byte), Integer))
        Me.NetworkRMStatusLabel.Name = "NetworkRMStatusLabel"
        '
        'netSID
        '
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.Color.Black
        Me.netSID.DefaultCellStyle = DataGridViewCellStyle4
        resources.ApplyResources(Me.netSID, "netSID")
        Me.netSID.Name = "netSID"
        Me.netSID.ReadOnly = True
        Me.netSID.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'Location
        '
        resources.ApplyResources(Me.Location, "Location")
        Me.Location.Name = "Location"
        '
        'netEvent
        '
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.Color.Black
        Me.netEvent.DefaultCellStyle = DataGridViewCellStyle5
        resources.ApplyResources(Me.netEvent, "netEvent")
        Me.netEvent.Name = "netEvent"
        Me.netEvent.ReadOnly = True
        Me.netEvent.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'netDate
        '
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle6.BackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.netDate.DefaultCellStyle = DataGridViewCellStyle6
        resources.ApplyResources(Me.netDate, "netDate")
        Me.netDate.Name = "netDate"
        Me.netDate.ReadOnly = True
        Me.netDate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'NetworkRMStatus
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.Controls.Add(Me.NetworkRMStatusLabel)
        Me.Controls.Add(Me.WaitingSpinner)
        Me.Controls.Add(Me.NetworkRMStatusCancelButton)
        Me.Controls.Add(Me.DataGridRMFirmware)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "NetworkRMStatus"
        CType(Me.DataGridRMFirmware, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WaitingSpinner, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents NetworkRMStatusCancelButton As System.Windows.Forms.Button
    Public WithEvents DataGridRMFirmware As System.Windows.Forms.DataGridView
    Friend WithEvents WaitingSpinner As System.Windows.Forms.PictureBox
    Friend WithEvents NetworkRMStatusLabel As System.Windows.Forms.Label
    Friend WithEvents netSID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Location As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents netEvent As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents netDate As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
