' Stand-in for the agency's handheld web service, which can't be had here. It does the server's
' work on XML tables, one file per table, in the folder HANDHELD_SERVER_DATA names, else
' ServerData\ beside the program. Uploaded tickets are kept in its Tickets\ folder.
Imports System.Data
Imports System.IO
Imports System.Xml

Namespace HandheldWebService
    Public Class LookupInfo
        Public Property SuccessInd() As Boolean
            Get
                Return _SuccessInd
            End Get
            Set(ByVal Value As Boolean)
                _SuccessInd = Value
            End Set
        End Property
        Private _SuccessInd As Boolean

        Public Property ErrorMsg() As String
            Get
                Return _ErrorMsg
            End Get
            Set(ByVal Value As String)
                _ErrorMsg = Value
            End Set
        End Property
        Private _ErrorMsg As String = ""

        ''' <summary>
        ''' The XML text of a DataSet, or Nothing when the call has no rows to give.
        ''' </summary>
        Public Property LookupData() As String
            Get
                Return _LookupData
            End Get
            Set(ByVal Value As String)
                _LookupData = Value
            End Set
        End Property
        Private _LookupData As String
    End Class

    Public Class Service
        Private ReadOnly _DataFolder As String

        Public Sub New()
            _DataFolder = Environment.GetEnvironmentVariable("HANDHELD_SERVER_DATA")
            If String.IsNullOrEmpty(_DataFolder) Then _DataFolder = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ServerData")
        End Sub

        Public Function ValidateDevice(ByVal agencyCd As String, ByVal deviceCd As String, ByVal userName As String, _
                                       ByVal password As String, ByVal uniqueDeviceId As String) As LookupInfo
            Dim result As LookupInfo = Validate(agencyCd, deviceCd, userName, password)
            If result.SuccessInd Then
                Dim drDevice As DataRow = FindDevice(ReadTable("HH_DEVICE_TB"), agencyCd, deviceCd)
                result.LookupData = ToXml(drDevice.Table, New DataRow() {drDevice})
            End If
            Return result
        End Function

        ''' <summary>
        ''' Stores the ticket unless its number is held already. The device's ticket counter rises
        ''' to the ticket's (its last five digits), so its numbering carries on after a download.
        ''' </summary>
        Public Function UploadTicket(ByVal agencyCd As String, ByVal deviceCd As String, ByVal ticketXml As String, ByVal userName As String, _
                                     ByVal password As String, ByVal uniqueDeviceId As String) As LookupInfo
            Dim result As LookupInfo = Validate(agencyCd, deviceCd, userName, password)
            If Not result.SuccessInd Then Return result

            Dim doc As New XmlDocument
            doc.LoadXml(ticketXml)
            Dim sNbr As String = doc.DocumentElement("HH_CITATION_NBR").InnerText.Trim
            Dim sTicketFile As String = Path.Combine(Path.Combine(_DataFolder, "Tickets"), sNbr & ".xml")
            If File.Exists(sTicketFile) Then Return Failure("Error: Duplicate citation found: " & sNbr)

            Directory.CreateDirectory(Path.GetDirectoryName(sTicketFile))
            doc.Save(sTicketFile)

            Dim ds As DataSet = ReadTable("HH_DEVICE_TB")
            Dim drDevice As DataRow = FindDevice(ds, agencyCd, deviceCd)
            Dim iCounter As Integer = CInt(sNbr.Substring(sNbr.Length - 5))
            If iCounter > CInt(drDevice("LAST_TICKET_NBR_SYNC")) Then drDevice("LAST_TICKET_NBR_SYNC") = iCounter.ToString
            drDevice("LAST_TICKET_SYNC_DATE") = XmlConvert.ToString(Now, XmlDateTimeSerializationMode.Unspecified)
            ds.WriteXml(TablePath("HH_DEVICE_TB"))
            Return result
        End Function

        ''' <summary>
        ''' The agency's SYNC_MONITOR rows of the tables updated after lastSyncDate; with none,
        ''' success and no LookupData.
        ''' </summary>
        Public Function DownloadSyncMonitor(ByVal agencyCd As String, ByVal deviceCd As String, ByVal lastSyncDate As Date, ByVal userName As String, _
                                            ByVal password As String, ByVal uniqueDeviceId As String) As LookupInfo
            Dim result As LookupInfo = Validate(agencyCd, deviceCd, userName, password)
            If Not result.SuccessInd Then Return result

            Dim dtMonitor As DataTable = ReadTable("SYNC_MONITOR").Tables(0)
            Dim drChanged As New List(Of DataRow)
            For Each dr As DataRow In dtMonitor.Rows
                If SameText(dr("AGENCY_CD"), agencyCd) AndAlso XmlConvert.ToDateTime(dr("UPDATED_DT").ToString, XmlDateTimeSerializationMode.Unspecified) > lastSyncDate Then drChanged.Add(dr)
            Next
            result.LookupData = ToXml(dtMonitor, drChanged)
            Return result
        End Function

        ''' <summary>
        ''' The named table's rows; with a field named, only the rows whose column of that name (an
        ''' "a." alias dropped) equals the value.
        ''' </summary>
        Public Function DownloadTable(ByVal agencyCd As String, ByVal deviceCd As String, ByVal tableName As String, ByVal rowAttribute As String, _
                                      ByVal fieldName As String, ByVal fieldValue As String, ByVal tablePk As String, ByVal userName As String, _
                                      ByVal password As String, ByVal uniqueDeviceId As String) As LookupInfo
            Dim result As LookupInfo = Validate(agencyCd, deviceCd, userName, password)
            If Not result.SuccessInd Then Return result

            Dim ds As DataSet = ReadTable(tableName)
            If ds Is Nothing Then Return Failure("Unknown table: " & tableName)

            Dim sColumn As String = fieldName
            If sColumn.StartsWith("a.") Then sColumn = sColumn.Substring(2)
            Dim drRows As New List(Of DataRow)
            For Each dr As DataRow In ds.Tables(0).Rows
                If sColumn.Length = 0 OrElse SameText(dr(sColumn), fieldValue) Then drRows.Add(dr)
            Next
            result.LookupData = ToXml(ds.Tables(0), drRows)
            Return result
        End Function

        ''' <summary>
        ''' Stamps the device's named date column with now. Success has no LookupData.
        ''' </summary>
        Public Function UpdateSyncDate(ByVal agencyCd As String, ByVal deviceCd As String, ByVal columnName As String, ByVal userName As String, _
                                       ByVal password As String) As LookupInfo
            Dim result As LookupInfo = Validate(agencyCd, deviceCd, userName, password)
            If Not result.SuccessInd Then Return result

            Dim ds As DataSet = ReadTable("HH_DEVICE_TB")
            FindDevice(ds, agencyCd, deviceCd)(columnName) = XmlConvert.ToString(Now, XmlDateTimeSerializationMode.Unspecified)
            ds.WriteXml(TablePath("HH_DEVICE_TB"))
            Return result
        End Function

        ''' <summary>
        ''' The agency, its device and the user with that password hash must all be known.
        ''' </summary>
        Private Function Validate(ByVal agencyCd As String, ByVal deviceCd As String, ByVal userName As String, ByVal password As String) As LookupInfo
            Dim bAgency As Boolean = False
            For Each dr As DataRow In ReadTable("HH_AGENCY_TB").Tables(0).Rows
                If SameText(dr("AGENCY_CD"), agencyCd) Then bAgency = True
            Next
            If Not bAgency Then Return Failure("Unknown agency: " & agencyCd)

            If FindDevice(ReadTable("HH_DEVICE_TB"), agencyCd, deviceCd) Is Nothing Then Return Failure("Unknown device: " & deviceCd)

            For Each dr As DataRow In ReadTable("HH_USER_TB").Tables(0).Rows
                If SameText(dr("USERNAME"), userName) AndAlso dr("PASSWORD").ToString.Equals(password) Then
                    Dim result As New LookupInfo
                    result.SuccessInd = True
                    Return result
                End If
            Next
            Return Failure("Unknown user or wrong password: " & userName)
        End Function

        Private Function FindDevice(ByVal ds As DataSet, ByVal agencyCd As String, ByVal deviceCd As String) As DataRow
            For Each dr As DataRow In ds.Tables(0).Rows
                If SameText(dr("AGENCY_CD"), agencyCd) AndAlso SameText(dr("DEVICE_CD"), deviceCd) Then Return dr
            Next
            Return Nothing
        End Function

        Private Function TablePath(ByVal tableName As String) As String
            Return Path.Combine(_DataFolder, tableName & ".xml")
        End Function

        Private Function ReadTable(ByVal tableName As String) As DataSet
            If Not File.Exists(TablePath(tableName)) Then Return Nothing
            Dim ds As New DataSet
            ds.ReadXml(TablePath(tableName))
            Return ds
        End Function

        ''' <summary>
        ''' The rows as DataSet XML, or Nothing when there are none.
        ''' </summary>
        Private Shared Function ToXml(ByVal dtSource As DataTable, ByVal drRows As IList(Of DataRow)) As String
            If drRows.Count = 0 Then Return Nothing
            Dim dt As DataTable = dtSource.Clone
            For Each dr As DataRow In drRows
                dt.ImportRow(dr)
            Next
            Dim ds As New DataSet
            ds.Tables.Add(dt)
            Using sw As New StringWriter
                ds.WriteXml(sw)
                Return sw.ToString
            End Using
        End Function

        Private Shared Function SameText(ByVal value As Object, ByVal text As String) As Boolean
            Return String.Equals(value.ToString.Trim, If(text, "").Trim, StringComparison.OrdinalIgnoreCase)
        End Function

        Private Shared Function Failure(ByVal message As String) As LookupInfo
            Dim result As New LookupInfo
            result.SuccessInd = False
            result.ErrorMsg = message
            Return result
        End Function
    End Class
End Namespace
