' Stand-in for the mobile label printer and its SDK (ZSDK_API), with only what the print screen
' calls. A Bluetooth connection writes the bytes it is sent to a file named after the printer's
' MAC address, in the folder PRINTER_OUTPUT_DIR names, else Printer\ beside the program. The
' stand-in printer is a mobile printer, so it speaks CPCL.
Imports System.IO

Namespace ZSDK_API.Comm
    Public Class ZebraPrinterConnectionException
        Inherits Exception

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub
    End Class

    Public Interface ZebraPrinterConnection
        Sub Open()
        Sub Write(ByVal data() As Byte)
        Sub Close()
    End Interface

    Public Class BluetoothPrinterConnection
        Implements ZebraPrinterConnection

        Private _MacAddress As String
        Private _Output As FileStream

        Public Sub New(ByVal macAddress As String)
            _MacAddress = If(macAddress, "").Trim
        End Sub

        ''' <summary>
        ''' Fails as a device does when no printer answers at the address: here, an empty one.
        ''' </summary>
        Public Sub Open() Implements ZebraPrinterConnection.Open
            If _MacAddress.Length = 0 Then
                Throw New ZebraPrinterConnectionException("Could not connect to device: no Bluetooth address given")
            End If
            Dim sFolder As String = Environment.GetEnvironmentVariable("PRINTER_OUTPUT_DIR")
            If String.IsNullOrEmpty(sFolder) Then sFolder = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Printer")
            Directory.CreateDirectory(sFolder)
            _Output = New FileStream(Path.Combine(sFolder, _MacAddress.Replace(":", "") & ".prn"), FileMode.Append)
        End Sub

        Public Sub Write(ByVal data() As Byte) Implements ZebraPrinterConnection.Write
            If _Output Is Nothing Then Throw New ZebraPrinterConnectionException("Connection is not open")
            _Output.Write(data, 0, data.Length)
            _Output.Flush()
        End Sub

        Public Sub Close() Implements ZebraPrinterConnection.Close
            If _Output IsNot Nothing Then _Output.Close()
            _Output = Nothing
        End Sub
    End Class
End Namespace

Namespace ZSDK_API.Printer
    Public Enum PrinterLanguage
        ZPL
        CPCL
    End Enum

    Public Class ZebraPrinter
        Public Function GetPrinterControlLanguage() As PrinterLanguage
            Return PrinterLanguage.CPCL
        End Function
    End Class
End Namespace
