''' <summary>
''' Writing a citation through MainForm's panels, as the officer steps through them.
''' </summary>
Public Class CitationTests

    ''' <summary>
    ''' Plate ABC123 (no permit) in Michigan, a Ford Focus, expired meter, Main Street: at review.
    ''' </summary>
    Public Shared Sub WriteUpToReview(ByVal f As MainForm, ByVal sPlate As String)
        ' Each step's Next handler is run in the order the officer meets them, starting from the
        ' plate step that NewCitation opens.
        NewCitation(f)
        f.txtValPlateNbr.Text = sPlate
        Run(f, "btnCheckPlate_Click")
        f.ddPlateType.SelectedIndex = 0
        f.ddMonth.SelectedIndex = 2
        f.ddYear.SelectedIndex = 1
        Run(f, "btnNext2_Click")
        ' The make is set before the model. With this make, the review test finds three models
        ' listed.
        f.ddMake.SelectedValue = "1"
        f.ddModel.SelectedValue = "2"
        f.ddColor.SelectedIndex = 0
        f.ddStyle.SelectedIndex = 0
        Run(f, "btnNext3_Click")
        f.ddViolation.SelectedValue = "101"
        Run(f, "btnNext4_Click")
        f.ddLocation.SelectedValue = "1"
        f.txtMeterNbr.Text = "M-12"
        ' The last Next leaves MainForm on the review step with its list filled.
        Run(f, "btnNext5_Click")
    End Sub

    Public Shared Sub NewCitation(ByVal f As MainForm)
        ' MainForm shows whichever step FormNameToShow names when it is activated, so setting the
        ' name and running Activated switches the panel.
        SessionVariables.GetSingleton.FormNameToShow = "ValidatePlate"
        Run(f, "MainForm_Activated")
    End Sub

    <Fact>
    Public Sub StepsFillTheReviewWithWhatWasEntered()
        Dim session As SessionVariables = LayOutDevice(True)
        Using f As New MainForm, user As New UserAtScreen
            ' The plate is typed in lower case, yet both the message and the review show ABC123.
            WriteUpToReview(f, "abc123")

            Assert.Equal("3", f.ddModel.Items.Count.ToString)
            Assert.Equal("25", f.txtViolationFee.Text)
            Assert.Equal({"Plate Check: No Permit found for plate: ABC123"}, user.Messages)
            Assert.Equal("CitationReview", session.FormNameToShow)
            ' A four-digit year's Substring(2, 2) is its last two digits. The number is those
            ' digits, then 07H3, then a five-digit counter. The first ticket on a fresh device is
            ' therefore 2607H300001 in 2026.
            Dim sYear As String = Now.Year.ToString.Substring(2, 2)
            Assert.Equal("Citation #: " & sYear & "07H300001", f.lstBoxReview.Items(0))
            Assert.Contains("Lic: MI ABC123 PASSENGER", f.lstBoxReview.Items.Cast(Of Object).Select(Function(o) o.ToString))
            Assert.Contains("Veh: FORD/FOCUS - BLK/4D", f.lstBoxReview.Items.Cast(Of Object).Select(Function(o) o.ToString))
            Assert.Contains("Violation: EXPIRED PARKING METER $25", f.lstBoxReview.Items.Cast(Of Object).Select(Function(o) o.ToString))
            Assert.Contains("Meter No.: M-12", f.lstBoxReview.Items.Cast(Of Object).Select(Function(o) o.ToString))
        End Using
    End Sub

    <Fact>
    Public Sub EachStepRequiresItsFields()
        Dim session As SessionVariables = LayOutDevice(True)
        Using f As New MainForm, user As New UserAtScreen
            NewCitation(f)
            ' The state list is cleared as well, yet only the missing plate number is reported for
            ' this step.
            f.ddValPlateState.SelectedIndex = -1
            ' All five steps are run while still on the plate step. The second step also reports
            ' the plate number, and each later step reports its own first missing field.
            ' FormNameToShow stays ValidatePlate, so no failing step moves the officer on.
            For Each sStep As String In {"btnCheckPlate_Click", "btnNext2_Click", "btnNext3_Click", "btnNext4_Click", "btnNext5_Click"}
                Run(f, sStep)
            Next
            Assert.Equal({"Required Field: Plate number is required.", "Required Field: Plate number is required.", "Required Field: Veh. make is required.",
                          "Required Field: Violation is required.", "Required Field: Location is required."}, user.Messages)
            Assert.Equal("ValidatePlate", session.FormNameToShow)
        End Using
    End Sub

    <Fact>
    Public Sub PlateWithPermitOpensTheViewerAndThePickedPermitReachesTheReview()
        Dim session As SessionVariables = LayOutDevice(True)
        Dim pickPermit As Action(Of Form) = Sub(dlg)
                                                Dim viewer As frmGenericViewer = CType(dlg, frmGenericViewer)
                                                ' The viewer's list is filled on activation, so
                                                ' Activated must run before a row can be selected.
                                                Run(viewer, "GenericViewer_Activated")
                                                viewer.lstBoxReview.SelectedIndex = 1
                                            End Sub
        Using f As New MainForm, user As New UserAtScreen(pickPermit)
            NewCitation(f)
            f.txtValPlateNbr.Text = "PERMIT1"
            Run(f, "btnCheckPlate_Click")

            Assert.Equal("PlateInfoEntry", session.FormNameToShow)
            Assert.Equal("RESIDENT PERMIT", session.PermitDesc)
            ' The plate number checked on the first step is carried into the plate-details box.
            Assert.Equal("PERMIT1", f.txtPlateNbr.Text)

            Run(f, "btnPrev2_Click")
            ' After going back and writing a plate with no permit, the review shows "Permit:
            ' None.". The permit picked for PERMIT1 does not carry over.
            WriteUpToReview(f, "ABC123")
            Assert.Contains("Permit: None.", f.lstBoxReview.Items.Cast(Of Object).Select(Function(o) o.ToString))
        End Using
    End Sub

    <Fact>
    Public Sub CommentsLookupAppendsThePickedNote()
        Dim session As SessionVariables = LayOutDevice(True)
        Dim pickNote As Action(Of Form) = Sub(dlg)
                                              Run(dlg, "GenericViewer_Activated")
                                              ' The first note is picked.
                                              CType(dlg, frmGenericViewer).lstBoxReview.SelectedIndex = 0
                                          End Sub
        Using f As New MainForm, user As New UserAtScreen(pickNote)
            NewCitation(f)
            f.txtLocationComments.Text = "Engine running"
            Run(f, "lnkLabelCommentsLookup_Click")

            ' The picked note is appended after a comma with no space, keeping the text already
            ' typed.
            Assert.Equal("Engine running,Blocked hydrant", f.txtLocationComments.Text)
        End Using
    End Sub

    <Fact>
    Public Sub TappedReviewLineEditsThatStepAndKeepsTheCorrectedPlate()
        Dim session As SessionVariables = LayOutDevice(True)
        Using f As New MainForm, user As New UserAtScreen
            WriteUpToReview(f, "ABC123")
            ' The plate-step box is cleared before the review line is tapped. The corrected plate
            ' must therefore come from the plate-details box alone.
            f.txtValPlateNbr.Text = ""
            ' Tapping review row 4 reopens the plate-details step.
            f.lstBoxReview.SelectedIndex = 4
            Assert.Equal("PlateInfoEntry", session.FormNameToShow)

            f.txtPlateNbr.Text = "XYZ999"
            Run(f, "btnNext2_Click")
            Assert.Equal("XYZ999", session.PlateNbr)
            Assert.Equal("VehicleInfoEntry", session.FormNameToShow)
            ' After the corrected step, the walk moves on to the vehicle step. RedirectToFormName
            ' keeps CitationReview as the place to return to.
            Assert.Equal("CitationReview", session.RedirectToFormName)
        End Using
    End Sub

    <Fact>
    Public Sub StartOverClearsTheCitation()
        Dim session As SessionVariables = LayOutDevice(True)
        Using f As New MainForm, user As New UserAtScreen
            WriteUpToReview(f, "ABC123")
            ' Start Over empties the session's citation number and plate, and clears the plate box
            ' as well as returning to the first step.
            Run(f, "btnStartOver_Click")

            Assert.Equal("ValidatePlate", session.FormNameToShow)
            Assert.Equal("", session.CurrentCitationNbr)
            Assert.Equal("", session.PlateNbr)
            Assert.Equal("", f.txtValPlateNbr.Text)
        End Using
    End Sub
End Class
