Imports System.IO
Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

'Drives the real forms as the program joins them: a mouse move or click goes through the form's
'own MouseMove and MouseClick handling, at a point of the button grid.
Module Panel

    Public ReadOnly HostLog As String = Environment.GetEnvironmentVariable("WINDOWS_HOST_LOG")

    'The edition that the next form shows, installed where stubs/windows put the install folder.
    Public Sub SetEdition(ByVal lPL As E_PL, ByVal lType As E_TYPE, Optional ByVal sVersion As String = "2.9.8")
        g_lPL = lPL
        g_lType = lType
        g_lDir = E_DIR.NET40
        g_sVersion = sVersion
        g_sPath = Environment.GetEnvironmentVariable("WINDOWS_INSTALL_DIR")
        g_sUpdateURL = Environment.GetEnvironmentVariable("WINDOWS_UPDATE_URL")
    End Sub

    Public Sub Mouse(ByVal oForm As Form, ByVal lX As Integer, ByVal lY As Integer, Optional ByVal bClick As Boolean = True)
        Dim oArgs As New MouseEventArgs(MouseButtons.Left, If(bClick, 1, 0), lX, lY, 0)
        GetType(Control).GetMethod(If(bClick, "OnMouseClick", "OnMouseMove"), BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(oForm, {oArgs})
    End Sub

    'Shows the main window of the edition set last.
    Public Function ShowMain() As fMain
        Dim oMain As New fMain()
        oMain.Show()
        Application.DoEvents()
        Return oMain
    End Function

    'Clicks at lX, lY of oForm and hands the modal form that the click opens (a dialog or a
    'message box) to oInside, which must close it; returns that form. What fails inside closes
    'the form and fails the test.
    Public Function ClickToModal(ByVal oForm As Form, ByVal lX As Integer, ByVal lY As Integer, ByVal oInside As Action(Of Form)) As Form
        Dim oOpened As Form = Nothing
        Dim oFailure As Exception = Nothing
        Dim oTimer As New Timer With {.Interval = 200}
        AddHandler oTimer.Tick, Sub()
                                    oOpened = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(oOpen) oOpen.Modal AndAlso oOpen IsNot oForm)
                                    If oOpened IsNot Nothing Then
                                        oTimer.Stop()
                                        Try
                                            oInside(oOpened)
                                        Catch ex As Exception
                                            oFailure = ex
                                            oOpened.Close()
                                        End Try
                                    End If
                                End Sub
        oTimer.Start()
        Mouse(oForm, lX, lY)
        oTimer.Dispose()
        If oFailure IsNot Nothing Then Throw New Exception("Inside the modal form", oFailure)
        Return oOpened
    End Function

    'The text of a message box (Mono's MessageBoxForm keeps it in msgbox_text).
    Public Function MessageText(ByVal oMessageBox As Form) As String
        Return oMessageBox.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(oMessageBox)
    End Function

    'Exit sits at column 4, row 3 on every screen.
    Public Sub ClickExit(ByVal oForm As Form)
        Mouse(oForm, lCol4 + 1, lRow3 + 1)
    End Sub

    'What the stand-ins recorded in the host log while oAction ran, once a whole line is there.
    Public Function Recorded(ByVal oAction As Action) As String
        Dim lStart As Integer = If(File.Exists(HostLog), File.ReadAllText(HostLog).Length, 0)
        Dim oWatch As Stopwatch = Stopwatch.StartNew()
        Dim sNew As String = ""
        oAction()
        Do While Not sNew.EndsWith(vbLf) AndAlso oWatch.ElapsedMilliseconds < 10000
            Threading.Thread.Sleep(50)
            If File.Exists(HostLog) Then sNew = File.ReadAllText(HostLog).Substring(lStart)
        Loop
        Return sNew
    End Function

End Module
