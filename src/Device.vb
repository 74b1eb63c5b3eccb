' Holds the single device record and persists it with XmlSerializer to the file that GetXmlPath
' builds from XML_HH_DEVICE_TB. GetDevice returns the stored record, first writing a default one
' when the file does not exist, and SaveDevice replaces the file with the given record.
' DBUtil.GenerateCitationNbr reads this same file through a DataSet by column name and writes it
' back through SaveDevice, so the element names, which XmlSerializer takes from the public
' property names, must stay equal to the columns that method reads.
Imports System
Imports System.Xml.Serialization
Imports System.IO

Public Class Device
    'Change constant as needed. Use full path use for WinCE
    Public Shared XML_FILENAME As String = DBUtil.GetXmlPath(DBUtil.XML_HH_DEVICE_TB)

    Public Property AGENCY_CD() As String
        Get
            Return _AGENCY_CD
        End Get
        Set(ByVal Value As String)
            _AGENCY_CD = Value
        End Set
    End Property
    Private _AGENCY_CD As String

    Public Property DEVICE_ID() As Integer
        Get
            Return _DEVICE_ID
        End Get
        Set(ByVal Value As Integer)
            _DEVICE_ID = Value
        End Set
    End Property
    Private _DEVICE_ID As Integer

    Public Property DEVICE_CD() As String
        Get
            Return _DEVICE_CD
        End Get
        Set(ByVal Value As String)
            _DEVICE_CD = Value
        End Set
    End Property
    Private _DEVICE_CD As String

    Public Property DEVICE_DESC() As String
        Get
            Return _DEVICE_DESC
        End Get
        Set(ByVal Value As String)
            _DEVICE_DESC = Value
        End Set
    End Property
    Private _DEVICE_DESC As String

    Public Property USER_ID() As Integer
        Get
            Return _USER_ID
        End Get
        Set(ByVal Value As Integer)
            _USER_ID = Value
        End Set
    End Property
    Private _USER_ID As Integer

    Public Property ACTIVE_IND() As String
        Get
            Return _ACTIVE_IND
        End Get
        Set(ByVal Value As String)
            _ACTIVE_IND = Value
        End Set
    End Property
    Private _ACTIVE_IND As String

    Public Property LAST_TICKET_SYNC_DATE() As Date
        Get
            Return _LAST_TICKET_SYNC_DATE
        End Get
        Set(ByVal Value As Date)
            _LAST_TICKET_SYNC_DATE = Value
        End Set
    End Property
    Private _LAST_TICKET_SYNC_DATE As Date

    ''' <summary>
    ''' The running ticket counter; GenerateCitationNbr adds one to it, saves it, and puts it
    ''' zero-padded to five digits at the end of each citation number.
    ''' </summary>
    Public Property LAST_TICKET_NBR_SYNC() As Integer
        Get
            Return _LAST_TICKET_NBR_SYNC
        End Get
        Set(ByVal Value As Integer)
            _LAST_TICKET_NBR_SYNC = Value
        End Set
    End Property
    Private _LAST_TICKET_NBR_SYNC As Integer

    Public Property LAST_LOOKUP_SYNC_DATE() As Date
        Get
            Return _LAST_LOOKUP_SYNC_DATE
        End Get
        Set(ByVal Value As Date)
            _LAST_LOOKUP_SYNC_DATE = Value
        End Set
    End Property
    Private _LAST_LOOKUP_SYNC_DATE As Date

    Public Property HH_UNIQUE_DEVICE_ID() As String
        Get
            Return _HH_UNIQUE_DEVICE_ID
        End Get
        Set(ByVal Value As String)
            _HH_UNIQUE_DEVICE_ID = Value
        End Set
    End Property
    Private _HH_UNIQUE_DEVICE_ID As String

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
    ''' Returns the stored device record. If the file is missing, it writes a default instance:
    ''' Nothing for each string, which the serializer leaves out of the file, zero for each number
    ''' and the minimum date for each date. It returns that instance without reading it back. Errors
    ''' opening or deserializing the file propagate to the caller.
    ''' </summary>
    Public Shared Function GetDevice() As Device

        If File.Exists(XML_FILENAME) = False Then
            ' Create a new file     
            Using sw As FileStream = New FileStream(XML_FILENAME, FileMode.Create)
                ' Create the Serializer
                Dim serializer As New XmlSerializer(GetType(Device))

                ' Create an instance of the Device class
                Dim oDevice As New Device()

                ' we serialize the class by passing in the
                '  Filestream and the Device instance
                serializer.Serialize(sw, oDevice)

                ' Returning inside Using still disposes the stream, so the new file is closed
                ' before the caller gets the record.
                Return oDevice

            End Using
        End If

        ' Deserializing sets each property that has an element in the file; any property with no
        ' element keeps its default.
        Using sr As FileStream = New FileStream(XML_FILENAME, FileMode.Open)
            ' Create the Serializer
            Dim serializer As New XmlSerializer(GetType(Device))

            ' Deserialize the XML file into a Device instance
            Dim oDevice As Device = CType(serializer.Deserialize(sr), Device)

            Return oDevice
        End Using
    End Function

    ''' <summary>
    ''' Replaces the file with the given record. It returns True whenever it completes; a failure
    ''' surfaces as an exception rather than False, and GenerateCitationNbr catches it.
    ''' </summary>
    Public Shared Function SaveDevice(ByVal _Device As Device) As Boolean

        If File.Exists(XML_FILENAME) = True Then
            ' Delete the existing file     
            File.Delete(XML_FILENAME)
        End If

        Using sw As FileStream = New FileStream(XML_FILENAME, FileMode.Create)
            ' Create the Serializer
            Dim serializer As New XmlSerializer(GetType(Device))

            ' Serialize the Device instance
            serializer.Serialize(sw, _Device)

            Return True

        End Using

    End Function
End Class
