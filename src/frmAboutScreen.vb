''' <summary>
''' The program's name and version and the device id; Close returns to the main view.
''' </summary>
Public Class frmAboutScreen

    Private AboutInfo As SessionVariables = SessionVariables.GetSingleton()

    ''' <summary>
    ''' MainForm gives this dialog its own title before showing it, so that is the program's name.
    ''' </summary>
    Private Sub frmAboutScreen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblProgramName.Text = Me.Text
        lblVersion.Text = "Version " & System.Reflection.Assembly.GetExecutingAssembly.GetName.Version.ToString
        lblDeviceID.Text = "Device ID: " & DeviceId.GetDeviceID()
    End Sub

    Private Sub mnuItmClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItmClose.Click
        AboutInfo.FormNameToShow = DBUtil.SCREEN_MAIN_VIEW
        Me.Close()
    End Sub
End Class
