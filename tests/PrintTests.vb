Imports System.Text.RegularExpressions
Imports DalveVia.ZebraDevelopmentSDK

Public Class PrintTests
    ''' <summary>
    ''' PrinterOutput strips the colons and reads "&lt;address&gt;.prn" from PrinterDir, so the
    ''' labels printed for PRINTER_1 are read back from 0022583CA110.prn.
    ''' </summary>
    Private Const PRINTER_1 As String = "00:22:58:3C:A1:10"
    ''' <summary>
    ''' The second printer is used only in the reprint test, which selects dropdown value "2" and
    ''' expects the label here. SavePrinter("1") in the tests makes PRINTER_1 the saved one.
    ''' </summary>
    Private Const PRINTER_2 As String = "00:22:58:3C:A1:22"

    <Fact>
    Public Sub SaveAndPrintWritesTheTicketAndItsLabelThenYesStartsANewCitation()
        ' The synced layout copies the server tables into XMLData and fills the session with user
        ' 11 of agency 07 on device 3. MainForm needs those lookup rows and a logged-in user
        ' before it can write a citation.
        Dim session As SessionVariables = LayOutDevice(True)
        ' The print screen connects to the printer id kept in the user preferences. The no-printer
        ' test leaves this out and gets the connection failure.
        SavePrinter("1")
        Dim dialogs As New List(Of String)
        ' The timer hands every open modal to this action at each 100 ms tick until it closes, so
        ' the Contains check keeps each dialog name once. Message boxes go to user.Messages
        ' instead, and the one question here, ending in "?", is answered Yes by default.
        Using f As New MainForm, user As New UserAtScreen(Sub(dlg) If Not dialogs.Contains(dlg.Name) Then dialogs.Add(dlg.Name))
            CitationTests.WriteUpToReview(f, "ABC123")
            ' The number is captured before the save, because answering Yes clears
            ' CurrentCitationNbr, as checked below.
            Dim sCitationNbr As String = session.CurrentCitationNbr
            ' Run calls the private click handler by reflection with a null sender and empty
            ' EventArgs, as the button would.
            Run(f, "btnSaveAndPrint_Click")

            Dim ticket As Citation = Citation.GetCitation(sCitationNbr)
            Assert.Equal("ABC123", ticket.VEH_PLATE_NBR)
            Assert.Equal(25, ticket.VIOLATION_FEE)
            Assert.Equal(52, ticket.COURT_ID)
            ' The printer connection form is the only modal that opened during save and print.
            Assert.Equal({"frmPrinterConnection"}, dialogs)
            Assert.Equal({"Printed Successfully?: Did the citation print successfully? Click ""Yes"" to write a new citation or ""No"" to reprint the citation."}, user.Messages)

            ' This is whatever the print path wrote for PRINTER_1. It comes back as an empty
            ' string if nothing was printed.
            Dim sLabel As String = PrinterOutput(PRINTER_1)
            Assert.Contains("Citation # " & sCitationNbr, sLabel)
            Assert.Contains("Plate: MI ABC123 PAS", sLabel)
            Assert.Contains("Fine Amount: $25", sLabel)
            ' The Yes answer routes back to plate validation and clears the current number. The
            ' counter has moved past the saved citation, so the next generated number ends in
            ' 00002.
            Assert.Equal("ValidatePlate", session.FormNameToShow)
            Assert.Equal("", session.CurrentCitationNbr)
            Assert.EndsWith("00002", DBUtil.GenerateCitationNbr())
        End Using
    End Sub

    ''' <summary>
    ''' Agency 07's NOTES3, here without its last flag, asks for the header: PrintTicket lays it
    ''' out and puts the height it reached, the last bar's row and a 70-dot margin, in the label's
    ''' first line.
    ''' </summary>
    <Fact>
    Public Sub HeaderLabelGivesTheHeightItComputed()
        LayOutDevice(True)
        Dim dsAgency As DataSet = DBUtil.ReadXmlToDataset(DBUtil.GetXmlPath(DBUtil.XML_HH_AGENCY_TB))
        ' Changing NOTES3 and writing the XML back before MainForm is created makes the print path
        ' read the changed agency row.
        dsAgency.Tables(0).Rows(0)("NOTES3") = "~WITH HEADER"
        dsAgency.WriteXml(DBUtil.GetXmlPath(DBUtil.XML_HH_AGENCY_TB))
        SavePrinter("1")
        Using f As New MainForm, user As New UserAtScreen
            CitationTests.WriteUpToReview(f, "ABC123")
            Run(f, "btnSaveAndPrint_Click")
        End Using

        ' Splitting on CRLF with empty entries removed makes index 0 the size line and the last
        ' entry the PRINT command.
        Dim sLines() As String = PrinterOutput(PRINTER_1).Split({vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
        Assert.Equal("T 5 0 0 10 PARKING VIOLATION", sLines(2))
        Assert.Equal("T 5 1 0 60 LAKEVIEW TOWNSHIP", sLines(6))
        Dim iLastBar As Integer = CInt(Regex.Match(sLines(sLines.Length - 2), "^IL 22 (\d+) 446 \1 30$").Groups(1).Value)
        Assert.Equal("! 0 200 200 " & (iLastBar + 70) & " 1", sLines(0))
        Assert.Equal("PRINT", sLines(sLines.Length - 1))
    End Sub

    <Fact>
    Public Sub LabelWithoutHeaderUsesTheFixedLayoutAndTheTestBanner()
        Dim session As SessionVariables = LayOutDevice(True)
        Dim dsAgency As DataSet = DBUtil.ReadXmlToDataset(DBUtil.GetXmlPath(DBUtil.XML_HH_AGENCY_TB))
        ' NOTES3 of "TEST TICKET" with no header flag gives the fixed 1200 layout with the void
        ' banner and no PARKING VIOLATION title.
        dsAgency.Tables(0).Rows(1)("NOTES3") = "TEST TICKET"
        dsAgency.Tables(0).Rows(0).Delete()
        dsAgency.WriteXml(DBUtil.GetXmlPath(DBUtil.XML_HH_AGENCY_TB))
        ' The session agency is switched to match the row left after row 0 is deleted.
        session.AgencyCode = "12"
        SavePrinter("1")
        Using f As New MainForm, user As New UserAtScreen
            CitationTests.WriteUpToReview(f, "ABC123")
            Run(f, "btnSaveAndPrint_Click")
        End Using

        Dim sLabel As String = PrinterOutput(PRINTER_1)
        Assert.StartsWith("! 0 200 200 1200 1", sLabel)
        Assert.Contains("T 7 0 0 650 TEST CITATION... PLEASE VOID...", sLabel)
        Assert.DoesNotContain("PARKING VIOLATION", sLabel)

        ' Without NOTES3 the label is built from the streamed agency fields and no flags.
        dsAgency.Tables(0).Columns.Remove("NOTES3")
        dsAgency.WriteXml(DBUtil.GetXmlPath(DBUtil.XML_HH_AGENCY_TB))
        ' The earlier .prn is removed so the checks below read only the second print's output.
        File.Delete(Path.Combine(PrinterDir, PRINTER_1.Replace(":", "") & ".prn"))
        Using f As New MainForm, user As New UserAtScreen
            CitationTests.WriteUpToReview(f, "ABC123")
            Run(f, "btnSaveAndPrint_Click")
        End Using
        ' Without NOTES3 the fixed layout is still used, with its 1200 height line first and PRINT
        ' with CRLF last.
        Assert.StartsWith("! 0 200 200 1200 1", PrinterOutput(PRINTER_1))
        Assert.EndsWith("PRINT" & vbCrLf, PrinterOutput(PRINTER_1))
    End Sub

    <Fact>
    Public Sub NoLeavesReprintWhichPrintsOnThePrinterChosenNow()
        Dim session As SessionVariables = LayOutDevice(True)
        SavePrinter("1")
        ' The variable is declared before the lambda so the closure can read Messages. It is
        ' assigned inside the Using, after MainForm exists.
        Dim user As UserAtScreen = Nothing
        Dim reprint As Action(Of Form) = Sub(dlg)
                                             ' The condition is true only between the first
                                             ' message box and the first output on PRINTER_2. It
                                             ' selects printer "2" on the connection panel once
                                             ' and reprints, and later ticks do nothing.
                                             If user.Messages.Count = 1 AndAlso PrinterOutput(PRINTER_2) = "" Then
                                                 Field(Of ConnectionPanel)(dlg, "connectionPanel").ddPrinter.SelectedValue = "2"
                                                 Run(dlg, "ReprintCitation_Click")
                                             End If
                                         End Sub
        Using f As New MainForm
            ' The answers are taken in order: No to the first "Printed Successfully?" starts the
            ' reprint, and Yes to the second starts a new citation.
            user = New UserAtScreen(reprint, {DialogResult.No, DialogResult.Yes})
            CitationTests.WriteUpToReview(f, "ABC123")
            Dim sCitationNbr As String = session.CurrentCitationNbr
            Run(f, "btnSaveAndPrint_Click")
            ' The timer is stopped before the assertions so a late tick can't add a message.
            user.Dispose()

            ' Each print asks whether it printed, so two prints give two messages.
            Assert.Equal(2, user.Messages.Count)
            Assert.Contains("Citation # " & sCitationNbr, PrinterOutput(PRINTER_1))
            Assert.Contains("Citation # " & sCitationNbr, PrinterOutput(PRINTER_2))
            Assert.Equal("ValidatePlate", session.FormNameToShow)
        End Using
    End Sub

    <Fact>
    Public Sub NoPrinterChosenShowsTheFailureAndWritesNothing()
        ' No printer is saved here, so the connection attempt fails.
        Dim session As SessionVariables = LayOutDevice(True)
        Dim sStatus As String = ""
        ' The action serves two dialogs. MainView starts a new citation. The connection dialog has
        ' its status read at each tick, and once the status starts with "Unable", Go To Main is
        ' run.
        Dim leave As Action(Of Form) = Sub(dlg)
                                           If TypeOf dlg Is MainView Then
                                               Run(dlg, "btnNewCitation_Click")
                                               Exit Sub
                                           End If
                                           sStatus = Field(Of ConnectionPanel)(dlg, "connectionPanel").lblStatus.Text
                                           If sStatus.StartsWith("Unable") Then Run(dlg, "mnuItmGoToMain_Click")
                                       End Sub
        ' The single No answers the first message box, and later boxes get Yes or OK by whether
        ' their title ends in "?".
        Using f As New MainForm, user As New UserAtScreen(leave, {DialogResult.No})
            CitationTests.WriteUpToReview(f, "ABC123")
            ' Setting the route to "PrintCitation" before Activated makes MainForm open the print
            ' screen.
            session.FormNameToShow = "PrintCitation"
            Run(f, "MainForm_Activated")

            Assert.StartsWith("Unable to connect with printer", sStatus)
            ' The failed connection wrote no printer output.
            Assert.Empty(Directory.GetFiles(PrinterDir))
            Assert.Equal("ValidatePlate", session.FormNameToShow)
        End Using
    End Sub

    <Fact>
    Public Sub PrintMenuGoesWhereItSays()
        Dim session As SessionVariables = LayOutDevice(True)
        ' Each key is a menu handler on the print screen, and each value is the route it should
        ' leave.
        Dim choices As New Dictionary(Of String, String) From {
            {"mnuItmGoToMain_Click", "MainForm"}, {"mnuItmStartOver_Click", "ValidatePlate"}, {"mnuItmPrevious_Click", "CitationReview"}, {"mnuItmLogOut_Click", "MainForm"}}
        For Each choice As KeyValuePair(Of String, String) In choices
            ' Log out clears LoginUserID, so it is set again on every pass. The check after the
            ' loop sees the cleared value.
            session.LoginUserID = 11
            ' The print screen is shown modeless, and its first message box gets the queued No.
            Using frmPrint As New frmPrinterConnection, user As New UserAtScreen(Nothing, {DialogResult.No})
                frmPrint.Show()
                ' The message loop is pumped until the timer has answered the first message box,
                ' so the menu handler runs only after that.
                Do While user.Messages.Count = 0
                    Application.DoEvents()
                Loop
                Run(frmPrint, choice.Key)
            End Using
            Assert.Equal(choice.Value, session.FormNameToShow)
        Next
        Assert.Equal(0, session.LoginUserID)
    End Sub
End Class
