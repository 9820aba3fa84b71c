Imports System.ComponentModel
Imports System.IO.Ports

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Creates and joins what the form declares but the designer does not make: the serial port,
    ''' the node panels and their tool-tip, the health rows, the home page's click areas, the
    ''' scroll bars, the update check worker and the group border painters. The commands stay
    ''' off until Detect finds the monitor (EnableCommands).
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' The port object is made here, before any handler can write to it; writing while it is
        ' not open throws, and each command handler's Catch reports that.
        SerialPort1 = New SerialPort()
        initialise_faults()
        wf = 1
        hf = 1

        ' The panels' parts are designer children of the form; each panel box holds its own.
        For Each part As Control In New Control() {InstallerDetailsLabel, SiteDetailsLabel, InstallerGroupBox, SiteGroupBox, InstallerOkButton, InstallerCancelButton}
            InstallerDisplayBox.Controls.Add(part)
        Next
        For Each part As Control In New Control() {HealthStatusLabel, HealthStatusText, HealthSpinner, HealthStatusLabel2, HighlightLabel, HealthCancelButton, HealthOkButton, HealthLocateButton, HealthStatusText1, HealthStatusText2, HealthStatusText3, HealthStatusText4, HealthStatusText5, HealthStatusText6, HealthStatusText7, HealthStatusText8}
            HealthDisplayBox.Controls.Add(part)
        Next
        HomePageDisplayBox.Controls.Add(Transparentbox1)
        ' The panels open over the home page.
        InstallerDisplayBox.BringToFront()
        HealthDisplayBox.BringToFront()

        ' One panel per node slot; every part of a panel answers the click and the hover.
        For i As Integer = 0 To PctArray.Length - 1
            PctArray(i) = New MyPictureBox
            PctArray(i).Visible = False
            NodeDisplayBox.Controls.Add(PctArray(i))
            ' The handlers go on the box and on each child it holds at this point, and
            ' ClickHandler and the hover handlers read sender.TabIndex. A child that is added to a
            ' box later gets no handlers.
            For Each part As Control In New Control() {PctArray(i)}.Concat(PctArray(i).Controls.Cast(Of Control))
                AddHandler part.Click, AddressOf ClickHandler
                AddHandler part.MouseHover, AddressOf MouseHoverHandler
                AddHandler part.MouseLeave, AddressOf MouseLeaveHandler
            Next
        Next
        ' clear_nodes reads PctArray(i).Controls, so it can only run after every slot has been
        ' created above.
        clear_nodes()
        ' The tooltip belongs to the form rather than NodeDisplayBox, because update_tooltipbox
        ' places it from MousePosition minus the form's location. BringToFront keeps it drawn
        ' above the panels.
        ToolTipBox = New MyToolTipBox
        ToolTipBox.Visible = False
        Controls.Add(ToolTipBox)
        ToolTipBox.BringToFront()

        ' Health rows sit under the header texts: SID, location, model, then the five LEDs.
        Dim headers() As TextBox = {HealthStatusText4, HealthStatusText5, HealthStatusText6, HealthStatusText7, HealthStatusText8}
        For i As Integer = 0 To SIDText.Length - 1
            ' Rows are spaced by exactly scroll_offset, so one scroll step moves the list by one
            ' row. For example, with Bottom 40 and scroll_offset 20, row 2 sits at y = 84.
            Dim y As Integer = HealthStatusText1.Bottom + 4 + i * scroll_offset
            SIDText(i) = HealthRowText(HealthStatusText1, y)
            LocationText(i) = HealthRowText(HealthStatusText2, y)
            ModelText(i) = HealthRowText(HealthStatusText3, y)
            For j As Integer = 0 To headers.Length - 1
                StatusLED(i, j) = New PictureBox
                ' Each 16x16 LED is centred under its header. For example, a header at Left 300
                ' with Width 60 puts the LED at 300 + 30 - 8 = 322.
                StatusLED(i, j).SetBounds(headers(j).Left + headers(j).Width \ 2 - 8, y + 1, 16, 16)
                StatusLED(i, j).BackgroundImageLayout = ImageLayout.Zoom
                StatusLED(i, j).Visible = False
                HealthDisplayBox.Controls.Add(StatusLED(i, j))
            Next
        Next

        ' The home page's click areas: installer details, open network, search, learn-in help.
        Transparentbox2 = New PictureBox
        Transparentbox3 = New PictureBox
        Transparentbox4 = New PictureBox
        Dim area As Integer = 1
        For Each box As PictureBox In New PictureBox() {Transparentbox2, Transparentbox3, Transparentbox4}
            box.BackColor = Color.Transparent
            ' area runs from 1 to 3, so each box sits one box width plus 50 pixels right of the
            ' last. For example, with Transparentbox1 at Left 10 and Width 100, the boxes land at
            ' 160, 310 and 460.
            box.SetBounds(Transparentbox1.Left + area * (Transparentbox1.Width + 50), Transparentbox1.Top, Transparentbox1.Width, Transparentbox1.Height)
            HomePageDisplayBox.Controls.Add(box)
            area += 1
        Next
        AddHandler Transparentbox2.Click, AddressOf Transparentbox2_Click
        AddHandler Transparentbox3.Click, AddressOf Transparentbox3_Click
        AddHandler Transparentbox4.Click, AddressOf Transparentbox4_Click

        vScrollBar1.Dock = DockStyle.Right
        ' The range covers the node area down to 20 rows of loc_y_offset below loc_y_ref plus 112
        ' pixels. Integer division by scroll_offset turns that height into scroll steps.
        vScrollBar1.Maximum = (loc_y_ref + 20 * loc_y_offset + 112) \ scroll_offset
        NodeDisplayBox.Controls.Add(vScrollBar1)
        AddHandler vScrollBar1.ValueChanged, AddressOf vScrollBar1_ValueChanged
        HealthvScrollBar.Dock = DockStyle.Right
        ' There is one step per health row, which matches HealthvScrollBar_ValueChanged moving
        ' every row by scroll_offset per step.
        HealthvScrollBar.Maximum = SIDText.Length
        HealthDisplayBox.Controls.Add(HealthvScrollBar)
        AddHandler HealthvScrollBar.ValueChanged, AddressOf HealthvScrollBar_ValueChanged

        CheckSoftwareUpdateProcessWork = New BackgroundWorker
        AddHandler CheckSoftwareUpdateProcessWork.DoWork, AddressOf CheckSoftwareUpdateProcessWork_DoWork
        AddHandler CheckSoftwareUpdateProcessWork.RunWorkerCompleted, AddressOf CheckSoftwareUpdateProcessWork_RunWorkerCompleted
        AddHandler InstallerGroupBox.Paint, AddressOf InstallergroupBox_Paint
        AddHandler SiteGroupBox.Paint, AddressOf SitegroupBox_Paint

        Installer_Site_Clear()
        ' The flag is cleared after Installer_Site_Clear, so it starts False whatever the clear
        ' did to the fields.
        InstallerSiteTextChanged = False
        NodeDisplayBoxMax(True)

        FileToolStripMenuItem.Enabled = False
        CommandToolStripMenuItem.Enabled = False
        NetworkOrganiseToolStripMenuItem.Enabled = False
        LanguageToolStripMenuItem.Enabled = False
        ViewToolStripMenuItem.Enabled = False
        InstallerButton.Enabled = False
        SearchButton.Enabled = False
        HealthButton.Enabled = False
    End Sub

    ''' <summary>
    ''' Makes a read-only, borderless box in its header's column at height y, with the panel's
    ''' colour so it reads like a label. It starts hidden, and because it sits in HealthDisplayBox
    ''' the health scroll handler can move it.
    ''' </summary>
    Private Function HealthRowText(ByVal header As TextBox, ByVal y As Integer) As TextBox
        Dim text As New TextBox
        text.SetBounds(header.Left, y, header.Width, 18)
        text.ReadOnly = True
        text.BorderStyle = BorderStyle.None
        text.BackColor = HealthDisplayBox.BackColor
        text.Visible = False
        HealthDisplayBox.Controls.Add(text)
        Return text
    End Function

    ' Each step of a scroll bar moves its rows by scroll_offset pixels.
    Private Sub vScrollBar1_ValueChanged(ByVal sender As Object, ByVal e As EventArgs)
        For Each pct As MyPictureBox In PctArray
            ' Only the change since the last value is applied. For example, going from a saved 2
            ' to 5 moves every slot up by 3 * scroll_offset, and going back moves them down again.
            pct.Top -= (vScrollBar1.Value - vscrollBar1Saved) * scroll_offset
        Next
        ' The saved value must be updated after the move; otherwise the next change would be
        ' measured from a stale value and the slots would drift.
        vscrollBar1Saved = vScrollBar1.Value
    End Sub

    Private Sub HealthvScrollBar_ValueChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim rows As New List(Of Control)
        rows.AddRange(SIDText)
        rows.AddRange(LocationText)
        rows.AddRange(ModelText)
        ' Empty LED cells are skipped. HighlightLabel is moved with the rows so the highlight
        ' stays on the row it marks.
        rows.AddRange(StatusLED.Cast(Of Control).Where(Function(led) led IsNot Nothing))
        rows.Add(HighlightLabel)
        For Each row As Control In rows
            row.Top -= (HealthvScrollBar.Value - HealthvscrollBarSaved) * scroll_offset
        Next
        HealthvscrollBarSaved = HealthvScrollBar.Value
    End Sub

    Private Sub MessagesToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MessagesToolStripMenuItem.Click
        ' Activate brings Form5 to the front when it is already open; it is the log window that
        ' the command handlers prepend to.
        Form5.Show()
        Form5.Activate()
    End Sub

    Private Sub HelpToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles HelpToolStripMenuItem1.Click
        AboutBox.ShowDialog()
    End Sub

    ' The user manual is a plain text beside the program, opened as PrintHistoryButton opens its
    ' files.
    Private Sub UserManualToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles UserManualToolStripMenuItem.Click
        Dim manual As String = IO.Path.Combine(Application.StartupPath, "UserManual.txt")
        Try
            ' The first attempt opens the file with its associated program. If that throws, it is
            ' opened in notepad by name, and only when both fail is the user told.
            System.Diagnostics.Process.Start(manual)
        Catch e1 As Exception
            Try
                System.Diagnostics.Process.Start("notepad.exe", manual)
            Catch e2 As Exception
                MsgBox("Install notepad editor!")
            End Try
        End Try
    End Sub

    Private Sub JoinNetworkExternallyToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles JoinNetworkExternallyToolStripMenuItem.Click
        ' PerformClick raises the click only when SearchButton can be selected. Since Form1_Load
        ' disables it, this item does nothing until the button is enabled.
        SearchButton.PerformClick()
    End Sub

    Private Sub ChirpMonitorToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ChirpMonitorToolStripMenuItem.Click
        ' One flag drives both the menu check mark and Label1's visibility, so the two always
        ' match.
        monitor_chirps = Not monitor_chirps
        ChirpMonitorToolStripMenuItem.Checked = monitor_chirps
        Label1.Visible = monitor_chirps
    End Sub

    ' The remote status of the node chosen in ToolStripComboBox4, as the node dialog's Status
    ' button asks for it.
    Private Sub DDoDiagnosticsToolStripMenuItem8_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DDoDiagnosticsToolStripMenuItem8.Click
        Try
            Dim inst_id As Integer
            Dim tx_str As String
            Form5.TextBox1.Text = Mid(DDoDiagnosticsToolStripMenuItem8.Text, 5) + vbCrLf + NormalMessageBarrier + vbCrLf + Form5.TextBox1.Text
            ' Val gives 0 for text that is not a number, so an empty combo box targets node 0.
            inst_id = Val(ToolStripComboBox4.Text)
            SetMonitorTargetSID(inst_id)
            ' This pads the hex ID to two digits. For example, 5 is sent as ">S 05" and 31 as ">S
            ' 1F".
            If (inst_id < 16) Then
                tx_str = ">S 0" + Hex(inst_id)
            Else
                tx_str = ">S " + Hex(inst_id)
            End If
            SerialPort1.Write(tx_str)
            Form5.TextBox1.Text = "TX>" + vbCrLf + tx_str + vbCrLf + Form5.TextBox1.Text
            CommandToolStripMenuItem.HideDropDown()
            ' &HD9 is 217 in decimal; the message number and the target SID are both set before
            ' display_message_box is called.
            Current_Message = &HD9
            Current_SID = inst_id
            display_message_box()
        Catch ex As Exception
            ' Any failure, including a write to a closed port, is shown with the full exception
            ' text, and the steps after the failing line are skipped.
            MsgBox(ex.ToString)
        End Try
    End Sub

    ' The Language menu: ResourceHandler answers in the chosen language from then on; English is
    ' the neutral texts.
    Private Sub LanguageItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles EnglishToolStripMenuItem.Click, GermanToolStripMenuItem.Click, FrenchToolStripMenuItem.Click, NederlandsToolStripMenuItem.Click
        ' English maps to the empty culture name, which is the invariant culture, so
        ' ResourceHandler falls back to the neutral texts. The lookup works because sender is
        ' always one of the four handled items.
        Dim languages As New Dictionary(Of ToolStripMenuItem, String) From {{EnglishToolStripMenuItem, ""}, {GermanToolStripMenuItem, "de"}, {FrenchToolStripMenuItem, "fr"}, {NederlandsToolStripMenuItem, "nl"}}
        ResourceHandler.Language = New Globalization.CultureInfo(languages(sender))
        For Each item As ToolStripMenuItem In languages.Keys
            ' Every language item is unchecked except the one that was clicked, so exactly one
            ' stays checked.
            item.Checked = item Is sender
        Next
    End Sub

End Class
