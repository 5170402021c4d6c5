'The four screens: the main window's labels and frames, the dialogs, Exit.
Public Class ScreenTests

    <Fact>
    Public Sub MainShowsTheEditionAndFramesTheButtonUnderTheMouseTillItLeaves()
        SetEdition(E_PL.VC, E_TYPE.ET_TRIAL, "3.1.4")
        Using oMain As fMain = ShowMain()
            ' The labels come from the edition SetEdition chose: VC, Trial from g_GetType, and the
            ' version with a v in front.
            Assert.EndsWith("VC", oMain.lblProduct.Text)
            Assert.Equal("Trial", oMain.lblType.Text)
            Assert.Equal("v3.1.4", oMain.lblVersion.Text)
            Assert.NotNull(oMain.BackgroundImage)

            ' Two moves inside the same button leave one frame, because DrawReversibleFrame skips
            ' a rectangle already in mp_oFrames, and a second XOR would have erased it.
            Mouse(oMain, lCol1 + 1, lRow2 + 1, False)
            Mouse(oMain, lCol1 + 2, lRow2 + 2, False)
            Assert.Equal({New Rectangle(lCol1, lRow2, lNormalWidth, lNormalHeight)}, oMain.mp_oCRF.mp_oFrames)
            ' Point 5, 5 lies outside the framed button, so EraseReversibleFrames erases the frame
            ' and forgets it.
            Mouse(oMain, 5, 5, False)
            Assert.Empty(oMain.mp_oCRF.mp_oFrames)

            Mouse(oMain, lCol4 + 1, lRow3 + 1, False)
            ' The mouse moves onto Exit and then leaves the form. Leaving must clear that frame
            ' too.
            GetType(Control).GetMethod("OnMouseLeave", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(oMain, {EventArgs.Empty})
            Assert.Empty(oMain.mp_oCRF.mp_oFrames)
        End Using
    End Sub

    <Fact>
    Public Sub ExitClosesMain()
        SetEdition(E_PL.VBN, E_TYPE.ET_SOURCE)
        Dim oMain As fMain = ShowMain()
        ClickExit(oMain)
        ' Exit disposes main, which is why this test uses no Using block.
        Assert.True(oMain.IsDisposed)
    End Sub

    ''' <summary>
    ''' Each row gives the edition, the grid corner of the button and the dialog type it must open.
    ''' VC is used for the solution dialog because under CSN that button starts devenv.
    ''' </summary>
    <Theory>
    <InlineData(E_PL.VBN, lCol1, lRow2, GetType(fUtilities))>
    <InlineData(E_PL.VBN, lCol4, lRow2, GetType(fHelp))>
    <InlineData(E_PL.VC, lCol2, lRow2, GetType(fSolution))>
    Public Sub ButtonOpensItsDialogAndExitClosesIt(ByVal lPL As E_PL, ByVal lX As Integer, ByVal lY As Integer, ByVal oDialog As Type)
        SetEdition(lPL, E_TYPE.ET_RELEASE)
        Using oMain As fMain = ShowMain()
            Dim oOpened As Form = ClickToModal(oMain, lX + 1, lY + 1, AddressOf ClickExit)
            Assert.IsType(oDialog, oOpened)
            ' ClickExit, run inside the modal dialog, closes it and leaves it hidden.
            Assert.False(oOpened.Visible)
        End Using
    End Sub

End Class
