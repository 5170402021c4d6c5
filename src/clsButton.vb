'************************************************************************
'* Class     : clsButton
'* Purpose   : Invisible button over a form's background picture. The form hands it
'*             its mouse events; it frames itself on a hover and raises Click on a click.
'************************************************************************
Public Class clsButton

    Private mp_oRectangle As Rectangle
    Private mp_oCRF As clsReversibleFrames

    Public Event Click(ByVal sender As Object)

    '************************************************************************
    '* Procedure : New()
    '* Purpose   : Place the button on oForm and add it to the form's button list.
    '************************************************************************
    Public Sub New(ByVal lLeft As Integer, ByVal lTop As Integer, ByVal lWidth As Integer, ByVal lHeight As Integer, ByVal oForm As Form, ByVal oCRF As clsReversibleFrames, ByVal oButtons As ArrayList)

        mp_oRectangle = New Rectangle(lLeft, lTop, lWidth, lHeight)
        mp_oCRF = oCRF
        oButtons.Add(Me)

    End Sub

    '************************************************************************
    '* Procedure : MouseAction()
    '* Purpose   : Frame the button on a hover, raise Click on a click; points outside the
    '*             button are ignored.
    '************************************************************************
    Public Sub MouseAction(ByVal e As MouseEventArgs, ByVal lMouseAction As E_MOUSEACTIONS)

        If Not mp_oRectangle.Contains(e.X, e.Y) Then
            Return
        End If

        Select Case lMouseAction
            Case E_MOUSEACTIONS.MA_HOVER
                mp_oCRF.DrawReversibleFrame(mp_oRectangle)
            Case E_MOUSEACTIONS.MA_CLICK
                RaiseEvent Click(Me)
        End Select

    End Sub

End Class
