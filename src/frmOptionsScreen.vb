' Lets the user choose default values for a ticket form: plate state, plate type, expiry year,
' vehicle style, violation, location, comment and printer, plus whether the app starts on device
' wake-up. Load fills each dropdown from an XML data file through DBUtil, then preselects the
' values stored in UserPref. Save copies the selections back into UserPref, registers or removes
' the wake-up launch, persists the preferences and closes the form. Clear empties the selections
' and then runs Save. The form shares the LoginInfo singleton with other forms for navigation and
' the wake-up flag.
Imports System.Data
Imports System.IO

Public Class frmOptionsScreen

    ''' <summary>
    ''' Session state shared across forms: FormNameToShow tells navigation which form to show next,
    ''' and IsWakeupFeatureOn records whether wake-up launch is already registered.
    ''' </summary>
    Dim LoginInfo As SessionVariables = SessionVariables.GetSingleton()

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub frmOptionsScreen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim objUserPref As UserPref
        Dim sError As String

        ' A non-empty return is shown as an error, but loading goes on, so one failed file leaves
        ' only that dropdown empty.
        sError = DBUtil.BindDropdown("XMLData\STATE_CODE", ddPlateState, "CODE_ID", "DESCRIPTION")
        If sError.Length > 0 Then
            MsgBox(sError, MsgBoxStyle.Critical)
        End If

        sError = DBUtil.BindDropdown("XMLData\PLATE_TYPE", ddPlateType, "CODE_ID", "DESCRIPTION")
        If sError.Length > 0 Then
            MsgBox(sError, MsgBoxStyle.Critical)
        End If

        BindStaticDropdown(ddYear, "YEAR")

        sError = DBUtil.BindDropdown("XMLData\VEHICLE_STYLE", ddStyle, "CODE_ID", "DESCRIPTION")
        If sError.Length > 0 Then
            MsgBox(sError, MsgBoxStyle.Critical)
        End If

        sError = DBUtil.BindDropdown("XMLData\HH_VIOLATION_TB", ddViolation, "VIOLATION_ID", "VIOLATION_DESC")
        If sError.Length > 0 Then
            MsgBox(sError, MsgBoxStyle.Critical)
        End If

        sError = DBUtil.BindDropdown("XMLData\PARKING_LOCATION", ddLocation, "CODE_ID", "DESCRIPTION")
        If sError.Length > 0 Then
            MsgBox(sError, MsgBoxStyle.Critical)
        End If

        sError = DBUtil.BindDropdown("XMLData\GENERAL_NOTES", ddComment, "CODE_ID", "DESCRIPTION")
        If sError.Length > 0 Then
            MsgBox(sError, MsgBoxStyle.Critical)
        End If

        sError = DBUtil.BindDropdown("XMLData\ZEBRA_PRINTER", ddPrinter, "CODE_ID", "DESCRIPTION")
        If sError.Length > 0 Then
            MsgBox(sError, MsgBoxStyle.Critical)
        End If

        ' Saved values are applied only after every list is bound, because SelectedValue can only
        ' match an item already in the list. An ID of 0 or less means no preference and leaves the
        ' default selection. Any exception here is swallowed, keeping whatever the binding
        ' produced.
        Try
            objUserPref = UserPref.GetUserPref()
            If objUserPref.PLATE_STATE_ID > 0 Then ddPlateState.SelectedValue = objUserPref.PLATE_STATE_ID
            If objUserPref.PLATE_TYPE_ID > 0 Then ddPlateType.SelectedValue = objUserPref.PLATE_TYPE_ID
            ' The year list holds plain strings with no value member, so the year is matched
            ' through Text.
            If objUserPref.PLATE_EXP_YEAR.Length > 0 Then ddYear.Text = objUserPref.PLATE_EXP_YEAR

            If objUserPref.VEH_STYLE_ID > 0 Then ddStyle.SelectedValue = objUserPref.VEH_STYLE_ID
            If objUserPref.VIOLATION_ID > 0 Then ddViolation.SelectedValue = objUserPref.VIOLATION_ID
            If objUserPref.LOCATION_ID > 0 Then ddLocation.SelectedValue = objUserPref.LOCATION_ID
            If objUserPref.COMMENT_ID > 0 Then ddComment.SelectedValue = objUserPref.COMMENT_ID
            If objUserPref.PRINTER_ID > 0 Then ddPrinter.SelectedValue = objUserPref.PRINTER_ID
            ' Any positive stored flag checks the box.
            If objUserPref.RUN_ON_WAKEUP > 0 Then
                chkRunAppOnWakeUp.Checked = True
            Else
                chkRunAppOnWakeUp.Checked = False
            End If

        Catch ex As Exception
        Finally
            objUserPref = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Runs each time the form gains focus. It resets the navigation target to the main form and
    ''' turns off ipKeyboard.
    ''' </summary>
    Private Sub frmOptionsScreen_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        LoginInfo.FormNameToShow = "MainForm"
        ipKeyboard.Enabled = False
    End Sub

    ''' <summary>
    ''' Clears the combo, then adds fixed text items. An unknown table name leaves it empty. For
    ''' "MONTH", item 1 is "01-" followed by the first three letters of the month name.
    ''' </summary>
    Private Sub BindStaticDropdown(ByRef ddDropDown As ComboBox, ByVal sTableName As String)
        Dim iLoop As Integer
        ddDropDown.Items.Clear()
        Select Case sTableName
            Case "MONTH"
                For iLoop = 1 To 12
                    ddDropDown.Items.Add(iLoop.ToString().PadLeft(2, "0"c) & "-" & MonthName(iLoop, False).Substring(0, 3))
                Next
            Case "YEAR"
                ' Counts down so the newest year comes first. For current year Y the list runs
                ' from Y+2 to Y-10, which is 13 entries.
                For iLoop = Now.Year + 2 To Now.Year - 10 Step -1
                    ddDropDown.Items.Add(iLoop.ToString())
                Next
        End Select

    End Sub

    ''' <summary>
    ''' Starts from the stored preferences and overwrites each field from the form. The Else
    ''' branches store ID 0 and empty text, the values Load treats as unset.
    ''' </summary>
    Private Sub mnuitmSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuitmSave.Click
        Dim objUserPref As UserPref
        objUserPref = UserPref.GetUserPref
        Try
            If ddPlateState.SelectedValue > -1 Then
                objUserPref.PLATE_STATE_ID = ddPlateState.SelectedValue
                objUserPref.PLATE_STATE_DESC = ddPlateState.Text
            Else
                objUserPref.PLATE_STATE_ID = 0
                objUserPref.PLATE_STATE_DESC = ""
            End If
            If ddPlateType.SelectedValue > -1 Then
                objUserPref.PLATE_TYPE_ID = ddPlateType.SelectedValue
                objUserPref.PLATE_TYPE_DESC = ddPlateType.Text
            Else
                objUserPref.PLATE_TYPE_ID = 0
                objUserPref.PLATE_TYPE_DESC = ""
            End If

            If ddYear.SelectedText.Length > -1 Then
                objUserPref.PLATE_EXP_YEAR = ddYear.Text
            Else
                objUserPref.PLATE_EXP_YEAR = ""
            End If

            If ddStyle.SelectedValue > -1 Then
                objUserPref.VEH_STYLE_ID = ddStyle.SelectedValue
                objUserPref.VEH_STYLE_DESC = ddStyle.Text
            Else
                objUserPref.VEH_STYLE_ID = 0
                objUserPref.VEH_STYLE_DESC = ""
            End If

            If ddViolation.SelectedValue > -1 Then
                objUserPref.VIOLATION_ID = ddViolation.SelectedValue
                objUserPref.VIOLATION_DESC = ddViolation.Text
            Else
                objUserPref.VIOLATION_ID = 0
                objUserPref.VIOLATION_DESC = ""
            End If

            If ddLocation.SelectedValue > -1 Then
                objUserPref.LOCATION_ID = ddLocation.SelectedValue
                objUserPref.LOCATION_DESC = ddLocation.Text
            Else
                objUserPref.LOCATION_ID = 0
                objUserPref.LOCATION_DESC = ""
            End If

            If ddComment.SelectedValue > -1 Then
                objUserPref.COMMENT_ID = ddComment.SelectedValue
                objUserPref.COMMENT_DESC = ddComment.Text
            Else
                objUserPref.COMMENT_ID = 0
                objUserPref.COMMENT_DESC = ""
            End If

            ' Besides ID and description, it reads PRINTER_MAC_ADDRESS from the ZEBRA_PRINTER row
            ' whose CODE_ID matches the selection.
            If ddPrinter.SelectedValue > 0 Then
                objUserPref.PRINTER_ID = ddPrinter.SelectedValue
                objUserPref.PRINTER_DESC = ddPrinter.Text
                objUserPref.PRINTER_MAC_ADDRESS = DBUtil.GetFieldValue(DBUtil.GetXmlPath("XMLData\ZEBRA_PRINTER"), "CODE_ID", ddPrinter.SelectedValue, "PRINTER_MAC_ADDRESS")
            Else
                objUserPref.PRINTER_ID = 0
                objUserPref.PRINTER_DESC = ""
                objUserPref.PRINTER_MAC_ADDRESS = ""
            End If

            If chkRunAppOnWakeUp.Checked = True Then
                objUserPref.RUN_ON_WAKEUP = 1
                ' Registers only when the session flag is 0, so saving again with the box still
                ' checked does not register again.
                If LoginInfo.IsWakeupFeatureOn = 0 Then
                    SetWakeupOn()
                    LoginInfo.IsWakeupFeatureOn = 1
                End If

            Else
                objUserPref.RUN_ON_WAKEUP = 0
                ' Unchecking always unregisters, whether or not a registration was made.
                SetWakeupOff()
                ' The next save with wake-up checked registers again.
                LoginInfo.IsWakeupFeatureOn = 0
            End If

            ' The form closes only after a successful save. On failure, or on any exception caught
            ' below, it stays open with the message in lblMessage so the user can retry.
            If UserPref.SaveUserPref(objUserPref) = True Then
                MsgBox("User preference saved successfully.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Success")
                lblMessage.Text = "User preference saved..."
                LoginInfo.FormNameToShow = "MainForm"
                Me.Close()
            Else
                lblMessage.Text = "Error saving ser preference..."

            End If

        Catch ex As Exception
            lblMessage.Text = ex.Message
        Finally
            objUserPref = Nothing
        End Try

    End Sub

    '***********************************
    ' CLEAR MENU ITEM CLICKED
    Private Sub mnuItmClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItmClear.Click
        ' SelectedIndex -1 removes each selection. The call to the Save handler below then
        ' persists the emptied preferences and, if that succeeds, closes the form.
        ' chkRunAppOnWakeUp is not reset, so its current state is saved as it stands.
        ddPlateState.SelectedIndex = -1
        ddPlateState.SelectedIndex = -1
        ddPlateType.SelectedIndex = -1
        ddPlateType.SelectedIndex = -1
        ddYear.SelectedIndex = -1
        ddYear.SelectedIndex = -1
        ddStyle.SelectedIndex = -1
        ddStyle.SelectedIndex = -1
        ddViolation.SelectedIndex = -1
        ddViolation.SelectedIndex = -1
        ddLocation.SelectedIndex = -1
        ddLocation.SelectedIndex = -1
        ddComment.SelectedIndex = -1
        ddComment.SelectedIndex = -1
        ddPrinter.SelectedIndex = -1
        ddPrinter.SelectedIndex = -1
        ' Save the reset user pref
        mnuitmSave_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' The executable path is the directory of the running assembly's CodeBase plus the fixed file
    ''' name. It must match the path SetWakeupOff uses, so both calls refer to the same
    ''' registration.
    ''' </summary>
    Private Sub SetWakeupOn()
        Dim sPath As String
        sPath = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.GetName.CodeBase)
        sPath = sPath & "\Raltanor_Mobile.exe"
        'First reset the WakeUp On Event
        Win32.CeRunAppAtEvent(sPath, NotificationEvent.None)

        Win32.CeRunAppAtEvent(sPath, NotificationEvent.Wakeup)
    End Sub

    Private Sub SetWakeupOff()
        Dim sPath As String
        ' Disables wake up event for application.
        sPath = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.GetName.CodeBase)
        sPath = sPath & "\Raltanor_Mobile.exe"
        ' Registering with NotificationEvent.None removes the wake-up launch for this path.
        Win32.CeRunAppAtEvent(sPath, NotificationEvent.None)
    End Sub

    ''' <summary>
    ''' Closes without saving, so any changes on the form are discarded.
    ''' </summary>
    Private Sub mnuItmClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItmClose.Click
        LoginInfo.FormNameToShow = "MainForm"
        Me.Close()
    End Sub
End Class
