''' <summary>
''' Gets the device's unique id from the Windows CE GetDeviceUniqueID call in coredll.dll and
''' formats it as text. A fixed application string, converted one byte per character, is passed as
''' application data, and a 20-byte buffer receives the id. The bytes are written as lowercase
''' two-digit hex with a hyphen before bytes 4, 6, 8 and 10, giving groups of 8-4-4-4-20 digits, 44
''' characters in all.
''' </summary>
Public Class DeviceId

    Private Declare Function GetDeviceUniqueID Lib "coredll.dll" Alias "GetDeviceUniqueID" (<Runtime.InteropServices.In(), Runtime.InteropServices.Out()> _
                                    ByVal appdata() As Byte, ByVal cbApplicationData As Int32, _
                                    ByVal dwDeviceIDVersion As Int32, _
                                    <Runtime.InteropServices.In(), Runtime.InteropServices.Out()> _
                                    ByVal deviceIDOutput() As Byte, _
                                    ByRef pcbDeviceIDOutput As UInt32) As Int32

    Public Shared Function GetDeviceID() As String

        Dim appData As String = "MyApplication"
        Dim binaryAppData(appData.Length - 1) As Byte

        For i As Integer = 0 To appData.Length - 1
            ' Each character becomes one byte, so a character above code 255 would throw on CByte.
            binaryAppData(i) = CByte(AscW(appData.Chars(i)))
        Next

        Dim nApplicationDataBytes As Integer = binaryAppData.Length
        Dim deviceID(19) As Byte
        Dim nDeviceIDOutput As UInteger = 20

        GetDeviceUniqueID(binaryAppData, nApplicationDataBytes, 1, deviceID, nDeviceIDOutput)

        Dim sDeviceID As String = ""
        For i As Integer = 0 To deviceID.Length - 1
            If (i = 4 OrElse i = 6 OrElse i = 8 OrElse _
                 i = 10) = True Then
                sDeviceID = String.Format("{0}-{1}", sDeviceID, deviceID(i).ToString("x2"))
            Else
                sDeviceID = String.Format("{0}{1}", sDeviceID, deviceID(i).ToString("x2"))
            End If
        Next

        Return sDeviceID

    End Function
End Class
