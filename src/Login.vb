''' <summary>
''' Picks the user and checks the password. On success the session gets the user, and the main
''' view is shown next with the lists bound again for this user.
''' </summary>
Public Class Login

    Private LoginInfo As SessionVariables = SessionVariables.GetSingleton()

    ''' <summary>
    ''' The synced users once a sync has brought them, else the setup user that ships with the
    ''' program, so that a new device can log in for its first sync.
    ''' </summary>
    Private Sub Login_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim sUserTable As String = DBUtil.XML_HH_USER_TB
        If Not File.Exists(DBUtil.GetXmlPath(sUserTable)) Then sUserTable = DBUtil.XML_HH_SETUP_USER_TB

        Dim sError As String = DBUtil.BindDropdown(sUserTable, ddUser, "USER_ID", "USERNAME")
        If sError.Length > 0 Then lblMessage.Text = sError
    End Sub

    Private Sub mnuItmLogin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItmLogin.Click
        If ddUser.SelectedIndex = -1 Then
            MsgBox("User is required.", MsgBoxStyle.OkOnly Or MsgBoxStyle.Information, "Required Field")
            ddUser.Focus()
        ElseIf txtPassword.Text.Equals("") Then
            MsgBox("Password is required.", MsgBoxStyle.OkOnly Or MsgBoxStyle.Information, "Required Field")
            txtPassword.Focus()
        Else
            Dim drUser As DataRowView = CType(ddUser.SelectedItem, DataRowView)
            Dim sPassword As String = Encrypt.EncStr(txtPassword.Text)

            If Not sPassword.Equals(drUser("PASSWORD").ToString) Then
                MsgBox("Invalid password.", MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, "Login")
                txtPassword.Text = ""
                txtPassword.Focus()
                Exit Sub
            End If

            LoginInfo.LoginUserID = CInt(drUser("USER_ID"))
            LoginInfo.LoginUserName = drUser("USERNAME").ToString
            LoginInfo.LoginFullName = drUser("USER_FULL_NAME").ToString
            LoginInfo.LoginPassword = sPassword
            LoginInfo.AgencyCode = drUser("AGENCY_CD").ToString

            ' The device row comes with the first sync; until then the user's row names it.
            If File.Exists(DBUtil.GetXmlPath(DBUtil.XML_HH_DEVICE_TB)) Then
                LoginInfo.DeviceID = CInt(DBUtil.ReadXmlToDataset(DBUtil.GetXmlPath(DBUtil.XML_HH_DEVICE_TB)).Tables(0).Rows(0)("DEVICE_ID"))
            Else
                LoginInfo.DeviceID = CInt(drUser("DEVICE_ID"))
            End If
            LoginInfo.HandheldUniqueDeviceID = DeviceId.GetDeviceID()

            LoginInfo.CallingFormName = "ReloadDropDowns"
            LoginInfo.FormNameToShow = DBUtil.SCREEN_MAIN_VIEW
            Me.Close()
        End If
    End Sub

    Private Sub mnuItmExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItmExit.Click
        LoginInfo.FormNameToShow = "CloseApp"
        Me.Close()
    End Sub
End Class
