' Shows rows from an XML table picked by the shared session's GenericTableName in a list box:
' either permits that match the current plate, or general notes. The Activated handler rebuilds
' the list each time the form gains focus. Buttons and list selections write the next form name,
' and any chosen IDs and descriptions, into the same session singleton before closing, so
' navigation is decided by whatever reads FormNameToShow afterwards.
Imports System.IO
Imports System.Data

Public Class frmGenericViewer

    ''' <summary>
    ''' Session state shared with other forms; every handler here reads or writes it.
    ''' </summary>
    Dim GenericInfoValues As SessionVariables = SessionVariables.GetSingleton

    Private Sub GenericViewer_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ipKeyboard.Enabled = False
        ' Clearing first stops each reactivation from appending duplicate rows.
        lstBoxReview.Items.Clear()
        Dim sFilePath As String = DBUtil.GetXmlPath("XMLData\" & GenericInfoValues.GenericTableName)
        Dim DataSetForm As DataSet
        If Not (System.IO.File.Exists(sFilePath)) Then
            lblReviewHeader.Text = "Errror Occured."
            lstBoxReview.Items.Add("XML file not found.")
        Else
            DataSetForm = New DataSet
            DataSetForm.ReadXml(sFilePath)
            Dim dr As DataRow
            For Each dr In DataSetForm.Tables(0).Rows
                Select Case GenericInfoValues.GenericTableName
                    Case "HH_PLATES_WITH_PERMITS_TB"
                        ' Only rows whose agency, plate state and plate number equal the session
                        ' values are listed; Equals compares the boxed column value, so both its
                        ' type and its content must match.
                        If ((dr("AGENCY_CD")).Equals(GenericInfoValues.AgencyCode) And (dr("VEH_PLATE_STATE")).Equals(GenericInfoValues.PlateStateCode) And (dr.Item("VEH_PLATE_NBR")).Equals(GenericInfoValues.PlateNbr)) Then
                            ' Every display line of one permit carries the same CODE_ID, so
                            ' selecting any of them identifies that permit.
                            lstBoxReview.Items.Add(New GenericIDValueList(CInt(dr("CODE_ID")), "Permit Code: " & (dr("CODE_CD")).ToString))
                            lstBoxReview.Items.Add(New GenericIDValueList(CInt(dr("CODE_ID")), "Desc: " & (dr("CODE_DESC")).ToString))
                            ' The date line is omitted when start and end have identical text.
                            If Not (dr("START_DT")).ToString = (dr("END_DT")).ToString Then
                                lstBoxReview.Items.Add(New GenericIDValueList(CInt(dr("CODE_ID")), "Dates: " & CDate((dr("START_DT")).ToString).ToShortDateString & " - " & CDate((dr("END_DT")).ToString).ToShortDateString))
                            End If
                            lstBoxReview.Items.Add(New GenericIDValueList(CInt(dr("CODE_ID")), "Active: " & (dr("ACTIVE_IND")).ToString))
                            ' The separator is a plain string rather than a GenericIDValueList, so
                            ' the selection handler ignores it.
                            lstBoxReview.Items.Add("--------------------------------------------------------------")
                        End If
                    Case "GENERAL_NOTES"
                        ' General notes are not filtered; every row is listed.
                        lstBoxReview.Items.Add(New GenericIDValueList(CInt(dr("CODE_ID")), (dr("CODE_DESC")).ToString))
                End Select

            Next
        End If
        ' Start Over is offered only for the permit view.
        If Not GenericInfoValues.GenericTableName.Equals("HH_PLATES_WITH_PERMITS_TB") Then
            btnStartOver.Visible = False
        Else
            btnStartOver.Visible = True
        End If
    End Sub

    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click
        GenericInfoValues.FormNameToShow = GenericInfoValues.CallingFormName
        Me.Close()
    End Sub

    Private Sub btnContinue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnContinue.Click
        GenericInfoValues.FormNameToShow = GenericInfoValues.RedirectToFormName
        Me.Close()
    End Sub

    Private Sub btnStartOver_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStartOver.Click
        ' Citation data is cleared before returning to plate validation so the next plate starts
        ' fresh.
        DBUtil.ClearCitationInMemory(GenericInfoValues)
        GenericInfoValues.FormNameToShow = "ValidatePlate"
        Me.Close()
    End Sub

    Private Sub lstBoxReview_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstBoxReview.SelectedIndexChanged
        ' The error message and separator lines are plain strings, so the cast gives Nothing and
        ' selecting them does nothing.
        Dim PermitItem As GenericIDValueList = TryCast(lstBoxReview.SelectedItem, GenericIDValueList)
        If PermitItem Is Nothing Then Exit Sub
        Select Case True
            Case GenericInfoValues.GenericTableName.Equals("HH_PLATES_WITH_PERMITS_TB")
                ' Only the Permit Code and Desc lines navigate; Dates and Active lines can be
                ' selected without effect.
                If (PermitItem.ListText.StartsWith("Permit Code:")) Or (PermitItem.ListText.StartsWith("Desc:")) Then
                    GenericInfoValues.CallingFormName = "PlateInfoEntry"
                    GenericInfoValues.RedirectToFormName = "PlateInfoEntry"
                    GenericInfoValues.FormNameToShow = "PlateInfoEntry"

                    GenericInfoValues.PermitID = PermitItem.ListID
                    ' The description comes from the KNOWN_PERMIT table looked up by CODE_ID, not
                    ' from the permits table shown.
                    GenericInfoValues.PermitDesc = DBUtil.GetFieldValue(DBUtil.GetXmlPath("XMLData\KNOWN_PERMIT"), "CODE_ID", CType(PermitItem.ListID, String), "CODE_DESC")
                    Me.Close()
                End If
            Case GenericInfoValues.GenericTableName.Equals("GENERAL_NOTES")
                GenericInfoValues.LocationCommentsID = PermitItem.ListID
                GenericInfoValues.LocationCommentsCode = DBUtil.GetFieldValue(DBUtil.GetXmlPath("XMLData\GENERAL_NOTES"), "CODE_ID", CType(PermitItem.ListID, String), "CODE_DESC")
                GenericInfoValues.FormNameToShow = "LocationInfoEntry"
                ' Appends the selected note to earlier ones with a comma; when nothing was stored
                ' before, TrimStart drops the leading comma, so the result is just the note text.
                GenericInfoValues.LocationCommentsDesc = (GenericInfoValues.LocationCommentsDesc & "," & PermitItem.ListText).TrimStart(","c)
                Me.Close()
        End Select
    End Sub

End Class
