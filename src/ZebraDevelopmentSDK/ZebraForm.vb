Imports ZSDK_API.Comm
Imports ZSDK_API.Printer
Imports System.Threading

Namespace ZebraDevelopmentSDK
    ''' <summary>
    ''' The form a print screen inherits. It opens the connection that zebraConnectionPanel names
    ''' on a worker thread, raises connectionEstablished once connected and connectionClosed once
    ''' disconnected; a connection that fails shows why and ends as disconnect does.
    ''' </summary>
    Public Class ZebraForm
        Inherits System.Windows.Forms.Form

        Protected zebraConnectionPanel As ConnectionPanel
        Private connection As ZebraPrinterConnection
        Private printer As ZebraPrinter

        Public Event connectionEstablished()
        Public Event connectionClosed()

        Protected Sub ConnectToPrinterAndPrint()
            ' Handlers of connectionClosed call Invoke, which needs the window handle, even when
            ' the connection fails before the form is shown.
            If Not IsHandleCreated Then CreateHandle()

            Dim worker As New Thread(AddressOf connectAndRaise)
            worker.IsBackground = True
            worker.Start()
        End Sub

        Private Sub connectAndRaise()
            updateGuiFromWorkerThread("Connecting... Please wait...", Color.Goldenrod)
            Try
                connection = New BluetoothPrinterConnection(zebraConnectionPanel.BluetoothMacAddress)
                connection.Open()
                printer = New ZebraPrinter()
            Catch ex As ZebraPrinterConnectionException
                updateGuiFromWorkerThread("Unable to connect with printer: " & ex.Message, Color.Red)
                disconnect()
                Return
            End Try

            updateGuiFromWorkerThread("Connected", Color.Green)
            RaiseEvent connectionEstablished()
        End Sub

        Protected Function getPrinter() As ZebraPrinter
            Return printer
        End Function

        Protected Function getConnection() As ZebraPrinterConnection
            Return connection
        End Function

        Protected Sub disconnect()
            If connection IsNot Nothing Then connection.Close()
            connection = Nothing
            printer = Nothing
            RaiseEvent connectionClosed()
        End Sub

        ''' <summary>
        ''' Writes the status line of the connection panel on the UI thread.
        ''' </summary>
        Protected Sub updateGuiFromWorkerThread(ByVal message As String, ByVal color As Color)
            If InvokeRequired Then
                Invoke(New Action(Of String, Color)(AddressOf updateGuiFromWorkerThread), message, color)
            Else
                zebraConnectionPanel.SetStatus(message, color)
            End If
        End Sub
    End Class
End Namespace
