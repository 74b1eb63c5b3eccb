Imports System
Imports System.Xml.Serialization
Imports System.IO

''' <summary>
''' The logged-in officer's preferences, stored through XmlSerializer in one file per user,
''' XMLData\USER_PREF_&lt;LoginUserID&gt;.xml.
''' </summary>
Public Class UserPref
    ''' <summary>
    ''' XmlSerializer writes and reads each public read/write property as an element of the same
    ''' name. A renamed property therefore loads from an older file with its default, because the
    ''' old element no longer matches.
    ''' </summary>
    Public Property PLATE_STATE_ID() As String
        Get
            Return _PLATE_STATE_ID
        End Get
        Set(ByVal Value As String)
            _PLATE_STATE_ID = Value
        End Set
    End Property
    Private _PLATE_STATE_ID As String = "0"

    Public Property PLATE_STATE_DESC() As String
        Get
            Return _PLATE_STATE_DESC
        End Get
        Set(ByVal Value As String)
            _PLATE_STATE_DESC = Value
        End Set
    End Property
    Private _PLATE_STATE_DESC As String

    Public Property PLATE_TYPE_ID() As String
        Get
            Return _PLATE_TYPE_ID
        End Get
        Set(ByVal Value As String)
            _PLATE_TYPE_ID = Value
        End Set
    End Property
    Private _PLATE_TYPE_ID As String = "0"

    Public Property PLATE_TYPE_DESC() As String
        Get
            Return _PLATE_TYPE_DESC
        End Get
        Set(ByVal Value As String)
            _PLATE_TYPE_DESC = Value
        End Set
    End Property
    Private _PLATE_TYPE_DESC As String

    ''' <summary>
    ''' Only the expiry year is kept as a preference. The session also holds ExpDateMonth, which has
    ''' no counterpart here.
    ''' </summary>
    Public Property PLATE_EXP_YEAR() As String
        Get
            Return _PLATE_EXP_YEAR
        End Get
        Set(ByVal Value As String)
            _PLATE_EXP_YEAR = Value
        End Set
    End Property
    Private _PLATE_EXP_YEAR As String

    Public Property VEH_STYLE_ID() As String
        Get
            Return _VEH_STYLE_ID
        End Get
        Set(ByVal Value As String)
            _VEH_STYLE_ID = Value
        End Set
    End Property
    Private _VEH_STYLE_ID As String = "0"

    Public Property VEH_STYLE_DESC() As String
        Get
            Return _VEH_STYLE_DESC
        End Get
        Set(ByVal Value As String)
            _VEH_STYLE_DESC = Value
        End Set
    End Property
    Private _VEH_STYLE_DESC As String

    Public Property VIOLATION_ID() As String
        Get
            Return _VIOLATION_ID
        End Get
        Set(ByVal Value As String)
            _VIOLATION_ID = Value
        End Set
    End Property
    Private _VIOLATION_ID As String = "0"

    Public Property VIOLATION_DESC() As String
        Get
            Return _VIOLATION_DESC
        End Get
        Set(ByVal Value As String)
            _VIOLATION_DESC = Value
        End Set
    End Property
    Private _VIOLATION_DESC As String

    Public Property LOCATION_ID() As String
        Get
            Return _LOCATION_ID
        End Get
        Set(ByVal Value As String)
            _LOCATION_ID = Value
        End Set
    End Property
    Private _LOCATION_ID As String = "0"

    Public Property LOCATION_DESC() As String
        Get
            Return _LOCATION_DESC
        End Get
        Set(ByVal Value As String)
            _LOCATION_DESC = Value
        End Set
    End Property
    Private _LOCATION_DESC As String

    Public Property COMMENT_ID() As String
        Get
            Return _COMMENT_ID
        End Get
        Set(ByVal Value As String)
            _COMMENT_ID = Value
        End Set
    End Property
    Private _COMMENT_ID As String = "0"

    Public Property COMMENT_DESC() As String
        Get
            Return _COMMENT_DESC
        End Get
        Set(ByVal Value As String)
            _COMMENT_DESC = Value
        End Set
    End Property
    Private _COMMENT_DESC As String

    Public Property PRINTER_ID() As String
        Get
            Return _PRINTER_ID
        End Get
        Set(ByVal Value As String)
            _PRINTER_ID = Value
        End Set
    End Property
    Private _PRINTER_ID As String = "0"

    Public Property PRINTER_DESC() As String
        Get
            Return _PRINTER_DESC
        End Get
        Set(ByVal Value As String)
            _PRINTER_DESC = Value
        End Set
    End Property
    Private _PRINTER_DESC As String

    ''' <summary>
    ''' The address is stored next to PRINTER_ID. ConnectionPanel.PrinterSelected, however, takes
    ''' its Bluetooth address from the printer lookup file by CODE_ID, not from this property.
    ''' </summary>
    Public Property PRINTER_MAC_ADDRESS() As String
        Get
            Return _PRINTER_MAC_ADDRESS
        End Get
        Set(ByVal Value As String)
            _PRINTER_MAC_ADDRESS = Value
        End Set
    End Property
    Private _PRINTER_MAC_ADDRESS As String

    ''' <summary>
    ''' This is an Integer that starts at 0, the same type as the session's IsWakeupFeatureOn.
    ''' </summary>
    Public Property RUN_ON_WAKEUP() As Integer
        Get
            Return _RUN_ON_WAKEUP
        End Get
        Set(ByVal Value As Integer)
            _RUN_ON_WAKEUP = Value
        End Set
    End Property
    Private _RUN_ON_WAKEUP As Integer

    Private Shared Function XmlFileName() As String
        ' Concatenating an Integer with & appends its digits. User 42 gives
        ' GetXmlPath(XML_USER_PREF & "42"), and a session with no login gives a name ending in 0.
        Return DBUtil.GetXmlPath(DBUtil.XML_USER_PREF & SessionVariables.GetSingleton.LoginUserID)
    End Function

    ''' <summary>
    ''' When the file is missing, writes a default UserPref and returns it. String properties
    ''' still Nothing are left out of that XML, as Device does; the IDs of list choices are text,
    ''' as the lists hold them, and start as "0".
    ''' </summary>
    Public Shared Function GetUserPref() As UserPref
        Dim sXmlFile As String = XmlFileName()

        ' A missing file is written with the defaults before they are returned. The next call then
        ' finds the file and reads the same values back.
        If File.Exists(sXmlFile) = False Then
            ' Create a new file
            Using sw As FileStream = New FileStream(sXmlFile, FileMode.Create)
                Dim serializer As New XmlSerializer(GetType(UserPref))
                Dim oUserPref As New UserPref()
                serializer.Serialize(sw, oUserPref)

                ' Returning inside Using disposes the stream first, so the file is complete on
                ' disk when the caller gets the object.
                Return oUserPref
            End Using
        End If

        ' A malformed file throws from Deserialize to the caller.
        Using sr As FileStream = New FileStream(sXmlFile, FileMode.Open)
            Dim serializer As New XmlSerializer(GetType(UserPref))
            ' Deserialize builds a new UserPref, so the field initializers run first. Elements
            ' absent from the file keep those values: a file without PRINTER_ID yields "0", and a
            ' file without PRINTER_DESC yields Nothing.
            Return CType(serializer.Deserialize(sr), UserPref)
        End Using
    End Function

    ''' <summary>
    ''' Rewrites the whole file from the given object. Failures throw rather than return False.
    ''' </summary>
    Public Shared Function SaveUserPref(ByVal _UserPref As UserPref) As Boolean
        Dim sXmlFile As String = XmlFileName()

        ' The old file is removed before the new one is written. If Serialize then throws partway,
        ' the file left behind is incomplete, and the next GetUserPref throws from Deserialize.
        If File.Exists(sXmlFile) = True Then
            File.Delete(sXmlFile)
        End If

        Using sw As FileStream = New FileStream(sXmlFile, FileMode.Create)
            Dim serializer As New XmlSerializer(GetType(UserPref))
            serializer.Serialize(sw, _UserPref)

            ' Returning inside Using closes and flushes the stream before the caller sees True.
            Return True
        End Using
    End Function
End Class
