' Shows the state of one mesh node and sends it commands over SerialPort1. The node is chosen by
' index, which selects a row in Form1's per-node arrays. Each command handler builds either a text
' command or a binary frame, writes it to SerialPort1, and prepends a record of what was sent to
' Form5.TextBox1, so the newest entry is at the top. Most handlers also set the shared
' Current_Message and Current_SID values and then call display_message_box. Timer1 keeps
' rebuilding the status, fault, ID, battery and event text from Form1's arrays. update_map edits
' Form1.Mesh_Map and Form1.Map, which are shared with the rest of the program.
Imports System.IO
Imports System.IO.Ports
Imports System.Threading.Thread

Public Class Node_Commands
    ''' <summary>
    ''' Row number of this node in Form1's per-node arrays (Device_ID, Mod_ID, Model, FS and so on).
    ''' It is also the SID written into commands. It must be set before the form loads, because
    ''' Timer1_Tick and every button read it.
    ''' </summary>
    Public index As Integer
    ''' <summary>
    ''' Passed to Form1.get_image in Timer1_Tick to choose the location picture. It is kept separate
    ''' from index, and the shown code never derives one from the other.
    ''' </summary>
    Public reference As Integer
    ''' <summary>
    ''' Set by Button1_Click and read by send_test_device_command, which casts it to Button to get
    ''' the log header. A Timer2 tick therefore relies on an earlier Button1 click having stored a
    ''' button here.
    ''' </summary>
    Dim current_sender As Object
    ''' <summary>
    ''' Running counter appended to each repeated test command. Button1_Click resets it when TESTING
    ''' is on.
    ''' </summary>
    Dim test_count As Integer = 0
    Dim strList As New List(Of String)
    ''' <summary>
    ''' Upper bound 16 gives 17 slots, but Node_Commands_Load creates only 0 to 15.
    ''' </summary>
    Dim StatusLED(16) As PictureBox
    '**************************************************************************************************************
    Private Sub Node_Commands_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim rHandler As New ResourceHandler
        ' Timer2 drives repeated testing and stays off until Button1_Click toggles it. Timer1
        ' starts at once so the node's data is drawn right after the form opens.
        Timer2.Enabled = False
        Timer1.Enabled = True
        ' The custom border painters are attached here rather than through Handles clauses. They
        ' run for the whole life of the form.
        AddHandler IDGroupBox.Paint, AddressOf Me.IDgroupBox_Paint
        AddHandler StatusGroupBox.Paint, AddressOf Me.StatusGroupBox_Paint
        AddHandler FaultGroupBox.Paint, AddressOf Me.FaultgroupBox_Paint
        AddHandler FaultEventsGroupBox.Paint, AddressOf Me.FaultEventsgroupBox_Paint
        AddHandler BatteryGroupBox.Paint, AddressOf Me.BatterygroupBox_Paint
        AddHandler LocationGroupBox.Paint, AddressOf Me.LocationgroupBox_Paint
        AddHandler TestGroupBox.Paint, AddressOf Me.TestgroupBox_Paint
        strList.Add("")
        strList.Add("")

        ' Builds 16 small LED boxes in a column to the right of FaultTextBox, 15 pixels apart, so
        ' each LED lines up with one fault text row. For example, i = 3 sits 45 pixels below the
        ' text box top. They start hidden and clear; Timer1_Tick chooses which ones to show and
        ' their colour.
        For i As Integer = 0 To 15

            StatusLED(i) = New PictureBox
            StatusLED(i).Visible = False
            StatusLED(i).BackColor = Color.WhiteSmoke
            StatusLED(i).BackgroundImageLayout = ImageLayout.Zoom
            StatusLED(i).BackgroundImage = My.Forms.Form1.ClearLED_bmp
            StatusLED(i).Width = 14
            StatusLED(i).Height = 14
            FaultGroupBox.Controls.Add(StatusLED(i))
            StatusLED(i).Location = New Point(FaultTextBox.Location.X + FaultTextBox.Width + 10, FaultTextBox.Location.Y + (i * 15))
        Next

        ' The location strip is laid out from left to right, and each control is placed from the
        ' one before it, so this order must be kept. For example, a group height of 123 gives a
        ' picture height of 120 and a width of 120 / 1.2 = 100. The comments box then starts at x
        ' = 101.
        LocationPictureBox.Location = New Point(1, 1)
        LocationPictureBox.Height = LocationGroupBox.Height - 3
        LocationPictureBox.Width = LocationPictureBox.Height / 1.2
        LocationPictureBox.BackgroundImageLayout = ImageLayout.Zoom
        SIDLocationCommentsTextBox.Location = New Point(LocationPictureBox.Location.X + LocationPictureBox.Width, 4)
        SIDLocationCommentsTextBox.Width = LocationGroupBox.Width - LocationPictureBox.Width - 2
        ' SIDTextBox, LocationTextBox and CommentsTextBox form one row under the comments text
        ' box, with 10-pixel gaps. Changing the width of one of them moves all the boxes after it.
        SIDTextBox.Location = New Point(SIDLocationCommentsTextBox.Location.X + 1, SIDLocationCommentsTextBox.Location.Y + SIDLocationCommentsTextBox.Height + 8)
        LocationTextBox.Location = New Point(SIDTextBox.Location.X + SIDTextBox.Width + 10, SIDTextBox.Location.Y)
        CommentsTextBox.Location = New Point(LocationTextBox.Location.X + LocationTextBox.Width + 10, LocationTextBox.Location.Y)
        ToolTip1.ToolTipTitle = rHandler.GetTranslatedString("")
        ToolTip2.ToolTipTitle = rHandler.GetTranslatedString("FaultDetails")
        ToolTip3.ToolTipTitle = rHandler.GetTranslatedString("IdInformation")
        ToolTip4.ToolTipTitle = rHandler.GetTranslatedString("AlarmBatteryVoltage")
        ToolTip5.ToolTipTitle = rHandler.GetTranslatedString("FaultEventsLog")
        ' When LearnIn_Flag is off, Test and Remove stay disabled for the life of this form,
        ' because the flag is checked only here at load.
        If LearnIn_Flag = False Then
            TestButton.Enabled = False
            RemoveButton.Enabled = False
        End If

    End Sub
    '***************************************************************************************************************
    'testing the node using the reference index and also display the messages on the command screen 
    Private Sub Button1_Click(sender As Object, e As EventArgs)
        ' The sender is stored so that later calls from Timer2_Tick can still label the log with
        ' this button's text.
        current_sender = sender

        ' With TESTING on, each click toggles continuous testing and resets the count. While
        ' Timer2 runs, every tick sends another test. With TESTING off, one test is sent at once.
        If TESTING = True Then
            test_count = 0
            If Timer2.Enabled = True Then
                Timer2.Enabled = False
                Timer2.Stop()
            Else
                Timer2.Enabled = True
                Timer2.Start()
            End If
        Else
            send_test_device_command()
        End If
    End Sub
    ''' <summary>
    ''' Sends a text test command with the test count as a suffix. It is reached both from a button
    ''' click and from Timer2 ticks, so it must not depend on a fresh sender.
    ''' </summary>
    Private Sub send_test_device_command()  '  T [SID]  
        Dim msg As String

        ' Any runtime error from here on, such as the parse below or a closed port, jumps to ervr
        ' and shows the error text instead of throwing out of a timer tick.
        On Error GoTo ervr
        Current_Message = &H70
        ' The index is converted to text and parsed back to a Byte. An index above 255 fails the
        ' parse and goes to the error handler.
        Current_SID = Byte.Parse(index)
        '*****************************************************************************
        'to send TG0154
        Form5.TextBox1.Text = CType(current_sender, Button).Text & Chr(13) & Chr(10) & NormalMessageBarrier & Chr(13) & Chr(10) & Form5.TextBox1.Text
        ValidMessageFlag = True
        ' Hex gives no leading zero, so indexes below 16 get one added to keep two digits. For
        ' example, index 10 with count 0 gives ">T 0A, 0", and index 26 gives ">T 1A, 0".
        If index < 16 Then
            ' test_count is appended as a running count and goes up by one on every test sent. It
            ' resets to 0 when repeated testing is toggled.
            msg = ">T 0" & Hex(index) & ", " & test_count
            test_count += 1
        Else
            msg = ">T " & Hex(index) & ", " & test_count
            test_count += 1
        End If
        ' The string overload writes the characters as text, with no line ending added.
        SerialPort1.Write(msg)
        ' Prepending here puts "TX>" and the message above the button-name header written earlier,
        ' so the log reads with the newest first: TX line, header, barrier, older text.
        Form5.TextBox1.Text = "TX>" & Chr(13) & Chr(10) & msg _
                              & Chr(13) & Chr(10) & Form5.TextBox1.Text
        display_message_box()
        Exit Sub

ervr:
        MsgBox("                              ERROR" & Chr(13) & ErrorToString())
        Exit Sub
    End Sub


    ' ************************************* INFORMATION UPDATE **********************************************************************************
    ' INFORMATION UPDATE......send D<RID> command to gather all information about the node
    '                                                                               ID [ReferenceID]  
    '**************************************************************************************************************************************************
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Sends the D text command with the same two-digit hex SID rule as the test command.
        ' Unlike the other senders, it leaves Current_Message and Current_SID alone and does not
        ' call display_message_box.
        Dim msg As String
        'to send TG0154
        Form5.TextBox1.Text = CType(sender, Button).Text & Chr(13) & Chr(10) & NormalMessageBarrier & Chr(13) & Chr(10) & Form5.TextBox1.Text
        If index < 16 Then
            msg = ">D 0" & Hex(index)
        Else
            msg = ">D " & Hex(index)
        End If

        SerialPort1.Write(msg)
        Form5.TextBox1.Text = "TX>" & Chr(13) & Chr(10) & msg _
                              & Chr(13) & Chr(10) & Form5.TextBox1.Text


    End Sub

    ' *************************************************************************************************************************************************
    ' REQUEST DEVICE STATUS.....send S<RID> command to request node respond with 0x70
    '                                                               FS [NodeID]  
    '**************************************************************************************************************************************************
    Private Sub StatusButton_Click(sender As Object, e As EventArgs) Handles StatusButton.Click
        Dim msg As String
        ' SetMonitorTargetSID runs before the write, so Form1 is already pointed at this node when
        ' a reply comes in.
        Form1.SetMonitorTargetSID(index)
        'to send TG0154
        Form5.TextBox1.Text = CType(sender, Button).Text & Chr(13) & Chr(10) & NormalMessageBarrier & Chr(13) & Chr(10) & Form5.TextBox1.Text
        If index < 16 Then
            msg = ">S 0" & Hex(index)
        Else
            msg = ">S " & Hex(index)
        End If

        SerialPort1.Write(msg)
        Form5.TextBox1.Text = "TX>" & Chr(13) & Chr(10) & msg _
                              & Chr(13) & Chr(10) & Form5.TextBox1.Text

        ' These are set after the write and before display_message_box, so the message box and any
        ' reply handling see this command and SID.
        Current_Message = &HD9
        Current_SID = CByte(index)
        display_message_box()

    End Sub
    ' **************************************************************************************************************************************************
    'Requesti FAULT STATUS....request node respond with 0x71 - grabs the node from the signal array by 
    'iterating into the current index of the node clicked and send command.
    '72 SID_T
    ' *************************************************************************************************************************************************
    Private Sub FaultButton_Click(sender As Object, e As EventArgs) Handles FaultButton.Click
        ' Builds a 7-byte binary frame addressed by this node's 3-byte device ID and 2-byte model
        ' ID. The frame is sent only if the device ID is non-zero and the model is not on the
        ' excluded list.
        Dim msg As String

        Dim dev_id(3) As Byte
        Dim mod_id(2) As Byte
        Dim model As String
        Dim rHandler As New ResourceHandler

        ' Device_ID and Mod_ID are taken as stored, low byte first, and copied in the same order
        ' into bytes 1 to 5 of the frame.
        dev_id(0) = Form1.Device_ID(index, 0)
        dev_id(1) = Form1.Device_ID(index, 1)
        dev_id(2) = Form1.Device_ID(index, 2)
        mod_id(0) = Form1.Mod_ID(index, 0)
        mod_id(1) = Form1.Mod_ID(index, 1)
        model = Form1.Model(index)
        Dim tx_buffer(6) As Byte

        tx_buffer(0) = &H72
        tx_buffer(1) = dev_id(0)
        tx_buffer(2) = dev_id(1)
        tx_buffer(3) = dev_id(2)
        tx_buffer(4) = mod_id(0)
        tx_buffer(5) = mod_id(1)
        tx_buffer(6) = 0
        ' A device ID of all zero bytes means no device is known at this index. The check comes
        ' before any port write, so nothing is sent.
        If dev_id(0) = 0 And dev_id(1) = 0 And dev_id(2) = 0 Then
            MsgBox(rHandler.GetTranslatedString("NoDeviceAvailable"), MsgBoxStyle.OkOnly, rHandler.GetTranslatedString("Error_"))
            Exit Sub
        End If
        ' For the three listed models this command is refused with a message, and nothing is
        ' logged or sent.
        If model = "W2-TSL" Or model = "IFG-100" Or model = "IFG-200" Then
            MsgBox(rHandler.GetTranslatedString("CommandNA"), MsgBoxStyle.OkOnly, rHandler.GetTranslatedString("Error_"))
            Exit Sub
        End If
        Form1.SetMonitorTargetSID(index)
        Form5.TextBox1.Text = CType(sender, Button).Text & Chr(13) & Chr(10) & NormalMessageBarrier & Chr(13) & Chr(10) & Form5.TextBox1.Text
        ' Only the first 7 bytes are written, which is the whole buffer. The log line below names
        ' the fields rather than showing the byte values.
        SerialPort1.Write(tx_buffer, 0, 7)
        msg = "0x72, Target Device ID, Target Model, 0x00"
        Form5.TextBox1.Text = "TX>" & Chr(13) & Chr(10) & msg _
                              & Chr(13) & Chr(10) & Form5.TextBox1.Text
        Current_Message = &H72
        Current_SID = CByte(index)
        display_message_box()

    End Sub
    '*************************************************************************************************
    ' Request device ID.....send ID<RID> command to request ID 
    '                                               <settings><SMAVP><id> xxxxxxx
    '                                                                               FID [NodeID]  
    '**************************************************************************************************************************************************
    Private Sub IDButton_Click(sender As Object, e As EventArgs) Handles IDButton.Click
        ' Sends a 4-byte binary frame whose third byte is the node index. No device-ID check is
        ' made, so this is sent even for an empty slot.
        Dim msg As String
        Dim arr(3) As Byte

        arr(0) = &HD3
        arr(1) = &H6
        ' The Integer index is narrowed to a Byte here. Indexes 0 to 255 fit.
        arr(2) = index
        arr(3) = &H1
        Form1.SetMonitorTargetSID(index)
        Form5.TextBox1.Text = CType(sender, Button).Text & Chr(13) & Chr(10) & NormalMessageBarrier & Chr(13) & Chr(10) & Form5.TextBox1.Text
        SerialPort1.Write(arr, 0, 4)
        If index < 16 Then
            ' The log text copies the frame bytes in hex, padding the index to two digits the same
            ' way as the text commands. For example, index 5 logs "0xD3 0x06 0x05 0x01".
            msg = "0xD3 0x06 0x0" & Hex(index) & " " & "0x01"
        Else
            msg = "0xD3 0x06 0x" & Hex(index) & " " & "0x01"
        End If


        Form5.TextBox1.Text = "TX>" & Chr(13) & Chr(10) & msg _
                              & Chr(13) & Chr(10) & Form5.TextBox1.Text
        Current_Message = &HDA
        Current_SID = CByte(index)
        display_message_box()

    End Sub
    ' *********************************************************************************************************************************************
    ' Request Fault Event Log.....send E<RID> command to request XML file of error events for that node
    '                                                                   <settings><SMAVP><event> xxxxxxx
    '   FR_REQ = 0x0016  , VN_REQ = 0x0017,  DIAG_REQ   = 0x0019
    '   CO_REQ = 0x001A, HEAD_REQ  = 0x001C,  SVP_REQ   = 0x0020,    FULL_REQ = 0x002D
    '   ALL_REQ = 0x003F
    '*****************************************************************************************************************************************************
    Private Sub EventsButton_Click(sender As Object, e As EventArgs) Handles EventsButton.Click
        Dim msg As String
        Dim dev_id(3) As Byte
        Dim mod_id(2) As Byte
        ' flag is the last byte of the frame. The log prints it as "0x74".
        Dim flag As Byte = &H74
        Dim rHandler As New ResourceHandler
        '****************************************************************************************************************************************
        ' check for supported models: WST-630, ST-630-DE, WST-632 use 0x74  - full event log
        '****************************************************************************************************************************************
        If Form1.Model(index) = "WST-630" Or (Form1.Model(index) = "ST-630-DE" Or Form1.Model(index) = "WST-632") Then
            dev_id(0) = Form1.Device_ID(index, 0)
            dev_id(1) = Form1.Device_ID(index, 1)
            dev_id(2) = Form1.Device_ID(index, 2)
            mod_id(0) = Form1.Mod_ID(index, 0)
            mod_id(1) = Form1.Mod_ID(index, 1)
            ' Frame layout: one command byte, three device-ID bytes, two model-ID bytes, then the
            ' flag, for 7 bytes in all.
            Dim tx_buffer() As Byte = {&HC5, dev_id(0), dev_id(1), dev_id(2), mod_id(0), mod_id(1), flag}
            ' The buffer is built before this check, but it is written only when the device ID is
            ' non-zero.
            If (dev_id(0) = 0 And dev_id(1) = 0 And dev_id(2) = 0) Then
                MsgBox(rHandler.GetTranslatedString("NoDeviceAvailable"), MsgBoxStyle.OkOnly, rHandler.GetTranslatedString("Error_"))
                Exit Sub
            End If
            Form1.SetMonitorTargetSID(index)
            Form5.TextBox1.Text = CType(sender, Button).Text & Chr(13) & Chr(10) & NormalMessageBarrier & Chr(13) & Chr(10) & Form5.TextBox1.Text
            SerialPort1.Write(tx_buffer, 0, 7)
            msg = "0xC5, Target Device ID, Target Model, 0x" & Hex(flag)
            Form5.TextBox1.Text = "TX>" & Chr(13) & Chr(10) & msg _
                                  & Chr(13) & Chr(10) & Form5.TextBox1.Text
            Current_Message = &HC5
            Current_SID = CByte(index)
            display_message_box()
        Else
            MsgBox(rHandler.GetTranslatedString("FeatureNA") & Form1.Model(index), MsgBoxStyle.OkOnly, rHandler.GetTranslatedString("Error_"))

        End If
    End Sub
    '******************************************************************************
    ' Request Battery Voltage......send B<RID> command to get battery voltage
    '                                                                 VR [RID] 
    '*****************************************************************************
    Private Sub BatteryButton_Click(sender As Object, e As EventArgs) Handles BatteryButton.Click
        Dim msg As String
        Dim dev_id(3) As Byte
        Dim mod_id(2) As Byte
        ' flag is &H6 for every model allowed below. The log pads it to "0x06".
        Dim flag As Byte = &H6
        Dim rHandler As New ResourceHandler

        If Form1.Model(index) = "WHM-1" Then

        End If
        '*********************************************************************************************************************
        ' WST-630, ST-630-DE, WSM-1, WHM-1, WST-632 use &H6 and newer models will use &H5
        '*********************************************************************************************************************
        If (Form1.Model(index) = "WST-630" Or Form1.Model(index) = "ST-630-DE") Or Form1.Model(index) = "WSM-1" Or Form1.Model(index) = "WHM-1" Or Form1.Model(index) = "WST-632" Then
            dev_id(0) = Form1.Device_ID(index, 0)
            dev_id(1) = Form1.Device_ID(index, 1)
            dev_id(2) = Form1.Device_ID(index, 2)
            mod_id(0) = Form1.Mod_ID(index, 0)
            mod_id(1) = Form1.Mod_ID(index, 1)
            ' Same 7-byte layout as the event-log request, with a different command byte and flag.
            Dim tx_buffer() As Byte = {&HC7, dev_id(0), dev_id(1), dev_id(2), mod_id(0), mod_id(1), flag}
            If (dev_id(0) = 0 And dev_id(1) = 0 And dev_id(2) = 0) Then
                MsgBox(rHandler.GetTranslatedString("NoDeviceAvailable"), MsgBoxStyle.OkOnly, rHandler.GetTranslatedString("Error_"))
                Exit Sub
            End If
            Form1.SetMonitorTargetSID(index)
            Form5.TextBox1.Text = CType(sender, Button).Text & Chr(13) & Chr(10) & NormalMessageBarrier & Chr(13) & Chr(10) & Form5.TextBox1.Text
            SerialPort1.Write(tx_buffer, 0, 7)
            msg = "0xC7, Target Device ID, Target Model, 0x0" & Hex(flag)
            Form5.TextBox1.Text = "TX>" & Chr(13) & Chr(10) & msg _
                                  & Chr(13) & Chr(10) & Form5.TextBox1.Text
            Current_Message = &HC7
            Current_SID = CByte(index)
            display_message_box()
        Else
            MsgBox(rHandler.GetTranslatedString("FeatureNA") & Form1.Model(index) & " Model", MsgBoxStyle.OkOnly, rHandler.GetTranslatedString("Error_"))

        End If
    End Sub


    '****************************************************************************************************************************************
    'Request Map:    requesting the remote sid map of the node, type in Form1 - code is in Form1
    '****************************************************************************************************************************************
    Private Sub Button8_Click(sender As Object, e As EventArgs)
        ' Sends a 10-byte frame: two header bytes, then the eight bytes of Form1.Map as rebuilt by
        ' update_map with this node removed.
        Dim msg As String
        ' The eight &HFF placeholders are all overwritten by the loop below before the write.
        Dim arr() As Byte = {&HD3, &H4, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF}
        arr(0) = &HD3
        arr(1) = &H4
        msg = "0x" & Hex(arr(0)) & " " & "0x0" & Hex(arr(1))
        ' update_map(REMOVENODE) clears this node's bit in Mesh_Map and refills Form1.Map. The eight map
        ' bytes sent next come from that result.
        update_map(NODEUPDATE.REMOVENODE)
        ' Map(0) goes into frame byte 2, so the low byte of the 64-bit map is sent first. For
        ' example, a map of &H0102 sends 02 01 00 00 00 00 00 00.
        For i As Integer = 0 To 7
            arr(i + 2) = Form1.Map(i)
            ' Each byte is padded to two hex digits in the log, so 5 shows as "0x05" and 200 as
            ' "0xC8".
            If arr(i + 2) < 16 Then
                msg = msg & " " & "0x0" & Hex(arr(i + 2))
            Else
                msg = msg & " " & "0x" & Hex(arr(i + 2))
            End If
        Next
        Form5.TextBox1.Text = CType(sender, Button).Text & Chr(13) & Chr(10) & NormalMessageBarrier & Chr(13) & Chr(10) & Form5.TextBox1.Text
        SerialPort1.Write(arr, 0, 10)
        Form5.TextBox1.Text = "TX>" & Chr(13) & Chr(10) & msg _
                              & Chr(13) & Chr(10) & Form5.TextBox1.Text
        Current_Message = &HD7
        Current_SID = CByte(index)
        display_message_box()
    End Sub
    '****************************************************************************************************************************************
    ' REMOVE NODE from the network
    '****************************************************************************************************************************************
    Public Sub update_map(ByVal update_type As Byte)

        ' temp holds one 64-bit mask, one bit per SID. Bit n stands for node n, which limits these
        ' maps to SIDs 0 to 63.
        Dim temp As UInt64
        Try
            Select Case update_type
                Case NODEUPDATE.REMOVENODE ' remove device from the list [this is done by anding the node to be deleted]
                    ' For example, index 3 gives 2^3 = 8. Its Not has every bit set except bit 3,
                    ' so the And clears only node 3 from Mesh_Map and keeps all other nodes.
                    ' 2^index is a Double, so an index of 64 or more cannot convert to UInt64 and
                    ' lands in the Catch.
                    temp = (2 ^ index)
                    temp = Not (temp)
                    Form1.Mesh_Map = Form1.Mesh_Map And temp
                Case NODEUPDATE.REMOVEMISSING ' update missing map
                    ' REMOVEMISSING clears every node whose bit is set in Missing_Map. Any other
                    ' update_type leaves Mesh_Map as it is, but Form1.Map is still rebuilt below.
                    temp = Form1.Missing_Map
                    temp = Not (temp)
                    Form1.Mesh_Map = Form1.Mesh_Map And temp
            End Select

            ' The node being monitored (monitor_id 0 to 63) is masked out of the copy placed in
            ' Form1.Map, but it stays in Mesh_Map itself. A monitor_id outside that range copies
            ' Mesh_Map unchanged.
            If ((Form1.monitor_id > -1) And (Form1.monitor_id < 64)) Then
                temp = 2 ^ Form1.monitor_id
                temp = Not temp
                temp = Form1.Mesh_Map And temp
            Else
                temp = Form1.Mesh_Map
            End If
            ' Splits the 64-bit mask into eight bytes, least significant first. For example,
            ' &H0000000000000102 gives Map(0) = &H02, Map(1) = &H01, and 0 for the rest.
            For i As Integer = 0 To 7
                Form1.Map(i) = CType((temp And &HFF), Byte)
                temp = temp >> 8
            Next
        Catch ex As Exception
            ' Any failure only shows a message. The caller then goes on with whatever Form1.Map
            ' held, which may be partly updated.
            MsgBox("Update Map Failed.")
        End Try
    End Sub


    Private Sub ToolTip1_Draw(sender As Object, e As DrawToolTipEventArgs) Handles ToolTip1.Draw

    End Sub

    Private Sub ToolTip1_Popup(sender As Object, e As PopupEventArgs) Handles ToolTip1.Popup

    End Sub

    ''' <summary>
    ''' Rebuilds every text box and the fault LEDs from Form1's arrays for this node. A value of -1
    ''' in those arrays means no data yet, and the field is left blank or clear.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Dim id_value As Integer
        Dim value As Integer
        Dim float_val As Single

        Dim counter As Integer = 0

        ' The timer is off while the refresh runs and is turned back on at the end, so the next
        ' interval counts from the end of this refresh.
        Timer1.Enabled = False
        Dim rHandler As New ResourceHandler
        ' status_message is not declared in this method. It is reused as scratch text for each
        ' text box in turn, so each section resets or rebuilds it before assigning a box.
        status_message = rHandler.GetTranslatedString("FWREV") & vbTab & Space(4)
        If (Form1.FW_REV(index) <> -1) Then
            status_message = status_message & "0x" & Hex(Form1.FW_REV(index))
        End If
        status_message = status_message & Chr(13) & Chr(10) & Chr(13) & Chr(10)
        status_message = status_message & rHandler.GetTranslatedString("RMBatteryVoltage") & vbTab & Space(4)
        ' The voltage is worked out from BVNL as 1048.576 / (BVNL + 285). For example, BVNL = 0
        ' gives about 3.68, shown as "3.68v". It is only printed when BVNL is not -1.
        float_val = (1048.576 / (Form1.BVNL(index) + 285.0))
        If (Form1.BVNL(index) <> -1) Then
            status_message = status_message & Format(float_val, "#.00") & "v"
        End If
        status_message = status_message & Chr(13) & Chr(10)
        status_message = status_message & rHandler.GetTranslatedString("RMBatteryLevel1") & vbTab & Space(6)
        ' Bit 0 of CRITICAL_FAULTS drives the first battery level line and bit 1 drives the
        ' second. When the value is -1, neither LOW nor OK is written.
        If (Form1.CRITICAL_FAULTS(index) <> -1) Then
            If (Form1.CRITICAL_FAULTS(index) And 1) Then
                status_message = status_message & rHandler.GetTranslatedString("LOW")
            Else
                status_message = status_message & rHandler.GetTranslatedString("OK")
            End If
        End If
        status_message = status_message & Chr(13) & Chr(10)
        status_message = status_message & rHandler.GetTranslatedString("SDBatteryLevel1") & vbTab & Space(6)
        If (Form1.CRITICAL_FAULTS(index) <> -1) Then
            If (Form1.CRITICAL_FAULTS(index) And 2) Then
                status_message = status_message & rHandler.GetTranslatedString("LOW")
            Else
                status_message = status_message & rHandler.GetTranslatedString("OK")
            End If
        End If
        status_message = status_message & Chr(13) & Chr(10)
        StatusTextBox.Text = status_message

        ' value is shifted right once per fault name, so bit j of FS always lines up with
        ' status(DT).Name(j).
        value = Form1.FS(index)
        ' The model string picks which status table is used. Any model not listed uses the SMOKE
        ' table.
        Select Case Form1.Model(index)
            Case "WST-630", "ST-630-DE", "WST-632"
                DT = Device_Type.SMOKE
            Case "WSM-1"
                DT = Device_Type.ACSMOKE
            Case "W2-CO-10X"
                DT = Device_Type.CO
            Case "W2-SVP-630"
                DT = Device_Type.SVP
            Case "W2-LFS-630"
                DT = Device_Type.LFS
            Case "WHT-630"
                DT = Device_Type.HEAT
            Case "WHM-1"
                DT = Device_Type.ACHEAT
            Case "WETA-10X"
                DT = Device_Type.WETA
            Case Else
                DT = Device_Type.SMOKE
        End Select

        status_message = ""

        Dim processedLedFault As Boolean = False

        ' Goes through every name in the chosen status table. Each name uses up one bit of value,
        ' whether or not it is shown.
        For j As Integer = 0 To status(DT).Name.Count - 1
            'check if ledfault already processed and if 'NA' fault. If fault already processed and current fault is a 'real' fault then
            'objects index must be decreased by 1
            If processedLedFault Then
                StatusLED(j).Visible = True
                status_message = status_message & rHandler.GetTranslatedString(status(DT).Name(j))

                For k As Integer = 1 To status(DT).Spaces(j)
                    status_message = status_message & Chr(9)
                Next
                If (Form1.FS(index) = -1) Then
                    If status(DT).Name(j) = "NA" Then
                        status_message = status_message & Chr(13) & Chr(10)
                    Else
                        status_message = status_message & Chr(13) & Chr(10)
                    End If
                    StatusLED(j).BackgroundImage = My.Forms.Form1.ClearLED_bmp
                ElseIf (value And 1) Then
                    status_message = status_message & Chr(13) & Chr(10)
                    StatusLED(j).BackgroundImage = My.Forms.Form1.RedLED_bmp
                Else
                    status_message = status_message & Chr(13) & Chr(10)
                    StatusLED(j).BackgroundImage = My.Forms.Form1.GreenLED_bmp
                End If
            Else

                ' Names equal to "NA" get no row and no LED, but still use up their bit. counter
                ' packs the shown rows so that LED k sits beside text row k. For example, with
                ' names A, NA, B and FS = 0b101, A uses LED 0 (red), NA is skipped, and B uses LED
                ' 1 (red, from bit 2).
                If status(DT).Name(j) = "NA" Then
                Else
                    StatusLED(counter).Visible = True
                    status_message = status_message & rHandler.GetTranslatedString(status(DT).Name(j))

                    For k As Integer = 1 To status(DT).Spaces(j)
                        status_message = status_message & Chr(9)
                    Next
                    ' FS = -1 means no fault data, so every LED is clear. Otherwise a set bit
                    ' shows red and a clear bit shows green.
                    If (Form1.FS(index) = -1) Then
                        status_message = status_message & Chr(13) & Chr(10)
                        StatusLED(counter).BackgroundImage = My.Forms.Form1.ClearLED_bmp
                    ElseIf (value And 1) = 1 Then
                        status_message = status_message & Chr(13) & Chr(10)
                        StatusLED(counter).BackgroundImage = My.Forms.Form1.RedLED_bmp
                    Else
                        status_message = status_message & Chr(13) & Chr(10)
                        StatusLED(counter).BackgroundImage = My.Forms.Form1.GreenLED_bmp
                    End If
                    counter = counter + 1
                End If
            End If

            ' The shift happens for every name, including "NA" ones, to keep the bit-to-name link.
            value = value >> 1

        Next j
        '*****************************************************************************************
        ' some extra code for status led
        '*****************************************************************************************
        If Form1.Model(index) = "WST-632" Then
            ' WST-632 gets two extra rows after the fault rows. Only StatusLED(0) to StatusLED(15)
            ' are created in Node_Commands_Load, so the non-NA fault names plus these two rows must not
            ' exceed 16 slots.
            StatusLED(counter).Visible = True
            status_message = status_message & "Buzzer Status:"
            If (Form1.FAULTS_0x71(index) <> -1) Then
                ' BuzzerFailed set in FAULTS_0x71 shows the buzzer LED orange. A value of -1
                ' means no 0x71 data yet, so both extra LEDs stay clear.
                If ((Form1.FAULTS_0x71(index) And SmokeFaults.BuzzerFailed) <> 0) Then
                    StatusLED(counter).BackgroundImage = My.Forms.Form1.OrangeLED_bmp
                Else
                    StatusLED(counter).BackgroundImage = My.Forms.Form1.GreenLED_bmp
                End If
            Else
                StatusLED(counter).BackgroundImage = My.Forms.Form1.ClearLED_bmp
            End If
            counter = counter + 1

            'LED to indicate the On/Off base status
            StatusLED(counter).Visible = True
            status_message = status_message & Chr(13) & Chr(10) & "ON/OFF Base:"

            If (Form1.FAULTS_0x71(index) <> -1) Then
                ' OnBase clear shows the base LED orange. It also clears the buzzer LED
                ' drawn just before it (counter - 1), so a device off its base shows no buzzer
                ' state.
                If ((Form1.FAULTS_0x71(index) And SmokeFaults.OnBase) = 0) Then
                    StatusLED(counter).BackgroundImage = My.Forms.Form1.OrangeLED_bmp
                    'clear previews smoke fault if this smoke is removed from the base
                    StatusLED(counter - 1).BackgroundImage = My.Forms.Form1.ClearLED_bmp

                Else
                    StatusLED(counter).BackgroundImage = My.Forms.Form1.GreenLED_bmp
                End If
            Else
                StatusLED(counter).BackgroundImage = My.Forms.Form1.ClearLED_bmp
            End If
            counter = counter + 1

        End If

        ' Any LED slot after the last one used is hidden, so a model with fewer fault rows does
        ' not show LEDs left over from an earlier table.
        For j As Integer = counter To 15
            StatusLED(j).Visible = False
        Next
        FaultTextBox.Text = status_message

        ' The ID box shows the model and then a seven-digit decimal device ID.
        status_message = "Model:" & vbTab & vbTab & Form1.Model(index) & Chr(13) & Chr(10)
        status_message = status_message & rHandler.GetTranslatedString("DeviceID") & vbTab

        ' The three ID bytes are put together high byte first from element 2, so element 0 is the
        ' least significant. For example, bytes (0) = &H39, (1) = &H30, (2) = 0 give 12345, shown
        ' as "0012345". An all-zero ID skips this and shows "0000000".
        If Not ((Form1.Device_ID(index, 0)) = 0 And (Form1.Device_ID(index, 1)) = 0 And (Form1.Device_ID(index, 2)) = 0) Then
            id_value = (Form1.Device_ID(index, 2))
            id_value = (id_value << 8) + Form1.Device_ID(index, 1)
            id_value = (id_value << 8) + Form1.Device_ID(index, 0)
        End If

        IDTextBox.Text = status_message & Format(id_value, "0000000")

        status_message = Chr(13) & Chr(10) & rHandler.GetTranslatedString("BatteryVoltage") & ":" & vbTab
        ' BV is shown as a raw number with "mv" appended. -1 leaves the value blank.
        If (Form1.BV(index) <> -1) Then
            status_message = status_message & Form1.BV(index) & "mv"
        End If
        status_message = status_message & Chr(13) & Chr(10)
        BatteryTextBox.Text = status_message


        status_message = Chr(13) & Chr(10)
        ' Three cases: -1 means no information (black), 0 means no past fault events (green), and
        ' any other value means records exist (red).
        If (Form1.Fault_Events_log(index) = -1) Then
            status_message = status_message & rHandler.GetTranslatedString("InformationNA")
            EventsTextBox.ForeColor = Color.Black
        ElseIf (Form1.Fault_Events_log(index) = 0) Then
            status_message = status_message & rHandler.GetTranslatedString("NoPreviousFaultEvents")
            EventsTextBox.ForeColor = Color.Green
        Else
            status_message = status_message & rHandler.GetTranslatedString("FaultEventsRecordExist")
            EventsTextBox.ForeColor = Color.Red
        End If
        status_message = status_message & Chr(13) & Chr(10)
        EventsTextBox.Text = status_message
        ' The location picture comes from reference, not index. The map tooltip on
        ' RequestMapButton shows Form1.NodeMap for this node.
        LocationPictureBox.BackgroundImage = My.Forms.Form1.get_image(reference)
        ToolTip1.SetToolTip(RequestMapButton, Form1.NodeMap(index))

        Timer1.Enabled = True
    End Sub

    Private Sub PictureBox1_Click(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Each tick sends one more test while repeated testing is on. It uses current_sender from the
    ''' last Button1 click.
    ''' </summary>
    Private Sub Timer2_Tick(sender As Object, e As EventArgs) Handles Timer2.Tick
        send_test_device_command()
    End Sub

    ''' <summary>
    ''' Sends a 4-byte lead-in frame, busy-waits about three seconds, then sends an 8-byte frame
    ''' built from this node's device ID, priority and model ID.
    ''' </summary>
    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click

        Dim arr(3) As Byte
        '*************************************************************************
        'send G95<wait 2 sec><clear buffer> - return with g<sid><mod resp>
        '**************************************************************************
        Dim str_temp As String
        ' Lead-in frame: two fixed bytes, the node index, then &H40. The same four bytes start
        ' most of the simulate handlers below.
        arr(0) = &H3E
        arr(1) = &H79
        arr(2) = index
        arr(3) = &H40
        SerialPort1.Write(arr, 0, 4)
        Dim Time1 As New DateTime
        Dim time2 As New DateTime
        Dim timespan As TimeSpan
        ' This loop spins on the UI thread without yielding, so the form does not repaint or
        ' respond for about three seconds. Seconds is the whole-second part of the gap, which is
        ' enough for a wait this short.
        Time1 = Now
        Do
            time2 = Now
            timespan = time2 - Time1
        Loop Until timespan.Seconds >= 3

        '*************************************************************************
        Dim dev_id(3) As Byte

        Dim dev_priority As Byte
        Dim mod_id(2) As Byte
        Dim rHandler As New ResourceHandler

        dev_id(0) = Form1.Device_ID(index, 0)
        dev_id(1) = Form1.Device_ID(index, 1)
        dev_id(2) = Form1.Device_ID(index, 2)
        dev_priority = Form1.Device_Priority(index)
        mod_id(0) = Form1.Mod_ID(index, 0)
        mod_id(1) = Form1.Mod_ID(index, 1)
        ' Layout: command byte, three device-ID bytes, priority, a fixed &H1, then two model-ID
        ' bytes.
        Dim tx_buffer() As Byte = {&H70, dev_id(0), dev_id(1), dev_id(2), dev_priority, &H1, mod_id(0), mod_id(1)}
        ' This check comes after the lead-in frame and the wait, so the lead-in is still sent when
        ' no device is known.
        If dev_id(0) = 0 And dev_id(1) = 0 And dev_id(2) = 0 Then
            MsgBox(rHandler.GetTranslatedString("NoDeviceAvailable"), MsgBoxStyle.OkOnly, rHandler.GetTranslatedString("Error_"))
            Exit Sub
        End If
        Form5.TextBox1.Text = CType(sender, Button).Text & Chr(13) & Chr(10) & NormalMessageBarrier & Chr(13) & Chr(10) & Form5.TextBox1.Text
        SerialPort1.Write(tx_buffer, 0, 8)
        str_temp = "0x70" & ", " & "originator SID" & index
        Form5.TextBox1.Text = "TX>" & Chr(13) & Chr(10) & str_temp _
                              & Chr(13) & Chr(10) & Form5.TextBox1.Text
        Current_Message = &H70
        Current_SID = index

    End Sub

    ''' <summary>
    ''' Same lead-in and three-second wait as Button9, followed by a 6-byte frame that ends in
    ''' &amp;H0 and has no model ID.
    ''' </summary>
    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click

        Dim arr(3) As Byte
        '*************************************************************************
        'send G95<wait 2 sec><clear buffer> - return with g<sid><mod resp>
        '**************************************************************************
        Dim str_temp As String
        arr(0) = &H3E
        arr(1) = &H79
        arr(2) = index
        arr(3) = &H40
        SerialPort1.Write(arr, 0, 4)
        Dim Time1 As New DateTime
        Dim time2 As New DateTime
        Dim timespan As TimeSpan
        Time1 = Now
        Do
            time2 = Now
            timespan = time2 - Time1
        Loop Until timespan.Seconds >= 3
        '**************************************************************************
        Dim dev_id(3) As Byte

        Dim dev_priority As Byte
        Dim rHandler As New ResourceHandler

        dev_id(0) = Form1.Device_ID(index, 0)
        dev_id(1) = Form1.Device_ID(index, 1)
        dev_id(2) = Form1.Device_ID(index, 2)
        dev_priority = Form1.Device_Priority(index)
        ' Layout: command byte, three device-ID bytes, priority, and a last byte of &H0. Button15
        ' sends the same frame with &H1 as the last byte.
        Dim tx_buffer() As Byte = {&H50, dev_id(0), dev_id(1), dev_id(2), dev_priority, &H0}
        If dev_id(0) = 0 And dev_id(1) = 0 And dev_id(2) = 0 Then
            MsgBox(rHandler.GetTranslatedString("NoDeviceAvailable"), MsgBoxStyle.OkOnly, rHandler.GetTranslatedString("Error_"))
            Exit Sub
        End If

        Form5.TextBox1.Text = CType(sender, Button).Text & Chr(13) & Chr(10) & NormalMessageBarrier & Chr(13) & Chr(10) & Form5.TextBox1.Text
        SerialPort1.Write(tx_buffer, 0, 6)
        str_temp = "0x50" & ", " & "originator SID" & index
        Form5.TextBox1.Text = "TX>" & Chr(13) & Chr(10) & str_temp _
                              & Chr(13) & Chr(10) & Form5.TextBox1.Text
        Current_Message = &H50
        Current_SID = index

    End Sub

    ''' <summary>
    ''' Same lead-in and wait, then a 5-byte frame of command byte, device ID and priority only.
    ''' </summary>
    Private Sub Button11_Click(sender As Object, e As EventArgs) Handles Button11.Click

        Dim arr(3) As Byte
        '*************************************************************************
        'send G95<wait 2 sec><clear buffer> - return with g<sid><mod resp>
        '**************************************************************************
        Dim str_temp As String
        arr(0) = &H3E
        arr(1) = &H79
        arr(2) = index
        arr(3) = &H40
        SerialPort1.Write(arr, 0, 4)
        Dim Time1 As New DateTime
        Dim time2 As New DateTime
        Dim timespan As TimeSpan
        Time1 = Now
        Do
            time2 = Now
            timespan = time2 - Time1
        Loop Until timespan.Seconds >= 3
        '**************************************************************************
        Dim dev_id(3) As Byte

        Dim dev_priority As Byte
        Dim rHandler As New ResourceHandler

        dev_id(0) = Form1.Device_ID(index, 0)
        dev_id(1) = Form1.Device_ID(index, 1)
        dev_id(2) = Form1.Device_ID(index, 2)
        dev_priority = Form1.Device_Priority(index)
        Dim tx_buffer() As Byte = {&H51, dev_id(0), dev_id(1), dev_id(2), dev_priority}
        If dev_id(0) = 0 And dev_id(1) = 0 And dev_id(2) = 0 Then
            MsgBox(rHandler.GetTranslatedString("NoDeviceAvailable"), MsgBoxStyle.OkOnly, rHandler.GetTranslatedString("Error_"))
            Exit Sub
        End If
        Form5.TextBox1.Text = CType(sender, Button).Text & Chr(13) & Chr(10) & NormalMessageBarrier & Chr(13) & Chr(10) & Form5.TextBox1.Text
        SerialPort1.Write(tx_buffer, 0, 5)
        str_temp = "0x51" & ", " & "originator SID" & index
        Form5.TextBox1.Text = "TX>" & Chr(13) & Chr(10) & str_temp _
                              & Chr(13) & Chr(10) & Form5.TextBox1.Text
        Current_Message = &H51
        Current_SID = index

    End Sub

    ''' <summary>
    ''' Sends the lead-in, waits about three seconds, then sends a 7-byte frame that carries the
    ''' caller's flags byte. The log header is "Simulate Fault" rather than a button name, because
    ''' callers are not buttons on this form.
    ''' </summary>
    Public Sub SendFaultCommand(ByVal flags As Byte)

        Dim arr(3) As Byte
        '*************************************************************************
        'send G95<wait 2 sec><clear buffer> - return with g<sid><mod resp>
        '**************************************************************************
        Dim str_temp As String
        arr(0) = &H3E
        arr(1) = &H79
        arr(2) = index
        arr(3) = &H40
        SerialPort1.Write(arr, 0, 4)
        Dim Time1 As New DateTime
        Dim time2 As New DateTime
        Dim timespan As TimeSpan
        Time1 = Now
        Do
            time2 = Now
            timespan = time2 - Time1
        Loop Until timespan.Seconds >= 3
        '**************************************************************************
        Dim dev_id(3) As Byte

        Dim mod_id(2) As Byte
        Dim rHandler As New ResourceHandler

        dev_id(0) = Form1.Device_ID(index, 0)
        dev_id(1) = Form1.Device_ID(index, 1)
        dev_id(2) = Form1.Device_ID(index, 2)

        mod_id(0) = Form1.Mod_ID(index, 0)
        mod_id(1) = Form1.Mod_ID(index, 1)
        ' Layout: command byte, three device-ID bytes, two model-ID bytes, then the caller's
        ' flags.
        Dim tx_buffer() As Byte = {&H71, dev_id(0), dev_id(1), dev_id(2), mod_id(0), mod_id(1), flags}
        If dev_id(0) = 0 And dev_id(1) = 0 And dev_id(2) = 0 Then
            MsgBox(rHandler.GetTranslatedString("NoDeviceAvailable"), MsgBoxStyle.OkOnly, rHandler.GetTranslatedString("Error_"))
            Exit Sub
        End If
        Form5.TextBox1.Text = "Simulate Fault" & Chr(13) & Chr(10) & NormalMessageBarrier & Chr(13) & Chr(10) & Form5.TextBox1.Text
        SerialPort1.Write(tx_buffer, 0, 7)
        str_temp = "0x71" & ", " & "originator SID" & index
        Form5.TextBox1.Text = "TX>" & Chr(13) & Chr(10) & str_temp _
                              & Chr(13) & Chr(10) & Form5.TextBox1.Text
        Current_Message = &H71
        Current_SID = index
    End Sub
    '***************************************************************************************************************************
    ' This routine sends a SIMULATES a fault details command to the node.
    '***************************************************************************************************************************
    Public Sub SendFaultDetailsCommand(ByVal flags As UInt16)

        ' Like SendFaultCommand, but it takes 16 bits of flags and sends them as two bytes. During
        ' the wait it shows a countdown on Form7.
        Dim arr(3) As Byte
        '*************************************************************************
        'send G95<wait 2 sec><clear buffer> - return with g<sid><mod resp>
        '**************************************************************************
        Dim str_temp As String
        arr(0) = &H3E
        arr(1) = &H79
        arr(2) = index
        arr(3) = &H40
        SerialPort1.Write(arr, 0, 4)
        ' The countdown label shows 3, 2, 1 as whole seconds pass. DoEvents lets the label
        ' repaint, but it also lets other events on this form run during the wait.
        Form7.Label1.Visible = True
        Dim Time1 As New DateTime
        Dim time2 As New DateTime
        Dim timespan As TimeSpan
        Time1 = Now
        Dim second As Integer
        Do
            time2 = Now
            timespan = time2 - Time1
            second = timespan.Seconds
            Form7.Label1.Text = 3 - second
            Application.DoEvents()
        Loop Until second >= 3
        Form7.Label1.Visible = False
        '**************************************************************************
        Dim dev_id(3) As Byte

        Dim mod_id(2) As Byte
        Dim rHandler As New ResourceHandler

        dev_id(0) = Form1.Device_ID(index, 0)
        dev_id(1) = Form1.Device_ID(index, 1)
        dev_id(2) = Form1.Device_ID(index, 2)

        mod_id(0) = Form1.Mod_ID(index, 0)
        mod_id(1) = Form1.Mod_ID(index, 1)
        ' The 16-bit flags are split low byte first. For example, &H0102 sends &H02 and then &H01
        ' as the last two frame bytes.
        Dim low_flag As Byte = flags And &HFF
        Dim high_flag As Byte = (flags >> 8) And &HFF
        Dim tx_buffer() As Byte = {&H73, dev_id(0), dev_id(1), dev_id(2), mod_id(0), mod_id(1), low_flag, high_flag}
        If dev_id(0) = 0 And dev_id(1) = 0 And dev_id(2) = 0 Then
            MsgBox(rHandler.GetTranslatedString("NoDeviceAvailable"), MsgBoxStyle.OkOnly, rHandler.GetTranslatedString("Error_"))
            Exit Sub
        End If
        Form5.TextBox1.Text = "Simulate Fault Details" & Chr(13) & Chr(10) & NormalMessageBarrier & Chr(13) & Chr(10) & Form5.TextBox1.Text
        SerialPort1.Write(tx_buffer, 0, 8)
        str_temp = "0x73" & ", " & "originator SID" & index
        Form5.TextBox1.Text = "TX>" & Chr(13) & Chr(10) & str_temp _
                              & Chr(13) & Chr(10) & Form5.TextBox1.Text
        Current_Message = &H73
        Current_SID = index
    End Sub
    'send Alarm fault command using the Z-wave address to the other node - mainly used by ZIB node.
    Public Sub SendZWaveFaultCommand(ByVal flags As Byte)
        ' Sends a 7-byte frame addressed by the shared ZWave_ID0-2 and ZWave_MD0-1 values rather
        ' than by this node's Device_ID. There is no lead-in, no wait and no device check.
        Dim msg As String
        ' Any error, including a port that is not open, shows the port-selection message instead
        ' of the real error text.
        On Error GoTo ervr

        Dim tx_buffer() As Byte = {&H71, ZWave_ID0, ZWave_ID1, _
                ZWave_ID2, ZWave_MD0, ZWave_MD1, flags}

        Form5.TextBox1.Text = "Simulate Fault" & Chr(13) & Chr(10) & NormalMessageBarrier & Chr(13) & Chr(10) & Form5.TextBox1.Text
        ValidMessageFlag = True
        SerialPort1.Write(tx_buffer, 0, 7)

        Exit Sub
ervr:
        MsgBox("Select the correct port!", , "Communication Error")
        Exit Sub
    End Sub

    ''' <summary>
    ''' Sends the lead-in with target as its fourth byte instead of &amp;H40, waits about 100 ms
    ''' while letting events run, then sends a 9-byte frame addressed by the target's device ID, not
    ''' this node's.
    ''' </summary>
    Public Sub SendNotifySIDCommand(ByVal target As Byte, ByVal flags As Byte)

        Dim arr(3) As Byte
        '*************************************************************************
        'Before sending command to any device in the network send comm byte over
        'the node to start watchdog timer.
        'Send G95<wait 2 sec><clear buffer> - return with g<sid><mod resp>
        '**************************************************************************
        Dim str_temp As String
        arr(0) = &H3E
        arr(1) = &H79
        arr(2) = index
        arr(3) = target
        SerialPort1.Write(arr, 0, 4)
        Dim Time1 As Date = Date.Now
        Dim timespan As TimeSpan
        ' Milliseconds is only the sub-second part of the gap. Starting from zero it reaches 100
        ' after about 100 ms, which ends the loop.
        Do
            timespan = Date.Now.Subtract(Time1)
            Application.DoEvents()
        Loop Until timespan.Milliseconds >= 100

        Dim dev_id(3) As Byte
        ' target indexes Form1.Device_ID directly, so it must be a valid node row. An all-zero ID
        ' shows the untranslated key text and stops before the frame is sent.
        dev_id(0) = Form1.Device_ID(target, 0)
        dev_id(1) = Form1.Device_ID(target, 1)
        dev_id(2) = Form1.Device_ID(target, 2)
        If dev_id(0) = 0 And dev_id(1) = 0 And dev_id(2) = 0 Then
            MsgBox("NoDeviceAvailable")
            Exit Sub
        End If

        ' Layout: command byte, three target device-ID bytes, flags, then four zero bytes, which
        ' make up the 9 bytes written.
        Dim tx_buffer() As Byte = {&H63, dev_id(0), dev_id(1), dev_id(2), flags, 0, 0, 0, 0}

        Form5.TextBox1.Text = "Simulate Notify_SID" & Chr(13) & Chr(10) & NormalMessageBarrier & Chr(13) & Chr(10) & Form5.TextBox1.Text
        SerialPort1.Write(tx_buffer, 0, 9)
        str_temp = "0x63" & ", " & "originator SID" & index
        Form5.TextBox1.Text = "TX>" & Chr(13) & Chr(10) & str_temp & Chr(13) & Chr(10) & Form5.TextBox1.Text

        Current_Message = &H62
        Current_SID = index
    End Sub

    Private Sub Button12_Click(sender As Object, e As EventArgs) Handles Button12.Click
        ' Opens the other form only; the command sending on this form is not involved.
        Form6.Show()
    End Sub

    Private Sub Button13_Click(sender As Object, e As EventArgs) Handles Button13.Click
        Form7.Show()
    End Sub

    ''' <summary>
    ''' Same lead-in and three-second wait, then a 6-byte frame of command byte, device ID, priority
    ''' and a trailing 0.
    ''' </summary>
    Private Sub Button14_Click(sender As Object, e As EventArgs) Handles Button14.Click
        Dim arr(3) As Byte
        '*************************************************************************
        'send G95<wait 2 sec><clear buffer> - return with g<sid><mod resp>
        '**************************************************************************
        Dim str_temp As String
        arr(0) = &H3E
        arr(1) = &H79
        arr(2) = index
        arr(3) = &H40
        SerialPort1.Write(arr, 0, 4)
        Dim Time1 As DateTime = Now
        Dim time2 As DateTime
        Dim timespan As TimeSpan
        Do
            time2 = Now
            timespan = time2 - Time1
        Loop Until timespan.Seconds >= 3

        Dim dev_id(3) As Byte

        Dim dev_priority As Byte
        Dim rHandler As New ResourceHandler

        dev_id(0) = Form1.Device_ID(index, 0)
        dev_id(1) = Form1.Device_ID(index, 1)
        dev_id(2) = Form1.Device_ID(index, 2)
        dev_priority = Form1.Device_Priority(index)
        ' The device-ID check below still comes after the lead-in and wait, as in the other
        ' simulate handlers.
        Dim tx_buffer() As Byte = {&H61, dev_id(0), dev_id(1), dev_id(2), dev_priority, 0}
        If dev_id(0) = 0 And dev_id(1) = 0 And dev_id(2) = 0 Then
            MsgBox(rHandler.GetTranslatedString("NoDeviceAvailable"), MsgBoxStyle.OkOnly, rHandler.GetTranslatedString("Error_"))
            Exit Sub
        End If
        Form5.TextBox1.Text = CType(sender, Button).Text & Chr(13) & Chr(10) & NormalMessageBarrier & Chr(13) & Chr(10) & Form5.TextBox1.Text
        SerialPort1.Write(tx_buffer, 0, 6)
        str_temp = "0x60" & ", " & "originator SID" & index
        Form5.TextBox1.Text = "TX>" & Chr(13) & Chr(10) & str_temp _
                              & Chr(13) & Chr(10) & Form5.TextBox1.Text
        Current_Message = &H60
        Current_SID = index
    End Sub

    ''' <summary>
    ''' Same as Button10 except that the last byte is &amp;H1.
    ''' </summary>
    Private Sub Button15_Click(sender As Object, e As EventArgs) Handles Button15.Click
        Dim arr(3) As Byte
        '*************************************************************************
        'send G95<wait 2 sec><clear buffer> - return with g<sid><mod resp>
        '**************************************************************************
        Dim str_temp As String
        arr(0) = &H3E
        arr(1) = &H79
        arr(2) = index
        arr(3) = &H40
        SerialPort1.Write(arr, 0, 4)
        Dim Time1 As DateTime = Now
        Dim time2 As DateTime
        Dim timespan As TimeSpan
        Do
            time2 = Now
            timespan = time2 - Time1
        Loop Until timespan.Seconds >= 3

        Dim dev_id(3) As Byte

        Dim dev_priority As Byte
        Dim rHandler As New ResourceHandler

        dev_id(0) = Form1.Device_ID(index, 0)
        dev_id(1) = Form1.Device_ID(index, 1)
        dev_id(2) = Form1.Device_ID(index, 2)
        dev_priority = Form1.Device_Priority(index)
        Dim tx_buffer() As Byte = {&H50, dev_id(0), dev_id(1), dev_id(2), dev_priority, &H1}
        If dev_id(0) = 0 And dev_id(1) = 0 And dev_id(2) = 0 Then
            MsgBox(rHandler.GetTranslatedString("NoDeviceAvailable"), MsgBoxStyle.OkOnly, rHandler.GetTranslatedString("Error_"))
            Exit Sub
        End If
        Form5.TextBox1.Text = CType(sender, Button).Text & Chr(13) & Chr(10) & NormalMessageBarrier & Chr(13) & Chr(10) & Form5.TextBox1.Text
        SerialPort1.Write(tx_buffer, 0, 6)
        str_temp = "0x50" & ", " & "originator SID" & index
        Form5.TextBox1.Text = "TX>" & Chr(13) & Chr(10) & str_temp _
                              & Chr(13) & Chr(10) & Form5.TextBox1.Text
        Current_Message = &H50
        Current_SID = index
    End Sub

    Private Sub Button16_Click(sender As Object, e As EventArgs) Handles Button16.Click
        Form9.Show()
    End Sub

    ''' <summary>
    ''' Draws a one-pixel orange border. The top edge is drawn in two pieces at y = 7, from 0 to 6
    ''' and from 105 to the right edge, leaving a gap where the group box caption sits. Each
    ''' painter's second x value matches its own caption width.
    ''' </summary>
    Private Sub IDgroupBox_Paint(sender As Object, e As PaintEventArgs)

        Dim g As Graphics = e.Graphics
        Dim myPen As New Pen(Color.Orange, 1)
        Dim box As Rectangle = CType(sender, Control).ClientRectangle
        g.DrawLine(myPen, 0, 7, 0, box.Height - 1)
        g.DrawLine(myPen, 0, 7, 6, 7)
        g.DrawLine(myPen, 105, 7, box.Width - 1, 7)
        g.DrawLine(myPen, box.Width - 1, 7, box.Width - 1, _
            box.Height - 1)
        g.DrawLine(myPen, box.Width - 1, box.Height - 1, 0, box.Height - 1)
        myPen.Dispose()

    End Sub

    Private Sub StatusGroupBox_Paint(sender As Object, e As PaintEventArgs)

        Dim g As Graphics = e.Graphics
        Dim myPen As New Pen(Color.Orange, 1)
        Dim box As Rectangle = CType(sender, Control).ClientRectangle
        g.DrawLine(myPen, 0, 7, 0, box.Height - 1)
        g.DrawLine(myPen, 0, 7, 6, 7)
        g.DrawLine(myPen, 106, 7, box.Width - 1, 7)
        g.DrawLine(myPen, box.Width - 1, 7, box.Width - 1, _
            box.Height - 1)
        g.DrawLine(myPen, box.Width - 1, box.Height - 1, 0, box.Height - 1)
        myPen.Dispose()

    End Sub
    Private Sub FaultgroupBox_Paint(sender As Object, e As PaintEventArgs)

        Dim g As Graphics = e.Graphics
        Dim myPen As New Pen(Color.Orange, 1)
        Dim box As Rectangle = CType(sender, Control).ClientRectangle
        g.DrawLine(myPen, 0, 7, 0, box.Height - 1)
        g.DrawLine(myPen, 0, 7, 6, 7)
        g.DrawLine(myPen, 97, 7, box.Width - 1, 7)
        g.DrawLine(myPen, box.Width - 1, 7, box.Width - 1, _
            box.Height - 1)
        g.DrawLine(myPen, box.Width - 1, box.Height - 1, 0, box.Height - 1)
        myPen.Dispose()

    End Sub
    Private Sub FaultEventsgroupBox_Paint(sender As Object, e As PaintEventArgs)

        Dim g As Graphics = e.Graphics
        Dim myPen As New Pen(Color.Orange, 1)
        Dim box As Rectangle = CType(sender, Control).ClientRectangle
        g.DrawLine(myPen, 0, 7, 0, box.Height - 1)
        g.DrawLine(myPen, 0, 7, 6, 7)
        g.DrawLine(myPen, 145, 7, box.Width - 1, 7)
        g.DrawLine(myPen, box.Width - 1, 7, box.Width - 1, _
            box.Height - 1)
        g.DrawLine(myPen, box.Width - 1, box.Height - 1, 0, box.Height - 1)
        myPen.Dispose()

    End Sub

    Private Sub BatterygroupBox_Paint(sender As Object, e As PaintEventArgs)

        Dim g As Graphics = e.Graphics
        Dim myPen As New Pen(Color.Orange, 1)
        Dim box As Rectangle = CType(sender, Control).ClientRectangle
        g.DrawLine(myPen, 0, 7, 0, box.Height - 1)
        g.DrawLine(myPen, 0, 7, 6, 7)
        g.DrawLine(myPen, 110, 7, box.Width - 1, 7)
        g.DrawLine(myPen, box.Width - 1, 7, box.Width - 1, _
            box.Height - 1)
        g.DrawLine(myPen, box.Width - 1, box.Height - 1, 0, box.Height - 1)
        myPen.Dispose()

    End Sub
    '************************************************************
    ' below codes need to be here over here
    '*******************************************************************
    Private Sub LocationgroupBox_Paint(sender As Object, e As PaintEventArgs)

        Dim g As Graphics = e.Graphics
        Dim myPen As New Pen(Color.Orange, 1)
        Dim box As Rectangle = CType(sender, Control).ClientRectangle
        ' The location and test boxes have no caption gap, so the border is a full rectangle
        ' starting at y = 0.
        g.DrawLine(myPen, 0, 0, 0, box.Height - 1)
        g.DrawLine(myPen, 0, 0, box.Width - 1, 0)
        g.DrawLine(myPen, box.Width - 1, 0, box.Width - 1, box.Height - 1)
        g.DrawLine(myPen, box.Width - 1, box.Height - 1, 0, box.Height - 1)
        myPen.Dispose()

    End Sub
    ''' <summary>
    ''' Draws a 3-pixel orange line just left of SIDTextBox, directly on LocationGroupBox through
    ''' CreateGraphics. This drawing is not kept, so it lasts only until that group box repaints.
    ''' </summary>
    Private Sub SIDTextBox_Paint()

        Dim myPen As New Pen(Color.Orange, 3)
        Dim g As Graphics = LocationGroupBox.CreateGraphics
        g.DrawLine(myPen, SIDTextBox.Location.X - 1, SIDTextBox.Location.Y - 1, SIDTextBox.Location.X - 1, SIDTextBox.Location.Y + SIDTextBox.Height)
        myPen.Dispose()
        g.Dispose()
    End Sub
    Private Sub TestgroupBox_Paint(sender As Object, e As PaintEventArgs)

        Dim g As Graphics = e.Graphics
        Dim myPen As New Pen(Color.Orange, 1)
        Dim box As Rectangle = CType(sender, Control).ClientRectangle
        g.DrawLine(myPen, 0, 0, 0, box.Height - 1)
        g.DrawLine(myPen, 0, 0, box.Width - 1, 0)
        g.DrawLine(myPen, box.Width - 1, 0, box.Width - 1, box.Height - 1)
        g.DrawLine(myPen, box.Width - 1, box.Height - 1, 0, box.Height - 1)

        myPen.Dispose()
        ' It is redrawn each time the test group box paints, which is the only call shown for it.
        SIDTextBox_Paint()

    End Sub
    Private Sub LocationTextBox_TextChanged(sender As Object, e As EventArgs) Handles LocationTextBox.TextChanged
        ' Every keystroke writes the text straight into Form1's per-node array, so there is no
        ' separate save step.
        Form1.NodeLocation(index) = LocationTextBox.Text
    End Sub

    Private Sub CommentsTextBox_TextChanged(sender As Object, e As EventArgs) Handles CommentsTextBox.TextChanged
        Form1.NodeComments(index) = CommentsTextBox.Text
    End Sub

    ''' <summary>
    ''' Sends the text test command once, without the count suffix, and reports any exception in a
    ''' message box.
    ''' </summary>
    Private Sub TestButton_Click(sender As Object, e As EventArgs) Handles TestButton.Click
        '****************************************************************************************************************************************
        ' test to make sure the  node is online and it responded to the test command.
        '****************************************************************************************************************************************
        Try
            Form1.SetMonitorTargetSID(index)
            Form5.TextBox1.Text = "Testing node" & index.ToString & vbCrLf & NormalMessageBarrier & Chr(13) & Chr(10) & Form5.TextBox1.Text
            Dim msg As String
            ' Uses the same two-digit hex SID rule. For example, index 7 gives ">T 07".
            If index < 16 Then
                msg = ">T 0" & Hex(index)
            Else
                msg = ">T " & Hex(index)
            End If
            SerialPort1.Write(msg)
            Current_Message = &H70
            Current_SID = index
            display_message_box()
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the N text command for this node. The tooltip showing Form1.NodeMap is set by
    ''' Timer1_Tick.
    ''' </summary>
    Private Sub RequestMapButton_Click(sender As Object, e As EventArgs) Handles RequestMapButton.Click

        Try
            Form1.SetMonitorTargetSID(index)
            Form5.TextBox1.Text = "Request Remote SID Map" & vbCrLf & NormalMessageBarrier & Chr(13) & Chr(10) & Form5.TextBox1.Text
            Dim msg As String
            If index < 16 Then
                msg = ">N 0" & Hex(index)
            Else
                msg = ">N " & Hex(index)
            End If
            SerialPort1.Write(msg)

            msg = "0xD3 0x11"
            Form5.TextBox1.Text = "TX>" & Chr(13) & Chr(10) & msg _
                                  & Chr(13) & Chr(10) & Form5.TextBox1.Text
            Current_Message = &HE4
            Current_SID = index
            display_message_box()
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Sends the lead-in, waits about one second while letting events run, clears this node from
    ''' the mesh map, sends the 10-byte map frame, and writes a history line. Any exception shows a
    ''' single error message.
    ''' </summary>
    Private Sub RemoveButton_Click(sender As Object, e As EventArgs) Handles RemoveButton.Click
        '***************************************************************************************************************************
        ' do dt again to get the final result      performance issue and restart the node.
        '***************************************************************************************************************************
        Try
            ' stop the scanning
            Dim arr(3) As Byte
            arr(0) = &H3E
            arr(1) = &H79
            arr(2) = index
            arr(3) = &H40
            ' The lead-in comes first, and the map frame is sent only after the wait has ended.
            SerialPort1.Write(arr, 0, 4)
            Dim Time1 As Date = Date.Now
            Dim timespan As TimeSpan
            Do
                Dim time2 As Date = Date.Now
                timespan = time2.Subtract(Time1)
                Application.DoEvents()
            Loop Until timespan.Seconds >= 1

            Dim str As String
            Dim remove_arr() As Byte = {&HD3, &H4, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF}
            remove_arr(0) = &HD3
            remove_arr(1) = &H4
            str = "0x" & Hex(remove_arr(0)) & " " & "0x0" & Hex(remove_arr(1))
            ' update_map clears this node's bit in Form1.Mesh_Map, and that change remains even if
            ' the write below fails. If update_map's own Catch runs, its message appears and this
            ' method still goes on.
            update_map(NODEUPDATE.REMOVENODE)

            For i As Integer = 0 To 7
                remove_arr(i + 2) = Form1.Map(i)
                If remove_arr(i + 2) < 16 Then
                    str = str & " " & "0x0" & Hex(remove_arr(i + 2))
                Else
                    str = str & " " & "0x" & Hex(remove_arr(i + 2))
                End If
            Next

            Form5.TextBox1.Text = "Remove node" & vbCrLf & NormalMessageBarrier & Chr(13) & Chr(10) & Form5.TextBox1.Text
            SerialPort1.Write(remove_arr, 0, 10)
            Form5.TextBox1.Text = "TX>" & Chr(13) & Chr(10) & str _
                                  & Chr(13) & Chr(10) & Form5.TextBox1.Text
            Current_Message = &HD7
            Current_SID = index
            display_message_box()

            ' The history line records the index, model, location and the word "Removed",
            ' separated by commas.
            logger.WriteHistory(index.ToString & ", " & Form1.Model(index) & ", " & Form1.NodeLocation(index) & ", " & "Removed")

        Catch ex As Exception
            MsgBox("Error trying to remove the node.")

        End Try

    End Sub

    Private Sub NodeCommandsOkButton_Click(sender As Object, e As EventArgs) Handles NodeCommandsOkButton.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Moving the window repaints every group box so that the hand-drawn orange borders are drawn
    ''' again.
    ''' </summary>
    Private Sub Node_Commands_Move(sender As Object, e As EventArgs) Handles Me.Move
        IDGroupBox.Refresh()
        StatusGroupBox.Refresh()
        FaultGroupBox.Refresh()
        FaultEventsGroupBox.Refresh()
        BatteryGroupBox.Refresh()
        LocationGroupBox.Refresh()
        TestGroupBox.Refresh()
    End Sub

    Private Sub BuzzerCheckButton_Click(sender As Object, e As EventArgs) Handles BuzzerCheckButton.Click
        '************************************************************************************************
        'Send buzzer check to the WST-632 only
        '**************************************************************************************************
        Dim msg As String
        Dim dev_id(3) As Byte
        Dim mod_id(2) As Byte
        Dim dev_priority As Byte
        Dim model_str As String
        Dim rHandler As New ResourceHandler

        dev_id(0) = Form1.Device_ID(index, 0)
        dev_id(1) = Form1.Device_ID(index, 1)
        dev_id(2) = Form1.Device_ID(index, 2)
        dev_priority = Form1.Device_Priority(index)
        mod_id(0) = Form1.Mod_ID(index, 0)
        mod_id(1) = Form1.Mod_ID(index, 1)
        model_str = Form1.Model(index)
        '*************************************************************
        ' send buzzer check command to WST-632 smoke
        '************************************************************
        Dim tx_buffer() As Byte = {&HC1, dev_id(0), dev_id(1), dev_id(2), dev_priority, mod_id(0), mod_id(1), &H4}
        ' The frame is built above before any checks. Layout: command byte, three device-ID bytes,
        ' priority, two model-ID bytes, and &H4, for 8 bytes in all.
        Try
            ' An empty device slot is reported before the model check, so a missing device shows
            ' NoDeviceAvailable even when its model would also be refused.
            If dev_id(0) = 0 And dev_id(1) = 0 And dev_id(2) = 0 Then
                MsgBox(rHandler.GetTranslatedString("NoDeviceAvailable"), MsgBoxStyle.OkOnly, rHandler.GetTranslatedString("Error_"))
                Exit Sub
            End If
            ' Only the one model string tested here gets the frame. Every other model shows
            ' CommandNA, and nothing is sent.
            If model_str <> "WST-632" Then
                MsgBox(rHandler.GetTranslatedString("CommandNA"), MsgBoxStyle.OkOnly, rHandler.GetTranslatedString("Error_"))
                Exit Sub
            End If

            Form1.SetMonitorTargetSID(index)
            Form5.TextBox1.Text = CType(sender, Button).Text & Chr(13) & Chr(10) & NormalMessageBarrier & Chr(13) & Chr(10) & Form5.TextBox1.Text
            SerialPort1.Write(tx_buffer, 0, 8)
            msg = "0xC1, Target Device ID, Priority, Target Model, 0x04"
            Form5.TextBox1.Text = "TX>" & Chr(13) & Chr(10) & msg _
                                  & Chr(13) & Chr(10) & Form5.TextBox1.Text
            Current_Message = &HC1
            Current_SID = index
            display_message_box()
        Catch ex As Exception
            MsgBox(ex.ToString)

        End Try
    End Sub

    Public Class usercontrol

    End Class

End Class
