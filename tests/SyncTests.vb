''' <summary>
''' Sync screen tests run against a server folder that LayOutDevice rebuilds with the device's
''' XMLData before each test. They cover first-time setup downloading every lookup table and the
''' device row, a regular sync uploading tickets and refreshing tables, failures that keep the
''' ticket and the sync date, and refused credentials. ServerTable reads a server XML file back so a
''' test can check what the sync wrote there. Citations are made with SaveCitation through MainForm,
''' and message boxes are answered and recorded by UserAtScreen.
''' </summary>
Public Class SyncTests

    ''' <summary>
    ''' This reads ServerDir/&lt;table&gt;.xml into a new DataSet and returns its first table, and
    ''' it throws if the file is missing.
    ''' </summary>
    Private Shared Function ServerTable(ByVal sTable As String) As DataTable
        Dim ds As New DataSet
        ds.ReadXml(Path.Combine(ServerDir, sTable & ".xml"))
        Return ds.Tables(0)
    End Function

    <Fact>
    Public Sub FirstTimeSetupDownloadsEveryTableAndTheDeviceRowThenLogsOff()
        ' The unsynced device has no session user, so the setup user is filled in by hand.
        Dim session As SessionVariables = LayOutDevice(False)
        session.LoginUserID = 1
        session.LoginUserName = "SETUP"
        session.LoginPassword = Encrypt.EncStr("setup")
        Using frmSync As New frmSyncScreen, user As New UserAtScreen
            frmSync.Show()
            ' The agency dropdown is shown only on a device not yet set up, and the regular sync
            ' test expects it hidden.
            Assert.True(frmSync.ddAgency.Visible)
            frmSync.ddAgency.SelectedValue = "07"
            Run(frmSync, "btnStartSync_Click")

            Assert.Equal({"Success!!!: Initial Setup successful!!! You will now be logged off."}, user.Messages)
        End Using

        ' Each of the seven tables must now exist in XMLData, and the table name is the failure
        ' message.
        For Each sTable As String In {"HH_AGENCY_TB", "HH_USER_TB", "HH_VIOLATION_TB", "KNOWN_PERMIT", "STATE_CODE", "VEHICLE_MODEL_FORD", "ZEBRA_PRINTER"}
            Assert.True(File.Exists(DBUtil.GetXmlPath("XMLData\" & sTable)), sTable)
        Next
        Assert.Equal(2, DBUtil.ReadXmlToDataset(DBUtil.GetXmlPath(DBUtil.XML_HH_USER_TB)).Tables(0).Rows.Count)
        ' The device row for code H3 gives device id 3.
        Assert.Equal("3", DBUtil.GetFieldValue(DBUtil.GetXmlPath(DBUtil.XML_HH_DEVICE_TB), "DEVICE_CD", "H3", "DEVICE_ID"))
        Assert.Equal("07", session.AgencyCode)
        ' Setup logs the user off and routes to Login.
        Assert.Equal(0, session.LoginUserID)
        Assert.Equal("Login", session.FormNameToShow)
        Assert.Equal("ReloadDropDowns", session.CallingFormName)
    End Sub

    ''' <summary>
    ''' Tickets go up and are deleted, one the server holds already is kept as DUP_, the server's
    ''' counter rises to the last one uploaded, and a second sync finds the tables up to date.
    ''' </summary>
    <Fact>
    Public Sub RegularSyncUploadsTheTicketsAndFindsTheTablesUpToDate()
        LayOutDevice(True)
        Dim sDuplicate As String
        Using f As New MainForm, user As New UserAtScreen
            ' The first citation's number is kept so a copy can be planted on the server.
            sDuplicate = SaveCitation(f, "ABC123")
            SaveCitation(f, "XYZ999")
        End Using
        Directory.CreateDirectory(Path.Combine(ServerDir, "Tickets"))
        ' With that ticket already in the server's Tickets folder, the upload finds it there, so
        ' only one of the two counts as uploaded.
        File.Copy(TicketPath(sDuplicate), Path.Combine(ServerDir, "Tickets", sDuplicate & ".xml"))

        Using frmSync As New frmSyncScreen, user As New UserAtScreen
            frmSync.Show()
            Assert.False(frmSync.ddAgency.Visible)
            Run(frmSync, "btnStartSync_Click")
            Dim progress As List(Of String) = frmSync.lstProgress.Items.Cast(Of Object).Select(Function(o) o.ToString).ToList
            Assert.Contains("Uploaded 1 of 2  citations.", progress)
            Assert.Contains("HH_VIOLATION_TB copy - Success.", progress)

            ' A second sync right after the first finds every lookup table current.
            Run(frmSync, "btnStartSync_Click")
            Assert.Contains("All lookup tables are up to date.", frmSync.lstProgress.Items.Cast(Of Object).Select(Function(o) o.ToString))
            Assert.Empty(user.Messages)
        End Using

        ' Uploaded tickets are deleted, the duplicate stays under a DUP_ name, the server counter
        ' holds "2", and the next number ends in 00003.
        Assert.Empty(Directory.GetFiles(XmlDir, "TICKET_*"))
        Assert.True(File.Exists(Path.Combine(XmlDir, "DUP_TICKET_" & sDuplicate & ".xml")))
        Assert.Equal("2", ServerTable("HH_DEVICE_TB").Rows(0)("LAST_TICKET_NBR_SYNC"))
        Assert.EndsWith("00003", DBUtil.GenerateCitationNbr())
    End Sub

    ''' <summary>
    ''' A ticket that can't be read stays for the next sync; a table that fails to download leaves
    ''' the sync date as it was, and the screen is usable again.
    ''' </summary>
    <Fact>
    Public Sub FailedUploadOrDownloadKeepsTheTicketAndTheSyncDate()
        LayOutDevice(True)
        ' The truncated XML makes this ticket unreadable, so it stays for the next sync.
        File.WriteAllText(TicketPath("BAD"), "<TICKET")
        ' The broken server table makes that download fail, and the server's sync date is left as
        ' it was.
        File.WriteAllText(Path.Combine(ServerDir, "COLOR_CODE.xml"), "<broken")
        Using frmSync As New frmSyncScreen, user As New UserAtScreen
            frmSync.Show()
            Run(frmSync, "btnStartSync_Click")
            Assert.Contains("Uploaded 0 of 1  citations.", frmSync.lstProgress.Items.Cast(Of Object).Select(Function(o) o.ToString))
            Assert.Contains("Error: COLOR_CODE copy.", frmSync.lstProgress.Items.Cast(Of Object).Select(Function(o) o.ToString))
            Assert.True(frmSync.btnStartSync.Enabled)
        End Using
        Assert.True(File.Exists(TicketPath("BAD")))
        Assert.Equal("2026-01-01T00:00:00", ServerTable("HH_DEVICE_TB").Rows(0)("LAST_LOOKUP_SYNC_DATE"))
    End Sub

    <Fact>
    Public Sub UnknownUserOrDeviceIsRefused()
        Dim session As SessionVariables = LayOutDevice(True)
        ' A wrong stored password makes the server refuse the user, and the saved ticket stays on
        ' the device.
        session.LoginPassword = Encrypt.EncStr("wrong")
        Using f As New MainForm, user As New UserAtScreen
            SaveCitation(f, "ABC123")
            Using frmSync As New frmSyncScreen
                frmSync.Show()
                Run(frmSync, "btnStartSync_Click")
            End Using
            Assert.StartsWith("Invalid Device ID: Error: Unknown user or wrong password: JSMITH.", user.Messages(0))
        End Using
        Assert.Single(Directory.GetFiles(XmlDir, "TICKET_*"))

        ' On a new device with another user and agency 12, the server refuses device H3, and no
        ' device table is written.
        session = LayOutDevice(False)
        session.LoginUserName = "TBROWN"
        session.LoginPassword = Encrypt.EncStr("brown1")
        Using frmSync As New frmSyncScreen, user As New UserAtScreen
            frmSync.Show()
            frmSync.ddAgency.SelectedValue = "12"
            Run(frmSync, "btnStartSync_Click")
            Assert.StartsWith("Invalid Device ID: Error: Unknown device: H3.", user.Messages(0))
        End Using
        Assert.False(File.Exists(DBUtil.GetXmlPath(DBUtil.XML_HH_DEVICE_TB)))
    End Sub
End Class
