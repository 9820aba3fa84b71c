Imports System.Drawing.Drawing2D
Imports System.Timers
Imports System.IO
Imports System.IO.Ports
Imports Microsoft.Win32
Imports System.Drawing.Printing
Imports System.Net
Imports System.ComponentModel
Imports System.Threading
Imports System.Net.Sockets
Imports System.Security.Cryptography

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' A 100 by 112 tile that builds all its child controls in the constructor. They are added in a
    ''' fixed order: the button is Controls(0), the model label is 1, the SID label is 2, the six
    ''' bar labels are 3 to 8, and the status label is 9. Reordering the Controls.Add calls shifts
    ''' those indexes, including the index 9 that update_missing_nodes reads on each PctArray entry.
    ''' </summary>
    Public Class MyPictureBox
        Inherits PictureBox
        Dim BtnInPctArray As Button
        Dim ModelLabel As Label
        ''' <summary>
        ''' The array has slots 0 to 6, but the constructor fills only 0 to 5, so slot 6 stays
        ''' Nothing.
        ''' </summary>
        Dim LblInPctArray(6) As Label
        Dim SIDLabel As Label
        Dim StatusLabel As Label
        Public Tested_Status_Period As Integer = -1

        Sub New()
            Dim i, j As Integer

            ' i is the last bar index, so the loop below creates six bars, indexed 0 to 5.
            i = 5

            Me.Width = 100
            Me.Height = 112
            Me.BorderStyle = BorderStyle.Fixed3D
            '-------pictureBox-----------
            Me.BackgroundImage = Nothing
            Me.BackgroundImageLayout = ImageLayout.Zoom
            '--------Add Button to the PictureBox----
            BtnInPctArray = New Button
            Controls.Add(BtnInPctArray)
            BtnInPctArray.Width = 55
            BtnInPctArray.BackColor = Color.Transparent
            BtnInPctArray.Location = New Point(2, 1)
            BtnInPctArray.Visible = False
            '-------Add trans-Model-Label to PictureBox----
            ModelLabel = New Label
            Controls.Add(ModelLabel)
            ModelLabel.Height = 15
            ModelLabel.Width = 60
            ModelLabel.BorderStyle = BorderStyle.None
            ModelLabel.BackColor = Color.Transparent
            ModelLabel.Location = New Point(38, 4)
            ModelLabel.TextAlign = ContentAlignment.MiddleRight
            ModelLabel.Font = New Font("Times New Roman", 7, FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            '-------Add SID-Label to PictureBox----
            SIDLabel = New Label
            Controls.Add(SIDLabel)
            SIDLabel.Height = 15
            SIDLabel.Width = 36
            SIDLabel.BorderStyle = BorderStyle.None
            SIDLabel.BackColor = Color.Transparent
            SIDLabel.Location = New Point(2, 4)
            SIDLabel.TextAlign = ContentAlignment.MiddleLeft
            SIDLabel.Font = New Font("Times New Roman", 7, FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))

            '-------Add Labels to the bargraph that displays the status
            Dim h As Integer
            ' Each bar is 3 pixels taller than the one before, and every bar's bottom edge sits at
            ' y=106. For j=0, h=5 and the bar is at (40, 101). For j=5, h=20 and the bar is at
            ' (85, 86). The bars are 7 wide and 9 apart, which leaves a 2-pixel gap between them.
            For j = 0 To i
                h = 5 + j * 3
                LblInPctArray(j) = New Label
                Controls.Add(LblInPctArray(j))
                LblInPctArray(j).Height = h
                LblInPctArray(j).Width = 7
                LblInPctArray(j).BorderStyle = BorderStyle.Fixed3D
                LblInPctArray(j).BackColor = System.Drawing.Color.Empty
                LblInPctArray(j).Location = New Point(40 + j * 9, 106 - h)
            Next
            ' Added last, so it is Controls(9). It starts hidden with empty red text;
            ' update_missing_nodes writes "Missing" into it.
            StatusLabel = New Label
            Controls.Add(StatusLabel)
            StatusLabel.Height = 60
            StatusLabel.Width = 90
            StatusLabel.BorderStyle = BorderStyle.None
            StatusLabel.BackColor = Color.Transparent
            StatusLabel.Location = New Point(5, 30)
            StatusLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            StatusLabel.Font = New Font("Arial Black", 12, FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            StatusLabel.AutoSize = False
            StatusLabel.Text = ""
            StatusLabel.ForeColor = Color.Red
            StatusLabel.Visible = False
        End Sub

    End Class

    ''' <summary>
    ''' A 214 by 125 panel whose look is painted once into a bitmap in the constructor and then set
    ''' as its Image. Labels are laid over the bitmap: a title row and info rows.
    ''' </summary>
    Public Class MyToolTipBox
        Inherits PictureBox
        Dim TitleLabel As Label
        ''' <summary>
        ''' The array has slots 0 to 5, but the loop below fills 0 to 4 (i=4), so slot 5 stays
        ''' Nothing.
        ''' </summary>
        Dim InfoLabelArray(5) As Label
        Sub New()
            Dim i, j, k As Integer
            Dim B As Bitmap
            i = 4
            Dim myPen As Pen = New Pen(Drawing.Color.Orange, 3)
            Me.Width = 214
            Me.Height = 125
            Me.BorderStyle = BorderStyle.None

            B = New Bitmap(Me.Width, Me.Height)
            Dim g As Drawing.Graphics = Drawing.Graphics.FromImage(B)

            'set the smoothing mode to antialias
            g.SmoothingMode = SmoothingMode.AntiAlias
            g.Clear(Color.FromArgb(220, 220, 220))

            ' With Max_Rect at 1 the loop runs once with k=0. That draws the outer outline at
            ' (0,0), 213 wide by 124 high, and a second outline only 28 high that frames the title
            ' band. The width and height are reduced by 1 so the right and bottom edges fall
            ' inside the 214 by 125 bitmap.
            Dim Max_Rect As Integer = 1
            Dim rect_X As Integer
            Dim rect_Y As Integer
            Dim rect_Width_Offset As Integer
            Dim rect_Height_Offset As Integer
            Dim rect_Cornerdiameter As Integer = 14
            For k = 0 To Max_Rect - 1
                rect_X = k
                rect_Y = k
                rect_Width_Offset = Me.Width - (k * 2) - 1
                rect_Height_Offset = Me.Height - (k * 2) - 1
                ' This subtracts from the running value, so each further pass would shrink the
                ' corner by an extra 2k. With k=0 it stays 14.
                rect_Cornerdiameter = rect_Cornerdiameter - (k * 2)
                DrawRoundedRectangle(g, rect_X, rect_Y, rect_Width_Offset, rect_Height_Offset, rect_Cornerdiameter)
                DrawRoundedRectangle(g, rect_X, rect_Y, rect_Width_Offset, rect_Height_Offset - 96, rect_Cornerdiameter)
            Next
            ' The Graphics is disposed once drawing is done. The bitmap stays alive as the
            ' control's Image.
            g.Dispose()
            Me.Image = B
            TitleLabel = New Label
            Controls.Add(TitleLabel)
            TitleLabel.Height = 20
            TitleLabel.Width = Me.Width - 8
            TitleLabel.BorderStyle = BorderStyle.None
            TitleLabel.ForeColor = Color.Green
            TitleLabel.BackColor = Color.Transparent
            TitleLabel.Location = New Point(4, 4)
            TitleLabel.Font = New Font("Times New Roman", 13, FontStyle.Bold, GraphicsUnit.Point, 0)

            For j = 0 To i
                InfoLabelArray(j) = New Label
                Controls.Add(InfoLabelArray(j))
                InfoLabelArray(j).Height = 20
                InfoLabelArray(j).Width = Me.Width - 6
                InfoLabelArray(j).BorderStyle = BorderStyle.None
                InfoLabelArray(j).BackColor = Color.Transparent
                ' The rows start at y=38 and are 21 apart, giving 38, 59, 80, 101 and 122 for j=0
                ' to 4.
                InfoLabelArray(j).Location = New Point(1, 38 + (j * 21))
                InfoLabelArray(j).Font = New Font("Times New Roman", 10, FontStyle.Bold, GraphicsUnit.Point, 0)
            Next

        End Sub
        ''' <summary>
        ''' Draws the outline clockwise from the top left: four 90-degree arcs, each inside a square
        ''' of side rect_Cornerdiameter placed in one corner, joined by four straight lines. Each
        ''' line is shortened by half the diameter at both ends. With a diameter of 14 that is 7
        ''' pixels, and CInt rounds odd halves. It always uses the stock 1-pixel orange pen.
        ''' </summary>
        Private Sub DrawRoundedRectangle(ByVal g As Graphics, ByVal rect_X As Integer, ByVal rect_Y As Integer, ByVal rect_Width As Integer, ByVal rect_Height As Integer, ByVal rect_Cornerdiameter As Integer)

            Dim rectangle As New RectangleF(rect_X, rect_Y, rect_Width, rect_Height)
            Dim diameter As New RectangleF(rectangle.Location, New SizeF(rect_Cornerdiameter, rect_Cornerdiameter)) 'Creates a square at the location of the rectangle, with width and height of Cornerdiameter.
            g.DrawArc(System.Drawing.Pens.Orange, diameter, 180, 90) 'Draws the arc from the x and y position of the rounded rectangle
            g.DrawLine(System.Drawing.Pens.Orange, rect_X + CInt(rect_Cornerdiameter / 2), rect_Y, rect_X + rect_Width - CInt(rect_Cornerdiameter / 2), rect_Y) 'Draws the top line
            ' The corner square moves to the right edge. For the outer outline, 0 + 213 - 14 =
            ' 199.
            diameter.X = rectangle.Right - rect_Cornerdiameter
            g.DrawArc(System.Drawing.Pens.Orange, diameter, 270, 90) 'Draws the top right arc
            g.DrawLine(System.Drawing.Pens.Orange, rect_X + rect_Width, rect_Y + CInt(rect_Cornerdiameter / 2), rect_X + rect_Width, rect_Y + rect_Height - CInt(rect_Cornerdiameter / 2)) 'Draws the right line
            diameter.Y = rectangle.Bottom - rect_Cornerdiameter
            g.DrawArc(System.Drawing.Pens.Orange, diameter, 0, 90) 'Draws the bottom right arc
            g.DrawLine(System.Drawing.Pens.Orange, rect_X + CInt(rect_Cornerdiameter / 2), rect_Y + rect_Height, rect_X + rect_Width - CInt(rect_Cornerdiameter / 2), rect_Y + rect_Height) 'Draws the bottom line
            diameter.X = rectangle.Left
            g.DrawArc(System.Drawing.Pens.Orange, diameter, 90, 90) 'Draws the bottom left arc
            g.DrawLine(System.Drawing.Pens.Orange, rect_X, rect_Y + CInt(rect_Cornerdiameter / 2), rect_X, rect_Y + rect_Height - CInt(rect_Cornerdiameter / 2)) 'Draws the left line
        End Sub
    End Class

    ''' <summary>
    ''' A plain value type. The Installer text handlers copy each edited field into NewInstaller and
    ''' set InstallerSiteTextChanged. Assigning this structure copies all of its fields.
    ''' </summary>
    Public Structure InstallerDetails
        Public Name As String
        Public Company As String
        Public Country As String
    End Structure

    ''' <summary>
    ''' Filled field by field by the site text and date handlers through NewNetSite. CreatedDate
    ''' comes from the date picker.
    ''' </summary>
    Public Structure SiteDetails
        Public Name As String
        Public Address As String
        Public City As String
        Public Country As String
        Public PostCode As String
        Public Owner As String
        Public CreatedDate As Date
    End Structure

    '-------------------------------------------------------------
    '-----Software update section start---------------------------
    '-------------------------------------------------------------
    Private Sub CheckSoftwareUpdateProcessWork_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        ' LinkAddress is the folder used to build versioned file names. DownloadFile is first the
        ' unversioned archive.
        Dim LinkAddress As String
        Dim DownloadFile As String
        LinkAddress = "http://ralviren.eu/mm/download/"
        DownloadFile = "http://ralviren.eu/mm/download/Mesh-Monitor-Diagnostics-Setup.zip"
        Dim myWebClient As New WebClient()
        Dim Success As Boolean = False
        ' The download target folder is created if needed, because DownloadFile writes to a fixed
        ' path inside it.
        If Not Directory.Exists("c:\TempDir") Then
            ' Create the Directory.
            Directory.CreateDirectory("c:\TempDir")
        End If

        ' Any exception from the first download is swallowed. It only leaves Success False, which
        ' selects the versioned search below.
        Try
            myWebClient.DownloadFile(DownloadFile, "C:\TempDir\Mesh-Monitor-Diagnostics-Setup.zip")
            Success = True
        Catch ex As Exception
        End Try

        Try
            If Success = False Then

                For minor = 9 To 0 Step -1
                    For build = 9 To 0 Step -1
                        DownloadFile = LinkAddress + "Mesh-Monitor-Diagnostics-Setup-" + "1" + "-" + CStr(minor) + "-" + CStr(build) + "-0" + ".zip"
                        new_ver = "1." + CStr(minor) + "." + CStr(build) + "." + "0"
                        Application.DoEvents()
                        Try
                            myWebClient.DownloadFile(DownloadFile, "C:\TempDir\Mesh-Monitor-Diagnostics-Setup.zip")

                            ' The comparison is between strings: new_ver and the text form of the
                            ' running assembly's version. The message appears only when new_ver
                            ' sorts higher.
                            If new_ver > AboutBox.GetAssemblyVersion().ToString() Then
                                MsgBox("New software realease, rev. " + new_ver + " is available for download.")
                            End If
                            ' The first candidate that downloads ends the search whether or not it
                            ' is newer, so lower names are never tried. Download failures are
                            ' swallowed per candidate.
                            Exit Sub
                        Catch ex As Exception
                        End Try
                    Next
                Next

            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub CheckSoftwareUpdateProcessWork_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
    End Sub
    '-------------------------------------------------------------
    '-----Software update section end-----------------------------
    '-------------------------------------------------------------
    Public Structure Networks
        ''' <summary>
        ''' These three bytes become bytes 3 to 5 of the frame that updatenetwork sends. Zero-padded
        ''' to three digits, they also start the string that the save handler passes to
        ''' register_network.
        ''' </summary>
        Public MeshMagic0 As Byte
        Public MeshMagic1 As Byte
        Public MeshMagic2 As Byte
        Public Counter As UInt16
        Public SIDMap As UInt64
        Public reg As String
    End Structure

    '___________________________________________

    Private Sub CheckMissingNodesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckMissingNodesToolStripMenuItem.Click
        Dim CmdDisplayString As String
        ' A 10-byte frame: two header bytes, then eight map bytes. The &HFF placeholders are all
        ' overwritten before sending.
        Dim msg() As Byte = {&HD3, &H4, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF}
        Try
            msg(0) = &HD3
            msg(1) = &H4

            ' The second header byte is &H4, which is below 16, so "0x0" is written before it by
            ' hand to keep two hex digits.
            CmdDisplayString = "0x" & Hex(msg(0)) & " " & "0x0" & Hex(msg(1))

            ' update_map runs before Map is read, so the frame carries Map as that call leaves it.
            Node_Commands.update_map(NODEUPDATE.CHECKNODES)
            ' Map(0) to Map(7) become bytes 2 to 9. Values below 16 get a leading zero in the log
            ' text, so 10 shows as "0x0A" and 200 shows as "0xC8".
            For i As Integer = 0 To 7
                msg(i + 2) = Map(i)
                If msg(i + 2) < 16 Then
                    CmdDisplayString = CmdDisplayString & " " & "0x0" & Hex(msg(i + 2))
                Else
                    CmdDisplayString = CmdDisplayString & " " & "0x" & Hex(msg(i + 2))
                End If

            Next
            ' Form5's log is built newest first. Mid(..., 5) drops the first four characters of
            ' the menu text.
            Form5.TextBox1.Text = Mid(CheckMissingNodesToolStripMenuItem.Text, 5) & vbCrLf & NormalMessageBarrier & vbCrLf & Form5.TextBox1.Text
            SerialPort1.Write(msg, 0, 10)
            Form5.TextBox1.Text = "TX>" & vbCrLf & CmdDisplayString & vbCrLf & Form5.TextBox1.Text

            ' Set after the frame is written and before display_message_box. The reorganise
            ' handler sets the same message value with a different SID value.
            Current_Message = &HD7
            Current_SID = &H99

            display_message_box()

        Catch ex As Exception
            MsgBox(ex.ToString, , "Checking Missing Nodes Error")
        End Try
    End Sub
    '_________________________________________

    Private Sub ReorganiseNetworkToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReorganiseNetworkToolStripMenuItem.Click
        Dim i As Integer
        Dim lastSID As Integer
        Dim Str As String
        Dim myTimeSpanDraw As TimeSpan
        Dim startime As DateTime
        Dim endtime As DateTime
        Dim GetResourceString As ResourceHandler = New ResourceHandler

        Try

            ' An empty Missing_Map ends the handler after a message, so nothing is sent.
            If Missing_Map = 0 Then
                MsgBox(GetResourceString.GetTranslatedString("NoMissingNodesToBeRemoved"), , GetResourceString.GetTranslatedString("NetworkReOrganiseConfirmation"))
                Exit Sub
            End If

            Str = GetResourceString.GetTranslatedString("RemoveMissingNodes") & "?" & vbCrLf & "("
            ' Lists every set bit from 0 to 63 with a trailing comma. lastSID ends as the highest
            ' set bit. For example, Missing_Map = &H14 gives "(2,4," and lastSID = 4.
            For i = 0 To 63
                If ((Missing_Map >> i) And 1UL) = 1 Then
                    Str = Str & CStr(i) & ","
                    lastSID = i
                End If
            Next
            ' The Mid statement overwrites the final comma with ")", so "(2,4," becomes "(2,4)".
            ' Missing_Map is nonzero here, so at least one comma exists.
            Mid(Str, Str.Length, 1) = ")"

            If MsgBox(Str, vbYesNo, GetResourceString.GetTranslatedString("NetworkReOrganiseConfirmation")) = vbYes Then
                ' Same layout as the frame SetMonitorTargetSID writes: 0x3E, 0x79, a node, then a
                ' SID. Here the SID is 64, the value updatenetwork assigns to monitor_id.
                Dim RawData() As Byte = {&H3E, &H79, lastSID, &H40}

                SerialPort1.Write(RawData, 0, 4)
                startime = Date.Now

                ' Busy-waits about one second while pumping UI events before the map frame is
                ' sent. Seconds is the whole-second component and reaches 1 after one second.
                Do
                    endtime = Date.Now
                    myTimeSpanDraw = endtime.Subtract(startime)
                    Application.DoEvents()
                Loop Until myTimeSpanDraw.Seconds >= 1

                Dim msg() As Byte = {&HD3, &H4, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF}
                Dim CmdDisplayString As String
                msg(0) = &HD3
                msg(1) = &H4

                CmdDisplayString = "0x" & Hex(msg(0)) & " " & "0x0" & Hex(msg(1))

                ' The same map frame as the check handler, except update_map is called with
                ' REMOVEMISSING first.
                Node_Commands.update_map(NODEUPDATE.REMOVEMISSING)

                For i = 0 To 7
                    msg(i + 2) = Map(i)
                    If msg(i + 2) < 16 Then
                        CmdDisplayString = CmdDisplayString & " " & "0x0" & Hex(msg(i + 2))
                    Else
                        CmdDisplayString = CmdDisplayString & " " & "0x" & Hex(msg(i + 2))
                    End If
                Next

                Form5.TextBox1.Text = Mid(ReorganiseNetworkToolStripMenuItem.Text, 5) & vbCrLf & NormalMessageBarrier & vbCrLf & Form5.TextBox1.Text
                SerialPort1.Write(msg, 0, 10)
                Form5.TextBox1.Text = "TX>" & vbCrLf & CmdDisplayString & vbCrLf & Form5.TextBox1.Text

                Current_Message = &HD7
                Current_SID = &HAA
                display_message_box()
            End If
        Catch ex As Exception
            Str = ex.ToString
            MsgBox(Str, , "Network Re-organsie Error")
        End Try
    End Sub


    Private Sub PrintEventsButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintEventsButton.Click
        NetworkHistoryForm.Show()
    End Sub

    ''' <summary>
    ''' Returns False for an empty name or when File.Exists throws. The result of File.Exists itself
    ''' does not change the return value.
    ''' </summary>
    Private Function IsValidFileName1(ByVal name As String) As Boolean
        Try
            If name = "" Then
                Return False
            End If
            IO.File.Exists(name)
        Catch

            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' True whenever a FileInfo can be constructed for the name, whether or not the file exists.
    ''' The save handler uses it on the site name before building file names.
    ''' </summary>
    Public Function IsValidFileName(ByVal name As String) As Boolean
        Try
            Dim myfileinfo As New System.IO.FileInfo(name)
            Return True
        Catch
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Handles the text history and then the PDF history, each independently. Each is tried first
    ''' through the shell's default association, then through two programs by name. A missing file
    ''' gives its own "File not found." message, so up to two messages can appear.
    ''' </summary>
    Private Sub PrintHistoryButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintHistoryButton.Click
        If My.Computer.FileSystem.FileExists(txtnetworkhistoryfile) Then
            Try
                System.Diagnostics.Process.Start(txtnetworkhistoryfile)
            Catch e1 As Exception
                Try
                    System.Diagnostics.Process.Start("notepad.exe", txtnetworkhistoryfile)
                Catch e2 As Exception
                    Try
                        System.Diagnostics.Process.Start("notepad++.exe", txtnetworkhistoryfile)
                    Catch e4 As Exception
                        MsgBox("Install notepad editor!")
                    End Try
                End Try
            End Try
        Else
            MsgBox("File not found.")
        End If

        If My.Computer.FileSystem.FileExists(networkhistoryfile) Then
            Try
                System.Diagnostics.Process.Start(networkhistoryfile)
            Catch e1 As Exception

                Try
                    System.Diagnostics.Process.Start("AcroRd32", networkhistoryfile)
                Catch e2 As Exception
                    Try
                        System.Diagnostics.Process.Start("acrobat", networkhistoryfile)
                    Catch e3 As Exception
                        MsgBox("Instal Acrobat Reader")
                    End Try
                End Try
            End Try
        Else
            MsgBox("File not found.")
        End If
    End Sub

    Private Sub HomePageDisplayBox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HomePageDisplayBox.Click

    End Sub

    Private Sub HomeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HomeToolStripMenuItem.Click
        HomePageDisplayBox.Visible = True
    End Sub


    ''' <summary>
    ''' Relies on NetworkHealthCheck presetting every result to -1, so -1 means not read. Only
    ''' positive FS or CRITICAL_FAULTS values count as faults, so -1 never does.
    ''' </summary>
    Public Function nodes_with_fault(ByRef NumOfnodesChecked As Integer, ByRef NumOfnodesFaulty As Integer) As Boolean
        Dim i As Integer
        Dim Result As Boolean = False
        Dim S_FAULT As Boolean = False
        Dim L_FAULT As Boolean = False

        NumOfnodesChecked = 0
        NumOfnodesFaulty = 0
        '--------------------------------------
        'Perform checks where there is a fault
        For i = 0 To Number_Of_Nodes - 1

            If FAULTS_0x71(Node(i)) <> -1 Then
                ' S_FAULT is true when the OnBase bit is clear, and L_FAULT when BuzzerFailed is
                ' set. This matches the condition that turns a unit orange in NetworkHealthCheck.
                S_FAULT = (Not ((FAULTS_0x71(Node(i)) And SmokeFaults.OnBase) <> 0))
                L_FAULT = ((FAULTS_0x71(Node(i)) And SmokeFaults.BuzzerFailed) <> 0)
            Else
                S_FAULT = False
                L_FAULT = False
            End If

            ' A node counts as checked if its FS was read or either buzzer flag is set.
            If ((FS(Node(i)) <> -1) Or S_FAULT Or L_FAULT) Then
                NumOfnodesChecked = NumOfnodesChecked + 1
                '--------------------------------------
                If FS(Node(i)) > 0 Or RADIO_FAULT_COUNT(Node(i)) = 255 Or CRITICAL_FAULTS(Node(i)) > 0 Or S_FAULT Or L_FAULT Then
                    Result = True
                    NumOfnodesFaulty = NumOfnodesFaulty + 1
                End If
            End If
        Next
        nodes_with_fault = Result

    End Function
    '____________________________________________________________________________
    '____________________________________________________________________________
    Public Sub CheckNodesModel()
        Dim Indx As Integer
        Dim MdlIndx As Integer

        Try
            ' Count is a list parallel to Model, and its own Count gives the length. Every tally
            ' is zeroed before the recount.
            For MdlIndx = 0 To CurrentNetworkNodes.Count.Count - 1
                CurrentNetworkNodes.Count(MdlIndx) = 0
            Next

            For Indx = 0 To Number_Of_Nodes - 1
                ' IndexOf returns -1 for a model not in the list, and such nodes are skipped. Any
                ' exception ends the recount silently, which can leave partial tallies.
                MdlIndx = Array.IndexOf(CurrentNetworkNodes.Model, Model(Node(Indx)))
                If MdlIndx >= 0 Then CurrentNetworkNodes.Count(MdlIndx) += 1
            Next
        Catch

        End Try
    End Sub

    ''' <summary>
    ''' Sets the shared DT from a model string. Several strings can map to the same type. Anything
    ''' unmatched, including an empty model, falls back to SMOKE.
    ''' </summary>
    Public Sub GetDeviceType(ByVal model As String)
        Select Case model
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

    End Sub
    '________________________________________________________________________________________________________________
    'Health_Locate Button
    '________________________________________________________________________________________________________________
    Private Sub HealthLocateButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HealthLocateButton.Click
        DDoDiagnosticsToolStripMenuItem1.PerformClick()
    End Sub

    '________________________________________________________________________________________________________________
    'Form1_Move
    '________________________________________________________________________________________________________________
    Private Sub Form1_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Move
        InstallerDisplayBox.Refresh()
    End Sub

    '________________________________________________________________________________________________________________
    'Form1_Closing
    '________________________________________________________________________________________________________________
    Private Sub Form1_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        ' Yes runs the full save handler, including its waits, before the form closes. The close
        ' is never cancelled.
        If MsgBox("Do you want to save the site network?", MsgBoxStyle.YesNo, "Save Before Exit") = MsgBoxResult.Yes Then
            SaveToolStripMenuItem.PerformClick()
        End If
    End Sub

    Private Sub Transparentbox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Transparentbox1.Click
        HomePageDisplayBox.Visible = False
        InstallerButton.PerformClick()
    End Sub

    Private Sub Transparentbox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        HomePageDisplayBox.Visible = False
        OpenToolStripMenuItem.PerformClick()
    End Sub

    Private Sub Transparentbox3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        HomePageDisplayBox.Visible = False
        SearchButton.PerformClick()
    End Sub

    Private Sub Transparentbox4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        HomePageDisplayBox.Visible = False
        MsgBox("To connect the W2MM to the network do the following:" & vbCrLf & vbCrLf & "1. Click the menu item Command->Reset Monitor." & vbCrLf & "2. Wait 5 seconds for the monitor to fully reset." & vbCrLf & "3. Click " & Chr(34) & "learn In" & Chr(34) & " button on the top right corner then immediately press the test button on one of the network devices.", , "Learn In Process.")
        ' The learn-in button is enabled only after these instructions are shown.
        LearnInButton.Enabled = True

    End Sub

    ''' <summary>
    ''' On Error Resume Next skips any failing statement and continues, so a tile without a tenth
    ''' control does not stop the loop.
    ''' </summary>
    Public Sub update_missing_nodes()
        On Error Resume Next
        Dim i As Integer
        Dim Node_mask As UInt64
        ' The count is rebuilt from zero on every call.
        NumOfnodesMissing = 0
        For i = 0 To Number_Of_Nodes - 1
            ' The shift uses the node's SID, not its row index. For example, Node(i)=5 with
            ' Missing_Map=&H20 puts bit 5 at position 0, so the node is marked.
            Node_mask = Missing_Map >> Node(i)
            If (Node_mask And 1UL) = 1 Then
                PctArray(i).Controls(9).Text = "Missing"
                PctArray(i).Controls(9).ForeColor = Color.Red
                PctArray(i).Controls(9).Visible = True
                NumOfnodesMissing += 1
            Else
                ' Only text this method wrote is cleared, so any other status text on the label is
                ' left alone.
                If PctArray(i).Controls(9).Text = "Missing" Then
                    PctArray(i).Controls(9).Text = ""
                End If
            End If
        Next
    End Sub
End Class
