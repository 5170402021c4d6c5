''' <summary>
''' Shows a help menu whose custom-drawn buttons open online articles, a local help file or a
''' support mail popup, or close the form. On load it places the labels, loads the embedded
''' background image and builds six clsButton objects. Each button is given the form, the shared
''' reversible-frames object and the shared button list. Form clicks and moves are passed through
''' mp_MouseActions to every button in that list, and the Click handlers below respond to each
''' button's Click event. Highlighting relies on mp_oCRF being created in Load before any mouse or
''' paint event reaches it.
''' </summary>
Public Class fHelp

    Inherits Form
    ''' <summary>
    ''' This object is shared by the form and every button. It is only created in Load, so the mouse
    ''' and paint handlers assume Load has already run.
    ''' </summary>
    Friend mp_oCRF As clsReversibleFrames   'reversible frames object '
    ''' <summary>
    ''' Load replaces this list before any button is built. The list is passed to every clsButton
    ''' constructor and walked by mp_MouseActions.
    ''' </summary>
    Friend mp_oButtons As New ArrayList()   'array containing all buttons '

#Region "Private Objects"
    Private WithEvents cmdOnlineHelp As clsButton
    Private WithEvents cmdGettingStarted As clsButton
    Private WithEvents cmdLocalHelp As clsButton
    Private WithEvents cmdKnownIssues As clsButton
    Private WithEvents cmdRequestHelp As clsButton
    Private WithEvents cmdExit As clsButton
#End Region

#Region "Form Events"
    '*** fHelp_Load '

    Private Sub fHelp_Load(sender As Object, e As EventArgs) Handles Me.Load
        'Create the reversible frames object for highlighting buttons '
        mp_oCRF = New clsReversibleFrames(Me)

        'Initialise array for buttons to be created '
        mp_oButtons = New ArrayList()

        lblType.Left = 34
        lblType.Top = 119
        lblType.Text = g_GetType()

        lblVersion.Left = 200
        lblVersion.Top = 119
        lblVersion.Text = "v" & g_sVersion

        lblProduct.Left = 31
        lblProduct.Top = 24
        ' The product line's ToString is appended to the product name, so the label changes with
        ' g_lPL.
        lblProduct.Text = "ActiveGantt" & g_lPL.ToString()

        Dim oStream = Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("AGCP.help.png")
        Me.BackgroundImage = Image.FromStream(oStream)

        ' All six buttons share mp_oCRF and mp_oButtons, so a single form event reaches each of
        ' them.
        cmdOnlineHelp = New clsButton(lCol1, lRow2, lNormalWidth, lNormalHeight, Me, mp_oCRF, mp_oButtons)
        cmdGettingStarted = New clsButton(lCol2, lRow2, lRectangleWidth, lNormalHeight, Me, mp_oCRF, mp_oButtons)
        cmdLocalHelp = New clsButton(lCol4, lRow2, lNormalWidth, lNormalHeight, Me, mp_oCRF, mp_oButtons)
        cmdKnownIssues = New clsButton(lCol1, lRow3, lRectangleWidth, lNormalHeight, Me, mp_oCRF, mp_oButtons)
        cmdRequestHelp = New clsButton(lCol3, lRow3, lNormalWidth, lNormalHeight, Me, mp_oCRF, mp_oButtons)
        cmdExit = New clsButton(lCol4, lRow3, lNormalWidth, lNormalHeight, Me, mp_oCRF, mp_oButtons)
    End Sub

    Private Sub Form_MouseClick(sender As Object, e As MouseEventArgs) Handles Me.MouseClick
        mp_MouseActions(e, E_MOUSEACTIONS.MA_CLICK)
    End Sub

    Private Sub Form_MouseMove(sender As Object, e As MouseEventArgs) Handles Me.MouseMove
        mp_MouseActions(e, E_MOUSEACTIONS.MA_HOVER)
    End Sub

    ''' <summary>
    ''' Leaving the form forces any highlight off, because no further MouseMove will arrive to erase
    ''' it.
    ''' </summary>
    Private Sub Form_MouseLeave(sender As Object, e As EventArgs) Handles Me.MouseLeave
        mp_oCRF.ForceEraseReversibleFrames()
    End Sub

    ''' <summary>
    ''' Each repaint switches highlighting back on. This also re-enables it after the Invalidate in
    ''' cmdRequestHelp_Click is processed.
    ''' </summary>
    Private Sub Form_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        mp_oCRF.Enabled = True
    End Sub

    '*** mp_MouseActions '
    ' DESCRIPTION:  Calls the mouse click or mouse move event in '
    '               every object in the form. '
    ' PARAMETERS:   e As MouseEventArgs - the arguments passed '
    '                   in with the mouse event. '
    '               lMouseAction As E_MOUSEACTIONS - specifies '
    '                   whether the event is a click or move. '
    Private Sub mp_MouseActions(ByVal e As MouseEventArgs, ByVal lMouseAction As E_MOUSEACTIONS)
        Dim i As Integer        'loop counter '

        'Erase the frames currently drawn around each button '
        mp_oCRF.EraseReversibleFrames(e.X, e.Y)

        '>>For each button, call the passed action '
        For i = 0 To mp_oButtons.Count - 1
            ' Every button receives every event together with the action type. The ArrayList
            ' stores Object, so each item is cast back to clsButton, and an item of any other type
            ' would throw.
            CType(mp_oButtons(i), clsButton).MouseAction(e, lMouseAction)
        Next i
    End Sub

#End Region

#Region "Button Events"
    Private Sub cmdOnlineHelp_Click(sender As Object) Handles cmdOnlineHelp.Click
        Dim site As String = "http://www.vendor.example/Documentation/DOCFrameset.aspx?PN=AG&PL=" & g_lPL.ToString()
        Process.Start(site)
    End Sub

    Private Sub cmdGettingStarted_Click(sender As Object) Handles cmdGettingStarted.Click
        Dim articleID As String = ""

        ' Only these three product lines have an article. Any other value leaves articleID empty,
        ' so the URL ends right after "ID=".
        Select Case g_lPL
            Case E_PL.CSN
                articleID = "13"
            Case E_PL.CSW
                articleID = "21"
            Case E_PL.VC
                articleID = "15"
        End Select
        ' For VC the article opens at its top; the other product lines jump to its "#Create"
        ' anchor.
        If g_lPL = E_PL.VC Then
            Dim site As String = "http://www.vendor.example/Article.aspx?ID=" & articleID
            Process.Start(site)
        Else
            Dim site As String = "http://www.vendor.example/Article.aspx?ID=" & articleID & "#Create"
            Process.Start(site)
        End If

    End Sub

    Private Sub cmdLocalHelp_Click(sender As Object) Handles cmdLocalHelp.Click
        ' An enum's ToString gives the member name. For example, with g_lPL = E_PL.CSN the path
        ' becomes g_sPath\AGCSNCON\AGCSN.chm.
        Process.Start(g_sPath & "\" & "AG" & g_lPL.ToString() & "CON\" & "AG" & g_lPL.ToString() & ".chm")
    End Sub

    Private Sub cmdKnownIssues_Click(sender As Object) Handles cmdKnownIssues.Click
        Dim articleID As String = ""

        ' As with Getting Started, an unlisted product line produces an empty article ID.
        Select Case g_lPL
            Case E_PL.CSN
                articleID = "28"
            Case E_PL.CSW
                articleID = "30"
            Case E_PL.VC
                articleID = "32"
        End Select

        Dim site As String = "http://www.vendor.example/Article.aspx?ID=" & articleID
        Process.Start(site)
    End Sub

    Private Sub cmdRequestHelp_Click(sender As Object) Handles cmdRequestHelp.Click
        ' Highlighting is turned off around the mail popup. The form is then invalidated so it
        ' repaints before the frames are enabled again.
        mp_oCRF.Enabled = False
        Dim sendMapiMail As New MAPI()
        sendMapiMail.AddRecipientTo("support@vendor.example")
        ' The subject joins the product line, g_sVersion and g_lDir, and the body comes from
        ' GetMailBody.
        sendMapiMail.SendMailPopup("Request Help - ActiveGantt" & g_lPL.ToString() & " " & g_sVersion & " " & g_lDir.ToString(), GetMailBody(E_MAILBODY.MB_DONOTDELETE))
        Me.Invalidate()
        mp_oCRF.Enabled = True
    End Sub

    Private Sub cmdExit_Click(sender As Object) Handles cmdExit.Click
        Me.Close()
    End Sub

#End Region

End Class
