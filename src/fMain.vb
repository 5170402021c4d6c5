Public Class fMain

    Friend mp_oCRF As clsReversibleFrames
    Friend mp_oButtons As New ArrayList

    Private WithEvents cmdLicense As clsButton
    Private WithEvents cmdReportBug As clsButton
    Private WithEvents cmdUtilities As clsButton
    Private WithEvents cmdSolution As clsButton
    Private WithEvents cmdHelp As clsButton
    Private WithEvents cmdTwitter As clsButton
    Private WithEvents cmdFacebook As clsButton
    Private WithEvents cmdOnlineStore As clsButton
    Private WithEvents cmdExit As clsButton
    
    '************************************************************************
    '* Procedure : fMain_Load()
    '* DateTime  : 18/12/2008 21:41
    '* Purpose   : Load processing.
    '************************************************************************
    Private Sub fMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        mp_oCRF = New clsReversibleFrames(Me)
        ' The same list is handed to every clsButton below, and mp_MouseActions casts each entry
        ' to clsButton, so it must hold only clsButton objects. It and mp_oCRF must exist before
        ' the buttons are built.
        mp_oButtons = New ArrayList

        'version, type
        lblType.Left = 34
        ' These positions replace the ones set in the designer.
        lblType.Top = 119
        lblType.Text = g_GetType()
        lblVersion.Left = 200
        lblVersion.Top = 119
        lblVersion.Text = "v" & g_sVersion

        'product
        lblProduct.Left = 31
        lblProduct.Top = 24
        lblProduct.Text = "ActiveGantt" & g_lPL.ToString()

        'Get and save images as embedded resources
        Dim oAssem As System.Reflection.Assembly
        oAssem = System.Reflection.Assembly.GetExecutingAssembly
        Dim oStream As System.IO.Stream
        ' The VC edition uses its own background set. The resource name ends in g_lDir.ToString(),
        ' so every edition and g_lDir value needs a matching embedded PNG. Otherwise oStream is Nothing
        ' and Image.FromStream fails.
        If g_lPL = E_PL.VC Then
            oStream = oAssem.GetManifestResourceStream("AGCP.MainVC" & g_lDir.ToString() & ".png")

        Else
            oStream = oAssem.GetManifestResourceStream("AGCP.Main" & g_lDir.ToString() & ".png")
        End If

        ' GDI+ needs the source stream to stay open for as long as the image is used, so oStream must
        ' not be closed while it is the background.
        Me.BackgroundImage = Image.FromStream(oStream)

        cmdLicense = New clsButton(lCol3, lRow1, lNormalWidth, lNormalHeight, Me, mp_oCRF, mp_oButtons)
        cmdReportBug = New clsButton(lCol4, lRow1, lNormalWidth, lNormalHeight, Me, mp_oCRF, mp_oButtons)
        cmdUtilities = New clsButton(lCol1, lRow2, lNormalWidth, lNormalHeight, Me, mp_oCRF, mp_oButtons)
        cmdSolution = New clsButton(lCol2, lRow2, lRectangleWidth, lNormalHeight, Me, mp_oCRF, mp_oButtons)
        cmdHelp = New clsButton(lCol4, lRow2, lNormalWidth, lNormalHeight, Me, mp_oCRF, mp_oButtons)
        cmdTwitter = New clsButton(lCol1, lRow3, lNormalWidth, lNormalHeight, Me, mp_oCRF, mp_oButtons)
        cmdFacebook = New clsButton(lCol2, lRow3, lNormalWidth, lNormalHeight, Me, mp_oCRF, mp_oButtons)
        cmdOnlineStore = New clsButton(lCol3, lRow3, lNormalWidth, lNormalHeight, Me, mp_oCRF, mp_oButtons)
        cmdExit = New clsButton(lCol4, lRow3, lNormalWidth, lNormalHeight, Me, mp_oCRF, mp_oButtons)

    End Sub

    '************************************************************************
    '* Procedure : Form_MouseClick()
    '* DateTime  : 29/12/2008 16:44:49
    '* Purpose   : Mouse processing
    '************************************************************************
    Private Sub Form_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseClick

        ' Clicks and moves share one routine and differ only in the action passed.
        mp_MouseActions(e, E_MOUSEACTIONS.MA_CLICK)

    End Sub

    '************************************************************************
    '* Procedure : Form_MouseMove()
    '* DateTime  : 29/12/2008 16:44:49
    '* Purpose   : Mouse processing
    '************************************************************************
    Private Sub Form_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove

        mp_MouseActions(e, E_MOUSEACTIONS.MA_HOVER)

    End Sub

    '************************************************************************
    '* Procedure : Form_MouseLeave()
    '* DateTime  : 05/01/2009
    '* Purpose   : Mouse processing
    '************************************************************************
    Private Sub Form_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseLeave

        'Force erase
        mp_oCRF.ForceEraseReversibleFrames()

    End Sub

    '************************************************************************
    '* Procedure : Form_Paint()
    '* DateTime  : 05/01/2009
    '* Purpose   : Paint processing
    '************************************************************************
    Private Sub Form_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint

        'Enable redraw frames
        mp_oCRF.Enabled = True

    End Sub

    '************************************************************************
    '* Procedure : mp_MouseActions()
    '* DateTime  : 29/12/2008
    '* Purpose   : Mouse processing for enabled buttons
    '************************************************************************
    Private Sub mp_MouseActions(ByVal e As System.Windows.Forms.MouseEventArgs, ByVal lMouseAction As E_MOUSEACTIONS)

        ' The frame at the cursor is erased first, then each button handles the action in list
        ' order.
        Dim i As Integer

        'Erase frame
        mp_oCRF.EraseReversibleFrames(e.X, e.Y)

        'Call each button's action
        For i = 0 To mp_oButtons.Count - 1
            'Process mouse action for button
            CType(mp_oButtons(i), clsButton).MouseAction(e, lMouseAction)
        Next

    End Sub

    '************************************************************************
    '* Procedure : cmdLicense_Click()
    '* DateTime  : 18/12/2008 22:04
    '* Purpose   : View license
    '************************************************************************
    Private Sub cmdLicense_Click(ByVal sender As Object) Handles cmdLicense.Click

        Dim sProgrammeFiles As String
        ' Wordpad is located under the folder named by the ProgramFiles environment variable.
        sProgrammeFiles = System.Environment.GetEnvironmentVariable("ProgramFiles")

        'Open license
        If g_lType = E_TYPE.ET_RELEASE Or g_lType = E_TYPE.ET_TRIAL Then
            ' The quotes keep a path with spaces as one argument. Types other than release, trial
            ' and source open no licence.
            g_RunProgram(sProgrammeFiles & "\Windows NT\Accessories\Wordpad.exe", """" & g_sPath & "\AG" & g_lPL.ToString() & "_EULA.rtf""", "", False)
        ElseIf g_lType = E_TYPE.ET_SOURCE Then
            g_RunProgram(sProgrammeFiles & "\Windows NT\Accessories\Wordpad.exe", """" & g_sPath & "\AG" & g_lPL.ToString() & "_SC_EULA.rtf""", "", False)
        End If

    End Sub

    '************************************************************************
    '* Procedure : cmdReportBug_Click()
    '* DateTime  : 22/12/2008 13:31
    '* Purpose   : Confirm to send an email to contact authors
    '************************************************************************
    Private Sub cmdReportBug_Click(ByVal sender As Object) Handles cmdReportBug.Click

        ' Frames are switched off while the mail popup is open and switched back on after it
        ' closes.
        mp_oCRF.Enabled = False

        'Show reporte a bug form to users

        Dim oMAPI As New MAPI

        'Send To
        oMAPI.AddRecipientTo("support@vendor.example")

        'Send email

        oMAPI.SendMailPopup("Bug Report - ActiveGantt" & g_lPL.ToString() & " " & g_sVersion & " " & g_lDir.ToString(), GetMailBody(E_MAILBODY.MB_DONOTDELETE))

        ' Repaints the area the popup covered. Form_Paint also sets Enabled to True.
        Me.Invalidate()

        mp_oCRF.Enabled = True

    End Sub

    '************************************************************************
    '* Procedure : cmdUtilities_Click()
    '* DateTime  : 18/12/2008 22:07
    '* Purpose   : Handle Utilities click
    '************************************************************************
    Private Sub cmdUtilities_Click(ByVal sender As Object) Handles cmdUtilities.Click

        'Utilities
        Dim oUtilities As AGCP.fUtilities
        oUtilities = New AGCP.fUtilities()
        ' The dialog is modal and owned by this form, so the launcher waits until it closes.
        oUtilities.ShowDialog(Me)
        oUtilities.Dispose()

    End Sub

    '************************************************************************
    '* Procedure : cmdSolution_Click()
    '* DateTime  : 18/12/2008 22:09
    '* Purpose   : Launch project with Visual Studio
    '************************************************************************
    Private Sub cmdSolution_Click(ByVal sender As Object) Handles cmdSolution.Click

        ' The VC edition picks its solution in fSolution instead of starting the IDE directly.
        If g_lPL = E_PL.VC Then

            Dim oSolution As AGCP.fSolution
            oSolution = New AGCP.fSolution()
            oSolution.ShowDialog(Me)
            oSolution.Dispose()

        Else

            Dim sDevEnvPath As String

            sDevEnvPath = g_GetDevEnvPath()

            ' Calling Length means g_GetDevEnvPath must return an empty string rather than Nothing
            ' when no IDE is found.
            If sDevEnvPath.Length = 0 Then
                'No Visual Studio installed, opern project forlder
                g_RunProgram("explorer.exe", """" & g_sPath & "\""", "", False)
            Else

                'Run solution
                If g_lType = E_TYPE.ET_TRIAL Or g_lType = E_TYPE.ET_RELEASE Then
                    ' Trial and release share the _TR solution. If g_lPL.ToString() gives "VBN",
                    ' this opens "AGVBN_TR.sln" under g_sPath. Any other type opens nothing.
                    g_RunProgram(sDevEnvPath, """" & g_sPath & "\AG" & g_lPL.ToString() & "_TR.sln""", "", False)
                ElseIf g_lType = E_TYPE.ET_SOURCE Then
                    g_RunProgram(sDevEnvPath, """" & g_sPath & "\AG" & g_lPL.ToString() & "_SC.sln""", "", False)
                End If

            End If
        End If
    End Sub

    '************************************************************************
    '* Procedure : cmdHelp_Click()
    '* DateTime  : 18/12/2008 22:10
    '* Purpose   : Handle Help click
    '************************************************************************
    Private Sub cmdHelp_Click(ByVal sender As Object) Handles cmdHelp.Click

        Dim oHelp As fHelp

        oHelp = New fHelp()

        oHelp.ShowDialog(Me)
        oHelp.Dispose()


    End Sub

    Private Sub cmdTwitter_Click(ByVal sender As Object) Handles cmdTwitter.Click

        ' On .NET Framework, Process.Start with a URL opens it in the default browser.
        System.Diagnostics.Process.Start("http://twitter.com/ActiveGantt")

    End Sub

    Private Sub cmdFacebook_Click(ByVal sender As Object) Handles cmdFacebook.Click

        System.Diagnostics.Process.Start("http://www.facebook.com/ActiveGantt/")

    End Sub

    Private Sub cmdOnlineStore_Click(ByVal sender As Object) Handles cmdOnlineStore.Click

        System.Diagnostics.Process.Start("http://www.vendor.example/OnlineStore/default.aspx")

    End Sub

    '************************************************************************
    '* Procedure : cmdExit_Click()
    '* DateTime  : 18/12/2008 22:13
    '* Purpose   : Handle Exit click
    '************************************************************************
    Private Sub cmdExit_Click(ByVal sender As Object) Handles cmdExit.Click

        Me.Close()

    End Sub

End Class
