Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Lays out the device's XMLData and the server's data for a test, resets the session, and
''' answers the message boxes a test opens.
''' </summary>
Public Module TestSupport
    Public ReadOnly AppDir As String = Path.GetDirectoryName(GetType(DBUtil).Assembly.Location)
    Public ReadOnly XmlDir As String = Path.Combine(AppDir, "XMLData")
    Public ServerDir As String
    Public PrinterDir As String

    ''' <summary>
    ''' A new device: only the files that ship with the program. A synced device also holds the
    ''' server's tables, as the first sync writes them, and the officer JSMITH of agency 07 is
    ''' logged in on device H3.
    ''' </summary>
    Public Function LayOutDevice(ByVal synced As Boolean) As SessionVariables
        For Each sFile As String In Directory.GetFiles(XmlDir)
            If Not sFile.EndsWith("HH_SETUP_USER_TB.xml") AndAlso Not sFile.EndsWith("HH_AGENCIES_TB.xml") Then File.Delete(sFile)
        Next
        ServerDir = FreshDir("server")
        For Each sFile As String In Directory.GetFiles(Path.Combine(AppDir, "ServerData"))
            File.Copy(sFile, Path.Combine(ServerDir, Path.GetFileName(sFile)))
            If synced AndAlso Not sFile.EndsWith("SYNC_MONITOR.xml") Then File.Copy(sFile, Path.Combine(XmlDir, Path.GetFileName(sFile)))
        Next
        PrinterDir = FreshDir("printer")
        Environment.SetEnvironmentVariable("HANDHELD_SERVER_DATA", ServerDir)
        Environment.SetEnvironmentVariable("PRINTER_OUTPUT_DIR", PrinterDir)

        GetType(SessionVariables).GetField("_Singleton", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, Nothing)
        Dim session As SessionVariables = SessionVariables.GetSingleton
        If synced Then
            session.LoginUserID = 11
            session.LoginUserName = "JSMITH"
            session.LoginFullName = "John Smith"
            session.LoginPassword = Encrypt.EncStr("smith1")
            session.AgencyCode = "07"
            session.DeviceID = 3
        End If
        Return session
    End Function

    Private Function FreshDir(ByVal sName As String) As String
        Dim sDir As String = Path.Combine(Path.GetTempPath(), "dalvevia-tests-" & sName)
        If Directory.Exists(sDir) Then Directory.Delete(sDir, True)
        Directory.CreateDirectory(sDir)
        Return sDir
    End Function

    ''' <summary>
    ''' Calls a form's private handler as its control would.
    ''' </summary>
    Public Sub Run(ByVal target As Object, ByVal sMethod As String)
        Dim method As MethodInfo = target.GetType().GetMethod(sMethod, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance)
        Try
            method.Invoke(target, New Object() {Nothing, EventArgs.Empty})
        Catch ex As TargetInvocationException
            Throw ex.InnerException
        End Try
    End Sub

    Public Function Field(Of T)(ByVal target As Object, ByVal sName As String) As T
        Return CType(target.GetType().GetField(sName, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(target), T)
    End Function

    Public Sub SavePrinter(ByVal sPrinterId As String)
        Dim objUserPref As UserPref = UserPref.GetUserPref()
        objUserPref.PRINTER_ID = sPrinterId
        UserPref.SaveUserPref(objUserPref)
    End Sub

    ''' <summary>
    ''' Writes a citation up to review through MainForm, saves it as Save/Print does and clears it.
    ''' </summary>
    Public Function SaveCitation(ByVal f As MainForm, ByVal sPlate As String) As String
        CitationTests.WriteUpToReview(f, sPlate)
        Dim sCitationNbr As String = SessionVariables.GetSingleton.CurrentCitationNbr
        Assert.Equal("", f.GetType.GetMethod("SaveCitation", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, New Object() {Now}))
        DBUtil.ClearCitationInMemory(SessionVariables.GetSingleton)
        Return sCitationNbr
    End Function

    Public Function PrinterOutput(ByVal sMacAddress As String) As String
        Dim sFile As String = Path.Combine(PrinterDir, sMacAddress.Replace(":", "") & ".prn")
        Return If(File.Exists(sFile), File.ReadAllText(sFile), "")
    End Function

    Public Function TicketPath(ByVal sCitationNbr As String) As String
        Return Path.Combine(XmlDir, "TICKET_" & sCitationNbr & ".xml")
    End Function
End Module

''' <summary>
''' While a test runs, each message box that opens is answered in turn (OK or Yes once the given
''' answers run out) and its text kept; each other open dialog is handed to the given action at
''' every tick, till it closes.
''' </summary>
Public Class UserAtScreen
    Implements IDisposable

    Public ReadOnly Messages As New List(Of String)
    Private ReadOnly _Answers As Queue(Of DialogResult)
    Private ReadOnly _OnDialog As Action(Of Form)
    Private WithEvents _Timer As New Timer With {.Interval = 100}

    Public Sub New(Optional ByVal onDialog As Action(Of Form) = Nothing, Optional ByVal answers() As DialogResult = Nothing)
        _OnDialog = onDialog
        _Answers = New Queue(Of DialogResult)(If(answers, New DialogResult() {}))
        _Timer.Start()
    End Sub

    Private Sub Tick(ByVal sender As Object, ByVal e As EventArgs) Handles _Timer.Tick
        For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList
            If frm.GetType.Name = "MessageBoxForm" Then
                Messages.Add(frm.Text & ": " & CStr(frm.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(frm)))
                frm.DialogResult = If(_Answers.Count > 0, _Answers.Dequeue, If(frm.Text.EndsWith("?"), DialogResult.Yes, DialogResult.OK))
            ElseIf frm.Modal AndAlso _OnDialog IsNot Nothing Then
                _OnDialog(frm)
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _Timer.Stop()
    End Sub
End Class
