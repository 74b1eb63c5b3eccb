' Holds one record of a lookup table and persists it with XmlSerializer to
' XMLData\HH_LU_MISC_TB.xml, using the same load-or-create and save pattern as Device.
' GetLookupData returns the stored record, writing and returning a default instance when the file
' is missing. SaveLookupData writes the given record over the file. Unlike in Device, the path is
' relative and goes straight to File and FileStream, so it is not anchored to the application
' folder that GetXmlPath uses.
Imports System.Xml.Serialization
Imports System.IO

Public Class LookupData
    'Change constant as needed. Use full path use for WinCE
    Public Shared XML_FILENAME As String = "XMLData\HH_LU_MISC_TB.xml"

    Public Property AGENCY_CD() As String
        Get
            Return _AGENCY_CD
        End Get
        Set(ByVal Value As String)
            _AGENCY_CD = Value
        End Set
    End Property
    Private _AGENCY_CD As String

    Public Property CODE_TYPE_CD() As String
        Get
            Return _CODE_TYPE_CD
        End Get
        Set(ByVal Value As String)
            _CODE_TYPE_CD = Value
        End Set
    End Property
    Private _CODE_TYPE_CD As String

    Public Property CODE_ID() As Integer
        Get
            Return _CODE_ID
        End Get
        Set(ByVal Value As Integer)
            _CODE_ID = Value
        End Set
    End Property
    Private _CODE_ID As Integer

    Public Property CODE_CD() As String
        Get
            Return _CODE_CD
        End Get
        Set(ByVal Value As String)
            _CODE_CD = Value
        End Set
    End Property
    Private _CODE_CD As String

    Public Property START_DT() As Date
        Get
            Return _START_DT
        End Get
        Set(ByVal Value As Date)
            _START_DT = Value
        End Set
    End Property
    Private _START_DT As Date

    Public Property END_DT() As Date
        Get
            Return _END_DT
        End Get
        Set(ByVal Value As Date)
            _END_DT = Value
        End Set
    End Property
    Private _END_DT As Date

    Public Property ACTIVE_IND() As String
        Get
            Return _ACTIVE_IND
        End Get
        Set(ByVal Value As String)
            _ACTIVE_IND = Value
        End Set
    End Property
    Private _ACTIVE_IND As String

    ''' <summary>
    ''' Links a code to its parent code; BindChildDropdown filters rows on a column of this name and
    ''' sorts them on CODE_CD.
    ''' </summary>
    Public Property PARENT_CODE_ID() As Integer
        Get
            Return _PARENT_CODE_ID
        End Get
        Set(ByVal Value As Integer)
            _PARENT_CODE_ID = Value
        End Set
    End Property
    Private _PARENT_CODE_ID As Integer

    Public Property CREATED_BY() As Integer
        Get
            Return _CREATED_BY
        End Get
        Set(ByVal Value As Integer)
            _CREATED_BY = Value
        End Set
    End Property
    Private _CREATED_BY As Integer

    Public Property CREATED_DT() As Date
        Get
            Return _CREATED_DT
        End Get
        Set(ByVal Value As Date)
            _CREATED_DT = Value
        End Set
    End Property
    Private _CREATED_DT As Date

    Public Property UPDATED_BY() As Integer
        Get
            Return _UPDATED_BY
        End Get
        Set(ByVal Value As Integer)
            _UPDATED_BY = Value
        End Set
    End Property
    Private _UPDATED_BY As Integer

    Public Property UPDATED_DT() As Date
        Get
            Return _UPDATED_DT
        End Get
        Set(ByVal Value As Date)
            _UPDATED_DT = Value
        End Set
    End Property
    Private _UPDATED_DT As Date

    ''' <summary>
    ''' Returns the stored record. A missing file is first filled with a default instance, which is
    ''' returned without being read back; errors opening or deserializing the file reach the caller.
    ''' </summary>
    Public Shared Function GetLookupData() As LookupData

        If File.Exists(XML_FILENAME) = False Then
            ' Create a new file     
            Using sw As FileStream = New FileStream(XML_FILENAME, FileMode.Create)
                ' Create the Serializer
                Dim serializer As New XmlSerializer(GetType(LookupData))

                ' Create an instance of the LookupData class
                Dim oLookupData As New LookupData()

                ' we serialize the class by passing in the
                '  Filestream and the LookupData instance
                serializer.Serialize(sw, oLookupData)

                Return oLookupData

            End Using
        End If

        ' A property that has no element in the file keeps its default after deserialization.
        Using sr As FileStream = New FileStream(XML_FILENAME, FileMode.Open)
            ' Create the Serializer
            Dim serializer As New XmlSerializer(GetType(LookupData))

            ' Deserialize the XML file into a LookupData instance
            Dim oLookupData As LookupData = CType(serializer.Deserialize(sr), LookupData)

            Return oLookupData
        End Using
    End Function

    ''' <summary>
    ''' Makes sure the file exists with a default record, then overwrites it with the given one, so
    ''' the file ends up holding only _LookupData. Returns True whenever it completes; failures are
    ''' thrown, not returned as False.
    ''' </summary>
    Public Shared Function SaveLookupData(ByVal _LookupData As LookupData) As Boolean

        If File.Exists(XML_FILENAME) = False Then
            ' Create a new file     
            Using sw As FileStream = New FileStream(XML_FILENAME, FileMode.Create)
                ' Create the Serializer
                Dim serializer As New XmlSerializer(GetType(LookupData))

                ' Create an instance of the LookupData class
                Dim oLookupData As New LookupData()

                ' we serialize the class by passing in the
                '  Filestream and the LookupData instance
                serializer.Serialize(sw, oLookupData)

            End Using
        End If

        ' FileMode.Create truncates the file, including one just written above, so the default
        ' record does not survive this write.
        Using sw As FileStream = New FileStream(XML_FILENAME, FileMode.Create)
            ' Create the Serializer
            Dim serializer As New XmlSerializer(GetType(LookupData))

            ' Serialize the LookupData instance
            serializer.Serialize(sw, _LookupData)

            Return True

        End Using

    End Function
End Class
