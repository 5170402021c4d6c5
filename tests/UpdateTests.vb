'Download updates in the Utilities dialog, against the update server's stand-in, whose
'versions.txt names 2.10.0 for every product line.
Public Class UpdateTests

    ''' <summary>
    ''' 2.9.8 is older than the server's 2.10.0 because Version compares part by part, and 10 is
    ''' greater than 9. An equal version gets the up-to-date message, and a failed download leaves
    ''' oNewest Nothing, which gets the failure message.
    ''' </summary>
    <Theory>
    <InlineData("2.9.8", True, "Version 2.10.0 is available")>
    <InlineData("2.10.0", True, "already have the newest version")>
    <InlineData("2.9.8", False, "check for a newer version failed")>
    Public Sub DownloadUpdatesSaysWhetherANewerVersionIsAvailable(ByVal sVersion As String, ByVal bServer As Boolean, ByVal sMessage As String)
        Dim sText As String = ""
        SetEdition(E_PL.VBN, E_TYPE.ET_RELEASE, sVersion)
        If Not bServer Then
            ' The refused connection raises a WebException, which g_CheckForNewerVersion catches,
            ' so oNewest stays Nothing.
            g_sUpdateURL = "http://127.0.0.1:1/"   'no server answers there
        End If
        Using oMain As fMain = ShowMain()
            ClickToModal(oMain, lCol1 + 1, lRow2 + 1, Sub(oUtilities)
                                                         ' The message box opens modally over the utilities
                                                         ' dialog, so a second ClickToModal reads its text
                                                         ' and closes it before Exit is clicked.
                                                         ClickToModal(oUtilities, lCol1 + 1, lRow3 + 1, Sub(oMessageBox)
                                                                                                           sText = MessageText(oMessageBox)
                                                                                                           oMessageBox.Close()
                                                                                                       End Sub)
                                                         ClickExit(oUtilities)
                                                     End Sub)
        End Using
        Assert.Contains(sMessage, sText)
    End Sub

End Class
