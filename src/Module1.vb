' Holds the shared state for a serial-port program that exchanges requests and replies with
' networked devices, plus the helpers that use that state. The port, buffers, fault-text tables,
' counters and file paths are module fields that forms and other code read and write directly.
' initialise_faults must run before the per-device fault tables or the model list are used,
' because both start out empty. display_message_box sets up Form4 for the request in
' Current_Message, and update_display_message_box later rewrites Form4's text as confirmations and
' replies arrive, setting message_end when the exchange is over. Other routines keep a network
' registry file, build a bit-serial checksum in crc, and write and load history and debug logs
' through the nested logger class.
Imports System.IO
Imports System.IO.Ports


Module Module1
    ''' <summary>
    ''' Declared WithEvents so that handlers elsewhere can attach with Handles; GetValue treats both
    ''' Nothing and a closed port as no connection.
    ''' </summary>
    Public WithEvents SerialPort1 As SerialPort
    Public RequestAbort As Boolean
    Public status_message As String

    Public Network_Detect_Time As Integer
    ''' <summary>
    ''' CRCByte updates this running checksum in place and nothing here resets it, so each call
    ''' continues from the value left by earlier calls. A new checksum must begin by assigning its
    ''' starting value.
    ''' </summary>
    Public crc As UInt16
    ''' <summary>
    ''' Each member is a distinct power of two, so several faults fit in one value combined with Or
    ''' and tested with And; for example, Faulty Or OnBase is 6, and 6 And OnBase is nonzero.
    ''' </summary>
    Public Enum SmokeFaults As Integer

        Calibrated = 1
        Faulty = 2
        OnBase = 4
        SDBatteryFault = 8
        ACFailed = 16
        RMBatteryFailed = 32
        BuzzerFailed = 64

    End Enum

    Public network_directory As String = "c:\WiSfe2 Networks"
    ''' <summary>
    ''' Built during module start-up from network_directory, so that field must stay declared above
    ''' this one for the value to be set when this line runs.
    ''' </summary>
    Public network_registry_file As String = network_directory & "\\Network_Registry.lst"
    Public networkhistory_directory As String = "c:\WiSfe2 Networks\History"
    Public networkbackup_directory As String = "c:\WiSfe2 Networks\Backups"
    ''' <summary>
    ''' Model and Count are parallel arrays that initialise_faults fills: Count(k) belongs to
    ''' Model(k), and both are Nothing until that routine runs.
    ''' </summary>
    Public CurrentNetworkNodes As Devices
    Public SF As SmokeFaults
    Public DT As Device_Type


    ''' <summary>
    ''' logger.create clears this at its start, so it stays empty if that create fails before the
    ''' .hst file exists; WriteHistory and both readers do nothing while it is empty.
    ''' </summary>
    Private eventhistoryfile As String = ""

    Public networkhistoryfile As String = ""
    Public lastnetworkhistoryfile As String = "c:\WiSfe2 Networks\History\lastnetworkhistory.pdf"

    ''' <summary>
    ''' Unlike the other two history paths, logger.create does not clear this first, so after a
    ''' failed create it can still hold an earlier network's name.
    ''' </summary>
    Public txtnetworkhistoryfile As String = ""
    Public PdfPrinterName As String = "Microsoft Print to PDF"

    Public PrinterBusy As Boolean = False

    Public LearnIn_Flag As Boolean = False

    ''' <summary>
    ''' Declared with upper bound 100, so it holds 101 bytes, indexes 0 to 100.
    ''' </summary>
    Public Serial_buffer(100) As Byte
    Public Serial_buffer_count As Integer = 0

    Public ZWave_ID0 As Byte = &H11
    Public ZWave_ID1 As Byte = &H22
    Public ZWave_ID2 As Byte = &H33

    Public ZWave_MD0 As Byte = &H11
    Public ZWave_MD1 As Byte = &H3
    Public ZWave_PR As Byte = &H81
    Public Number_Of_Nodes As Integer = 0
    ''' <summary>
    ''' One Faults entry per Device_Type value, indexed by the enum (SMOKE is 0 through LFS at 7);
    ''' the arrays inside each entry stay Nothing until initialise_faults assigns them.
    ''' </summary>
    Public status(8) As Faults

    ''' <summary>
    ''' Four parallel arrays in which position k of Name, Pass, Fail and Spaces describes the same
    ''' status item, so any edit must keep all four the same length and order. Slots named NA carry
    ''' empty Pass and Fail texts.
    ''' </summary>
    Public Structure Faults
        Public Name() As String
        Public Pass() As String
        Public Fail() As String
        Public Spaces() As Integer
    End Structure

    Public Structure Devices
        Public Model() As String
        Public Count() As Integer

    End Structure

    ''' <summary>
    ''' Members number from 0 in the order listed and serve directly as indexes into status, so
    ''' reordering them changes which table each device type gets.
    ''' </summary>
    Enum Device_Type
        SMOKE
        ACSMOKE
        HEAT
        ACHEAT
        CO
        WETA
        SVP
        LFS

    End Enum

    Public CONFIGURATIONPAGE_SIZE As Integer = 1024

    Public App_Flag As Boolean = True
    Public Comms_Flag As Boolean = False
    Public NormalMessageBarrier As String = "======================================="
    Public SniffedMessageBarrier As String = "**********************************************************"
    Public node_timeout As Integer = 185
    Public status_timeout As Integer = 30           'seconds a node event stays on its panel
    ''' <summary>
    ''' There is no As clause, so this field is typed Object and holds a boxed Boolean.
    ''' </summary>
    Public Update_Received_Messages = True
    Public RSSI_STEP As Integer = 30
    Public current_tooltipbox_index As Integer = -1

    Public Current_Message As Byte = 0
    Public Current_SID As Byte = 0
    Public External_Hacking As Boolean = False
    Public RemoteNetworkIndex As Integer = 1
    Public Network_Join_Flag As Boolean = False
    Public message_end As Boolean = False
    Public message_success As Boolean = False
    Public Enum NODEUPDATE As Byte
        REMOVENODE
        CHECKNODES
        REMOVEMISSING
    End Enum
    ''' <summary>
    ''' update_display_message_box uses this value to choose which reply it reports, and each of the
    ''' ten members has its own Case there.
    ''' </summary>
    Public Enum Message_Respone As Integer
        CONFIRM
        STATUS
        ID
        FAULTS
        BATTERY
        SIDMAP
        MISSING
        EEPROM
        DIAGNOSTIC
        BUZZERCHECK
    End Enum

    ''' <summary>
    ''' CRCBit0 and CRCBit1 use this as the generator. It is XORed into crc after a shift whenever
    ''' crc's old top bit differs from the data bit being fed in.
    ''' </summary>
    Dim POLY As UInt16 = &H8005
    Dim POLYBITS As UInt16 = 16

    Public wf As Single
    Public hf As Single

    Public TESTING As Boolean = False
    Public CAL_TEST As Boolean = False
    Public ValidMessageFlag As Boolean = False
    Public Chirp_Count As Integer = 0

    ''' <summary>
    ''' Gives the number of node status frames ("chirps") received since the previous call and
    ''' starts counting again; -1 while the port is closed.
    ''' </summary>
    Public Sub GetValue(ByRef value As Integer)
        ' OrElse skips the IsOpen test when there is no port object, so a missing port does not
        ' throw.
        If SerialPort1 Is Nothing OrElse Not SerialPort1.IsOpen Then
            value = -1
        Else
            value = Chirp_Count
        End If
        ' The count is reset even when the port is closed, so chirps counted while it was closed
        ' are dropped and not reported on the next call.
        Chirp_Count = 0
    End Sub


    'Initialise Faults for diffrent devices
    Public Sub initialise_faults()

        ' Slot k can name different items for different device types (slot 4 is ChamberStatus for
        ' SMOKE but ThermistorStatus for HEAT), so readers of these tables must pick the row by
        ' Device_Type before reading a slot.
        status(Device_Type.SMOKE).Name = {"ADCStatus", "TemperatureDiode", "SDBatteryLevel", "BatteryImpedance", "ChamberStatus", "CalibrationStatus", "RMStatus", "RMBatteryLevel", "NA", "SPIBufferStatus", "EEPROMStatus", "EEPROMBufferStatus", "ThermoptekStatus", "NA", "NA", "NA"}
        status(Device_Type.SMOKE).Pass = {"Ok", "Ok", "Ok", "Ok", "Ok", "Ok", "Ok", "Ok", "", "Ok", "Ok", "Ok", "Ok", "", "", ""}
        status(Device_Type.SMOKE).Fail = {"Failed", "Failed", "LOW", "High", "Degraded", "Corrupted", "Failed", "LOW", "", "Overflow", "Failed", "Overflow", "Failed", "", "", ""}
        status(Device_Type.SMOKE).Spaces = {2, 1, 1, 1, 2, 1, 2, 1, 2, 2, 2, 1, 1, 2, 2, 2}

        status(Device_Type.ACSMOKE).Name = {"ADCStatus", "TemperatureDiode", "SDBatteryLevel", "BatteryImpedance", "ChamberStatus", "CalibrationStatus", "RMStatus", "RMBatteryLevel", "NA", "SPIBufferStatus", "EEPROMStatus", "EEPROMBufferStatus", "ThermoptekStatus", "InterlinkInterferenceStatus", "SounderStatus", "FuseStatus"}
        status(Device_Type.ACSMOKE).Pass = {"Ok", "Ok", "Ok", "Ok", "Ok", "Ok", "Ok", "Ok", "", "Ok", "Ok", "Ok", "Ok", "Ok", "Ok", "Ok"}
        status(Device_Type.ACSMOKE).Fail = {"Failed", "Failed", "LOW", "High", "Degraded", "Corrupted", "Failed", "LOW", "", "Overflow", "Failed", "Overflow", "Failed", "Failed", "Failed", "Failed"}
        status(Device_Type.ACSMOKE).Spaces = {1, 1, 1, 1, 1, 1, 1, 1, 2, 1, 1, 1, 1, 1, 1, 1}

        status(Device_Type.HEAT).Name = {"ADCStatus", "NA", "SDBatteryLevel", "BatteryImpedance", "ThermistorStatus", "CalibrationStatus", "RMStatus", "RMBatteryLevel", "NA", "SPIBufferStatus", "EEPROMStatus", "EEPROMBufferStatus", "NA", "NA", "NA", "NA"}
        status(Device_Type.HEAT).Pass = {"Ok", "", "Ok", "Ok", "Ok", "Ok", "Ok", "Ok", "", "Ok", "Ok", "Ok", "", "", "", ""}
        status(Device_Type.HEAT).Fail = {"Failed", "", "LOW", "High", "Degraded", "Corrupted", "Failed", "LOW", "", "Overflow", "Failed", "Overflow", "", "", "", ""}
        status(Device_Type.HEAT).Spaces = {2, 1, 1, 1, 1, 1, 2, 1, 2, 2, 2, 1, 1, 2, 2, 2}

        status(Device_Type.ACHEAT).Name = {"ADCStatus", "NA", "SDBatteryLevel", "BatteryImpedance", "ThermistorStatus", "CalibrationStatus", "RMStatus", "RMBatteryLevel", "NA", "SPIBufferStatus", "EEPROMStatus", "EEPROMBufferStatus", "NA", "InterlinkInterferenceStatus", "SounderStatus", "FuseStatus"}
        status(Device_Type.ACHEAT).Pass = {"Ok", "", "Ok", "Ok", "Ok", "Ok", "Ok", "Ok", "", "Ok", "Ok", "Ok", "", "Ok", "Ok", "Ok"}
        status(Device_Type.ACHEAT).Fail = {"Failed", "", "LOW", "High", "Degraded", "Corrupted", "Failed", "LOW", "", "Overflow", "Failed", "Overflow", "", "Failed", "Failed", "Failed"}
        status(Device_Type.ACHEAT).Spaces = {2, 1, 1, 1, 1, 1, 2, 1, 2, 2, 2, 1, 1, 2, 2, 2}

        ' For CO, some items pass on "No" and fail on "Yes", and slots shift: SPIBufferStatus sits
        ' at slot 8 here but at slot 9 in the smoke and heat rows.
        status(Device_Type.CO).Name = {"ADCStatus1", "TemperatureDiode1", "SDBatteryLevel", "BatteryImpedance1", "VrefStatus", "CalibrationStatus", "RMStatus", "RMBatteryLevel", "SPIBufferStatus", "EEPROMStatus", "EEPROMBufferStatus", "SensorOpenCirc", "SensorShortCirc", "EOLState", "TempCalState", "BatteryLife"}
        status(Device_Type.CO).Pass = {"Ok", "Ok", "Ok", "Ok", "Ok", "Ok", "Ok", "Ok", "Ok", "Ok", "Ok", "No", "No", "No", "Ok", "Ok"}
        status(Device_Type.CO).Fail = {"Failed", "Failed", "LOW", "High", "LOW", "Corrupted", "Failed", "LOW", "Overflow", "Failed", "Overflow", "Yes", "Yes", "Yes", "Failed", "Ended"}
        status(Device_Type.CO).Spaces = {2, 1, 1, 1, 2, 1, 2, 1, 2, 2, 1, 1, 1, 2, 1, 2}

        status(Device_Type.WETA).Name = {"ADCStatus", "TemperatureSensor", "SDBatteryLevel", "BatteryImpedance", "VrefStatus", "CalibrationStatus", "RMStatus", "RMBatteryLevel", "SPIBufferStatus", "EEPROMStatus", "EEPROMBufferStatus", "NA", "NA", "NA", "NA", "NA"}
        status(Device_Type.WETA).Pass = {"Ok", "Ok", "Ok", "Ok", "Ok", "Ok", "Ok", "Ok", "Ok", "Ok", "Ok", "", "", "", "", ""}
        status(Device_Type.WETA).Fail = {"Failed", "Failed", "LOW", "High", "LOW", "Corrupted", "Failed", "LOW", "Overflow", "Failed", "Overflow", "", "", "", "", ""}
        status(Device_Type.WETA).Spaces = {2, 1, 1, 1, 2, 1, 2, 1, 2, 2, 1, 1, 1, 2, 2, 2}

        ' Names repeat within this row (MissingNeighbour at slots 0 and 8, BatteryStatus at 4 and
        ' 10, PadStatus at 2 and 11), so items must be found by slot, not by name.
        status(Device_Type.SVP).Name = {"MissingNeighbour", "PadDetected", "PadStatus", "RemoteFault", "BatteryStatus", "RadioStatus", "RemoteOffBase", "RemoteBatteryFault", "MissingNeighbour", "ACStatus", "BatteryStatus", "PadStatus", "NA", "NA", "NA", "ACConnected"}
        status(Device_Type.SVP).Pass = {"No", "Yes", "Ok", "No", "Ok", "Ok", "No", "No", "No", "Ok", "Ok", "Ok", "", "", "", "Yes"}
        status(Device_Type.SVP).Fail = {"Yes", "No", "Failed", "Yes", "Failed", "Failed", "Yes", "Yes", "Yes", "Failed", "Failed", "Failed", "", "", "", "No"}
        status(Device_Type.SVP).Spaces = {1, 2, 2, 2, 2, 2, 1, 1, 1, 2, 2, 2, 2, 2, 2, 2}

        status(Device_Type.LFS).Name = {"MissingNeighbour", "NA", "NA", "RemoteFault", "BatteryStatus", "RadioStatus", "RemoteOffBase", "RemoteBatteryFault", "MissingNeighbour", "ACStatus", "BatteryStatus", "NA", "NA", "NA", "NA", "ACConnected"}
        status(Device_Type.LFS).Pass = {"No", "", "", "No", "Ok", "Ok", "No", "No", "No", "Ok", "Ok", "", "", "", "", "Yes"}
        status(Device_Type.LFS).Fail = {"Yes", "", "", "Yes", "Failed", "Failed", "Yes", "Yes", "Yes", "Failed", "Failed", "", "", "", "", "No"}
        status(Device_Type.LFS).Spaces = {1, 2, 2, 2, 2, 2, 1, 1, 1, 2, 2, 2, 2, 2, 2, 2}

        ' The Count array is redimensioned to 0 to 13, giving 14 slots to match the 14 model
        ' names. ReDim without Preserve also zeroes any counts left from a previous call.
        CurrentNetworkNodes.Model = {"WSM-1", "WST-630", "W2-CO-10X", "W2-SVP-630", "W2-LFS-630", "IFG-100", "IFG-200", "WHT-630", "WHM-1", "W2-TSL", "WETA-10X", "ST-630-DE", "Gateway", "WST-632"}
        ReDim CurrentNetworkNodes.Count(13)

    End Sub


    ''' <summary>
    ''' Prepares Form4 for the outgoing request held in Current_Message: the title goes in TextBox1
    ''' and the body in TextBox2. message_end and message_success are cleared first so that
    ''' update_display_message_box can set them for this exchange. Codes 97 and 112 show only
    ''' Button1. All other codes disable Button1, reset and show ProgressBar1, and start
    ''' countdown_timer. ProgressBar1.Maximum is set to 300 here, and the 215 and 228 cases raise it
    ''' afterwards.
    ''' </summary>
    Public Sub display_message_box()
        Dim translated As New ResourceHandler
        message_end = False
        message_success = False
        ' update_display_message_box turns the body red, green or orange-red, so its color is
        ' reset to black for each new request.
        Form4.TextBox2.ForeColor = Color.Black
        Form4.ProgressBar1.Maximum = 300
        Select Case Current_Message

            Case 97 'find faulty alarm

                Form4.TextBox1.Text = translated.GetTranslatedString("LocateFaultyAlarm")
                ' The three leading line breaks leave three empty lines above the text.
                ' update_display_message_box depends on this layout when it rebuilds the body from
                ' TextBox2.Lines.
                Form4.TextBox2.Text = vbCrLf & vbCrLf & vbCrLf & translated.GetTranslatedString("FaultyAlarmsAreBeingLocated") & vbCrLf & translated.GetTranslatedString("FaultyAlarmsMessage")
                ' Centers Button1 across Form4's width; with Form4.Width 400 and Button1.Width
                ' 100, X is 200 - 50 = 150. The / operator gives a Double, which is converted to
                ' Integer for Point.
                Form4.Button1.Location = New Point((Form4.Width / 2) - (Form4.Button1.Width / 2), Form4.Button1.Location.Y)
                Form4.Button1.Visible = True
                Form4.Button2.Visible = False
                Form4.ProgressBar1.Visible = False
                Form4.Label1.Visible = False
                ' Form4 is opened with Show, which does not block, so these three forms are
                ' disabled to keep input on Form4 while the request is pending.
                Form1.Enabled = False
                Node_Commands.Enabled = False
                NetworkSearchForm.Enabled = False
                Form4.Select()
                Form4.Show()

            Case 112 'alarm

                Form4.TextBox1.Text = translated.GetTranslatedString("TestAlarm")
                ' Current_SID is a Byte and is concatenated as its decimal value, so a SID of &H0C
                ' appears as 12.
                Form4.TextBox2.Text = vbCrLf & vbCrLf & vbCrLf & "Alarm#" & Current_SID & Space(1) & translated.GetTranslatedString("IsBeingTested") & vbCrLf & translated.GetTranslatedString("TestAlarmMessage")
                Form4.Button1.Location = New Point((Form4.Width / 2) - (Form4.Button1.Width / 2), Form4.Button1.Location.Y)
                Form4.Button1.Visible = True
                Form4.Button2.Visible = False
                Form4.ProgressBar1.Visible = False
                Form4.Label1.Visible = False
                Form1.Enabled = False
                Node_Commands.Enabled = False
                NetworkSearchForm.Enabled = False
                Form4.Select()
                Form4.Show()

            Case 114 'alarm

                Form4.TextBox1.Text = translated.GetTranslatedString("AlarmFaultDetailsRequest")
                Form4.TextBox2.Text = vbCrLf & vbCrLf & vbCrLf & translated.GetTranslatedString("FaultDetailsOfRemote") & translated.GetTranslatedString("alarm_") & Current_SID & Space(1) & translated.GetTranslatedString("AreBeingRequested") & vbCrLf & translated.GetTranslatedString("WaitingForAlarmResponse")
                Form4.Button1.Location = New Point((Form4.Width / 2) - (Form4.Button1.Width / 2), Form4.Button1.Location.Y)
                Form4.Button1.Visible = True
                ' Button1 stays disabled while a reply is awaited; the 97 and 112 cases leave its
                ' Enabled state as it was.
                Form4.Button1.Enabled = False
                Form4.Button2.Visible = False
                Form4.ProgressBar1.Value = 0
                Form4.ProgressBar1.Visible = True
                Form4.Label1.Visible = True
                Form1.Enabled = False
                Node_Commands.Enabled = False
                NetworkSearchForm.Enabled = False
                Form4.Select()
                Form4.Show()
                ' The countdown timer is started only in the cases that show the progress bar.
                Form4.countdown_timer.Start()
                Form4.countdown_timer.Enabled = True

            Case 193 'alarm

                Form4.TextBox1.Text = translated.GetTranslatedString("BaseAndBuzzerCheck")
                Form4.TextBox2.Text = vbCrLf & vbCrLf & vbCrLf & translated.GetTranslatedString("BaseAndBuzzeOfRemote") & translated.GetTranslatedString("alarm_") & Current_SID & Space(1) & translated.GetTranslatedString("AreBeingRequested") & vbCrLf & translated.GetTranslatedString("WaitingForAlarmResponse")
                Form4.Button1.Location = New Point((Form4.Width / 2) - (Form4.Button1.Width / 2), Form4.Button1.Location.Y)
                Form4.Button1.Visible = True
                Form4.Button1.Enabled = False
                Form4.Button2.Visible = False
                Form4.ProgressBar1.Value = 0
                Form4.ProgressBar1.Visible = True
                Form4.Label1.Visible = True
                Form1.Enabled = False
                Node_Commands.Enabled = False
                NetworkSearchForm.Enabled = False
                Form4.Select()
                Form4.Show()
                Form4.countdown_timer.Start()
                Form4.countdown_timer.Enabled = True

            Case 197 'alarm

                Form4.TextBox1.Text = translated.GetTranslatedString("CheckFaultEventsLog")
                Form4.TextBox2.Text = vbCrLf & vbCrLf & vbCrLf & translated.GetTranslatedString("FaultEventsLogOfRemote") & translated.GetTranslatedString("alarm_") & Current_SID & Space(1) & translated.GetTranslatedString("AreBeingChecked") & vbCrLf & translated.GetTranslatedString("WaitingForAlarmResponse")
                Form4.Button1.Location = New Point((Form4.Width / 2) - (Form4.Button1.Width / 2), Form4.Button1.Location.Y)
                Form4.Button1.Visible = True
                Form4.Button1.Enabled = False
                Form4.Button2.Visible = False
                Form4.ProgressBar1.Value = 0
                Form4.ProgressBar1.Visible = True
                Form4.Label1.Visible = True
                Form1.Enabled = False
                Node_Commands.Enabled = False
                NetworkSearchForm.Enabled = False
                Form4.Select()
                Form4.Show()
                Form4.countdown_timer.Start()
                Form4.countdown_timer.Enabled = True

            Case 199 'alarm

                Form4.TextBox1.Text = translated.GetTranslatedString("AlarmBatteryVoltageRequest")
                Form4.TextBox2.Text = vbCrLf & vbCrLf & vbCrLf & translated.GetTranslatedString("BatteryVoltageOfRemote") & translated.GetTranslatedString("alarm_") & Current_SID & Space(1) & translated.GetTranslatedString("IsBeingRequested") & vbCrLf & translated.GetTranslatedString("WaitingForAlarmResponse")
                Form4.Button1.Location = New Point((Form4.Width / 2) - (Form4.Button1.Width / 2), Form4.Button1.Location.Y)
                Form4.Button1.Visible = True
                Form4.Button1.Enabled = False
                Form4.Button2.Visible = False
                Form4.ProgressBar1.Value = 0
                Form4.ProgressBar1.Visible = True
                Form4.Label1.Visible = True
                Form1.Enabled = False
                Node_Commands.Enabled = False
                NetworkSearchForm.Enabled = False
                Form4.Select()
                Form4.Show()
                Form4.countdown_timer.Start()
                Form4.countdown_timer.Enabled = True

            Case 215

                Form4.TextBox1.Text = translated.GetTranslatedString("NetworkSIDMapUpdateRequest")

                ' &H99 and &HAA each select their own title and body text; any other value is
                ' shown in the body as the SID concerned.
                If Current_SID = &H99 Then
                    Form4.TextBox1.Text = translated.GetTranslatedString("NetworkMissingNodesCheck")
                    Form4.TextBox2.Text = vbCrLf & vbCrLf & vbCrLf & translated.GetTranslatedString("NetworkBeingCheckedForMissingNodes") & vbCrLf & translated.GetTranslatedString("WaitingForMissingNodesReport")

                ElseIf Current_SID = &HAA Then
                    Form4.TextBox1.Text = translated.GetTranslatedString("NetworkReorganise")
                    Form4.TextBox2.Text = vbCrLf & vbCrLf & vbCrLf & translated.GetTranslatedString("NetworkReorganiseMessage") & vbCrLf & translated.GetTranslatedString("WaitingForMessageDeliveryConfirmation")

                Else
                    Form4.TextBox1.Text = translated.GetTranslatedString("NetworkSingleNodeRemoval")
                    Form4.TextBox2.Text = vbCrLf & vbCrLf & vbCrLf & translated.GetTranslatedString("NetworkBeingReorganisedByRemoving") & translated.GetTranslatedString("alarm_") & Current_SID & vbCrLf & translated.GetTranslatedString("WaitingForMessageDeliveryConfirmation")

                End If

                Form4.Button1.Location = New Point((Form4.Width / 2) - (Form4.Button1.Width / 2), Form4.Button1.Location.Y)
                Form4.Button1.Visible = True
                Form4.Button1.Enabled = False
                Form4.Button2.Visible = False
                Form4.ProgressBar1.Value = 0
                ' This overrides the Maximum of 300 set at the top of the method, giving this
                ' request twice the default range.
                Form4.ProgressBar1.Maximum = 600
                Form4.ProgressBar1.Visible = True
                Form4.Label1.Visible = True
                Form1.Enabled = False
                Node_Commands.Enabled = False
                NetworkSearchForm.Enabled = False
                Form4.Select()
                Form4.Show()
                Form4.countdown_timer.Start()
                Form4.countdown_timer.Enabled = True

            Case 217

                Form4.TextBox1.Text = translated.GetTranslatedString("AlarmStatusRequest")
                Form4.TextBox2.Text = vbCrLf & vbCrLf & vbCrLf & translated.GetTranslatedString("StatusOfRemote") & translated.GetTranslatedString("alarm_") & Current_SID & Space(1) & translated.GetTranslatedString("IsBeingRequested") & vbCrLf & translated.GetTranslatedString("WaitingForMessageDeliveryConfirmation")
                Form4.Button1.Location = New Point((Form4.Width / 2) - (Form4.Button1.Width / 2), Form4.Button1.Location.Y)
                Form4.Button1.Visible = True
                Form4.Button1.Enabled = False
                Form4.Button2.Visible = False
                Form4.ProgressBar1.Value = 0
                Form4.ProgressBar1.Visible = True
                Form4.Label1.Visible = True
                Form1.Enabled = False
                Node_Commands.Enabled = False
                NetworkSearchForm.Enabled = False
                Form4.Select()
                Form4.Show()
                Form4.countdown_timer.Start()
                Form4.countdown_timer.Enabled = True

            Case 218

                Form4.TextBox1.Text = translated.GetTranslatedString("AlarmIDInformationRequest")
                Form4.TextBox2.Text = vbCrLf & vbCrLf & vbCrLf & translated.GetTranslatedString("IDInformationOfRemote") & translated.GetTranslatedString("alarm_") & Current_SID & Space(1) & translated.GetTranslatedString("AreBeingRequested") & vbCrLf & translated.GetTranslatedString("WaitingForMessageDeliveryConfirmation")
                Form4.Button1.Location = New Point((Form4.Width / 2) - (Form4.Button1.Width / 2), Form4.Button1.Location.Y)
                Form4.Button1.Visible = True
                Form4.Button1.Enabled = False
                Form4.Button2.Visible = False
                Form4.ProgressBar1.Value = 0
                Form4.ProgressBar1.Visible = True
                Form4.Label1.Visible = True
                Form1.Enabled = False
                Node_Commands.Enabled = False
                NetworkSearchForm.Enabled = False
                Form4.Select()
                Form4.Show()
                Form4.countdown_timer.Start()
                Form4.countdown_timer.Enabled = True

            Case 228

                Form4.TextBox1.Text = translated.GetTranslatedString("AlarmSIDMapRequest")
                Form4.TextBox2.Text = vbCrLf & vbCrLf & vbCrLf & translated.GetTranslatedString("SIDMapOfRemote") & translated.GetTranslatedString("alarm_") & Current_SID & Space(1) & translated.GetTranslatedString("IsBeingRequested") & vbCrLf & translated.GetTranslatedString("WaitingForMessageDeliveryConfirmation")
                Form4.Button1.Location = New Point((Form4.Width / 2) - (Form4.Button1.Width / 2), Form4.Button1.Location.Y)
                Form4.Button1.Visible = True
                Form4.Button1.Enabled = False
                Form4.Button2.Visible = False
                Form4.ProgressBar1.Value = 0
                ' This overrides the default Maximum of 300 with 450 for this request.
                Form4.ProgressBar1.Maximum = 450
                Form4.ProgressBar1.Visible = True
                Form4.Label1.Visible = True
                Form1.Enabled = False
                Node_Commands.Enabled = False
                NetworkSearchForm.Enabled = False
                Form4.Select()
                Form4.Show()
                Form4.countdown_timer.Start()
                Form4.countdown_timer.Enabled = True

            Case Else
                ' Reached for any Current_Message outside the listed codes. Form4 is then not
                ' shown and the other forms stay enabled, but message_end and message_success have
                ' already been cleared.
                MsgBox(translated.GetTranslatedString("ErrorInDisplayingMessageBox"))

        End Select
    End Sub

    ''' <summary>
    ''' Rewrites Form4's body when a confirmation or reply arrives and decides from reference and
    ''' success whether the exchange is over. Most cases rebuild TextBox2 from all of TextBox2.Lines
    ''' except the last, joined with no separators, after fresh line breaks. A body of three empty
    ''' lines, line A and line B thus becomes three empty lines, A, and the new text, so B is
    ''' replaced. A confirmed delivery followed by a STATUS reply therefore ends with the status
    ''' text where "MessageDelivered" stood. A body with more than one line before the last would be
    ''' merged into one line.
    ''' </summary>
    Public Sub update_display_message_box(ByRef reference As Message_Respone, ByVal success As Boolean)
        Dim i As Integer
        Dim allLines() As String
        Dim str As String
        Dim j As Integer
        Dim translated As New ResourceHandler
        Select Case reference

            Case Message_Respone.CONFIRM

                ' For request 215 the confirmation itself carries the result: the map arrives in
                ' Confirmation_Map, success is not consulted, and the exchange ends here.
                If Current_Message = 215 Then
                    allLines = Form4.TextBox2.Lines
                    Form4.TextBox2.Text = vbCrLf & vbCrLf & vbCrLf
                    For i = 0 To allLines.GetUpperBound(0) - 1
                        Form4.TextBox2.Text &= allLines(i)
                    Next
                    Form4.TextBox2.Text &= vbCrLf
                    ' The MISSING case reads Missing_Map later, so the confirmation map is kept here.
                    Form1.Missing_Map = Form1.Confirmation_Map
                    ' Comparing the map with False is true when the map is zero, that is, when no
                    ' node bit is set.
                    If Form1.Confirmation_Map = False Then
                        Form4.TextBox2.Text &= translated.GetTranslatedString("ConfirmationNoMissingNodes")
                    Else
                        Form4.TextBox2.Text &= translated.GetTranslatedString("ConfirmationReportedMissingNodes")

                        ' Lists the numbers of the set bits 0 to 63 inside parentheses and starts
                        ' a new line after the 25th. Each number gets a trailing comma, the 25th
                        ' gets ")" and a new "(", and the final character is then overwritten.
                        ' With bits 1, 3 and 4 set, "(1,3,4," becomes "(1,3,4)". With exactly 25
                        ' set, the trailing "(" becomes a space.
                        i = 0
                        str = vbCrLf & "("
                        For j = 0 To 63
                            ' The ULong result of the And is converted to Boolean, so 1 counts as
                            ' set and 0 as clear.
                            If ((Form1.Confirmation_Map >> j) And 1UL) Then
                                i = i + 1
                                If i = 25 Then
                                    str &= j & ")" & vbCrLf & "("
                                Else
                                    str &= j & ","
                                End If
                            End If
                        Next j
                        If i = 25 Then
                            Mid(str, str.Length, 1) = " "
                        Else
                            Mid(str, str.Length, 1) = ")"
                        End If
                        Form4.TextBox2.Text &= str
                    End If
                    Form1.update_missing_nodes()
                    Form4.TextBox2.ForeColor = Color.Green
                    message_end = True
                Else
                    allLines = Form4.TextBox2.Lines
                    Form4.TextBox2.Text = vbCrLf & vbCrLf & vbCrLf
                    For i = 0 To allLines.GetUpperBound(0) - 1
                        Form4.TextBox2.Text &= allLines(i)
                    Next
                    Form4.TextBox2.Text &= vbCrLf
                    ' Outside request 215, success only reports delivery. On success message_end
                    ' stays False, so the exchange waits for the real reply, whose call replaces
                    ' this line. On failure the text turns red and the exchange ends.
                    If success Then
                        Form4.TextBox2.Text &= translated.GetTranslatedString("MessageDelivered")
                    Else
                        Form4.TextBox2.Text &= translated.GetTranslatedString("MessageFailed")
                        Form4.TextBox2.ForeColor = Color.Red
                        message_end = True
                    End If
                End If
            ' STATUS, ID, FAULTS and BATTERY follow one pattern: only success ends the exchange,
            ' in green. Without success, the last line is dropped and message_end stays False.
            Case Message_Respone.STATUS

                allLines = Form4.TextBox2.Lines

                Form4.TextBox2.Text = vbCrLf & vbCrLf & vbCrLf
                For i = 0 To allLines.GetUpperBound(0) - 1
                    Form4.TextBox2.Text &= allLines(i)
                Next
                Form4.TextBox2.Text &= vbCrLf
                If success Then
                    Form4.TextBox2.Text &= translated.GetTranslatedString("AlarmStatusReportReceived")
                    Form4.TextBox2.ForeColor = Color.Green
                    message_end = True
                End If

            Case Message_Respone.ID

                allLines = Form4.TextBox2.Lines

                Form4.TextBox2.Text = vbCrLf & vbCrLf & vbCrLf
                For i = 0 To allLines.GetUpperBound(0) - 1
                    Form4.TextBox2.Text &= allLines(i)
                Next
                Form4.TextBox2.Text &= vbCrLf
                If success Then
                    Form4.TextBox2.Text &= translated.GetTranslatedString("AlarmIDInformationReceived")
                    Form4.TextBox2.ForeColor = Color.Green
                    message_end = True
                End If

            Case Message_Respone.FAULTS

                allLines = Form4.TextBox2.Lines

                Form4.TextBox2.Text = vbCrLf & vbCrLf & vbCrLf
                For i = 0 To allLines.GetUpperBound(0) - 1
                    Form4.TextBox2.Text &= allLines(i)
                Next
                Form4.TextBox2.Text &= vbCrLf
                If success Then
                    Form4.TextBox2.Text &= translated.GetTranslatedString("AlarmFaultDetailsReceived")
                    Form4.TextBox2.ForeColor = Color.Green
                    message_end = True

                End If

            ' Both outcomes end the exchange: success means a fault-event record was found and is
            ' shown orange-red, and no success means none was found and is shown green.
            Case Message_Respone.EEPROM

                allLines = Form4.TextBox2.Lines

                Form4.TextBox2.Text = vbCrLf & vbCrLf & vbCrLf
                For i = 0 To allLines.GetUpperBound(0) - 1
                    Form4.TextBox2.Text &= allLines(i)
                Next
                Form4.TextBox2.Text &= vbCrLf
                If success Then
                    Form4.TextBox2.Text &= translated.GetTranslatedString("FaultEventsRecordFound")
                    Form4.TextBox2.ForeColor = Color.OrangeRed
                    message_end = True
                Else
                    Form4.TextBox2.Text &= translated.GetTranslatedString("NoFaultEventsFound")
                    Form4.TextBox2.ForeColor = Color.Green
                    message_end = True
                End If

            Case Message_Respone.BATTERY

                allLines = Form4.TextBox2.Lines

                Form4.TextBox2.Text = vbCrLf & vbCrLf & vbCrLf
                For i = 0 To allLines.GetUpperBound(0) - 1
                    Form4.TextBox2.Text &= allLines(i)
                Next
                Form4.TextBox2.Text &= vbCrLf
                If success Then
                    Form4.TextBox2.Text &= translated.GetTranslatedString("AlarmBatteryVoltageReceived")
                    Form4.TextBox2.ForeColor = Color.Green
                    message_end = True
                End If

            ' The rebuild starts with one line break instead of three, moving the body up two
            ' lines to make room for the node list. This is the only case that sets
            ' message_success.
            Case Message_Respone.SIDMAP

                allLines = Form4.TextBox2.Lines

                Form4.TextBox2.Text = vbCrLf
                For i = 0 To allLines.GetUpperBound(0) - 1
                    Form4.TextBox2.Text &= allLines(i)
                Next
                Form4.TextBox2.Text &= vbCrLf
                If success Then
                    Form4.TextBox2.Text &= translated.GetTranslatedString("AlarmSIDMapReceived")
                    Form4.TextBox2.ForeColor = Color.Green
                    message_end = True
                    message_success = True

                End If

                ' The node list is built from Form1.Remote_Map whether or not success is set, with
                ' the same 25-per-line layout as the CONFIRM case.
                i = 0
                str = vbCrLf & "("
                For j = 0 To 63
                    If ((Form1.Remote_Map >> j) And 1UL) Then
                        i = i + 1
                        If i = 25 Then
                            str &= j & ")" & vbCrLf & "("
                        Else
                            str &= j & ","
                        End If
                    End If
                Next j
                If i = 25 Then
                    Mid(str, str.Length, 1) = " "
                Else
                    Mid(str, str.Length, 1) = ")"
                End If
                ' The text is prefixed with the count of set bits; with bits 0, 2 and 7 set it
                ' reads "Total Of 3 nodes" followed by "(0,2,7)".
                str = vbCrLf & "Total Of " & i.ToString & " nodes" & vbCrLf & str
                Form4.TextBox2.Text &= str

                ' The finished text, count included, is stored in Form1.NodeMap at the slot given
                ' by Node_Commands.index when the reply is handled.
                Form1.NodeMap(Node_Commands.index) = str

            ' Both branches below end the exchange in green.
            Case Message_Respone.MISSING

                allLines = Form4.TextBox2.Lines
                Form4.TextBox2.Text = vbCrLf & vbCrLf & vbCrLf
                For i = 0 To allLines.GetUpperBound(0) - 1
                    Form4.TextBox2.Text &= allLines(i)
                Next
                Form4.TextBox2.Text &= vbCrLf
                ' success is ignored here. The list comes from Missing_Map as last set, for
                ' example by the 215 confirmation in the CONFIRM case.
                If Form1.Missing_Map = False Then
                    Form4.TextBox2.Text &= translated.GetTranslatedString("ConfirmationNoMissingNodes")
                Else
                    Form4.TextBox2.Text &= translated.GetTranslatedString("ConfirmationReportedMissingNodes")
                    i = 0
                    str = vbCrLf & "("
                    For j = 0 To 63
                        If ((Form1.Missing_Map >> j) And 1UL) Then
                            i = i + 1
                            If i = 25 Then
                                str &= j & ")" & vbCrLf & "("
                            Else
                                str &= j & ","
                            End If
                        End If
                    Next j
                    If i = 25 Then
                        Mid(str, str.Length, 1) = " "
                    Else
                        Mid(str, str.Length, 1) = ")"
                    End If
                    Form4.TextBox2.Text &= str
                End If

                Form4.TextBox2.ForeColor = Color.Green
                message_end = True
            ' Here success means a buzzer fault was found, so it is shown orange-red; either
            ' outcome ends the exchange. Two line breaks leave a blank line before the result.
            Case Message_Respone.BUZZERCHECK

                allLines = Form4.TextBox2.Lines

                Form4.TextBox2.Text = vbCrLf & vbCrLf & vbCrLf
                For i = 0 To allLines.GetUpperBound(0) - 1
                    Form4.TextBox2.Text &= allLines(i)
                Next
                Form4.TextBox2.Text &= vbCrLf & vbCrLf
                If success Then
                    Form4.TextBox2.Text &= translated.GetTranslatedString("BuzzerFaultFound")
                    Form4.TextBox2.ForeColor = Color.OrangeRed
                    message_end = True

                Else
                    Form4.TextBox2.Text &= translated.GetTranslatedString("BuzzerOk")
                    Form4.TextBox2.ForeColor = Color.Green
                    message_end = True

                End If
            ' The exchange ends whether or not success is set. Only success adds the off-base
            ' text; without it, the waiting line is simply dropped.
            Case Message_Respone.DIAGNOSTIC

                allLines = Form4.TextBox2.Lines

                Form4.TextBox2.Text = vbCrLf & vbCrLf & vbCrLf
                For i = 0 To allLines.GetUpperBound(0) - 1
                    Form4.TextBox2.Text &= allLines(i)
                Next
                Form4.TextBox2.Text &= vbCrLf & vbCrLf
                If success Then
                    Form4.TextBox2.Text &= translated.GetTranslatedString("AlarmOffBase")
                    Form4.TextBox2.ForeColor = Color.OrangeRed

                End If
                message_end = True
            Case Else
                ' Reached only when reference holds a value outside the enum, because all ten
                ' members have a Case above.
                MsgBox(translated.GetTranslatedString("ErrorInUpdatingDisplayBox"))
        End Select

    End Sub
    ''' <summary>
    ''' Adds new_network as a line in the registry file, which check_registered_networks later
    ''' searches by the first 12 characters of each line. A new file starts with a "Created on:"
    ''' line and a blank line, then the entry and another blank line, because WriteLine adds a break
    ''' after text that already ends in vbCrLf. Any I/O error is shown in a message box and not
    ''' passed to the caller.
    ''' </summary>
    Public Sub register_network(new_network As String)
        Try
            ' The folder is made first because File.CreateText does not create missing folders.
            If Not Directory.Exists(network_directory) Then Directory.CreateDirectory(network_directory)
            If Not File.Exists(network_registry_file) Then

                ' Create a file to write to.
                Using sw As StreamWriter = File.CreateText(network_registry_file)
                    Dim str As String = "Created on:" & Date.Now & vbCrLf

                    sw.WriteLine(str)
                    sw.WriteLine(new_network & vbCrLf)
                    sw.Close()
                End Using
            Else
                Using sw As StreamWriter = File.AppendText(network_registry_file)
                    sw.WriteLine(new_network)
                    sw.Close()
                End Using
            End If

        Catch ex As Exception
            MsgBox(ex.ToString, , "Network Registeration Failure.")

        End Try
    End Sub
    ''' <summary>
    ''' Looks up network_id in the registry and returns the text from column 13 up to the first "@"
    ''' of the matching line, or "Not Registered". Example: for the line "ABCDEF123456Office@x" and
    ''' the id "ABCDEF123456", Mid from 13 gives "Office@x", IndexOf("@") is 6, and the result is
    ''' "Office". An id longer than 12 characters never matches.
    ''' </summary>
    Public Function check_registered_networks(network_id As String) As String

        Dim network As String = ""
        Dim isregistered As Boolean = False
        Try
            If Not Directory.Exists(network_directory) Then Directory.CreateDirectory(network_directory)
            ' A missing registry is created holding only its header, so the read below always
            ' finds a file to open.
            If Not File.Exists(network_registry_file) Then
                ' Create a file to write to.
                Using sw As StreamWriter = File.CreateText(network_registry_file)
                    network = "Created on:" & Date.Now & vbCrLf
                    sw.WriteLine(network)
                    sw.Close()
                End Using

            End If
            Using sr = File.OpenText(network_registry_file)


                Do While Not sr.EndOfStream
                    network = sr.ReadLine

                    ' The first match ends the scan, so with duplicate ids the earliest line wins,
                    ' and network keeps that line for the extraction below.
                    If Mid(network, 1, 12) = network_id Then
                        isregistered = True
                        Exit Do
                    End If
                Loop
                sr.Close()
            End Using
        Catch ex As Exception
            MsgBox(ex.ToString)

        End Try
        ' The extraction runs outside the Try. A matching line must hold an "@" after the name,
        ' because IndexOf supplies the length passed to Mid.
        If isregistered Then
            network = Mid(network, 13)
            network = Mid(network, 1, network.IndexOf("@"))
        Else
            network = "Not Registered"
        End If
        Return network
    End Function

    ''' <summary>
    ''' Feeds one 0 data bit: shifts left, discarding the old top bit, and XORs POLY only when that
    ''' bit was 1. Shifts on UInt16 drop bits moved out of the top and do not raise an overflow.
    ''' </summary>
    Private Sub CRCBit0()
        If ((crc And &H8000) <> 0) Then
            crc <<= 1
            crc = crc Xor POLY
        Else
            crc <<= 1
        End If
    End Sub

    ''' <summary>
    ''' Feeds one 1 data bit: the same shift, but POLY is XORed only when the old top bit was 0.
    ''' </summary>
    Private Sub CRCBit1()
        If ((crc And &H8000) <> 0) Then
            crc <<= 1
        Else
            crc <<= 1
            crc = crc Xor POLY
        End If
    End Sub

    ''' <summary>
    ''' Feeds x into crc most significant bit first; mask runs &amp;H80, &amp;H40 down to &amp;H01,
    ''' and shifting it to 0 ends the loop after eight bits. Example, starting from crc = 0 with x =
    ''' &amp;H80: the 1 bit gives &amp;H8005; the next bit is 0 with the top bit set, giving
    ''' &amp;H000A Xor &amp;H8005 = &amp;H800F.
    ''' </summary>
    Public Sub CRCByte(ByVal x As Byte)
        Dim mask As Byte = &H80
        While (mask <> 0)
            If ((x And mask) <> 0) Then
                CRCBit1()
            Else
                CRCBit0()
            End If
            mask >>= 1
        End While
    End Sub

    ''' <summary>
    ''' Shared routines for per-network history files and a daily debug log. They work through the
    ''' module's path fields, so create must run for a network before WriteHistory or the readers
    ''' have a file to use.
    ''' </summary>
    Public Class logger

        ''' <summary>
        ''' Given a base path without an extension, makes sure filename.hst, filename.pdf and
        ''' filename.txt exist and records their paths. Existing files are reused untouched, so
        ''' entries from earlier sessions remain. If a step throws, the paths after it are not set
        ''' and a message box reports the error.
        ''' </summary>
        Shared Sub create(filename As String)
            eventhistoryfile = ""
            networkhistoryfile = ""
            Try
                Dim path As String = filename & ".hst"
                If Not File.Exists(path) Then

                    ' Create a file to write to.
                    Using sw As StreamWriter = File.CreateText(path)

                        ' The extra line break makes the file begin with the header line and then
                        ' an empty line. ReadHistoryOldestFirst skips both lines, while
                        ' ReadHistoryLatestFirst skips the header and drops the empty line by its
                        ' length check.
                        sw.WriteLine("Start Log at-- " & Date.Now & vbCrLf)
                        sw.Close()
                    End Using
                End If


                eventhistoryfile = path

                path = filename & ".pdf"
                If Not File.Exists(path) Then
                    Dim printer As New W2MM.PrintHandler
                    printer.CreatePdfHistoryDocumentWithPrinterSearch(path)

                End If
                networkhistoryfile = path

                path = filename & ".txt"
                If Not File.Exists(path) Then

                    ' Create a file to write to.
                    Using sw As StreamWriter = File.CreateText(path)

                        sw.WriteLine("Ralviren                                         Report" & vbCrLf & vbCrLf)
                        sw.Close()
                    End Using

                End If
                txtnetworkhistoryfile = path


            Catch ex As Exception
                MsgBox(ex.ToString, , "Failed creating history file")
            End Try
        End Sub

        ''' <summary>
        ''' Appends one line made of the current date and time, a comma and a space, then str. For
        ''' the readers to fill all five grid columns, str should hold four fields separated by ",
        ''' ", such as "5, A, B, Alarm". Nothing is written while no log path is set, and errors are
        ''' ignored.
        ''' </summary>
        Shared Sub WriteHistory(ByVal str As String)
            Try
                If File.Exists(eventhistoryfile) And Not eventhistoryfile = "" Then

                    Using sw As StreamWriter = File.AppendText(eventhistoryfile)
                        str = Date.Now & ", " & str
                        sw.WriteLine(str)
                        sw.Close()
                    End Using
                End If


            Catch ex As Exception

            End Try
        End Sub

        ''' <summary>
        ''' Loads the event log into NetworkHistoryForm.DataGridHistory in file order, stopping
        ''' after 200 rows. Rows are addressed by count starting at 0, so the grid must be empty for
        ''' each line to land in the row just added.
        ''' </summary>
        Shared Sub ReadHistoryOldestFirst()
            Dim count As Integer = 0
            Try
                If File.Exists(eventhistoryfile) And Not eventhistoryfile = "" Then
                    Using sr = File.OpenText(eventhistoryfile)
                        Dim str As String
                        Dim pos As Integer

                        ' Skips the header line and the empty line that create writes.
                        str = sr.ReadLine
                        str = sr.ReadLine

                        ' And evaluates both conditions on every pass; the loop stops at end of
                        ' file or after 200 rows.
                        While Not sr.EndOfStream And count < 200
                            NetworkHistoryForm.DataGridHistory.Rows.Add()
                            str = sr.ReadLine
                            ' IndexOf gives the 0-based comma position, which Mid uses as the
                            ' length of the field before it, and Mid(str, pos + 2) resumes after
                            ' the comma and the character that follows. For "T, 5, A, B, Alarm"
                            ' this yields T, 5, A, B and Alarm. A line with fewer than four commas
                            ' gives pos = -1, Mid throws, and the empty Catch ends the load,
                            ' keeping the rows already added.
                            pos = str.IndexOf(",")
                            NetworkHistoryForm.DataGridHistory.Item(0, count).Value = Mid(str, 1, pos)
                            str = Mid(str, pos + 2)
                            pos = str.IndexOf(",")
                            NetworkHistoryForm.DataGridHistory.Item(1, count).Value = Mid(str, 1, pos)
                            str = Mid(str, pos + 2)
                            pos = str.IndexOf(",")
                            NetworkHistoryForm.DataGridHistory.Item(2, count).Value = Mid(str, 1, pos)
                            str = Mid(str, pos + 2)
                            pos = str.IndexOf(",")
                            NetworkHistoryForm.DataGridHistory.Item(3, count).Value = Mid(str, 1, pos)
                            str = Mid(str, pos + 2)
                            NetworkHistoryForm.DataGridHistory.Item(4, count).Value = str
                            ' Unlike ReadHistoryLatestFirst, the last field is not trimmed here,
                            ' and "Alarm Stop" falls through to green.
                            If (str = "Alarm" Or str = "Removed") Then

                                NetworkHistoryForm.DataGridHistory.Item(4, count).Style.ForeColor = Color.Red

                            ElseIf (str = "OffBase") Then
                                NetworkHistoryForm.DataGridHistory.Item(4, count).Style.ForeColor = Color.Orange
                            ElseIf (str = "Fault") Then
                                NetworkHistoryForm.DataGridHistory.Item(4, count).Style.ForeColor = Color.OrangeRed
                            Else
                                NetworkHistoryForm.DataGridHistory.Item(4, count).Style.ForeColor = Color.Green
                            End If
                            count = count + 1
                        End While
                        sr.Close()
                    End Using
                End If

            Catch ex As Exception

            End Try
        End Sub

        ''' <summary>
        ''' Reads the same log from the top but inserts each kept line at row 0, so the grid shows
        ''' the lines in reverse order with the last one read on top. The 200-line limit counts only
        ''' kept lines, and because reading starts at the top of the file, it covers the first 200
        ''' entries.
        ''' </summary>
        Shared Sub ReadHistoryLatestFirst()

            Dim count As Integer = 0
            Try
                If File.Exists(eventhistoryfile) And Not eventhistoryfile = "" Then
                    Using sr = File.OpenText(eventhistoryfile)
                        Dim str As String
                        Dim pos As Integer
                        str = sr.ReadLine
                        NetworkHistoryForm.DataGridHistory.CurrentCell = Nothing
                        While Not sr.EndOfStream And count < 200
                            str = sr.ReadLine
                            ' Lines of five characters or fewer, such as the empty line after the
                            ' header, are skipped and not counted.
                            If Len(str) > 5 Then
                                ' InsertCopy(0, 0) inserts a copy of row 0 at index 0, so the grid
                                ' needs at least one row beforehand; the new row 0 then receives
                                ' this line's fields.
                                NetworkHistoryForm.DataGridHistory.Rows.InsertCopy(0, 0)
                                NetworkHistoryForm.DataGridHistory.Rows.Item(count).Selected = True
                                pos = str.IndexOf(",")
                                NetworkHistoryForm.DataGridHistory.Item(0, 0).Value = Mid(str, 1, pos)
                                str = Mid(str, pos + 2)
                                pos = str.IndexOf(",")
                                NetworkHistoryForm.DataGridHistory.Item(1, 0).Value = Mid(str, 1, pos)
                                str = Mid(str, pos + 2)
                                pos = str.IndexOf(",")
                                NetworkHistoryForm.DataGridHistory.Item(2, 0).Value = Mid(str, 1, pos)
                                str = Mid(str, pos + 2)
                                pos = str.IndexOf(",")
                                NetworkHistoryForm.DataGridHistory.Item(3, 0).Value = Mid(str, 1, pos)
                                str = Mid(str, pos + 2)

                                ' Trimming keeps trailing spaces from defeating the color match
                                ' below.
                                str = str.Trim
                                NetworkHistoryForm.DataGridHistory.Item(4, 0).Value = str
                                If (str = "Alarm" Or str = "Alarm Stop" Or str = "Removed") Then

                                    NetworkHistoryForm.DataGridHistory.Item(4, 0).Style.ForeColor = Color.Red

                                ElseIf (str = "OffBase") Then
                                    NetworkHistoryForm.DataGridHistory.Item(4, 0).Style.ForeColor = Color.Orange
                                ElseIf (str = "Fault") Then
                                    NetworkHistoryForm.DataGridHistory.Item(4, 0).Style.ForeColor = Color.OrangeRed
                                Else
                                    NetworkHistoryForm.DataGridHistory.Item(4, 0).Style.ForeColor = Color.Green
                                End If
                                count = count + 1
                                NetworkHistoryForm.DataGridHistory.ClearSelection()

                            End If
                        End While
                        ' After the loop, the row at index count, just below the inserted rows, is
                        ' left selected.
                        NetworkHistoryForm.DataGridHistory.Rows.Item(count).Selected = True

                        sr.Close()
                    End Using
                End If


            Catch ex As Exception


            End Try
        End Sub

        ''' <summary>
        ''' Writes s to a debug log file named after today's date in a fixed Debug folder, so each
        ''' day gets its own file. A new file starts with s and then a "Start Log at--" stamp; later
        ''' calls prefix the time of day. Errors are shown in a message box.
        ''' </summary>
        Public Shared Sub Write(ByRef s As String)
            Dim filename As String = "c:\W2MM" & "\\Debug"
            ' The "yyy" pattern writes the year with at least three digits, so a four-digit year
            ' appears in full.
            Dim LOGFILENAME As String = filename & "\\MM " & Date.Now.ToString("dd-MMM-yyy") & ".txt"
            Dim result As String = "No error"
            Try

                If Not Directory.Exists(filename) Then Directory.CreateDirectory(filename)
                If Not File.Exists(LOGFILENAME) Then

                    ' Create a file to write to.
                    Using sw As StreamWriter = File.CreateText(LOGFILENAME)
                        result = s & vbCrLf & "Start Log at-- " & Date.Now & vbCrLf
                        sw.WriteLine(result)


                    End Using

                Else
                    Using sw As StreamWriter = File.AppendText(LOGFILENAME)
                        ' TimeOfDay is a Date with the default date part, so concatenating it
                        ' yields only the time.
                        result = TimeOfDay & "  " & s
                        sw.WriteLine(result)

                    End Using
                End If

            Catch ex As Exception
                result = ex.ToString
                MsgBox(result)
            End Try

        End Sub

    End Class


End Module
