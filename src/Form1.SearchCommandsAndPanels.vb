' Builds the list of discovered networks as rows of controls, turns a chosen row into a join
' packet, and sends fixed serial commands from menu items. Each command is also written into
' Form5's log box, newest entry first. SortNetworks reads the Network array and uses CheckTag to
' reuse a row already made for the same network. Clicking a row's radio button runs
' NetworkBoxHandler, which fills NewNetworkData and enables the join button. The installer and
' health panels are mutually exclusive: each one, when shown, hides the other and calls
' NodeDisplayBoxMax to halve the node panel, and restores it when closed.
Imports System.Threading

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Despite its name, nothing is reordered. It walks Network(1..NetworkCounts) in order, and for
    ''' each entry whose Counter exceeds 1 it either creates a new row (a radio button plus three
    ''' text boxes) or reuses the existing row, then refreshes the row's text. RemoteNetworkIndex is
    ''' the next free row slot and persists between calls.
    ''' </summary>
    Sub SortNetworks()

        Dim index As Integer

        For i As Integer = 1 To NetworkCounts
            ' Rows are only added while the next free slot is below 11, so row indices never
            ' exceed 10.
            If (Network(i).Counter > 1) And RemoteNetworkIndex < 11 Then
                ' ReDim Preserve grows each array so the slot exists while keeping the earlier
                ' rows' controls.
                ReDim Preserve NetworkBox(RemoteNetworkIndex)
                ReDim Preserve NetworkTextBox1(RemoteNetworkIndex)
                ReDim Preserve NetworkTextBox2(RemoteNetworkIndex)
                ReDim Preserve NetworkTextBox3(RemoteNetworkIndex)

                NetworkBox(RemoteNetworkIndex) = New RadioButton
                NetworkTextBox1(RemoteNetworkIndex) = New TextBox
                NetworkTextBox2(RemoteNetworkIndex) = New TextBox
                NetworkTextBox3(RemoteNetworkIndex) = New TextBox

                Dim index_ As Integer
                Dim found As Boolean
                ' Looks for an existing row whose Tag matches this network index, so repeated
                ' calls update that row instead of adding a duplicate.
                CheckTag(i, found, index_)
                If found = False Then
                    ' The add order matters: radio button, then the three text boxes.
                    ' NetworkBoxHandler finds the first text box at the radio button's position
                    ' plus one.
                    NetworkSearchForm.NetworkSearchTextBox.Controls.Add(NetworkBox(RemoteNetworkIndex))
                    NetworkSearchForm.NetworkSearchTextBox.Controls.Add(NetworkTextBox1(RemoteNetworkIndex))
                    NetworkSearchForm.NetworkSearchTextBox.Controls.Add(NetworkTextBox2(RemoteNetworkIndex))
                    NetworkSearchForm.NetworkSearchTextBox.Controls.Add(NetworkTextBox3(RemoteNetworkIndex))

                    ' Rows are 19 px apart starting at y = 5; for example, row 3 sits at y = 19 *
                    ' 2 + 5 = 43.
                    NetworkBox(RemoteNetworkIndex).Location = New Point((5), 19 * (RemoteNetworkIndex - 1) + (5))
                    NetworkBox(RemoteNetworkIndex).Width = 18
                    NetworkBox(RemoteNetworkIndex).Height = 18
                    ' The three boxes share the container width minus 50 in a 45/27/27 percent
                    ' split. For a width of 450: 400 * 45 / 100 = 180, and 108 for each of the
                    ' other two.
                    NetworkTextBox1(RemoteNetworkIndex).Width = (((NetworkSearchForm.NetworkSearchTextBox.Width - 50) * 45) / 100)
                    NetworkTextBox1(RemoteNetworkIndex).Height = 18
                    NetworkTextBox2(RemoteNetworkIndex).Width = (((NetworkSearchForm.NetworkSearchTextBox.Width - 50) * 27) / 100)
                    NetworkTextBox2(RemoteNetworkIndex).Height = 18
                    NetworkTextBox3(RemoteNetworkIndex).Width = (((NetworkSearchForm.NetworkSearchTextBox.Width - 50) * 27) / 100)
                    NetworkTextBox3(RemoteNetworkIndex).Height = 18

                    NetworkTextBox1(RemoteNetworkIndex).Location = New Point((30), 19 * (RemoteNetworkIndex - 1) + (5))
                    ' Each box starts 5 px after the previous box's right edge. With the widths
                    ' above, box 2 starts at 30 + 180 + 5 = 215 and box 3 at 215 + 108 + 5 = 328.
                    NetworkTextBox2(RemoteNetworkIndex).Location = New Point(NetworkTextBox1(RemoteNetworkIndex).Location.X + NetworkTextBox1(RemoteNetworkIndex).Width + 5, 19 * (RemoteNetworkIndex - 1) + 5)
                    NetworkTextBox3(RemoteNetworkIndex).Location = New Point(NetworkTextBox2(RemoteNetworkIndex).Location.X + NetworkTextBox2(RemoteNetworkIndex).Width + 5, 19 * (RemoteNetworkIndex - 1) + 5)

                    NetworkTextBox1(RemoteNetworkIndex).Font = New Font("Times New Roman", 10, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
                    NetworkTextBox1(RemoteNetworkIndex).BackColor = NetworkSearchForm.NetworkSearchTextBox.BackColor
                    NetworkTextBox1(RemoteNetworkIndex).BorderStyle = BorderStyle.None

                    NetworkTextBox2(RemoteNetworkIndex).Font = New Font("Times New Roman", 10, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
                    NetworkTextBox2(RemoteNetworkIndex).BackColor = NetworkSearchForm.NetworkSearchTextBox.BackColor
                    NetworkTextBox2(RemoteNetworkIndex).BorderStyle = BorderStyle.None

                    NetworkTextBox3(RemoteNetworkIndex).Font = New Font("Times New Roman", 10, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
                    NetworkTextBox3(RemoteNetworkIndex).BackColor = NetworkSearchForm.NetworkSearchTextBox.BackColor
                    NetworkTextBox3(RemoteNetworkIndex).BorderStyle = BorderStyle.None

                    ' The Tag stores the Network array index as a string. CheckTag and
                    ' NetworkBoxHandler convert it back with CInt.
                    NetworkBox(RemoteNetworkIndex).Tag = CStr(i)
                    AddHandler NetworkBox(RemoteNetworkIndex).Click, New EventHandler(AddressOf NetworkBoxHandler)
                    index = RemoteNetworkIndex

                    ' Only a newly created row advances the free-slot counter.
                    RemoteNetworkIndex += 1
                Else
                    ' An existing row is reused, so only its text below is refreshed.
                    index = index_
                End If


                ' Runs for both new and reused rows, so the counter and values stay current.
                ' Format "00" pads to two digits, so 7 becomes "07".
                NetworkTextBox1(index).Text = Network(i).reg
                NetworkTextBox2(index).Text = Format(Network(i).MeshMagic0, "00")
                ' The 12 leading spaces push the counter to the right within its box.
                NetworkTextBox3(index).Text = Space(12) + Format(Network(i).Counter, "00")
                NetworkBox(index).Text = ""

            End If
        Next

        ' Empties the container's own text once all rows are in place.
        NetworkSearchForm.NetworkSearchTextBox.Clear()

    End Sub

    ''' <summary>
    ''' Runs when a network row is picked. It records the network's reg as the selection, moves
    ''' focus to the row's first text box, and builds NewNetworkData: two fixed header bytes, the
    ''' position of the lowest set SIDMap bit, the three MeshMagic bytes, and the eight SIDMap
    ''' bytes.
    ''' </summary>
    Private Sub NetworkBoxHandler(ByVal sender As Object, ByVal e As EventArgs)
        Dim index As Integer
        Dim bit As ULong = &H1
        Dim boxIndex As Integer


        index = CInt(CType(sender, RadioButton).Tag)
        NetworkSearchForm.selected_network = Network(index).reg
        ' Relies on SortNetworks adding each row's first text box right after its radio button.
        boxIndex = NetworkSearchForm.NetworkSearchTextBox.Controls.IndexOf(sender)
        NetworkSearchForm.NetworkSearchTextBox.Controls(boxIndex + 1).Focus()


        NewNetworkData(0) = &H3E
        NewNetworkData(1) = &H78
        ' Byte 2 becomes the position of the lowest set bit of SIDMap. For SIDMap = &H0C, bits 2
        ' and 3 are set, so byte 2 = 2. If SIDMap is zero, no bit matches and byte 2 keeps
        ' whatever it held before.
        For i As Byte = 0 To 63
            If (Network(index).SIDMap And bit) = bit Then
                NewNetworkData(2) = i
                Exit For
            Else
                bit = bit << 1
            End If
        Next
        NewNetworkData(3) = Network(index).MeshMagic0
        NewNetworkData(4) = Network(index).MeshMagic1
        NewNetworkData(5) = Network(index).MeshMagic2
        ' SIDMap is written into bytes 6–13 lowest byte first. For example, &H0102 gives byte 6 =
        ' &H02, byte 7 = &H01, and zeros in the rest.
        bit = Network(index).SIDMap
        NewNetworkData(6) = bit And &HFF
        bit = bit >> 8
        NewNetworkData(7) = bit And &HFF
        bit = bit >> 8
        NewNetworkData(8) = bit And &HFF
        bit = bit >> 8
        NewNetworkData(9) = bit And &HFF
        bit = bit >> 8
        NewNetworkData(10) = bit And &HFF
        bit = bit >> 8
        NewNetworkData(11) = bit And &HFF
        bit = bit >> 8
        NewNetworkData(12) = bit And &HFF
        bit = bit >> 8
        NewNetworkData(13) = bit And &HFF

        ' Join becomes possible only after a row has been picked and the packet built.
        NetworkSearchForm.NetworkJoinButton.Enabled = True
    End Sub

    ''' <summary>
    ''' Sends D3 03 and sets CAL_TEST. Mid(..., 5) drops the menu label's first four characters,
    ''' matching the four leading spaces used in labels such as the data-save item. The TX line is
    ''' prepended after the label, so it shows above it.
    ''' </summary>
    Private Sub RequestLocalSIDMapToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles RequestLocalSIDMapToolStripMenuItem.Click
        Dim Request_Master() As Byte = {&HD3, 3}
        Dim TXData As String
        CAL_TEST = True
        Form5.TextBox1.Text = Mid(Me.RequestLocalSIDMapToolStripMenuItem.Text, 5) + vbCrLf + NormalMessageBarrier + vbCrLf + Form5.TextBox1.Text
        SerialPort1.Write(Request_Master, 0, 2)
        TXData = "0xD3 0x03"
        Form5.TextBox1.Text = "TX>" + vbCrLf + TXData + vbCrLf + Form5.TextBox1.Text
        Me.CommandToolStripMenuItem.HideDropDown()
    End Sub
    ''' <summary>
    ''' The eight-byte packet is assembled from the ZWave_ fields. The write count must match the
    ''' array length. This handler logs only the label, not the bytes.
    ''' </summary>
    Private Sub TestNodeZWaveToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TestNodeZWaveToolStripMenuItem.Click
        Dim ZWave() As Byte = {&H70, ZWave_ID0, ZWave_ID1, ZWave_ID2, ZWave_PR, 1, ZWave_MD0, ZWave_MD1}
        Form5.TextBox1.Text = Mid(Me.TestNodeZWaveToolStripMenuItem.Text, 5) + vbCrLf + NormalMessageBarrier + vbCrLf + Form5.TextBox1.Text
        SerialPort1.Write(ZWave, 0, 8)
    End Sub
    Private Sub AlarmZWaveToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AlarmZWaveToolStripMenuItem.Click
        ' Same layout as the test packet but six bytes, ending in 0 instead of the 1 and MD
        ' fields.
        Dim ZWave() As Byte = {&H50, ZWave_ID0, ZWave_ID1, ZWave_ID2, ZWave_PR, 0}
        Form5.TextBox1.Text = Mid(Me.AlarmZWaveToolStripMenuItem.Text, 5) + vbCrLf + NormalMessageBarrier + vbCrLf + Form5.TextBox1.Text
        SerialPort1.Write(ZWave, 0, 6)
    End Sub
    Private Sub AlarmStopZWaveToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AlarmStopZWaveToolStripMenuItem.Click
        Dim ZWave() As Byte = {&H51, ZWave_ID0, ZWave_ID1, ZWave_ID2, ZWave_PR}
        Form5.TextBox1.Text = Mid(Me.AlarmStopZWaveToolStripMenuItem.Text, 5) + vbCrLf + NormalMessageBarrier + vbCrLf + Form5.TextBox1.Text
        SerialPort1.Write(ZWave, 0, 5)
    End Sub
    ''' <summary>
    ''' Opens Form8 rather than writing to the port.
    ''' </summary>
    Private Sub FaultZWaveToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles FaultZWaveToolStripMenuItem.Click


        Form8.Show()


    End Sub
    Private Sub GetRMIDToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles GetRMIDToolStripMenuItem.Click
        Dim Get_RMID() As Byte = {&HE6}
        Dim TXData As String
        Form5.TextBox1.Text = Mid(Me.GetRMIDToolStripMenuItem.Text, 5) + vbCrLf + NormalMessageBarrier + vbCrLf + Form5.TextBox1.Text
        SerialPort1.Write(Get_RMID, 0, 1)
        TXData = "0xE6"
        Form5.TextBox1.Text = "TX>" + vbCrLf + TXData + vbCrLf + Form5.TextBox1.Text
        Me.CommandToolStripMenuItem.HideDropDown()
    End Sub
    ''' <summary>
    ''' Sends D3 12 65, waits about three seconds, then triggers the diagnostics menu item. Any
    ''' exception, including a failed port write, shows the serial-port setup error.
    ''' </summary>
    Private Sub ResetMonitorToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ResetMonitorToolStripMenuItem.Click
        Dim Reset_Mesh_Monitor() As Byte = {&HD3, &H12, &H65}
        Dim TXData As String
        Try

            If Enable_Data_Saving = True Then
                logger.Write("Reset Mesh Monitor")
            End If

            Form5.TextBox1.Text = "Reset Mesh Monitor" + vbCrLf + NormalMessageBarrier + vbCrLf + Form5.TextBox1.Text
            SerialPort1.Write(Reset_Mesh_Monitor, 0, 3)
            TXData = "0xD3 0x12 0x65"
            If Enable_Data_Saving = True Then
                logger.Write("TX>" + vbCrLf + TXData)
            End If
            Form5.TextBox1.Text = "TX>" + vbCrLf + TXData + vbCrLf + Form5.TextBox1.Text

            Dim Timeout As DateTime = System.DateTime.Now
            Dim WaitTime As System.TimeSpan

            ' Busy-waits while DoEvents keeps the window responsive, so other handlers, including
            ' this one, can run during the wait. Seconds is the seconds component of the elapsed
            ' time, which is enough for a three-second threshold.
            Do
                WaitTime = System.DateTime.Now.Subtract(Timeout)
                Application.DoEvents()
            Loop Until WaitTime.Seconds >= 3

            Me.DDoDiagnosticsToolStripMenuItem.PerformClick()
        Catch ex As Exception
            Dim ResHandler As New ResourceHandler
            MessageBox.Show(ResHandler.GetTranslatedString("SerialPortSetupError"), ResHandler.GetTranslatedString("Error_"), MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Linear search over the filled rows, 1 to RemoteNetworkIndex - 1. status is reset first, but
    ''' index is written only on a match, so callers must check status before using index.
    ''' </summary>
    Private Sub CheckTag(ByVal i As Integer, ByRef status As Boolean, ByRef index As Integer)
        status = False
        For j As Integer = 1 To RemoteNetworkIndex - 1
            If CInt(NetworkBox(j).Tag) = i Then
                status = True
                index = j
                Exit For
            End If
        Next

    End Sub
    ''' <summary>
    ''' Sends &amp;H3E &amp;H76. TXData is the same two bytes shown as text ("&gt;v").
    ''' </summary>
    Private Sub ToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripMenuItem1.Click
        Dim Save_Network_Info() As Byte = {&H3E, &H76}
        Dim TXData As String
        Try
            If Enable_Data_Saving = True Then
                logger.Write("Save Network Information")
            End If

            Form5.TextBox1.Text = "Save Network Information" + vbCrLf + NormalMessageBarrier + vbCrLf + Form5.TextBox1.Text
            SerialPort1.Write(Save_Network_Info, 0, 2)
            TXData = ">v"
            If Enable_Data_Saving = True Then
                logger.Write("TX>" + vbCrLf + TXData)
            End If
            Form5.TextBox1.Text = "TX>" + vbCrLf + TXData + vbCrLf + Form5.TextBox1.Text
        Catch ex As Exception
            Dim ResHandler As New ResourceHandler
            MessageBox.Show(ResHandler.GetTranslatedString("SerialPortSetupError"), ResHandler.GetTranslatedString("Error_"), MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Val reads the leading number from the combo text, so "12abc" gives 12. CByte throws for
    ''' values outside 0–255, and the catch shows the exception. The log shows the value in hex, so
    ''' 12 appears as "C".
    ''' </summary>
    Private Sub E8ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles E8ToolStripMenuItem.Click
        Dim value As Integer
        Try
            value = CByte(Val(ToolStripComboBox1.Text))
            Dim Get_CTRL_Stats() As Byte = {&HE8, value}
            Form5.TextBox1.Text = "TX>" + Mid(E8ToolStripMenuItem.Text, 5) + " " + Hex(value) + vbCrLf + NormalMessageBarrier + vbCrLf + Form5.TextBox1.Text
            SerialPort1.Write(Get_CTRL_Stats, 0, 2)
            Me.CommandToolStripMenuItem.HideDropDown()
            CAL_TEST = True
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub
    Private Sub E6ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles E6ToolStripMenuItem.Click
        Try
            Dim Get_RF_Stats() As Byte = {&HE6}
            Form5.TextBox1.Text = "TX>" + Mid(E6ToolStripMenuItem.Text, 5) + vbCrLf + NormalMessageBarrier + vbCrLf + Form5.TextBox1.Text
            SerialPort1.Write(Get_RF_Stats, 0, 1)
            Me.CommandToolStripMenuItem.HideDropDown()
            CAL_TEST = True
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub
    Private Sub E2ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles E2ToolStripMenuItem.Click
        Try
            Dim Get_MCU_Stats() As Byte = {&HE2}
            Form5.TextBox1.Text = "TX>" + Mid(E2ToolStripMenuItem.Text, 5) + vbCrLf + NormalMessageBarrier + vbCrLf + Form5.TextBox1.Text
            SerialPort1.Write(Get_MCU_Stats, 0, 1)
            Me.CommandToolStripMenuItem.HideDropDown()
            CAL_TEST = True
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' The text box is parsed as hex by prefixing "&amp;H", so "1F" sends &amp;H1F (31), followed
    ''' by &amp;H7E. Values above FF overflow CByte and are reported through the catch.
    ''' </summary>
    Private Sub D1ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles D1ToolStripMenuItem.Click
        Try
            Dim Get_Data() As Byte = {CByte(Val("&H" + ToolStripTextBox1.Text)), &H7E}
            Form5.TextBox1.Text = "TX>" + ToolStripTextBox1.Text + vbCrLf + NormalMessageBarrier + vbCrLf + Form5.TextBox1.Text
            SerialPort1.Write(Get_Data, 0, 2)
            Me.CommandToolStripMenuItem.HideDropDown()
            CAL_TEST = True
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' The startup message is modal, so the background update check starts only after it is
    ''' dismissed.
    ''' </summary>
    Private Sub Form1_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        Dim MyResources As New ResourceHandler
        MsgBox(MyResources.GetTranslatedString("StartupMessage"), MsgBoxStyle.OkOnly, "")

        CheckSoftwareUpdateProcessWork.RunWorkerAsync()

    End Sub
    ''' <summary>
    ''' Toggles saving. The label always names the opposite action and keeps four leading spaces,
    ''' which Mid(..., 5) strips elsewhere.
    ''' </summary>
    Private Sub DisableDataSaveToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DisableDataSaveToolStripMenuItem.Click
        If Enable_Data_Saving = True Then
            Enable_Data_Saving = False
            DisableDataSaveToolStripMenuItem.Text = "    Enable Data Save"
        Else
            Enable_Data_Saving = True
            DisableDataSaveToolStripMenuItem.Text = "    Disable Data Save"
        End If
    End Sub
    ''' <summary>
    ''' The editors are reloaded from the stored values only when no edits are pending, so pending
    ''' edits survive reopening the panel. Once the site name is a valid filename, the box is locked
    ''' because that name becomes the file name.
    ''' </summary>
    Private Sub InstallerButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles InstallerButton.Click

        If InstallerSiteTextChanged = False Then
            InstallerNameText.Text = Installer.Name
            InstallerCompanyText.Text = Installer.Company
            InstallerCountryList.Text = Installer.Country

            SiteNameText.Text = NetSite.Name
            SiteAddressText.Text = NetSite.Address
            SiteCityText.Text = NetSite.City
            SiteCountryList.Text = NetSite.Country
            SitePostCodeText.Text = NetSite.PostCode
            SiteOwnerText.Text = NetSite.Owner
            SiteDateTimePicker.Value = NetSite.CreatedDate
        End If

        InstallerDisplayBoxShow(True)

        If IsValidFileName(SiteNameText.Text) = False Then
            MsgBox("The site name is used as the filename for saving (registering) the network. Please enter a valid name.", MsgBoxStyle.OkOnly, "Network Registering Name")
        Else
            SiteNameText.Enabled = False
        End If


    End Sub
    ''' <summary>
    ''' Copies the New* values into the stored records only when edits are flagged. The flag is
    ''' cleared either way, so the next open reloads from the stored values.
    ''' </summary>
    Private Sub InstallerOkButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles InstallerOkButton.Click
        If InstallerSiteTextChanged = True Then
            Installer.Name = NewInstaller.Name
            Installer.Company = NewInstaller.Company
            Installer.Country = NewInstaller.Country

            NetSite.Name = NewNetSite.Name
            NetSite.Address = NewNetSite.Address
            NetSite.City = NewNetSite.City
            NetSite.Country = NewNetSite.Country
            NetSite.PostCode = NewNetSite.PostCode
            NetSite.Owner = NewNetSite.Owner
            NetSite.CreatedDate = NewNetSite.CreatedDate
        End If
        InstallerSiteTextChanged = False
        InstallerDisplayBoxShow(False)
    End Sub
    Private Sub InstallerCancelButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles InstallerCancelButton.Click
        ' Clearing the flag discards pending edits, because the next open reloads the editors from
        ' the stored values.
        InstallerSiteTextChanged = False
        InstallerDisplayBoxShow(False)
    End Sub
    ''' <summary>
    ''' Resets the stored values, the pending values and the editors together. Both dates become the
    ''' current time.
    ''' </summary>
    Private Sub Installer_Site_Clear()
        Installer.Name = ""
        NewInstaller.Name = ""
        Installer.Company = ""
        NewInstaller.Company = ""
        Installer.Country = ""
        NewInstaller.Country = ""

        NetSite.Name = ""
        NewNetSite.Name = ""
        NetSite.Address = ""
        NewNetSite.Address = ""
        NetSite.City = ""
        NewNetSite.City = ""
        NetSite.Country = ""
        NewNetSite.Country = ""
        NetSite.PostCode = ""
        NewNetSite.PostCode = ""
        NetSite.Owner = ""
        NewNetSite.Owner = ""
        NetSite.CreatedDate = System.DateTime.Now
        NewNetSite.CreatedDate = System.DateTime.Now

        InstallerNameText.Text = ""
        InstallerCompanyText.Text = ""
        InstallerCountryList.Text = ""

        SiteNameText.Text = ""
        SiteAddressText.Text = ""
        SiteCityText.Text = ""
        SiteCountryList.Text = ""
        SitePostCodeText.Text = ""
        SiteOwnerText.Text = ""
        SiteDateTimePicker.Value = System.DateTime.Now
    End Sub
    ''' <summary>
    ''' Showing the installer panel hides the health panel and halves the node panel. Hiding it
    ''' restores the full height.
    ''' </summary>
    Private Sub InstallerDisplayBoxShow(ByVal show As Boolean)
        If show = True Then
            NodeDisplayBoxMax(False)
            HealthDisplayBox.Visible = False
            InstallerDisplayBox.Visible = True
        Else
            InstallerDisplayBox.Visible = False
            NodeDisplayBoxMax(True)
        End If
    End Sub
    Private Sub HealthButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles HealthButton.Click
        HealthDisplayBoxShow(True)
        ' A check already in progress is not restarted; a second click only shows the panel again.
        If NetworkHealthCheckBusy = False Then
            NetworkHealthCheckBusy = True
            HealthCancelButton.Text = "Cancel"
            NetworkHealthCheck()
        End If
    End Sub
    Private Sub HealthOkButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles HealthOkButton.Click
        HealthDisplayBoxShow(False)
    End Sub
    Private Sub HealthCancelButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles HealthCancelButton.Click
        ' RequestAbort signals a running check to stop. The busy flag is cleared at once so a new
        ' check can start.
        RequestAbort = True
        NetworkHealthCheckBusy = False
        HealthDisplayBoxShow(False)
    End Sub
    Private Sub HealthDisplayBoxShow(ByVal show As Boolean)
        If show = True Then
            NodeDisplayBoxMax(False)
            InstallerDisplayBox.Visible = False
            ' Layout is forced before the panel becomes visible and is given focus.
            HealthDisplayBox.PerformLayout()
            HealthDisplayBox.Visible = True
            HealthDisplayBox.Select()
        Else
            HealthDisplayBox.Visible = False
            NodeDisplayBoxMax(True)
        End If
    End Sub
    ''' <summary>
    ''' Full height is Me.Height minus the logo height, 60 * hf and 90. For Me.Height 800, logo 100
    ''' and hf 1, that is 610.
    ''' </summary>
    Private Sub NodeDisplayBoxMax(ByVal maximise As Boolean)
        If maximise = True Then
            NodeDisplayBox.Height = (Me.Height - (LogoDisplayBox.Height) - (60 * hf) - 90)
            NodeDisplayBox.Location = New Point(7, InstallerButton.Location.Y + InstallerButton.Height + (16 * hf))
        Else
            ' Half height (305 in the example above). The panel is also moved down by its own new
            ' height, leaving the space above it for the installer or health panel.
            NodeDisplayBox.Height = (Me.Height - (LogoDisplayBox.Height) - (60 * hf) - 90) / 2
            NodeDisplayBox.Location = New Point(7, InstallerButton.Location.Y + (InstallerButton.Height + (16 * hf)) + NodeDisplayBox.Height)

        End If
    End Sub

End Class
