''' <summary>
''' The one session object every form shares: navigation names, the logged-in user and the
''' citation being written. Strings start as "" and numbers as 0. The IDs of list choices are
''' kept as the lists hold them, as text, since a ComboBox finds its SelectedValue by Equals.
''' </summary>
Public Class SessionVariables
    ''' <summary>
    ''' The instance is created on the first GetSingleton call and kept for the life of the process.
    ''' Nothing resets it, so each value stays from one login or citation to the next until some
    ''' caller writes it again.
    ''' </summary>
    Private Shared _Singleton As SessionVariables

    ''' <summary>
    ''' The constructor is private, so GetSingleton is the only way to get an instance and every
    ''' form shares the one it returns.
    ''' </summary>
    Private Sub New()
    End Sub

    Public Shared Function GetSingleton() As SessionVariables
        ' The first call creates the object, and every later call returns that same reference.
        ' Login, MainView and UserPref.XmlFileName therefore all read and write the same fields.
        If _Singleton Is Nothing Then _Singleton = New SessionVariables
        Return _Singleton
    End Function

    ''' <summary>
    ''' This is the name of the screen to open once the current form closes. Login writes
    ''' SCREEN_MAIN_VIEW or "CloseApp", and MainView.ShowNext writes the chosen screen's name. It
    ''' starts as "", so no screen is named until some form sets it.
    ''' </summary>
    Public Property FormNameToShow() As String
        Get
            Return _FormNameToShow
        End Get
        Set(ByVal Value As String)
            _FormNameToShow = Value
        End Set
    End Property
    Private _FormNameToShow As String = ""

    ''' <summary>
    ''' This property tells the next screen which form sent it. MainView writes SCREEN_MAIN_VIEW.
    ''' Login writes "ReloadDropDowns", which is not a screen name but a marker that the lists must
    ''' be bound again for the new user.
    ''' </summary>
    Public Property CallingFormName() As String
        Get
            Return _CallingFormName
        End Get
        Set(ByVal Value As String)
            _CallingFormName = Value
        End Set
    End Property
    Private _CallingFormName As String = ""

    Public Property RedirectToFormName() As String
        Get
            Return _RedirectToFormName
        End Get
        Set(ByVal Value As String)
            _RedirectToFormName = Value
        End Set
    End Property
    Private _RedirectToFormName As String = ""

    Public Property GenericTableName() As String
        Get
            Return _GenericTableName
        End Get
        Set(ByVal Value As String)
            _GenericTableName = Value
        End Set
    End Property
    Private _GenericTableName As String = ""

    ''' <summary>
    ''' 0 means no one is logged in: MainView_Load tests for 0, and Log Out writes 0. Login sets the
    ''' property from the USER_ID column with CInt. UserPref appends this number to its file name,
    ''' so preferences read while the value is 0 use the file ending in 0.
    ''' </summary>
    Public Property LoginUserID() As Integer
        Get
            Return _LoginUserID
        End Get
        Set(ByVal Value As Integer)
            _LoginUserID = Value
        End Set
    End Property
    Private _LoginUserID As Integer

    Public Property LoginUserName() As String
        Get
            Return _LoginUserName
        End Get
        Set(ByVal Value As String)
            _LoginUserName = Value
        End Set
    End Property
    Private _LoginUserName As String = ""

    Public Property LoginFullName() As String
        Get
            Return _LoginFullName
        End Get
        Set(ByVal Value As String)
            _LoginFullName = Value
        End Set
    End Property
    Private _LoginFullName As String = ""

    ''' <summary>
    ''' The property holds the output of Encrypt.EncStr, the same form as the PASSWORD column that
    ''' Login compared it with, not the typed text.
    ''' </summary>
    Public Property LoginPassword() As String
        Get
            Return _LoginPassword
        End Get
        Set(ByVal Value As String)
            _LoginPassword = Value
        End Set
    End Property
    Private _LoginPassword As String = ""

    ''' <summary>
    ''' The value is copied at login from the user row's AGENCY_CD column through ToString. A DBNull
    ''' there becomes "".
    ''' </summary>
    Public Property AgencyCode() As String
        Get
            Return _AgencyCode
        End Get
        Set(ByVal Value As String)
            _AgencyCode = Value
        End Set
    End Property
    Private _AgencyCode As String = ""

    ''' <summary>
    ''' At login this is read from the first row of the device table once a sync has written that
    ''' file. Until then it comes from the user row's DEVICE_ID. Both paths go through CInt, so a
    ''' value that is not numeric throws during login.
    ''' </summary>
    Public Property DeviceID() As Integer
        Get
            Return _DeviceID
        End Get
        Set(ByVal Value As Integer)
            _DeviceID = Value
        End Set
    End Property
    Private _DeviceID As Integer

    ''' <summary>
    ''' This value comes from DeviceId.GetDeviceID() at each login, apart from the numeric DeviceID
    ''' taken from the tables.
    ''' </summary>
    Public Property HandheldUniqueDeviceID() As String
        Get
            Return _HandheldUniqueDeviceID
        End Get
        Set(ByVal Value As String)
            _HandheldUniqueDeviceID = Value
        End Set
    End Property
    Private _HandheldUniqueDeviceID As String = ""

    Public Property CurrentCitationNbr() As String
        Get
            Return _CurrentCitationNbr
        End Get
        Set(ByVal Value As String)
            _CurrentCitationNbr = Value
        End Set
    End Property
    Private _CurrentCitationNbr As String = ""

    Public Property CitationUserID() As Integer
        Get
            Return _CitationUserID
        End Get
        Set(ByVal Value As Integer)
            _CitationUserID = Value
        End Set
    End Property
    Private _CitationUserID As Integer

    Public Property CitationDate() As Date
        Get
            Return _CitationDate
        End Get
        Set(ByVal Value As Date)
            _CitationDate = Value
        End Set
    End Property
    ''' <summary>
    ''' CDate parses the text by the current culture, but because day and month are both 1, the
    ''' result is the same date in any order. Unlike ChalkDate, which keeps Date's own default, an
    ''' unset citation date therefore reads as 1/1/1900.
    ''' </summary>
    Private _CitationDate As Date = CDate("1/1/1900")

    Public Property PlateNbr() As String
        Get
            Return _PlateNbr
        End Get
        Set(ByVal Value As String)
            _PlateNbr = Value
        End Set
    End Property
    Private _PlateNbr As String = ""

    Public Property PlateStateID() As String
        Get
            Return _PlateStateID
        End Get
        Set(ByVal Value As String)
            _PlateStateID = Value
        End Set
    End Property
    ''' <summary>
    ''' The plate state is kept as ID, code and description. The ID starts as the text "0", the same
    ''' default that UserPref gives PLATE_STATE_ID.
    ''' </summary>
    Private _PlateStateID As String = "0"

    Public Property PlateStateCode() As String
        Get
            Return _PlateStateCode
        End Get
        Set(ByVal Value As String)
            _PlateStateCode = Value
        End Set
    End Property
    Private _PlateStateCode As String = ""

    Public Property PlateStateDesc() As String
        Get
            Return _PlateStateDesc
        End Get
        Set(ByVal Value As String)
            _PlateStateDesc = Value
        End Set
    End Property
    Private _PlateStateDesc As String = ""

    Public Property PlateTypeID() As String
        Get
            Return _PlateTypeID
        End Get
        Set(ByVal Value As String)
            _PlateTypeID = Value
        End Set
    End Property
    Private _PlateTypeID As String = "0"

    Public Property PlateTypeCode() As String
        Get
            Return _PlateTypeCode
        End Get
        Set(ByVal Value As String)
            _PlateTypeCode = Value
        End Set
    End Property
    Private _PlateTypeCode As String = ""

    Public Property PlateTypeDesc() As String
        Get
            Return _PlateTypeDesc
        End Get
        Set(ByVal Value As String)
            _PlateTypeDesc = Value
        End Set
    End Property
    Private _PlateTypeDesc As String = ""

    ''' <summary>
    ''' Month and year are separate strings that start as "". UserPref keeps only a year,
    ''' PLATE_EXP_YEAR.
    ''' </summary>
    Public Property ExpDateMonth() As String
        Get
            Return _ExpDateMonth
        End Get
        Set(ByVal Value As String)
            _ExpDateMonth = Value
        End Set
    End Property
    Private _ExpDateMonth As String = ""

    Public Property ExpDateYear() As String
        Get
            Return _ExpDateYear
        End Get
        Set(ByVal Value As String)
            _ExpDateYear = Value
        End Set
    End Property
    Private _ExpDateYear As String = ""

    Public Property VehMakeID() As String
        Get
            Return _VehMakeID
        End Get
        Set(ByVal Value As String)
            _VehMakeID = Value
        End Set
    End Property
    Private _VehMakeID As String = "0"

    Public Property VehMakeCode() As String
        Get
            Return _VehMakeCode
        End Get
        Set(ByVal Value As String)
            _VehMakeCode = Value
        End Set
    End Property
    Private _VehMakeCode As String = ""

    Public Property VehMakeDesc() As String
        Get
            Return _VehMakeDesc
        End Get
        Set(ByVal Value As String)
            _VehMakeDesc = Value
        End Set
    End Property
    Private _VehMakeDesc As String = ""

    Public Property VehModelID() As String
        Get
            Return _VehModelID
        End Get
        Set(ByVal Value As String)
            _VehModelID = Value
        End Set
    End Property
    Private _VehModelID As String = "0"

    Public Property VehModelCode() As String
        Get
            Return _VehModelCode
        End Get
        Set(ByVal Value As String)
            _VehModelCode = Value
        End Set
    End Property
    Private _VehModelCode As String = ""

    Public Property VehModelDesc() As String
        Get
            Return _VehModelDesc
        End Get
        Set(ByVal Value As String)
            _VehModelDesc = Value
        End Set
    End Property
    Private _VehModelDesc As String = ""

    Public Property VehStyleID() As String
        Get
            Return _VehStyleID
        End Get
        Set(ByVal Value As String)
            _VehStyleID = Value
        End Set
    End Property
    Private _VehStyleID As String = "0"

    Public Property VehStyleCode() As String
        Get
            Return _VehStyleCode
        End Get
        Set(ByVal Value As String)
            _VehStyleCode = Value
        End Set
    End Property
    Private _VehStyleCode As String = ""

    Public Property VehStyleDesc() As String
        Get
            Return _VehStyleDesc
        End Get
        Set(ByVal Value As String)
            _VehStyleDesc = Value
        End Set
    End Property
    Private _VehStyleDesc As String = ""

    Public Property VehColorID() As String
        Get
            Return _VehColorID
        End Get
        Set(ByVal Value As String)
            _VehColorID = Value
        End Set
    End Property
    Private _VehColorID As String = "0"

    Public Property VehColorCode() As String
        Get
            Return _VehColorCode
        End Get
        Set(ByVal Value As String)
            _VehColorCode = Value
        End Set
    End Property
    Private _VehColorCode As String = ""

    Public Property VehColorDesc() As String
        Get
            Return _VehColorDesc
        End Get
        Set(ByVal Value As String)
            _VehColorDesc = Value
        End Set
    End Property
    Private _VehColorDesc As String = ""

    Public Property ViolationID() As String
        Get
            Return _ViolationID
        End Get
        Set(ByVal Value As String)
            _ViolationID = Value
        End Set
    End Property
    Private _ViolationID As String = "0"

    Public Property ViolationDesc() As String
        Get
            Return _ViolationDesc
        End Get
        Set(ByVal Value As String)
            _ViolationDesc = Value
        End Set
    End Property
    Private _ViolationDesc As String = ""

    ''' <summary>
    ''' The fee is a Double that starts at 0. Its display text is kept apart in ViolationFeeDesc, so
    ''' writing one does not change the other.
    ''' </summary>
    Public Property ViolationFee() As Double
        Get
            Return _ViolationFee
        End Get
        Set(ByVal Value As Double)
            _ViolationFee = Value
        End Set
    End Property
    Private _ViolationFee As Double

    Public Property ViolationFeeDesc() As String
        Get
            Return _ViolationFeeDesc
        End Get
        Set(ByVal Value As String)
            _ViolationFeeDesc = Value
        End Set
    End Property
    Private _ViolationFeeDesc As String = ""

    Public Property LocationID() As String
        Get
            Return _LocationID
        End Get
        Set(ByVal Value As String)
            _LocationID = Value
        End Set
    End Property
    Private _LocationID As String = "0"

    Public Property LocationCode() As String
        Get
            Return _LocationCode
        End Get
        Set(ByVal Value As String)
            _LocationCode = Value
        End Set
    End Property
    Private _LocationCode As String = ""

    Public Property LocationDesc() As String
        Get
            Return _LocationDesc
        End Get
        Set(ByVal Value As String)
            _LocationDesc = Value
        End Set
    End Property
    Private _LocationDesc As String = ""

    Public Property LocationMeterNbr() As String
        Get
            Return _LocationMeterNbr
        End Get
        Set(ByVal Value As String)
            _LocationMeterNbr = Value
        End Set
    End Property
    Private _LocationMeterNbr As String = ""

    ''' <summary>
    ''' This ID is an Integer that starts at 0, unlike text IDs such as LocationID. Code that moves
    ''' it to or from a list needs CStr or CInt, as ConnectionPanel.PrinterSelected does with its
    ''' printer ID.
    ''' </summary>
    Public Property LocationCommentsID() As Integer
        Get
            Return _LocationCommentsID
        End Get
        Set(ByVal Value As Integer)
            _LocationCommentsID = Value
        End Set
    End Property
    Private _LocationCommentsID As Integer

    Public Property LocationCommentsCode() As String
        Get
            Return _LocationCommentsCode
        End Get
        Set(ByVal Value As String)
            _LocationCommentsCode = Value
        End Set
    End Property
    Private _LocationCommentsCode As String = ""

    Public Property LocationCommentsDesc() As String
        Get
            Return _LocationCommentsDesc
        End Get
        Set(ByVal Value As String)
            _LocationCommentsDesc = Value
        End Set
    End Property
    Private _LocationCommentsDesc As String = ""

    Public Property PrivateCommentsDesc() As String
        Get
            Return _PrivateCommentsDesc
        End Get
        Set(ByVal Value As String)
            _PrivateCommentsDesc = Value
        End Set
    End Property
    Private _PrivateCommentsDesc As String = ""

    Public Property PublicCommentsDesc() As String
        Get
            Return _PublicCommentsDesc
        End Get
        Set(ByVal Value As String)
            _PublicCommentsDesc = Value
        End Set
    End Property
    Private _PublicCommentsDesc As String = ""

    ''' <summary>
    ''' Like LocationCommentsID, this is an Integer rather than the text form the list-choice IDs
    ''' above use.
    ''' </summary>
    Public Property PermitID() As Integer
        Get
            Return _PermitID
        End Get
        Set(ByVal Value As Integer)
            _PermitID = Value
        End Set
    End Property
    Private _PermitID As Integer

    Public Property PermitDesc() As String
        Get
            Return _PermitDesc
        End Get
        Set(ByVal Value As String)
            _PermitDesc = Value
        End Set
    End Property
    Private _PermitDesc As String = ""

    Public Property ChalkDate() As Date
        Get
            Return _ChalkDate
        End Get
        Set(ByVal Value As Date)
            _ChalkDate = Value
        End Set
    End Property
    ''' <summary>
    ''' There is no initializer here, so an unset chalk date is Date's default of 1/1/0001, not the
    ''' 1/1/1900 that CitationDate uses.
    ''' </summary>
    Private _ChalkDate As Date

    Public Property VIN() As String
        Get
            Return _VIN
        End Get
        Set(ByVal Value As String)
            _VIN = Value
        End Set
    End Property
    Private _VIN As String = ""

    Public Property Additional_Comments_Txt() As String
        Get
            Return _Additional_Comments_Txt
        End Get
        Set(ByVal Value As String)
            _Additional_Comments_Txt = Value
        End Set
    End Property
    Private _Additional_Comments_Txt As String = ""

    ''' <summary>
    ''' This is an Integer that starts at 0, not a Boolean, so callers compare it with numbers.
    ''' </summary>
    Public Property ReloadUserDropdown() As Integer
        Get
            Return _ReloadUserDropdown
        End Get
        Set(ByVal Value As Integer)
            _ReloadUserDropdown = Value
        End Set
    End Property
    Private _ReloadUserDropdown As Integer

    ''' <summary>
    ''' This Integer starts at 0, the same type and default as UserPref's RUN_ON_WAKEUP.
    ''' </summary>
    Public Property IsWakeupFeatureOn() As Integer
        Get
            Return _IsWakeupFeatureOn
        End Get
        Set(ByVal Value As Integer)
            _IsWakeupFeatureOn = Value
        End Set
    End Property
    Private _IsWakeupFeatureOn As Integer
End Class
