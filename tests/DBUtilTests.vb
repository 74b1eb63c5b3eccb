''' <summary>
''' Calls DBUtil's shared helpers straight after LayOutDevice lays out the device data. It checks
''' citation numbering against the device row, compound-key lookups in the permits XML, and reading
''' a saved ticket back into the session. Each call to GenerateCitationNbr raises the row's
''' LAST_TICKET_NBR_SYNC and ends the number with it, so two calls give 00001 and 00002.
''' LayOutDevice(False) leaves no device row, and numbering then returns an error string instead of
''' a number. Keys and values in GetFieldValue are paired on "~": MI~PERMIT1 finds RES, while
''' OH~PERMIT1 finds nothing and gives "". LoadCitationInMemory reports "Success" and fills the
''' session, or returns text starting "Error: " for an unknown number.
''' </summary>
Public Class DBUtilTests

    <Fact>
    Public Sub GenerateCitationNbrCountsOnFromTheDeviceRow()
        LayOutDevice(True)
        Dim sYear As String = Now.Year.ToString.Substring(2, 2)

        Assert.Equal(sYear & "07H300001", DBUtil.GenerateCitationNbr())
        Assert.Equal(sYear & "07H300002", DBUtil.GenerateCitationNbr())
        Assert.Equal(2, Device.GetDevice().LAST_TICKET_NBR_SYNC)
        Assert.Equal("-", Device.GetDevice().HH_UNIQUE_DEVICE_ID)
        Assert.Equal(1, Device.GetDevice().CREATED_BY)
    End Sub

    <Fact>
    Public Sub GenerateCitationNbrWithoutDeviceRowIsAnError()
        LayOutDevice(False)
        Assert.Equal("***Error***", DBUtil.GenerateCitationNbr())
    End Sub

    <Fact>
    Public Sub GetFieldValueMatchesCompoundKeyAndReturnsEmptyOtherwise()
        LayOutDevice(True)
        Dim sPermits As String = DBUtil.GetXmlPath(DBUtil.XML_HH_PLATES_WITH_PERMITS_TB)

        Assert.Equal("RES", DBUtil.GetFieldValue(sPermits, "VEH_PLATE_STATE~VEH_PLATE_NBR", "MI~PERMIT1", "CODE_CD"))
        Assert.Equal("", DBUtil.GetFieldValue(sPermits, "VEH_PLATE_STATE~VEH_PLATE_NBR", "OH~PERMIT1", "CODE_CD"))
        ' Two permits belong to agency 07, so AGENCY_CD is no key: setting it fails and gives "".
        Assert.Equal("", DBUtil.GetFieldValue(sPermits, "AGENCY_CD", "07", "CODE_CD"))
    End Sub

    <Fact>
    Public Sub LoadCitationInMemoryReadsASavedTicketBackAndReportsAMissingOne()
        Dim session As SessionVariables = LayOutDevice(True)
        Dim sCitationNbr As String
        Using f As New MainForm, user As New UserAtScreen
            sCitationNbr = SaveCitation(f, "ABC123")
        End Using

        Assert.Equal("Success", DBUtil.LoadCitationInMemory(session, sCitationNbr))
        Assert.Equal(sCitationNbr, session.CurrentCitationNbr)
        Assert.Equal("ABC123", session.PlateNbr)
        Assert.Equal("FOCUS", session.VehModelDesc)
        Assert.Equal(25, session.ViolationFee)
        Assert.Equal("$35 AFTER 14 DAYS", session.ViolationFeeDesc)
        Assert.Equal(11, session.CitationUserID)

        Assert.StartsWith("Error: ", DBUtil.LoadCitationInMemory(session, "0000"))
    End Sub
End Class
