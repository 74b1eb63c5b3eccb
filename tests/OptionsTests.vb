''' <summary>
''' Sets preferences on frmOptionsScreen and checks the three menu actions. Save must store them in
''' UserPref and the session, and MainForm's next citation must start from them. Clear must reset
''' them, and Close must leave them as they were. Printer id 2 is stored as its address, state 4
''' shows as OH-Ohio and plate type 2 as COM-Commercial. Options year index 3 gives last year, and
''' violation 102 brings a fee of 75. Both tests expect the form to hand control back by setting
''' FormNameToShow to MainForm, and both read the stored values fresh through UserPref.GetUserPref.
''' </summary>
Public Class OptionsTests

    <Fact>
    Public Sub SavedDefaultsFillTheNextCitationAndClearAllClearsThem()
        Dim session As SessionVariables = LayOutDevice(True)
        Using frmOptions As New frmOptionsScreen, user As New UserAtScreen
            frmOptions.Show()
            frmOptions.ddPlateState.SelectedValue = "4"
            frmOptions.ddPlateType.SelectedValue = "2"
            frmOptions.ddYear.SelectedIndex = 3
            frmOptions.ddViolation.SelectedValue = "102"
            frmOptions.ddLocation.SelectedValue = "3"
            frmOptions.ddPrinter.SelectedValue = "2"
            frmOptions.chkRunAppOnWakeUp.Checked = True
            Run(frmOptions, "mnuitmSave_Click")
            Assert.Equal({"Success: User preference saved successfully."}, user.Messages)
        End Using

        Dim objUserPref As UserPref = UserPref.GetUserPref()
        Assert.Equal("4", objUserPref.PLATE_STATE_ID)
        Assert.Equal("00:22:58:3C:A1:22", objUserPref.PRINTER_MAC_ADDRESS)
        Assert.Equal(1, objUserPref.RUN_ON_WAKEUP)
        Assert.Equal(1, session.IsWakeupFeatureOn)
        Assert.Equal("MainForm", session.FormNameToShow)

        Using f As New MainForm, user As New UserAtScreen
            CitationTests.NewCitation(f)
            Assert.Equal("OH-Ohio", f.ddValPlateState.Text)
            f.txtValPlateNbr.Text = "ABC123"
            Run(f, "btnCheckPlate_Click")
            Assert.Equal("COM-Commercial", f.ddPlateType.Text)
            Assert.Equal(CStr(Now.Year - 1), f.ddYear.Text)
            session.FormNameToShow = "ViolationInfoEntry"
            Run(f, "MainForm_Activated")
            Assert.Equal("75", f.txtViolationFee.Text)
        End Using

        Using frmOptions As New frmOptionsScreen, user As New UserAtScreen
            frmOptions.Show()
            Assert.Equal("2", frmOptions.ddPrinter.SelectedValue)
            frmOptions.chkRunAppOnWakeUp.Checked = False
            Run(frmOptions, "mnuItmClear_Click")
        End Using
        objUserPref = UserPref.GetUserPref()
        Assert.Equal("0", objUserPref.PRINTER_ID)
        Assert.Equal("", objUserPref.VIOLATION_DESC)
        Assert.Equal(0, objUserPref.RUN_ON_WAKEUP)
        Assert.Equal(0, session.IsWakeupFeatureOn)
    End Sub

    <Fact>
    Public Sub CloseLeavesThePreferencesAsTheyWere()
        Dim session As SessionVariables = LayOutDevice(True)
        Using frmOptions As New frmOptionsScreen
            frmOptions.Show()
            frmOptions.ddPrinter.SelectedValue = "2"
            Run(frmOptions, "mnuItmClose_Click")
        End Using
        Assert.Equal("0", UserPref.GetUserPref().PRINTER_ID)
        Assert.Equal("MainForm", session.FormNameToShow)
    End Sub
End Class
