' Runs a parking-citation entry wizard on a single form and sends the user to the app's other
' screens as owned modal dialogs. Every handler writes its next destination into the shared
' SessionVariables singleton, mainly FormNameToShow and sometimes CallingFormName,
' RedirectToFormName and GenericTableName. It then calls ToggleShowPanels. That method either
' shows one of six entry panels through ShowPanel, which fills the panel with LoadScreenValues, or
' opens a dialog. When a dialog closes, Activated, or the fallback in ShowOwnedDialog, runs
' ToggleShowPanels again, so the next screen is whatever the dialog left in the session. Reference
' lists come from DBUtil XML tables, and the finished citation is built from the session values
' and saved through Citation.SaveCitation.
#Region "Imports"

Imports DalveVia.ZebraDevelopmentSDK

#End Region

Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' The form starts disabled behind a splash screen while LoadDropDowns binds every list, which
    ''' can take a while. The Load handler later re-enables the form and closes the splash.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.Enabled = False
        splashScreen.Owner = Me
        splashScreen.Show()
        ' Lets the splash paint before the blocking list binding starts.
        Application.DoEvents()
        Cursor.Current = Cursors.WaitCursor

        LoadDropDowns()

        ' The first Activated event reads this value, so the login dialog is the first thing the
        ' user sees.
        CitationInfoValues.FormNameToShow = "Login"

    End Sub

#End Region

    ''' <summary>
    ''' Shared with the dialogs this form opens. It is the only channel through which they tell this
    ''' form where to go next.
    ''' </summary>
    Private CitationInfoValues As SessionVariables = SessionVariables.GetSingleton
    ''' <summary>
    ''' This can be Nothing, or lack values, when no preferences exist. Every read of it below sits
    ''' in a Try, and each catch falls back to a default or leaves the control as it is.
    ''' </summary>
    Private dsUserPref As UserPref
    Private frmGenericViewer As frmGenericViewer
    Private frmCitations As frmCitationList
    Private frmSync As frmSyncScreen
    Private frmOptions As frmOptionsScreen
    Private frmAbout As frmAboutScreen
    Private frmLogin As Login
    Private frmMainView As MainView
    Private dtDateStamp As DateTime
    ''' <summary>
    ''' Counts Activated events. ShowOwnedDialog compares the count before and after a dialog to
    ''' tell whether Activated fired.
    ''' </summary>
    Private iActivations As Integer
    Private splashScreen As New _Raltanor_Splash

    ''' <summary>
    ''' Undoes the constructor's disabled state and closes the splash. It reloads user preferences,
    ''' which LoadDropDowns has already read once.
    ''' </summary>
    Private Sub RALTANOR_Mobile_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Enabled = True
        Me.Visible = True
        splashScreen.Close()

        dsUserPref = UserPref.GetUserPref()

        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Runs each time the form regains focus, including when an owned dialog closes. This is what
    ''' carries out the routing a dialog leaves in FormNameToShow. The wake-up registration is done
    ''' at most once while the session flag stays 1.
    ''' </summary>
    Private Sub MainForm_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        iActivations += 1
        Cursor.Current = Cursors.WaitCursor
        ToggleShowPanels()

        ' If dsUserPref is Nothing, reading RUN_ON_WAKEUP throws, and the empty catch skips the
        ' wake-up registration without any message.
        Try
            If dsUserPref.RUN_ON_WAKEUP > 0 Then
                If CitationInfoValues.IsWakeupFeatureOn = 0 Then
                    SetWakeupOn()
                    CitationInfoValues.IsWakeupFeatureOn = 1
                End If
            End If
        Catch ex As Exception
        End Try

        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Windows raises Activated as an owned dialog closes; Mono does not, so when no activation
    ''' came while the dialog was open, the routing it set is taken up here.
    ''' </summary>
    Private Sub ShowOwnedDialog(ByVal frmDialog As Form)
        ' Calls can nest. When the fallback calls MainForm_Activated, that call may open the next
        ' dialog from inside this one, so each such hop adds a stack level until a panel or exit
        ' is reached.
        Dim iActivationsBefore As Integer = iActivations
        frmDialog.ShowDialog()
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here once
        ' control returns.
        frmDialog.Dispose()
        If iActivations = iActivationsBefore Then MainForm_Activated(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Registers this executable to be started again when the device wakes. The first call, with
    ''' None, clears the existing event registrations for that path, so after the second call only
    ''' the wake-up registration remains.
    ''' </summary>
    Private Sub SetWakeupOn()
        Dim fullApplicationName As String
        ' CodeBase gives the running assembly's location, and GetDirectoryName strips the file
        ' name. The executable name is then appended as a fixed string, so the registration only
        ' works while the file keeps that name.
        fullApplicationName = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.GetName.CodeBase)
        fullApplicationName = fullApplicationName + "\" + "Raltanor_Mobile.exe"

        'Register an event to wakeup the application.
        Win32.CeRunAppAtEvent(fullApplicationName, NotificationEvent.None)
        Win32.CeRunAppAtEvent(fullApplicationName, NotificationEvent.Wakeup)
    End Sub

    ''' <summary>
    ''' Central router. It reads FormNameToShow and either exits, shows one of six in-form panels,
    ''' or opens one of seven dialog types. Any other value, including "MainView", falls to Case
    ''' Else and opens MainView. The cursor is reset first because callers often set the wait cursor
    ''' before routing here.
    ''' </summary>
    Private Sub ToggleShowPanels()
        Cursor.Current = Cursors.Default

        Select Case CitationInfoValues.FormNameToShow
            Case "CloseApp" 'this is used when pressing the 'x' on the right hand corner of the screen
                Application.Exit()
            Case "Login"
                ' A caller can set CallingFormName to "ReloadDropDowns" to ask for every list to
                ' be rebound. The next line resets it, so the rebinding happens once per request.
                If CitationInfoValues.CallingFormName = "ReloadDropDowns" Then LoadDropDowns()
                CitationInfoValues.CallingFormName = ""
                frmLogin = New Login()
                frmLogin.Text = Me.Text
                frmLogin.Owner = Me
                ShowOwnedDialog(frmLogin)
            ' The routing names differ from the ShowPanel keys. For example, "PlateInfoEntry" maps
            ' to "PlateInfo" and "CitationReview" maps to "Review", so both places must change
            ' together.
            Case "ValidatePlate"
                ShowPanel("ValidatePlate")
            Case "PlateInfoEntry"
                ShowPanel("PlateInfo")
            Case "VehicleInfoEntry"
                ShowPanel("VehicleInfo")
            Case "ViolationInfoEntry"
                ShowPanel("Violation")
            Case "LocationInfoEntry"
                ShowPanel("LocationInfo")
            Case "CitationReview"
                ShowPanel("Review")

            ' Callers set GenericTableName and RedirectToFormName before routing here: the permit
            ' table from the plate checks and the review list, GENERAL_NOTES from the comments
            ' lookup.
            Case "GenericViewer"
                Me.frmGenericViewer = New frmGenericViewer()
                Me.frmGenericViewer.Text = Me.Text
                Me.frmGenericViewer.Owner = Me
                ShowOwnedDialog(Me.frmGenericViewer)

            Case "PrintCitation"
                ' Unlike the other dialogs, the print form is held only in a local variable.
                Dim frmPrintForm As New frmPrinterConnection
                frmPrintForm.Text = Me.Text
                frmPrintForm.Owner = Me
                ShowOwnedDialog(frmPrintForm)

            Case "CitationList"
                frmCitations = New frmCitationList()
                frmCitations.Text = Me.Text
                frmCitations.Owner = Me
                ShowOwnedDialog(frmCitations)

            Case "SyncCitations"
                frmSync = New frmSyncScreen()
                frmSync.Text = Me.Text
                frmSync.Owner = Me
                ShowOwnedDialog(frmSync)

            Case "UserPref"
                frmOptions = New frmOptionsScreen()
                frmOptions.Text = Me.Text
                frmOptions.Owner = Me
                ShowOwnedDialog(frmOptions)

            Case "About"
                frmAbout = New frmAboutScreen()
                frmAbout.Text = Me.Text
                frmAbout.Owner = Me
                ShowOwnedDialog(frmAbout)
            Case Else
                ' Unlike the Login branch, this branch does not reset CallingFormName after
                ' honouring "ReloadDropDowns".
                If CitationInfoValues.CallingFormName = "ReloadDropDowns" Then LoadDropDowns()
                frmMainView = New MainView()
                frmMainView.Text = Me.Text
                frmMainView.Owner = Me
                ShowOwnedDialog(frmMainView)
        End Select
    End Sub

    ''' <summary>
    ''' Hides all six panels and then shows the one named, so for the six known keys exactly one
    ''' panel is visible. LoadScreenValues runs before Show, so the panel appears already filled.
    ''' </summary>
    Private Sub ShowPanel(ByVal sPanelName As String)
        ipKeyboard.Enabled = True

        pnlValidatePlate.Hide()
        pnlPlateInfoEntry.Hide()
        pnlVehicleInfo3.Hide()
        pnlLocationInfo5.Hide()
        pnlViolation.Hide()
        pnlReview.Hide()

        Select Case sPanelName
            Case "Login"
                LoadScreenValues("Login")
            Case "ValidatePlate"
                LoadScreenValues("ValidatePlate")
                pnlValidatePlate.Show()
            Case "PlateInfo"
                LoadScreenValues("PlateInfo")
                pnlPlateInfoEntry.Show()
            Case "VehicleInfo"
                LoadScreenValues("VehicleInfo")
                pnlVehicleInfo3.Show()
            Case "LocationInfo"
                LoadScreenValues("LocationInfo")
                pnlLocationInfo5.Show()
            Case "Violation"
                LoadScreenValues("Violation")
                pnlViolation.Show()
            Case "Review"
                ' Review is the only panel shown with ipKeyboard disabled. Every other branch
                ' keeps the True set at the top of this method.
                ipKeyboard.Enabled = False
                LoadScreenValues("Review")
                pnlReview.Show()
        End Select
    End Sub

    ''' <summary>
    ''' Fills a panel's controls. The precedence is: the value already in the session, then the user
    ''' preference, then a built-in default. A preference read that throws, for example because
    ''' dsUserPref is Nothing, leaves the control as it was unless a catch gives a default.
    ''' </summary>
    Private Sub LoadScreenValues(ByVal sPanelName As String)
        Dim sValue As String

        Select Case sPanelName
            Case "ValidatePlate"
                ' An empty CurrentCitationNbr means no number has been assigned yet, because the
                ' number is only generated on the Review step. In that case the controls of every
                ' panel are blanked here, at the first step. Once a number exists, returning to
                ' this panel keeps all entries.
                If CitationInfoValues.CurrentCitationNbr = "" Then
                    txtValPlateNbr.Text = ""
                    ddValPlateState.SelectedIndex = -1
                    ddValPlateState.SelectedValue = "0"
                    txtPlateNbr.Text = ""
                    ddPlateState.SelectedIndex = -1
                    ddPlateState.SelectedValue = "0"
                    ddPlateType.SelectedIndex = -1
                    ddPlateType.SelectedValue = "0"
                    ddYear.SelectedIndex = -1
                    ddMonth.SelectedIndex = -1
                    ddMake.SelectedIndex = -1
                    ddMake.SelectedValue = "0"
                    ddModel.SelectedIndex = -1
                    ddModel.SelectedValue = "0"
                    ddColor.SelectedIndex = -1
                    ddColor.SelectedValue = "0"
                    ddStyle.SelectedIndex = -1
                    ddStyle.SelectedValue = "0"
                    ddViolation.SelectedIndex = -1
                    ddViolation.SelectedValue = "0"
                    txtViolationFee.Text = ""
                    txtViolationFeeDesc.Text = ""
                    ddLocation.SelectedIndex = -1
                    ddLocation.SelectedValue = "0"
                    txtMeterNbr.Text = ""
                    txtLocationComments.Text = ""
                End If

                Try
                    ' A positive preferred state ID wins. Otherwise the CODE_ID of the STATE_CODE
                    ' row described as "Michigan" is selected. The catch applies the same default
                    ' when the preferences cannot be read. The Items.Count check skips the default
                    ' when the state list failed to bind.
                    If dsUserPref.PLATE_STATE_ID > 0 Then
                        ddValPlateState.SelectedValue = dsUserPref.PLATE_STATE_ID
                    Else
                        If ddValPlateState.Items.Count > 0 Then
                            ddValPlateState.SelectedValue = DBUtil.GetFieldValue(DBUtil.GetXmlPath("XMLData\STATE_CODE"), "CODE_DESC", "Michigan", "CODE_ID")
                        End If
                    End If
                Catch ex As Exception 'if there are no user prefs
                    If ddValPlateState.Items.Count > 0 Then
                        ddValPlateState.SelectedValue = DBUtil.GetFieldValue(DBUtil.GetXmlPath("XMLData\STATE_CODE"), "CODE_DESC", "Michigan", "CODE_ID")
                    End If
                End Try

            Case "PlateInfo"
                txtPlateNbr.Text = CitationInfoValues.PlateNbr.ToUpper
                If CitationInfoValues.PlateStateID > 0 Then ddPlateState.SelectedValue = CitationInfoValues.PlateStateID

                ' The test is on the code but the ID is assigned. btnNext2 stores the ID, code and
                ' description together, so a non-empty code implies a stored ID.
                If CitationInfoValues.PlateTypeCode.Trim.Equals("") = False Then
                    ddPlateType.SelectedValue = CitationInfoValues.PlateTypeID
                Else
                    Try
                        If dsUserPref.PLATE_TYPE_ID > 0 Then ddPlateType.SelectedValue = dsUserPref.PLATE_TYPE_ID
                    Catch ex As Exception
                    End Try
                End If

                ' ExpDateMonth was copied from ddMonth.Text in btnNext2, for example "03-Mar", so
                ' it matches an item text exactly. No default month is applied.
                If CitationInfoValues.ExpDateMonth.Trim.Equals("") = False Then ddMonth.Text = CitationInfoValues.ExpDateMonth
                If CitationInfoValues.ExpDateYear.Trim.Equals("") = False Then
                    ddYear.Text = CitationInfoValues.ExpDateYear
                Else
                    ' The year falls back to the preference when it is non-blank, and to the
                    ' current year only if reading the preference throws. If the preference is
                    ' blank, ddYear keeps whatever it showed.
                    Try
                        If dsUserPref.PLATE_EXP_YEAR.Trim.Length > 0 Then
                            ddYear.Text = dsUserPref.PLATE_EXP_YEAR
                        End If
                    Catch ex As Exception
                        ddYear.Text = Now.Year.ToString
                    End Try
                End If

            Case "VehicleInfo"
                ' Setting ddMake.SelectedValue fires ddMake_SelectedIndexChanged, which also binds
                ' the model list. The model list is bound again here from the stored make code
                ' before the saved model ID is selected. The model must be selected after its list
                ' is bound, or the selection cannot match.
                If CitationInfoValues.VehMakeCode.Trim.Equals("") = False Then
                    If CitationInfoValues.VehMakeID > 0 Then
                        ddMake.SelectedValue = CitationInfoValues.VehMakeID
                        sValue = DBUtil.BindDropdown("XMLData\VEHICLE_MODEL_" & CitationInfoValues.VehMakeCode, ddModel, "CODE_ID", "DESCRIPTION")
                        If sValue.Length > 0 Then lblVehicleInfoHdr.Text = sValue

                        If CitationInfoValues.VehModelID > 0 Then ddModel.SelectedValue = CitationInfoValues.VehModelID
                    End If
                End If
                ' Color has no preference fallback. Style falls back to VEH_STYLE_ID when no style
                ' code is in the session.
                If CitationInfoValues.VehColorCode.Trim.Equals("") = False Then ddColor.SelectedValue = CitationInfoValues.VehColorID
                If CitationInfoValues.VehStyleCode.Trim.Equals("") = False Then
                    ddStyle.SelectedValue = CitationInfoValues.VehStyleID
                Else
                    Try
                        If dsUserPref.VEH_STYLE_ID > 0 Then ddStyle.SelectedValue = dsUserPref.VEH_STYLE_ID
                    Catch ex As Exception
                    End Try
                End If

            Case "Violation"
                ' Setting ddViolation.SelectedValue fires ddViolation_SelectedIndexChanged, which
                ' fills the fee boxes from HH_VIOLATION_TB. The next two lines then overwrite
                ' those with the session values, so the values saved for this citation win over
                ' the table.
                If CitationInfoValues.ViolationID > 0 Then
                    ddViolation.SelectedValue = CitationInfoValues.ViolationID
                    txtViolationFee.Text = CitationInfoValues.ViolationFee
                    txtViolationFeeDesc.Text = CitationInfoValues.ViolationFeeDesc
                Else
                    ' With no violation in the session, the preferred violation is selected and
                    ' its fee amount and fee description are looked up by VIOLATION_ID.
                    Try
                        If dsUserPref.VIOLATION_ID > 0 Then
                            ddViolation.SelectedValue = dsUserPref.VIOLATION_ID
                            txtViolationFee.Text = DBUtil.GetFieldValue(DBUtil.GetXmlPath("XMLData\HH_VIOLATION_TB"), "VIOLATION_ID", dsUserPref.VIOLATION_ID, "FEE_AMT")
                            txtViolationFeeDesc.Text = DBUtil.GetFieldValue(DBUtil.GetXmlPath("XMLData\HH_VIOLATION_TB"), "VIOLATION_ID", dsUserPref.VIOLATION_ID, "FEE_DESC")
                        End If
                    Catch ex As Exception
                    End Try
                End If
                ' Both fee boxes are always read-only. Their text comes only from the table lookup
                ' on selection or from the session.
                txtViolationFee.Enabled = False
                txtViolationFeeDesc.Enabled = False
            Case "LocationInfo"
                If CitationInfoValues.LocationID > 0 Then
                    ddLocation.SelectedValue = CitationInfoValues.LocationID
                Else
                    Try
                        If dsUserPref.LOCATION_ID > 0 Then ddLocation.SelectedValue = dsUserPref.LOCATION_ID
                    Catch ex As Exception
                    End Try
                End If

                txtMeterNbr.Text = CitationInfoValues.LocationMeterNbr

                ' Comments already in the session win. Otherwise a default note is looked up in
                ' GENERAL_NOTES by the preferred COMMENT_ID, but only while no location has been
                ' stored (LocationID = 0).
                If CitationInfoValues.LocationCommentsDesc.Trim.Length > 0 Then
                    txtLocationComments.Text = CitationInfoValues.LocationCommentsDesc
                Else
                    Try
                        If CitationInfoValues.LocationID = 0 Then
                            txtLocationComments.Text = DBUtil.GetFieldValue(DBUtil.GetXmlPath("XMLData\GENERAL_NOTES"), "CODE_ID", dsUserPref.COMMENT_ID, "CODE_DESC")
                        End If
                    Catch ex As Exception
                    End Try
                End If

            ' A citation number is generated only once per citation, the first time Review is
            ' shown. Any result containing "Error" counts as a failure.
            Case "Review"
                Dim sResults As String
                If CitationInfoValues.CurrentCitationNbr.Equals("") Then
                    sResults = DBUtil.GenerateCitationNbr()
                    If sResults.Contains("Error") Then
                        ' The redirect back to LocationInfoEntry takes effect the next time
                        ' ToggleShowPanels runs. This call still goes on to fill the review list,
                        ' with an empty citation number.
                        CitationInfoValues.FormNameToShow = "LocationInfoEntry"
                        MsgBox("Error generating citation number!", MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, "Citation Nbr Error")
                    Else
                        CitationInfoValues.CurrentCitationNbr = sResults
                    End If
                End If

                ' The list is rebuilt on every visit. The line prefixes ("Permit:", "Lic:", "Exp",
                ' "Veh:", "Violation:", "Location:", "Comments:", "Meter No.:") are matched by
                ' lstBoxReview_SelectedIndexChanged, so changing any of them changes navigation.
                lstBoxReview.Items.Clear()
                lstBoxReview.Items.Add("Citation #: " & CitationInfoValues.CurrentCitationNbr)
                ' A CitationDate in year 1900 means the citation has not been saved yet, so the
                ' current time is shown instead. IIf evaluates both branches before choosing one.
                lstBoxReview.Items.Add("Time: " & IIf(CitationInfoValues.CitationDate.Year = 1900, Now.ToShortDateString & " " & Now.ToShortTimeString, CitationInfoValues.CitationDate.ToShortDateString & " " & CitationInfoValues.CitationDate.ToShortTimeString))
                lstBoxReview.Items.Add("Operator: " & CitationInfoValues.LoginFullName)
                ' This exact text, "Permit: None.", is excluded in the review click handler, so
                ' that clicking it does not open the permit viewer.
                If CitationInfoValues.PermitDesc.Equals("") Then lstBoxReview.Items.Add("Permit: None.") Else lstBoxReview.Items.Add("Permit: " & CitationInfoValues.PermitDesc)
                lstBoxReview.Items.Add("Lic: " & CitationInfoValues.PlateStateCode & " " & CitationInfoValues.PlateNbr.Trim & " " & CitationInfoValues.PlateTypeDesc)
                lstBoxReview.Items.Add("Exp: " & CitationInfoValues.ExpDateMonth & "/" & CitationInfoValues.ExpDateYear)
                lstBoxReview.Items.Add("Veh: " & CitationInfoValues.VehMakeDesc & "/" & CitationInfoValues.VehModelDesc & " - " & CitationInfoValues.VehColorCode & "/" & CitationInfoValues.VehStyleCode)
                lstBoxReview.Items.Add("Violation: " & CitationInfoValues.ViolationDesc & " $" & CitationInfoValues.ViolationFee.ToString)
                lstBoxReview.Items.Add("Fee Desc: " & CitationInfoValues.ViolationFeeDesc)
                lstBoxReview.Items.Add("Location: " & CitationInfoValues.LocationDesc)
                lstBoxReview.Items.Add("Comments: " & CitationInfoValues.LocationCommentsDesc)
                lstBoxReview.Items.Add("Meter No.: " & CitationInfoValues.LocationMeterNbr)
        End Select
    End Sub

    ''' <summary>
    ''' Validates the plate and state, then stores the plate number and the state ID, code and
    ''' description. The state code and description are looked up in STATE_CODE by the selected
    ''' CODE_ID. A plate with a permit goes first to the generic viewer, which is told to continue
    ''' to PlateInfoEntry. Any other plate goes straight there.
    ''' </summary>
    Private Sub btnCheckPlate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCheckPlate.Click
        If txtValPlateNbr.Text.Trim.Equals("") Then
            MsgBox("Plate number is required.", MsgBoxStyle.OkOnly Or MsgBoxStyle.Information, "Required Field")
            txtValPlateNbr.Focus()
        ElseIf ddValPlateState.SelectedIndex = -1 Then
            MsgBox("Plate state is required.", MsgBoxStyle.OkOnly Or MsgBoxStyle.Information, "Required Field")
            ddValPlateState.Focus()
        Else
            Cursor.Current = Cursors.WaitCursor

            CitationInfoValues.PlateNbr = txtValPlateNbr.Text.Trim()
            CitationInfoValues.PlateStateID = ddValPlateState.SelectedValue
            CitationInfoValues.PlateStateCode = DBUtil.GetFieldValue(DBUtil.GetXmlPath("XMLData\STATE_CODE"), "CODE_ID", ddValPlateState.SelectedValue, "CODE_CD")
            CitationInfoValues.PlateStateDesc = DBUtil.GetFieldValue(DBUtil.GetXmlPath("XMLData\STATE_CODE"), "CODE_ID", ddValPlateState.SelectedValue, "CODE_DESC")

            If PlateHasPermit() Then
                CitationInfoValues.CallingFormName = "ValidatePlate"
                CitationInfoValues.RedirectToFormName = "PlateInfoEntry"
                CitationInfoValues.FormNameToShow = "GenericViewer"
            Else
                CitationInfoValues.FormNameToShow = "PlateInfoEntry"
                Cursor.Current = Cursors.Default
            End If

            ToggleShowPanels()
        End If
    End Sub

    ''' <summary>
    ''' Assigning Text resets the caret, so it is moved back to the end of the trimmed text. This
    ''' lets typing continue after each key is uppercased.
    ''' </summary>
    Private Sub txtValPlateNbr_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtValPlateNbr.KeyUp
        txtValPlateNbr.Text = txtValPlateNbr.Text.Trim.ToUpper
        txtValPlateNbr.SelectionStart = txtValPlateNbr.Text.Trim.Length
        txtValPlateNbr.SelectionLength = 1
    End Sub

    Private Sub txtPlateNbr_TextChanged(ByVal Sender As Object, ByVal e As System.EventArgs) Handles txtPlateNbr.TextChanged
        ' Assigning the uppercased text raises TextChanged once more. That second pass finds the
        ' text already uppercase, so it assigns an equal value and the chain stops.
        txtPlateNbr.Text = UCase(txtPlateNbr.Text)
    End Sub

    ''' <summary>
    ''' Looks the plate up in the permit table on a composite key. The column names are joined with
    ''' "~" and matched against state code &amp; "~" &amp; plate, so state "XX" with plate "ABC123"
    ''' searches for "XX~ABC123". Only a positive CODE_ID counts as a permit. An empty or
    ''' non-positive result returns False, and GenericTableName is set only when True is returned.
    ''' </summary>
    Private Function PlateHasPermit() As Boolean
        Dim sTablePath As String
        Dim sPlate As String

        sTablePath = DBUtil.GetXmlPath("XMLData\HH_PLATES_WITH_PERMITS_TB")
        sPlate = DBUtil.GetFieldValue(sTablePath, "VEH_PLATE_STATE~VEH_PLATE_NBR", CitationInfoValues.PlateStateCode & "~" & CitationInfoValues.PlateNbr, "CODE_ID")

        If sPlate.Length > 0 Then
            If CInt(sPlate) > 0 Then
                CitationInfoValues.GenericTableName = "HH_PLATES_WITH_PERMITS_TB"
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' MONTH gives twelve items such as "01-Jan" through "12-Dec", each number padded to two digits
    ''' and followed by the first three letters of MonthName. YEAR runs downward from the current
    ''' year plus 2 to the current year minus 10, which is thirteen items. Any other table name
    ''' leaves the list empty.
    ''' </summary>
    Private Sub BindStaticDropdown(ByRef ddDropDown As ComboBox, ByVal sTableName As String)
        ddDropDown.Items.Clear()
        Select Case sTableName
            Case "MONTH"
                For k As Integer = 1 To 12
                    ddDropDown.Items.Add(k.ToString.PadLeft(2, "0"c) & "-" & MonthName(k).Substring(0, 3))
                Next
            Case "YEAR"
                For k As Integer = (Now.Year + 2) To (Now.Year - 10) Step -1
                    ddDropDown.Items.Add(k.ToString)
                Next
        End Select
    End Sub

    Private Sub txtPlateNbr_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPlateNbr.KeyUp
        txtPlateNbr.Text = txtPlateNbr.Text.Trim.ToUpper
        txtPlateNbr.SelectionStart = txtPlateNbr.Text.Trim.Length
        txtPlateNbr.SelectionLength = 1
    End Sub

    ''' <summary>
    ''' This is the plate panel's start-over button. After confirmation the in-memory citation is
    ''' cleared and the wizard returns to plate validation.
    ''' </summary>
    Private Sub btnPrev2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrev2.Click
        If MsgBox("Are you sure you want to clear this citation and start a blank one?", MsgBoxStyle.YesNo, "Start Over?") = MsgBoxResult.Yes Then
            DBUtil.ClearCitationInMemory(CitationInfoValues)
            CitationInfoValues.FormNameToShow = "ValidatePlate"
            ToggleShowPanels()
        End If
    End Sub

    ''' <summary>
    ''' All five fields are required. The plate type and expiry are always copied to the session.
    ''' The plate number is compared with the session value, both trimmed and uppercased by the key
    ''' handlers. Only when it changed are the number and the state dropdown copied and the permit
    ''' check run again. A plate without a permit gets an information message before moving on.
    ''' </summary>
    Private Sub btnNext2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext2.Click
        If txtPlateNbr.Text.Trim.Equals("") Then
            MsgBox("Plate number is required.", MsgBoxStyle.OkOnly Or MsgBoxStyle.Information, "Required Field")
            txtPlateNbr.Focus()
        ElseIf ddPlateState.SelectedIndex = -1 Then
            MsgBox("Plate state is required.", MsgBoxStyle.OkOnly Or MsgBoxStyle.Information, "Required Field")
            ddPlateState.Focus()
        ElseIf ddPlateType.SelectedIndex = -1 Then
            MsgBox("Plate type is required.", MsgBoxStyle.OkOnly Or MsgBoxStyle.Information, "Required Field")
            ddPlateType.Focus()
        ElseIf ddMonth.SelectedIndex = -1 Then
            MsgBox("Exp Month is required.", MsgBoxStyle.OkOnly Or MsgBoxStyle.Information, "Required Field")
            ddMonth.Focus()
        ElseIf ddYear.SelectedIndex = -1 Then
            MsgBox("Exp Year is required.", MsgBoxStyle.OkOnly Or MsgBoxStyle.Information, "Required Field")
            ddYear.Focus()
        Else
            CitationInfoValues.PlateTypeID = ddPlateType.SelectedValue
            CitationInfoValues.PlateTypeCode = DBUtil.GetFieldValue(DBUtil.GetXmlPath("XMLData\PLATE_TYPE"), "CODE_ID", ddPlateType.SelectedValue, "CODE_CD")
            CitationInfoValues.PlateTypeDesc = DBUtil.GetFieldValue(DBUtil.GetXmlPath("XMLData\PLATE_TYPE"), "CODE_ID", ddPlateType.SelectedValue, "CODE_DESC")
            CitationInfoValues.ExpDateMonth = ddMonth.Text
            CitationInfoValues.ExpDateYear = ddYear.Text

            If CitationInfoValues.PlateNbr <> txtPlateNbr.Text.Trim Then
                CitationInfoValues.PlateNbr = txtPlateNbr.Text.Trim.ToUpper
                CitationInfoValues.PlateStateID = ddPlateState.SelectedValue
                CitationInfoValues.PlateStateCode = DBUtil.GetFieldValue(DBUtil.GetXmlPath("XMLData\STATE_CODE"), "CODE_ID", ddPlateState.SelectedValue, "CODE_CD")
                CitationInfoValues.PlateStateDesc = DBUtil.GetFieldValue(DBUtil.GetXmlPath("XMLData\STATE_CODE"), "CODE_ID", ddPlateState.SelectedValue, "CODE_DESC")

                If PlateHasPermit() Then
                    CitationInfoValues.CallingFormName = "PlateInfoEntry"
                    CitationInfoValues.RedirectToFormName = "VehicleInfoEntry"
                    CitationInfoValues.FormNameToShow = "GenericViewer"
                Else
                    CitationInfoValues.FormNameToShow = "VehicleInfoEntry"
                    MsgBox("No Permit found for plate: " & txtPlateNbr.Text.Trim, MsgBoxStyle.OkOnly Or MsgBoxStyle.Information, "Plate Check")
                End If
            Else
                CitationInfoValues.FormNameToShow = "VehicleInfoEntry"
            End If

            ToggleShowPanels()
        End If
    End Sub

    ''' <summary>
    ''' Going back does not require a complete vehicle entry. Whatever is selected is copied to the
    ''' session so that LoadScreenValues can restore it on return. The make is stored before the
    ''' model because the model table name is built from VehMakeCode.
    ''' </summary>
    Private Sub btnPrev3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrev3.Click
        CitationInfoValues.FormNameToShow = "PlateInfoEntry"

        If ddMake.SelectedIndex > -1 Then
            CitationInfoValues.VehMakeID = ddMake.SelectedValue
            CitationInfoValues.VehMakeCode = DBUtil.GetFieldValue(DBUtil.GetXmlPath("XMLData\VEHICLE_MAKE"), "CODE_ID", ddMake.SelectedValue, "CODE_CD")
            CitationInfoValues.VehMakeDesc = DBUtil.GetFieldValue(DBUtil.GetXmlPath("XMLData\VEHICLE_MAKE"), "CODE_ID", ddMake.SelectedValue, "CODE_DESC")

            If ddModel.SelectedIndex > -1 Then
                CitationInfoValues.VehModelID = ddModel.SelectedValue
                CitationInfoValues.VehModelCode = DBUtil.GetFieldValue(DBUtil.GetXmlPath("XMLData\VEHICLE_MODEL_" & CitationInfoValues.VehMakeCode), "CODE_ID", ddModel.SelectedValue, "CODE_CD")
                CitationInfoValues.VehModelDesc = DBUtil.GetFieldValue(DBUtil.GetXmlPath("XMLData\VEHICLE_MODEL_" & CitationInfoValues.VehMakeCode), "CODE_ID", ddModel.SelectedValue, "CODE_DESC")
            End If
        End If

        If ddColor.SelectedIndex > -1 Then
            CitationInfoValues.VehColorID = ddColor.SelectedValue
            CitationInfoValues.VehColorCode = DBUtil.GetFieldValue(DBUtil.GetXmlPath("XMLData\COLOR_CODE"), "CODE_ID", ddColor.SelectedValue, "CODE_CD")
            CitationInfoValues.VehColorDesc = DBUtil.GetFieldValue(DBUtil.GetXmlPath("XMLData\COLOR_CODE"), "CODE_ID", ddColor.SelectedValue, "CODE_DESC")
        End If

        If ddStyle.SelectedIndex > -1 Then
            CitationInfoValues.VehStyleID = ddStyle.SelectedValue
            CitationInfoValues.VehStyleCode = DBUtil.GetFieldValue(DBUtil.GetXmlPath("XMLData\VEHICLE_STYLE"), "CODE_ID", ddStyle.SelectedValue, "CODE_CD")
            CitationInfoValues.VehStyleDesc = DBUtil.GetFieldValue(DBUtil.GetXmlPath("XMLData\VEHICLE_STYLE"), "CODE_ID", ddStyle.SelectedValue, "CODE_DESC")
        End If

        ToggleShowPanels()
    End Sub

    ''' <summary>
    ''' Requires all four vehicle lists to have a selection. It then stores the ID, code and
    ''' description of each, each looked up by CODE_ID in its own table.
    ''' </summary>
    Private Sub btnNext3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext3.Click
        If ddMake.SelectedIndex = -1 Then
            MsgBox("Veh. make is required.", MsgBoxStyle.OkOnly Or MsgBoxStyle.Information, "Required Field")
            ddMake.Focus()
        ElseIf ddModel.SelectedIndex = -1 Then
            MsgBox("Veh. model is required.", MsgBoxStyle.OkOnly Or MsgBoxStyle.Information, "Required Field")
            ddModel.Focus()
        ElseIf ddColor.SelectedIndex = -1 Then
            MsgBox("Veh. color is required.", MsgBoxStyle.OkOnly Or MsgBoxStyle.Information, "Required Field")
            ddColor.Focus()
        ElseIf ddStyle.SelectedIndex = -1 Then
            MsgBox("Veh. style is required.", MsgBoxStyle.OkOnly Or MsgBoxStyle.Information, "Required Field")
            ddStyle.Focus()
        Else
            CitationInfoValues.VehMakeID = ddMake.SelectedValue
            CitationInfoValues.VehMakeCode = DBUtil.GetFieldValue(DBUtil.GetXmlPath("XMLData\VEHICLE_MAKE"), "CODE_ID", ddMake.SelectedValue, "CODE_CD")
            CitationInfoValues.VehMakeDesc = DBUtil.GetFieldValue(DBUtil.GetXmlPath("XMLData\VEHICLE_MAKE"), "CODE_ID", ddMake.SelectedValue, "CODE_DESC")

            CitationInfoValues.VehModelID = ddModel.SelectedValue
            ' VEHICLE_MODEL_ plus the make code stored two lines above names the per-make model
            ' table, so these lines must follow the make assignment.
            CitationInfoValues.VehModelCode = DBUtil.GetFieldValue(DBUtil.GetXmlPath("XMLData\VEHICLE_MODEL_" & CitationInfoValues.VehMakeCode), "CODE_ID", ddModel.SelectedValue, "CODE_CD")
            CitationInfoValues.VehModelDesc = DBUtil.GetFieldValue(DBUtil.GetXmlPath("XMLData\VEHICLE_MODEL_" & CitationInfoValues.VehMakeCode), "CODE_ID", ddModel.SelectedValue, "CODE_DESC")

            CitationInfoValues.VehColorID = ddColor.SelectedValue
            CitationInfoValues.VehColorCode = DBUtil.GetFieldValue(DBUtil.GetXmlPath("XMLData\COLOR_CODE"), "CODE_ID", ddColor.SelectedValue, "CODE_CD")
            CitationInfoValues.VehColorDesc = DBUtil.GetFieldValue(DBUtil.GetXmlPath("XMLData\COLOR_CODE"), "CODE_ID", ddColor.SelectedValue, "CODE_DESC")

            CitationInfoValues.VehStyleID = ddStyle.SelectedValue
            CitationInfoValues.VehStyleCode = DBUtil.GetFieldValue(DBUtil.GetXmlPath("XMLData\VEHICLE_STYLE"), "CODE_ID", ddStyle.SelectedValue, "CODE_CD")
            CitationInfoValues.VehStyleDesc = DBUtil.GetFieldValue(DBUtil.GetXmlPath("XMLData\VEHICLE_STYLE"), "CODE_ID", ddStyle.SelectedValue, "CODE_DESC")

            CitationInfoValues.FormNameToShow = "ViolationInfoEntry"

            ToggleShowPanels()
        End If
    End Sub

    ''' <summary>
    ''' Rebinds the model list from the table for the selected make. A programmatic SelectedValue
    ''' change, as in LoadScreenValues, triggers this too. A non-empty BindDropdown result is shown
    ''' as an error in the vehicle panel header.
    ''' </summary>
    Private Sub ddMake_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ddMake.SelectedIndexChanged
        If ddMake.SelectedIndex = -1 Then Exit Sub

        Dim sMakeCode As String = DBUtil.GetFieldValue(DBUtil.GetXmlPath("XMLData\VEHICLE_MAKE"), "CODE_ID", ddMake.SelectedValue, "CODE_CD")
        Dim sValue As String = DBUtil.BindDropdown("XMLData\VEHICLE_MODEL_" & sMakeCode, ddModel, "CODE_ID", "DESCRIPTION")
        If sValue.Length > 0 Then lblVehicleInfoHdr.Text = "ERROR::: Veh Model Load." & sValue
    End Sub

    ''' <summary>
    ''' Saves any partial violation entry before going back. Fee text is stored only when non-blank,
    ''' so a blank box does not erase a stored fee.
    ''' </summary>
    Private Sub btnPrev4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrev4.Click
        If ddViolation.SelectedIndex > -1 Then
            CitationInfoValues.ViolationID = ddViolation.SelectedValue
            CitationInfoValues.ViolationDesc = ddViolation.Text
        End If
        If txtViolationFee.Text.Trim.Length > 0 Then CitationInfoValues.ViolationFee = txtViolationFee.Text.Trim
        If txtViolationFeeDesc.Text.Trim.Length > 0 Then CitationInfoValues.ViolationFeeDesc = txtViolationFeeDesc.Text.Trim

        CitationInfoValues.FormNameToShow = "VehicleInfoEntry"
        ToggleShowPanels()
    End Sub

    ''' <summary>
    ''' Checks run in order. A blank fee or exactly "0" is reported as missing. Text that is not
    ''' numeric, or is numeric but not above zero, is reported as invalid: "0.00" passes the first
    ''' check and fails here, and "-5" fails here too. OrElse keeps non-numeric text from reaching
    ''' the numeric comparison.
    ''' </summary>
    Private Sub btnNext4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext4.Click
        If ddViolation.SelectedIndex = -1 Then
            MsgBox("Violation is required.", MsgBoxStyle.OkOnly Or MsgBoxStyle.Information, "Required Field")
            ddViolation.Focus()
        ElseIf txtViolationFee.Text.Trim.Length = 0 OrElse txtViolationFee.Text.Trim.Equals("0") Then
            MsgBox("Fee amt. is required.", MsgBoxStyle.OkOnly Or MsgBoxStyle.Information, "Required Field")
            txtViolationFee.Focus()
        ElseIf Not IsNumeric(txtViolationFee.Text.Trim) OrElse txtViolationFee.Text.Trim <= 0 Then
            MsgBox("Fee amt. is invalid.", MsgBoxStyle.OkOnly Or MsgBoxStyle.Information, "Required Field")
            txtViolationFee.Focus()
        Else
            CitationInfoValues.ViolationID = ddViolation.SelectedValue
            CitationInfoValues.ViolationDesc = ddViolation.Text
            CitationInfoValues.ViolationFee = txtViolationFee.Text.Trim
            CitationInfoValues.ViolationFeeDesc = txtViolationFeeDesc.Text.Trim
            CitationInfoValues.FormNameToShow = "LocationInfoEntry"

            ToggleShowPanels()
        End If
    End Sub

    ''' <summary>
    ''' Choosing a violation fills the read-only fee amount and fee description from HH_VIOLATION_TB
    ''' for that VIOLATION_ID.
    ''' </summary>
    Private Sub ddViolation_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ddViolation.SelectedIndexChanged
        If ddViolation.SelectedIndex = -1 Then Exit Sub

        txtViolationFee.Text = DBUtil.GetFieldValue(DBUtil.GetXmlPath("XMLData\HH_VIOLATION_TB"), "VIOLATION_ID", ddViolation.SelectedValue, "FEE_AMT")
        txtViolationFeeDesc.Text = DBUtil.GetFieldValue(DBUtil.GetXmlPath("XMLData\HH_VIOLATION_TB"), "VIOLATION_ID", ddViolation.SelectedValue, "FEE_DESC")
    End Sub

    ''' <summary>
    ''' Saves any partial location entry before going back. Blank meter or comment text leaves the
    ''' stored values unchanged.
    ''' </summary>
    Private Sub btnPrev5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrev5.Click
        If ddLocation.SelectedIndex > -1 Then
            CitationInfoValues.LocationID = ddLocation.SelectedValue
            CitationInfoValues.LocationCode = DBUtil.GetFieldValue(DBUtil.GetXmlPath("XMLData\PARKING_LOCATION"), "CODE_ID", ddLocation.SelectedValue, "CODE_CD")
            CitationInfoValues.LocationDesc = DBUtil.GetFieldValue(DBUtil.GetXmlPath("XMLData\PARKING_LOCATION"), "CODE_ID", ddLocation.SelectedValue, "CODE_DESC")
        End If

        If txtMeterNbr.Text.Trim.Length > 0 Then CitationInfoValues.LocationMeterNbr = txtMeterNbr.Text.Trim
        If txtLocationComments.Text.Trim.Length > 0 Then CitationInfoValues.LocationCommentsDesc = txtLocationComments.Text.Trim

        CitationInfoValues.FormNameToShow = "ViolationInfoEntry"
        ToggleShowPanels()
    End Sub

    ''' <summary>
    ''' Only the location is required. The meter number and comments are stored even when blank,
    ''' which replaces any earlier values, unlike the back button.
    ''' </summary>
    Private Sub btnNext5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext5.Click
        If ddLocation.SelectedIndex = -1 Then
            MsgBox("Location is required.", MsgBoxStyle.OkOnly Or MsgBoxStyle.Information, "Required Field")
            ddLocation.Focus()
        Else
            CitationInfoValues.LocationID = ddLocation.SelectedValue
            CitationInfoValues.LocationCode = DBUtil.GetFieldValue(DBUtil.GetXmlPath("XMLData\PARKING_LOCATION"), "CODE_ID", ddLocation.SelectedValue, "CODE_CD")
            CitationInfoValues.LocationDesc = DBUtil.GetFieldValue(DBUtil.GetXmlPath("XMLData\PARKING_LOCATION"), "CODE_ID", ddLocation.SelectedValue, "CODE_DESC")
            CitationInfoValues.LocationMeterNbr = txtMeterNbr.Text.Trim
            CitationInfoValues.LocationCommentsDesc = txtLocationComments.Text.Trim
            CitationInfoValues.FormNameToShow = "CitationReview"
            ToggleShowPanels()
        End If
    End Sub

    ''' <summary>
    ''' Saves the current location entries first so that they are restored when the panel reappears.
    ''' It then opens the generic viewer on GENERAL_NOTES, routing back to LocationInfoEntry.
    ''' </summary>
    Private Sub lnkLabelCommentsLookup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lnkLabelCommentsLookup.Click
        If ddLocation.SelectedIndex > -1 Then
            CitationInfoValues.LocationID = ddLocation.SelectedValue
            CitationInfoValues.LocationCode = DBUtil.GetFieldValue(DBUtil.GetXmlPath("XMLData\PARKING_LOCATION"), "CODE_ID", ddLocation.SelectedValue, "CODE_CD")
            CitationInfoValues.LocationDesc = DBUtil.GetFieldValue(DBUtil.GetXmlPath("XMLData\PARKING_LOCATION"), "CODE_ID", ddLocation.SelectedValue, "CODE_DESC")
        End If

        If txtMeterNbr.Text.Trim.Length > 0 Then CitationInfoValues.LocationMeterNbr = txtMeterNbr.Text.Trim
        If txtLocationComments.Text.Trim.Length > 0 Then CitationInfoValues.LocationCommentsDesc = txtLocationComments.Text.Trim

        CitationInfoValues.GenericTableName = "GENERAL_NOTES"
        CitationInfoValues.CallingFormName = "LocationInfoEntry"
        CitationInfoValues.RedirectToFormName = "LocationInfoEntry"
        CitationInfoValues.FormNameToShow = "GenericViewer"
        ToggleShowPanels()
    End Sub

    ''' <summary>
    ''' Goes back from review to the location panel without saving anything, since the review panel
    ''' holds no input.
    ''' </summary>
    Private Sub btnPrev7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrev7.Click
        CitationInfoValues.FormNameToShow = "LocationInfoEntry"
        ToggleShowPanels()
    End Sub

    ''' <summary>
    ''' Same confirmation and reset as the plate panel's start-over button, offered here from the
    ''' review panel.
    ''' </summary>
    Private Sub btnStartOver_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStartOver.Click
        If MsgBox("Are you sure you want to clear this citation and start a blank one?", MsgBoxStyle.YesNo, "Start Over?") = MsgBoxResult.Yes Then
            DBUtil.ClearCitationInMemory(CitationInfoValues)
            CitationInfoValues.FormNameToShow = "ValidatePlate"
            ToggleShowPanels()
        End If
    End Sub

    ''' <summary>
    ''' Clicking a review line jumps to the panel that edits it, with caller and redirect both set
    ''' to CitationReview. A real permit line opens the permit viewer. The citation, time, operator
    ''' and fee description lines do nothing. Clearing the list also raises this event with index
    ''' -1, which the first check ignores.
    ''' </summary>
    Private Sub lstBoxReview_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstBoxReview.SelectedIndexChanged
        If lstBoxReview.SelectedIndex = -1 Then Exit Sub

        Dim sSelectedText As String = lstBoxReview.SelectedItem.ToString

        If sSelectedText.StartsWith("Permit:") AndAlso Not sSelectedText.Equals("Permit: None.") Then
            CitationInfoValues.CallingFormName = "CitationReview"
            CitationInfoValues.RedirectToFormName = "CitationReview"
            CitationInfoValues.FormNameToShow = "GenericViewer"
            CitationInfoValues.GenericTableName = "HH_PLATES_WITH_PERMITS_TB"
            ToggleShowPanels()
        ElseIf sSelectedText.StartsWith("Lic:") Or sSelectedText.StartsWith("Exp") Then
            CitationInfoValues.CallingFormName = "CitationReview"
            CitationInfoValues.RedirectToFormName = "CitationReview"
            CitationInfoValues.FormNameToShow = "PlateInfoEntry"
            ToggleShowPanels()
        ElseIf sSelectedText.StartsWith("Veh:") Then
            CitationInfoValues.CallingFormName = "CitationReview"
            CitationInfoValues.RedirectToFormName = "CitationReview"
            CitationInfoValues.FormNameToShow = "VehicleInfoEntry"
            ToggleShowPanels()
        ElseIf sSelectedText.StartsWith("Violation:") Then
            CitationInfoValues.CallingFormName = "CitationReview"
            CitationInfoValues.RedirectToFormName = "CitationReview"
            CitationInfoValues.FormNameToShow = "ViolationInfoEntry"
            ToggleShowPanels()
        ElseIf sSelectedText.StartsWith("Location:") Or sSelectedText.StartsWith("Meter No.:") Or sSelectedText.StartsWith("Comments:") Then
            CitationInfoValues.CallingFormName = "CitationReview"
            CitationInfoValues.RedirectToFormName = "CitationReview"
            CitationInfoValues.FormNameToShow = "LocationInfoEntry"
            ToggleShowPanels()
        End If
    End Sub

    ''' <summary>
    ''' Takes one timestamp and uses it for both the session's CitationDate and the saved record, so
    ''' the review "Time:" line and the stored citation match. An empty result means success and
    ''' routes to the print dialog. Any other result is shown in the review header.
    ''' </summary>
    Private Sub btnSaveAndPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveAndPrint.Click
        Dim dtCitationDate As DateTime = Now
        Dim sResults As String
        CitationInfoValues.CitationDate = dtCitationDate

        sResults = SaveCitation(dtCitationDate)
        lblReviewHeader.Text = "Review Citation"
        If sResults.Trim.Length = 0 Then
            CitationInfoValues.CallingFormName = "CitationReview"
            CitationInfoValues.RedirectToFormName = "CitationReview"
            CitationInfoValues.FormNameToShow = "PrintCitation"
            ToggleShowPanels()
        Else
            lblReviewHeader.Text = sResults
        End If
    End Sub

    ''' <summary>
    ''' Copies every session field into a new Citation and saves it. The result is "" on success and
    ''' a message otherwise. Exceptions are turned into "Error :" plus the message, so the caller
    ''' only has to check for an empty string.
    ''' </summary>
    Private Function SaveCitation(ByVal dtCitationDate As DateTime) As String
        Dim objCitation As New Citation

        Try
            Dim sCitationTable As String = DBUtil.GetXmlPath("XMLData\TICKET_" & CitationInfoValues.CurrentCitationNbr)

            objCitation.AGENCY_CD = CitationInfoValues.AgencyCode
            objCitation.HH_CITATION_NBR = CitationInfoValues.CurrentCitationNbr

            ' Rebuilding the date from its short date and short time strings drops the seconds
            ' wherever the short time format has none. The creation and update stamps reuse this
            ' value.
            objCitation.CITATION_DT = CDate(dtCitationDate.ToShortDateString & " " & dtCitationDate.ToShortTimeString)
            objCitation.CITATION_DT_STR = dtCitationDate.ToString("yyyyMMdd")

            objCitation.COURT_ID = DBUtil.GetFieldValue(DBUtil.GetXmlPath("XMLData\HH_AGENCY_TB"), "AGENCY_CD", CitationInfoValues.AgencyCode, "COURT_ID")

            objCitation.USER_ID = CitationInfoValues.LoginUserID
            objCitation.USERNAME = CitationInfoValues.LoginUserName
            objCitation.USER_FULL_NAME = CitationInfoValues.LoginFullName
            objCitation.VIOLATION_ID = CitationInfoValues.ViolationID
            objCitation.VIOLATION_DESC = CitationInfoValues.ViolationDesc
            objCitation.VIOLATION_FEE = CitationInfoValues.ViolationFee
            objCitation.LOCATION_ID = CitationInfoValues.LocationID
            objCitation.LOCATION_CD = CitationInfoValues.LocationCode
            objCitation.LOCATION_DESC = CitationInfoValues.LocationDesc
            objCitation.LOCATION_COMMENTS_ID = CitationInfoValues.LocationCommentsID
            objCitation.LOCATION_COMMENTS_CD = CitationInfoValues.LocationCommentsCode
            objCitation.LOCATION_COMMENTS_DESC = CitationInfoValues.LocationCommentsDesc
            objCitation.METER_NBR = CitationInfoValues.LocationMeterNbr
            objCitation.CHALK_DT = CitationInfoValues.ChalkDate
            objCitation.VEH_PLATE_NBR = CitationInfoValues.PlateNbr
            objCitation.VEH_STATE_ID = CitationInfoValues.PlateStateID
            objCitation.VEH_STATE_CD = CitationInfoValues.PlateStateCode
            objCitation.VEH_STATE_DESC = CitationInfoValues.PlateStateDesc
            objCitation.VEH_VIN_NBR = CitationInfoValues.VIN
            objCitation.VEH_PLATE_TYPE_ID = CitationInfoValues.PlateTypeID
            objCitation.VEH_PLATE_TYPE_CD = CitationInfoValues.PlateTypeCode
            objCitation.VEH_PLATE_TYPE_DESC = CitationInfoValues.PlateTypeDesc
            objCitation.VEH_PLATE_EXP_MONTH = CitationInfoValues.ExpDateMonth
            objCitation.VEH_PLATE_EXP_YEAR = CitationInfoValues.ExpDateYear
            objCitation.VEH_MAKE_ID = CitationInfoValues.VehMakeID
            objCitation.VEH_MAKE_CD = CitationInfoValues.VehMakeCode
            objCitation.VEH_MAKE_DESC = CitationInfoValues.VehMakeDesc
            objCitation.VEH_MODEL_ID = CitationInfoValues.VehModelID
            objCitation.VEH_MODEL_CD = CitationInfoValues.VehModelCode
            objCitation.VEH_MODEL_DESC = CitationInfoValues.VehModelDesc
            objCitation.VEH_STYLE_ID = CitationInfoValues.VehStyleID
            objCitation.VEH_STYLE_CD = CitationInfoValues.VehStyleCode
            objCitation.VEH_STYLE_DESC = CitationInfoValues.VehStyleDesc
            objCitation.VEH_COLOR_ID = CitationInfoValues.VehColorID
            objCitation.VEH_COLOR_CD = CitationInfoValues.VehColorCode
            objCitation.VEH_COLOR_DESC = CitationInfoValues.VehColorDesc
            objCitation.VOID_IND = "N"
            ' Not voided is recorded as "N", with the same 1/1/1900 placeholder date that the
            ' review step treats as unsaved.
            objCitation.VOID_DT = CDate("1/1/1900")
            objCitation.ADDITIONAL_COMMENTS_TXT = CitationInfoValues.Additional_Comments_Txt
            objCitation.DEVICE_ID = CitationInfoValues.DeviceID
            objCitation.CREATED_BY = CitationInfoValues.LoginUserID
            objCitation.CREATED_DT = objCitation.CITATION_DT
            objCitation.UPDATED_BY = CitationInfoValues.LoginUserID
            objCitation.UPDATED_DT = objCitation.CITATION_DT

            If Citation.SaveCitation(objCitation) Then
                Return ""
            Else
                Return "Error saving citation."
            End If

        Catch ex As Exception
            Return "Error :" & ex.Message
        Finally
            objCitation = Nothing
        End Try
    End Function

    Private Function PrintCitationSuccess() As Boolean
        Dim frmPrintForm As New frmPrinterConnection
        frmPrintForm.ShowDialog()
    End Function

    ''' <summary>
    ''' "MainView" matches no case, so ToggleShowPanels falls through to Case Else, which opens
    ''' MainView. This item leaves CallingFormName as it is.
    ''' </summary>
    Private Sub mnuItmGoToMain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItmGoToMain.Click
        CitationInfoValues.FormNameToShow = "MainView"
        Me.ToggleShowPanels()
    End Sub

    ''' <summary>
    ''' Each of these menu items sets the caller to "MainForm", names its dialog and routes
    ''' immediately.
    ''' </summary>
    Private Sub mnuItmCitationList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItmCitationList.Click
        CitationInfoValues.CallingFormName = "MainForm"
        CitationInfoValues.FormNameToShow = "CitationList"
        Me.ToggleShowPanels()
    End Sub

    Private Sub mnuItmSync_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItmSync.Click
        CitationInfoValues.CallingFormName = "MainForm"
        CitationInfoValues.FormNameToShow = "SyncCitations"
        Me.ToggleShowPanels()
    End Sub

    Private Sub mnuItmOptionScreen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItmOptionScreen.Click
        CitationInfoValues.CallingFormName = "MainForm"
        CitationInfoValues.FormNameToShow = "UserPref"
        Me.ToggleShowPanels()
    End Sub

    ''' <summary>
    ''' Asks twice when a plate number is in the session, since that means a citation is in
    ''' progress. Logging out resets LoginUserID to 0 and routes to Login. The in-memory citation is
    ''' not cleared here.
    ''' </summary>
    Private Sub mnuItmLogOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItmLogOut.Click
        If MsgBox("Are you sure you want to log out?", MsgBoxStyle.YesNo, "Log Out?") = MsgBoxResult.Yes Then
            If Not CitationInfoValues.PlateNbr.Trim.Equals("") Then
                If MsgBox("You are currently writing a citation. Unprinted citation will be lost. Continue Log Out?", MsgBoxStyle.YesNo, "Log Out?") = MsgBoxResult.No Then Exit Sub
            End If
            CitationInfoValues.LoginUserID = 0
            CitationInfoValues.CallingFormName = "MainForm"
            CitationInfoValues.FormNameToShow = "Login"
            Me.ToggleShowPanels()
        End If
    End Sub

    Private Sub mnItmMainMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnItmMainMenu.Click
        CitationInfoValues.CallingFormName = "MainForm"
        CitationInfoValues.FormNameToShow = "MainView"
        Me.ToggleShowPanels()
    End Sub

    ''' <summary>
    ''' Rebinds every reference list and reloads user preferences. Each header is reset to its title
    ''' first, so an old error disappears. A non-empty BindDropdown result replaces the header, and
    ''' a later failure overwrites an earlier one in the same header. The model list is not bound
    ''' here because it depends on the chosen make.
    ''' </summary>
    Private Sub LoadDropDowns()
        dsUserPref = UserPref.GetUserPref()

        Dim sValue As String = ""

        lblPlateInfoHeader.Text = "Plate Info Entry"
        sValue = DBUtil.BindDropdown("XMLData\STATE_CODE", ddValPlateState, "CODE_ID", "DESCRIPTION")
        If sValue.Length > 0 Then lblPlateInfoHeader.Text = sValue

        sValue = DBUtil.BindDropdown("XMLData\STATE_CODE", ddPlateState, "CODE_ID", "DESCRIPTION")
        If sValue.Length > 0 Then lblPlateInfoHeader.Text = sValue

        sValue = DBUtil.BindDropdown("XMLData\PLATE_TYPE", ddPlateType, "CODE_ID", "DESCRIPTION")
        If sValue.Length > 0 Then lblPlateInfoHeader.Text = sValue

        BindStaticDropdown(ddMonth, "MONTH")
        BindStaticDropdown(ddYear, "YEAR")


        lblVehicleInfoHdr.Text = "Vehicle Info Entry"
        sValue = DBUtil.BindDropdown("XMLData\VEHICLE_MAKE", ddMake, "CODE_ID", "DESCRIPTION")
        If sValue.Length > 0 Then lblVehicleInfoHdr.Text = sValue
        sValue = DBUtil.BindDropdown("XMLData\COLOR_CODE", ddColor, "CODE_ID", "DESCRIPTION")
        If sValue.Length > 0 Then lblVehicleInfoHdr.Text = sValue
        sValue = DBUtil.BindDropdown("XMLData\VEHICLE_STYLE", ddStyle, "CODE_ID", "DESCRIPTION")
        If sValue.Length > 0 Then lblVehicleInfoHdr.Text = sValue

        lblViolationHeader.Text = "Violation Info Entry"
        ' Violations bind on VIOLATION_ID and VIOLATION_DESC, while every other table uses CODE_ID
        ' and DESCRIPTION.
        sValue = DBUtil.BindDropdown("XMLData\HH_VIOLATION_TB", ddViolation, "VIOLATION_ID", "VIOLATION_DESC")
        If sValue.Length > 0 Then lblViolationHeader.Text = sValue

        lblLocationHeader.Text = "Location Info Entry"
        sValue = DBUtil.BindDropdown("XMLData\PARKING_LOCATION", ddLocation, "CODE_ID", "DESCRIPTION")
        If sValue.Length > 0 Then lblLocationHeader.Text = sValue
    End Sub

End Class
