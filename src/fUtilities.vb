''' <summary>
''' Utility form that picks its background image from g_lPL, shows the type, version and product
''' labels, and builds a grid of clsButton objects. Each button is given the form, one shared
''' clsReversibleFrames and the shared mp_oButtons list. The form's MouseClick and MouseMove events
''' go through mp_MouseActions, which erases reversible frames and then passes the event to every
''' item in mp_oButtons. Click handlers start external programs, write files under %TEMP%\CALLAREL,
''' or close the form. Load must run before any mouse event, because mp_oCRF is only created there.
''' </summary>
Public Class fUtilities
    ''' <summary>
    ''' Shared by the form's mouse handlers and every button, so frame erasing and enabling stay in
    ''' one place.
    ''' </summary>
    Friend mp_oCRF As clsReversibleFrames
    ''' <summary>
    ''' mp_MouseActions casts each item to clsButton, so only clsButton objects may be placed in
    ''' this list.
    ''' </summary>
    Friend mp_oButtons As New ArrayList()

    Private WithEvents cmdRegsvr32UI As clsButton
    Private WithEvents cmdSystemInfo As clsButton
    Private WithEvents cmdRedistributables As clsButton
    Private WithEvents cmdUninstall As clsButton
    Private WithEvents cmdDownloadUpdates As clsButton
    Private WithEvents cmdSetPermissions As clsButton
    Private WithEvents cmdExit As clsButton

    Private Sub fUtilities_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        mp_oCRF = New clsReversibleFrames(Me)

        ' Replacing the list here drops any items added before Load, so the buttons created below
        ' start from an empty list.
        mp_oButtons = New ArrayList()

        lblType.Left = 34
        lblType.Top = 119
        lblType.Text = g_GetType()

        lblVersion.Left = 200
        lblVersion.Top = 119
        lblVersion.Text = "v" + g_sVersion

        lblProduct.Left = 31
        lblProduct.Top = 24
        lblProduct.Text = "ActiveGantt" + g_lPL.ToString

        Dim oAssembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim oStream As System.IO.Stream
        ' The image resource name depends on g_lPL, and the same E_PL.VC test also decides whether
        ' the regsvr32UI button exists.
        If g_lPL = E_PL.VC Then
            oStream = oAssembly.GetManifestResourceStream("AGCP.UtilitiesVC.png")
        Else
            oStream = oAssembly.GetManifestResourceStream("AGCP.Utilities.png")
        End If
        BackgroundImage = System.Drawing.Image.FromStream(oStream)

        ' For any other g_lPL value, cmdRegsvr32UI stays Nothing, so its Click handler can never
        ' run.
        If g_lPL = E_PL.VC Then
            cmdRegsvr32UI = New clsButton(lCol3, lRow1, lNormalWidth, lNormalHeight, Me, mp_oCRF, mp_oButtons)
        End If
        cmdSystemInfo = New clsButton(lCol1, lRow2, lNormalWidth, lNormalHeight, Me, mp_oCRF, mp_oButtons)
        cmdRedistributables = New clsButton(lCol2, lRow2, lRectangleWidth, lNormalHeight, Me, mp_oCRF, mp_oButtons)
        cmdUninstall = New clsButton(lCol4, lRow2, lNormalWidth, lNormalHeight, Me, mp_oCRF, mp_oButtons)
        cmdDownloadUpdates = New clsButton(lCol1, lRow3, lRectangleWidth, lNormalHeight, Me, mp_oCRF, mp_oButtons)
        cmdSetPermissions = New clsButton(lCol3, lRow3, lNormalWidth, lNormalHeight, Me, mp_oCRF, mp_oButtons)
        cmdExit = New clsButton(lCol4, lRow3, lNormalWidth, lNormalHeight, Me, mp_oCRF, mp_oButtons)
    End Sub

    Private Sub Form_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseClick
        mp_MouseActions(e, E_MOUSEACTIONS.MA_CLICK)
    End Sub

    Private Sub Form_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        mp_MouseActions(e, E_MOUSEACTIONS.MA_HOVER)
    End Sub

    Private Sub Form_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseLeave
        ' Clears any frame still drawn when the pointer leaves the form, since no later MouseMove
        ' will arrive to erase it.
        mp_oCRF.ForceEraseReversibleFrames()
    End Sub

#Region "Form Paint"
    Private Sub Form_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' Turns frames back on at each repaint, which restores the state after a handler has
        ' disabled them.
        mp_oCRF.Enabled = True
    End Sub
#End Region

    Private Sub mp_MouseActions(ByVal e As System.Windows.Forms.MouseEventArgs, ByVal lMouseAction As E_MOUSEACTIONS)
        Dim oButton As clsButton
        Dim lIndex As Integer

        ' Frames are erased before the buttons react, so a button's hover drawing does not mix
        ' with a stale frame.
        mp_oCRF.EraseReversibleFrames(e.X, e.Y)
        For lIndex = 0 To mp_oButtons.Count - 1
            oButton = mp_oButtons(lIndex)
            oButton.MouseAction(e, lMouseAction)
        Next
    End Sub

    Private Sub cmdRegsvr32UI_Click(ByVal sender As Object) Handles cmdRegsvr32UI.Click
        g_RunProgram(g_sPath & "\AdditionalFiles\regsvr32UI.exe", "", "", False)
    End Sub

    Private Sub cmdSystemInfo_Click(ByVal sender As Object) Handles cmdSystemInfo.Click
        Dim sTempPath As String
        Dim oDir As System.IO.DirectoryInfo
        Dim oGuid As Guid
        Dim sFile As String
        Dim sText As String

        sTempPath = Environment.GetEnvironmentVariable("TEMP")
        oDir = New System.IO.DirectoryInfo(sTempPath + "\CALLAREL\")

        ' Format "N" gives 32 hex digits with no hyphens, so each click writes a new file in the
        ' CALLAREL temp folder.
        oGuid = System.Guid.NewGuid
        If Not oDir.Exists Then
            oDir.Create()
        End If

        ' The file name is the 32-digit GUID plus ".txt", for example %TEMP%\CALLAREL\<32 hex
        ' digits>.txt.
        sFile = sTempPath + "\CALLAREL\" + oGuid.ToString("N") + ".txt"

        sText = vbCrLf + vbCrLf
        sText += "Send message to: support@vendor.example" + vbCrLf + vbCrLf
        sText += "Subject: ActiveGantt" + g_lPL.ToString + " " + g_sVersion + " " + g_lDir.ToString + vbCrLf + vbCrLf
        sText += GetMailBody(E_MAILBODY.MB_SUPPORTINFO) + vbCrLf

        g_WriteFile(sFile, sText, Nothing)
        ' Opens the support text in Notepad so the user can copy it into a message.
        g_RunProgram("Notepad.exe", sFile, "", False)
    End Sub

    Private Sub cmdRedistributables_Click(ByVal sender As Object) Handles cmdRedistributables.Click
        If g_lPL = E_PL.VC Then
            ' The folder path is wrapped in literal quotes so explorer.exe still gets a single
            ' argument when g_sPath contains spaces.
            g_RunProgram("explorer.exe", """" & g_sPath & "\ActiveX\""", "", False)
        Else
            g_RunProgram("explorer.exe", """" & g_sPath & "\AG" & g_lPL.ToString & "CON\AG" & g_lPL.ToString & "\""", "", False)
        End If
    End Sub

    Private Sub cmdUninstall_Click(ByVal sender As Object) Handles cmdUninstall.Click
        Dim sTempPath As String
        Dim oDir As System.IO.DirectoryInfo
        Dim sFile As String

        sTempPath = Environment.GetEnvironmentVariable("TEMP")
        oDir = New System.IO.DirectoryInfo(sTempPath + "\CALLAREL\")

        If Not oDir.Exists Then
            oDir.Create()
        End If

        ' The fixed file name means each click overwrites the same script, which is written as
        ' ASCII so cmd.exe reads it as plain text.
        sFile = sTempPath + "\CALLAREL\uninstall.cmd"
        g_WriteFile(sFile, "%windir%\system32\control.exe /name Microsoft.ProgramsAndFeatures" + vbCrLf, System.Text.Encoding.ASCII)

        g_RunProgram(sFile, "", "", True)
        ' The application exits right after starting the uninstall script.
        Application.Exit()
    End Sub

    Private Sub cmdDownloadUpdates_Click(ByVal sender As Object) Handles cmdDownloadUpdates.Click
        ' Frames are disabled while the blocking update check runs; Invalidate asks for a repaint
        ' before frames are re-enabled.
        mp_oCRF.Enabled = False
        Me.Cursor = Cursors.WaitCursor
        g_CheckForNewerVersion()
        Me.Cursor = Cursors.Default
        Me.Invalidate()
        mp_oCRF.Enabled = True
    End Sub

    Private Sub cmdSetPermissions_Click(ByVal sender As Object) Handles cmdSetPermissions.Click
        ' The wait cursor covers the synchronous call and is reset only when g_SetPermissions
        ' returns normally.
        Me.Cursor = Cursors.WaitCursor
        g_SetPermissions()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub cmdExit_Click(ByVal sender As Object) Handles cmdExit.Click
        Me.Close()
    End Sub


End Class
