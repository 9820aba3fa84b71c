' Saves the network's site, installer, ID and per-node status data held on Form1 to an XML file,
' and loads it back. Serialise rebuilds the document from scratch under a Network_Details root
' with Site_Details, Installer_Details, ID_Details and Node_Details sections, and one SID element
' per node. Deserialise looks up those same tag names and writes the values back into Form1.
' Groups of numbers are stored as comma-terminated text and parsed by cutting at each comma in
' turn. Both methods use the one path given to the constructor and replace the shared document
' field on each call.
Imports Microsoft.Win32
Imports System.Xml
Imports System.IO
Imports System.Globalization

Namespace W2MM
Public Class DeviceStatusXML

    ''' <summary>
    ''' Both Serialise and Deserialise replace this with a fresh XmlDocument before using it, so
    ''' nothing from an earlier save or load carries over; the instance made here is never read.
    ''' </summary>
    Private document As XmlDocument = New XmlDocument
    ''' <summary>
    ''' Saving and loading both use this path, and Serialise overwrites whatever file is already
    ''' there.
    ''' </summary>
    Private file_path As String

    Public Sub New(ByVal file As String)
        file_path = file
    End Sub


    ''' <summary>
    ''' Each element name written here must match the name Deserialise looks up, because the reader
    ''' skips any element it cannot find and leaves that Form1 field as it was.
    ''' </summary>
    Public Sub Serialise()
        document = New XmlDocument

        '
        ' Saves the Network_Details
        '
        Dim network_details_node As XmlNode = document.CreateElement("Network_Details")
        ' Network_Details is the single root; Deserialise finds every section through paths that
        ' start with it.
        document.AppendChild(network_details_node)

        Dim site_details_node As XmlElement = document.CreateElement("Site_Details")
        network_details_node.AppendChild(site_details_node)
        Dim name As XmlElement = document.CreateElement("Name")
        name.InnerText = Form1.NetSite.Name
        site_details_node.AppendChild(name)
        Dim address As XmlElement = document.CreateElement("Address")
        address.InnerText = Form1.NetSite.Address
        site_details_node.AppendChild(address)
        Dim city As XmlElement = document.CreateElement("City")
        city.InnerText = Form1.NetSite.City
        site_details_node.AppendChild(city)
        Dim country As XmlElement = document.CreateElement("Country")
        country.InnerText = Form1.NetSite.Country
        site_details_node.AppendChild(country)
        Dim code As XmlElement = document.CreateElement("Post_Code")
        code.InnerText = Form1.NetSite.PostCode
        site_details_node.AppendChild(code)
        Dim owner As XmlElement = document.CreateElement("Owner")
        owner.InnerText = Form1.NetSite.Owner
        site_details_node.AppendChild(owner)
        Dim date_time As XmlElement = document.CreateElement("Site_Date")
        ' CStr formats the date using the current culture, and Deserialise reads it back with
        ' CDate, which also uses the current culture, so the text round-trips when both run under
        ' the same culture settings.
        date_time.InnerText = CStr(Form1.NetSite.CreatedDate)
        site_details_node.AppendChild(date_time)

        Dim installer_details As XmlNode = document.CreateElement("Installer_Details")
        network_details_node.AppendChild(installer_details)
        Dim name_install As XmlElement = document.CreateElement("Name")
        name_install.InnerText = Form1.Installer.Name
        installer_details.AppendChild(name_install)
        ' Deserialise looks up this exact spelling, so renaming the tag on only one side would
        ' stop the company from loading.
        Dim company As XmlElement = document.CreateElement("Comapany")
        company.InnerText = Form1.Installer.Company
        installer_details.AppendChild(company)
        Dim country_install As XmlElement = document.CreateElement("Country")
        country_install.InnerText = Form1.Installer.Country
        installer_details.AppendChild(country_install)

        Dim id_details As XmlNode = document.CreateElement("ID_Details")
        network_details_node.AppendChild(id_details)
        Dim net_id As XmlElement = document.CreateElement("Network_ID")
        ' Every value is followed by a comma, including the last one, so the reader finds a comma
        ' after each number; for 1, 2 and 3 the text is "1,2,3,".
        net_id.InnerText = CStr(Form1.ThisNetwork.MeshMagic0) & "," & CStr(Form1.ThisNetwork.MeshMagic1) & "," & CStr(Form1.ThisNetwork.MeshMagic2) & ","
        id_details.AppendChild(net_id)
        Dim net_map As XmlElement = document.CreateElement("Network_Map")
        ' Stored as decimal text, which ULong.TryParse in Deserialise reads back.
        net_map.InnerText = CStr(Form1.Mesh_Map)
        id_details.AppendChild(net_map)

        Dim node_details As XmlNode = document.CreateElement("Node_Details")
        network_details_node.AppendChild(node_details)

        ' The index runs over positions in Form1.Node, but every array below is indexed by the SID
        ' stored there, not by the position. The SID is saved so that Deserialise can put each
        ' value back into the same slot; if Node(0) holds 5, the first SID element carries
        ' SID_Number 5 and the values of slot 5.
        For index As Integer = 0 To Number_Of_Nodes - 1

            Dim node_index As Integer = Form1.Node(index)

            Dim nodes As XmlNode = document.CreateElement("SID")
            node_details.AppendChild(nodes)

            Dim sid_number As XmlElement = document.CreateElement("SID_Number")
            sid_number.InnerText = CStr(node_index)
            nodes.AppendChild(sid_number)

            Dim device_id As XmlElement = document.CreateElement("Device_ID")
            ' Uses the same comma-terminated form as Network_ID, with three values per device;
            ' Model_ID below uses two.
            device_id.InnerText = CStr(Form1.Device_ID(node_index, 0)) & "," & CStr(Form1.Device_ID(node_index, 1)) & "," & CStr(Form1.Device_ID(node_index, 2)) & ","
            nodes.AppendChild(device_id)

            Dim model As XmlElement = document.CreateElement("Model")
            model.InnerText = Form1.Model(node_index)
            nodes.AppendChild(model)

            Dim model_id As XmlElement = document.CreateElement("Model_ID")
            model_id.InnerText = CStr(Form1.Mod_ID(node_index, 0)) & "," & CStr(Form1.Mod_ID(node_index, 1)) & ","
            nodes.AppendChild(model_id)

            Dim device_priority As XmlElement = document.CreateElement("Priority")
            device_priority.InnerText = CStr(Form1.Device_Priority(node_index))
            nodes.AppendChild(device_priority)

            Dim sid_map As XmlElement = document.CreateElement("SID_MAP")
            sid_map.InnerText = Form1.NodeMap(node_index)
            nodes.AppendChild(sid_map)

            Dim fw_r As XmlElement = document.CreateElement("FW_REVISION")
            ' Saved in hexadecimal, and Deserialise adds an &h prefix before calling Val so the
            ' text is read as hex again; a revision of 26 is saved as "1A".
            fw_r.InnerText = Hex(Form1.FW_REV(node_index))
            nodes.AppendChild(fw_r)

            Dim bv As XmlElement = document.CreateElement("Battery_Voltage")
            bv.InnerText = CStr(Form1.BV(node_index))
            nodes.AppendChild(bv)

            Dim bvnl As XmlElement = document.CreateElement("NO_Load_BV")
            bvnl.InnerText = CStr(Form1.BVNL(node_index))
            nodes.AppendChild(bvnl)

            Dim bvwl As XmlElement = document.CreateElement("With_Load_BV")
            bvwl.InnerText = CStr(Form1.BVWL(node_index))
            nodes.AppendChild(bvwl)

            Dim fs As XmlElement = document.CreateElement("Fault_Status")
            fs.InnerText = CStr(Form1.FS(node_index))
            nodes.AppendChild(fs)

            Dim critical_fault As XmlElement = document.CreateElement("Critical_Faults")
            critical_fault.InnerText = CStr(Form1.CRITICAL_FAULTS(node_index))
            nodes.AppendChild(critical_fault)

            Dim faults_0x71 As XmlElement = document.CreateElement("Fault_Flags")
            faults_0x71.InnerText = CStr(Form1.FAULTS_0x71(node_index))
            nodes.AppendChild(faults_0x71)

            Dim fault_events As XmlElement = document.CreateElement("Fault_Events")
            fault_events.InnerText = CStr(Form1.Fault_Events_log(node_index))
            nodes.AppendChild(fault_events)

            Dim location As XmlElement = document.CreateElement("Location")
            location.InnerText = Form1.NodeLocation(node_index)
            nodes.AppendChild(location)

            Dim comments As XmlElement = document.CreateElement("Comments")
            comments.InnerText = Form1.NodeComments(node_index)
            nodes.AppendChild(comments)


        Next

        ' Save writes the whole document in one step and replaces any existing file at file_path.
        document.Save(file_path)
    End Sub


    ''' <summary>
    ''' Loads file_path and copies its values into Form1. It throws if the file has no Site_Details
    ''' or Installer_Details section. An element missing inside a section is skipped, and that field
    ''' keeps its current value.
    ''' </summary>
    Public Sub Deserialise()
        document = New XmlDocument
        ' With no resolver set, loading does not fetch external resources such as a DTD that the
        ' file refers to.
        document.XmlResolver = Nothing
        ' Read from a stream of the named file: Load(String) takes a URL, and Mono turns the
        ' backslashes of a full Windows path into slashes.
        Using stream As New FileStream(file_path, FileMode.Open, FileAccess.Read)
            document.Load(stream)
        End Using

        Dim site_details_node As XmlNode = document.SelectSingleNode("Network_Details/Site_Details")

        ' This check runs before clear_nodes and before any Form1 value changes, so a file without
        ' Site_Details is rejected and leaves Form1 as it was.
        If site_details_node Is Nothing Then
            Throw New Exception("Incompatible File Format")
        End If


        ' From here on Form1 is changed in place. A later exception, such as a missing
        ' Installer_Details or a value that does not convert, leaves it partly loaded.
        Form1.clear_nodes()
        Dim container As XmlElement = site_details_node.SelectSingleNode("Name")
        If (container IsNot Nothing) Then
            Form1.NetSite.Name = container.InnerText
        End If

        container = CType(site_details_node.SelectSingleNode("Address"), XmlElement)
        If (container IsNot Nothing) Then
            Form1.NetSite.Address = container.InnerText
        End If

        container = CType(site_details_node.SelectSingleNode("City"), XmlElement)
        If (container IsNot Nothing) Then
            Form1.NetSite.City = container.InnerText
        End If

        container = CType(site_details_node.SelectSingleNode("Country"), XmlElement)
        If (container IsNot Nothing) Then
            Form1.NetSite.Country = container.InnerText
        End If

        container = CType(site_details_node.SelectSingleNode("Post_Code"), XmlElement)
        If (container IsNot Nothing) Then
            Form1.NetSite.PostCode = container.InnerText
        End If

        container = CType(site_details_node.SelectSingleNode("Owner"), XmlElement)
        If (container IsNot Nothing) Then
            Form1.NetSite.Owner = container.InnerText
        End If

        container = CType(site_details_node.SelectSingleNode("Site_Date"), XmlElement)
        If (container IsNot Nothing) Then
            ' CDate throws if the text is not a date in the current culture's formats, which ends
            ' the load after clear_nodes has already run.
            Form1.NetSite.CreatedDate = CDate(container.InnerText)
        End If

        Dim installer_node As XmlNode = document.SelectSingleNode("Network_Details/Installer_Details")

        If installer_node Is Nothing Then
            Throw New Exception("Incompatible File Format")
        End If

        container = CType(installer_node.SelectSingleNode("Name"), XmlElement)
        If (container IsNot Nothing) Then
            Form1.Installer.Name = container.InnerText
        End If
        container = CType(installer_node.SelectSingleNode("Comapany"), XmlElement)
        If (container IsNot Nothing) Then
            Form1.Installer.Company = container.InnerText
        End If
        container = CType(installer_node.SelectSingleNode("Country"), XmlElement)
        If (container IsNot Nothing) Then
            Form1.Installer.Country = container.InnerText
        End If

        ' SelectSingleNode returns Nothing when ID_Details is absent, so the calls on
        ' id_details_node below need that section to be present.
        Dim id_details_node As XmlNode = document.SelectSingleNode("Network_Details/ID_Details")
        Dim delimiter_point As Integer
        Dim tempstring As String
        container = CType(id_details_node.SelectSingleNode("Network_ID"), XmlElement)
        If (container IsNot Nothing) Then
            tempstring = container.InnerText
            ' IndexOf is 0-based, so it equals the number of characters before the comma, which is
            ' the length Mid needs when starting at 1-based position 1. For "12,34,56," it returns
            ' 2, and Mid gives "12". With no comma, IndexOf returns -1 and Mid throws
            ' ArgumentException.
            delimiter_point = tempstring.IndexOf(",")
            ' Val reads the leading number and gives 0 for empty text; CByte throws
            ' OverflowException for values above 255.
            Form1.ThisNetwork.MeshMagic0 = CByte(Val(Mid(tempstring, 1, delimiter_point)))

            ' The comma sits at 1-based position delimiter_point + 1, so + 2 starts just after it.
            ' Example: "12,34,56," becomes "34,56,".
            tempstring = Mid(tempstring, delimiter_point + 2)
            delimiter_point = tempstring.IndexOf(",")
            Form1.ThisNetwork.MeshMagic1 = CByte(Val(Mid(tempstring, 1, delimiter_point)))

            tempstring = Mid(tempstring, delimiter_point + 2)
            delimiter_point = tempstring.IndexOf(",")
            Form1.ThisNetwork.MeshMagic2 = CByte(Val(Mid(tempstring, 1, delimiter_point)))
        End If

        container = CType(id_details_node.SelectSingleNode("Network_Map"), XmlElement)
        If (container IsNot Nothing) Then
            ' TryParse reads all 64 bits and leaves 0 for empty or non-numeric text.
            ULong.TryParse(container.InnerText, Form1.Mesh_Map)
        End If

        Dim node_details = document.SelectSingleNode("Network_Details/Node_Details")

        Dim nodelist As XmlNodeList = node_details.SelectNodes("SID")

        ' Because this is declared outside the loop, an SID element without SID_Number reuses the
        ' previous element's SID, or 0 for the first element.
        Dim sid_number As Integer

        For Each Node As XmlNode In nodelist

            container = CType(Node.SelectSingleNode("SID_Number"), XmlElement)
            If (container IsNot Nothing) Then
                ' The SID is kept only in sid_number; the slots stay -1 from clear_nodes. A SID
                ' outside the arrays' bounds throws IndexOutOfRangeException below.
                sid_number = CInt(Val(container.InnerText))
            End If

            container = CType(Node.SelectSingleNode("Device_ID"), XmlElement)
            If (container IsNot Nothing) Then
                tempstring = container.InnerText
                delimiter_point = tempstring.IndexOf(",")
                ' CInt rounds the Double that Val returns; the three parts go into columns 0, 1
                ' and 2 of the SID's row, in the order Serialise wrote them.
                Form1.Device_ID(sid_number, 0) = CInt(Val(Mid(tempstring, 1, delimiter_point)))

                tempstring = Mid(tempstring, delimiter_point + 2)
                delimiter_point = tempstring.IndexOf(",")
                Form1.Device_ID(sid_number, 1) = CInt(Val(Mid(tempstring, 1, delimiter_point)))

                tempstring = Mid(tempstring, delimiter_point + 2)
                delimiter_point = tempstring.IndexOf(",")
                Form1.Device_ID(sid_number, 2) = CInt(Val(Mid(tempstring, 1, delimiter_point)))
            End If

            container = CType(Node.SelectSingleNode("Model"), XmlElement)
            If (container IsNot Nothing) Then
                Form1.Model(sid_number) = container.InnerText
            End If

            container = CType(Node.SelectSingleNode("Model_ID"), XmlElement)
            If (container IsNot Nothing) Then
                tempstring = container.InnerText
                delimiter_point = tempstring.IndexOf(",")
                ' Only two comma-terminated parts are read here, matching what Serialise writes.
                Form1.Mod_ID(sid_number, 0) = CInt(Val(Mid(tempstring, 1, delimiter_point)))

                tempstring = Mid(tempstring, delimiter_point + 2)
                delimiter_point = tempstring.IndexOf(",")
                Form1.Mod_ID(sid_number, 1) = CInt(Val(Mid(tempstring, 1, delimiter_point)))
            End If

            container = CType(Node.SelectSingleNode("Priority"), XmlElement)
            If (container IsNot Nothing) Then
                Form1.Device_Priority(sid_number) = CInt(Val(container.InnerText))
            End If

            container = CType(Node.SelectSingleNode("SID_MAP"), XmlElement)
            If (container IsNot Nothing) Then
                Form1.NodeMap(sid_number) = container.InnerText
            End If

            container = CType(Node.SelectSingleNode("FW_REVISION"), XmlElement)
            If (container IsNot Nothing) Then
                ' Val treats the &h prefix as hexadecimal, so the saved text "1A" becomes "&h1A&"
                ' and reads back as 26.
                Form1.FW_REV(sid_number) = CInt(Val("&h" + container.InnerText + "&"))
            End If

            container = CType(Node.SelectSingleNode("Battery_Voltage"), XmlElement)
            If (container IsNot Nothing) Then
                Form1.BV(sid_number) = CInt(Val(container.InnerText))
            End If

            container = CType(Node.SelectSingleNode("NO_Load_BV"), XmlElement)
            If (container IsNot Nothing) Then
                Form1.BVNL(sid_number) = CInt(Val(container.InnerText))
            End If

            container = CType(Node.SelectSingleNode("With_Load_BV"), XmlElement)
            If (container IsNot Nothing) Then
                Form1.BVWL(sid_number) = CInt(Val(container.InnerText))
            End If

            container = CType(Node.SelectSingleNode("Fault_Status"), XmlElement)
            If (container IsNot Nothing) Then
                Form1.FS(sid_number) = CInt(Val(container.InnerText))
            End If

            container = CType(Node.SelectSingleNode("Critical_Faults"), XmlElement)
            If (container IsNot Nothing) Then
                Form1.CRITICAL_FAULTS(sid_number) = CInt(Val(container.InnerText))
            End If

            container = CType(Node.SelectSingleNode("Fault_Flags"), XmlElement)
            If (container IsNot Nothing) Then
                Form1.FAULTS_0x71(sid_number) = CInt(Val(container.InnerText))
            End If

            container = CType(Node.SelectSingleNode("Fault_Events"), XmlElement)
            If (container IsNot Nothing) Then
                Form1.Fault_Events_log(sid_number) = CInt(Val(container.InnerText))
            End If

            container = CType(Node.SelectSingleNode("Location"), XmlElement)
            If (container IsNot Nothing) Then
                Form1.NodeLocation(sid_number) = container.InnerText
            End If

            container = CType(Node.SelectSingleNode("Comments"), XmlElement)
            If (container IsNot Nothing) Then
                Form1.NodeComments(sid_number) = container.InnerText
            End If

        Next Node

    End Sub
End Class
End Namespace
