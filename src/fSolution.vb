''' <summary>
''' A launcher form that positions its labels, picks an embedded background image and builds three
''' clsButton objects on load, each given the form, the shared mp_oCRF frame helper and the shared
''' mp_oButtons list. Mouse clicks and moves on the form go through mp_MouseActions, which erases
''' reversible frames and then passes the event to each entry in mp_oButtons. The buttons' Click
''' events open the product's Visual Studio solution, open its Access database, or close the form.
''' mp_oCRF is created before the buttons because each button constructor receives it.
''' </summary>
Public Class fSolution
    Friend mp_oCRF As clsReversibleFrames

    Friend mp_oButtons As New ArrayList

    '-------------------------------
    'clsButtons
    '-------------------------------
    Private WithEvents cmdMFC As clsButton
    Private WithEvents cmdAccess As clsButton
 
    Private WithEvents cmdExit As clsButton

    Private Sub fSolution_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim oAssembly As System.Reflection.Assembly
        Dim oStream As System.IO.Stream = Nothing

        mp_oCRF = New clsReversibleFrames(Me)

        ' Replaces the list from the field initializer, so the buttons built below receive this
        ' new instance.
        mp_oButtons = New ArrayList

        lblType.Left = 34
        lblType.Top = 119
        lblType.Text = g_GetType()

        lblVersion.Left = 200
        lblVersion.Top = 119
        lblVersion.Text = "v" & g_sVersion

        lblProduct.Left = 31
        lblProduct.Top = 24
        lblProduct.Text = "ActiveGantt" & g_lPL.ToString

        oAssembly = System.Reflection.Assembly.GetExecutingAssembly()

        ' The resource name depends on both the product line and the target framework; only the VC
        ' line with NET40, NET45 or NET46 selects an image.
        If (g_lPL = E_PL.VC And g_lDir = E_DIR.NET40) Then
            oStream = oAssembly.GetManifestResourceStream("AGCP.SolutionVCNET40.png")
        ElseIf (g_lPL = E_PL.VC And g_lDir = E_DIR.NET45) Then
            oStream = oAssembly.GetManifestResourceStream("AGCP.SolutionVCNET45.png")
        ElseIf (g_lPL = E_PL.VC And g_lDir = E_DIR.NET46) Then
            oStream = oAssembly.GetManifestResourceStream("AGCP.SolutionVCNET46.png")
        End If

        Me.BackgroundImage = Image.FromStream(oStream)

        cmdMFC = New clsButton(lCol1, lRow2, lRectangleWidth, lNormalHeight, Me, mp_oCRF, mp_oButtons)
        cmdAccess = New clsButton(lCol1, lRow3, lRectangleWidth, lNormalHeight, Me, mp_oCRF, mp_oButtons)

        cmdExit = New clsButton(lCol4, lRow3, lNormalWidth, lNormalHeight, Me, mp_oCRF, mp_oButtons)
    End Sub
#Region "Mouse and Draw"
    '-------------------------------
    'Mouse and Draw
    '-------------------------------

    Private Sub Form_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseClick
        Call mp_MouseActions(e, E_MOUSEACTIONS.MA_CLICK)
    End Sub

    Private Sub Form_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
        Call mp_MouseActions(e, E_MOUSEACTIONS.MA_HOVER)
    End Sub

    Private Sub Form_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.MouseLeave
        mp_oCRF.ForceEraseReversibleFrames()
    End Sub

    Private Sub Form_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ' Reversible frames are enabled from the first paint onward.
        mp_oCRF.Enabled = True
    End Sub

    Private Sub mp_MouseActions(ByVal e As System.Windows.Forms.MouseEventArgs, ByVal lMouseAction As E_MOUSEACTIONS)
        Dim i As Integer

        ' Frames at the cursor are erased before any button handles the event.
        Call mp_oCRF.EraseReversibleFrames(e.X, e.Y)

        For i = 0 To mp_oButtons.Count - 1
            CType(mp_oButtons(i), clsButton).MouseAction(e, lMouseAction)
        Next
    End Sub
#End Region
    Private Sub cmdMFC_Click(ByVal sender As System.Object) Handles cmdMFC.Click
        Dim sDevEnvPath As String

        sDevEnvPath = g_GetDevEnvPath()

        ' An empty path means no Visual Studio executable was found, so the product folder opens
        ' in Explorer instead.
        If sDevEnvPath.Length = 0 Then
            Call g_RunProgram("explorer.exe", """" & g_sPath & "\""", "", False)
        Else
            ' Trial and release builds share the _TR solution, and source builds open _SC; for
            ' example, with g_lPL = VC and a trial build, the file is AGVC_TR.sln. Any other type
            ' does nothing.
            If g_lType = E_TYPE.ET_TRIAL Or g_lType = E_TYPE.ET_RELEASE Then
                Call g_RunProgram(sDevEnvPath, """" & g_sPath & "\AG" & g_lPL.ToString & "_TR.sln""", "", False)
            ElseIf g_lType = E_TYPE.ET_SOURCE Then
                Call g_RunProgram(sDevEnvPath, """" & g_sPath & "\AG" & g_lPL.ToString & "_SC.sln""", "", False)
            End If
        End If
    End Sub

    Private Sub cmdAccess_Click(ByVal sender As System.Object) Handles cmdAccess.Click
        Dim sAccessPath As String

        sAccessPath = g_GetAccessPath()

        ' Same fallback as cmdMFC_Click; with VC, the database is
        ' AGVCCONACC2003\AGVCCONACC2003.mdb, and the path is quoted so spaces in g_sPath stay one
        ' argument.
        If sAccessPath.Length = 0 Then
            Call g_RunProgram("explorer.exe", """" & g_sPath & "\AG" & g_lPL.ToString & "CONACC2003\""", "", False)
        Else
            Call g_RunProgram(sAccessPath, """" & g_sPath & "\AG" & g_lPL.ToString & "CONACC2003\AG" & g_lPL.ToString & "CONACC2003.mdb""", "", False)
        End If
    End Sub

    Private Sub cmdExit_Click(ByVal sender As System.Object) Handles cmdExit.Click
        Me.Close()
    End Sub

End Class
