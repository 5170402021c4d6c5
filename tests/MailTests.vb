'Report bug and Request help, as the Simple MAPI stand-in received them.
Public Class MailTests

    ''' <summary>
    ''' Report bug is main's button at column 4, row 1. Request help is the help dialog's button at
    ''' column 3, row 3, and main's button at column 4, row 2 opens that dialog. Both mails are
    ''' expected with flags 0x9, from MAPI_LOGON_UI Or MAPI_DIALOG.
    ''' </summary>
    <Fact>
    Public Sub ReportBugAndRequestHelpOpenAMailToSupport()
        Dim sReportBug As String = ""
        Dim sRequestHelp As String = ""
        SetEdition(E_PL.CSW, E_TYPE.ET_TRIAL)
        Using oMain As fMain = ShowMain()
            sReportBug = Recorded(Sub() Mouse(oMain, lCol4 + 1, lRow1 + 1))
            ClickToModal(oMain, lCol4 + 1, lRow2 + 1, Sub(oHelp)
                                                         sRequestHelp = Recorded(Sub() Mouse(oHelp, lCol3 + 1, lRow3 + 1))
                                                         ClickExit(oHelp)
                                                     End Sub)
        End Using

        Assert.StartsWith("MAPISendMail flags=0x9 to=<SMTP:support@vendor.example> subject=<Bug Report - ", sReportBug)
        Assert.StartsWith("MAPISendMail flags=0x9 to=<SMTP:support@vendor.example> subject=<Request Help - ", sRequestHelp)
        For Each sMail As String In {sReportBug, sRequestHelp}
            ' The subject ends with the product line, version and folder variant, where NET40 is
            ' the g_lDir that SetEdition always sets.
            Assert.Contains("CSW 2.9.8 NET40> body=<", sMail)
            ' Each line of support information must end in CRLF, as GetMailBody writes it. Trial
            ' is g_GetType's text for ET_TRIAL.
            For Each sInfo As String In {"CSW", "2.9.8", "NET40", "Trial", g_sPath, Environment.OSVersion.VersionString, Environment.Version.ToString()}
                Assert.Contains(sInfo & vbCrLf, sMail)
            Next
        Next
    End Sub

End Class
