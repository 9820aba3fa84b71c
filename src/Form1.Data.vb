Imports System.ComponentModel
Imports System.Drawing.Printing
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Drawing
Imports System.Threading


Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private new_ver As String = "0.0.0.0"    'A string to hold the new version if available.
    '*************************************************************************************************************
    '   Bmp bitmaps. These are the graphics used to represent the node products on the mesh monitor and editor.
    '*************************************************************************************************************

    Public WST630_bmp As System.Drawing.Bitmap = My.Resources.WST630Photo
    Public W2CO10X_bmp As System.Drawing.Bitmap = My.Resources.W2CO10XPhoto
    Public WHT630_bmp As System.Drawing.Bitmap = My.Resources.WHT630Photo
    Public WTSL_bmp As System.Drawing.Bitmap = My.Resources.WTSLPhoto
    Public WETA10X_bmp As System.Drawing.Bitmap = My.Resources.WETA10XPhoto
    Public SVP_bmp As System.Drawing.Bitmap = My.Resources.SVPPhoto
    Public LFS_bmp As System.Drawing.Bitmap = My.Resources.LFSPhoto
    Public WHM1_bmp As System.Drawing.Bitmap = My.Resources.WHM1Photo
    Public WSM1_bmp As System.Drawing.Bitmap = My.Resources.WSM1Photo
    Public WG1_bmp As System.Drawing.Bitmap = My.Resources.WG1Photo
    Public IFG_bmp As System.Drawing.Bitmap = My.Resources.IFGPhoto
    Public RedLED_bmp As System.Drawing.Bitmap = My.Resources.Red_LED
    Public GreenLED_bmp As System.Drawing.Bitmap = My.Resources.Green_LED
    Public ClearLED_bmp As System.Drawing.Bitmap = My.Resources.Clear_LED
    Public OrangeLED_bmp As System.Drawing.Bitmap = My.Resources.Orange_LED
    Public Spinner_bmp As System.Drawing.Bitmap = My.Resources.spinner

    Dim Enable_Data_Saving As Boolean = True

    Dim rectangle_thickness As Integer = 3      'Thickness of rectangle when drawn. Try playing with the visual effect.
    Dim RGB_Light As Integer = 215          'Top color of rectangle.
    Dim RGB_Dark As Integer = 180           'Bottom color of rectangle.
    'generate node window with boxes for nodes
    Dim button_message As Boolean = True   'flag to control popup window ON/OFF
    Public monitor_id As Integer = -1                'application ID of monitor.
    Public mesh_id As Integer = -1              'mesh ID
    Dim count As Boolean = False             'state of count flag for window data
    Dim redraw As Boolean = False             'state of redraw flag - if we need to update due to status change
    Dim input_str As String = ""        'input string buffer for memory editor
    '*******************************************************************************************
    'Parameters for pdf print out
    Private leftPad As Integer = 50
    Private downPad As Integer = 30
    Private upPad As Integer = 50
    Private rightPad As Integer = 50
    ''' <summary>
    ''' One shared Random is kept for the form. Creating new ones in quick succession can reuse the
    ''' same time-based seed and repeat the sequence.
    ''' </summary>
    Dim rn As New Random()
    Dim monitor_chirps As Boolean = False
    '******************************************************************************************

    Dim NRow As Integer = 1
    ''' <summary>
    ''' NRow and NCol must stay declared above the arrays below. Field initialisers run in order
    ''' when the form is built, so each array takes its size from these values then, and changing
    ''' them later resizes nothing.
    ''' </summary>
    Dim NCol As Integer = 64
    ''' <summary>
    ''' VB array bounds are upper indices, so NRow * NCol - 1 gives one slot per node: 1 * 64 - 1 =
    ''' 63, which is indices 0 to 63, 64 buttons. Every per-node array below uses the same bound and
    ''' is indexed the same way.
    ''' </summary>
    Dim BtnArray(NRow * NCol - 1) As Button                 'Define BtnArray as array of objects of Button type, of array size NRow * NCol.
    Dim SclBarArray(NRow * NCol - 1) As ProgressBar         'Define SclBarArray as array of objects of ProgressBar type, of array size NRow * NCol.
    Dim LblArray(NRow * NCol - 1) As Label
    Dim PctArray(NRow * NCol - 1) As MyPictureBox

    Public Node(NRow * NCol - 1) As Integer                        'Node array for when it is online. this should host the device ID from Mod_ID1
    Dim Node_Timer(NRow * NCol - 1) As Integer              'Timer array for corresponding node array.
    ''' <summary>
    ''' Each map holds 9 bytes, indices 0 to 8, rather than one entry per node.
    ''' </summary>
    Public Map(8) As Byte
    Public Confirm_Map(8) As Byte
    Public Miss_Map(8) As Byte
    Public Rem_Map(8) As Byte

    Public Model(NRow * NCol - 1) As String               'Model array
    ''' <summary>
    ''' The second bound of 2 gives three columns, 0 to 2, one each for modules 1, 2 and 3.
    ''' </summary>
    Public Mod_ID(NRow * NCol - 1, 2) As Integer           'Module ID array for MOdule 1, 2, 3
    ''' <summary>
    ''' The second bound of 3 gives four columns, 0 to 3.
    ''' </summary>
    Public Device_ID(NRow * NCol - 1, 3) As Integer         'Device ID array for nodes. additional device is for level 5 devices.
    Public Device_Priority(NRow * NCol - 1) As Integer
    Public R_S_S_I(NRow * NCol - 1) As Integer  'RSSI array for each node
    Dim Alarm_Timeout_Counter(NRow * NCol - 1) As Integer     'Timeout counter for proper alarm priority implementation
    Dim AlarmStop_Timeout_Counter(NRow * NCol - 1) As Integer   'Timeout counter for alarm stop
    Dim Test_Timeout_Counter(NRow * NCol - 1) As Integer      'Timeout counter for test mode
    Dim OffBase_Timeout_Counter(NRow * NCol - 1) As Integer     'Timeout counter for off base
    Dim OnBase_Timeout_Counter(NRow * NCol - 1) As Integer    'Timeout counter for on base
    Dim Fault_Timeout_Counter(NRow * NCol - 1) As Integer     'Timeout counter for faults

    'unit status information includes pictureboxes for LED indicators, textboxes for SID, Model ID, and Unit location
    Dim StatusLED(50, 5) As PictureBox
    ''' <summary>
    ''' Each of these three arrays gets its own bound of 50, so all three hold 51 text boxes.
    ''' </summary>
    Dim SIDText(50), ModelText(50), LocationText(50) As TextBox
    Dim RequestIDResponse As Integer = -1
    Dim RequestRemoteStatusResponse As Integer = -1
    Dim RequestFaultDetailsResponse As Integer = -1
    Dim RequestBuzzerDetailsResponse As Integer = -1
    Dim RequestFaultEventsResponse As Integer = -1
    Dim NetworkHealthCheckBusy As Boolean = False           ' will disable health check until the first message is received
    Dim MessageResponseWaitingTime As Integer = 20
    Dim updatenetworkflag As Boolean = False

    Public NodeLocation(NRow * NCol - 1) As String               'NodeLocation array for SID and NodeLocation mapping storage
    Public NodeComments(NRow * NCol - 1) As String               'NodeComments array for SID and NodeComments mapping storage
    Public NodeMap(NRow * NCol - 1) As String               'NodeMap array for SID and NodeMap mapping storage

    Public BV(NRow * NCol - 1) As Integer                 'BV array for each node
    Public BVNL(NRow * NCol - 1) As Integer                 'BV array for each node
    Public BVWL(NRow * NCol - 1) As Integer                 'BV array for each node
    Public FS(NRow * NCol - 1) As Integer                 'FS array for each node
    Public FW_REV(NRow * NCol - 1) As Integer               'Firmware revision for each node
    Public CRITICAL_FAULTS(NRow * NCol - 1) As Integer               'Critical faults for each node
    Public RADIO_FAULT_COUNT(NRow * NCol - 1) As Integer               'Radio fault count for each node
    Public FAULTS_0x71(NRow * NCol - 1) As Integer               'Faults_0x71 for each node
    Public Fault_Events_log(NRow * NCol - 1) As Integer               'Fault_Events_log for each node

    '********************************************************************
    Dim loc_x_ref As Integer = 14, loc_y_ref As Integer = 16, loc_x_offset As Integer = 110, loc_y_offset As Integer = 50, scroll_offset As Integer = 23, label_offset As Integer = 37, cols As Integer = 10        'location variables.
    Dim Ref_box1 As Integer = 0             'tooltip box 1 and 2
    Dim Ref_box2 As Integer = 0

    Dim toolTip1 As New ToolTip()       'tooltip boxes for holding text
    Dim toolTip2 As New ToolTip()

    Dim vScrollBar1 As New VScrollBar()             'scroll bars for various tables
    Dim vScrollBar2 As New VScrollBar()
    Dim HealthvScrollBar As New VScrollBar()

    Dim InstallerSiteTextChanged As Boolean = False

    Public HealthButtonEnableFlag As Object = False
    ''' <summary>
    ''' A bound of 1 gives two slots, 0 and 1, so at most two networks fit. NetworkBox and the
    ''' NetworkTextBox arrays use the same bound, so they stay index-for-index with Network.
    ''' </summary>
    Public Network(1) As Networks 'keep track of the networks - maximum two networks
    Public NetworkCounts As Integer = 0
    Public NetworkBox(1) As RadioButton
    Public NetworkTextBox1(1) As TextBox
    Public NetworkTextBox2(1) As TextBox
    Public NetworkTextBox3(1) As TextBox
    ''' <summary>
    ''' A bound of 20 gives 21 bytes, indices 0 to 20.
    ''' </summary>
    Public NewNetworkData(20) As Byte
    Public NumOfnodesMissing As Integer = 0             ' helps to calculate the number of live nodes

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally makes sure the base form is still disposed if disposing the component list
        ' throws.
        Try
            ' Components are only released on an explicit Dispose, not during finalisation, and
            ' only when the designer created the container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer

End Class
