''' <summary>
''' Drives frmCitationList over tickets saved through MainForm, checking its rows and count line,
''' the author check on Edit, Void and Unvoid, reprinting, and the prompt before a new citation.
''' PickCitation selects a row by its "Citation #: " text, and Rows reads every row back as text.
''' Each test starts from LayOutDevice(True) and works through the SessionVariables it returns.
''' Forms hand control back by setting that object's FormNameToShow and CurrentCitationNbr, so most
''' asserts read the session rather than the forms.
''' </summary>
Public Class CitationListTests

    ''' <summary>
    ''' Matches whole row text, such as "Citation #: 2607H300001". With no match the selection is
    ''' left as it was. With several matches the last one wins, since the loop does not stop at the
    ''' first.
    ''' </summary>
    Private Shared Sub PickCitation(ByVal frmList As frmCitationList, ByVal sCitationNbr As String)
        For i As Integer = 0 To frmList.lstCitations.Items.Count - 1
            If frmList.lstCitations.Items(i).ToString = "Citation #: " & sCitationNbr Then frmList.lstCitations.SelectedIndex = i
        Next
    End Sub

    Private Shared Function Rows(ByVal frmList As frmCitationList) As List(Of String)
        ' Items is a non-generic collection, so Cast(Of Object) is needed before LINQ's Select can
        ' run over it.
        Return frmList.lstCitations.Items.Cast(Of Object).Select(Function(o) o.ToString).ToList
    End Function

    <Fact>
    Public Sub ListsTheSavedTicketsAndEditReopensOnlyTheAuthorsOnReview()
        Dim session As SessionVariables = LayOutDevice(True)
        Using f As New MainForm, user As New UserAtScreen
            Dim sFirst As String = SaveCitation(f, "ABC123")
            Dim sSecond As String = SaveCitation(f, "XYZ999")

            Using frmList As New frmCitationList
                frmList.Show()
                ' The two tickets saved above give a count of 2.
                Assert.Equal("Total citations in handheld: 2.", frmList.lblMessage.Text)
                Assert.Contains("Plate: MI XYZ999 PAS", Rows(frmList))
                Assert.Contains("By: John Smith", Rows(frmList))

                ' The saved tickets carry user 11 as their author, as LoadCitationInMemory shows
                ' in DBUtilTests. Logging in as 12 must get the refusal message, leave the list
                ' open and load nothing into the session.
                session.LoginUserID = 12
                PickCitation(frmList, sFirst)
                Run(frmList, "mnuItmEdit_Click")
                Assert.Equal({"Cannot Update: Citation: " & sFirst & " was written by a different user."}, user.Messages)
                Assert.True(frmList.Visible)
                Assert.Equal("", session.CurrentCitationNbr)

                ' As the author, Edit loads the ticket into the session and sends control to the
                ' review step. Those values are checked only after the list is disposed.
                session.LoginUserID = 11
                PickCitation(frmList, sSecond)
                Run(frmList, "mnuItmEdit_Click")
            End Using
            Assert.Equal("CitationReview", session.FormNameToShow)
            Assert.Equal(sSecond, session.CurrentCitationNbr)
            Assert.Equal("XYZ999", session.PlateNbr)
            ' The violation id is the one WriteUpToReview picks.
            Assert.Equal("101", session.ViolationID)
        End Using
    End Sub

    <Fact>
    Public Sub VoidAndUnvoidToggleTheTicket()
        LayOutDevice(True)
        Using f As New MainForm, user As New UserAtScreen
            Dim sCitationNbr As String = SaveCitation(f, "ABC123")
            Using frmList As New frmCitationList
                frmList.Show()
                PickCitation(frmList, sCitationNbr)
                ' The menu item is labelled from the selected ticket's VOID_IND: "Void" while it
                ' is not voided, "Unvoid" once it is.
                Assert.Equal("Void", frmList.mnuItmDelete.Text)
                Run(frmList, "mnuItmDelete_Click")
                Assert.Equal("Y", Citation.GetCitation(sCitationNbr).VOID_IND)
                ' A voided ticket gains a row starting "Void: Yes - ", and unvoiding removes every
                ' row starting "Void:".
                Assert.Contains(Rows(frmList), Function(sRow) sRow.StartsWith("Void: Yes - "))

                PickCitation(frmList, sCitationNbr)
                Assert.Equal("Unvoid", frmList.mnuItmDelete.Text)
                Run(frmList, "mnuItmDelete_Click")
                Assert.Equal("N", Citation.GetCitation(sCitationNbr).VOID_IND)
                Assert.DoesNotContain(Rows(frmList), Function(sRow) sRow.StartsWith("Void:"))
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Print in the list prints that citation, and "printed?" Yes comes back to the list; its
    ''' Close leads to the main view, whose New Citation ends the walk.
    ''' </summary>
    <Fact>
    Public Sub PrintAgainComesBackToTheListAndCloseToTheMainView()
        Dim session As SessionVariables = LayOutDevice(True)
        ' Printer id 2 stands for the address 00:22:58:3C:A1:22, as OptionsTests shows.
        SavePrinter("2")
        Dim dialogs As New List(Of String)
        Dim sCitationNbr As String = ""
        ' Handles each dialog in turn and records its name. A dialog that comes straight after
        ' itself is skipped, so it is recorded and acted on only once. The first list picks and
        ' prints the ticket. The second list closes, and the main view starts a new citation.
        ' frmPrinterConnection is only recorded.
        Dim walk As Action(Of Form) = Sub(dlg)
                                          If dialogs.Count > 0 AndAlso dialogs(dialogs.Count - 1) = dlg.Name Then Exit Sub
                                          dialogs.Add(dlg.Name)
                                          If TypeOf dlg Is frmCitationList AndAlso dialogs.Count = 1 Then
                                              PickCitation(CType(dlg, frmCitationList), sCitationNbr)
                                              Run(dlg, "mnuItmPrint_Click")
                                          ElseIf TypeOf dlg Is frmCitationList Then
                                              Run(dlg, "mnuItmClose_Click")
                                          ElseIf TypeOf dlg Is MainView Then
                                              Run(dlg, "btnNewCitation_Click")
                                          End If
                                      End Sub
        Using f As New MainForm
            Using user As New UserAtScreen
                sCitationNbr = SaveCitation(f, "ABC123")
            End Using
            Using user As New UserAtScreen(walk)
                ' With CitationList named, activating MainForm opens the list, and the walk begins
                ' from there.
                session.FormNameToShow = "CitationList"
                Run(f, "MainForm_Activated")
            End Using
        End Using

        Assert.Equal({"frmCitationList", "frmPrinterConnection", "frmCitationList", "MainView"}, dialogs)
        ' Print output is looked up by the printer's address, and it must hold the reprinted
        ' ticket's number.
        Assert.Contains("Citation # " & sCitationNbr, PrinterOutput("00:22:58:3C:A1:22"))
        Assert.Equal("ValidatePlate", session.FormNameToShow)
    End Sub

    <Fact>
    Public Sub NewCitationAsksBeforeDroppingTheOneInProgress()
        Dim session As SessionVariables = LayOutDevice(True)
        session.CurrentCitationNbr = "2607H300009"
        ' Only one answer, No, is queued for the prompts.
        Using frmList As New frmCitationList, user As New UserAtScreen(Nothing, {DialogResult.No})
            frmList.Show()
            Run(frmList, "mnuItmNew_Click")
            ' Answering No keeps the citation in progress.
            Assert.Equal("2607H300009", session.CurrentCitationNbr)
            Run(frmList, "mnuItmNew_Click")
            ' The second press prompts again. After the form closes, the asserts expect the
            ' citation dropped and the plate step named next.
            Assert.Equal(2, user.Messages.Count)
        End Using
        Assert.Equal("", session.CurrentCitationNbr)
        Assert.Equal("ValidatePlate", session.FormNameToShow)
    End Sub
End Class
