<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NetworkHistoryForm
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
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(NetworkHistoryForm))
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.DataGridHistory = New System.Windows.Forms.DataGridView()
        Me.netDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.netSID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.netModel = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.netLocation = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.netEvent = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.DataGridHistory, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DataGridHistory
        '
        Me.DataGridHistory.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.DataGridHistory.AllowUserToDeleteRows = False
        Me.DataGridHistory.AllowUserToResizeColumns = False
        Me.DataGridHistory.AllowUserToResizeRows = False
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.White
        Me.DataGridHistory.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle4
        Me.DataGridHistory.BackgroundColor = System.Drawing.Color.WhiteSmoke
        Me.DataGridHistory.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DataGridHistory.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(195, Byte), Integer), CType(CType(195, Byte), Integer), CType(CType(195, Byte), Integer))
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridHistory.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        resources.ApplyResources(Me.DataGridHistory, "DataGridHistory")
        Me.DataGridHistory.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.DataGridHistory.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.netDate, Me.netSID, Me.netModel, Me.netLocation, Me.netEvent})
        Me.DataGridHistory.EnableHeadersVisualStyles = False
        Me.DataGridHistory.GridColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(15, Byte), Integer))
        Me.DataGridHistory.Name = "DataGridHistory"
        Me.DataGridHistory.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridHistory.RowHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridHistory.RowHeadersVisible = False
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.WhiteSmoke
        Me.DataGridHistory.RowsDefaultCellStyle = DataGridViewCellStyle5
        '
        'netDate
        '
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle12.BackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle12.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle12.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.netDate.DefaultCellStyle = DataGridViewCellStyle12
        resources.ApplyResources(Me.netDate, "netDate")
        Me.netDate.Name = "netDate"
        Me.netDate.ReadOnly = True
        Me.netDate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'netSID
        '
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle13.BackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle13.ForeColor = System.Drawing.Color.Black
        Me.netSID.DefaultCellStyle = DataGridViewCellStyle13
        resources.ApplyResources(Me.netSID, "netSID")
        Me.netSID.Name = "netSID"
        Me.netSID.ReadOnly = True
        Me.netSID.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'netModel
        '
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle6.BackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.Color.Black
        Me.netModel.DefaultCellStyle = DataGridViewCellStyle6
        resources.ApplyResources(Me.netModel, "netModel")
        Me.netModel.Name = "netModel"
        Me.netModel.ReadOnly = True
        Me.netModel.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'netLocation
        '
        DataGridViewCellStyle11.BackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle11.ForeColor = System.Drawing.Color.Black
        Me.netLocation.DefaultCellStyle = DataGridViewCellStyle11
        resources.ApplyResources(Me.netLocation, "netLocation")
        Me.netLocation.Name = "netLocation"
        Me.netLocation.ReadOnly = True
        Me.netLocation.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'netEvent
        '
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.Color.Black
        Me.netEvent.DefaultCellStyle = DataGridViewCellStyle7
        resources.ApplyResources(Me.netEvent, "netEvent")
        Me.netEvent.Name = "netEvent"
        Me.netEvent.ReadOnly = True
        Me.netEvent.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'NetworkHistoryForm
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.Controls.Add(Me.DataGridHistory)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "NetworkHistoryForm"
        CType(Me.DataGridHistory, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents netDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents netSID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents netModel As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents netLocation As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents netEvent As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents DataGridHistory As System.Windows.Forms.DataGridView
End Class
