' Runs a network health check over a serial link to a mesh monitor, stores the site and installer
' details typed into the form, saves and loads network files, and finds the port the monitor is
' on. Each Request function first points the monitor at a node through SetMonitorTargetSID. It
' then sends a command frame and pumps the message loop until a shared response variable becomes
' -1 or its retries run out. NetworkHealthCheck then reads the per-node arrays to colour its
' status LEDs. Opening a file runs updatenetwork, which rebuilds the node list from the 64-bit
' mesh map and writes a 14-byte frame to the port; set_port must set Comms_Flag before the command
' menus are enabled.
Imports System.IO
Imports System.IO.Ports

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Queries each listed node in turn and paints five LEDs per row: column 0 shows the unit as a
    ''' whole, 1 the fault-detail bits, 2 radio or critical status, 3 critical faults alone, and 4
    ''' the fault event log. A LED stays clear when its query is skipped for that model or gets no
    ''' valid reply. If any query returns False, meaning RequestAbort was raised, Exit For ends the
    ''' whole scan at once, but the closing messages below still run.
    ''' </summary>
    Private Sub NetworkHealthCheck()
        ' faultfound later reveals the Locate button and the replacement steps; buzzererror shows
        ' the orange-fault notice. An orange unit alone does not set faultfound.
        Dim faultfound As Boolean = False
        Dim buzzererror As Boolean = False

        HealthLocateButton.Visible = False

        ' All result arrays start at -1, so a node that is skipped or aborted keeps no value from
        ' an earlier check.
        For i As Integer = 0 To Number_Of_Nodes - 1
            FS(Node(i)) = -1
            CRITICAL_FAULTS(Node(i)) = -1
            RADIO_FAULT_COUNT(Node(i)) = -1
            Fault_Events_log(Node(i)) = -1
        Next

        For i As Integer = 0 To Number_Of_Nodes - 1
            Dim buzzerunitfault As Boolean = False
            ' Slots holding -1 are empty, and the monitor's own ID is never queried.
            If (Node(i) <> -1) And (Node(i) <> monitor_id) Then

                HealthSpinner.Visible = True
                HealthStatusLabel2.Text = vbNewLine & vbNewLine & Space(20) & "Checking node " & Node(i).ToString & "....."
                ' Clears all five LEDs, so only results from this pass show on the row.
                For j As Integer = 0 To 4
                    StatusLED(i, j).BackgroundImage = ClearLED_bmp
                    StatusLED(i, j).WaitOnLoad = True
                    StatusLED(i, j).Visible = True
                Next

                HighlightLabel.Visible = False
                HighlightLabel.SendToBack()
                ' Moves the highlight marker to 10 pixels right of this row's location box,
                ' marking the node being checked.
                HighlightLabel.Location = New Point(LocationText(i).Location.X + LocationText(i).Width + 10, LocationText(i).Location.Y)
                HighlightLabel.Visible = True

                SIDText(i).Text = Node(i)
                SIDText(i).Visible = True

                LocationText(i).Text = NodeLocation(Node(i))
                LocationText(i).Visible = True

                ModelText(i).Text = Model(Node(i))
                ModelText(i).Visible = True

                ' An empty model triggers an ID query. Once RequestIDResponse reaches -1, the
                ' model box is written again from whatever Model holds then.
                If Model(Node(i)) = "" Then
                    If Not RequestID(Node(i)) Then
                        Exit For
                    Else
                        If (RequestIDResponse = -1) Then
                            ModelText(i).Text = Model(Node(i))
                        End If
                    End If
                End If


                ' The buzzer query goes only to the one model named here, and only when its
                ' three-byte device ID is not all zero.
                If (Model(Node(i)) = "WST-632") And ((Device_ID(Node(i), 0) <> 0) Or (Device_ID(Node(i), 1) <> 0) Or (Device_ID(Node(i), 2) <> 0)) Then

                    If Not RequestBuzzerDetails(Node(i)) Then
                        Exit For
                    Else
                        If (RequestBuzzerDetailsResponse = -1) Then
                            If (FAULTS_0x71(Node(i)) <> -1) Then
                                ' The unit is shown orange when BuzzerFailed is set in the reply or
                                ' OnBase is clear. Orange takes priority over the red or green
                                ' that the fault details would put on the same LED.
                                If ((FAULTS_0x71(Node(i)) And SmokeFaults.BuzzerFailed) <> 0) Or ((FAULTS_0x71(Node(i)) And SmokeFaults.OnBase) = 0) Then
                                    StatusLED(i, 0).BackgroundImage = OrangeLED_bmp
                                    buzzerunitfault = True
                                    buzzererror = True
                                Else
                                    StatusLED(i, 0).BackgroundImage = ClearLED_bmp
                                End If
                            Else
                                ' no response
                            End If
                        Else
                            'bad response
                        End If

                    End If
                End If

                FS(Node(i)) = -1
                ' Three models skip the fault-detail query. Example: FS = &H04 turns LED 1 red for
                ' most models, because &H04 And &HC is nonzero. It turns LED 1 green for the two
                ' models tested against &H10. Any nonzero FS turns LED 0 red unless the buzzer
                ' check already made it orange.
                If (Model(Node(i)) <> "W2-TSL") And (Model(Node(i)) <> "IFG-100") And (Model(Node(i)) <> "IFG-200") Then
                    If (Device_ID(Node(i), 0) <> 0) Or (Device_ID(Node(i), 1) <> 0) Or (Device_ID(Node(i), 2) <> 0) Then
                        If Not RequestFaultDetails(Node(i)) Then
                            Exit For
                        Else
                            If (RequestFaultDetailsResponse = -1) Then
                                If (FS(Node(i)) <> &H0) Then
                                    If Not (buzzerunitfault) Then
                                        StatusLED(i, 0).BackgroundImage = RedLED_bmp
                                        faultfound = True
                                    End If

                                    If (Model(Node(i)) = "W2-LFS-630") Or (Model(Node(i)) = "W2-SVP-630") Then
                                        If ((FS(Node(i)) And &H10) <> 0) Then
                                            StatusLED(i, 1).BackgroundImage = RedLED_bmp
                                        Else
                                            StatusLED(i, 1).BackgroundImage = GreenLED_bmp
                                        End If
                                    Else
                                        If ((FS(Node(i)) And &HC) <> 0) Then
                                            StatusLED(i, 1).BackgroundImage = RedLED_bmp
                                        Else
                                            StatusLED(i, 1).BackgroundImage = GreenLED_bmp
                                        End If
                                    End If
                                Else
                                    If Not (buzzerunitfault) Then
                                        StatusLED(i, 0).BackgroundImage = GreenLED_bmp
                                    End If
                                    StatusLED(i, 1).BackgroundImage = GreenLED_bmp
                                End If
                            End If
                        End If
                    End If
                End If

                ' Both values are reset so that only the new reply decides. LED 2 goes red when
                ' the radio fault count is exactly 255 or any critical fault is set; LED 3 shows
                ' the critical part alone. Example: a count of 3 with CRITICAL_FAULTS 0 gives two
                ' green LEDs.
                CRITICAL_FAULTS(Node(i)) = -1
                RADIO_FAULT_COUNT(Node(i)) = -1
                If Not RequestRemoteStatus(Node(i)) Then
                    Exit For
                Else
                    If (RequestRemoteStatusResponse = -1) Then
                        If ((RADIO_FAULT_COUNT(Node(i))) = 255) Or (CRITICAL_FAULTS(Node(i)) <> 0) Then
                            StatusLED(i, 2).BackgroundImage = RedLED_bmp
                            faultfound = True
                            If (CRITICAL_FAULTS(Node(i)) <> 0) Then
                                StatusLED(i, 3).BackgroundImage = RedLED_bmp
                            Else
                                StatusLED(i, 3).BackgroundImage = GreenLED_bmp
                            End If
                        Else
                            StatusLED(i, 2).BackgroundImage = GreenLED_bmp
                            StatusLED(i, 3).BackgroundImage = GreenLED_bmp
                        End If
                    End If

                End If

                Fault_Events_log(Node(i)) = -1
                ' The event log is read only for the three models named here, with a non-zero
                ' device ID. Any value other than 0 turns LED 4 red and counts as a fault.
                If (Model(Node(i)) = "WST-630") Or (Model(Node(i)) = "ST-630-DE") Or (Model(Node(i)) = "WST-632") Then
                    If ((Device_ID(Node(i), 0) <> 0) Or (Device_ID(Node(i), 1) <> 0) Or (Device_ID(Node(i), 2) <> 0)) Then
                        If Not RequestFaultEvents(Node(i)) Then
                            Exit For
                        Else
                            If (RequestFaultEventsResponse = -1) Then
                                If (Fault_Events_log(Node(i)) = 0) Then
                                    StatusLED(i, 4).BackgroundImage = GreenLED_bmp
                                Else
                                    StatusLED(i, 4).BackgroundImage = RedLED_bmp
                                    faultfound = True
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Next

        ' Reached after the last node or after an aborted query; the cancel button is relabelled
        ' Finish either way.
        HealthSpinner.Visible = False
        HealthStatusLabel2.Text = ""

        HealthCancelButton.Text = "Finish"
        HighlightLabel.Visible = False

        ' Shown once, however many units turned orange.
        If buzzererror Then
            MsgBox("Only WST-632 is capable of reporting On/Off base status on demand." & vbNewLine _
                   & "If you see fault shown as Orange, please note that device will not" & vbNewLine _
                   & "sound for identification due to nature of fault.", , "WST-632 Fault")
        End If

        If (faultfound) Then
            HealthLocateButton.Visible = True

            MsgBox("To replace faulty units, please do the following:" & vbNewLine _
                 & "1. If unit location is not provided before, click the ""Sound Faulty Units"" button to locate them." & vbNewLine _
                 & "2. Remove and unlearn the units by pressing the RM button one short followed by one long press." & vbNewLine _
                 & "3. Perform missing node check by clicking the main menu item Network Organise->Check missing nodes." & vbNewLine _
                 & "4. Re-organise network by clicking the main menu item Network Organise->Re-organise network." & vbNewLine _
                 & "5. When completed successfully, disconnect the mesh monitor and learn in new units.", , "Replacing Unit Process")


        End If

    End Sub

    ''' <summary>
    ''' Sends a 4-byte frame holding the first listed node whose ID differs from sid, plus sid
    ''' itself, then waits about a second while still pumping messages. Returns that node's ID. If
    ''' every slot equals sid, or there are no nodes, nothing is sent and 0 is returned.
    ''' </summary>
    Function SetMonitorTargetSID(sid As Integer) As Integer
        Dim Oldtargetsid As Integer

        For j As Integer = 0 To Number_Of_Nodes - 1
            If Node(j) <> sid Then
                Dim data As Byte() = New Byte() {&H3E, &H79, Node(j), sid}
                SerialPort1.Write(data, 0, 4)
                Oldtargetsid = Node(j)
                Dim myTimer As DateTime = DateTime.Now
                Dim Delay As TimeSpan
                Do
                    Delay = DateTime.Now.Subtract(myTimer)

                    Application.DoEvents()
                Loop While Delay.Seconds < 1

                Exit For
            End If
        Next

        Return Oldtargetsid
    End Function

    ''' <summary>
    ''' Puts sid into RequestIDResponse as a marker and sends the 4-byte query up to three times.
    ''' Each trial waits up to MessageResponseWaitingTime seconds for the variable to become -1,
    ''' while DoEvents lets other handlers run. Returns False only when RequestAbort is set. Three
    ''' timeouts still return True, so callers must check RequestIDResponse = -1 before using the
    ''' result. The other Request functions below follow the same pattern.
    ''' </summary>
    Private Function RequestID(sid As Integer) As Boolean

        Dim TrialNo As Integer = 0
        Dim data As Byte() = New Byte() {&HD3, &H6, sid, &H1}
        'clear abort flag
        RequestAbort = False
        RequestIDResponse = sid
        Do
            TrialNo += 1

            ' The monitor target is set again on every trial, which adds about a second before
            ' each send.
            SetMonitorTargetSID(sid)

            ' New log lines are put before the existing text, so the newest trial shows at the
            ' top.
            Form5.TextBox1.Text = "Request ID Information, SID" & sid.ToString & " ,Trial " & TrialNo.ToString & vbNewLine & NormalMessageBarrier & vbNewLine & Form5.TextBox1.Text
            SerialPort1.Write(data, 0, 4)

            Dim myTimer As DateTime = DateTime.Now
            Dim Delay As TimeSpan
            Do
                Delay = DateTime.Now.Subtract(myTimer)

                Application.DoEvents()
            Loop While Not (RequestIDResponse = -1) And Not (Delay.Seconds >= MessageResponseWaitingTime) And Not RequestAbort

        Loop While Not (TrialNo >= 3) And Not (RequestIDResponse = -1) And Not RequestAbort

        Return Not (RequestAbort)
    End Function

    ''' <summary>
    ''' Sends an ASCII command instead of a byte frame, with the same three-trial wait on
    ''' RequestRemoteStatusResponse.
    ''' </summary>
    Private Function RequestRemoteStatus(sid As Integer) As Boolean

        Dim datastring As String
        Dim TrialNo As Integer = 0

        'clear abort flag
        RequestAbort = False
        RequestRemoteStatusResponse = sid
        Do
            TrialNo += 1

            SetMonitorTargetSID(sid)

            Form5.TextBox1.Text = "Request Remote Status, SID" & sid.ToString & " ,Trial " & TrialNo.ToString & vbNewLine & NormalMessageBarrier & vbNewLine & Form5.TextBox1.Text
            ' Pads the ID to two hex digits: sid 10 gives ">S 0A" and sid 20 gives ">S 14".
            If sid < 16 Then
                datastring = ">S" & " " & "0" & Hex(sid)
            Else
                datastring = ">S" & " " & Hex(sid)
            End If

            SerialPort1.Write(datastring)

            Dim myTimer As DateTime = DateTime.Now
            Dim Delay As TimeSpan
            Do
                Delay = DateTime.Now.Subtract(myTimer)

                Application.DoEvents()
            Loop While Not (RequestRemoteStatusResponse = -1) And Not (Delay.Seconds >= MessageResponseWaitingTime) And Not RequestAbort

        Loop While Not (TrialNo >= 3) And Not (RequestRemoteStatusResponse = -1) And Not RequestAbort

        Return Not (RequestAbort)
    End Function

    ''' <summary>
    ''' Builds an 8-byte frame from the node's device ID, priority and module ID, and waits on
    ''' RequestBuzzerDetailsResponse under the same retry and abort rules.
    ''' </summary>
    Private Function RequestBuzzerDetails(sid As Integer) As Boolean
        Dim TrialNo As Integer = 0
        Dim respdelay As DateTime
        Dim Delay As TimeSpan

        Dim data As Byte() = New Byte() {&HC1, Device_ID(sid, 0), Device_ID(sid, 1), Device_ID(sid, 2), Device_Priority(sid), Mod_ID(sid, 0), Mod_ID(sid, 1), &H4}
        'clear abort flag
        RequestAbort = False
        RequestBuzzerDetailsResponse = sid
        Do
            TrialNo += 1

            SetMonitorTargetSID(sid)
            SerialPort1.Write(data, 0, 8)

            Form5.TextBox1.Text = "Request Buzzer Fault Test, SID" & sid.ToString & " ,Trial " & TrialNo.ToString & vbNewLine & NormalMessageBarrier & vbNewLine & Form5.TextBox1.Text
            respdelay = DateTime.Now
            Do
                Delay = DateTime.Now.Subtract(respdelay)

                Application.DoEvents()
            Loop While Not (RequestBuzzerDetailsResponse = -1) And Not (Delay.Seconds >= MessageResponseWaitingTime) And Not RequestAbort

        Loop While Not (TrialNo >= 3) And Not (RequestBuzzerDetailsResponse = -1) And Not RequestAbort

        Return Not (RequestAbort)
    End Function

    ''' <summary>
    ''' Sends a 7-byte frame of device ID and module ID, and waits on RequestFaultDetailsResponse.
    ''' NetworkHealthCheck reads the reply from FS.
    ''' </summary>
    Private Function RequestFaultDetails(sid As Integer) As Boolean
        Dim TrialNo As Integer = 0

        Dim data As Byte() = New Byte() {&H72, Device_ID(sid, 0), Device_ID(sid, 1), Device_ID(sid, 2), Mod_ID(sid, 0), Mod_ID(sid, 1), &H0}
        Dim respdelay As DateTime
        Dim Delay As TimeSpan

        'clear abort flag
        RequestAbort = False
        RequestFaultDetailsResponse = sid
        Do
            TrialNo += 1

            SetMonitorTargetSID(sid)
            SerialPort1.Write(data, 0, 7)
            Form5.TextBox1.Text = "Request Fault Details, SID" & sid.ToString & " ,Trial " & TrialNo.ToString & vbNewLine & NormalMessageBarrier & vbNewLine & Form5.TextBox1.Text
            respdelay = DateTime.Now
            Do
                Delay = DateTime.Now.Subtract(respdelay)

                Application.DoEvents()
            Loop While Not (RequestFaultDetailsResponse = -1) And Not (Delay.Seconds >= MessageResponseWaitingTime) And Not RequestAbort

        Loop While Not (TrialNo >= 3) And Not (RequestFaultDetailsResponse = -1) And Not RequestAbort


        Return Not (RequestAbort)
    End Function


    ''' <summary>
    ''' Sends a 7-byte frame of device ID, module ID and a final command byte, and waits on
    ''' RequestFaultEventsResponse. NetworkHealthCheck reads the result from Fault_Events_log.
    ''' </summary>
    Private Function RequestFaultEvents(sid As Integer) As Boolean
        Dim TrialNo As Integer = 0
        Dim RESET_FAULT_EVENTS As Byte = &H74
        Dim data As Byte() = New Byte() {&HC5, Device_ID(sid, 0), Device_ID(sid, 1), Device_ID(sid, 2), Mod_ID(sid, 0), Mod_ID(sid, 1), RESET_FAULT_EVENTS}
        Dim respdelay As DateTime
        Dim Delay As TimeSpan

        'clear abort flag
        RequestAbort = False
        RequestFaultEventsResponse = sid
        Do
            TrialNo += 1

            SetMonitorTargetSID(sid)

            SerialPort1.Write(data, 0, 7)
            Form5.TextBox1.Text = "Request Fault Events, SID" & sid.ToString & " ,Trial " & TrialNo.ToString & vbNewLine & NormalMessageBarrier & vbNewLine & Form5.TextBox1.Text

            respdelay = DateTime.Now
            Do
                Delay = DateTime.Now.Subtract(respdelay)

                Application.DoEvents()
            Loop While Not (RequestFaultEventsResponse = -1) And Not (Delay.Seconds >= MessageResponseWaitingTime) And Not RequestAbort

        Loop While Not (TrialNo >= 3) And Not (RequestFaultEventsResponse = -1) And Not RequestAbort


        Return Not (RequestAbort)
    End Function

    ''' <summary>
    ''' Disables the health check button before the search form opens.
    ''' </summary>
    Private Sub SearchButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SearchButton.Click
        HealthButton.Enabled = False
        NetworkSearchForm.Show()
    End Sub

    ''' <summary>
    ''' Each site and installer handler copies its control's value into NewNetSite or NewInstaller
    ''' and raises InstallerSiteTextChanged. No value is checked here.
    ''' </summary>
    Private Sub SiteNameText_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles SiteNameText.TextChanged
        NewNetSite.Name = SiteNameText.Text
        InstallerSiteTextChanged = True
    End Sub

    Private Sub SiteAddressText_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles SiteAddressText.TextChanged
        NewNetSite.Address = SiteAddressText.Text
        InstallerSiteTextChanged = True
    End Sub

    Private Sub SiteCityText_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles SiteCityText.TextChanged
        NewNetSite.City = SiteCityText.Text
        InstallerSiteTextChanged = True
    End Sub

    Private Sub SiteCountryList_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles SiteCountryList.SelectedIndexChanged
        NewNetSite.Country = SiteCountryList.Text
        InstallerSiteTextChanged = True
    End Sub

    Private Sub SitePostCodeText_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles SitePostCodeText.TextChanged
        NewNetSite.PostCode = SitePostCodeText.Text
        InstallerSiteTextChanged = True
    End Sub

    Private Sub SiteOwnerText_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles SiteOwnerText.TextChanged
        NewNetSite.Owner = SiteOwnerText.Text
        InstallerSiteTextChanged = True
    End Sub

    Private Sub SiteDateTimePicker_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles SiteDateTimePicker.ValueChanged
        NewNetSite.CreatedDate = SiteDateTimePicker.Value
        InstallerSiteTextChanged = True

    End Sub

    Private Sub InstallerNameText_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InstallerNameText.TextChanged
        NewInstaller.Name = InstallerNameText.Text

        InstallerSiteTextChanged = True
    End Sub

    Private Sub InstallerCompanyText_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InstallerCompanyText.TextChanged
        NewInstaller.Company = InstallerCompanyText.Text

        InstallerSiteTextChanged = True

    End Sub

    Private Sub InstallerCountryList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InstallerCountryList.SelectedIndexChanged
        NewInstaller.Country = InstallerCountryList.Text

        InstallerSiteTextChanged = True

    End Sub
    ''' <summary>
    ''' Draws an orange frame whose top edge is at y = 12. The top line is left out between x = 6
    ''' and x = 180. A new pen is made and disposed on every paint.
    ''' </summary>
    Private Sub InstallergroupBox_Paint(sender As Object, e As PaintEventArgs)
        ' Create pen.
        Dim myGraphics As Graphics = e.Graphics
        Dim myPen As Pen
        myPen = New Pen(System.Drawing.Color.Orange, 1)
        Dim box As Rectangle = CType(sender, Control).ClientRectangle

        myGraphics.DrawLine(myPen, 0, 12, 0, box.Height - 1)
        myGraphics.DrawLine(myPen, 0, 12, 6, 12)
        myGraphics.DrawLine(myPen, 180, 12, box.Width - 1, 12)
        myGraphics.DrawLine(myPen, box.Width - 1, 12, box.Width - 1, box.Height - 1)
        myGraphics.DrawLine(myPen, box.Width - 1, box.Height - 1, 0, box.Height - 1)
        myPen.Dispose()

    End Sub
    ''' <summary>
    ''' Same frame as the installer box, but the top line is left out between x = 6 and x = 135.
    ''' </summary>
    Private Sub SitegroupBox_Paint(sender As Object, e As PaintEventArgs)
        ' Create pen.
        Dim myGraphics As Graphics = e.Graphics
        Dim myPen As Pen
        myPen = New Pen(System.Drawing.Color.Orange, 1)
        Dim box As Rectangle = CType(sender, Control).ClientRectangle

        myGraphics.DrawLine(myPen, 0, 12, 0, box.Height - 1)
        myGraphics.DrawLine(myPen, 0, 12, 6, 12)
        myGraphics.DrawLine(myPen, 135, 12, box.Width - 1, 12)
        myGraphics.DrawLine(myPen, box.Width - 1, 12, box.Width - 1, box.Height - 1)
        myGraphics.DrawLine(myPen, box.Width - 1, box.Height - 1, 0, box.Height - 1)
        myPen.Dispose()

    End Sub

    ''' <summary>
    ''' Saves the current network to three files, records it with register_network, starts the
    ''' history log, and then prints and merges PDFs.
    ''' </summary>
    Private Sub SaveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveToolStripMenuItem.Click
        'Save the network running on the mesh monitor. The name of it will be file name and also used for  backup stocktake

        If (Not IsValidFileName(SiteNameText.Text)) Then
            MsgBox("The site name is used as the filename for saving (registering) the network. Please enter a valid name.", MsgBoxStyle.OkOnly, "Network Registering Name")
            Exit Sub
        End If
        Try
            'Save information with filename with dateandtime instead for network history
            Dim filenamewithdatetime As String = NetSite.Name & "_" & DateTime.Now.ToString("dd.MM.yyy_HH.mm")

            ' Example: magic values 7, 12 and 200 with site name Site give "007*012*200*Site@@"
            ' followed by the current time.
            register_network(Format(ThisNetwork.MeshMagic0, "000") + "*" + Format(ThisNetwork.MeshMagic1, "000") + "*" + Format(ThisNetwork.MeshMagic2, "000") + "*" + NetSite.Name + "@@" + DateTime.Now.ToString)

            ' The .spr file and the same-named .xml backup are overwritten on each save; the third
            ' file uses the time-stamped name.
            Dim networkfile As New Mesh_Monitor_Utility.W2MM.DeviceStatusXML(network_directory + "\\" + NetSite.Name + ".spr")
            networkfile.Serialise()

            Dim networkbackupfile As New Mesh_Monitor_Utility.W2MM.DeviceStatusXML(networkbackup_directory + "\\" + NetSite.Name + ".xml")
            networkbackupfile.Serialise()

            Dim networkbackupfileforstocktake As New Mesh_Monitor_Utility.W2MM.DeviceStatusXML(networkbackup_directory + "\\" + filenamewithdatetime + ".xml")
            networkbackupfileforstocktake.Serialise()

            PrintHistoryButton.Enabled = False


            logger.create(networkhistory_directory + "\\" + NetSite.Name)
            Dim TimeOut As DateTime = DateTime.Now
            Dim Delay As TimeSpan
            ' Waits up to about 5 seconds while PrinterBusy is still true.
            Do
                Delay = DateTime.Now.Subtract(TimeOut)
                Application.DoEvents()
            Loop While ((Delay.Seconds < 5) And PrinterBusy)


            Dim printhandler As New Mesh_Monitor_Utility.W2MM.PrintHandler()
            printhandler.PrintNetworkToPdfWithPrinterSearch()

            TimeOut = DateTime.Now
            ' A fixed pause of about 5 seconds before the merge, whatever the print step did.
            Do
                Delay = DateTime.Now.Subtract(TimeOut)
                Application.DoEvents()
            Loop While (Delay.Seconds < 5)

            printhandler.pdfmerge()

            SiteNameText.Enabled = False
            PrintHistoryButton.Visible = True
            PrintEventsButton.Visible = True
            ' PrinterBusy is cleared only when every step succeeds.
            PrinterBusy = False
        Catch ex As Exception
            ' Any exception skips the steps after it, so some files may already have been written
            ' when the message appears.
            MsgBox(ex.ToString(), , "Saving network problem")
        End Try
    End Sub


    Private Sub OpenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenToolStripMenuItem.Click

        OpenFileDialog.InitialDirectory = network_directory
        OpenFileDialog.Filter = "WiSafe2 Networks|*.spr"
        OpenFileDialog.FileName = "*.spr"
        OpenFileDialog.Title = "Please Select Network File"

        ' The installer page is cancelled before loading and reopened after, so it shows the
        ' loaded data.
        If (OpenFileDialog.ShowDialog() = DialogResult.OK) Then
            InstallerCancelButton.PerformClick()
            OpenNetworkFile(OpenFileDialog.FileName)
            HomePageDisplayBox.Visible = False
            InstallerButton.PerformClick()
        End If

    End Sub

    ''' <summary>
    ''' Deserialising fills the shared network state. updatenetwork then sends it to the monitor
    ''' over the serial port, and learning-in, re-organising and node remove and test are turned
    ''' off.
    ''' </summary>
    Public Sub OpenNetworkFile(path As String)
        Dim networkfile As New Mesh_Monitor_Utility.W2MM.DeviceStatusXML(path)
        networkfile.Deserialise()
        updatenetwork()
        logger.create(networkhistory_directory + "\\" + NetSite.Name)
        PrintHistoryButton.Visible = True
        PrintEventsButton.Visible = True
        LearnIn_Flag = False
        ReorganiseNetworkToolStripMenuItem.Enabled = False
        Node_Commands.RemoveButton.Enabled = False
        Node_Commands.TestButton.Enabled = False
    End Sub

    ''' <summary>
    ''' Splits Mesh_Map into eight bytes, registers a node for each set bit, and then sends a
    ''' 14-byte frame with the first free ID, the three magic values and the eight map bytes.
    ''' </summary>
    Private Sub updatenetwork()
        Dim remaining_map As ULong

        Dim slot As Integer
        Dim sid As Integer
        Dim map_byte As Byte

        Dim mask As Byte
        Dim counter As Integer
        Dim counter2 As Integer

        ' Update the Mesh Map
        remaining_map = Mesh_Map
        sid = 0
        ' The monitor ID is fixed at 64, just above the 0 to 63 range that the map bits cover.
        monitor_id = 64

        ' Update the Map array
        For counter = 0 To 7
            ' The low byte comes first. Example: Mesh_Map = &H0102 gives Map(0) = &H02 and Map(1)
            ' = &H01, so nodes 1 and 8 are registered.
            Map(counter) = CType(remaining_map And &HFF&, Byte)
            map_byte = Map(counter)
            remaining_map = remaining_map >> 8
            For counter2 = 1 To 8

                If ((map_byte And &H1) <> 0) Then

                    check_node(sid, slot)

                    ' Each present node gets a timer value of 200 and a signal value of at least
                    ' 20.
                    Node_Timer(slot) = 200

                    If (R_S_S_I(slot) <= 0) Then
                        R_S_S_I(slot) = 20
                    End If
                End If
                ' Shifts to the next bit, while sid keeps counting across bytes so it runs from
                ' 0 to 63.
                map_byte = CType(map_byte \ 2, Byte)
                sid += 1
            Next 'counter2
        Next 'counter

        mesh_id = ThisNetwork.MeshMagic0

        Dim resourcehandler As New ResourceHandler
        Label2.Text = resourcehandler.GetTranslatedString("MeshID") & mesh_id
        Label2.Visible = True


        mask = &H1
        NewNetworkData(0) = &H3E
        NewNetworkData(1) = &H78
        remaining_map = Mesh_Map


        ' Finds the lowest clear bit. Example: Mesh_Map = &H7 gives 3. If all 64 bits are set,
        ' NewNetworkData(2) keeps its earlier value.
        For counter2 = 0 To 63

            If (CByte(remaining_map And mask) <> mask) Then
                NewNetworkData(2) = counter2
                Exit For
            Else
                remaining_map >>= 1
            End If
        Next

        NewNetworkData(3) = ThisNetwork.MeshMagic0
        NewNetworkData(4) = ThisNetwork.MeshMagic1
        NewNetworkData(5) = ThisNetwork.MeshMagic2
        NewNetworkData(6) = (Map(0) And &HFF)
        NewNetworkData(7) = (Map(1) And &HFF)
        NewNetworkData(8) = (Map(2) And &HFF)
        NewNetworkData(9) = (Map(3) And &HFF)
        NewNetworkData(10) = (Map(4) And &HFF)
        NewNetworkData(11) = (Map(5) And &HFF)
        NewNetworkData(12) = (Map(6) And &HFF)
        NewNetworkData(13) = (Map(7) And &HFF)
        ' The flag is raised before the frame is written.
        updatenetworkflag = True

        SerialPort1.Write(NewNetworkData, 0, 14)

    End Sub


    Private Sub HistoryReportToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HistoryReportToolStripMenuItem.Click
        NetworkHistoryForm.Show()
    End Sub

    Private Sub Init_Comms()
        serialport_detect()
    End Sub

    ''' <summary>
    ''' Tries each port name the system reports and stops at the first one where set_port sets
    ''' Comms_Flag. If none answers, a message is shown and the port is closed.
    ''' </summary>
    Private Sub serialport_detect()
        Dim port As String
        SerialPort1.Close()
        For Each port In SerialPort.GetPortNames()
            set_port(port)
            If Comms_Flag Then
                Exit Sub
            End If
        Next
        MsgBox("Unable to detect Mesh Monitor. Please connect one.", , "W2MM Failed Communication.")
        SerialPort1.Close()
    End Sub

    ''' <summary>
    ''' Opens the port at 57600 baud, 8 data bits, no parity and one stop bit, sends the single byte
    ''' &amp;HE6, waits about 250 ms, and reads whatever has arrived.
    ''' </summary>
    Public Sub set_port(ByVal port As String)
        Dim data As Byte()
        Dim buf_index As Integer
        Dim Current_Time As DateTime
        Dim Delay As TimeSpan

        data = New Byte() {&HE6}

        ' Any error jumps to ERR_set_port, which stops Timer1 and leaves Comms_Flag false.
        On Error GoTo ERR_set_port
        Comms_Flag = False
        SerialPort1.Close()
        SerialPort1.PortName = port
        SerialPort1.BaudRate = 57600
        SerialPort1.DataBits = 8
        SerialPort1.Parity = Ports.Parity.None
        SerialPort1.StopBits = Ports.StopBits.One
        SerialPort1.ReadTimeout = 250

        SerialPort1.Open()
        If SerialPort1.IsOpen Then
            Flush_Serial()
            SerialPort1.Write(data, 0, 1)
            Current_Time = DateTime.Now
            Do
                Delay = DateTime.Now.Subtract(Current_Time)
                Application.DoEvents()
            Loop While Delay.Milliseconds < 250
            ' buf_index is never assigned, so the reply is stored from index 0.
            Serial_buffer_count = SerialPort1.Read(Serial_buffer, buf_index, SerialPort1.BytesToRead)
            ' The port is accepted only for exactly 7 bytes starting with &HE7. Only then is
            ' Timer1 started and the menus enabled.
            If ((Serial_buffer_count = 7) And (Serial_buffer(0) = &HE7)) Then
                Timer1.Enabled = True
                Comms_Flag = True
                EnableCommands()
            Else
                Timer1.Enabled = False
                Comms_Flag = False
            End If
        Else
            Timer1.Enabled = False
            Comms_Flag = False
        End If
        Exit Sub

ERR_set_port:
        Timer1.Enabled = False
        Comms_Flag = False
    End Sub

    ''' <summary>
    ''' Discards pending input. Exceptions are ignored, so an error here does not stop the caller.
    ''' </summary>
    Public Sub Flush_Serial()

        Try
            SerialPort1.ReadExisting()
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' The health check button is enabled only when HealthButtonEnableFlag is set; the other menus
    ''' and buttons always are.
    ''' </summary>
    Public Sub EnableCommands()
        FileToolStripMenuItem.Enabled = True
        CommandToolStripMenuItem.Enabled = True
        NetworkOrganiseToolStripMenuItem.Enabled = True
        LanguageToolStripMenuItem.Enabled = True
        ViewToolStripMenuItem.Enabled = True

        InstallerButton.Enabled = True
        SearchButton.Enabled = True
        If (HealthButtonEnableFlag) Then
            HealthButton.Enabled = True
        End If

    End Sub

    Private Sub DetectToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DetectToolStripMenuItem.Click
        Init_Comms()
    End Sub

    ''' <summary>
    ''' Prints the current network through PrintHandler, without the PDF merge that saving does.
    ''' </summary>
    Private Sub PrintToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintToolStripMenuItem.Click
        Dim printhandler As New Mesh_Monitor_Utility.W2MM.PrintHandler()
        printhandler.PrintNetwork()
    End Sub

End Class
