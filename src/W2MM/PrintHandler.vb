' Renders mesh network reports through one shared PrintDocument and joins PDF history files with
' iTextSharp. Each public print method picks an output mode, stores it in printeroutput, resets
' the page counter and calls Print; the PrintPage handler then reads that mode and draws one of
' three things: a multi-page per-node report for a paper printer, a one-page visit summary that is
' also appended as plain text to a history text file, or a one-page background image. PDF output
' goes to an installed printer whose name contains "PDF", printing to a file, and pdfmerge then
' appends the newest PDF to the accumulated history PDF. The text helpers draw on the page
' Graphics held in g and wrap at the margins taken when each page starts, so they work only while
' a PrintPage event is running.
Imports System.Drawing.Printing
Imports System.IO
Imports iTextSharp.text
Imports iTextSharp.text.pdf

Namespace W2MM
    Public Class PrintHandler

        ''' <summary>
        ''' The single PrintDocument that every print method reuses. Settings written by one method,
        ''' such as PrintToFile and PrintFileName, stay in place for the next call unless something
        ''' changes them.
        ''' </summary>
        Private document As PrintDocument
        ''' <summary>
        ''' Holds a PrinterType value. It is set just before each Print call and read by
        ''' printDocument_PrintPage to choose what to draw.
        ''' </summary>
        Dim printeroutput As Integer
        ''' <summary>
        ''' Counts pages already drawn in the current job. Each entry point resets it to 0 before
        ''' Print, and only the paper printer branch advances it.
        ''' </summary>
        Dim mPageNumber As Integer

        'variables used by print functions
        Private main_header_font As System.Drawing.Font = New System.Drawing.Font("Arial", 14, FontStyle.Bold Or FontStyle.Underline)
        ''' <summary>
        ''' These fields are disposed in Dispose. PrintNormalText and PrintTempNormalText create
        ''' their own fonts on each call instead.
        ''' </summary>
        Private header_font As System.Drawing.Font = New System.Drawing.Font("Arial", 13, FontStyle.Bold Or FontStyle.Underline)
        Private temp_header_font As System.Drawing.Font = New System.Drawing.Font("Arial", 12, FontStyle.Bold)
        Private text_font As System.Drawing.Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular)

        ''' <summary>
        ''' Right edge of the printable area (MarginBounds.X + Width), captured at the start of each
        ''' page. PrintNormalText wraps text when it reaches this edge.
        ''' </summary>
        Dim g_right_margin As Integer
        ''' <summary>
        ''' Left edge of the printable area. PrintNormalText starts wrapped continuation lines here,
        ''' not at the indented x it was given.
        ''' </summary>
        Dim g_left_margin As Integer
        ''' <summary>
        ''' Graphics of the page being printed, replaced on every PrintPage event. Helpers called
        ''' outside that event would draw on a stale or null object.
        ''' </summary>
        Dim g As System.Drawing.Graphics

        ''' <summary>
        ''' Output modes that printDocument_PrintPage switches on. Pdftempfile draws the visit
        ''' summary, Pdfhistoryfile draws only the background image, and printer draws the
        ''' multi-page node report.
        ''' </summary>
        Private Enum PrinterType As Integer
            Pdfhistoryfile = 1
            Pdftempfile = 2
            printer = 3
        End Enum

        ''' <summary>
        ''' Wires both event handlers once, so every later Print call on this document goes through
        ''' printDocument_PrintPage and printDocument_EndPrint.
        ''' </summary>
        Public Sub New()
            document = New PrintDocument

            AddHandler document.PrintPage, AddressOf Me.printDocument_PrintPage
            AddHandler document.EndPrint, AddressOf Me.printDocument_EndPrint
        End Sub

        'Print a network to print
        Public Sub PrintNetwork()

            ' Assigning the document to the dialog means the printer picked by the user is written
            ' into document.PrinterSettings before Print runs. Cancelling prints nothing and
            ' leaves the mode and page counter untouched.
            Dim pDialog As New PrintDialog()
            pDialog.Document = document

            If pDialog.ShowDialog = DialogResult.OK Then
                mPageNumber = 0
                printeroutput = PrinterType.printer
                document.Print()
            End If

        End Sub

        'print history as a pdf file
        Public Sub PrintNetworkToPdf(ByVal filename As String)
            ' Sends the one-page visit summary to the PDF printer named in PdfPrinterName, writing
            ' to filename. PrinterBusy is cleared in Finally whether Print succeeds or throws, and
            ' printDocument_EndPrint clears it too.
            Try
                PrinterBusy = True
                document.PrinterSettings.PrinterName = PdfPrinterName
                document.PrinterSettings.PrintToFile = True
                document.PrinterSettings.PrintFileName = filename

                mPageNumber = 0

                printeroutput = PrinterType.Pdftempfile
                ' PrintDocument.Print runs the whole job before returning, so Finally only resets
                ' PrinterBusy once the pages have been produced or an exception has been shown.
                document.Print()
            Catch e As Exception
                MsgBox("Pdf file error: " + e.ToString)
            Finally
                PrinterBusy = False
            End Try
        End Sub

        ' Create a new history file
        Public Sub CreatePdfHistoryDocument(ByVal filename As String)
            ' Same steps as PrintNetworkToPdf, but in Pdfhistoryfile mode, so the resulting file
            ' holds a single page with only the background image.
            Try
                PrinterBusy = True
                document.PrinterSettings.PrinterName = PdfPrinterName
                document.PrinterSettings.PrintToFile = True
                document.PrinterSettings.PrintFileName = filename

                mPageNumber = 0

                printeroutput = PrinterType.Pdfhistoryfile
                document.Print()

            Catch e As Exception
                MsgBox("Pdf file error: " + e.ToString)
            Finally
                PrinterBusy = False
            End Try
        End Sub

        'print history as a pdf file
        Public Sub PrintNetworkToPdfWithPrinterSearch()
            ' The array declared here is replaced by the ten-slot array that FindPDFPrinter
            ' returns.
            Dim pdfprinter(10) As String
            pdfprinter = FindPDFPrinter() 'new print manager now looks after the printing system

            Dim i As Integer

            ' Tries each candidate PDF printer in the order FindPDFPrinter found them. The first
            ' empty slot ends the search. A Print that throws moves on to the next name, and the
            ' first Print that returns without an exception stops the loop through Exit For.
            For i = 0 To 9
                If pdfprinter(i) = "" Then
                    Exit For
                End If
                ' PdfPrinterName is overwritten before each attempt, so afterwards it holds the
                ' printer that worked or the last one tried.
                PdfPrinterName = pdfprinter(i)

                Try
                    document.PrinterSettings.PrinterName = PdfPrinterName
                    document.PrinterSettings.PrintToFile = True
                    ' Unlike PrintNetworkToPdf, the output file here is always
                    ' lastnetworkhistoryfile, which is the file pdfmerge later appends to the
                    ' history.
                    document.PrinterSettings.PrintFileName = lastnetworkhistoryfile

                    mPageNumber = 0

                    printeroutput = PrinterType.Pdftempfile
                    document.Print()

                Catch e As Exception
                    Continue For
                End Try
                Exit For

            Next

        End Sub

        ' Create a new history file
        Public Sub CreatePdfHistoryDocumentWithPrinterSearch(ByVal filename As String)
            Dim pdfprinter(10) As String
            pdfprinter = FindPDFPrinter() 'new print manager now looks after the printing system

            Dim i As Integer
            ' Reaching an empty slot before any attempt has succeeded shows the message and
            ' leaves. For example, if printers in slots 0 and 1 both throw and slot 2 is empty,
            ' the user sees the message. If all ten slots are filled and every attempt throws, the
            ' loop ends without a message.
            For i = 0 To 9
                If pdfprinter(i) <> "" Then
                    PdfPrinterName = pdfprinter(i)

                    Try
                        document.PrinterSettings.PrinterName = PdfPrinterName
                        document.PrinterSettings.PrintToFile = True
                        document.PrinterSettings.PrintFileName = filename

                        mPageNumber = 0

                        printeroutput = PrinterType.Pdfhistoryfile
                        document.Print()

                    Catch e As Exception
                        Continue For
                    End Try
                    Exit For
                Else
                    MsgBox("No Pdf printer name found")
                    Exit Sub
                End If
            Next

        End Sub

        'trying out pdfmergeing
        Public Sub pdfmerge1()
            ' One merge attempt. The loop condition i_merge_trycount >= 1 holds after the first
            ' pass, so a failure leads to one two-second wait and then the stored error text is
            ' shown.
            Dim successful As Boolean
            Dim i_merge_trycount As Byte = 0
            Dim mergeerror As String = ""
            ' The merged output goes to a separate copy, because networkhistoryfile is open for
            ' reading during the merge. The copy replaces the history file only after the readers
            ' are closed.
            Dim templastnetworkhistoryfile As String = networkhistory_directory + "\\networkhistorycopy.pdf"

            Do
                successful = True
                i_merge_trycount += 1

                Try
                    Dim stream As New FileStream(templastnetworkhistoryfile, FileMode.Create)
                    Dim doc As New Document(PageSize.LETTER)

                    Dim copy As New PdfCopy(doc, stream)
                    doc.Open()
                    Dim reader As PdfReader = New PdfReader(networkhistoryfile)
                    Dim reader2 As PdfReader = New PdfReader(lastnetworkhistoryfile)

                    Dim i As Integer
                    ' PdfCopy page numbers start at 1. All pages of the existing history come
                    ' first, then every page of the latest report, so the newest report always
                    ' ends up last.
                    For i = 1 To reader.NumberOfPages
                        copy.AddPage(copy.GetImportedPage(reader, i))
                    Next i

                    For i = 1 To reader2.NumberOfPages
                        copy.AddPage(copy.GetImportedPage(reader2, i))
                    Next

                    ' Closing the document finishes the merged file before FileCopy reads it.
                    ' FileCopy comes after the readers close so that networkhistoryfile is no
                    ' longer held open when it is overwritten.
                    doc.Close()
                    copy.Close()
                    stream.Close()
                    reader.Close()
                    reader2.Close()
                    FileCopy(templastnetworkhistoryfile, networkhistoryfile)
                Catch ex As Exception
                    mergeerror = ex.ToString
                    successful = False

                    ' A busy wait that pumps window messages through Application.DoEvents, so the
                    ' UI stays responsive while the program waits about two seconds.
                    Dim dStartTime As DateTime = DateTime.Now()
                    dStartTime = DateTime.Now()
                    Dim ts1 As TimeSpan
                    Do
                        ts1 = DateTime.Now.Subtract(dStartTime)
                        Application.DoEvents()
                    Loop Until ts1.Seconds >= 2

                End Try

            Loop Until successful Or i_merge_trycount >= 1

            If Not successful Then
                MsgBox(mergeerror)
            End If

        End Sub

        ''' <summary>
        ''' Same merge as pdfmerge1, with a single attempt, no wait, and the error shown at once
        ''' with a "Merge error" prefix.
        ''' </summary>
        Public Sub pdfmerge2()
            Try

                Dim i As Integer
                Dim templastnetworkhistoryfile As String = networkhistory_directory + "\\networkhistorycopy.pdf"

                Dim stream As New FileStream(templastnetworkhistoryfile, FileMode.Create)
                Dim doc As New Document(PageSize.LETTER)

                Dim copy As New PdfCopy(doc, stream)
                doc.Open()
                Dim reader As New PdfReader(networkhistoryfile)
                Dim reader2 As New PdfReader(lastnetworkhistoryfile)

                For i = 1 To reader.NumberOfPages
                    copy.AddPage(copy.GetImportedPage(reader, i))
                Next i

                For i = 1 To reader2.NumberOfPages
                    copy.AddPage(copy.GetImportedPage(reader2, i))
                Next

                doc.Close()
                copy.Close()
                stream.Close()
                reader.Close()
                reader2.Close()

                FileCopy(templastnetworkhistoryfile, networkhistoryfile)

            Catch ex As Exception
                MsgBox("Merge error: " + ex.ToString)
            End Try

        End Sub

        'merge the history with the current network info
        Public Sub pdfmerge()
            ' Merges the history PDF with the latest report and retries on failure. Each object is
            ' declared outside the Try blocks so the Finally clauses can dispose whatever was
            ' created before an exception.
            Dim stream As FileStream = Nothing
            Dim doc As Document = Nothing
            Dim copy As PdfCopy = Nothing
            Dim reader As PdfReader = Nothing
            Dim reader2 As PdfReader = Nothing
            Dim bSuccess As Boolean
            Dim templastnetworkhistoryfile As String = networkhistory_directory + "\\networkhistorycopy.pdf"

            Dim dStartTime As DateTime = DateTime.Now()
            Dim dstart1Time As DateTime

            Dim ts As TimeSpan
            ' Each pass sets bSuccess to True, and any exception at any nesting level clears it. A
            ' failed pass waits about one second before trying again, and the loop gives up once
            ' the total time since dStartTime reaches 12 seconds.
            Do
                bSuccess = True
                Try
                    stream = New FileStream(templastnetworkhistoryfile, FileMode.Create)
                    Try
                        doc = New Document(PageSize.LETTER)

                        copy = New PdfCopy(doc, stream)
                        doc.Open()
                        ' The inner Try disposes both readers even when reading or copying pages
                        ' fails, which releases the source files before the next attempt.
                        Try
                            reader = New PdfReader(networkhistoryfile)
                            reader2 = New PdfReader(lastnetworkhistoryfile)

                            Dim i As Integer
                            For i = 1 To reader.NumberOfPages
                                copy.AddPage(copy.GetImportedPage(reader, i))
                            Next i

                            For i = 1 To reader2.NumberOfPages
                                copy.AddPage(copy.GetImportedPage(reader2, i))
                            Next

                        Catch ex As Exception
                            bSuccess = False
                        Finally
                            If reader IsNot Nothing Then reader.Dispose()
                            If reader2 IsNot Nothing Then reader2.Dispose()
                        End Try

                    Catch ex As Exception
                        bSuccess = False
                    Finally
                        ' The middle Finally disposes the document and the copier on every path,
                        ' so the merged copy is finished or abandoned before FileCopy or the next
                        ' retry reopens it with FileMode.Create.
                        doc.Dispose()
                        If copy IsNot Nothing Then copy.Dispose()
                    End Try

                    ' The history is replaced only when every step succeeded, so a partly written
                    ' copy never overwrites networkhistoryfile.
                    If bSuccess Then FileCopy(templastnetworkhistoryfile, networkhistoryfile)

                Catch ex As Exception
                    bSuccess = False
                Finally
                    If stream IsNot Nothing Then stream.Dispose()
                End Try

                If Not bSuccess Then
                    ' Waits about one second while calling Application.DoEvents, which gives any
                    ' other holder of the files time to release them and keeps the form
                    ' responsive.
                    dstart1Time = DateTime.Now
                    Do
                        ts = DateTime.Now.Subtract(dstart1Time)
                        Application.DoEvents()
                    Loop Until ts.Seconds >= 1
                End If
                ' ts is measured from the start of the whole merge. This is the value the outer
                ' Until checks, not the one-second pause.
                ts = DateTime.Now.Subtract(dStartTime)

            Loop Until bSuccess Or ts.Seconds >= 12

            ' The history button is turned back on whether the merge succeeded or timed out.
            Form1.PrintHistoryButton.Enabled = True
        End Sub

        'number of pages in the old network history
        Private Function getNumOfPages() As Integer
            ' The reader is created before the retry loop, so an exception from opening the file
            ' is not caught here. Only reading NumberOfPages is retried.
            Dim reader As New iTextSharp.text.pdf.PdfReader(networkhistoryfile)

            Dim dStartTime As DateTime = DateTime.Now()
            Dim dstart1Time As DateTime = DateTime.Now()
            dStartTime = DateTime.Now()

            Dim ts As TimeSpan
            Dim bSuccess As Boolean
            Dim n As Integer

            ' Retries reading the page count about once a second for up to 5 seconds. After a
            ' failure n is 1, so a last failed attempt makes the caller treat this as the first
            ' report.
            Do
                bSuccess = True
                Try
                    n = reader.NumberOfPages

                Catch ex As Exception
                    bSuccess = False
                    n = 1

                End Try

                If Not bSuccess Then
                    dstart1Time = DateTime.Now
                    Do
                        ts = DateTime.Now.Subtract(dstart1Time)
                        Application.DoEvents()
                    Loop Until ts.Seconds >= 1
                End If
                ts = DateTime.Now.Subtract(dStartTime)

            Loop Until bSuccess Or ts.Seconds >= 5

            reader.Close()
            Return n

        End Function


        'Process the print event
        Private Sub printDocument_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)

            'initialize the graphics to be drawn in this page
            g = e.Graphics

            'define the bounds of the region to which we will print
            Dim y, x As Single
            ' Drawing starts at the top-left of the margin area. deltay is the indent that the
            ' node report adds to x after its main heading.
            y = e.MarginBounds.Y
            x = e.MarginBounds.X
            Dim deltay As Single = 20
            g_right_margin = e.MarginBounds.X + e.MarginBounds.Width
            g_left_margin = x


            'print what is necessary...
            On Error Resume Next

            ' With On Error Resume Next in force, an error in any drawing or data call moves on to
            ' the next statement, so a page can come out with lines or values missing instead of
            ' stopping the job.
            Select Case printeroutput
                Case PrinterType.printer
                    ' The background image is drawn first on every paper page, using its full
                    ' pixel bounds as the source and stretched over the whole margin rectangle, so
                    ' the text drawn next lands on top of it.
                    Dim rect As RectangleF = My.Resources.ReportFirstPage.GetBounds(GraphicsUnit.Pixel)

                    g.DrawImage(My.Resources.ReportFirstPage, New RectangleF(New Point(e.MarginBounds.X, e.MarginBounds.Y), New Size(e.MarginBounds.Width, e.MarginBounds.Height)), rect, GraphicsUnit.Pixel)

                    Dim icount As Integer
                    ' Page 0 is the front page, and each later page N shows the node at index N -
                    ' 1. For example, with 3 nodes the job prints pages 0 to 3, which is four
                    ' pages in all.
                    If mPageNumber = 0 Then
                        'print the front page
                        ' add the header
                        y = PrintMainHeaderText("Mesh Network " + Form1.NetSite.Name + " Details Report", x, y)
                        x += deltay
                        ' print headers text for topology
                        y = PrintHeaderText("Site Details", x, y)
                        'print the system type
                        y = PrintNormalText("Name: " + Form1.NetSite.Name, x, y)
                        y = PrintNormalText("Address: " + Form1.NetSite.Address, x, y)
                        y = PrintNormalText("City: " + Form1.NetSite.City, x, y)
                        y = PrintNormalText("Country: " + Form1.NetSite.Country, x, y)
                        y = PrintNormalText("Post Code: " + Form1.NetSite.PostCode, x, y)
                        y = PrintNormalText("Owner: " + Form1.NetSite.Owner, x, y)
                        y = PrintNormalText("Site Date: " + Form1.NetSite.CreatedDate, x, y)


                        y = PrintHeaderText("Installer Details", x, y)
                        y = PrintNormalText("Name: " + Form1.Installer.Name, x, y)
                        y = PrintNormalText("Company: " + Form1.Installer.Company, x, y)
                        y = PrintNormalText("Country: " + Form1.Installer.Country, x, y)


                        'print the current network history point (topology)
                        y = PrintHeaderText("ID Details", x, y)
                        ' The three ID parts are printed as computed here: the second is doubled
                        ' and the third tripled before being joined with commas.
                        y = PrintNormalText("Network ID: " + Form1.ThisNetwork.MeshMagic0.ToString + "," + (Form1.ThisNetwork.MeshMagic1 * 2).ToString + "," + (Form1.ThisNetwork.MeshMagic2 * 3).ToString, x, y)
                        'fill in the neworkmap
                        y = PrintNormalText("Network Map: 0x" + Hex(Form1.Mesh_Map), x, y)

                        ' The front page always asks for another page. With zero nodes, that next
                        ' page holds only the background and the "Network Nodes" header, and it
                        ' ends the job.
                        e.HasMorePages = True
                    Else
                        ' add the header
                        y = PrintHeaderText("Network Nodes", x, y)
                        ' print the text for nodes
                        ' find the current node to work on

                        icount = mPageNumber - 1
                        ' Form1.Node maps the page's index to the node number (current_node) that
                        ' every per-node lookup below uses.
                        If icount < Number_Of_Nodes Then
                            Dim current_node As Integer
                            current_node = Form1.Node(icount)

                            y = PrintHeaderText("Node Details: SID" + current_node.ToString, x, y)
                            y = PrintNormalText("Model: " + Form1.Model(current_node), x, y)

                            ' Combines two stored bytes into one number, with index 1 as the high
                            ' byte. For example, 0x12 and 0x34 give 0x12 * 256 + 0x34 = 4660.
                            y = PrintNormalText("Model ID (SA Number): " + (Form1.Mod_ID(current_node, 1) * 256 + Form1.Mod_ID(current_node, 0)).ToString, x, y)
                            y = PrintNormalText("Priority: 0x" + Hex(Form1.Device_Priority(current_node)), x, y)
                            ' The three parts are printed in hex one after another with no
                            ' padding, so a part below 0x10 takes a single digit.
                            y = PrintNormalText("Device ID: 0x" + Hex(Form1.Device_ID(current_node, 0)) + Hex(Form1.Device_ID(current_node, 1)) + Hex(Form1.Device_ID(current_node, 2)), x, y)
                            'Not sure what "NODE MAP" means
                            y = PrintNormalText("SID Map: " + Form1.NodeMap(current_node), x, y)
                            'we shouldn't print RM info for RM units
                            If Form1.FW_REV(current_node) <> -1 Then
                                ' A stored value of -1 in this and the following readings prints
                                ' the label with an empty value.
                                y = PrintNormalText("RM F/W Rev: 0x" + Hex(Form1.FW_REV(current_node)), x, y)
                            Else
                                y = PrintNormalText("RM F/W Rev: ", x, y)
                            End If
                            If Form1.BV(current_node) <> -1 Then
                                y = PrintNormalText("Battery Voltage: " + Form1.BV(current_node).ToString + " mV", x, y)
                            Else
                                y = PrintNormalText("Battery Voltage: ", x, y)
                            End If
                            If Form1.BVNL(current_node) <> -1 Then
                                y = PrintNormalText("No-Load Battery Voltage: " + Form1.BVNL(current_node).ToString + " mV", x, y)
                            Else
                                y = PrintNormalText("No-Load Battery Voltage: ", x, y)
                            End If
                            If Form1.BVWL(current_node) <> -1 Then
                                y = PrintNormalText("Loaded Battery Voltage: " + Form1.BVWL(current_node).ToString + " mV", x, y)
                            Else
                                y = PrintNormalText("Loaded Battery Voltage: ", x, y)
                            End If


                            If Form1.FS(current_node) <> -1 Then
                                y = PrintNormalText("Fault Status: 0x" + Hex(Form1.FS(current_node)), x, y)
                            Else
                                y = PrintNormalText("Fault Status: ", x, y)
                            End If
                            If Form1.CRITICAL_FAULTS(current_node) <> -1 Then
                                y = PrintNormalText("RM Faults: " + Form1.CRITICAL_FAULTS(current_node).ToString, x, y)
                            Else
                                y = PrintNormalText("RM Faults: ", x, y)
                            End If
                            If Form1.FAULTS_0x71(current_node) <> -1 Then
                                y = PrintNormalText("Fault Flags: " + Form1.FAULTS_0x71(current_node).ToString, x, y)
                            Else
                                y = PrintNormalText("Fault Flags: ", x, y)
                            End If
                            ' A value of 0 or 1 maps to a fixed phrase, and any other value leaves
                            ' the field blank.
                            If Form1.Fault_Events_log(current_node) = 0 Then
                                y = PrintNormalText("Fault Events: No Previous Fault Events", x, y)
                            ElseIf Form1.Fault_Events_log(current_node) = 1 Then
                                y = PrintNormalText("Fault Events: Fault Events Record Exists", x, y)
                            Else
                                y = PrintNormalText("Fault Events: ", x, y)
                            End If

                            y = PrintNormalText("Location: " + Form1.NodeLocation(current_node), x, y)
                            y = PrintNormalText("Comments: " + Form1.NodeComments(current_node), x, y)

                            'go to the next node
                            If mPageNumber < Number_Of_Nodes Then
                                ' The last node page is the one where mPageNumber equals
                                ' Number_Of_Nodes, and it clears HasMorePages. For example, with 2
                                ' nodes, page 1 continues and page 2 stops.
                                e.HasMorePages = True
                            Else
                                e.HasMorePages = False
                            End If

                        Else
                            e.HasMorePages = False
                        End If
                    End If

                    ' The counter moves on once per page, after the checks above have compared it
                    ' with Number_Of_Nodes.
                    mPageNumber += 1
                    Exit Select


                Case PrinterType.Pdftempfile
                    ' This branch draws the visit summary on a single page (HasMorePages stays
                    ' False). Each block is also written to txtnetworkhistoryfile when that file
                    ' already exists, so the text history mirrors the PDF.
                    Dim txtPrintFile As String = ""
                    Dim PrintFile As System.IO.StreamWriter
                    Dim txtPrintFileExists As Boolean = False

                    '0 Check if txtnetworkhistory file exists
                    If System.IO.File.Exists(txtnetworkhistoryfile) And txtnetworkhistoryfile <> "" Then
                        PrintFile = System.IO.File.AppendText(txtnetworkhistoryfile)
                        txtPrintFileExists = True
                    End If


                    '1 Create Report header Name
                    Dim n As Integer
                    ' The report number is the page count of the existing history PDF. A count of
                    ' 1 is labelled as the installation report, and any other count as a
                    ' subsequent visit.
                    n = getNumOfPages()
                    Dim Subsequent_visit_nodes_with_fault As Integer
                    Dim Subsequent_visit_nodes_checked As Integer
                    ' Both counters are passed to Form1.nodes_with_fault and read later for the
                    ' summary, so they hold whatever that call leaves in them, or 0 if it leaves
                    ' them alone.
                    Dim bfault As Boolean = Form1.nodes_with_fault(Subsequent_visit_nodes_checked, Subsequent_visit_nodes_with_fault)

                    ' Moves the first heading 30 units above the top margin so the summary has
                    ' more room on the page.
                    y -= 30
                    If n = 1 Then
                        y = PrintMainHeaderText("Report 1: Generated at time of installation", x, y)
                        txtPrintFile = "Report 1: Generated at time of installation"
                    ElseIf bfault Then
                        y = PrintMainHeaderText("Report " + n.ToString + ": Subsequent visit-Checking (Fault found)", x, y)
                        txtPrintFile = "Report " + n.ToString + ": Subsequent visit-Checking (Fault found)"
                    Else
                        y = PrintMainHeaderText("Report " + n.ToString + ": Subsequent visit-Checking (No fault found)", x, y)
                        txtPrintFile = "Report " + n.ToString + ": Subsequent visit-Checking (No fault found)"
                    End If
                    If txtPrintFileExists Then PrintFile.WriteLine(txtPrintFile)

                    '2 Installer and Site Details
                    'StatusSummary
                    txtPrintFile = "===============================================================" + vbNewLine
                    If txtPrintFileExists Then PrintFile.WriteLine(txtPrintFile)

                    y += 10

                    Dim i2 As Integer
                    ' Two columns: the left starts at x and the right at half the margin width.
                    ' The left column's result goes into i2 and is dropped, so each pair of lines
                    ' starts at the same y and the longer right column decides how far y moves
                    ' down.
                    i2 = PrintTempHeaderText("Installer Details:", x, y)
                    y = PrintTempHeaderText("Site Details:", x + e.MarginBounds.Width / 2, y)

                    ' The alignment -50 left-aligns each field and pads it to 50 characters, which
                    ' keeps the two columns lined up in the plain text file.
                    txtPrintFile = String.Format("{0,-50}{1,-50}", "Installer Details:", "Site Details:")
                    If txtPrintFileExists Then PrintFile.WriteLine(txtPrintFile)

                    txtPrintFile = String.Format("{0,-50}{1,-50}", "------------------", "-------------")
                    If txtPrintFileExists Then PrintFile.WriteLine(txtPrintFile)

                    'print the system type
                    y += 5
                    i2 = PrintNormalText("Name: " + Form1.Installer.Name, x, y)
                    y = PrintNormalText("Site Name: " + Form1.NetSite.Name, x + e.MarginBounds.Width / 2, y)
                    i2 = PrintNormalText("Company: " + Form1.Installer.Company, x, y)
                    y = PrintNormalText("Address: " + Form1.NetSite.Address, x + e.MarginBounds.Width / 2, y)
                    i2 = PrintNormalText("Country: " + Form1.Installer.Country, x, y)
                    y = PrintNormalText("City: " + Form1.NetSite.City, x + e.MarginBounds.Width / 2, y)
                    ' The right column has two more lines than the left, so these are drawn alone
                    ' at the half-width position.
                    y = PrintNormalText("Post Code: " + Form1.NetSite.PostCode, x + e.MarginBounds.Width / 2, y)
                    y = PrintNormalText("Country: " + Form1.NetSite.Country, x + e.MarginBounds.Width / 2, y)

                    txtPrintFile = String.Format("{0,-50}{1,-50}", "Name: " + Form1.Installer.Name, "Site Name: " + Form1.NetSite.Name)
                    If txtPrintFileExists Then PrintFile.WriteLine(txtPrintFile)

                    txtPrintFile = String.Format("{0,-50}{1,-50}", "Company: " + Form1.Installer.Company, "Address: " + Form1.NetSite.Address)
                    If txtPrintFileExists Then PrintFile.WriteLine(txtPrintFile)

                    txtPrintFile = String.Format("{0,-50}{1,-50}", "Country: " + Form1.Installer.Country, "City: " + Form1.NetSite.City)
                    If txtPrintFileExists Then PrintFile.WriteLine(txtPrintFile)

                    txtPrintFile = String.Format("{0,-50}{1,-50}", " ", "Post Code: " + Form1.NetSite.PostCode)
                    If txtPrintFileExists Then PrintFile.WriteLine(txtPrintFile)

                    txtPrintFile = String.Format("{0,-50}{1,-50}", " ", "Country: " + Form1.NetSite.Country) + vbNewLine
                    If txtPrintFileExists Then PrintFile.WriteLine(txtPrintFile)

                    y += 10

                    '3 Number of Units
                    y = PrintNormalText("Installation Date: " + Form1.NetSite.CreatedDate, x, y)
                    y = PrintNormalText("Number of units: " + Number_Of_Nodes.ToString, x, y)
                    y = PrintNormalText("Type of units: ", x, y)

                    txtPrintFile = "Installation Date: " + Form1.NetSite.CreatedDate + vbNewLine
                    txtPrintFile += "Number of units: " + Number_Of_Nodes.ToString + vbNewLine + vbNewLine
                    txtPrintFile += "Type of units: " + vbNewLine
                    txtPrintFile += "--------------"
                    If txtPrintFileExists Then PrintFile.WriteLine(txtPrintFile)

                    'Use current network as reference as the nodes may have moved to a different network so saving the current nodes would not display the correct number of nodes.

                    'CheckNodesModel sorts the nodes in Model type.
                    Form1.CheckNodesModel()

                    txtPrintFile = ""

                    For i As Integer = 0 To CurrentNetworkNodes.Count.Count - 1
                        'Only print nodes with count not equal 0.
                        If CurrentNetworkNodes.Count(i) <> 0 Then
                            ' Counts are formatted with two digits, so 3 becomes "03 units - "
                            ' followed by the model name.
                            y = PrintTempNormalText(Format(CurrentNetworkNodes.Count(i), "00") + " units - " + CurrentNetworkNodes.Model(i), x, y)
                            txtPrintFile += Format(CurrentNetworkNodes.Count(i), "00") + " units - " + CurrentNetworkNodes.Model(i) + vbNewLine
                        End If
                    Next

                    If txtPrintFileExists Then PrintFile.WriteLine(txtPrintFile)

                    y += 10
                    y = PrintNormalText("Location of units: ", x, y)
                    txtPrintFile = "Location of units: " + vbNewLine
                    txtPrintFile += "------------------" + vbNewLine

                    ' print each type and location on a separate line
                    For i As Integer = 0 To Number_Of_Nodes - 1
                        Dim model As String
                        ' Each node gets one line: the model at x and its location 75 units to the
                        ' right. Only the y from the location call is kept, so both parts share a
                        ' baseline.
                        model = Form1.Model(Form1.Node(i))
                        i2 = PrintTempNormalText(model, x, y)
                        y = PrintTempNormalText("@  " + Form1.NodeLocation(Form1.Node(i)), x + 75, y)

                        ' The format pads the model to 16 characters and the location text to 80,
                        ' which keeps the text history in columns.
                        txtPrintFile += String.Format("{0,-16}{1,-80}", model, "@  " + Form1.NodeLocation(Form1.Node(i))) + vbNewLine
                    Next

                    If txtPrintFileExists Then PrintFile.WriteLine(txtPrintFile)

                    y += 10


                    '4 Summary of current network check
                    y = PrintNormalText("Visit Date: " + Format(Date.Now, "dd.MM.yyyy HH:mm:ss"), x, y)
                    ' The check counts as done when at least one unit was checked, and it prints
                    ' as True or False.
                    y = PrintNormalText("Network Check Done: " + (Subsequent_visit_nodes_checked > 0).ToString, x, y)
                    y = PrintNormalText("Units Checked: " + Subsequent_visit_nodes_checked.ToString, x, y)

                    txtPrintFile = "Visit Date: " + Format(Date.Now, "dd.MM.yyyy HH:mm:ss") + vbNewLine
                    txtPrintFile += "Network Check Done: " + (Subsequent_visit_nodes_checked > 0).ToString + vbNewLine
                    txtPrintFile += "Units Checked: " + Subsequent_visit_nodes_checked.ToString + vbNewLine

                    If Subsequent_visit_nodes_with_fault > 0 Then
                        y = PrintNormalText("Faults Found: " + Subsequent_visit_nodes_with_fault.ToString, x, y)
                        txtPrintFile += "Faults Found: " + Subsequent_visit_nodes_with_fault.ToString
                    Else
                        y = PrintNormalText("Faults Found: None", x, y)
                        txtPrintFile += "Faults Found: None" + vbNewLine
                    End If
                    If txtPrintFileExists Then PrintFile.WriteLine(txtPrintFile)

                    '5 Details of Faults found
                    If Subsequent_visit_nodes_with_fault > 0 Then
                        Dim fault As Integer
                        Dim fault2 As Integer
                        Dim fault3 As Integer
                        Dim faultMsg As String
                        For i As Integer = 0 To Number_Of_Nodes - 1
                            faultMsg = ""

                            fault = Form1.FS(Form1.Node(i))
                            If fault > 0 Then
                                faultMsg = "Unit: " + Form1.Model(Form1.Node(i)) + " - " + Form1.NodeLocation(Form1.Node(i)) + "(Type of fault- "
                                Form1.GetDeviceType(Form1.Model(Form1.Node(i)))
                                ' Decodes the FS bits from the lowest upward, one bit for each
                                ' entry in status(DT).Name, and skips entries named "NA". For
                                ' example, fault = 5 (binary 101) adds the names at index 0 and 2.
                                For index As Integer = 0 To status(DT).Name.Count - 1
                                    If (fault And &H1) Then
                                        If status(DT).Name(index) <> "NA" Then faultMsg += status(DT).Name(index) + ","
                                    End If
                                    fault = fault >> 1
                                Next

                            End If

                            fault2 = Form1.FAULTS_0x71(Form1.Node(i))
                            If fault2 <> -1 Then
                                ' Off base is reported when OnBase is clear. Faulty buzzer is
                                ' reported when BuzzerFailed is set. Whichever fault comes first
                                ' starts the "Unit:" prefix.
                                If (fault2 And SmokeFaults.OnBase) = 0 Then
                                    If faultMsg = "" Then
                                        faultMsg = "Unit: " + Form1.Model(Form1.Node(i)) + " - " + Form1.NodeLocation(Form1.Node(i)) + "(Type of fault- OffBase,"
                                    Else
                                        faultMsg += "Off Base,"
                                    End If
                                End If
                                If (fault2 And SmokeFaults.BuzzerFailed) Then
                                    If faultMsg = "" Then
                                        faultMsg = "Unit: " + Form1.Model(Form1.Node(i)) + " - " + Form1.NodeLocation(Form1.Node(i)) + "(Type of fault- Faulty Buzzer,"
                                    Else
                                        faultMsg += "Faulty Buzzer,"
                                    End If
                                End If
                            End If

                            fault3 = Form1.CRITICAL_FAULTS(Form1.Node(i))
                            If fault3 > 0 Then
                                ' Only bit 0 of CRITICAL_FAULTS is decoded, as a low battery.
                                If (fault3 And &H1) Then
                                    If faultMsg = "" Then
                                        faultMsg = "Unit: " + Form1.Model(Form1.Node(i)) + " - " + Form1.NodeLocation(Form1.Node(i)) + "(Type of fault- Low RM Battery,"
                                    Else
                                        faultMsg += "Low RM Battery,"
                                    End If
                                End If
                            End If
                            Dim fault4 As Integer
                            fault4 = Form1.RADIO_FAULT_COUNT(Form1.Node(i))
                            If fault4 > 0 Then
                                ' Only a count of exactly 255 is reported. Other positive counts
                                ' add nothing to the message.
                                If fault4 = 255 Then
                                    If faultMsg = "" Then
                                        faultMsg = "Unit: " + Form1.Model(Form1.Node(i)) + " - " + Form1.NodeLocation(Form1.Node(i)) + "(Type of fault- Faulty RM,"
                                    Else
                                        faultMsg += "Faulty RM,"
                                    End If
                                End If
                            End If


                            If faultMsg <> "" Then
                                ' Each message already ends with a comma, and ")" closes it.
                                y = PrintTempNormalText(faultMsg + ")", x, y)
                                If txtPrintFileExists Then PrintFile.WriteLine(faultMsg + ")" + vbNewLine)
                            End If
                        Next

                    End If

                    If Form1.NumOfnodesMissing > 0 Then
                        y = PrintNormalText("Missing Nodes: " + Form1.NumOfnodesMissing.ToString, x, y)
                        txtPrintFile = "Missing Nodes: " + vbNewLine + "--------------"
                        If txtPrintFileExists Then PrintFile.WriteLine(txtPrintFile)

                        Dim j As Integer
                        Dim i As UInt64
                        Dim faultMsg As String = ""
                        For j = 0 To Number_Of_Nodes - 1
                            ' Shifts Missing_Map right by the node number so that node's bit lands
                            ' in bit 0. For example, node 3 with the map 0b1000 gives 1, so the
                            ' node is listed as missing.
                            i = Form1.Missing_Map >> Form1.Node(j)
                            'missing node
                            If (i And 1) = 1 Then
                                faultMsg += "Unit: " + Form1.Model(Form1.Node(j)) + " - " + Form1.NodeLocation(Form1.Node(j)) + vbNewLine
                            End If
                        Next
                        If faultMsg <> "" Then
                            ' The message holds one line per missing node. PrintTempNormalText
                            ' measures the whole multi-line string, so y moves down past every
                            ' line.
                            y = PrintTempNormalText(faultMsg, x, y)
                            If txtPrintFileExists Then PrintFile.WriteLine(faultMsg)
                        End If

                    End If

                    If txtPrintFileExists Then
                        ' Ten blank lines are written after each summary in the text history, then
                        ' the writer is closed, which flushes everything appended in this event.
                        txtPrintFile = vbNewLine + vbNewLine + vbNewLine + vbNewLine + vbNewLine + vbNewLine + vbNewLine + vbNewLine + vbNewLine + vbNewLine
                        PrintFile.WriteLine(txtPrintFile)
                        PrintFile.Close()
                    End If
                    Exit Select

                ' One page holding only the stretched background image, with no text.
                Case PrinterType.Pdfhistoryfile

                    '1 print the graphics image

                    Dim rect As RectangleF = My.Resources.ReportFirstPage.GetBounds(GraphicsUnit.Pixel)

                    g.DrawImage(My.Resources.ReportFirstPage, New RectangleF(New Point(e.MarginBounds.X, e.MarginBounds.Y), New Size(e.MarginBounds.Width, e.MarginBounds.Height)), rect, GraphicsUnit.Pixel)

                    'no need for more data each document has just one page
                    Exit Select

            End Select

        End Sub


        ''' <summary>
        ''' Clears the busy flag when the job ends, which also covers jobs started by PrintNetwork,
        ''' where no Finally resets it.
        ''' </summary>
        Public Sub printDocument_EndPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs)
            PrinterBusy = False
        End Sub

        ''' <summary>
        ''' Draws one heading line and returns the y for the next line. It adds 0.2 of the measured
        ''' height above the text and 1.2 below. For example, a height of 20 draws at y + 4 and
        ''' returns y + 28.
        ''' </summary>
        Public Function PrintMainHeaderText(ByVal text As String, ByVal x As Single, ByVal y As Single) As Single
            Dim textSize As SizeF
            'Setup our variables
            textSize = g.MeasureString(text, main_header_font)
            'Draw the text

            y += (textSize.Height * 0.2)
            g.DrawString(text, main_header_font, Brushes.Black, New PointF(x, y))
            y += (textSize.Height * 1.2)

            Return y
        End Function
        ''' <summary>
        ''' Same spacing as PrintMainHeaderText, using the 13-point section header font.
        ''' </summary>
        Public Function PrintHeaderText(ByVal text As String, ByVal x As Single, ByVal y As Single) As Single
            Dim textSize As SizeF
            'Setup our variables
            textSize = g.MeasureString(text, header_font)
            'Draw the text
            y += (textSize.Height * 0.2)
            g.DrawString(text, header_font, Brushes.Black, New PointF(x, y))
            y += (textSize.Height * 1.2)

            Return y
        End Function
        ''' <summary>
        ''' Same spacing as PrintMainHeaderText, using the 12-point bold font. The summary uses it
        ''' for its column headings.
        ''' </summary>
        Public Function PrintTempHeaderText(ByVal text As String, ByVal x As Single, ByVal y As Single) As Single
            Dim textSize As SizeF
            'Setup our variables
            textSize = g.MeasureString(text, temp_header_font)
            'Draw the text
            y += (textSize.Height * 0.2)
            g.DrawString(text, temp_header_font, Brushes.Black, New PointF(x, y))
            y += (textSize.Height * 1.2)

            Return y
        End Function

        ''' <summary>
        ''' Draws a fixed three-line heading and returns the y of its last line, not the y below it.
        ''' The value column starts 50 units to the right of the label "Address:" measured in the
        ''' header font.
        ''' </summary>
        Public Function PrintHistoryHeaderText(ByVal x As Single, ByVal y As Single) As Single
            Dim maintext_font As System.Drawing.Font = New System.Drawing.Font("Arial Black", 15, FontStyle.Bold)
            Dim header_font As System.Drawing.Font = New System.Drawing.Font("Arial Black", 13, FontStyle.Bold)
            Dim normaltext_font As System.Drawing.Font = New System.Drawing.Font("Arial", 13, FontStyle.Regular)
            'print heading
            Dim text As String
            text = "Sample Housing Ltd"
            Dim textSize As SizeF
            'Setup our variables
            textSize = g.MeasureString(text, maintext_font)
            'Draw the text

            y += (textSize.Height * 0.2)
            g.DrawString(text, maintext_font, Brushes.OrangeRed, New PointF(x, y))
            y += (textSize.Height * 1.2)


            ' include also address and the data of install
            'it is network history
            text = "Address:"
            textSize = g.MeasureString(text, header_font)
            'Draw the text
            y += (textSize.Height * 0.5)
            g.DrawString(text, header_font, Brushes.Black, New PointF(x, y))

            x += textSize.Width + 50
            text = "1 Sample Street, Sampletown, ZZ1 1ZZ   UK"
            g.DrawString(text, normaltext_font, Brushes.Black, New PointF(x, y))

            ' The "Install Date:" line reuses the width of "Address:" to place its value, so both
            ' values line up in one column. The date printed is the current date.
            y += (textSize.Height * 1.1)
            x -= textSize.Width + 50
            text = "Install Date:"
            g.DrawString(text, header_font, Brushes.Black, New PointF(x, y))
            x += textSize.Width + 50
            text = Format(Date.Now, "dd.MM.yyyy")
            g.DrawString(text, normaltext_font, Brushes.Black, New PointF(x, y))

            Return y
        End Function


        ''' <summary>
        ''' Draws the text at y with no space above and returns y plus 1.1 times its measured
        ''' height. A string that contains line breaks is measured across all its lines.
        ''' </summary>
        Public Function PrintTempNormalText(ByVal text As String, ByVal x As Single, ByVal y As Single) As Single
            'Setup our variables

            Dim temp_normal_font As System.Drawing.Font = New System.Drawing.Font("Arial", 8, FontStyle.Regular)
            Dim textSize As SizeF
            textSize = g.MeasureString(text, temp_normal_font)
            'Draw the text
            g.DrawString(text, temp_normal_font, Brushes.Black, New PointF(x, y))
            y += (textSize.Height * 1.1)
            Return y
        End Function

        ''' <summary>
        ''' Draws everything up to the first colon in bold and the rest in regular type right after
        ''' it, wrapping at g_right_margin. If the text has no colon, pos is -1, the bold part is
        ''' empty and the whole text goes through the wrapping path.
        ''' </summary>
        Public Function PrintNormalText(ByVal text As String, ByVal x As Single, ByVal y As Single) As Single
            'Setup our variables

            Dim normaltext_font As System.Drawing.Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular)
            Dim normaltextbold_font As System.Drawing.Font = New System.Drawing.Font("Arial", 10, FontStyle.Bold)
            'print the first portion

            Dim pos As Integer

            pos = text.IndexOf(":")

            Dim txt1 As String
            txt1 = Mid(text, 1, pos + 1)

            Dim txt2 As String
            Dim length As Integer


            Dim textSize As SizeF
            textSize = g.MeasureString(txt1, normaltextbold_font)

            g.DrawString(txt1, normaltextbold_font, Brushes.Black, New PointF(x, y))
            x += textSize.Width

            If Len(text) > pos + 1 Then
                txt1 = Mid(text, pos + 2)

                ' Builds each line one character at a time until it reaches the right margin or
                ' uses up the text. The character that crosses the margin stays on the line. For
                ' example, if "abc" crosses the margin, length ends at 4 and the next line starts
                ' at "d".
                Do While Len(txt1) > 0
                    txt2 = ""

                    length = 1
                    Do
                        txt2 = Mid(txt1, 1, length)
                        textSize = g.MeasureString(txt2, normaltext_font)
                        length += 1
                    Loop Until x + textSize.Width >= g_right_margin Or length > Len(txt1)

                    ' the text to print is in txt2
                    g.DrawString(txt2, normaltext_font, Brushes.Black, New PointF(x, y))

                    If length > Len(txt1) Then
                        txt1 = ""
                    Else
                        ' next line
                        txt1 = Mid(txt1, length)

                        ' Continuation lines start at the left margin and each moves y down by 1.2
                        ' of the last measured height.
                        x = g_left_margin
                        y += textSize.Height * 1.2

                    End If
                Loop
            End If

            ' The final advance measures the whole text as one bold line. A wrapped value
            ' therefore adds this single step on top of the per-line steps taken above.
            textSize = g.MeasureString(text, normaltextbold_font)
            y += (textSize.Height * 1.2)
            normaltext_font.Dispose()
            normaltextbold_font.Dispose()

            Return y

        End Function

        ''' <summary>
        ''' Draws the labels in one column and then their values in a second column, 50 units to the
        ''' right of the widest label. Both passes step down by each item's own height, so values
        ''' stay level with their labels. The return value is the y after the values column.
        ''' </summary>
        Public Function PrintVariables(ByVal variables As List(Of PrintedText), ByVal x As Single, ByVal y As Single) As Single
            Dim _y As Single = y
            Dim _x As Single = 0
            For i As Integer = 0 To variables.Count - 1
                If _x < variables(i).TextSize.Width Then _x = variables(i).TextSize.Width
                variables(i).DrawText(x, y)
                y += variables(i).TextSize.Height
            Next
            y = _y
            For i As Integer = 0 To variables.Count - 1
                variables(i).DrawValue(x + 50 + _x, y)
                y += variables(i).TextSize.Height
            Next
            Return y
        End Function

        ''' <summary>
        ''' Draws one row of equal-width boxed cells, each as tall as the 8-point bold font. For
        ''' example, a width of 600 with 3 headings gives cells at X, X+200 and X+400. The g
        ''' parameter hides the field g, so this helper can draw on any Graphics.
        ''' </summary>
        Public Function PrintTableHeader(ByVal point As PointF, ByVal width As Single, ByVal value As List(Of String), ByRef g As Graphics) As Single
            Dim font As System.Drawing.Font = New System.Drawing.Font("Arial", 8, FontStyle.Bold)
            Dim y As Single = point.Y
            For i As Integer = 0 To value.Count - 1
                Dim x As Single = point.X + i * (width / value.Count)
                g.DrawRectangle(Pens.Black, x, y, width / value.Count, font.Height)
                g.DrawString(value(i), font, Brushes.Black, x, y)
            Next
            ' The row height is added even when the list is empty.
            y += font.Height
            Return y
        End Function

        ''' <summary>
        ''' Each row divides the width by its own cell count, so rows with different counts are laid
        ''' out independently. An empty list returns point.Y unchanged; otherwise a blank row's
        ''' height is added after the last row.
        ''' </summary>
        Public Function PrintTable(ByVal point As PointF, ByVal width As Single, ByVal values As List(Of List(Of String)), ByRef g As Graphics) As Single
            Dim font As System.Drawing.Font = New System.Drawing.Font("Arial", 8, FontStyle.Regular)

            Dim y As Single = point.Y
            If values.Count > 0 Then
                For i As Integer = 0 To values.Count - 1
                    Dim row As List(Of String) = values(i)
                    For j As Integer = 0 To row.Count - 1
                        Dim x As Single = point.X + j * (width / row.Count)
                        g.DrawRectangle(Pens.Black, x, y, width / row.Count, font.Height)
                        g.DrawString(row(j), font, Brushes.Black, x, y)
                    Next
                    y += font.Height
                Next
                y += font.Height
            End If

            Return y
        End Function

        'because I cant configure to find it at my workstation
        'will search through PrinterSettings.InstalledPrinters
        Public Function FindPDFPrinter() As String()
            ' Ten slots, filled in the order the printers are installed. Unused slots stay empty,
            ' and both printer-search methods treat an empty slot as the end of the list.
            Dim pdfprinters() As String = {"", "", "", "", "", "", "", "", "", ""}
            Dim i As Integer
            Dim j As Integer
            Dim k As Integer

            k = 0
            For j = 0 To System.Drawing.Printing.PrinterSettings.InstalledPrinters.Count - 1

                Dim name As String
                name = System.Drawing.Printing.PrinterSettings.InstalledPrinters(j)

                ' Tests every three-character window of the name without regard to case, so "MyPdf
                ' Writer" matches. Exit For stops after the first match, so a name is added once
                ' even if it contains "PDF" more than once.
                For i = 1 To Len(name) - 2

                    If Mid(name, i, 3).ToUpper = "PDF" Then

                        pdfprinters(k) = name
                        k = k + 1

                        Exit For
                    End If
                Next

            Next

            FindPDFPrinter = pdfprinters
        End Function


        ''' <summary>
        ''' Releases the four field fonts and the shared PrintDocument, after which this instance
        ''' cannot print again.
        ''' </summary>
        Public Sub Dispose()
            text_font.Dispose()
            header_font.Dispose()
            main_header_font.Dispose()
            temp_header_font.Dispose()
            document.Dispose()
        End Sub
        ''' <summary>
        ''' Writes a one-page PDF straight through iTextSharp to a fixed path, with one centred line
        ''' of text at point (400, 400) on a letter page. Any exception is caught and ignored.
        ''' </summary>
        Public Sub pdfsavetest()
            Dim filename As String = "c:\Temp\pdftest1.pdf"
            Dim Font As System.Drawing.Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular)
            Try
                Using fs As New FileStream(filename, FileMode.Create)

                    Dim doc As Document = New Document(PageSize.LETTER)

                    Dim writer As PdfWriter = PdfWriter.GetInstance(doc, fs)
                    doc.Open()

                    Dim cb As PdfContentByte = writer.DirectContent
                    ' PdfContentByte text drawing has to sit between BeginText and EndText.
                    cb.BeginText()
                    cb.ShowTextAligned(PdfContentByte.ALIGN_CENTER, "Here it is", 400, 400, 0)
                    cb.EndText()
                    doc.Close()
                    writer.Close()
                    fs.Close()
                End Using
            Catch ex As Exception
            End Try
        End Sub
        ''' <summary>
        ''' Draws Text left-aligned at (X, Y) with no rotation on the given content byte. The caller
        ''' must already have called BeginText on cb.
        ''' </summary>
        Public Shared Sub write(ByVal cb As PdfContentByte, ByVal Text As String, ByVal X As Integer, ByVal Y As Integer, ByVal font As System.Drawing.Font, ByVal Size As Integer)
            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, Text, X, Y, 0)
        End Sub

    End Class
End Namespace
