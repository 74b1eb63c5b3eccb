' Builds a parking-citation printout for a Zebra printer chosen in the connection panel, then
' moves the user to the next screen through the shared SessionVariables singleton. The constructor
' and the reprint handler call ConnectToPrinterAndPrint. The base raises connectionEstablished,
' whose handler sendLabel asks getConfigLabel for bytes in the printer's language, writes them and
' disconnects. connectionClosed goes through Invoke to updateConnectButton, which asks whether the
' print worked. For CPCL, agency data comes from the HH_AGENCY_TB XML through a DataSet, or from
' GetAgencyInfo's streamed reader if that fails, and PrintTicket lays out a header label whose
' height follows its content.
Imports ZSDK_API.Comm
Imports ZSDK_API.Printer
Imports System
Imports System.Data
Imports System.Drawing
Imports System.ComponentModel
Imports System.Threading
Imports System.Windows.Forms
Imports System.Text

Namespace ZebraDevelopmentSDK
	<System.ComponentModel.DesignerCategory("Code")> _
	Public Partial Class frmPrinterConnection
		Inherits ZebraForm
        ''' <summary>
        ''' Shared session state: it holds the citation fields printed on the label and the form
        ''' names this form sets before it closes.
        ''' </summary>
        Private CitationInfo As SessionVariables = SessionVariables.GetSingleton()

		''' <summary>
		''' The events are wired before the first connection attempt, so sendLabel and
		''' connectionIsClosed already handle the print that this constructor starts.
		''' </summary>
		Public Sub New()
           
            InitializeComponent()

            AddHandler connectionEstablished, AddressOf Me.sendLabel
            AddHandler connectionClosed, AddressOf Me.connectionIsClosed

            ' zebraConnectionPanel must refer to this form's designer panel before ConnectionType
            ' and PrinterSelected are set on it.
            Me.zebraConnectionPanel = Me.connectionPanel
            Me.zebraConnectionPanel.ConnectionType = "Bluetooth(R)"

            Dim objUserPref As UserPref = UserPref.GetUserPref
            ' A saved PRINTER_ID of 0 or less keeps the panel's default selection. Any error while
            ' reading the preference is ignored, and printing still starts.
            Try
                If objUserPref.PRINTER_ID > 0 Then
                    Me.zebraConnectionPanel.PrinterSelected = objUserPref.PRINTER_ID
                End If
            Catch ex As Exception
            End Try

            ' The connect button and options menu are disabled around the automatic first print,
            ' so the user cannot start another connection or open options during it.
            Me.connectButton.Enabled = False
            Me.mnuItmOptions.Enabled = False

            Call Me.ConnectToPrinterAndPrint()

            Me.connectButton.Enabled = True
            Me.mnuItmOptions.Enabled = True

        End Sub

        Private Sub ReprintCitation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
            Me.connectButton.Enabled = False
            Me.mnuItmOptions.Enabled = False
            ' The current selection is assigned back to the panel before reconnecting, so the
            ' reprint uses the same printer value.
            Me.zebraConnectionPanel.PrinterSelected = Me.zebraConnectionPanel.PrinterSelected

            Call Me.ConnectToPrinterAndPrint()

            Me.connectButton.Enabled = True
            Me.mnuItmOptions.Enabled = True
        End Sub
		''' <summary>
		''' Unlike the Start Over menu item, this clears the citation without asking and also sets
		''' RedirectToFormName.
		''' </summary>
		Private Sub StartOver_Click(ByVal sender As Object, ByVal e As EventArgs)
            DBUtil.ClearCitationInMemory(CitationInfo)
            CitationInfo.CallingFormName = "MainForm"
            CitationInfo.RedirectToFormName = "ValidatePlate"
            CitationInfo.FormNameToShow = "ValidatePlate"

            ' A failure to close is shown in lblErrorMsg instead of propagating.
            Try
                Me.Close()
            Catch ex As Exception
                Me.lblErrorMsg.Text = ex.Message
            End Try
		End Sub
		''' <summary>
		''' Runs as the connectionEstablished handler, and its status messages go through
		''' updateGuiFromWorkerThread. The printer's control language decides between ZPL and CPCL
		''' output in getConfigLabel. A Nothing printer skips sending but still reaches disconnect.
		''' </summary>
		Public Sub sendLabel()
			Dim printer As ZebraPrinter = getPrinter()

			If printer IsNot Nothing Then
                Try
                    Dim printerLanguage As PrinterLanguage = printer.GetPrinterControlLanguage()
                    Dim configLabel As Byte() = getConfigLabel(printerLanguage)

                    ' The bytes are written raw on the open connection. An empty array, from a
                    ' blanked PrintTicket label or a language other than ZPL or CPCL, sends no
                    ' label.
                    getConnection.Write(configLabel)
                    Me.updateGuiFromWorkerThread("Sending Data To Printer", Color.CornflowerBlue)

                    ' Sleep for 3 seconds...allow data to be sent to the printer..
                    Thread.Sleep(3000)
                Catch ex As Exception
                    Me.updateGuiFromWorkerThread(ex.Message, Color.Red)
                End Try
			End If


			' regardless of the outcome, always disconnect at the end of your print job
			disconnect()

		End Sub
		''' <summary>
		''' Invoke runs updateConnectButton on the thread that owns the form, because it touches
		''' controls and shows a message box. Invoke blocks the caller until that dialog is
		''' answered.
		''' </summary>
		Public Sub connectionIsClosed()
			Invoke(New EventHandler(AddressOf updateConnectButton))
		End Sub
        ''' <summary>
        ''' Goes to the main form and clears CallingFormName. The citation stays in memory.
        ''' </summary>
        Private Sub mnuItmGoToMain_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuItmGoToMain.Click
            CitationInfo.CallingFormName = ""
            CitationInfo.FormNameToShow = "MainForm"
            Me.Close()
        End Sub
        ''' <summary>
        ''' After confirmation, this clears the citation and goes to ValidatePlate.
        ''' RedirectToFormName is left as it is, unlike in StartOver_Click.
        ''' </summary>
        Private Sub mnuItmStartOver_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuItmStartOver.Click
            If MsgBox("Are you sure you want to clear this citation and start a blank one?", MsgBoxStyle.YesNo, "Start Over?") = MsgBoxResult.Yes Then
                DBUtil.ClearCitationInMemory(CitationInfo)
                CitationInfo.CallingFormName = "MainForm"
                CitationInfo.FormNameToShow = "ValidatePlate"
                Me.Close()
            End If
        End Sub
        ''' <summary>
        ''' Goes back to CitationReview without touching the citation or CallingFormName.
        ''' </summary>
        Private Sub mnuItmPrevious_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuItmPrevious.Click
            CitationInfo.FormNameToShow = "CitationReview"
            Me.Close()
        End Sub
        ''' <summary>
        ''' Logging out sets LoginUserID to 0 but leaves the citation in memory.
        ''' </summary>
        Private Sub mnuItmLogOut_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuItmLogOut.Click
            If MsgBox("Are you sure you want to log out?", MsgBoxStyle.YesNo, "Log Out?") = MsgBoxResult.Yes Then
                CitationInfo.LoginUserID = 0
                CitationInfo.FormNameToShow = "MainForm"
                Me.Close()
            End If
        End Sub
		''' <summary>
		''' Answering No only re-enables the controls and keeps the form open, so the same citation
		''' can be printed again. Yes clears it and returns to CitationList when that was the
		''' caller, otherwise to ValidatePlate.
		''' </summary>
		Private Sub updateConnectButton(ByVal sender As Object, ByVal e As EventArgs)
			connectButton.Enabled = True
			mnuItmOptions.Enabled = True

            If MsgBox("Did the citation print successfully? Click ""Yes"" to write a new citation or ""No"" to reprint the citation.", MsgBoxStyle.YesNo, "Printed Successfully?") = MsgBoxResult.Yes Then
                DBUtil.ClearCitationInMemory(CitationInfo)
                CitationInfo.CurrentCitationNbr = ""
                If CitationInfo.CallingFormName.Equals("CitationList") Then
                    CitationInfo.FormNameToShow = "CitationList"
                Else
                    CitationInfo.FormNameToShow = "ValidatePlate"
                End If
                ' CallingFormName is overwritten only after the check above has used it.
                CitationInfo.CallingFormName = "MainForm"
                Try
                    Me.Close()
                Catch ex As Exception
                    Me.lblErrorMsg.Text = ex.Message
                End Try
            End If
        End Sub
        ''' <summary>
        ''' Returns the label as bytes in the system's default ANSI code page. ZPL gets a fixed
        ''' label with no citation data, CPCL gets the citation, and any other language leaves the
        ''' string empty, giving a zero-length array. Any exception shows a message box and falls
        ''' through to a single space byte.
        ''' </summary>
        Private Function getConfigLabel(ByVal printerLanguage As PrinterLanguage) As Byte()
            Try
                Dim configLabel As String = ""
                If printerLanguage = PrinterLanguage.ZPL Then
                    ' ^XA and ^XZ open and close the format. ^FO with ^GB draws a box, and ^FT
                    ' with ^A0N places one line of text ended by ^FS.
                    configLabel = "^XA" + "^FO17,16^GB379,371,8^FS" + _
                    "^FT65,255^A0N,135,134^FDCLEMIS HANDHELD^FS" + _
                    "^XZ"
                ElseIf printerLanguage = PrinterLanguage.CPCL Then
                    ' The dataset stays empty if ReadXml fails. It is still passed to PrintTicket,
                    ' which reads the same first row again.
                    Dim dsAgency As New DataSet
                    Dim agencyNm As String = ""
                    Dim agencyDesc1 As String = ""
                    Dim agencyDesc2 As String = ""
                    Dim agencyAddr1 As String = ""
                    Dim agencyAddr2 As String = ""
                    Dim NotesAgency() As String = {" ", " ", " "}
                    Dim payPlatform As String = ""
                    Dim paymentUrl As String = ""
                    Try
                        ' Only the first row of the first table is used. A missing file, table,
                        ' row or column throws and switches to GetAgencyInfo.
                        dsAgency.ReadXml(DBUtil.GetXmlPath("XMLData\HH_AGENCY_TB"))
                        agencyNm = dsAgency.Tables(0).Rows(0).Item("AGENCY_NAME").ToString
                        agencyDesc1 = dsAgency.Tables(0).Rows(0).Item("AGENCY_DESC_1").ToString
                        agencyDesc2 = dsAgency.Tables(0).Rows(0).Item("AGENCY_DESC_2").ToString
                        agencyAddr1 = dsAgency.Tables(0).Rows(0).Item("ADDRESS_LINE_1").ToString
                        ' City, state and ZIP form one line, for example "Springfield, IL 62701".
                        agencyAddr2 = dsAgency.Tables(0).Rows(0).Item("CITY_NM").ToString & ", " & dsAgency.Tables(0).Rows(0).Item("STATE_CD").ToString & " " & dsAgency.Tables(0).Rows(0).Item("ZIP_CD").ToString
                        ' NOTES3 holds "~"-separated flags. Position 0 is "TEST TICKET", 1 is
                        ' "WITH HEADER" and 2 is "COMMENTS". Only the whole string is trimmed and
                        ' upper-cased, so "test ticket~with header~comments" matches, but spaces
                        ' around a "~" make that flag fail to match. Two "~" are appended, so a
                        ' flag left out reads as empty.
                        NotesAgency = (dsAgency.Tables(0).Rows(0).Item("NOTES3").ToString.Trim.ToUpper & "~~").Split("~"c)
                        ' Only an exact "Y", after trimming and upper-casing, turns on the
                        ' payment-website lines.
                        payPlatform = dsAgency.Tables(0).Rows(0).Item("USE_PAYMENT_SYSTEM_IND").ToString.Trim.ToUpper
                        paymentUrl = dsAgency.Tables(0).Rows(0).Item("PAYMENT_URL_TXT").ToString.Trim
                    Catch ex As Exception
                        ' This fallback never assigns NotesAgency, so it keeps its three-blank
                        ' default and the header branch is not taken. GetAgencyInfo fields are
                        ' indexed 0 to 9. Index 4, ADDRESS_LINE_2, is not printed.
                        Dim arrAgency() As String = GetAgencyInfo().Split("~"c)
                        agencyNm = arrAgency(0)
                        agencyDesc1 = arrAgency(1)
                        agencyDesc2 = arrAgency(2)
                        agencyAddr1 = arrAgency(3)
                        agencyAddr2 = arrAgency(5) & ", " & arrAgency(6) & " " & arrAgency(7)
                        payPlatform = arrAgency(8)
                        paymentUrl = arrAgency(9)
                    End Try

                    ' If the read fails after NOTES3 has been parsed, those flags survive even
                    ' though the fallback ran, so this branch can still be taken. configLabel is
                    ' still empty here, and PrintTicket fills it through ByRef, so its result is
                    ' returned unchanged.
                    If NotesAgency(1).Equals("WITH HEADER") Then
                        PrintTicket(configLabel, dsAgency)
                        Return System.Text.Encoding.Default.GetBytes(configLabel)
                    End If

                    ' CPCL header: offset 0, 200 by 200 dpi, a fixed height of 1200 dots and one
                    ' copy. Every later command ends with CRLF, and PRINT closes the format.
                    configLabel = "! 0 200 200 1200 1" + vbCrLf

                    If NotesAgency(1).Equals("WITH HEADER") Then
                        configLabel += "CENTER" + vbCrLf
                        configLabel += ("T 5 0 0 10 " & "PARKING VIOLATION") + vbCrLf
                        configLabel += "LEFT" & vbCrLf
                        configLabel += "IL 22 35 446 35 17" + vbCrLf
                        configLabel += "CENTER" + vbCrLf
                        configLabel += ("T 5 1 0 60 " & agencyNm) + vbCrLf
                        If agencyDesc1.Trim.Length > 0 Then
                            configLabel += ("T 5 0 0 115 " & agencyDesc1) + vbCrLf
                        End If
                        If agencyDesc2.Trim.Length > 0 Then
                            configLabel += ("T 5 0 0 146 " & agencyDesc2) + vbCrLf
                        End If
                        If agencyAddr1.Trim.Length > 0 Then
                            configLabel += ("T 5 0 0 182 " & agencyAddr1) + vbCrLf
                        End If
                        If agencyAddr2.Trim.Length > 0 Then
                            configLabel += ("T 5 0 0 216 " & agencyAddr2) + vbCrLf
                        End If

                        configLabel += "LEFT" & vbCrLf
                        configLabel += "IL 22 242 446 242 17" + vbCrLf
                    End If

                    ' From here the y positions are fixed and do not move with content, so fields
                    ' that could run long are cut with Mid: the comment to 25 characters and the
                    ' violation to 30.
                    configLabel += "CENTER" + vbCrLf
                    configLabel += ("T 7 1 0 280 Citation # " & CitationInfo.CurrentCitationNbr) & vbCrLf
                    configLabel += "LEFT" & vbCrLf
                    ' ML 25 starts a multi-line block at the position given by the next T line.
                    ' Each following text line goes 25 dots below the last, until ENDML.
                    configLabel += "ML 25" & vbCrLf
                    configLabel += "T 7 0 39 340" & vbCrLf
                    configLabel += "Issue Date: " & CitationInfo.CitationDate.ToShortDateString & vbCrLf
                    configLabel += "Issue Time: " & CitationInfo.CitationDate.ToShortTimeString & vbCrLf
                    configLabel += CitationInfo.LoginFullName & vbCrLf
                    configLabel += "Loc: " & CitationInfo.LocationDesc & vbCrLf
                    configLabel += "Meter/Spot: " & CitationInfo.LocationMeterNbr & vbCrLf
                    ' Mid is 1-based and returns the whole string when it is shorter than the
                    ' length asked for.
                    If NotesAgency(2).Equals("COMMENTS") Then configLabel += "Comment: " & Mid(CitationInfo.LocationCommentsDesc, 1, 25) & vbCrLf
                    configLabel += "ENDML" & vbCrLf
                    configLabel += ("T 7 1 39 515 Viol: " & Mid(CitationInfo.ViolationDesc, 1, 30)) & vbCrLf
                    configLabel += ("T 7 1 39 560 Fine Amount: $" & CitationInfo.ViolationFee.ToString) & vbCrLf
                    If CitationInfo.ViolationFeeDesc.Length > 0 Then
                        configLabel += ("T 7 1 39 605 (" & CitationInfo.ViolationFeeDesc & ")") & vbCrLf
                    End If

                    ' The test marker sits in the gap between the fee lines and the divider at
                    ' 665.
                    If NotesAgency(0).Equals("TEST TICKET") Then
                        configLabel += "CENTER" & vbCrLf
                        configLabel += "T 7 0 0 650 TEST CITATION... PLEASE VOID..." & vbCrLf
                    End If

                    configLabel += "T 0 2 2 665 -------------------------------------------------------" & vbCrLf

                    configLabel += "CENTER" & vbCrLf
                    configLabel += "T 7 0 0 685 Vehicle Information" & vbCrLf
                    configLabel += "LEFT" & vbCrLf
                    configLabel += "T 0 2 1 705 -------------------------------------------------------" & vbCrLf

                    configLabel += "ML 25" & vbCrLf
                    configLabel += "T 7 0 39 725" & vbCrLf
                    configLabel += "Plate Info: " & CitationInfo.PlateStateCode & " " & CitationInfo.PlateNbr & " " & CitationInfo.PlateTypeCode & vbCrLf
                    configLabel += "Make: " & CitationInfo.VehMakeDesc & " " & vbCrLf
                    configLabel += "Model: " & CitationInfo.VehModelDesc & " " & vbCrLf
                    configLabel += "Style: " & CitationInfo.VehStyleDesc & vbCrLf
                    configLabel += "Color: " & CitationInfo.VehColorDesc & vbCrLf
                    configLabel += "ENDML" & vbCrLf

                    configLabel += "CENTER" & vbCrLf
                    ' A Code 128 barcode of the citation number is placed at y 865, and the same
                    ' number is printed as text beneath it at 920.
                    configLabel += ("BARCODE 128 1 1 50 10 865 " & CitationInfo.CurrentCitationNbr) & vbCrLf
                    configLabel += ("T 7 0 0 920 " & CitationInfo.CurrentCitationNbr) & vbCrLf

                    ' The URL block starts at 950 in font 0. The URL is neither wrapped nor cut
                    ' here.
                    If payPlatform.Equals("Y") Then
                        configLabel += "ML 25" & vbCrLf
                        configLabel += "T 0 2 0 950" & vbCrLf
                        configLabel += "Online Payment Website: " & vbCrLf
                        configLabel += paymentUrl & vbCrLf
                        configLabel += "ENDML" & vbCrLf
                        configLabel += "LEFT" & vbCrLf
                    End If

                    If NotesAgency(1).Equals("WITH HEADER") Then
                        configLabel += "IL 22 1020 446 1020 35" + vbCrLf
                    End If
                    configLabel += "PRINT" + vbCrLf
                End If
                Return System.Text.Encoding.Default.GetBytes(configLabel)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally

            End Try
            ' Reached only through the catch above, so a failure sends a single space rather than
            ' nothing.
            Return System.Text.Encoding.Default.GetBytes(" ")
        End Function

        ''' <summary>
        ''' Builds the header-style CPCL label in configLabel. yCor tracks the next free y position,
        ''' so optional and wrapped lines push everything below them down. The CPCL header is added
        ''' last, with the final yCor as the label height, so configLabel must be empty on entry.
        ''' </summary>
        Private Sub PrintTicket(ByRef configLabel As String, ByVal dsData As DataSet)

            ' yCor starts at 0 and holds a running y coordinate in dots.
            Dim yCor As Integer
            Dim agencyNm As String = ""
            Dim agencyDesc1 As String = ""
            Dim agencyDesc2 As String = ""
            Dim agencyAddr1 As String = ""
            Dim agencyAddr2 As String = ""
            ' The flags stay blank unless the dataset read reaches NOTES3, so a fallback read
            ' prints neither the test marker nor the comment.
            Dim NotesAgency() As String = {" ", " ", " "}
            Dim payPlatform As String = ""
            Dim paymentUrl As String = ""


            ' Re-reads the row getConfigLabel used. The fallback repeats that method's mapping of
            ' GetAgencyInfo fields.
            Try
                agencyNm = dsData.Tables(0).Rows(0).Item("AGENCY_NAME").ToString
                agencyDesc1 = dsData.Tables(0).Rows(0).Item("AGENCY_DESC_1").ToString
                agencyDesc2 = dsData.Tables(0).Rows(0).Item("AGENCY_DESC_2").ToString
                agencyAddr1 = dsData.Tables(0).Rows(0).Item("ADDRESS_LINE_1").ToString
                agencyAddr2 = dsData.Tables(0).Rows(0).Item("CITY_NM").ToString & ", " & dsData.Tables(0).Rows(0).Item("STATE_CD").ToString & " " & dsData.Tables(0).Rows(0).Item("ZIP_CD").ToString
                NotesAgency = (dsData.Tables(0).Rows(0).Item("NOTES3").ToString.Trim.ToUpper & "~~").Split("~"c)
                payPlatform = dsData.Tables(0).Rows(0).Item("USE_PAYMENT_SYSTEM_IND").ToString.Trim.ToUpper
                paymentUrl = dsData.Tables(0).Rows(0).Item("PAYMENT_URL_TXT").ToString.Trim
            Catch ex As Exception
                Dim arrAgency() As String = GetAgencyInfo().Split("~"c)
                agencyNm = arrAgency(0)
                agencyDesc1 = arrAgency(1)
                agencyDesc2 = arrAgency(2)
                agencyAddr1 = arrAgency(3)
                agencyAddr2 = arrAgency(5) & ", " & arrAgency(6) & " " & arrAgency(7)
                payPlatform = arrAgency(8)
                paymentUrl = arrAgency(9)
            End Try

            Try
                '*************************************************
                ' Header
                yCor += 60
                configLabel += "CENTER" & vbCrLf
                configLabel += ("T 5 0 0 10 " & "PARKING VIOLATION") & vbCrLf
                configLabel += "LEFT" & vbCrLf
                configLabel += "IL 22 35 446 35 17" + vbCrLf
                configLabel += "CENTER" & vbCrLf
                configLabel += "T 5 1 0 " & yCor.ToString & " " & agencyNm & vbCrLf
                '*************************************************
                ' Other Header
                If agencyDesc1.Trim.Length > 0 Then
                    yCor += 55
                    configLabel += "T 5 0 0 " & yCor.ToString & " " & agencyDesc1 & vbCrLf
                End If
                ' yCor is forced to 115 whether or not the first description printed, so the lines
                ' below keep the same start. With every field present, positions run 145, 182 and
                ' 216, then the rule at 242 and the citation number at 280. Without agencyDesc2
                ' they run 152, 186, 212 and 250.
                yCor = 115
                If agencyDesc2.Trim.Length > 0 Then
                    yCor += 30
                    configLabel += "T 5 0 0 " & yCor.ToString & " " & agencyDesc2 & vbCrLf
                End If
                If agencyAddr1.Trim.Length > 0 Then
                    yCor += 37
                    configLabel += "T 5 0 0 " & yCor.ToString & " " & agencyAddr1 & vbCrLf
                End If
                If agencyAddr2.Trim.Length > 0 Then
                    yCor += 34
                    configLabel += "T 5 0 0 " & yCor.ToString & " " & agencyAddr2 & vbCrLf
                End If
                '*************************************************
                ' LINE
                yCor += 26
                configLabel += "LEFT" & vbCrLf
                configLabel += "IL 22 " & yCor.ToString & " 446 " & yCor.ToString & " 17" + vbCrLf

                '*************************************************
                'Citation #
                yCor += 38
                configLabel += "CENTER" & vbCrLf
                configLabel += "T 7 1 0 " & yCor.ToString & " Citation # " & CitationInfo.CurrentCitationNbr & vbCrLf
                '*************************************************
                ' Issuing individual info
                configLabel += "LEFT" & vbCrLf
                ' The block starts 60 dots below the citation number. Its three lines (date, time
                ' and the user's full name) take 3 × 25 = 75 dots, which is added before the
                ' location lines.
                yCor += 60
                configLabel += "ML 25" & vbCrLf
                configLabel += "T 7 0 39 " & yCor.ToString & vbCrLf
                configLabel += "Issue Date: " & CitationInfo.CitationDate.ToShortDateString & vbCrLf
                configLabel += "Issue Time: " & CitationInfo.CitationDate.ToShortTimeString & vbCrLf
                configLabel += CitationInfo.LoginFullName & vbCrLf
                '*************************************************
                ' Location
                yCor += 75
                ' A value over 20 characters breaks at the last space within its first 20. "123
                ' MAIN STREET NORTH" has that space at index 15, so line one is "123 MAIN STREET
                ' -", and line two starts at that space with up to 20 characters, indented to
                ' follow "Location: ". With no space in the first 20, Mid gets a negative length
                ' and throws, and the catch blanks the whole label.
                If CitationInfo.LocationDesc.Length > 20 Then
                    yCor += 50
                    configLabel += ("Location: " & Mid(CitationInfo.LocationDesc, 1, Mid(CitationInfo.LocationDesc, 1, 20).LastIndexOf(" "))) & " -" & vbCrLf
                    configLabel += "          " & Mid(CitationInfo.LocationDesc, Mid(CitationInfo.LocationDesc, 1, 20).LastIndexOf(" ") + 1, 20) & vbCrLf
                Else
                    yCor += 25
                    configLabel += ("Location: " & CitationInfo.LocationDesc) & vbCrLf
                End If
                ' The same split rule applies at 18 characters. The 12 spaces line the second part
                ' up after "Meter/Spot: ". Two lines add 50 dots and one line adds 25.
                If CitationInfo.LocationMeterNbr.Length > 18 Then
                    yCor += 50
                    configLabel += ("Meter/Spot: " & Mid(CitationInfo.LocationMeterNbr, 1, Mid(CitationInfo.LocationMeterNbr, 1, 18).LastIndexOf(" "))) & " -" & vbCrLf
                    configLabel += "            " & Mid(CitationInfo.LocationMeterNbr, Mid(CitationInfo.LocationMeterNbr, 1, 18).LastIndexOf(" ") + 1, 20) & vbCrLf
                Else
                    yCor += 25
                    configLabel += ("Meter/Spot: " & CitationInfo.LocationMeterNbr) & vbCrLf
                End If
                ' Comment lines add 65 or 40 dots rather than multiples of 25, which leaves extra
                ' room before the violation line. The second comment line is not indented.
                If NotesAgency(2).Equals("COMMENTS") Then
                    If CitationInfo.LocationCommentsDesc.Length > 25 Then
                        yCor += 65
                        configLabel += ("Comment: " & Mid(CitationInfo.LocationCommentsDesc, 1, Mid(CitationInfo.LocationCommentsDesc, 1, 25).LastIndexOf(" "))) & " -" & vbCrLf
                        configLabel += Mid(CitationInfo.LocationCommentsDesc, Mid(CitationInfo.LocationCommentsDesc, 1, 25).LastIndexOf(" ") + 1, 30) & vbCrLf
                    Else
                        yCor += 40
                        configLabel += ("Comment: " & CitationInfo.LocationCommentsDesc) & vbCrLf
                    End If
                End If
                ' ENDML closes the block, and yCor now points just below it, where the violation
                ' text starts.
                configLabel += "ENDML" & vbCrLf
                '*************************************************
                ' Violation
                If CitationInfo.ViolationDesc.Length > 25 Then
                    configLabel += "T 7 1 39 " & yCor.ToString & " Viol: " & Mid(CitationInfo.ViolationDesc, 1, Mid(CitationInfo.ViolationDesc, 1, 25).LastIndexOf(" ")) & " -" & vbCrLf
                    yCor += 45
                    configLabel += "T 7 1 39 " & yCor.ToString & "" & Mid(CitationInfo.ViolationDesc, Mid(CitationInfo.ViolationDesc, 1, 25).LastIndexOf(" ") + 1, 35) & vbCrLf
                    yCor += 45
                Else
                    configLabel += "T 7 1 39 " & yCor.ToString & " Viol: " & Mid(CitationInfo.ViolationDesc, 1, 30) & vbCrLf
                    yCor += 45
                End If
                configLabel += "T 7 1 39 " & yCor.ToString & " Fine Amount: $" & CitationInfo.ViolationFee.ToString & vbCrLf
                yCor += 45
                ' The fee description is wrapped in parentheses. When it is longer than 30
                ' characters, it is split at the last space in its first 30.
                If CitationInfo.ViolationFeeDesc.Length > 0 Then
                    If CitationInfo.ViolationFeeDesc.Length > 30 Then
                        configLabel += "T 7 1 39 " & yCor.ToString & " (" & Mid(CitationInfo.ViolationFeeDesc, 1, Mid(CitationInfo.ViolationFeeDesc, 1, 30).LastIndexOf(" ")) & " -" & vbCrLf
                        yCor += 45
                        configLabel += "T 7 1 39 " & yCor.ToString & "" & Mid(CitationInfo.ViolationFeeDesc, Mid(CitationInfo.ViolationFeeDesc, 1, 30).LastIndexOf(" ") + 1, 30) & ")" & vbCrLf
                        yCor += 45
                    Else
                        configLabel += "T 7 1 39 " & yCor.ToString & " (" & CitationInfo.ViolationFeeDesc & ")" & vbCrLf
                        yCor += 45
                    End If
                End If
                '*************************************************
                ' TEST
                If NotesAgency(0).Equals("TEST TICKET") Then
                    configLabel += "CENTER" & vbCrLf
                    configLabel += "T 7 0 0 " & yCor.ToString & " TEST CITATION... PLEASE VOID..." & vbCrLf
                    yCor += 15
                End If
                configLabel += "T 0 2 2 " & yCor.ToString & " -------------------------------------------------------" & vbCrLf
                '*************************************************
                ' Vehicle Information
                yCor += 20
                configLabel += "CENTER" & vbCrLf
                configLabel += "T 7 0 0 " & yCor.ToString & " Vehicle Information" & vbCrLf
                yCor += 20
                configLabel += "LEFT" & vbCrLf
                configLabel += "T 0 2 1 " & yCor.ToString & " -------------------------------------------------------" & vbCrLf
                ' Inside this block the text lines are spaced by ML 25, while yCor advances 20 per
                ' line and then 40 before the barcode.
                yCor += 20
                configLabel += "ML 25" & vbCrLf
                configLabel += "T 7 0 39 " & yCor.ToString & vbCrLf
                yCor += 20
                configLabel += "Plate: " & CitationInfo.PlateStateCode & " " & CitationInfo.PlateNbr & " " & CitationInfo.PlateTypeCode & vbCrLf
                yCor += 20
                configLabel += "Make: " & CitationInfo.VehMakeDesc & " " & vbCrLf
                yCor += 20
                configLabel += "Model: " & CitationInfo.VehModelDesc & " " & vbCrLf
                yCor += 20
                configLabel += "Style: " & CitationInfo.VehStyleDesc & vbCrLf
                yCor += 20
                configLabel += "Color: " & CitationInfo.VehColorDesc & vbCrLf
                '*************************************************
                ' BARCODE
                yCor += 40
                configLabel += "ENDML" & vbCrLf
                configLabel += "CENTER" & vbCrLf
                ' The barcode is 50 dots high, so the text copy of the number is placed 55 dots
                ' below its top.
                configLabel += "BARCODE 128 1 1 50 10 " & yCor.ToString & " " & CitationInfo.CurrentCitationNbr & vbCrLf
                yCor += 55
                configLabel += "T 7 0 0 " & yCor.ToString & " " & CitationInfo.CurrentCitationNbr & vbCrLf
                yCor += 30
                '*************************************************
                ' Online payment website
                If payPlatform.Equals("Y") Then
                    configLabel += "ML 25" & vbCrLf
                    configLabel += "T 0 2 0 " & yCor.ToString & vbCrLf
                    configLabel += "Online Payment Website: " & vbCrLf
                    configLabel += paymentUrl & vbCrLf
                    configLabel += "ENDML" & vbCrLf
                    configLabel += "LEFT" & vbCrLf
                    yCor += 75
                End If
                ' The closing rule is 30 dots thick at yCor, and 70 more dots of margin give the
                ' label height. For example, yCor 900 after the citation number, with the payment
                ' block, puts the rule at 975 and gives a height of 1045.
                configLabel += "IL 22 " & yCor.ToString & " 446 " & yCor.ToString & " 30" + vbCrLf
                yCor += 70
                ' The CPCL header can only be written once the height is known, so it is put in
                ' front of the commands already built.
                configLabel = "! 0 200 200 " & yCor.ToString & " 1" & vbCrLf & configLabel
                configLabel += "PRINT" + vbCrLf
            Catch ex As Exception
                MsgBox(ex.Message)
                ' A partial label, without its header line or PRINT, is not sent.
                configLabel = ""
            End Try
        End Sub
        ''' <summary>
        ''' Streams the agency XML and expects the elements after AGENCY_NAME in exactly this order.
        ''' ReadElementString throws on any other name, which is caught here, so the method returns
        ''' ten empty fields.
        ''' </summary>
        Private Function GetAgencyInfo() As String
            ' Declared outside the Try so the Finally can close a reader that was opened before an
            ' exception.
            Dim reader As System.Xml.XmlTextReader = Nothing
            Try
                Dim XMLFilePath As String = DBUtil.GetXmlPath("XMLData\HH_AGENCY_TB")

                Dim agencyNm As String = ""
                Dim agencyDesc1 As String = ""
                Dim agencyDesc2 As String = ""
                Dim agencyAddr1 As String = ""
                Dim agencyAddr2 As String = ""
                Dim agencyCity As String = ""
                Dim agencyState As String = ""
                Dim agencyZip As String = ""
                Dim agencyPayPlat As String = ""
                Dim agencyPaymentUrl As String = ""
                reader = New System.Xml.XmlTextReader(XMLFilePath)
                reader.WhitespaceHandling = System.Xml.WhitespaceHandling.None
                ' Two reads move past the first two nodes before the scan. With whitespace
                ' ignored, the loop then reads node by node.
                reader.Read()
                reader.Read()

                ' If AGENCY_NAME appears more than once, the last record's values win. If it never
                ' appears, all ten fields come back empty, but no error is raised.
                Do While (reader.EOF = False)
                    reader.Read()
                    If (reader.IsStartElement) Then
                        If reader.Name.Equals("AGENCY_NAME") Then
                            ' Each ReadElementString reads one element's text and moves to the
                            ' next node. PHONE_NBR through ACTIVE_IND are read and dropped only so
                            ' the reader reaches the payment fields.
                            agencyNm = reader.ReadElementString("AGENCY_NAME")
                            agencyDesc1 = reader.ReadElementString("AGENCY_DESC_1")
                            agencyDesc2 = reader.ReadElementString("AGENCY_DESC_2")
                            agencyAddr1 = reader.ReadElementString("ADDRESS_LINE_1")
                            agencyAddr2 = reader.ReadElementString("ADDRESS_LINE_2")
                            agencyCity = reader.ReadElementString("CITY_NM")
                            agencyState = reader.ReadElementString("STATE_CD")
                            agencyZip = reader.ReadElementString("ZIP_CD")
                            reader.ReadElementString("PHONE_NBR")
                            reader.ReadElementString("COURT_ID")
                            reader.ReadElementString("NOTES1")
                            reader.ReadElementString("NOTES2")
                            reader.ReadElementString("CREATED_BY")
                            reader.ReadElementString("CREATED_DT")
                            reader.ReadElementString("ACTIVE_IND")
                            agencyPayPlat = reader.ReadElementString("USE_PAYMENT_SYSTEM_IND")
                            agencyPaymentUrl = reader.ReadElementString("PAYMENT_URL_TXT")
                        End If
                    End If
                Loop

                reader.Close()

                ' A value that itself contains "~" would shift every later field for the callers
                ' that split this string.
                Return agencyNm & "~" & agencyDesc1 & "~" & agencyDesc2 & "~" & agencyAddr1 & "~" & agencyAddr2 & "~" & agencyCity & "~" & agencyState & "~" & agencyZip & "~" & agencyPayPlat & "~" & agencyPaymentUrl
            Catch ex As Exception
                ' The error is shown on the form rather than raised, so callers always get a
                ' string to split.
                Me.lblErrorMsg.Text = ex.Message
            Finally
                If reader IsNot Nothing Then reader.Close()
            End Try
            Return "~~~~~~~~~"

        End Function 'GetAgencyInfo

    End Class
End Namespace
