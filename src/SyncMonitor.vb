' Loads and saves a LookupData object as XML at the fixed path in XML_FILENAME, creating the file
' with a blank object when it does not yet exist. The path is used as given rather than passed
' through DBUtil.GetXmlPath, so it resolves against the process's current directory. The class's
' own properties are plain fields that neither method reads or writes.
Imports System.Xml.Serialization
Imports System.IO

Public Class SyncMonitor
#Region "**PROPERTIES - SyncMonitor"
    Private _AGENCY_CD As String
    Public Property AGENCY_CD() As String
        Get
            Return _AGENCY_CD
        End Get
        Set(ByVal Value As String)
            _AGENCY_CD = Value
        End Set
    End Property

    Private _TABLE_NAME As String
    Public Property TABLE_NAME() As String
        Get
            Return _TABLE_NAME
        End Get
        Set(ByVal Value As String)
            _TABLE_NAME = Value
        End Set
    End Property

    Private _ACTIVITY_COMMENTS_TXT As String
    Public Property ACTIVITY_COMMENTS_TXT() As String
        Get
            Return _ACTIVITY_COMMENTS_TXT
        End Get
        Set(ByVal Value As String)
            _ACTIVITY_COMMENTS_TXT = Value
        End Set
    End Property

    Private _UPDATED_BY As Int32
    Public Property UPDATED_BY() As Int32
        Get
            Return _UPDATED_BY
        End Get
        Set(ByVal Value As Int32)
            _UPDATED_BY = Value
        End Set
    End Property

    Private _UPDATED_DT As DateTime
    Public Property UPDATED_DT() As DateTime
        Get
            Return _UPDATED_DT
        End Get
        Set(ByVal Value As DateTime)
            _UPDATED_DT = Value
        End Set
    End Property

    ''' <summary>
    ''' Public and not ReadOnly, so any code can point it elsewhere; both methods read it afresh at
    ''' each call.
    ''' </summary>
    Public Shared XML_FILENAME As String = "XMLData\HH_SYNC_MONITOR_TB.xml"
#End Region

#Region "PUBLIC METHODS - SyncMonitor"

    Public Shared Function GetLookupData() As LookupData
        ' On a first call this creates the file holding a blank LookupData, so later calls
        ' deserialize that blank object.
        If Not File.Exists(SyncMonitor.XML_FILENAME) Then
            Using _FileStream As New FileStream(SyncMonitor.XML_FILENAME, FileMode.Create)
                Dim _EmptyClass As LookupData
                Dim _XmlSerializer As New XmlSerializer(GetType(LookupData))
                _EmptyClass = New LookupData()
                _XmlSerializer.Serialize(_FileStream, _EmptyClass)
                Return _EmptyClass
            End Using
        Else
            Using _FileStream As New FileStream(SyncMonitor.XML_FILENAME, FileMode.Open)
                Dim _ComplainantData As LookupData
                Dim _XmlSerializer As New XmlSerializer(GetType(LookupData))
                ' Invalid XML makes Deserialize throw InvalidOperationException to the caller.
                _ComplainantData = CType(_XmlSerializer.Deserialize(_FileStream), LookupData)
                Return _ComplainantData
            End Using
        End If
    End Function


    Public Shared Function SaveLookupData(ByVal _LookupData As LookupData) As Boolean

        ' The placeholder written here is replaced by the next step, because FileMode.Create
        ' truncates the file before _LookupData is serialized. The method returns True only after
        ' serialization; failures are thrown.
        If Not File.Exists(SyncMonitor.XML_FILENAME) Then
            Using _FileStream As New FileStream(SyncMonitor.XML_FILENAME, FileMode.Create)
                Dim _EmptyClass As LookupData
                Dim _XmlSerializer As New XmlSerializer(GetType(LookupData))
                _EmptyClass = New LookupData()
                _XmlSerializer.Serialize(_FileStream, _EmptyClass)
            End Using
        End If

        Using _FileStream As New FileStream(SyncMonitor.XML_FILENAME, FileMode.Create)
            Dim _XmlSerializer As New XmlSerializer(GetType(LookupData))
            _XmlSerializer.Serialize(_FileStream, _LookupData)
            Return True
        End Using
    End Function
#End Region

End Class
