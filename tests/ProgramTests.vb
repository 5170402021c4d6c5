Imports System.IO
Imports Microsoft.Win32

'The Windows programs that the panel starts, as their stand-ins recorded them.
Public Class ProgramTests

    ''' <summary>
    ''' Each row gives the type, the button's grid corner and the expected log line, with {0} filled
    ''' by the install folder. The same button opens the license or the solution that matches the
    ''' type. What follows " in " is the working folder.
    ''' </summary>
    <Theory>
    <InlineData(E_TYPE.ET_RELEASE, lCol3, lRow1, "Wordpad.exe <{0}\AGCSN_EULA.rtf>")>
    <InlineData(E_TYPE.ET_SOURCE, lCol3, lRow1, "Wordpad.exe <{0}\AGCSN_SC_EULA.rtf>")>
    <InlineData(E_TYPE.ET_TRIAL, lCol2, lRow2, "devenv.exe <{0}\AGCSN_TR.sln>")>
    <InlineData(E_TYPE.ET_SOURCE, lCol2, lRow2, "devenv.exe <{0}\AGCSN_SC.sln>")>
    Public Sub LicenseAndSolutionOpenTheFileOfTheType(ByVal lType As E_TYPE, ByVal lX As Integer, ByVal lY As Integer, ByVal sRecorded As String)
        SetEdition(E_PL.CSN, lType)
        Using oMain As fMain = ShowMain()
            ' Adding 1 puts the click one pixel inside the button's rectangle from its top-left
            ' corner.
            Assert.StartsWith(String.Format(sRecorded, g_sPath) & " in ", Recorded(Sub() Mouse(oMain, lX + 1, lY + 1)))
        End Using
    End Sub

    ''' <summary>
    ''' Under VC, main's button at column 2, row 2 opens the solution dialog. Under CSN, the rows
    ''' above show that same button starting devenv directly.
    ''' </summary>
    <Fact>
    Public Sub SolutionDialogOpensMfcInVisualStudioAndTheAccessDatabase()
        Dim sMFC As String = ""
        Dim sAccess As String = ""
        SetEdition(E_PL.VC, E_TYPE.ET_RELEASE)
        Using oMain As fMain = ShowMain()
            ClickToModal(oMain, lCol2 + 1, lRow2 + 1, Sub(oSolution)
                                                         ' The dialog's buttons at column 1, rows 2 and 3,
                                                         ' start devenv and Access with their files.
                                                         sMFC = Recorded(Sub() Mouse(oSolution, lCol1 + 1, lRow2 + 1))
                                                         sAccess = Recorded(Sub() Mouse(oSolution, lCol1 + 1, lRow3 + 1))
                                                         ClickExit(oSolution)
                                                     End Sub)
        End Using
        Assert.StartsWith("devenv.exe <" & g_sPath & "\AGVC_TR.sln> in ", sMFC)
        ' The database path lies in a subfolder of the install folder.
        Assert.StartsWith("MSACCESS.EXE <" & g_sPath & "\AGVCCONACC2003\AGVCCONACC2003.mdb> in ", sAccess)
    End Sub

    ''' <summary>
    ''' The test removes the App Paths key so that mp_GetAppPath finds no key and returns "".
    ''' DeleteSubKey throws when the key is missing, so the key must be registered before the test
    ''' runs.
    ''' </summary>
    <Fact>
    Public Sub DevEnvPathIsEmptyWhenVisualStudioIsNotRegistered()
        Const sKey As String = "SOFTWARE\Microsoft\Windows\CurrentVersion\App Paths\devenv.exe"
        Dim sRegistered As String = g_GetDevEnvPath()
        Registry.LocalMachine.DeleteSubKey(sKey)
        Try
            Assert.Equal("", g_GetDevEnvPath())
        Finally
            ' This runs in Finally so that later tests still find devenv. CreateSubKey recreates
            ' the key, and SetValue with "" restores its default value.
            Registry.LocalMachine.CreateSubKey(sKey).SetValue("", sRegistered)
        End Try
    End Sub

    <Fact>
    Public Sub UtilitiesRunRegsvr32UISystemInfoAndSetPermissions()
        ' The Notepad button writes a file into this folder. The files already there are noted, so
        ' the set difference leaves exactly the new one.
        Dim sCALLAREL As String = Path.Combine(Environment.GetEnvironmentVariable("TEMP"), "CALLAREL")
        Dim oBefore As String() = If(Directory.Exists(sCALLAREL), Directory.GetFiles(sCALLAREL), {})
        Dim sRegsvr32UI As String = ""
        Dim sNotepad As String = ""
        Dim sIcacls As String = ""
        SetEdition(E_PL.VC, E_TYPE.ET_RELEASE)
        Using oMain As fMain = ShowMain()
            ClickToModal(oMain, lCol1 + 1, lRow2 + 1, Sub(oUtilities)
                                                         sRegsvr32UI = Recorded(Sub() Mouse(oUtilities, lCol3 + 1, lRow1 + 1))
                                                         sNotepad = Recorded(Sub() Mouse(oUtilities, lCol1 + 1, lRow2 + 1))
                                                         sIcacls = Recorded(Sub() Mouse(oUtilities, lCol3 + 1, lRow3 + 1))
                                                         ClickExit(oUtilities)
                                                     End Sub)
        End Using
        ' regsvr32UI is recorded with no arguments, only its working folder.
        Assert.StartsWith("regsvr32UI.exe in ", sRegsvr32UI)

        'Mono's argument parser drops the backslashes of the unquoted path; the name gets through.
        Dim sFile As String = Assert.Single(Directory.GetFiles(sCALLAREL).Except(oBefore))
        ' The file holds the MB_SUPPORTINFO body, which is the support information without the two
        ' leading lines of a mail.
        Assert.Contains(GetMailBody(E_MAILBODY.MB_SUPPORTINFO), File.ReadAllText(sFile))
        Assert.StartsWith("Notepad.exe <", sNotepad)
        Assert.Contains(Path.GetFileName(sFile) & "> in ", sNotepad)

        ' The log puts each argument in angle brackets, so the quoted install folder arrives as
        ' one argument without its quotes.
        Assert.StartsWith("icacls.exe <" & g_sPath & "> </grant> <*S-1-5-32-545:(OI)(CI)M> </T> in ", sIcacls)
    End Sub

End Class
