' Synchronizes a handheld device with a web service: it uploads saved citation XML files and
' downloads lookup tables into local XML files. Whether the local HH_DEVICE_TB file exists decides
' the mode. Without it, the device is in first-time setup: the agency dropdown is shown, and the
' agency chosen there is validated and used. With it, the agency already in the session is used,
' citations are uploaded and the device row is checked before the lookup download. The session
' singleton supplies the agency and credentials to every service call, and it receives the values
' set when the form closes.
Option Explicit On

Imports System.IO
Imports System.Windows.Forms
Imports System.Data
Imports Microsoft.Win32

Public Class frmSyncScreen
    Inherits System.Windows.Forms.Form
#Region "Variable Declaration"
    ''' <summary>
    ''' Shared session object. Its agency code, user name, password and unique device ID go into
    ''' every web service call below, and the form writes results such as AgencyCode and
    ''' FormNameToShow back into it.
    ''' </summary>
    Dim LoginValues As SessionVariables = SessionVariables.GetSingleton()
    ''' <summary>
    ''' Whether this file exists is tested again in Load, in the click handler and in
    ''' CheckLookupDataToSync. A successful lookup sync rewrites it, so the setup mode can change
    ''' between runs.
    ''' </summary>
    Dim HH_DEVICE_XML_FNAME = DBUtil.GetXmlPath("XMLData\HH_DEVICE_TB")
#End Region

    ''' <summary>
    ''' Picks the mode when the form opens. A device without its local device table must choose an
    ''' agency, so only then is the dropdown shown and filled.
    ''' </summary>
    Private Sub frmSyncScreen_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ipKeyboard.Enabled = False

        Dim strError As String

        If Not File.Exists(HH_DEVICE_XML_FNAME) Then
            lblAgency.Visible = True
            ddAgency.Visible = True
            ' A non-empty returned string is treated as an error text and logged to the progress
            ' list. The dropdown is still shown, possibly with no entries.
            strError = DBUtil.BindDropdown("XMLData\HH_AGENCIES_TB", ddAgency, "AGENCY_CD", "AGENCY_NAME")

            If strError.Length > 0 Then
                lstProgress.Items.Add("Error: " & strError)
            End If
            lblProgress.Text = "Choose agency and click ""Start Sync"" button."
        Else
            ' A set-up device takes its agency from the session, so the dropdown is hidden and
            ' Start Sync never reads it on this path.
            lblAgency.Visible = False
            ddAgency.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Validates the device with the server and then runs the sync steps in order: citation upload
    ''' and the device-row check (set-up devices only), followed by the lookup download for both
    ''' modes.
    ''' </summary>
    Private Sub btnStartSync_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStartSync.Click

        ' The device code is the Name value under HKEY_LOCAL_MACHINE\Ident, or "0000" when that
        ' value is absent. The server validates this code, and it is the key looked up in the
        ' local device table.
        Dim strDeviceId As String = Registry.GetValue("HKEY_LOCAL_MACHINE\Ident", "Name", "0000")

        If Not File.Exists(HH_DEVICE_XML_FNAME) Then
            If ddAgency.SelectedIndex < 0 Then
                MsgBox("Please choose agency first.", MsgBoxStyle.Information, "Agency Required.")
                Return
            Else
                lblProgress.Text = "Selected: " & ddAgency.SelectedValue.ToString & "::" & strDeviceId
                ' DoEvents lets the label repaint before the blocking service calls that follow.
                System.Windows.Forms.Application.DoEvents()
            End If
        End If

        ' The buttons and dropdown stay disabled while the sync runs, because DoEvents calls
        ' inside the sync let the UI process clicks. Every early return below enables them again.
        Cursor.Current = Cursors.WaitCursor
        btnStartSync.Enabled = False
        mnuItmClose.Enabled = False
        ddAgency.Enabled = False
        lstProgress.Items.Clear()
        Dim iDeviceXmlId As Integer

        If File.Exists(HH_DEVICE_XML_FNAME) Then
            Dim handheldService As New HandheldWebService.Service
            Dim validDevice As HandheldWebService.LookupInfo

            Try
                ' For a set-up device the agency comes from the session. Validation passes only
                ' when SuccessInd is set and LookupData is present; any other result shows the
                ' server's ErrorMsg and stops.
                validDevice = handheldService.ValidateDevice(LoginValues.AgencyCode, strDeviceId, LoginValues.LoginUserName, _
                    LoginValues.LoginPassword, LoginValues.HandheldUniqueDeviceID)

                If validDevice.SuccessInd AndAlso Not validDevice.LookupData Is Nothing Then
                    lblProgress.Text = "Device validated... Please wait..."
                Else
                    MsgBox("Error: " & validDevice.ErrorMsg & "." & vbCrLf & "Go to Start/Settings/System/About => Device ID tab and change it.", MsgBoxStyle.Critical, "Invalid Device ID")
                    Cursor.Current = Cursors.Default
                    btnStartSync.Enabled = True
                    mnuItmClose.Enabled = True
                    ddAgency.Enabled = True
                    Return
                End If
            Catch ex As Exception
                ' Any exception from the call, not only a network failure, is reported as a
                ' connection problem and ends the sync.
                MsgBox("Problem with connecting to the server!!! Please make sure handheld is docked in the cradle or there is a valid wireless connection. ", MsgBoxStyle.Critical, "Validate Device")
                Cursor.Current = Cursors.Default
                btnStartSync.Enabled = True
                mnuItmClose.Enabled = True
                ddAgency.Enabled = True
                Return
            End Try

            ' Citations are sent only after validation succeeds, and before the local device check
            ' and the lookup download.
            CheckCitationsToUpload()

            ' Looks up the row whose DEVICE_CD equals the registry code and reads its DEVICE_ID. A
            ' result of 0 means the code is not in the local table. Because the upload has already
            ' run, this stop skips only the lookup download.
            iDeviceXmlId = DBUtil.GetFieldValue(HH_DEVICE_XML_FNAME, "DEVICE_CD", Registry.GetValue("HKEY_LOCAL_MACHINE\Ident", "Name", "0000"), "DEVICE_ID")
            If iDeviceXmlId = 0 Then
                MsgBox("The device ID is not recognized in the system." & vbCrLf & "Go to Start/Settings/System/About => Device ID tab and change it.", MsgBoxStyle.Critical, "Invalid Device ID")
                Cursor.Current = Cursors.Default
                btnStartSync.Enabled = True
                mnuItmClose.Enabled = True
                ddAgency.Enabled = True
                Return
            End If
        Else

            Dim handheldService As New HandheldWebService.Service
            Dim validDevice As HandheldWebService.LookupInfo

            Try
                ' In first-time setup the agency comes from the dropdown, because the session does
                ' not hold one yet.
                validDevice = handheldService.ValidateDevice(ddAgency.SelectedValue.ToString, strDeviceId, LoginValues.LoginUserName, _
                    LoginValues.LoginPassword, LoginValues.HandheldUniqueDeviceID)

                If validDevice.SuccessInd AndAlso Not validDevice.LookupData Is Nothing Then
                    lblProgress.Text = "Device validated... Please wait..."
                    ' The chosen agency is written into the session only after the server accepts
                    ' the device with it.
                    LoginValues.AgencyCode = ddAgency.SelectedValue.ToString
                Else
                    MsgBox("Error: " & validDevice.ErrorMsg & "." & vbCrLf & "Go to Start/Settings/System/About => Device ID tab and change it.", MsgBoxStyle.Critical, "Invalid Device ID")
                    Cursor.Current = Cursors.Default
                    btnStartSync.Enabled = True
                    mnuItmClose.Enabled = True
                    ddAgency.Enabled = True
                    Return
                End If
            Catch ex As Exception
                MsgBox("Problem with connecting to the server!!! Please make sure handheld is docked in the cradle or there is a valid wireless connection. ", MsgBoxStyle.Critical, "Validate Device")
                Cursor.Current = Cursors.Default
                btnStartSync.Enabled = True
                mnuItmClose.Enabled = True
                ddAgency.Enabled = True
                Return
            End Try
        End If

        ' Both modes reach this point only after a successful validation.
        CheckLookupDataToSync()

        Cursor.Current = Cursors.Default
        btnStartSync.Enabled = True
        mnuItmClose.Enabled = True
        ddAgency.Enabled = True
    End Sub

#Region "Update Server Functions"

    ''' <summary>
    ''' Sends each TICKET_*.xml file in XMLData one at a time. A file is deleted on success and
    ''' renamed when the server refuses it.
    ''' </summary>
    Private Sub CheckCitationsToUpload()
        Dim strDeviceId As String = Registry.GetValue("HKEY_LOCAL_MACHINE\Ident", "Name", "0000")

        Dim counter As Integer
        Dim strNewRowId As String
        Dim uploadTickets As HandheldWebService.LookupInfo

        System.Windows.Forms.Application.DoEvents()
        ' Only names starting with TICKET_ match the pattern. Files renamed to DUP_TICKET_ or
        ' ERR_TICKET_ below are therefore not picked up again on later syncs.
        Dim sPath As String = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location) + "\XMLData"
        Dim files As String() = System.IO.Directory.GetFiles(sPath, "TICKET_*.xml")
        lblProgress.Text = String.Format("Found {0} citations to upload. Preparing....", files.Length)
        System.Windows.Forms.Application.DoEvents()

        counter = 0
        For Each strFile As String In files
            ' Builds a short ID used only in progress messages. The folder prefix is removed for
            ' either of two install folders, along with TICKET_ and .xml:
            ' "...\XMLData\TICKET_123.xml" becomes "123". A file in any other folder keeps its
            ' path.
            strNewRowId = strFile.Replace("\Program Files\RALTANOR Handheld\XMLData\", "").Replace("TICKET_", "").Replace(".xml", "")
            strNewRowId = strNewRowId.Replace("\Program Files\RALTANOR_Mobile\XMLData\", "").Replace("TICKET_", "").Replace(".xml", "")

            ' A new service proxy is created for each file and released at the end of the
            ' iteration.
            Dim handheldService As New HandheldWebService.Service

            Dim MyDoc As New System.Xml.XmlDocument
            Try
                MyDoc.Load(strFile)
                ' The whole file is sent as one XML string under the session agency. A load or
                ' send exception skips to the next file without touching this one.
                uploadTickets = handheldService.UploadTicket(LoginValues.AgencyCode, strDeviceId, MyDoc.OuterXml, LoginValues.LoginUserName, _
                    LoginValues.LoginPassword, LoginValues.HandheldUniqueDeviceID)
            Catch ex As Exception
                ' A file that can't be read or sent stays as it is, for the next sync.
                lstProgress.Items.Add("Error: " & ex.Message & ":::" & strNewRowId)
                Continue For
            End Try

            If uploadTickets.SuccessInd Then
                ' Only accepted files are counted. With 5 files where 1 cannot be read and 1 is
                ' refused, the final line reads "Uploaded 3 of 5 citations."
                counter = counter + 1
                lblProgress.Text = "Uploading Citations... Please wait... "

                lstProgress.Items.Add("Citation " & strNewRowId & " uploaded .")
                ' Deleting an accepted file keeps it from being sent again on the next sync.
                System.IO.File.Delete(strFile)
            Else
                ' A refused file is kept under a new name (copy, then delete). An error text
                ' containing the duplicate message gives the DUP_ prefix, and any other refusal
                ' gives ERR_.
                If uploadTickets.ErrorMsg.Contains("Error: Duplicate citation found") Then
                    System.IO.File.Copy(strFile, strFile.Replace("TICKET_", "DUP_TICKET_"))
                    System.IO.File.Delete(strFile)
                Else
                    System.IO.File.Copy(strFile, strFile.Replace("TICKET_", "ERR_TICKET_"))
                    System.IO.File.Delete(strFile)
                End If
                lstProgress.Items.Add(uploadTickets.ErrorMsg & ":::" & strNewRowId & " " & uploadTickets.SuccessInd)
            End If
            System.Windows.Forms.Application.DoEvents()
            handheldService = Nothing
            uploadTickets = Nothing
        Next

        lblProgress.Text = "Upload Citation Successful! "
        lstProgress.Items.Add(String.Format("Uploaded " & counter & " of {0}  citations.", files.Length))

    End Sub

#End Region

#Region "Download Lookup tables"

    ''' <summary>
    ''' Asks the server which tables changed since the last sync date, downloads each of them, then,
    ''' when all came down, has the server stamp the sync date and re-downloads the device row.
    ''' </summary>
    Private Sub CheckLookupDataToSync()
        ' Same registry device code as in the click handler. It is sent on each call and used to
        ' find this device's row in the local device table.
        Dim strDeviceId As String = Registry.GetValue("HKEY_LOCAL_MACHINE\Ident", "Name", "0000")

        Dim syncInfo As HandheldWebService.LookupInfo
        Dim dLookupData As HandheldWebService.LookupInfo
        Dim lastSyncDate, strSyncMonitorXmlFile, strAttr, fieldName, fieldValue, tablePk As String
        Dim dsSyncMonitor, dsSync As DataSet
        Dim srLookupData As System.IO.StringReader
        Dim firstTimeSetup, downloadFailed As Boolean

        ' Setup mode is decided again here from the device file, independently of the caller.
        firstTimeSetup = False

        If Not File.Exists(HH_DEVICE_XML_FNAME) Then
            firstTimeSetup = True
        End If

        If firstTimeSetup Then
            If ddAgency.SelectedIndex < 0 Then
                MsgBox("Agency is required.", MsgBoxStyle.Critical, "Agency Required!")
                Return
            Else
                LoginValues.AgencyCode = ddAgency.SelectedValue.ToString
            End If
        End If

        Dim handheldService As New HandheldWebService.Service

        ' Download server to device info

        strSyncMonitorXmlFile = DBUtil.GetXmlPath("XMLData\SERVER_SYNC_MONITOR_TB")
        ' Set default value of the date if the device does not exist
        lastSyncDate = "2012-01-01 00:00:01"
        lblProgress.Text = ""

        ' For a set-up device, the LAST_LOOKUP_SYNC_DATE stored in its row replaces the default.
        ' An empty value keeps the default. CDate below parses the string with the current
        ' culture.
        If File.Exists(HH_DEVICE_XML_FNAME) Then
            Dim sLastSyncDate As String = DBUtil.GetFieldValue(HH_DEVICE_XML_FNAME, "DEVICE_CD", strDeviceId, "LAST_LOOKUP_SYNC_DATE")
            If sLastSyncDate.Length > 0 Then
                lastSyncDate = sLastSyncDate
            End If
        End If

        Try
            ' The server returns one row per table to refresh since that date. On an exception the
            ' method returns before any download or sync-date update.
            syncInfo = handheldService.DownloadSyncMonitor(LoginValues.AgencyCode, _
                strDeviceId, CDate(lastSyncDate), LoginValues.LoginUserName, LoginValues.LoginPassword, LoginValues.HandheldUniqueDeviceID)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Download Sync Monitor")
            Return
        End Try

        ' There are three outcomes. A success with data drives the per-table downloads. A success
        ' without data means nothing changed. A failure marks the run as failed, so the sync date
        ' is not stamped.
        If syncInfo.SuccessInd AndAlso Not syncInfo.LookupData Is Nothing Then
            dsSyncMonitor = New DataSet

            srLookupData = New StringReader(syncInfo.LookupData.ToString)
            dsSyncMonitor.DataSetName = "dsServerSyncMonitor"
            dsSyncMonitor.ReadXml(srLookupData)
            ' The monitor result is also saved as the local SERVER_SYNC_MONITOR_TB file,
            ' overwriting the previous copy.
            dsSyncMonitor.WriteXml(strSyncMonitorXmlFile)
            srLookupData.Dispose()

            'row pk is differrnt from server and client
            For Each dr As DataRow In dsSyncMonitor.Tables(0).Rows
                strAttr = ""
                fieldName = ""
                fieldValue = ""
                tablePk = ""
                ' Table names are upper-cased before matching, so case does not matter. A row with
                ' TABLE_NAME "hh_violation_tb" and AGENCY_CD "abc" sends field AGENCY_CD, value
                ' "ABC", key VIOLATION_DESC and attribute VIOLATION_ID.
                Select Case dr("TABLE_NAME").ToString.ToUpper
                    Case "HH_DEVICE_TB"
                        fieldName = "DEVICE_CD"
                        fieldValue = strDeviceId
                        tablePk = "DEVICE_CD"
                        strAttr = "ROW_ID"
                    Case "HH_AGENCY_TB"
                        fieldName = "a.AGENCY_CD"
                        fieldValue = dr("AGENCY_CD").ToString.ToUpper
                        tablePk = "a.AGENCY_CD"
                        strAttr = "AGENCY_CD"
                    Case "HH_VIOLATION_TB"
                        fieldName = "AGENCY_CD"
                        fieldValue = dr("AGENCY_CD").ToString.ToUpper
                        tablePk = "VIOLATION_DESC"
                        strAttr = "VIOLATION_ID"
                    Case "HH_USER_TB"
                        fieldName = "AGENCY_CD"
                        fieldValue = dr("AGENCY_CD").ToString.ToUpper
                        tablePk = "USERNAME"
                        strAttr = "ROW_ID"
                    ' Any table not listed is requested with an empty field and value, and with
                    ' CODE_CD as both key and attribute.
                    Case Else
                        fieldName = ""
                        fieldValue = ""
                        tablePk = "CODE_CD"
                        strAttr = "CODE_CD"
                End Select

                ' The agency passed here comes from the monitor row, not from the session. A call
                ' that throws counts as a failed download of that table.
                Try
                    dLookupData = handheldService.DownloadTable(dr("AGENCY_CD").ToString.ToUpper, strDeviceId, dr("TABLE_NAME").ToString.ToUpper, _
                                                strAttr, fieldName, fieldValue, tablePk, LoginValues.LoginUserName, LoginValues.LoginPassword, LoginValues.HandheldUniqueDeviceID)
                Catch ex As Exception
                    dLookupData = New HandheldWebService.LookupInfo
                    ' The exception text becomes the error shown in the message box below.
                    dLookupData.ErrorMsg = ex.Message
                End Try

                ' A successful table overwrites the local XML file named after it. A success
                ' without data leaves the local file as it is and is neither logged nor counted as
                ' a failure.
                If dLookupData.SuccessInd AndAlso Not dLookupData.LookupData Is Nothing Then
                    dsSync = New DataSet
                    dsSync.DataSetName = "ds_" & dr("TABLE_NAME").ToString.ToUpper

                    srLookupData = New StringReader(dLookupData.LookupData.ToString)
                    dsSync.ReadXml(srLookupData)
                    dsSync.WriteXml(DBUtil.GetXmlPath("XMLData\" & dr("TABLE_NAME").ToString.ToUpper))

                    srLookupData.Dispose()
                    dsSync.Dispose()

                    lstProgress.Items.Add(dr("TABLE_NAME").ToString.ToUpper & " copy - Success.")
                ElseIf Not dLookupData.SuccessInd Then
                    ' A failed table does not stop the loop. The remaining tables are still
                    ' downloaded, and each failure gets its own message box.
                    downloadFailed = True
                    lstProgress.Items.Add("Error: " & dr("TABLE_NAME").ToString.ToUpper & " copy.")
                    MsgBox("There was an error downloading " & dr("TABLE_NAME").ToString.ToUpper & " >> " & _
                           dLookupData.ErrorMsg & vbCrLf & _
                           "Please call RALTANOR support. ", MsgBoxStyle.Critical, "Download Error")
                End If

                System.Windows.Forms.Application.DoEvents()
            Next

        ElseIf syncInfo.SuccessInd = True Then
            lstProgress.Items.Add("No data downloaded.")
            lstProgress.Items.Add("All lookup tables are up to date.")
        ElseIf syncInfo.SuccessInd = False Then
            downloadFailed = True
            lblProgress.Text = "Error: Webservice call => " & syncInfo.ErrorMsg
            MsgBox("Error: " & syncInfo.ErrorMsg, MsgBoxStyle.Critical, "Webservice Call")
        End If

        ' The sync date is stamped only when the monitor call and every table download
        ' succeeded, so that a failed table is asked for again on the next sync.
        If downloadFailed Then Return
        Try
            syncInfo = handheldService.UpdateSyncDate(LoginValues.AgencyCode, strDeviceId, "LAST_LOOKUP_SYNC_DATE", LoginValues.LoginUserName, LoginValues.LoginPassword)
        Catch ex As Exception
            ' Without this assignment, an exception would leave syncInfo holding the earlier
            ' successful monitor result, and the check below would pass.
            syncInfo = New HandheldWebService.LookupInfo
        End Try
        If Not syncInfo.SuccessInd Then
            lstProgress.Items.Add("Error updating look up sync date.")
        Else
            Try
                ' After the server stamps the date, the device row is downloaded again so the
                ' local LAST_LOOKUP_SYNC_DATE holds the new value for the next sync. Writing the
                ' file also makes the device count as set up from now on.
                syncInfo = handheldService.DownloadTable(LoginValues.AgencyCode, strDeviceId, "HH_DEVICE_TB", _
                                    "ROW_ID", "DEVICE_CD", strDeviceId, "DEVICE_CD", LoginValues.LoginUserName, LoginValues.LoginPassword, LoginValues.HandheldUniqueDeviceID)
            Catch ex As Exception
                syncInfo = New HandheldWebService.LookupInfo
            End Try

            If syncInfo.SuccessInd AndAlso Not syncInfo.LookupData Is Nothing Then
                dsSync = New DataSet
                dsSync.DataSetName = "ds_HH_DEVICE_TB"

                srLookupData = New StringReader(syncInfo.LookupData.ToString)
                dsSync.ReadXml(srLookupData)
                dsSync.WriteXml(DBUtil.GetXmlPath("XMLData\HH_DEVICE_TB"))
                srLookupData.Dispose()
                dsSync.Dispose()
                lblProgress.Text = "SYNCH PROCESS FINISHED SUCCESFULLY!!!"
                LoginValues.ReloadUserDropdown = 1

                ' Reload the LoginUser Dropdown
                LoginValues.CallingFormName = "ReloadDropDowns"

                ' After a first-time setup the user is logged off: the user ID is reset, the login
                ' form is requested, and this form closes. A set-up device leaves the form open.
                If firstTimeSetup Then
                    MsgBox("Initial Setup successful!!! You will now be logged off.", MsgBoxStyle.Information, "Success!!!")
                    LoginValues.LoginUserID = 0
                    LoginValues.FormNameToShow = "Login"
                    Me.Close()
                End If
            End If
        End If

    End Sub

#End Region

    ''' <summary>
    ''' Copies the selected progress line into the label so the full text can be read there.
    ''' </summary>
    Private Sub lstProgress_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstProgress.SelectedIndexChanged
        If lstProgress.SelectedItem IsNot Nothing Then
            lblProgress.Text = lstProgress.SelectedItem.ToString()
        End If
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Closing hands control back by naming MainForm in the session. This menu item is disabled
    ''' while a sync runs.
    ''' </summary>
    Private Sub mnuItmClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItmClose.Click
        LoginValues.FormNameToShow = "MainForm"
        Me.Close()
    End Sub

End Class
