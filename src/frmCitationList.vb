' Lists the citation XML files in the XMLData folder beside the executable and lets the user act
' on one of them: edit, void or unvoid, print, or start a new citation. LoadCitations fills the
' list box with one block of rows per file. The selection handler stores the chosen citation's
' number and path in two form fields, and the menu handlers read those fields. Navigation happens
' only by setting form names on the shared SessionVariables singleton and then calling Me.Close.
' Voiding rebuilds a Citation from the file with its void flag flipped, saves it, and then reloads
' the list.
Imports System
Imports System.Drawing
Imports System.IO
Imports System.Windows.Forms
Imports Microsoft.WindowsCE.Forms

Public Class frmCitationList

    ''' <summary>
    ''' Shared session object obtained from SessionVariables.GetSingleton. The handlers write the
    ''' next form's name into it, and DBUtil loads into it or clears the citation held in memory.
    ''' </summary>
    Private CitationInfoValues As SessionVariables = SessionVariables.GetSingleton

    ' To store the selected citation Nbr (just the 7-digit portion).
    Dim sSelectedCitationNbr As String = ""
    ''' <summary>
    ''' Holds the file path of the selected citation, built by DBUtil.GetXmlPath. It is set and
    ''' cleared together with sSelectedCitationNbr, and an empty number is what every menu handler
    ''' treats as "nothing selected".
    ''' </summary>
    Dim sSelectedCitationPath As String = ""

    Private Const WS_HSCROLL As Integer = &H100000
    Private lWindowStyle, lResult As Long
    Private Const GWL_STYLE As Integer = 50

#Region "Form Event Handlers For CF Environment"

    ''' <summary>
    ''' Turns the input panel off and fills the list once when the form loads.
    ''' </summary>
    Private Sub CitationList_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ipKeyboard.Enabled = False
        LoadCitations()
    End Sub

#End Region

#Region "Program Functions"

    ''' <summary>
    ''' Rebuilds the list box from every TICKET_*.xml file. Each file adds a block of display rows
    ''' that share one ListID, followed by a dashed separator row, and the label shows how many
    ''' files were found.
    ''' </summary>
    Private Sub LoadCitations()

        Dim CurrentDirectory As String = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location)
        Dim XMLDirectory As String = CurrentDirectory & "\XMLData"
        Dim CitationFiles() As String
        Dim CurrentFile As String
        Dim searchPattern As String = "TICKET_*.xml"

        ' The list is cleared before it is refilled, so the reload after a void does not duplicate
        ' the blocks.
        Try
            lstCitations.Items.Clear()
        Catch ex As Exception
            ' Ignore any error. Might have been just due to the list being empty.
        End Try

        ' Directory.GetFiles returns full paths. The pattern keeps only file names that begin with
        ' TICKET_ and end in .xml.
        CitationFiles = Directory.GetFiles(XMLDirectory, searchPattern)
        lblMessage.Text = String.Format("Total citations in handheld: {0}.", CitationFiles.Length)
        Dim XMLCitationExists As Boolean
        Dim XMLCitationDataSet As DataSet
        Dim sCitationNum As String
        Dim ListID As Integer

        For Each CurrentFile In CitationFiles
            ' Strips a fixed install-folder prefix and "TICKET_" but leaves ".xml", so
            ' "...\XMLData\TICKET_1234567.xml" becomes "1234567.xml". The value is used only in
            ' the not-found row, and the prefix stays in place if the executable runs from another
            ' folder.
            sCitationNum = CurrentFile.Replace("\Program Files\RALTANOR Handheld\XMLData\", "").Replace("TICKET_", "")
            ' GetFiles has just returned this path, so the check can fail only if the file is
            ' removed in between.
            XMLCitationExists = File.Exists(CurrentFile)
            If XMLCitationExists = False Then
                lstCitations.Items.Add("Citation " & sCitationNum & " not found.")
            Else
                XMLCitationDataSet = New DataSet
                XMLCitationDataSet.ReadXml(CurrentFile)

                ' ListID joins the first two characters of the trimmed HH_CITATION_NBR with its
                ' last five. Mid(s, Len-4, 5) is the tail, so "1234567" gives "12"+"34567" =
                ' 1234567, and "9912345678" gives "99"+"45678" = 9945678. A number shorter than
                ' five characters makes Mid throw, and non-digits make the Integer conversion
                ' throw. Neither is caught, so one bad file stops the load.
                ListID = CType(Mid(XMLCitationDataSet.Tables(0).Rows(0).Item("HH_CITATION_NBR").ToString.Trim, 1, 2) & Mid(XMLCitationDataSet.Tables(0).Rows(0).Item("HH_CITATION_NBR").ToString.Trim, XMLCitationDataSet.Tables(0).Rows(0).Item("HH_CITATION_NBR").ToString.Trim.Length - 4, 5), Integer)


                ' Every row in the block carries the same ListID. The selection handler uses only
                ' the row text, and it recognises a citation by this "Citation #:" prefix.
                lstCitations.Items.Add(New GenericIDValueList(ListID, "Citation #: " & XMLCitationDataSet.Tables(0).Rows(0).Item("HH_CITATION_NBR").ToString))
                lstCitations.Items.Add(New GenericIDValueList(ListID, "Violation: " & XMLCitationDataSet.Tables(0).Rows(0).Item("VIOLATION_DESC").ToString))
                ' CDate parses the stored text with the device's date settings, and a value it
                ' cannot parse throws.
                lstCitations.Items.Add(New GenericIDValueList(ListID, "Date: " & CDate(XMLCitationDataSet.Tables(0).Rows(0).Item("CITATION_DT").ToString)))
                lstCitations.Items.Add(New GenericIDValueList(ListID, "Plate: " & XMLCitationDataSet.Tables(0).Rows(0).Item("VEH_STATE_CD").ToString & " " & XMLCitationDataSet.Tables(0).Rows(0).Item("VEH_PLATE_NBR").ToString & " " & XMLCitationDataSet.Tables(0).Rows(0).Item("VEH_PLATE_TYPE_CD").ToString))
                lstCitations.Items.Add(New GenericIDValueList(ListID, "M/M/S/C: " & XMLCitationDataSet.Tables(0).Rows(0).Item("VEH_MAKE_CD").ToString & " " & XMLCitationDataSet.Tables(0).Rows(0).Item("VEH_MODEL_CD").ToString & " " & XMLCitationDataSet.Tables(0).Rows(0).Item("VEH_STYLE_CD").ToString & " " & XMLCitationDataSet.Tables(0).Rows(0).Item("VEH_COLOR_CD").ToString))

                ' The Void row appears only when VOID_IND is exactly "Y", so a block has six or
                ' seven data rows.
                If XMLCitationDataSet.Tables(0).Rows(0).Item("VOID_IND").ToString.Equals("Y") Then
                    lstCitations.Items.Add(New GenericIDValueList(ListID, "Void: Yes - " & CDate(XMLCitationDataSet.Tables(0).Rows(0).Item("VOID_DT").ToString)))
                End If

                lstCitations.Items.Add(New GenericIDValueList(ListID, "By: " & XMLCitationDataSet.Tables(0).Rows(0).Item("USER_FULL_NAME").ToString))
                ' The separator is a plain string, not a GenericIDValueList, which is why the
                ' selection handler screens it out before casting.
                lstCitations.Items.Add("--------------------------------------------------------------")
                ' Drops the reference so the next file is read into a fresh DataSet rather than
                ' merged into this one.
                XMLCitationDataSet = Nothing
            End If
        Next

    End Sub

    ''' <summary>
    ''' Only the "Citation #:" row of a block selects a citation. Clicking any other row of the
    ''' block clears both fields, so the menu actions then report that nothing is selected.
    ''' </summary>
    Private Sub lstCitations_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstCitations.SelectedIndexChanged
        ' Separator rows are plain strings, not GenericIDValueList, so they must be skipped before
        ' the cast below, as must the change to no selection while the list is cleared.
        If lstCitations.SelectedItem Is Nothing OrElse lstCitations.SelectedItem.ToString.StartsWith("-----") Then
            Exit Sub
        End If

        Dim tempItem As GenericIDValueList = lstCitations.SelectedItem

        If tempItem.ListText.StartsWith("Citation #:") = False Then
            sSelectedCitationNbr = ""
            sSelectedCitationPath = ""
        Else
            ' Removes the prefix and spaces, so "Citation #: 1234567" gives "1234567". This is the
            ' full stored number, whatever its length.
            sSelectedCitationNbr = tempItem.ListText.Replace("Citation #:", "").Trim
            ' Passes the relative name "XMLData\TICKET_<number>" to DBUtil.GetXmlPath. The
            ' resulting path is reused by Edit and by SaveCitation.
            sSelectedCitationPath = DBUtil.GetXmlPath("XMLData\TICKET_" & sSelectedCitationNbr)

            ' Read the selected citation and set the menu item text to 'Void' or 'Unvoid' as applicable.
            Dim XMLCitationDataSet As DataSet
            XMLCitationDataSet = New DataSet
            XMLCitationDataSet.ReadXml(sSelectedCitationPath)

            ' The menu caption follows the file's current state, so choosing the item toggles the
            ' flag: "Y" shows Unvoid and anything else shows Void.
            If XMLCitationDataSet.Tables(0).Rows(0).Item("VOID_IND").ToString.Equals("Y") Then
                mnuItmDelete.Text = "Unvoid"
            Else
                mnuItmDelete.Text = "Void"
            End If
            XMLCitationDataSet = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Reads the selected file, copies each stored column into a new Citation, flips its void state
    ''' and saves it through Citation.SaveCitation. It returns "" on success or a message otherwise.
    ''' A missing column, a failed date or integer conversion, or an unreadable file is caught and
    ''' returned as text instead of being thrown.
    ''' </summary>
    Private Function SaveCitation() As String
        ' ------------------------------------------------------------------------------
        ' Code to handle void citations.
        ' ------------------------------------------------------------------------------

        ' Field data
        Dim currCitation As Citation = New Citation()
        Dim XMLCitationDataSet As DataSet
        XMLCitationDataSet = New DataSet
        Try
            XMLCitationDataSet.ReadXml(sSelectedCitationPath)

            currCitation.AGENCY_CD = XMLCitationDataSet.Tables(0).Rows(0).Item("AGENCY_CD").ToString
            currCitation.HH_CITATION_NBR = XMLCitationDataSet.Tables(0).Rows(0).Item("HH_CITATION_NBR").ToString
            currCitation.CITATION_DT = CDate(XMLCitationDataSet.Tables(0).Rows(0).Item("CITATION_DT").ToString)
            currCitation.CITATION_DT_STR = XMLCitationDataSet.Tables(0).Rows(0).Item("CITATION_DT_STR").ToString
            currCitation.COURT_ID = CType(XMLCitationDataSet.Tables(0).Rows(0).Item("COURT_ID").ToString, Integer)
            currCitation.USER_ID = CType(XMLCitationDataSet.Tables(0).Rows(0).Item("USER_ID").ToString, Integer)
            currCitation.USERNAME = XMLCitationDataSet.Tables(0).Rows(0).Item("USERNAME").ToString
            currCitation.USER_FULL_NAME = XMLCitationDataSet.Tables(0).Rows(0).Item("USER_FULL_NAME").ToString
            currCitation.VIOLATION_ID = CType(XMLCitationDataSet.Tables(0).Rows(0).Item("VIOLATION_ID").ToString, Integer)
            currCitation.VIOLATION_DESC = XMLCitationDataSet.Tables(0).Rows(0).Item("VIOLATION_DESC").ToString
            currCitation.VIOLATION_FEE = CType(XMLCitationDataSet.Tables(0).Rows(0).Item("VIOLATION_FEE").ToString, Integer)

            currCitation.LOCATION_ID = CType(XMLCitationDataSet.Tables(0).Rows(0).Item("LOCATION_ID").ToString, Integer)
            currCitation.LOCATION_CD = XMLCitationDataSet.Tables(0).Rows(0).Item("LOCATION_CD").ToString
            currCitation.LOCATION_DESC = XMLCitationDataSet.Tables(0).Rows(0).Item("LOCATION_DESC").ToString

            currCitation.LOCATION_COMMENTS_ID = CType(XMLCitationDataSet.Tables(0).Rows(0).Item("LOCATION_COMMENTS_ID").ToString, Integer)
            currCitation.LOCATION_COMMENTS_CD = XMLCitationDataSet.Tables(0).Rows(0).Item("LOCATION_COMMENTS_CD").ToString
            currCitation.LOCATION_COMMENTS_DESC = XMLCitationDataSet.Tables(0).Rows(0).Item("LOCATION_COMMENTS_DESC").ToString

            currCitation.METER_NBR = XMLCitationDataSet.Tables(0).Rows(0).Item("METER_NBR").ToString
            currCitation.CHALK_DT = CDate(XMLCitationDataSet.Tables(0).Rows(0).Item("CHALK_DT").ToString)

            currCitation.VEH_PLATE_NBR = XMLCitationDataSet.Tables(0).Rows(0).Item("VEH_PLATE_NBR").ToString
            currCitation.VEH_STATE_ID = CType(XMLCitationDataSet.Tables(0).Rows(0).Item("VEH_STATE_ID").ToString, Integer)
            currCitation.VEH_STATE_CD = XMLCitationDataSet.Tables(0).Rows(0).Item("VEH_STATE_CD").ToString
            currCitation.VEH_STATE_DESC = XMLCitationDataSet.Tables(0).Rows(0).Item("VEH_STATE_DESC").ToString
            currCitation.VEH_VIN_NBR = XMLCitationDataSet.Tables(0).Rows(0).Item("VEH_VIN_NBR").ToString
            currCitation.VEH_PLATE_TYPE_ID = CType(XMLCitationDataSet.Tables(0).Rows(0).Item("VEH_PLATE_TYPE_ID").ToString, Integer)
            currCitation.VEH_PLATE_TYPE_CD = XMLCitationDataSet.Tables(0).Rows(0).Item("VEH_PLATE_TYPE_CD").ToString
            currCitation.VEH_PLATE_TYPE_DESC = XMLCitationDataSet.Tables(0).Rows(0).Item("VEH_PLATE_TYPE_DESC").ToString

            currCitation.VEH_PLATE_EXP_MONTH = XMLCitationDataSet.Tables(0).Rows(0).Item("VEH_PLATE_EXP_MONTH").ToString
            currCitation.VEH_PLATE_EXP_YEAR = XMLCitationDataSet.Tables(0).Rows(0).Item("VEH_PLATE_EXP_YEAR").ToString

            currCitation.VEH_MAKE_ID = CType(XMLCitationDataSet.Tables(0).Rows(0).Item("VEH_MAKE_ID").ToString, Integer)
            currCitation.VEH_MAKE_CD = XMLCitationDataSet.Tables(0).Rows(0).Item("VEH_MAKE_CD").ToString
            currCitation.VEH_MAKE_DESC = XMLCitationDataSet.Tables(0).Rows(0).Item("VEH_MAKE_DESC").ToString
            currCitation.VEH_MODEL_ID = CType(XMLCitationDataSet.Tables(0).Rows(0).Item("VEH_MODEL_ID").ToString, Integer)
            currCitation.VEH_MODEL_CD = XMLCitationDataSet.Tables(0).Rows(0).Item("VEH_MODEL_CD").ToString
            currCitation.VEH_MODEL_DESC = XMLCitationDataSet.Tables(0).Rows(0).Item("VEH_MODEL_DESC").ToString
            currCitation.VEH_STYLE_ID = CType(XMLCitationDataSet.Tables(0).Rows(0).Item("VEH_STYLE_ID").ToString, Integer)
            currCitation.VEH_STYLE_CD = XMLCitationDataSet.Tables(0).Rows(0).Item("VEH_STYLE_CD").ToString
            currCitation.VEH_STYLE_DESC = XMLCitationDataSet.Tables(0).Rows(0).Item("VEH_STYLE_DESC").ToString
            currCitation.VEH_COLOR_ID = CType(XMLCitationDataSet.Tables(0).Rows(0).Item("VEH_COLOR_ID").ToString, Integer)
            currCitation.VEH_COLOR_CD = XMLCitationDataSet.Tables(0).Rows(0).Item("VEH_COLOR_CD").ToString
            currCitation.VEH_COLOR_DESC = XMLCitationDataSet.Tables(0).Rows(0).Item("VEH_COLOR_DESC").ToString

            ' "N" becomes "Y" and is stamped with the current time. Any other value, including "Y"
            ' or an empty string, becomes "N" with VOID_DT reset to 1/1/1900.
            If XMLCitationDataSet.Tables(0).Rows(0).Item("VOID_IND").ToString.Equals("N") Then
                currCitation.VOID_IND = "Y"
                currCitation.VOID_DT = Now
            Else
                currCitation.VOID_IND = "N"
                currCitation.VOID_DT = "1/1/1900"
            End If
            currCitation.ADDITIONAL_COMMENTS_TXT = XMLCitationDataSet.Tables(0).Rows(0).Item("ADDITIONAL_COMMENTS_TXT").ToString

            currCitation.DEVICE_ID = CType(XMLCitationDataSet.Tables(0).Rows(0).Item("DEVICE_ID").ToString, Integer)
            currCitation.CREATED_BY = CType(XMLCitationDataSet.Tables(0).Rows(0).Item("CREATED_BY").ToString, Integer)
            currCitation.CREATED_DT = CDate(XMLCitationDataSet.Tables(0).Rows(0).Item("CREATED_DT").ToString)
            currCitation.UPDATED_BY = CType(XMLCitationDataSet.Tables(0).Rows(0).Item("UPDATED_BY").ToString, Integer)
            currCitation.UPDATED_DT = CDate(XMLCitationDataSet.Tables(0).Rows(0).Item("UPDATED_DT").ToString)

            ' Save Code
            If Citation.SaveCitation(currCitation) = True Then
                ' An empty string is the success signal; the caller tests the trimmed length of
                ' the result.
                Return ""
            Else
                Return "Error saving citation."
            End If

        Catch ex As Exception
            ' The returned message starts with "Error :", and the caller adds its own "Error: "
            ' prefix in front of it.
            Return "Error :" & ex.Message
        Finally
            ' Finally also runs after the Return statements above, so the reference is released on
            ' every path.
            XMLCitationDataSet = Nothing
        End Try

    End Function

#End Region

#Region "Context Menu Handlers"

    ''' <summary>
    ''' Edit requires a selected citation whose file still exists. It loads the citation into the
    ''' session object and hands over to CitationReview only when the logged-in user wrote it.
    ''' </summary>
    Private Sub mnuItmEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItmEdit.Click

        If sSelectedCitationNbr.Equals("") Then
            MsgBox("No citation selected. Please select a citation by clikcing the Citation # line on the list and try again.", MsgBoxStyle.Information, "Select a citation")
            Exit Sub
        End If

        ' The file can disappear between selection and this click, so it is checked again here.
        If File.Exists(sSelectedCitationPath) = False Then
            MsgBox("File not found: " & sSelectedCitationNbr, MsgBoxStyle.Critical, "Error")
            Exit Sub
        End If

        ' Load the citation. 
        Dim sResult As String = ""
        ' DBUtil reports failure through a result string that starts with "Error", not through an
        ' exception.
        sResult = DBUtil.LoadCitationInMemory(CitationInfoValues, sSelectedCitationNbr)

        If sResult.StartsWith("Error") Then
            MsgBox("Error loading citation. - " & sResult, MsgBoxStyle.Critical, "Error")
            Exit Sub
        End If

        ' The owner check runs only after the load call, on the citation's user ID compared with
        ' the logged-in user. Only the author gets through to editing; a refused citation is
        ' cleared from memory so the next new citation starts blank.
        If CitationInfoValues.CitationUserID <> CitationInfoValues.LoginUserID Then
            MsgBox("Citation: " & sSelectedCitationNbr & " was written by a different user.", MsgBoxStyle.Exclamation, "Cannot Update")
            DBUtil.ClearCitationInMemory(CitationInfoValues)
            Exit Sub
        End If

        ' Closing the form with FormNameToShow set is how control passes to the review screen.
        CitationInfoValues.FormNameToShow = "CitationReview"

        Me.Close()
    End Sub

    ''' <summary>
    ''' Asks for confirmation, then runs SaveCitation, which toggles the void flag in either
    ''' direction according to the file's current VOID_IND.
    ''' </summary>
    Private Sub mnuItmDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItmDelete.Click
        If sSelectedCitationNbr.Equals("") Then
            MsgBox("No citation selected. Please select a citation and try again.", MsgBoxStyle.Information, "Select a citation")
            Exit Sub
        End If

        Dim MyMsg As MsgBoxResult
        MyMsg = MsgBox("Are you sure you want to void this citation " & sSelectedCitationNbr & "?", MsgBoxStyle.YesNo, "Void Citation?")
        If MyMsg <> MsgBoxResult.Yes Then Exit Sub

        Dim voidResult As String = SaveCitation()

        ' After a successful save the list is rebuilt. Clearing the list raises the selection
        ' event with no item, which exits early, so the selected number and path keep their
        ' values.
        If voidResult.Trim.Length = 0 Then
            MsgBox("Citation " & sSelectedCitationNbr & " voided.", MsgBoxStyle.Information, "Citation Voided")
            LoadCitations()
        Else
            MsgBox("Error: " & voidResult, MsgBoxStyle.Critical, "Error Saving Citation")
        End If

    End Sub

    ''' <summary>
    ''' Print loads the selected citation into the session object, records this form as both caller
    ''' and redirect target, and then closes so the PrintCitation form is shown next.
    ''' </summary>
    Private Sub mnuItmPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItmPrint.Click
        If sSelectedCitationNbr.Equals("") Then
            MsgBox("No citation selected. Please select a citation and try again.", MsgBoxStyle.Information, "Select a citation")
            Exit Sub
        End If

        Dim sResult As String = ""
        sResult = DBUtil.LoadCitationInMemory(CitationInfoValues, sSelectedCitationNbr)

        If sResult.StartsWith("Error") Then
            MsgBox("Error loading citation. - " & sResult, MsgBoxStyle.Critical, "Error")
            Exit Sub
        End If

        CitationInfoValues.CallingFormName = "CitationList"
        CitationInfoValues.RedirectToFormName = "CitationList"
        CitationInfoValues.FormNameToShow = "PrintCitation"
        Me.Close()
    End Sub

    ''' <summary>
    ''' Hands control back to MainForm, recording this form as caller and redirect target.
    ''' </summary>
    Private Sub mnuItmClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItmClose.Click
        CitationInfoValues.CallingFormName = "CitationList"
        CitationInfoValues.RedirectToFormName = "CitationList"
        CitationInfoValues.FormNameToShow = "MainForm"
        Me.Close()
    End Sub


#End Region

    ''' <summary>
    ''' New citation. When the session still holds a citation number, the user must confirm before
    ''' it is cleared from memory. Both branches then go on to ValidatePlate, while declining leaves
    ''' the form open and unchanged.
    ''' </summary>
    Private Sub mnuItmNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItmNew.Click
        If CitationInfoValues.CurrentCitationNbr.Trim.Length > 0 Then
            Dim MyMsg As MsgBoxResult
            MyMsg = MsgBox("You have an active citation that has not been saved and printed. " & vbCrLf & "Are you sure you want to clear this citation and start a blank one?", MsgBoxStyle.YesNo, "New Citation?")
            If MyMsg <> MsgBoxResult.Yes Then Exit Sub
            ' Clear the citation in memory.
            DBUtil.ClearCitationInMemory(CitationInfoValues)
            CitationInfoValues.FormNameToShow = "ValidatePlate"
            Me.Close()
        Else
            CitationInfoValues.FormNameToShow = "ValidatePlate"
            Me.Close()
        End If

    End Sub
End Class
