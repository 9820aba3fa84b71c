<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Node_Commands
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Node_Commands))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Button2 = New System.Windows.Forms.Button()
        Me.StatusButton = New System.Windows.Forms.Button()
        Me.FaultButton = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.IDButton = New System.Windows.Forms.Button()
        Me.EventsButton = New System.Windows.Forms.Button()
        Me.BatteryButton = New System.Windows.Forms.Button()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ToolTip2 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolTip3 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolTip4 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.ToolTip5 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Button13 = New System.Windows.Forms.Button()
        Me.Button14 = New System.Windows.Forms.Button()
        Me.Button15 = New System.Windows.Forms.Button()
        Me.Button16 = New System.Windows.Forms.Button()
        Me.IDGroupBox = New System.Windows.Forms.GroupBox()
        Me.IDTextBox = New System.Windows.Forms.TextBox()
        Me.StatusGroupBox = New System.Windows.Forms.GroupBox()
        Me.StatusTextBox = New System.Windows.Forms.TextBox()
        Me.FaultGroupBox = New System.Windows.Forms.GroupBox()
        Me.FaultTextBox = New System.Windows.Forms.TextBox()
        Me.FaultEventsGroupBox = New System.Windows.Forms.GroupBox()
        Me.EventsTextBox = New System.Windows.Forms.TextBox()
        Me.BatteryGroupBox = New System.Windows.Forms.GroupBox()
        Me.BatteryTextBox = New System.Windows.Forms.TextBox()
        Me.LocationGroupBox = New System.Windows.Forms.GroupBox()
        Me.SIDTextBox = New System.Windows.Forms.TextBox()
        Me.LocationTextBox = New System.Windows.Forms.TextBox()
        Me.CommentsTextBox = New System.Windows.Forms.TextBox()
        Me.SIDLocationCommentsTextBox = New System.Windows.Forms.TextBox()
        Me.LocationPictureBox = New System.Windows.Forms.PictureBox()
        Me.TestGroupBox = New System.Windows.Forms.GroupBox()
        Me.BuzzerCheckButton = New System.Windows.Forms.Button()
        Me.RemoveButton = New System.Windows.Forms.Button()
        Me.RequestMapButton = New System.Windows.Forms.Button()
        Me.TestButton = New System.Windows.Forms.Button()
        Me.NodeCommandsOkButton = New System.Windows.Forms.Button()
        Me.IDGroupBox.SuspendLayout()
        Me.StatusGroupBox.SuspendLayout()
        Me.FaultGroupBox.SuspendLayout()
        Me.FaultEventsGroupBox.SuspendLayout()
        Me.BatteryGroupBox.SuspendLayout()
        Me.LocationGroupBox.SuspendLayout()
        CType(Me.LocationPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TestGroupBox.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button2
        '
        resources.ApplyResources(Me.Button2, "Button2")
        Me.Button2.Name = "Button2"
        Me.ToolTip4.SetToolTip(Me.Button2, resources.GetString("Button2.ToolTip"))
        Me.ToolTip1.SetToolTip(Me.Button2, resources.GetString("Button2.ToolTip1"))
        Me.ToolTip2.SetToolTip(Me.Button2, resources.GetString("Button2.ToolTip2"))
        Me.ToolTip5.SetToolTip(Me.Button2, resources.GetString("Button2.ToolTip3"))
        Me.ToolTip3.SetToolTip(Me.Button2, resources.GetString("Button2.ToolTip4"))
        Me.Button2.UseVisualStyleBackColor = True
        '
        'StatusButton
        '
        resources.ApplyResources(Me.StatusButton, "StatusButton")
        Me.StatusButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(15, Byte), Integer))
        Me.StatusButton.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(15, Byte), Integer))
        Me.StatusButton.FlatAppearance.BorderSize = 2
        Me.StatusButton.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.StatusButton.Name = "StatusButton"
        Me.ToolTip4.SetToolTip(Me.StatusButton, resources.GetString("StatusButton.ToolTip"))
        Me.ToolTip1.SetToolTip(Me.StatusButton, resources.GetString("StatusButton.ToolTip1"))
        Me.ToolTip2.SetToolTip(Me.StatusButton, resources.GetString("StatusButton.ToolTip2"))
        Me.ToolTip5.SetToolTip(Me.StatusButton, resources.GetString("StatusButton.ToolTip3"))
        Me.ToolTip3.SetToolTip(Me.StatusButton, resources.GetString("StatusButton.ToolTip4"))
        Me.StatusButton.UseVisualStyleBackColor = False
        '
        'FaultButton
        '
        resources.ApplyResources(Me.FaultButton, "FaultButton")
        Me.FaultButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(15, Byte), Integer))
        Me.FaultButton.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(15, Byte), Integer))
        Me.FaultButton.FlatAppearance.BorderSize = 2
        Me.FaultButton.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.FaultButton.Name = "FaultButton"
        Me.ToolTip4.SetToolTip(Me.FaultButton, resources.GetString("FaultButton.ToolTip"))
        Me.ToolTip1.SetToolTip(Me.FaultButton, resources.GetString("FaultButton.ToolTip1"))
        Me.ToolTip2.SetToolTip(Me.FaultButton, resources.GetString("FaultButton.ToolTip2"))
        Me.ToolTip5.SetToolTip(Me.FaultButton, resources.GetString("FaultButton.ToolTip3"))
        Me.ToolTip3.SetToolTip(Me.FaultButton, resources.GetString("FaultButton.ToolTip4"))
        Me.FaultButton.UseVisualStyleBackColor = False
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(15, Byte), Integer))
        Me.Label1.Name = "Label1"
        Me.ToolTip2.SetToolTip(Me.Label1, resources.GetString("Label1.ToolTip"))
        Me.ToolTip4.SetToolTip(Me.Label1, resources.GetString("Label1.ToolTip1"))
        Me.ToolTip1.SetToolTip(Me.Label1, resources.GetString("Label1.ToolTip2"))
        Me.ToolTip5.SetToolTip(Me.Label1, resources.GetString("Label1.ToolTip3"))
        Me.ToolTip3.SetToolTip(Me.Label1, resources.GetString("Label1.ToolTip4"))
        '
        'IDButton
        '
        resources.ApplyResources(Me.IDButton, "IDButton")
        Me.IDButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(15, Byte), Integer))
        Me.IDButton.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(15, Byte), Integer))
        Me.IDButton.FlatAppearance.BorderSize = 2
        Me.IDButton.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.IDButton.Name = "IDButton"
        Me.ToolTip4.SetToolTip(Me.IDButton, resources.GetString("IDButton.ToolTip"))
        Me.ToolTip1.SetToolTip(Me.IDButton, resources.GetString("IDButton.ToolTip1"))
        Me.ToolTip2.SetToolTip(Me.IDButton, resources.GetString("IDButton.ToolTip2"))
        Me.ToolTip5.SetToolTip(Me.IDButton, resources.GetString("IDButton.ToolTip3"))
        Me.ToolTip3.SetToolTip(Me.IDButton, resources.GetString("IDButton.ToolTip4"))
        Me.IDButton.UseVisualStyleBackColor = False
        '
        'EventsButton
        '
        resources.ApplyResources(Me.EventsButton, "EventsButton")
        Me.EventsButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(15, Byte), Integer))
        Me.EventsButton.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(15, Byte), Integer))
        Me.EventsButton.FlatAppearance.BorderSize = 2
        Me.EventsButton.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.EventsButton.Name = "EventsButton"
        Me.ToolTip4.SetToolTip(Me.EventsButton, resources.GetString("EventsButton.ToolTip"))
        Me.ToolTip1.SetToolTip(Me.EventsButton, resources.GetString("EventsButton.ToolTip1"))
        Me.ToolTip2.SetToolTip(Me.EventsButton, resources.GetString("EventsButton.ToolTip2"))
        Me.ToolTip5.SetToolTip(Me.EventsButton, resources.GetString("EventsButton.ToolTip3"))
        Me.ToolTip3.SetToolTip(Me.EventsButton, resources.GetString("EventsButton.ToolTip4"))
        Me.EventsButton.UseVisualStyleBackColor = False
        '
        'BatteryButton
        '
        resources.ApplyResources(Me.BatteryButton, "BatteryButton")
        Me.BatteryButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(15, Byte), Integer))
        Me.BatteryButton.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(15, Byte), Integer))
        Me.BatteryButton.FlatAppearance.BorderSize = 2
        Me.BatteryButton.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.BatteryButton.Name = "BatteryButton"
        Me.ToolTip4.SetToolTip(Me.BatteryButton, resources.GetString("BatteryButton.ToolTip"))
        Me.ToolTip1.SetToolTip(Me.BatteryButton, resources.GetString("BatteryButton.ToolTip1"))
        Me.ToolTip2.SetToolTip(Me.BatteryButton, resources.GetString("BatteryButton.ToolTip2"))
        Me.ToolTip5.SetToolTip(Me.BatteryButton, resources.GetString("BatteryButton.ToolTip3"))
        Me.ToolTip3.SetToolTip(Me.BatteryButton, resources.GetString("BatteryButton.ToolTip4"))
        Me.BatteryButton.UseVisualStyleBackColor = False
        '
        'Button9
        '
        resources.ApplyResources(Me.Button9, "Button9")
        Me.Button9.Name = "Button9"
        Me.ToolTip4.SetToolTip(Me.Button9, resources.GetString("Button9.ToolTip"))
        Me.ToolTip1.SetToolTip(Me.Button9, resources.GetString("Button9.ToolTip1"))
        Me.ToolTip2.SetToolTip(Me.Button9, resources.GetString("Button9.ToolTip2"))
        Me.ToolTip5.SetToolTip(Me.Button9, resources.GetString("Button9.ToolTip3"))
        Me.ToolTip3.SetToolTip(Me.Button9, resources.GetString("Button9.ToolTip4"))
        Me.Button9.UseVisualStyleBackColor = True
        '
        'Button10
        '
        resources.ApplyResources(Me.Button10, "Button10")
        Me.Button10.Name = "Button10"
        Me.ToolTip4.SetToolTip(Me.Button10, resources.GetString("Button10.ToolTip"))
        Me.ToolTip1.SetToolTip(Me.Button10, resources.GetString("Button10.ToolTip1"))
        Me.ToolTip2.SetToolTip(Me.Button10, resources.GetString("Button10.ToolTip2"))
        Me.ToolTip5.SetToolTip(Me.Button10, resources.GetString("Button10.ToolTip3"))
        Me.ToolTip3.SetToolTip(Me.Button10, resources.GetString("Button10.ToolTip4"))
        Me.Button10.UseVisualStyleBackColor = True
        '
        'Button11
        '
        resources.ApplyResources(Me.Button11, "Button11")
        Me.Button11.Name = "Button11"
        Me.ToolTip4.SetToolTip(Me.Button11, resources.GetString("Button11.ToolTip"))
        Me.ToolTip1.SetToolTip(Me.Button11, resources.GetString("Button11.ToolTip1"))
        Me.ToolTip2.SetToolTip(Me.Button11, resources.GetString("Button11.ToolTip2"))
        Me.ToolTip5.SetToolTip(Me.Button11, resources.GetString("Button11.ToolTip3"))
        Me.ToolTip3.SetToolTip(Me.Button11, resources.GetString("Button11.ToolTip4"))
        Me.Button11.UseVisualStyleBackColor = True
        '
        'Button12
        '
        resources.ApplyResources(Me.Button12, "Button12")
        Me.Button12.Name = "Button12"
        Me.ToolTip4.SetToolTip(Me.Button12, resources.GetString("Button12.ToolTip"))
        Me.ToolTip1.SetToolTip(Me.Button12, resources.GetString("Button12.ToolTip1"))
        Me.ToolTip2.SetToolTip(Me.Button12, resources.GetString("Button12.ToolTip2"))
        Me.ToolTip5.SetToolTip(Me.Button12, resources.GetString("Button12.ToolTip3"))
        Me.ToolTip3.SetToolTip(Me.Button12, resources.GetString("Button12.ToolTip4"))
        Me.Button12.UseVisualStyleBackColor = True
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'Timer2
        '
        Me.Timer2.Interval = 1500
        '
        'Button13
        '
        resources.ApplyResources(Me.Button13, "Button13")
        Me.Button13.Name = "Button13"
        Me.ToolTip4.SetToolTip(Me.Button13, resources.GetString("Button13.ToolTip"))
        Me.ToolTip1.SetToolTip(Me.Button13, resources.GetString("Button13.ToolTip1"))
        Me.ToolTip2.SetToolTip(Me.Button13, resources.GetString("Button13.ToolTip2"))
        Me.ToolTip5.SetToolTip(Me.Button13, resources.GetString("Button13.ToolTip3"))
        Me.ToolTip3.SetToolTip(Me.Button13, resources.GetString("Button13.ToolTip4"))
        Me.Button13.UseVisualStyleBackColor = True
        '
        'Button14
        '
        resources.ApplyResources(Me.Button14, "Button14")
        Me.Button14.Name = "Button14"
        Me.ToolTip4.SetToolTip(Me.Button14, resources.GetString("Button14.ToolTip"))
        Me.ToolTip1.SetToolTip(Me.Button14, resources.GetString("Button14.ToolTip1"))
        Me.ToolTip2.SetToolTip(Me.Button14, resources.GetString("Button14.ToolTip2"))
        Me.ToolTip5.SetToolTip(Me.Button14, resources.GetString("Button14.ToolTip3"))
        Me.ToolTip3.SetToolTip(Me.Button14, resources.GetString("Button14.ToolTip4"))
        Me.Button14.UseVisualStyleBackColor = True
        '
        'Button15
        '
        resources.ApplyResources(Me.Button15, "Button15")
        Me.Button15.Name = "Button15"
        Me.ToolTip4.SetToolTip(Me.Button15, resources.GetString("Button15.ToolTip"))
        Me.ToolTip1.SetToolTip(Me.Button15, resources.GetString("Button15.ToolTip1"))
        Me.ToolTip2.SetToolTip(Me.Button15, resources.GetString("Button15.ToolTip2"))
        Me.ToolTip5.SetToolTip(Me.Button15, resources.GetString("Button15.ToolTip3"))
        Me.ToolTip3.SetToolTip(Me.Button15, resources.GetString("Button15.ToolTip4"))
        Me.Button15.UseVisualStyleBackColor = True
        '
        'Button16
        '
        resources.ApplyResources(Me.Button16, "Button16")
        Me.Button16.Name = "Button16"
        Me.ToolTip4.SetToolTip(Me.Button16, resources.GetString("Button16.ToolTip"))
        Me.ToolTip1.SetToolTip(Me.Button16, resources.GetString("Button16.ToolTip1"))
        Me.ToolTip2.SetToolTip(Me.Button16, resources.GetString("Button16.ToolTip2"))
        Me.ToolTip5.SetToolTip(Me.Button16, resources.GetString("Button16.ToolTip3"))
        Me.ToolTip3.SetToolTip(Me.Button16, resources.GetString("Button16.ToolTip4"))
        Me.Button16.UseVisualStyleBackColor = True
        '
        'IDGroupBox
        '
        resources.ApplyResources(Me.IDGroupBox, "IDGroupBox")
        Me.IDGroupBox.BackColor = System.Drawing.Color.WhiteSmoke
        Me.IDGroupBox.Controls.Add(Me.IDTextBox)
        Me.IDGroupBox.Controls.Add(Me.IDButton)
        Me.IDGroupBox.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.IDGroupBox.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(15, Byte), Integer))
        Me.IDGroupBox.Name = "IDGroupBox"
        Me.IDGroupBox.TabStop = False
        Me.ToolTip5.SetToolTip(Me.IDGroupBox, resources.GetString("IDGroupBox.ToolTip"))
        Me.ToolTip2.SetToolTip(Me.IDGroupBox, resources.GetString("IDGroupBox.ToolTip1"))
        Me.ToolTip4.SetToolTip(Me.IDGroupBox, resources.GetString("IDGroupBox.ToolTip2"))
        Me.ToolTip3.SetToolTip(Me.IDGroupBox, resources.GetString("IDGroupBox.ToolTip3"))
        Me.ToolTip1.SetToolTip(Me.IDGroupBox, resources.GetString("IDGroupBox.ToolTip4"))
        '
        'IDTextBox
        '
        resources.ApplyResources(Me.IDTextBox, "IDTextBox")
        Me.IDTextBox.BackColor = System.Drawing.Color.WhiteSmoke
        Me.IDTextBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.IDTextBox.Name = "IDTextBox"
        Me.ToolTip3.SetToolTip(Me.IDTextBox, resources.GetString("IDTextBox.ToolTip"))
        Me.ToolTip2.SetToolTip(Me.IDTextBox, resources.GetString("IDTextBox.ToolTip1"))
        Me.ToolTip1.SetToolTip(Me.IDTextBox, resources.GetString("IDTextBox.ToolTip2"))
        Me.ToolTip4.SetToolTip(Me.IDTextBox, resources.GetString("IDTextBox.ToolTip3"))
        Me.ToolTip5.SetToolTip(Me.IDTextBox, resources.GetString("IDTextBox.ToolTip4"))
        '
        'StatusGroupBox
        '
        resources.ApplyResources(Me.StatusGroupBox, "StatusGroupBox")
        Me.StatusGroupBox.BackColor = System.Drawing.Color.WhiteSmoke
        Me.StatusGroupBox.Controls.Add(Me.StatusTextBox)
        Me.StatusGroupBox.Controls.Add(Me.StatusButton)
        Me.StatusGroupBox.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.StatusGroupBox.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(15, Byte), Integer))
        Me.StatusGroupBox.Name = "StatusGroupBox"
        Me.StatusGroupBox.TabStop = False
        Me.ToolTip5.SetToolTip(Me.StatusGroupBox, resources.GetString("StatusGroupBox.ToolTip"))
        Me.ToolTip2.SetToolTip(Me.StatusGroupBox, resources.GetString("StatusGroupBox.ToolTip1"))
        Me.ToolTip4.SetToolTip(Me.StatusGroupBox, resources.GetString("StatusGroupBox.ToolTip2"))
        Me.ToolTip3.SetToolTip(Me.StatusGroupBox, resources.GetString("StatusGroupBox.ToolTip3"))
        Me.ToolTip1.SetToolTip(Me.StatusGroupBox, resources.GetString("StatusGroupBox.ToolTip4"))
        '
        'StatusTextBox
        '
        resources.ApplyResources(Me.StatusTextBox, "StatusTextBox")
        Me.StatusTextBox.BackColor = System.Drawing.Color.WhiteSmoke
        Me.StatusTextBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.StatusTextBox.Name = "StatusTextBox"
        Me.ToolTip3.SetToolTip(Me.StatusTextBox, resources.GetString("StatusTextBox.ToolTip"))
        Me.ToolTip2.SetToolTip(Me.StatusTextBox, resources.GetString("StatusTextBox.ToolTip1"))
        Me.ToolTip1.SetToolTip(Me.StatusTextBox, resources.GetString("StatusTextBox.ToolTip2"))
        Me.ToolTip4.SetToolTip(Me.StatusTextBox, resources.GetString("StatusTextBox.ToolTip3"))
        Me.ToolTip5.SetToolTip(Me.StatusTextBox, resources.GetString("StatusTextBox.ToolTip4"))
        '
        'FaultGroupBox
        '
        resources.ApplyResources(Me.FaultGroupBox, "FaultGroupBox")
        Me.FaultGroupBox.BackColor = System.Drawing.Color.WhiteSmoke
        Me.FaultGroupBox.Controls.Add(Me.FaultTextBox)
        Me.FaultGroupBox.Controls.Add(Me.FaultButton)
        Me.FaultGroupBox.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.FaultGroupBox.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(15, Byte), Integer))
        Me.FaultGroupBox.Name = "FaultGroupBox"
        Me.FaultGroupBox.TabStop = False
        Me.ToolTip5.SetToolTip(Me.FaultGroupBox, resources.GetString("FaultGroupBox.ToolTip"))
        Me.ToolTip2.SetToolTip(Me.FaultGroupBox, resources.GetString("FaultGroupBox.ToolTip1"))
        Me.ToolTip4.SetToolTip(Me.FaultGroupBox, resources.GetString("FaultGroupBox.ToolTip2"))
        Me.ToolTip3.SetToolTip(Me.FaultGroupBox, resources.GetString("FaultGroupBox.ToolTip3"))
        Me.ToolTip1.SetToolTip(Me.FaultGroupBox, resources.GetString("FaultGroupBox.ToolTip4"))
        '
        'FaultTextBox
        '
        resources.ApplyResources(Me.FaultTextBox, "FaultTextBox")
        Me.FaultTextBox.BackColor = System.Drawing.Color.WhiteSmoke
        Me.FaultTextBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.FaultTextBox.Name = "FaultTextBox"
        Me.ToolTip3.SetToolTip(Me.FaultTextBox, resources.GetString("FaultTextBox.ToolTip"))
        Me.ToolTip2.SetToolTip(Me.FaultTextBox, resources.GetString("FaultTextBox.ToolTip1"))
        Me.ToolTip1.SetToolTip(Me.FaultTextBox, resources.GetString("FaultTextBox.ToolTip2"))
        Me.ToolTip4.SetToolTip(Me.FaultTextBox, resources.GetString("FaultTextBox.ToolTip3"))
        Me.ToolTip5.SetToolTip(Me.FaultTextBox, resources.GetString("FaultTextBox.ToolTip4"))
        '
        'FaultEventsGroupBox
        '
        resources.ApplyResources(Me.FaultEventsGroupBox, "FaultEventsGroupBox")
        Me.FaultEventsGroupBox.BackColor = System.Drawing.Color.WhiteSmoke
        Me.FaultEventsGroupBox.Controls.Add(Me.EventsTextBox)
        Me.FaultEventsGroupBox.Controls.Add(Me.EventsButton)
        Me.FaultEventsGroupBox.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.FaultEventsGroupBox.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(15, Byte), Integer))
        Me.FaultEventsGroupBox.Name = "FaultEventsGroupBox"
        Me.FaultEventsGroupBox.TabStop = False
        Me.ToolTip5.SetToolTip(Me.FaultEventsGroupBox, resources.GetString("FaultEventsGroupBox.ToolTip"))
        Me.ToolTip2.SetToolTip(Me.FaultEventsGroupBox, resources.GetString("FaultEventsGroupBox.ToolTip1"))
        Me.ToolTip4.SetToolTip(Me.FaultEventsGroupBox, resources.GetString("FaultEventsGroupBox.ToolTip2"))
        Me.ToolTip3.SetToolTip(Me.FaultEventsGroupBox, resources.GetString("FaultEventsGroupBox.ToolTip3"))
        Me.ToolTip1.SetToolTip(Me.FaultEventsGroupBox, resources.GetString("FaultEventsGroupBox.ToolTip4"))
        '
        'EventsTextBox
        '
        resources.ApplyResources(Me.EventsTextBox, "EventsTextBox")
        Me.EventsTextBox.BackColor = System.Drawing.Color.WhiteSmoke
        Me.EventsTextBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.EventsTextBox.Name = "EventsTextBox"
        Me.ToolTip3.SetToolTip(Me.EventsTextBox, resources.GetString("EventsTextBox.ToolTip"))
        Me.ToolTip2.SetToolTip(Me.EventsTextBox, resources.GetString("EventsTextBox.ToolTip1"))
        Me.ToolTip1.SetToolTip(Me.EventsTextBox, resources.GetString("EventsTextBox.ToolTip2"))
        Me.ToolTip4.SetToolTip(Me.EventsTextBox, resources.GetString("EventsTextBox.ToolTip3"))
        Me.ToolTip5.SetToolTip(Me.EventsTextBox, resources.GetString("EventsTextBox.ToolTip4"))
        '
        'BatteryGroupBox
        '
        resources.ApplyResources(Me.BatteryGroupBox, "BatteryGroupBox")
        Me.BatteryGroupBox.BackColor = System.Drawing.Color.WhiteSmoke
        Me.BatteryGroupBox.Controls.Add(Me.BatteryTextBox)
        Me.BatteryGroupBox.Controls.Add(Me.BatteryButton)
        Me.BatteryGroupBox.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BatteryGroupBox.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(15, Byte), Integer))
        Me.BatteryGroupBox.Name = "BatteryGroupBox"
        Me.BatteryGroupBox.TabStop = False
        Me.ToolTip5.SetToolTip(Me.BatteryGroupBox, resources.GetString("BatteryGroupBox.ToolTip"))
        Me.ToolTip2.SetToolTip(Me.BatteryGroupBox, resources.GetString("BatteryGroupBox.ToolTip1"))
        Me.ToolTip4.SetToolTip(Me.BatteryGroupBox, resources.GetString("BatteryGroupBox.ToolTip2"))
        Me.ToolTip3.SetToolTip(Me.BatteryGroupBox, resources.GetString("BatteryGroupBox.ToolTip3"))
        Me.ToolTip1.SetToolTip(Me.BatteryGroupBox, resources.GetString("BatteryGroupBox.ToolTip4"))
        '
        'BatteryTextBox
        '
        resources.ApplyResources(Me.BatteryTextBox, "BatteryTextBox")
        Me.BatteryTextBox.BackColor = System.Drawing.Color.WhiteSmoke
        Me.BatteryTextBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.BatteryTextBox.Name = "BatteryTextBox"
        Me.ToolTip3.SetToolTip(Me.BatteryTextBox, resources.GetString("BatteryTextBox.ToolTip"))
        Me.ToolTip2.SetToolTip(Me.BatteryTextBox, resources.GetString("BatteryTextBox.ToolTip1"))
        Me.ToolTip1.SetToolTip(Me.BatteryTextBox, resources.GetString("BatteryTextBox.ToolTip2"))
        Me.ToolTip4.SetToolTip(Me.BatteryTextBox, resources.GetString("BatteryTextBox.ToolTip3"))
        Me.ToolTip5.SetToolTip(Me.BatteryTextBox, resources.GetString("BatteryTextBox.ToolTip4"))
        '
        'LocationGroupBox
        '
        resources.ApplyResources(Me.LocationGroupBox, "LocationGroupBox")
        Me.LocationGroupBox.BackColor = System.Drawing.Color.FromArgb(CType(CType(181, Byte), Integer), CType(CType(182, Byte), Integer), CType(CType(180, Byte), Integer))
        Me.LocationGroupBox.Controls.Add(Me.SIDTextBox)
        Me.LocationGroupBox.Controls.Add(Me.LocationTextBox)
        Me.LocationGroupBox.Controls.Add(Me.CommentsTextBox)
        Me.LocationGroupBox.Controls.Add(Me.SIDLocationCommentsTextBox)
        Me.LocationGroupBox.Controls.Add(Me.LocationPictureBox)
        Me.LocationGroupBox.Controls.Add(Me.Label1)
        Me.LocationGroupBox.Name = "LocationGroupBox"
        Me.LocationGroupBox.TabStop = False
        Me.ToolTip5.SetToolTip(Me.LocationGroupBox, resources.GetString("LocationGroupBox.ToolTip"))
        Me.ToolTip2.SetToolTip(Me.LocationGroupBox, resources.GetString("LocationGroupBox.ToolTip1"))
        Me.ToolTip4.SetToolTip(Me.LocationGroupBox, resources.GetString("LocationGroupBox.ToolTip2"))
        Me.ToolTip3.SetToolTip(Me.LocationGroupBox, resources.GetString("LocationGroupBox.ToolTip3"))
        Me.ToolTip1.SetToolTip(Me.LocationGroupBox, resources.GetString("LocationGroupBox.ToolTip4"))
        '
        'SIDTextBox
        '
        resources.ApplyResources(Me.SIDTextBox, "SIDTextBox")
        Me.SIDTextBox.BackColor = System.Drawing.Color.WhiteSmoke
        Me.SIDTextBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.SIDTextBox.Name = "SIDTextBox"
        Me.ToolTip3.SetToolTip(Me.SIDTextBox, resources.GetString("SIDTextBox.ToolTip"))
        Me.ToolTip2.SetToolTip(Me.SIDTextBox, resources.GetString("SIDTextBox.ToolTip1"))
        Me.ToolTip1.SetToolTip(Me.SIDTextBox, resources.GetString("SIDTextBox.ToolTip2"))
        Me.ToolTip4.SetToolTip(Me.SIDTextBox, resources.GetString("SIDTextBox.ToolTip3"))
        Me.ToolTip5.SetToolTip(Me.SIDTextBox, resources.GetString("SIDTextBox.ToolTip4"))
        '
        'LocationTextBox
        '
        resources.ApplyResources(Me.LocationTextBox, "LocationTextBox")
        Me.LocationTextBox.BackColor = System.Drawing.Color.WhiteSmoke
        Me.LocationTextBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.LocationTextBox.Name = "LocationTextBox"
        Me.ToolTip3.SetToolTip(Me.LocationTextBox, resources.GetString("LocationTextBox.ToolTip"))
        Me.ToolTip2.SetToolTip(Me.LocationTextBox, resources.GetString("LocationTextBox.ToolTip1"))
        Me.ToolTip1.SetToolTip(Me.LocationTextBox, resources.GetString("LocationTextBox.ToolTip2"))
        Me.ToolTip4.SetToolTip(Me.LocationTextBox, resources.GetString("LocationTextBox.ToolTip3"))
        Me.ToolTip5.SetToolTip(Me.LocationTextBox, resources.GetString("LocationTextBox.ToolTip4"))
        '
        'CommentsTextBox
        '
        resources.ApplyResources(Me.CommentsTextBox, "CommentsTextBox")
        Me.CommentsTextBox.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CommentsTextBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CommentsTextBox.Name = "CommentsTextBox"
        Me.ToolTip3.SetToolTip(Me.CommentsTextBox, resources.GetString("CommentsTextBox.ToolTip"))
        Me.ToolTip2.SetToolTip(Me.CommentsTextBox, resources.GetString("CommentsTextBox.ToolTip1"))
        Me.ToolTip1.SetToolTip(Me.CommentsTextBox, resources.GetString("CommentsTextBox.ToolTip2"))
        Me.ToolTip4.SetToolTip(Me.CommentsTextBox, resources.GetString("CommentsTextBox.ToolTip3"))
        Me.ToolTip5.SetToolTip(Me.CommentsTextBox, resources.GetString("CommentsTextBox.ToolTip4"))
        '
        'SIDLocationCommentsTextBox
        '
        resources.ApplyResources(Me.SIDLocationCommentsTextBox, "SIDLocationCommentsTextBox")
        Me.SIDLocationCommentsTextBox.BackColor = System.Drawing.Color.FromArgb(CType(CType(181, Byte), Integer), CType(CType(182, Byte), Integer), CType(CType(180, Byte), Integer))
        Me.SIDLocationCommentsTextBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.SIDLocationCommentsTextBox.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(15, Byte), Integer))
        Me.SIDLocationCommentsTextBox.Name = "SIDLocationCommentsTextBox"
        Me.ToolTip3.SetToolTip(Me.SIDLocationCommentsTextBox, resources.GetString("SIDLocationCommentsTextBox.ToolTip"))
        Me.ToolTip2.SetToolTip(Me.SIDLocationCommentsTextBox, resources.GetString("SIDLocationCommentsTextBox.ToolTip1"))
        Me.ToolTip1.SetToolTip(Me.SIDLocationCommentsTextBox, resources.GetString("SIDLocationCommentsTextBox.ToolTip2"))
        Me.ToolTip4.SetToolTip(Me.SIDLocationCommentsTextBox, resources.GetString("SIDLocationCommentsTextBox.ToolTip3"))
        Me.ToolTip5.SetToolTip(Me.SIDLocationCommentsTextBox, resources.GetString("SIDLocationCommentsTextBox.ToolTip4"))
        '
        'LocationPictureBox
        '
        resources.ApplyResources(Me.LocationPictureBox, "LocationPictureBox")
        Me.LocationPictureBox.BackColor = System.Drawing.Color.FromArgb(CType(CType(185, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(185, Byte), Integer))
        Me.LocationPictureBox.Name = "LocationPictureBox"
        Me.LocationPictureBox.TabStop = False
        Me.ToolTip4.SetToolTip(Me.LocationPictureBox, resources.GetString("LocationPictureBox.ToolTip"))
        Me.ToolTip1.SetToolTip(Me.LocationPictureBox, resources.GetString("LocationPictureBox.ToolTip1"))
        Me.ToolTip2.SetToolTip(Me.LocationPictureBox, resources.GetString("LocationPictureBox.ToolTip2"))
        Me.ToolTip5.SetToolTip(Me.LocationPictureBox, resources.GetString("LocationPictureBox.ToolTip3"))
        Me.ToolTip3.SetToolTip(Me.LocationPictureBox, resources.GetString("LocationPictureBox.ToolTip4"))
        '
        'TestGroupBox
        '
        resources.ApplyResources(Me.TestGroupBox, "TestGroupBox")
        Me.TestGroupBox.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TestGroupBox.Controls.Add(Me.BuzzerCheckButton)
        Me.TestGroupBox.Controls.Add(Me.RemoveButton)
        Me.TestGroupBox.Controls.Add(Me.RequestMapButton)
        Me.TestGroupBox.Controls.Add(Me.TestButton)
        Me.TestGroupBox.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.TestGroupBox.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(15, Byte), Integer))
        Me.TestGroupBox.Name = "TestGroupBox"
        Me.TestGroupBox.TabStop = False
        Me.ToolTip5.SetToolTip(Me.TestGroupBox, resources.GetString("TestGroupBox.ToolTip"))
        Me.ToolTip2.SetToolTip(Me.TestGroupBox, resources.GetString("TestGroupBox.ToolTip1"))
        Me.ToolTip4.SetToolTip(Me.TestGroupBox, resources.GetString("TestGroupBox.ToolTip2"))
        Me.ToolTip3.SetToolTip(Me.TestGroupBox, resources.GetString("TestGroupBox.ToolTip3"))
        Me.ToolTip1.SetToolTip(Me.TestGroupBox, resources.GetString("TestGroupBox.ToolTip4"))
        '
        'BuzzerCheckButton
        '
        resources.ApplyResources(Me.BuzzerCheckButton, "BuzzerCheckButton")
        Me.BuzzerCheckButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(15, Byte), Integer))
        Me.BuzzerCheckButton.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(15, Byte), Integer))
        Me.BuzzerCheckButton.FlatAppearance.BorderSize = 2
        Me.BuzzerCheckButton.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.BuzzerCheckButton.Name = "BuzzerCheckButton"
        Me.ToolTip4.SetToolTip(Me.BuzzerCheckButton, resources.GetString("BuzzerCheckButton.ToolTip"))
        Me.ToolTip1.SetToolTip(Me.BuzzerCheckButton, resources.GetString("BuzzerCheckButton.ToolTip1"))
        Me.ToolTip2.SetToolTip(Me.BuzzerCheckButton, resources.GetString("BuzzerCheckButton.ToolTip2"))
        Me.ToolTip5.SetToolTip(Me.BuzzerCheckButton, resources.GetString("BuzzerCheckButton.ToolTip3"))
        Me.ToolTip3.SetToolTip(Me.BuzzerCheckButton, resources.GetString("BuzzerCheckButton.ToolTip4"))
        Me.BuzzerCheckButton.UseVisualStyleBackColor = False
        '
        'RemoveButton
        '
        resources.ApplyResources(Me.RemoveButton, "RemoveButton")
        Me.RemoveButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(15, Byte), Integer))
        Me.RemoveButton.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(15, Byte), Integer))
        Me.RemoveButton.FlatAppearance.BorderSize = 2
        Me.RemoveButton.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.RemoveButton.Name = "RemoveButton"
        Me.ToolTip4.SetToolTip(Me.RemoveButton, resources.GetString("RemoveButton.ToolTip"))
        Me.ToolTip1.SetToolTip(Me.RemoveButton, resources.GetString("RemoveButton.ToolTip1"))
        Me.ToolTip2.SetToolTip(Me.RemoveButton, resources.GetString("RemoveButton.ToolTip2"))
        Me.ToolTip5.SetToolTip(Me.RemoveButton, resources.GetString("RemoveButton.ToolTip3"))
        Me.ToolTip3.SetToolTip(Me.RemoveButton, resources.GetString("RemoveButton.ToolTip4"))
        Me.RemoveButton.UseVisualStyleBackColor = False
        '
        'RequestMapButton
        '
        resources.ApplyResources(Me.RequestMapButton, "RequestMapButton")
        Me.RequestMapButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(15, Byte), Integer))
        Me.RequestMapButton.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(15, Byte), Integer))
        Me.RequestMapButton.FlatAppearance.BorderSize = 2
        Me.RequestMapButton.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.RequestMapButton.Name = "RequestMapButton"
        Me.ToolTip4.SetToolTip(Me.RequestMapButton, resources.GetString("RequestMapButton.ToolTip"))
        Me.ToolTip1.SetToolTip(Me.RequestMapButton, resources.GetString("RequestMapButton.ToolTip1"))
        Me.ToolTip2.SetToolTip(Me.RequestMapButton, resources.GetString("RequestMapButton.ToolTip2"))
        Me.ToolTip5.SetToolTip(Me.RequestMapButton, resources.GetString("RequestMapButton.ToolTip3"))
        Me.ToolTip3.SetToolTip(Me.RequestMapButton, resources.GetString("RequestMapButton.ToolTip4"))
        Me.RequestMapButton.UseVisualStyleBackColor = False
        '
        'TestButton
        '
        resources.ApplyResources(Me.TestButton, "TestButton")
        Me.TestButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(15, Byte), Integer))
        Me.TestButton.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(15, Byte), Integer))
        Me.TestButton.FlatAppearance.BorderSize = 2
        Me.TestButton.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.TestButton.Name = "TestButton"
        Me.ToolTip4.SetToolTip(Me.TestButton, resources.GetString("TestButton.ToolTip"))
        Me.ToolTip1.SetToolTip(Me.TestButton, resources.GetString("TestButton.ToolTip1"))
        Me.ToolTip2.SetToolTip(Me.TestButton, resources.GetString("TestButton.ToolTip2"))
        Me.ToolTip5.SetToolTip(Me.TestButton, resources.GetString("TestButton.ToolTip3"))
        Me.ToolTip3.SetToolTip(Me.TestButton, resources.GetString("TestButton.ToolTip4"))
        Me.TestButton.UseVisualStyleBackColor = False
        '
        'NodeCommandsOkButton
        '
        resources.ApplyResources(Me.NodeCommandsOkButton, "NodeCommandsOkButton")
        Me.NodeCommandsOkButton.BackColor = System.Drawing.Color.LightGray
        Me.NodeCommandsOkButton.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(15, Byte), Integer))
        Me.NodeCommandsOkButton.FlatAppearance.BorderSize = 2
        Me.NodeCommandsOkButton.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(15, Byte), Integer))
        Me.NodeCommandsOkButton.Name = "NodeCommandsOkButton"
        Me.ToolTip4.SetToolTip(Me.NodeCommandsOkButton, resources.GetString("NodeCommandsOkButton.ToolTip"))
        Me.ToolTip1.SetToolTip(Me.NodeCommandsOkButton, resources.GetString("NodeCommandsOkButton.ToolTip1"))
        Me.ToolTip2.SetToolTip(Me.NodeCommandsOkButton, resources.GetString("NodeCommandsOkButton.ToolTip2"))
        Me.ToolTip5.SetToolTip(Me.NodeCommandsOkButton, resources.GetString("NodeCommandsOkButton.ToolTip3"))
        Me.ToolTip3.SetToolTip(Me.NodeCommandsOkButton, resources.GetString("NodeCommandsOkButton.ToolTip4"))
        Me.NodeCommandsOkButton.UseVisualStyleBackColor = False
        '
        'Node_Commands
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.Controls.Add(Me.NodeCommandsOkButton)
        Me.Controls.Add(Me.TestGroupBox)
        Me.Controls.Add(Me.LocationGroupBox)
        Me.Controls.Add(Me.BatteryGroupBox)
        Me.Controls.Add(Me.FaultEventsGroupBox)
        Me.Controls.Add(Me.FaultGroupBox)
        Me.Controls.Add(Me.StatusGroupBox)
        Me.Controls.Add(Me.IDGroupBox)
        Me.Controls.Add(Me.Button16)
        Me.Controls.Add(Me.Button15)
        Me.Controls.Add(Me.Button14)
        Me.Controls.Add(Me.Button13)
        Me.Controls.Add(Me.Button12)
        Me.Controls.Add(Me.Button11)
        Me.Controls.Add(Me.Button10)
        Me.Controls.Add(Me.Button9)
        Me.Controls.Add(Me.Button2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Node_Commands"
        Me.ToolTip4.SetToolTip(Me, resources.GetString("$this.ToolTip"))
        Me.ToolTip1.SetToolTip(Me, resources.GetString("$this.ToolTip1"))
        Me.ToolTip2.SetToolTip(Me, resources.GetString("$this.ToolTip2"))
        Me.ToolTip3.SetToolTip(Me, resources.GetString("$this.ToolTip3"))
        Me.ToolTip5.SetToolTip(Me, resources.GetString("$this.ToolTip4"))
        Me.IDGroupBox.ResumeLayout(False)
        Me.IDGroupBox.PerformLayout()
        Me.StatusGroupBox.ResumeLayout(False)
        Me.StatusGroupBox.PerformLayout()
        Me.FaultGroupBox.ResumeLayout(False)
        Me.FaultGroupBox.PerformLayout()
        Me.FaultEventsGroupBox.ResumeLayout(False)
        Me.FaultEventsGroupBox.PerformLayout()
        Me.BatteryGroupBox.ResumeLayout(False)
        Me.BatteryGroupBox.PerformLayout()
        Me.LocationGroupBox.ResumeLayout(False)
        Me.LocationGroupBox.PerformLayout()
        CType(Me.LocationPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TestGroupBox.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents StatusButton As System.Windows.Forms.Button
    Friend WithEvents FaultButton As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents IDButton As System.Windows.Forms.Button
    Friend WithEvents EventsButton As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ToolTip2 As System.Windows.Forms.ToolTip
    Friend WithEvents ToolTip3 As System.Windows.Forms.ToolTip
    Friend WithEvents BatteryButton As System.Windows.Forms.Button
    Friend WithEvents ToolTip4 As System.Windows.Forms.ToolTip
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents ToolTip5 As System.Windows.Forms.ToolTip
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents Button13 As System.Windows.Forms.Button
    Friend WithEvents Button14 As System.Windows.Forms.Button
    Friend WithEvents Button15 As System.Windows.Forms.Button
    Friend WithEvents Button16 As System.Windows.Forms.Button
    Friend WithEvents IDGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents IDTextBox As System.Windows.Forms.TextBox
    Friend WithEvents StatusGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents StatusTextBox As System.Windows.Forms.TextBox
    Friend WithEvents FaultGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents FaultTextBox As System.Windows.Forms.TextBox
    Friend WithEvents FaultEventsGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents EventsTextBox As System.Windows.Forms.TextBox
    Friend WithEvents BatteryGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents BatteryTextBox As System.Windows.Forms.TextBox
    Friend WithEvents LocationGroupBox As System.Windows.Forms.GroupBox
    Public WithEvents LocationPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents CommentsTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SIDLocationCommentsTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SIDTextBox As System.Windows.Forms.TextBox
    Friend WithEvents LocationTextBox As System.Windows.Forms.TextBox
    Friend WithEvents TestGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents TestButton As System.Windows.Forms.Button
    Friend WithEvents RemoveButton As System.Windows.Forms.Button
    Friend WithEvents RequestMapButton As System.Windows.Forms.Button
    Friend WithEvents NodeCommandsOkButton As System.Windows.Forms.Button
    Friend WithEvents BuzzerCheckButton As System.Windows.Forms.Button
End Class
