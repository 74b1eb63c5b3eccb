''' <summary>
''' The main menu. Each choice names the next screen in the session and closes; MainForm's
''' ToggleShowPanels opens it.
''' </summary>
Public Class MainView

    ''' <summary>
    ''' The field holds the shared session object, not a copy, so the names that ShowNext writes
    ''' here are the ones read after this form closes.
    ''' </summary>
    Private MainViewInfo As SessionVariables = SessionVariables.GetSingleton()

    ''' <summary>
    ''' Both session fields are set before Close, so the closing form already names its successor.
    ''' CallingFormName is set to the main view on every path through here, which lets the next
    ''' screen tell that it was opened from the menu.
    ''' </summary>
    Private Sub ShowNext(ByVal sFormName As String)
        MainViewInfo.CallingFormName = DBUtil.SCREEN_MAIN_VIEW
        MainViewInfo.FormNameToShow = sFormName
        Me.Close()
    End Sub

    ''' <summary>
    ''' With nobody logged in (a Log Out elsewhere names the main view), the login dialog is next.
    ''' </summary>
    Private Sub MainView_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' LoginUserID is 0 before the first login, and mnuItmLogOut_Click writes 0 back. Either
        ' way, loading the menu leads straight to the login dialog.
        If MainViewInfo.LoginUserID = 0 Then ShowNext(DBUtil.SCREEN_LOGIN)
    End Sub

    Private Sub btnNewCitation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNewCitation.Click
        ShowNext(DBUtil.SCREEN_VALIDATE_PLATE)
    End Sub

    Private Sub btnCitationList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCitationList.Click
        ShowNext(DBUtil.SCREEN_TICKET_LIST)
    End Sub

    Private Sub btnSync_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSync.Click
        ShowNext(DBUtil.SCREEN_SYNC_TICKETS)
    End Sub

    Private Sub btnOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOptions.Click
        ShowNext(DBUtil.SCREEN_USER_PREF)
    End Sub

    Private Sub btnAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAbout.Click
        ShowNext(DBUtil.SCREEN_ABOUT)
    End Sub

    Private Sub mnuItmLogOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItmLogOut.Click
        If MsgBox("Are you sure you want to log out?", MsgBoxStyle.YesNo, "Log Out?") = MsgBoxResult.Yes Then
            ' Only the ID is cleared. The other Login fields keep the old user's values until the
            ' next successful login overwrites each of them.
            MainViewInfo.LoginUserID = 0
            ShowNext(DBUtil.SCREEN_LOGIN)
        End If
    End Sub

    Private Sub mnuItmExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItmExit.Click
        ' The literal "CloseApp" is the same name that Login's Exit writes, so both menus end the
        ' program in the same way.
        ShowNext("CloseApp")
    End Sub
End Class
