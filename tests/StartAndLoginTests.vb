''' <summary>
''' Start-up and login tests cover MainForm binding its lookup lists and routing through
''' FormNameToShow, the Login dialog's checks and how it fills the session, the MainView choices,
''' and the About screen. Each test rebuilds the device files and resets the session singleton with
''' LayOutDevice. It then calls the forms' private handlers through Run and reads the route left in
''' SessionVariables.FormNameToShow. Modal dialogs are driven by UserAtScreen's timer, which passes
''' them to a callback and answers message boxes.
''' </summary>
Public Class StartAndLoginTests

    <Fact>
    Public Sub StartBindsTheListsThenTheLoginLeadsToTheMainView()
        ' With LoginUserID 0 on a synced device nobody is logged in, so MainForm's route starts at
        ' Login.
        LayOutDevice(True).LoginUserID = 0
        Dim dialogs As New List(Of String)
        ' The action runs at every tick while a modal is open. Each branch closes its dialog on
        ' the first call, so each type name is recorded once.
        Dim onDialog As Action(Of Form) = Sub(dlg)
                                              dialogs.Add(dlg.GetType.Name)
                                              If TypeOf dlg Is Login Then
                                                  Dim frmLogin As Login = CType(dlg, Login)
                                                  ' SelectedValue takes the user id, and the password
                                                  ' must match that user's row.
                                                  frmLogin.ddUser.SelectedValue = "11"
                                                  frmLogin.txtPassword.Text = "smith1"
                                                  Run(frmLogin, "mnuItmLogin_Click")
                                              Else
                                                  Run(dlg, "btnNewCitation_Click")
                                              End If
                                          End Sub
        Using f As New MainForm, user As New UserAtScreen(onDialog)
            ' The six states and four makes come from the synced XML tables bound when MainForm is
            ' constructed.
            Assert.Equal(6, f.ddValPlateState.Items.Count)
            Assert.Equal(4, f.ddMake.Items.Count)
            Assert.Equal("Login", SessionVariables.GetSingleton.FormNameToShow)

            ' Activated shows Login, then MainView, whose New Citation leaves the route at
            ' ValidatePlate with the plate state set to Michigan.
            Run(f, "MainForm_Activated")

            Assert.Equal({"Login", "MainView"}, dialogs)
            Assert.Equal("ValidatePlate", SessionVariables.GetSingleton.FormNameToShow)
            Assert.Equal("MI-Michigan", f.ddValPlateState.Text)
        End Using
    End Sub

    <Fact>
    Public Sub RightPasswordFillsTheSessionAndRoutesToTheMainView()
        Dim session As SessionVariables = LayOutDevice(True)
        session.LoginUserID = 0
        Using frmLogin As New Login
            frmLogin.Show()
            ' User 12 with the matching password fills the session from that user's row, as
            ' asserted below.
            frmLogin.ddUser.SelectedValue = "12"
            frmLogin.txtPassword.Text = "jones1"
            Run(frmLogin, "mnuItmLogin_Click")
        End Using

        Assert.Equal(12, session.LoginUserID)
        Assert.Equal("Mary Jones", session.LoginFullName)
        Assert.Equal(Encrypt.EncStr("jones1"), session.LoginPassword)
        Assert.Equal("07", session.AgencyCode)
        Assert.Equal(3, session.DeviceID)
        ' The handheld id is checked by its 44-character length and against
        ' DeviceId.GetDeviceID().
        Assert.Equal(44, session.HandheldUniqueDeviceID.Length)
        Assert.Equal(DeviceId.GetDeviceID(), session.HandheldUniqueDeviceID)
        Assert.Equal("ReloadDropDowns", session.CallingFormName)
        Assert.Equal("MainView", session.FormNameToShow)
    End Sub

    <Fact>
    Public Sub NewDeviceListsTheSetupUserWhoseDeviceComesFromHisRow()
        ' An unsynced device keeps only the setup user and agencies files, so the dropdown lists
        ' one user.
        Dim session As SessionVariables = LayOutDevice(False)
        Using frmLogin As New Login
            frmLogin.Show()
            Assert.Equal(1, frmLogin.ddUser.Items.Count)
            frmLogin.ddUser.SelectedIndex = 0
            frmLogin.txtPassword.Text = "setup"
            Run(frmLogin, "mnuItmLogin_Click")
        End Using

        Assert.Equal("SETUP", session.LoginUserName)
        ' The device id 0 is taken from the setup user's row.
        Assert.Equal(0, session.DeviceID)
        Assert.Equal("MainView", session.FormNameToShow)
    End Sub

    <Fact>
    Public Sub WrongOrEmptyPasswordKeepsTheDialogAndNobodyLoggedIn()
        Dim session As SessionVariables = LayOutDevice(True)
        session.LoginUserID = 0
        ' There are three tries: no user, then a user with no password, then a password that is
        ' wrong for the first listed user. The messages come in that order, the dialog stays open,
        ' and the route stays unset.
        Using frmLogin As New Login, user As New UserAtScreen
            frmLogin.Show()
            Run(frmLogin, "mnuItmLogin_Click")
            frmLogin.ddUser.SelectedIndex = 0
            Run(frmLogin, "mnuItmLogin_Click")
            frmLogin.txtPassword.Text = "jones1"
            Run(frmLogin, "mnuItmLogin_Click")

            Assert.Equal({"Required Field: User is required.", "Required Field: Password is required.", "Login: Invalid password."}, user.Messages)
            Assert.True(frmLogin.Visible)
        End Using
        Assert.Equal(0, session.LoginUserID)
        Assert.Equal("", session.FormNameToShow)
    End Sub

    <Fact>
    Public Sub ExitClosesTheProgram()
        Dim session As SessionVariables = LayOutDevice(False)
        Using frmLogin As New Login
            frmLogin.Show()
            Run(frmLogin, "mnuItmExit_Click")
        End Using
        Assert.Equal("CloseApp", session.FormNameToShow)
    End Sub

    <Fact>
    Public Sub MainViewChoicesRouteWhereToggleShowPanelsExpects()
        Dim session As SessionVariables = LayOutDevice(True)
        ' Each MainView handler is paired with the route name it should leave.
        Dim choices As New Dictionary(Of String, String) From {
            {"btnNewCitation_Click", "ValidatePlate"}, {"btnCitationList_Click", "CitationList"}, {"btnSync_Click", "SyncCitations"},
            {"btnOptions_Click", "UserPref"}, {"btnAbout_Click", "About"}, {"mnuItmExit_Click", "CloseApp"}}
        For Each choice As KeyValuePair(Of String, String) In choices
            Using frmMainView As New MainView
                Run(frmMainView, choice.Key)
            End Using
            Assert.Equal(choice.Value, session.FormNameToShow)
        Next

        ' The log-out question ends in "?", so it is answered Yes, which clears the user and
        ' routes to Login.
        Using frmMainView As New MainView, user As New UserAtScreen
            Run(frmMainView, "mnuItmLogOut_Click")
            Assert.Equal({"Log Out?: Are you sure you want to log out?"}, user.Messages)
        End Using
        Assert.Equal("Login", session.FormNameToShow)
        Assert.Equal(0, session.LoginUserID)

        session.FormNameToShow = "MainView"
        ' The action closes MainView at the first tick, and a close with no choice made routes to
        ' Login.
        Using frmMainView As New MainView, user As New UserAtScreen(Sub(dlg) dlg.Close())
            frmMainView.ShowDialog()
        End Using
        Assert.Equal("Login", session.FormNameToShow)
    End Sub

    <Fact>
    Public Sub AboutShowsNameVersionAndDeviceThenReturnsToTheMainView()
        Dim session As SessionVariables = LayOutDevice(True)
        Using frmAbout As New frmAboutScreen
            ' The title is set before Show, and the program-name label is expected to show it.
            frmAbout.Text = "Handheld"
            frmAbout.Show()
            Assert.Equal("Handheld", frmAbout.lblProgramName.Text)
            Assert.StartsWith("Version 1.0.0", frmAbout.lblVersion.Text)
            Assert.Contains(DeviceId.GetDeviceID(), frmAbout.lblDeviceID.Text)
            Run(frmAbout, "mnuItmClose_Click")
        End Using
        Assert.Equal("MainView", session.FormNameToShow)
    End Sub
End Class
