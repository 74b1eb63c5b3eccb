' Holds one citation record as a flat set of read/write properties and stores each record as its
' own XML file, named from the citation number, through XmlSerializer. GetCitation and
' SaveCitation build the same path, "XMLData\TICKET_" plus the number, passed through
' DBUtil.GetXmlPath, so a record saved under a given HH_CITATION_NBR is the one later read back
' for that number. Reading a number that has no file creates that file holding a blank record, so
' a first read changes the disk. Every public property travels through the XML, so adding or
' renaming one changes the stored format.
Imports System.Xml.Serialization
Imports System.IO

''' <summary>
''' XmlSerializer builds instances through the implicit public parameterless constructor and
''' restores values through each public setter. Adding a constructor with parameters without keeping
''' a parameterless one breaks both static methods at run time.
''' </summary>
Public Class Citation


#Region "**PROPERTIES - CITATION"
    Private _AGENCY_CD As String
    Public Property AGENCY_CD() As String
        Get
            Return _AGENCY_CD
        End Get
        Set(ByVal Value As String)
            _AGENCY_CD = Value
        End Set
    End Property

    Private _HH_CITATION_NBR As String
    Public Property HH_CITATION_NBR() As String
        Get
            Return _HH_CITATION_NBR
        End Get
        Set(ByVal Value As String)
            _HH_CITATION_NBR = Value
        End Set
    End Property

    ''' <summary>
    ''' An unset DateTime stays at DateTime.MinValue and is written to the XML as that value, so a
    ''' blank record read back carries MinValue here rather than a missing date. The same holds for
    ''' CHALK_DT, VOID_DT, CREATED_DT and UPDATED_DT.
    ''' </summary>
    Private _CITATION_DT As DateTime
    Public Property CITATION_DT() As DateTime
        Get
            Return _CITATION_DT
        End Get
        Set(ByVal Value As DateTime)
            _CITATION_DT = Value
        End Set
    End Property

    ''' <summary>
    ''' Kept separately from CITATION_DT, and nothing in this class derives one from the other, so
    ''' code that changes the date must set both.
    ''' </summary>
    Private _CITATION_DT_STR As String
    Public Property CITATION_DT_STR() As String
        Get
            Return _CITATION_DT_STR
        End Get
        Set(ByVal Value As String)
            _CITATION_DT_STR = Value
        End Set
    End Property

    ''' <summary>
    ''' Int32 fields default to 0 and are always written to the XML, so 0 is what an unset ID looks
    ''' like after a save and reload.
    ''' </summary>
    Private _COURT_ID As Int32
    Public Property COURT_ID() As Int32
        Get
            Return _COURT_ID
        End Get
        Set(ByVal Value As Int32)
            _COURT_ID = Value
        End Set
    End Property

    Private _USER_ID As Int32
    Public Property USER_ID() As Int32
        Get
            Return _USER_ID
        End Get
        Set(ByVal Value As Int32)
            _USER_ID = Value
        End Set
    End Property

    Private _USERNAME As String
    Public Property USERNAME() As String
        Get
            Return _USERNAME
        End Get
        Set(ByVal Value As String)
            _USERNAME = Value
        End Set
    End Property

    Private _USER_FULL_NAME As String
    Public Property USER_FULL_NAME() As String
        Get
            Return _USER_FULL_NAME
        End Get
        Set(ByVal Value As String)
            _USER_FULL_NAME = Value
        End Set
    End Property


    ''' <summary>
    ''' The ID, CD and DESC properties for violation, location, location comments, vehicle state,
    ''' plate type, make, model, style and color are independent fields. Setting an ID does not fill
    ''' in its code or description, so callers must set all three to keep them consistent.
    ''' </summary>
    Private _VIOLATION_ID As Int32
    Public Property VIOLATION_ID() As Int32
        Get
            Return _VIOLATION_ID
        End Get
        Set(ByVal Value As Int32)
            _VIOLATION_ID = Value
        End Set
    End Property

    Private _VIOLATION_DESC As String
    Public Property VIOLATION_DESC() As String
        Get
            Return _VIOLATION_DESC
        End Get
        Set(ByVal Value As String)
            _VIOLATION_DESC = Value
        End Set
    End Property

    ''' <summary>
    ''' Held as a whole Int32, so a fee with a fractional part cannot be stored unless the caller
    ''' rounds or scales it.
    ''' </summary>
    Private _VIOLATION_FEE As Int32
    Public Property VIOLATION_FEE() As Int32
        Get
            Return _VIOLATION_FEE
        End Get
        Set(ByVal Value As Int32)
            _VIOLATION_FEE = Value
        End Set
    End Property

    Private _LOCATION_ID As Int32
    Public Property LOCATION_ID() As Int32
        Get
            Return _LOCATION_ID
        End Get
        Set(ByVal Value As Int32)
            _LOCATION_ID = Value
        End Set
    End Property

    Private _LOCATION_CD As String
    Public Property LOCATION_CD() As String
        Get
            Return _LOCATION_CD
        End Get
        Set(ByVal Value As String)
            _LOCATION_CD = Value
        End Set
    End Property

    Private _LOCATION_DESC As String
    Public Property LOCATION_DESC() As String
        Get
            Return _LOCATION_DESC
        End Get
        Set(ByVal Value As String)
            _LOCATION_DESC = Value
        End Set
    End Property


    Private _LOCATION_COMMENTS_ID As Int32
    Public Property LOCATION_COMMENTS_ID() As Int32
        Get
            Return _LOCATION_COMMENTS_ID
        End Get
        Set(ByVal Value As Int32)
            _LOCATION_COMMENTS_ID = Value
        End Set
    End Property

    Private _LOCATION_COMMENTS_CD As String
    Public Property LOCATION_COMMENTS_CD() As String
        Get
            Return _LOCATION_COMMENTS_CD
        End Get
        Set(ByVal Value As String)
            _LOCATION_COMMENTS_CD = Value
        End Set
    End Property

    Private _LOCATION_COMMENTS_DESC As String
    Public Property LOCATION_COMMENTS_DESC() As String
        Get
            Return _LOCATION_COMMENTS_DESC
        End Get
        Set(ByVal Value As String)
            _LOCATION_COMMENTS_DESC = Value
        End Set
    End Property

    Private _METER_NBR As String
    Public Property METER_NBR() As String
        Get
            Return _METER_NBR
        End Get
        Set(ByVal Value As String)
            _METER_NBR = Value
        End Set
    End Property

    Private _CHALK_DT As DateTime
    Public Property CHALK_DT() As DateTime
        Get
            Return _CHALK_DT
        End Get
        Set(ByVal Value As DateTime)
            _CHALK_DT = Value
        End Set
    End Property


    Private _VEH_PLATE_NBR As String
    Public Property VEH_PLATE_NBR() As String
        Get
            Return _VEH_PLATE_NBR
        End Get
        Set(ByVal Value As String)
            _VEH_PLATE_NBR = Value
        End Set
    End Property


    Private _VEH_STATE_ID As Int32
    Public Property VEH_STATE_ID() As Int32
        Get
            Return _VEH_STATE_ID
        End Get
        Set(ByVal Value As Int32)
            _VEH_STATE_ID = Value
        End Set
    End Property

    Private _VEH_STATE_CD As String
    Public Property VEH_STATE_CD() As String
        Get
            Return _VEH_STATE_CD
        End Get
        Set(ByVal Value As String)
            _VEH_STATE_CD = Value
        End Set
    End Property

    Private _VEH_STATE_DESC As String
    Public Property VEH_STATE_DESC() As String
        Get
            Return _VEH_STATE_DESC
        End Get
        Set(ByVal Value As String)
            _VEH_STATE_DESC = Value
        End Set
    End Property

    Private _VEH_VIN_NBR As String
    Public Property VEH_VIN_NBR() As String
        Get
            Return _VEH_VIN_NBR
        End Get
        Set(ByVal Value As String)
            _VEH_VIN_NBR = Value
        End Set
    End Property

    Private _VEH_PLATE_TYPE_ID As Int32
    Public Property VEH_PLATE_TYPE_ID() As Int32
        Get
            Return _VEH_PLATE_TYPE_ID
        End Get
        Set(ByVal Value As Int32)
            _VEH_PLATE_TYPE_ID = Value
        End Set
    End Property

    Private _VEH_PLATE_TYPE_CD As String
    Public Property VEH_PLATE_TYPE_CD() As String
        Get
            Return _VEH_PLATE_TYPE_CD
        End Get
        Set(ByVal Value As String)
            _VEH_PLATE_TYPE_CD = Value
        End Set
    End Property

    Private _VEH_PLATE_TYPE_DESC As String
    Public Property VEH_PLATE_TYPE_DESC() As String
        Get
            Return _VEH_PLATE_TYPE_DESC
        End Get
        Set(ByVal Value As String)
            _VEH_PLATE_TYPE_DESC = Value
        End Set
    End Property

    ''' <summary>
    ''' Stored as free text with no range check; a month of "13" or a non-numeric year is kept and
    ''' saved exactly as given.
    ''' </summary>
    Private _VEH_PLATE_EXP_MONTH As String
    Public Property VEH_PLATE_EXP_MONTH() As String
        Get
            Return _VEH_PLATE_EXP_MONTH
        End Get
        Set(ByVal Value As String)
            _VEH_PLATE_EXP_MONTH = Value
        End Set
    End Property

    Private _VEH_PLATE_EXP_YEAR As String
    Public Property VEH_PLATE_EXP_YEAR() As String
        Get
            Return _VEH_PLATE_EXP_YEAR
        End Get
        Set(ByVal Value As String)
            _VEH_PLATE_EXP_YEAR = Value
        End Set
    End Property

    Private _VEH_MAKE_ID As Int32
    Public Property VEH_MAKE_ID() As Int32
        Get
            Return _VEH_MAKE_ID
        End Get
        Set(ByVal Value As Int32)
            _VEH_MAKE_ID = Value
        End Set
    End Property

    Private _VEH_MAKE_CD As String
    Public Property VEH_MAKE_CD() As String
        Get
            Return _VEH_MAKE_CD
        End Get
        Set(ByVal Value As String)
            _VEH_MAKE_CD = Value
        End Set
    End Property

    Private _VEH_MAKE_DESC As String
    Public Property VEH_MAKE_DESC() As String
        Get
            Return _VEH_MAKE_DESC
        End Get
        Set(ByVal Value As String)
            _VEH_MAKE_DESC = Value
        End Set
    End Property

    Private _VEH_MODEL_ID As Int32
    Public Property VEH_MODEL_ID() As Int32
        Get
            Return _VEH_MODEL_ID
        End Get
        Set(ByVal Value As Int32)
            _VEH_MODEL_ID = Value
        End Set
    End Property

    Private _VEH_MODEL_CD As String
    Public Property VEH_MODEL_CD() As String
        Get
            Return _VEH_MODEL_CD
        End Get
        Set(ByVal Value As String)
            _VEH_MODEL_CD = Value
        End Set
    End Property

    Private _VEH_MODEL_DESC As String
    Public Property VEH_MODEL_DESC() As String
        Get
            Return _VEH_MODEL_DESC
        End Get
        Set(ByVal Value As String)
            _VEH_MODEL_DESC = Value
        End Set
    End Property

    Private _VEH_STYLE_ID As Int32
    Public Property VEH_STYLE_ID() As Int32
        Get
            Return _VEH_STYLE_ID
        End Get
        Set(ByVal Value As Int32)
            _VEH_STYLE_ID = Value
        End Set
    End Property

    Private _VEH_STYLE_CD As String
    Public Property VEH_STYLE_CD() As String
        Get
            Return _VEH_STYLE_CD
        End Get
        Set(ByVal Value As String)
            _VEH_STYLE_CD = Value
        End Set
    End Property

    Private _VEH_STYLE_DESC As String
    Public Property VEH_STYLE_DESC() As String
        Get
            Return _VEH_STYLE_DESC
        End Get
        Set(ByVal Value As String)
            _VEH_STYLE_DESC = Value
        End Set
    End Property

    Private _VEH_COLOR_ID As Int32
    Public Property VEH_COLOR_ID() As Int32
        Get
            Return _VEH_COLOR_ID
        End Get
        Set(ByVal Value As Int32)
            _VEH_COLOR_ID = Value
        End Set
    End Property

    Private _VEH_COLOR_CD As String
    Public Property VEH_COLOR_CD() As String
        Get
            Return _VEH_COLOR_CD
        End Get
        Set(ByVal Value As String)
            _VEH_COLOR_CD = Value
        End Set
    End Property

    Private _VEH_COLOR_DESC As String
    Public Property VEH_COLOR_DESC() As String
        Get
            Return _VEH_COLOR_DESC
        End Get
        Set(ByVal Value As String)
            _VEH_COLOR_DESC = Value
        End Set
    End Property


    ''' <summary>
    ''' A record whose flag was never set reads as "N" rather than Nothing.
    ''' </summary>
    Private _VOID_IND As String
    Public Property VOID_IND() As String
        Get
            ' XmlSerializer reads through this getter, so saving a record with no flag writes "N"
            ' into the file. Loading a file that lacks the element leaves the field Nothing, which
            ' this getter again reports as "N". Setting Nothing restores that default.
            If _VOID_IND Is Nothing Then
                Return "N"
            End If
            Return _VOID_IND
        End Get
        Set(ByVal Value As String)
            _VOID_IND = Value
        End Set
    End Property

    Private _VOID_DT As DateTime
    Public Property VOID_DT() As DateTime
        Get
            Return _VOID_DT
        End Get
        Set(ByVal Value As DateTime)
            _VOID_DT = Value
        End Set
    End Property

    Private _ADDITIONAL_COMMENTS_TXT As String
    Public Property ADDITIONAL_COMMENTS_TXT() As String
        Get
            Return _ADDITIONAL_COMMENTS_TXT
        End Get
        Set(ByVal Value As String)
            _ADDITIONAL_COMMENTS_TXT = Value
        End Set
    End Property


    Private _DEVICE_ID As Int32
    Public Property DEVICE_ID() As Int32
        Get
            Return _DEVICE_ID
        End Get
        Set(ByVal Value As Int32)
            _DEVICE_ID = Value
        End Set
    End Property

    Private _CREATED_BY As Int32
    Public Property CREATED_BY() As Int32
        Get
            Return _CREATED_BY
        End Get
        Set(ByVal Value As Int32)
            _CREATED_BY = Value
        End Set
    End Property

    Private _CREATED_DT As DateTime
    Public Property CREATED_DT() As DateTime
        Get
            Return _CREATED_DT
        End Get
        Set(ByVal Value As DateTime)
            _CREATED_DT = Value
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
#End Region


#Region "PUBLIC METHODS - CITATION"

    ''' <summary>
    ''' Returns the record stored for sCitationNbr, or, when no file exists yet, writes a blank
    ''' record to that path and returns it. The blank record has HH_CITATION_NBR unset, not the
    ''' requested number, so callers must set it before SaveCitation writes to the matching file.
    ''' sCitationNbr must not be Nothing, since ToString is called on it.
    ''' </summary>
    Public Shared Function GetCitation(ByVal sCitationNbr As String) As Citation

        ' No extension is appended: the name is the prefix plus the number exactly as given, so
        ' "123" gives "XMLData\TICKET_123" before GetXmlPath resolves it.
        Dim sXmlFile As String = "XMLData\TICKET_" & sCitationNbr.ToString()

        sXmlFile = DBUtil.GetXmlPath(sXmlFile)

        ' FileMode.Create in this branch would truncate an existing file, so it must stay guarded
        ' by this existence check.
        If Not File.Exists(sXmlFile) Then
            Using _FileStream As New FileStream(sXmlFile, FileMode.Create)
                Dim _EmptyClass As Citation
                Dim _XmlSerializer As New XmlSerializer(GetType(Citation))
                _EmptyClass = New Citation()
                ' The placeholder is written before returning, so the next call for the same
                ' number takes the deserialize branch and gets this blank record back.
                _XmlSerializer.Serialize(_FileStream, _EmptyClass)
                Return _EmptyClass
            End Using
        Else
            Using _FileStream As New FileStream(sXmlFile, FileMode.Open)
                Dim _Citation As Citation
                Dim _XmlSerializer As New XmlSerializer(GetType(Citation))
                ' Elements the class lacks are ignored and missing ones leave their fields at
                ' defaults. A file that is not valid XML for Citation makes Deserialize throw
                ' InvalidOperationException, which reaches the caller after Using closes the
                ' stream.
                _Citation = _
                CType(_XmlSerializer.Deserialize(_FileStream), Citation)

                Return _Citation
            End Using
        End If

    End Function

    ''' <summary>
    ''' Writes the whole record to the file named from its own HH_CITATION_NBR, replacing any
    ''' earlier copy. It returns True when writing finishes; any I/O or serialization failure is
    ''' thrown rather than reported as False.
    ''' </summary>
    Public Shared Function SaveCitation(ByVal _Citation As Citation) As Boolean
        Dim sXmlFile As String = "XMLData\TICKET_" & _Citation.HH_CITATION_NBR
        sXmlFile = DBUtil.GetXmlPath(sXmlFile)

        ' The old file is deleted before the new one is created. If serialization then fails, the
        ' previous copy is already gone and a partly written file may remain.
        If File.Exists(sXmlFile) Then
            File.Delete(sXmlFile)
        End If

        Using _FileStream As New FileStream(sXmlFile, FileMode.Create)
            Dim _XmlSerializer As New XmlSerializer(GetType(Citation))
            _XmlSerializer.Serialize(_FileStream, _Citation)
            Return True
        End Using
    End Function

#End Region


End Class
