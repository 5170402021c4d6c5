Imports System.Configuration

Public Enum E_MOUSEACTIONS
    MA_CLICK = 0
    MA_HOVER = 1
End Enum

'Product line
Public Enum E_PL
    VBN = 0
    CSN = 1
    CSW = 2
    VC = 3
End Enum

'Folder variant
Public Enum E_DIR
    NET40 = 0
    NET45 = 1
    NET46 = 2
End Enum

Public Enum E_TYPE
    ET_RELEASE = 0
    ET_TRIAL = 1
    ET_SOURCE = 2
End Enum

Public Enum E_MAILBODY
    MB_DONOTDELETE = 0
    MB_SUPPORTINFO = 1
End Enum

Public Module modGeneral

    'Button grid of the 520 x 400 screens. Row 1 is used only in columns 3 and 4, because the
    'labels sit at the top left; a rectangle button spans two columns.
    Public Const lCol1 As Integer = 30
    Public Const lCol2 As Integer = 150
    Public Const lCol3 As Integer = 270
    Public Const lCol4 As Integer = 390
    Public Const lRow1 As Integer = 30
    Public Const lRow2 As Integer = 160
    Public Const lRow3 As Integer = 280
    Public Const lNormalWidth As Integer = 100
    Public Const lNormalHeight As Integer = 90
    Public Const lRectangleWidth As Integer = 220

    'Edition, from the settings
    Public g_lPL As E_PL
    Public g_lDir As E_DIR
    Public g_lType As E_TYPE
    Public g_sVersion As String
    'Install folder, the folder the program runs from
    Public g_sPath As String
    'Address that answers the newest version of a product line
    Public g_sUpdateURL As String

    '************************************************************************
    '* Procedure : Main()
    '* Purpose   : Read the edition from the settings and run the main window.
    '************************************************************************
    Public Sub Main()

        g_lPL = [Enum].Parse(GetType(E_PL), ConfigurationManager.AppSettings("PL"))
        g_lDir = [Enum].Parse(GetType(E_DIR), ConfigurationManager.AppSettings("Dir"))
        g_lType = [Enum].Parse(GetType(E_TYPE), ConfigurationManager.AppSettings("Type"))
        g_sVersion = ConfigurationManager.AppSettings("Version")
        g_sUpdateURL = ConfigurationManager.AppSettings("UpdateURL")
        g_sPath = Application.StartupPath

        Application.Run(New fMain())

    End Sub

    '************************************************************************
    '* Procedure : g_GetType()
    '* Purpose   : Name of the edition's type, as the labels show it.
    '************************************************************************
    Public Function g_GetType() As String

        Select Case g_lType
            Case E_TYPE.ET_RELEASE
                Return "Release"
            Case E_TYPE.ET_TRIAL
                Return "Trial"
            Case Else
                Return "Source Code"
        End Select

    End Function

    '************************************************************************
    '* Procedure : g_RunProgram()
    '* Purpose   : Start a program with the arguments as the caller built them, in
    '*             sWorkingFolder unless it is "", and wait for it to end when bWait is set.
    '************************************************************************
    Public Sub g_RunProgram(ByVal sProgram As String, ByVal sArguments As String, ByVal sWorkingFolder As String, ByVal bWait As Boolean)

        Dim oProcess As New Process

        oProcess.StartInfo.FileName = sProgram
        oProcess.StartInfo.Arguments = sArguments
        If sWorkingFolder <> "" Then
            oProcess.StartInfo.WorkingDirectory = sWorkingFolder
        End If
        oProcess.Start()
        If bWait Then
            oProcess.WaitForExit()
        End If

    End Sub

    '************************************************************************
    '* Procedure : g_GetDevEnvPath()
    '* Purpose   : Full path of Visual Studio's devenv.exe, "" when it is not registered.
    '************************************************************************
    Public Function g_GetDevEnvPath() As String

        Return mp_GetAppPath("devenv.exe")

    End Function

    '************************************************************************
    '* Procedure : g_GetAccessPath()
    '* Purpose   : Full path of Access's MSACCESS.EXE, "" when it is not registered.
    '************************************************************************
    Public Function g_GetAccessPath() As String

        Return mp_GetAppPath("MSACCESS.EXE")

    End Function

    '************************************************************************
    '* Procedure : mp_GetAppPath()
    '* Purpose   : Default value of the program's App Paths key, "" when it is missing.
    '************************************************************************
    Private Function mp_GetAppPath(ByVal sProgram As String) As String

        Dim oKey As Microsoft.Win32.RegistryKey

        oKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\App Paths\" & sProgram)
        If oKey Is Nothing Then
            Return ""
        End If
        Using oKey
            Return CStr(oKey.GetValue("", ""))
        End Using

    End Function

    '************************************************************************
    '* Procedure : g_WriteFile()
    '* Purpose   : Write sText to sFile in oEncoding; Nothing means UTF-8.
    '************************************************************************
    Public Sub g_WriteFile(ByVal sFile As String, ByVal sText As String, ByVal oEncoding As System.Text.Encoding)

        If oEncoding Is Nothing Then
            oEncoding = System.Text.Encoding.UTF8
        End If
        System.IO.File.WriteAllText(sFile, sText, oEncoding)

    End Sub

    '************************************************************************
    '* Procedure : GetMailBody()
    '* Purpose   : Support information, alone or below the lines a mail to support starts with.
    '************************************************************************
    Public Function GetMailBody(ByVal lBody As E_MAILBODY) As String

        Dim sText As String = ""

        If lBody = E_MAILBODY.MB_DONOTDELETE Then
            sText = "Please describe the problem above this line." & vbCrLf
            sText &= "---- Do not delete the information below ----" & vbCrLf
        End If
        sText &= "Product line: " & g_lPL.ToString() & vbCrLf
        sText &= "Version: " & g_sVersion & vbCrLf
        sText &= "Folder variant: " & g_lDir.ToString() & vbCrLf
        sText &= "Type: " & g_GetType() & vbCrLf
        sText &= "Install folder: " & g_sPath & vbCrLf
        sText &= "Windows: " & Environment.OSVersion.VersionString & vbCrLf
        sText &= ".NET runtime: " & Environment.Version.ToString() & vbCrLf
        Return sText

    End Function

    '************************************************************************
    '* Procedure : g_SetPermissions()
    '* Purpose   : Grant the local Users group (by SID, the same in every Windows language)
    '*             modify rights on the install folder and all below it.
    '************************************************************************
    Public Sub g_SetPermissions()

        g_RunProgram("icacls.exe", """" & g_sPath & """ /grant *S-1-5-32-545:(OI)(CI)M /T", "", True)

    End Sub

    '************************************************************************
    '* Procedure : g_CheckForNewerVersion()
    '* Purpose   : Ask the update address for the newest version of the product line and
    '*             tell the user whether a newer one can be downloaded.
    '************************************************************************
    Public Sub g_CheckForNewerVersion()

        Dim oNewest As Version = Nothing

        Try
            Using oClient As New System.Net.WebClient()
                Version.TryParse(oClient.DownloadString(g_sUpdateURL & "?PL=" & g_lPL.ToString()).Trim(), oNewest)
            End Using
        Catch ex As System.Net.WebException
        End Try

        If oNewest Is Nothing Then
            MsgBox("The check for a newer version failed. Please try again later.", MsgBoxStyle.Exclamation)
        ElseIf oNewest > New Version(g_sVersion) Then
            MsgBox("Version " & oNewest.ToString() & " is available. You can download it from www.vendor.example.", MsgBoxStyle.Information)
        Else
            MsgBox("You already have the newest version.", MsgBoxStyle.Information)
        End If

    End Sub

End Module
