' Shared helpers for an app whose data lives in XML files in a folder under the executable.
' Constants name the screens and the data files, and GetXmlPath turns a data-file constant into a
' full path under the assembly's folder. The lookup and dropdown helpers load a whole file into a
' DataSet and work on its first table. LoadCitationInMemory streams one citation file into a
' SessionVariables object, and ClearCitationInMemory blanks that object. GenerateCitationNbr reads
' the device file through a DataSet, bumps its ticket counter and writes it back through
' Device.SaveDevice before building the number. Most helpers report failure through their returned
' string rather than by throwing.
Imports System
Imports System.Data
Imports System.IO
Imports System.Xml

Public Class DBUtil

    ''' <summary>
    ''' String keys for the app's screens; nothing in this class reads them.
    ''' </summary>
    Public Const SCREEN_LOGIN As String = "Login"
    Public Const SCREEN_MAIN_FORM As String = "MainForm"
    Public Const SCREEN_MAIN_VIEW As String = "MainView"
    Public Const SCREEN_VALIDATE_PLATE As String = "ValidatePlate"
    Public Const SCREEN_PLATE_INFO As String = "PlateInfoEntry"
    Public Const SCREEN_VEHICLE_INFO As String = "VehicleInfoEntry"
    Public Const SCREEN_VIOLATION_INFO As String = "ViolationInfoEntry"
    Public Const SCREEN_LOCATION_INFO As String = "LocationInfoEntry"
    Public Const SCREEN_TICKET_REVIEW As String = "CitationReview"
    Public Const SCREEN_GENERIC_VIEWER As String = "GenericViewer"
    Public Const SCREEN_PRINT_TICKET As String = "PrintCitation"
    Public Const SCREEN_TICKET_LIST As String = "CitationList"
    Public Const SCREEN_SYNC_TICKETS As String = "SyncCitations"
    Public Const SCREEN_USER_PREF As String = "UserPref"
    Public Const SCREEN_ABOUT As String = "About"

    ''' <summary>
    ''' Data-file names relative to the application folder and without an extension; pass them to
    ''' GetXmlPath, which prefixes the folder and appends .xml.
    ''' </summary>
    Public Const XML_HH_AGENCY_TB As String = "XMLData\HH_AGENCY_TB"
    Public Const XML_HH_AGENCIES_TB As String = "XMLData\HH_AGENCIES_TB"
    Public Const XML_HH_DEVICE_TB As String = "XMLData\HH_DEVICE_TB"
    Public Const XML_HH_SETUP_USER_TB As String = "XMLData\HH_SETUP_USER_TB"
    Public Const XML_HH_USER_TB As String = "XMLData\HH_USER_TB"
    Public Const XML_HH_PLATES_WITH_PERMITS_TB As String = "XMLData\HH_PLATES_WITH_PERMITS_TB"
    Public Const XML_HH_VIOLATION_TB As String = "XMLData\HH_VIOLATION_TB"

    Public Const XML_LU_STATE_CODE As String = "XMLData\STATE_CODE"
    Public Const XML_LU_PLATE_TYPE As String = "XMLData\PLATE_TYPE"
    Public Const XML_LU_VEHICLE_MAKE As String = "XMLData\VEHICLE_MAKE"
    Public Const XML_LU_VEHICLE_STYLE As String = "XMLData\VEHICLE_STYLE"
    ''' <summary>
    ''' This constant and XML_USER_PREF end in an underscore, the same form as the TICKET_ prefix
    ''' that LoadCitationInMemory completes with a citation number before calling GetXmlPath.
    ''' </summary>
    Public Const XML_LU_VEHICLE_MODEL As String = "XMLData\VEHICLE_MODEL_"
    Public Const XML_LU_COLOR_CODE As String = "XMLData\COLOR_CODE"
    Public Const XML_LU_PARKING_LOCATION As String = "XMLData\PARKING_LOCATION"
    Public Const XML_LU_GENERAL_NOTES As String = "XMLData\GENERAL_NOTES"
    Public Const XML_LU_ZEBRA_PRINTER As String = "XMLData\ZEBRA_PRINTER"

    Public Const XML_USER_PREF As String = "XMLData\USER_PREF_"


#Region "   XML Helper Functions"

    ''' <summary>
    ''' Scans the rows under the root for one whose child of the filter name holds the value. The
    ''' match ignores case, and only the filter value is trimmed. Returns the upper-cased text of
    ''' that row's named child element, or "" on no match or any error.
    ''' </summary>
    Public Shared Function GetFieldValueOld(ByVal sXmlPath As String _
                        , ByVal sColumnFilterName As String _
                        , ByVal sColumnFilterValue As String _
                        , ByVal sColumnNameToGet As String) As String

        Dim doc As New XmlDocument
        Dim node As XmlNode
        Dim NodeList As XmlNodeList

        Try
            'load the xml data

            doc.Load(sXmlPath)

            'get the child nodes of XmlDocument.DocumentElement
            NodeList = doc.DocumentElement.ChildNodes

            ' Each child of the root is treated as one row; the first row whose filter child
            ' matches wins, and any later match is ignored.
            For Each node In NodeList
                ' Item returns the first child element of that name, or Nothing, so rows lacking
                ' the filter column are skipped instead of throwing.
                If node.Item(sColumnFilterName) IsNot Nothing AndAlso node.Item(sColumnFilterName).InnerText.ToUpper = sColumnFilterValue.Trim.ToUpper Then
                    ' A matching row without the requested child throws here, and the Catch turns
                    ' that into an empty string.
                    Return node.Item(sColumnNameToGet).InnerText.ToUpper
                End If
            Next

        Catch ex As Exception
            Return ""
        End Try

        Return ""
    End Function

    ''' <summary>
    ''' Finds one row of the file's first table by key and returns the named column upper-cased, or
    ''' an empty string if nothing matches or anything fails. Filter names and values are
    ''' "~"-separated lists paired by position, so a composite key works: names "AGENCY_CD~CODE_ID"
    ''' with values "A1~5" make a two-column key and look up ("A1", "5"). sXmlPath must already be a
    ''' full path, because this method does not call GetXmlPath, and unlike GetFieldValueOld the
    ''' value is not trimmed.
    ''' </summary>
    Public Shared Function GetFieldValue(ByVal sXmlPath As String _
                          , ByVal sColumnFilterName As String _
                          , ByVal sColumnFilterValue As String _
                          , ByVal sColumnNameToGet As String) As String

        Try
            Dim sFilterNames() As String = sColumnFilterName.Split("~"c)
            Dim sFilterValues() As String = sColumnFilterValue.Split("~"c)

            Dim ds As DataSet
            Dim drResults As DataRow
            ds = New DataSet
            ds.ReadXml(sXmlPath)

            ' One column and one value per filter name; a value list shorter than the name list
            ' throws on the index and yields an empty string, while extra values are ignored.
            Dim col(sFilterNames.Length - 1) As DataColumn
            Dim vals(sFilterNames.Length - 1) As Object

            For i As Integer = 0 To sFilterNames.Length - 1
                ' A name not found in the table gives Nothing here, and setting the key with it
                ' then fails, so an unknown column also ends in an empty string.
                col(i) = ds.Tables(0).Columns(sFilterNames(i))
                vals(i) = sFilterValues(i)
            Next

            ' Making these columns the primary key builds the index that Find needs; if the key
            ' columns hold duplicate values the key cannot be set, it throws, and the method
            ' returns an empty string.
            ds.Tables(0).PrimaryKey = col
            ' Find matches the values in key order, following the table's case-sensitivity
            ' setting; a miss returns Nothing and falls through to the final empty-string return.
            drResults = ds.Tables(0).Rows.Find(vals)

            If Not drResults Is Nothing Then
                Return drResults(sColumnNameToGet).ToString.ToUpper
            End If
        Catch ex As Exception
            Return ""
        End Try

        Return ""

    End Function

    ''' <summary>
    ''' Unlike the other helpers this neither resolves the path through GetXmlPath nor catches
    ''' errors, so a missing or malformed file throws to the caller.
    ''' </summary>
    Public Shared Function ReadXmlToDataset(ByVal sXmlPath As String) As DataSet
        Dim ds As New DataSet
        ds.ReadXml(sXmlPath)
        Return ds

    End Function

    ''' <summary>
    ''' Anchors the path to the folder of the running assembly, joining with a backslash and adding
    ''' .xml; for example "XMLData\STATE_CODE" becomes &lt;assembly
    ''' folder&gt;\XMLData\STATE_CODE.xml.
    ''' </summary>
    Public Shared Function GetXmlPath(ByVal sXmlFileName As String) As String
        Dim appPath As String = System.IO.Path.GetDirectoryName( _
        System.Reflection.Assembly.GetExecutingAssembly().Location)

        Return appPath & "\" & sXmlFileName & ".xml"
    End Function

    ''' <summary>
    ''' Binds the combo box to the first table of a data file, given by its constant because the
    ''' path is resolved here, with the named columns as value and display. Only a missing file
    ''' produces a message; success and any exception both return an empty string.
    ''' </summary>
    Public Shared Function BindDropdown(ByVal sXMLPath As String, ByRef cbo As System.Windows.Forms.ComboBox, ByVal sValueMbr As String, ByVal sDisplayMbr As String) As String

        Try
            sXMLPath = GetXmlPath(sXMLPath)
            If Not File.Exists(sXMLPath) Then
                Return sXMLPath & " not found."
            End If

            Dim ds As New DataSet()
            ds.ReadXml(sXMLPath)
            cbo.ValueMember = sValueMbr
            cbo.DisplayMember = sDisplayMbr
            cbo.DataSource = ds.Tables(0)
            ' Assigning a DataSource selects the first item, so this clears that selection and the
            ' box starts with nothing chosen.
            cbo.SelectedIndex = -1

            Return ""

        Catch ex As Exception
            Return ""
        Finally


        End Try
    End Function

    ''' <summary>
    ''' Fills the combo box with the rows of a data file whose PARENT_CODE_ID equals the given id,
    ''' sorted by CODE_CD, for a list that depends on a parent choice. Items are added as plain
    ''' strings, not bound rows, so reading the selection gives back the combined text.
    ''' </summary>
    Public Shared Function BindChildDropdown(ByVal sXMLPath As String, ByRef cbo As System.Windows.Forms.ComboBox, ByVal sValueMbr As String, ByVal sDisplayMbr As String, _
                ByVal iParentID As Integer) As String

        Try
            sXMLPath = GetXmlPath(sXMLPath)
            If Not File.Exists(sXMLPath) Then
                Return sXMLPath & " not found."
            End If

            Dim ds As New DataSet()
            ds.ReadXml(sXMLPath)

            Dim drResult() As DataRow = Nothing
            Dim dr As DataRow

            ' Get the Dependent Dropdown table
            drResult = ds.Tables(0).Select("PARENT_CODE_ID = " + iParentID.ToString(), _
                                            "CODE_CD ASC")

            ' Fill DropDown List with Entire Data 
            cbo.Items.Clear()

            ' Because the list was cleared just above, choosing a new parent replaces the previous
            ' items rather than adding to them, and a parent with no children leaves the box
            ' empty.
            For Each dr In drResult
                ' Each item is CODE_CD, a hyphen, then CODE_DESC; for example, code "03" with
                ' description "Sedan" shows as "03-Sedan".
                cbo.Items.Add(dr("CODE_CD").ToString + "-" + dr("CODE_DESC").ToString)
            Next

            cbo.SelectedIndex = -1

            Return ""

        Catch ex As Exception
            Return ""
        Finally


        End Try
    End Function

    ''' <summary>
    ''' Reserves the next number from the device file's counter and returns the two-digit year,
    ''' agency code, trimmed device code and the counter padded to five digits. The counter is
    ''' written back before the number is built, so each successful call advances it whether or not
    ''' the caller uses the result. Failures return "***Error***", with the exception message
    ''' appended when one was thrown.
    ''' </summary>
    Public Shared Function GenerateCitationNbr() As String
        ' This object is built fresh, and SaveDevice rewrites the whole file from it, so every
        ' field of the device row is copied below.
        Dim oDevice As New Device
        Try
            Dim sXMLPath As String = XML_HH_DEVICE_TB
            sXMLPath = GetXmlPath(sXMLPath)
            If Not File.Exists(sXMLPath) Then
                Return "***Error***"
            End If

            Dim ds As New DataSet()
            ds.ReadXml(sXMLPath)

            ' Only the first row is used; an empty table, a missing column or a null value makes
            ' one of these reads or conversions throw, which ends in the error string.
            oDevice.AGENCY_CD = CStr(ds.Tables(0).Rows(0)("AGENCY_CD"))
            oDevice.DEVICE_ID = CInt(ds.Tables(0).Rows(0)("DEVICE_ID"))
            oDevice.DEVICE_CD = CStr(ds.Tables(0).Rows(0)("DEVICE_CD"))
            oDevice.DEVICE_DESC = CStr(ds.Tables(0).Rows(0)("DEVICE_DESC"))
            oDevice.USER_ID = CInt(ds.Tables(0).Rows(0)("USER_ID"))
            oDevice.ACTIVE_IND = CStr(ds.Tables(0).Rows(0)("ACTIVE_IND"))
            oDevice.LAST_TICKET_SYNC_DATE = CDate(ds.Tables(0).Rows(0)("LAST_TICKET_SYNC_DATE"))
            oDevice.LAST_LOOKUP_SYNC_DATE = CDate(ds.Tables(0).Rows(0)("LAST_LOOKUP_SYNC_DATE"))
            oDevice.HH_UNIQUE_DEVICE_ID = CStr(ds.Tables(0).Rows(0)("HH_UNIQUE_DEVICE_ID"))
            oDevice.CREATED_BY = CInt(ds.Tables(0).Rows(0)("CREATED_BY"))
            oDevice.CREATED_DT = CDate(ds.Tables(0).Rows(0)("CREATED_DT"))
            oDevice.UPDATED_BY = CInt(ds.Tables(0).Rows(0)("UPDATED_BY"))
            oDevice.UPDATED_DT = CDate(ds.Tables(0).Rows(0)("UPDATED_DT"))
            Dim iLastTicketNbrSync As Integer = CInt(ds.Tables(0).Rows(0)("LAST_TICKET_NBR_SYNC"))

            ' For example, a stored counter of 41 is saved as 42, and 42 is the value embedded in
            ' the number.
            oDevice.LAST_TICKET_NBR_SYNC = iLastTicketNbrSync + 1
            If Device.SaveDevice(oDevice) Then
                ' With agency "AB" and device code "D7 " this gives YY + "AB" + "D7" + "00042",
                ' where YY is the last two digits of the current year; PadLeft never truncates, so
                ' counters past 99999 make a longer number.
                Return Now.Year.ToString.Substring(2, 2) + oDevice.AGENCY_CD + oDevice.DEVICE_CD.Trim + oDevice.LAST_TICKET_NBR_SYNC.ToString.PadLeft(5, "0"c)
            Else
                Return "***Error***"
            End If

        Catch ex As Exception
            Return "***Error***" + ex.Message
        Finally


        End Try
    End Function

    ''' <summary>
    ''' Resets the citation fields of the session object to blanks, zeros and the 1/1/1900 date.
    ''' Fields that LoadCitationInMemory fills but this does not list, such as AgencyCode,
    ''' LocationCode, PlateStateDesc and ViolationFeeDesc, keep their values. ByRef lets the reset
    ''' reach the caller's variable even if SessionVariables is a structure.
    ''' </summary>
    Public Shared Sub ClearCitationInMemory(ByRef CitationInfo As SessionVariables)
        With CitationInfo
            .PlateNbr = ""
            .CitationUserID = 0
            ' The day and month are both 1, so the text parses to the same date whatever day/month
            ' order the current culture uses.
            .CitationDate = CDate("1/1/1900")

            .PlateStateID = 0
            .PlateStateCode = ""

            .PlateTypeID = 0
            .PlateTypeCode = ""
            .PlateTypeDesc = ""

            .ExpDateMonth = ""
            .ExpDateYear = ""

            .VehMakeID = 0
            .VehMakeCode = ""
            .VehMakeDesc = ""

            .VehModelID = 0
            .VehModelCode = ""
            .VehModelDesc = ""

            .VehStyleID = 0
            .VehStyleCode = ""
            .VehStyleDesc = ""

            .VehColorID = 0
            .VehColorCode = ""
            .VehColorDesc = ""

            .ViolationID = 0
            .ViolationDesc = ""
            .ViolationFee = 0

            .LocationID = 0
            .LocationDesc = ""
            .LocationMeterNbr = ""

            .LocationCommentsDesc = ""
            .PrivateCommentsDesc = ""
            .PublicCommentsDesc = ""

            .PermitID = 0
            .PermitDesc = ""

            .CurrentCitationNbr = ""
        End With

    End Sub
    ''' <summary>
    ''' Copies the fields of the citation file XMLData\TICKET_&lt;number&gt; into the session object
    ''' and returns "Success", or "Error: " followed by the exception message. The elements are read
    ''' strictly in the order below, because each ReadElementString requires the current element to
    ''' carry the given name; a missing, renamed or reordered element throws and leaves the object
    ''' partly filled.
    ''' </summary>
    Public Shared Function LoadCitationInMemory(ByRef CitationInfo As SessionVariables, ByVal sCitationNbr As String) As String

        Dim xmlr As XmlTextReader = Nothing
        Try
            Dim path As String = GetXmlPath("XMLData\TICKET_" + sCitationNbr)
            ' The path comes from GetXmlPath, so citation number 123 opens <assembly
            ' folder>\XMLData\TICKET_123.xml.
            xmlr = New XmlTextReader(path)
            xmlr.WhitespaceHandling = WhitespaceHandling.None

            xmlr.Read()   ' Can skip this line if you don't want to test for the XML header.
            ' These two reads expect the file to start with an XML declaration, so the second
            ' lands on the root and the loop's first read reaches the root's first child.
            xmlr.Read()

            ' Start looping through the children of the root node.
            Do While (xmlr.Read())
                ' Nodes before AGENCY_CD are skipped one read at a time; reaching it starts the
                ' fixed sequence of reads below.
                If xmlr.Name.Equals("AGENCY_CD") Then
                    With CitationInfo
                        .AgencyCode = xmlr.ReadElementString("AGENCY_CD")
                        .CurrentCitationNbr = xmlr.ReadElementString("HH_CITATION_NBR")

                        ' CDate parses the text with the current culture, so the stored date must
                        ' be in a form that culture accepts.
                        .CitationDate = CDate(xmlr.ReadElementString("CITATION_DT"))
                        ' Elements the session has no field for still have to be read, because
                        ' each read moves the reader past its element.
                        xmlr.ReadElementString("CITATION_DT_STR")
                        xmlr.ReadElementString("COURT_ID")

                        ' Numeric elements go through CInt or CDbl, so an empty or non-numeric
                        ' value throws and the load reports an error.
                        .CitationUserID = CInt(xmlr.ReadElementString("USER_ID"))
                        xmlr.ReadElementString("USERNAME")
                        xmlr.ReadElementString("USER_FULL_NAME")

                        .ViolationID = CInt(xmlr.ReadElementString("VIOLATION_ID"))
                        .ViolationDesc = xmlr.ReadElementString("VIOLATION_DESC")
                        .ViolationFee = CDbl(xmlr.ReadElementString("VIOLATION_FEE"))

                        ' The fee description is not in the citation file; it is looked up in the
                        ' violation table by VIOLATION_ID and comes back empty if that id is not
                        ' found.
                        .ViolationFeeDesc = GetFieldValue(GetXmlPath(XML_HH_VIOLATION_TB), "VIOLATION_ID", CStr(.ViolationID), "FEE_DESC")

                        .LocationID = CInt(xmlr.ReadElementString("LOCATION_ID"))
                        .LocationCode = xmlr.ReadElementString("LOCATION_CD")
                        .LocationDesc = xmlr.ReadElementString("LOCATION_DESC")

                        .LocationCommentsID = CInt(xmlr.ReadElementString("LOCATION_COMMENTS_ID"))
                        .LocationCommentsCode = xmlr.ReadElementString("LOCATION_COMMENTS_CD")
                        .LocationCommentsDesc = xmlr.ReadElementString("LOCATION_COMMENTS_DESC")

                        .LocationMeterNbr = xmlr.ReadElementString("METER_NBR")
                        xmlr.ReadElementString("CHALK_DT")

                        .PlateNbr = xmlr.ReadElementString("VEH_PLATE_NBR")
                        .PlateStateID = CInt(xmlr.ReadElementString("VEH_STATE_ID"))
                        .PlateStateCode = xmlr.ReadElementString("VEH_STATE_CD")
                        .PlateStateDesc = xmlr.ReadElementString("VEH_STATE_DESC")
                        xmlr.ReadElementString("VEH_VIN_NBR")

                        .PlateTypeID = CInt(xmlr.ReadElementString("VEH_PLATE_TYPE_ID"))
                        .PlateTypeCode = xmlr.ReadElementString("VEH_PLATE_TYPE_CD")
                        .PlateTypeDesc = xmlr.ReadElementString("VEH_PLATE_TYPE_DESC")

                        .ExpDateMonth = xmlr.ReadElementString("VEH_PLATE_EXP_MONTH")
                        .ExpDateYear = xmlr.ReadElementString("VEH_PLATE_EXP_YEAR")

                        .VehMakeID = CInt(xmlr.ReadElementString("VEH_MAKE_ID"))
                        .VehMakeCode = xmlr.ReadElementString("VEH_MAKE_CD")
                        .VehMakeDesc = xmlr.ReadElementString("VEH_MAKE_DESC")

                        .VehModelID = CInt(xmlr.ReadElementString("VEH_MODEL_ID"))
                        .VehModelCode = xmlr.ReadElementString("VEH_MODEL_CD")
                        .VehModelDesc = xmlr.ReadElementString("VEH_MODEL_DESC")

                        .VehStyleID = CInt(xmlr.ReadElementString("VEH_STYLE_ID"))
                        .VehStyleCode = xmlr.ReadElementString("VEH_STYLE_CD")
                        .VehStyleDesc = xmlr.ReadElementString("VEH_STYLE_DESC")

                        .VehColorID = CInt(xmlr.ReadElementString("VEH_COLOR_ID"))
                        .VehColorCode = xmlr.ReadElementString("VEH_COLOR_CD")
                        .VehColorDesc = xmlr.ReadElementString("VEH_COLOR_DESC")
                    End With
                End If
            Loop
            ' Closed here and set to Nothing so that the Finally block does not close it a second
            ' time.
            xmlr.Close()
            xmlr = Nothing

            Return "Success"
        Catch ex As Exception
            Return "Error: " + ex.Message
        Finally
            ' A file that fails to read is closed too, so it can still be rewritten or deleted.
            If xmlr IsNot Nothing Then xmlr.Close()
        End Try
    End Function
#End Region

End Class
