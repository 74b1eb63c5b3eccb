Namespace ZebraDevelopmentSDK
    ''' <summary>
    ''' The print screen's connection settings: the printers of XMLData\ZEBRA_PRINTER to pick from
    ''' and a status line. Picking a printer through PrinterSelected takes its Bluetooth address.
    ''' </summary>
    Public Class ConnectionPanel

        ''' <summary>
        ''' Binding happens in the constructor right after InitializeComponent creates ddPrinter.
        ''' The list is therefore filled before any caller can set PrinterSelected.
        ''' </summary>
        Public Sub New()
            InitializeComponent()

            Dim sError As String = DBUtil.BindDropdown(DBUtil.XML_LU_ZEBRA_PRINTER, ddPrinter, "CODE_ID", "DESCRIPTION")
            ' A non-empty string from BindDropdown is an error text, and it is shown in red on the
            ' status line.
            If sError.Length > 0 Then SetStatus(sError, Color.Red)
        End Sub

        Public Property ConnectionType() As String
            Get
                Return _ConnectionType
            End Get
            Set(ByVal Value As String)
                _ConnectionType = Value
            End Set
        End Property
        Private _ConnectionType As String

        ''' <summary>
        ''' The address starts as "" rather than Nothing. ZebraForm.connectAndRaise passes it to
        ''' BluetoothPrinterConnection, and the PrinterSelected setter replaces it with the
        ''' looked-up address.
        ''' </summary>
        Public Property BluetoothMacAddress() As String
            Get
                Return _BluetoothMacAddress
            End Get
            Set(ByVal Value As String)
                _BluetoothMacAddress = Value
            End Set
        End Property
        Private _BluetoothMacAddress As String = ""

        Public Property IPAddress() As String
            Get
                Return _IPAddress
            End Get
            Set(ByVal Value As String)
                _IPAddress = Value
            End Set
        End Property
        Private _IPAddress As String

        Public Property PortNum() As Integer
            Get
                Return _PortNum
            End Get
            Set(ByVal Value As Integer)
                _PortNum = Value
            End Set
        End Property
        Private _PortNum As Integer

        Public Property SerialComPortName() As String
            Get
                Return _SerialComPortName
            End Get
            Set(ByVal Value As String)
                _SerialComPortName = Value
            End Set
        End Property
        Private _SerialComPortName As String

        Public Property SerialBaudRate() As Integer
            Get
                Return _SerialBaudRate
            End Get
            Set(ByVal Value As Integer)
                _SerialBaudRate = Value
            End Set
        End Property
        Private _SerialBaudRate As Integer

        Public Property SerialDataBits() As Integer
            Get
                Return _SerialDataBits
            End Get
            Set(ByVal Value As Integer)
                _SerialDataBits = Value
            End Set
        End Property
        Private _SerialDataBits As Integer

        Public Property SerialHandshake() As System.IO.Ports.Handshake
            Get
                Return _SerialHandshake
            End Get
            Set(ByVal Value As System.IO.Ports.Handshake)
                _SerialHandshake = Value
            End Set
        End Property
        Private _SerialHandshake As System.IO.Ports.Handshake

        Public Property SerialParity() As System.IO.Ports.Parity
            Get
                Return _SerialParity
            End Get
            Set(ByVal Value As System.IO.Ports.Parity)
                _SerialParity = Value
            End Set
        End Property
        Private _SerialParity As System.IO.Ports.Parity

        Public Property SerialStopBits() As System.IO.Ports.StopBits
            Get
                Return _SerialStopBits
            End Get
            Set(ByVal Value As System.IO.Ports.StopBits)
                _SerialStopBits = Value
            End Set
        End Property
        Private _SerialStopBits As System.IO.Ports.StopBits

        ''' <summary>
        ''' The chosen printer's CODE_ID, 0 when none is chosen. Setting it selects that printer and
        ''' takes its PRINTER_MAC_ADDRESS as the Bluetooth address.
        ''' </summary>
        Public Property PrinterSelected() As Integer
            Get
                ' An index of -1 means no row is selected, as with an empty list. Returning 0
                ' gives callers a single value for no printer.
                If ddPrinter.SelectedIndex = -1 Then Return 0
                ' SelectedValue holds the CODE_ID of the chosen row, and CInt turns it into the
                ' number; for example "3" gives 3.
                Return CInt(ddPrinter.SelectedValue)
            End Get
            Set(ByVal Value As Integer)
                ' The ID is set as text with CStr, the form in which the lists hold their IDs. An
                ' Integer 3 would not be Equal to the text "3".
                ddPrinter.SelectedValue = CStr(Value)
                ' The address is looked up in the printer file by the same CODE_ID, whether or not
                ' the line above found a matching row. The result of GetFieldValue is stored as it
                ' is.
                BluetoothMacAddress = DBUtil.GetFieldValue(DBUtil.GetXmlPath(DBUtil.XML_LU_ZEBRA_PRINTER), "CODE_ID", CStr(Value), "PRINTER_MAC_ADDRESS")
            End Set
        End Property

        ''' <summary>
        ''' ZebraForm reaches this method through updateGuiFromWorkerThread, which moves the call
        ''' onto the UI thread before the label is touched.
        ''' </summary>
        Public Sub SetStatus(ByVal message As String, ByVal color As Color)
            lblStatus.ForeColor = color
            lblStatus.Text = message
        End Sub
    End Class
End Namespace
