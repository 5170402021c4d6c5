'************************************************************************
'* Class     : clsReversibleFrames
'* Purpose   : XOR frames round rectangles of a form. Drawing a frame a second time erases
'*             it, so each drawn frame is remembered until it is erased.
'************************************************************************
Public Class clsReversibleFrames

    Private mp_oForm As Form
    Private mp_bEnabled As Boolean
    Friend mp_oFrames As New List(Of Rectangle)   'frames on screen, in form coordinates '

    Public Sub New(ByVal oForm As Form)

        mp_oForm = oForm

    End Sub

    '************************************************************************
    '* Procedure : Enabled
    '* Purpose   : No frame is drawn while False. The forms set it to True in Paint: a paint
    '*             has wiped the frames, so they are forgotten, not drawn again.
    '************************************************************************
    Public Property Enabled() As Boolean
        Get
            Return mp_bEnabled
        End Get
        Set(ByVal bValue As Boolean)
            mp_bEnabled = bValue
            If bValue Then
                mp_oFrames.Clear()
            End If
        End Set
    End Property

    '************************************************************************
    '* Procedure : DrawReversibleFrame()
    '* Purpose   : Frame oRectangle once; a second XOR draw would erase it.
    '************************************************************************
    Public Sub DrawReversibleFrame(ByVal oRectangle As Rectangle)

        If mp_bEnabled And Not mp_oFrames.Contains(oRectangle) Then
            mp_Draw(oRectangle)
            mp_oFrames.Add(oRectangle)
        End If

    End Sub

    '************************************************************************
    '* Procedure : EraseReversibleFrames()
    '* Purpose   : Erase each frame that does not hold the point X, Y.
    '************************************************************************
    Public Sub EraseReversibleFrames(ByVal X As Integer, ByVal Y As Integer)

        For Each oRectangle As Rectangle In mp_oFrames.FindAll(Function(oFrame) Not oFrame.Contains(X, Y))
            mp_Draw(oRectangle)
            mp_oFrames.Remove(oRectangle)
        Next

    End Sub

    '************************************************************************
    '* Procedure : ForceEraseReversibleFrames()
    '* Purpose   : Erase every frame.
    '************************************************************************
    Public Sub ForceEraseReversibleFrames()

        For Each oRectangle As Rectangle In mp_oFrames
            mp_Draw(oRectangle)
        Next
        mp_oFrames.Clear()

    End Sub

    Private Sub mp_Draw(ByVal oRectangle As Rectangle)

        ControlPaint.DrawReversibleFrame(mp_oForm.RectangleToScreen(oRectangle), mp_oForm.BackColor, FrameStyle.Thick)

    End Sub

End Class
