''' <summary>
''' Animates one panel's height or width toward a target in small steps on timer ticks. A caller
''' hooks a panel once, sets one target (which clears the other) and starts the timer. Each tick
''' moves the panel and clamps it at the target; the timer stops and raises ResizeFinished once the
''' target is reached or when no target is set. Height moves 5 pixels times the speed every 20 ms,
''' and width moves 10 pixels times the speed every 10 ms. For example, height 100 to 112 at Normal
''' goes 105, 110, then clamps at 112, and the next tick stops the timer.
''' </summary>
Public Class cPanelResizeTimer
    Inherits Timer

    Private mPanel As Panel
    Private mTimerInterval As Integer = 20
    Private mResizeStep As Integer = 0
    Private mResizeStepSize As Integer = 5
    Private mTargetWidth As Integer = -1
    Private mTargetHeigth As Integer = -1
    Private mDistance As Integer
    Private mSpeed As Speed = Speed.Normal

    Sub New()
        Interval = mTimerInterval
    End Sub

    Public Enum Speed
        Normal = 1
        Fast = 2
    End Enum

    Public Event ResizeFinished()
    Public Property ResizeSpeed As Speed
        Get
            Return mSpeed
        End Get
        Set(ByVal value As Speed)
            mSpeed = value
        End Set
    End Property

    ''' <summary>
    ''' Only the first panel is kept; later calls return False and leave the hooked panel unchanged.
    ''' </summary>
    Public Function hookPanel(ByVal panel As Panel) As Boolean
        If mPanel Is Nothing Then
            mPanel = panel
            Return True
        End If
        Return False
    End Function

    Public Sub SetTargetHeigth(ByVal target_height As Integer)
        mTargetWidth = -1

        ' Without a hooked panel no target is stored, so the next tick stops the timer at once.
        If mPanel Is Nothing Then
            mTargetHeigth = -1
            Exit Sub
        End If

        mTargetHeigth = target_height

        mDistance = target_height - mPanel.Height

        If mDistance < 0 Then
            mResizeStep = -mResizeStepSize
        Else
            mResizeStep = mResizeStepSize
        End If

        Interval = mTimerInterval
    End Sub

    Public Sub SetTargetWidth(ByVal target_width As Integer)
        mTargetHeigth = -1

        If mPanel Is Nothing Then
            mTargetWidth = -1
            Exit Sub
        End If

        mTargetWidth = target_width

        mDistance = target_width - mPanel.Width

        If mDistance < 0 Then
            mResizeStep = -mResizeStepSize * 2
        Else
            mResizeStep = mResizeStepSize * 2
        End If

        Interval = CInt(mTimerInterval / 2)
    End Sub

    ''' <summary>
    ''' Sums the heights of the panel's direct child controls, which is the height they take
    ''' stacked; it returns 0 when the panel has no controls.
    ''' </summary>
    Public Shared Function GetMaxHeigthForPanel(ByVal p As Panel)
        Dim maxHeigth As Object = 0

        For Each control As Control In p.Controls
            maxHeigth += control.Size.Height
        Next

        Return maxHeigth
    End Function

    Protected Overrides Sub OnTick(e As EventArgs)
        ' mResizeStep stays 0 until a setter has run with a hooked panel, so a timer started
        ' before that point stops on its first tick.
        If ((mTargetHeigth = -1) And (mTargetWidth = -1)) Or (mResizeStep = 0) Then
            Me.Stop()
            RaiseEvent ResizeFinished()
            Exit Sub
        End If

        If (mTargetHeigth >= 0) And (mTargetWidth = -1) Then
            If mPanel.Height <> mTargetHeigth Then
                Dim newHeigth As Integer = mPanel.Height
                newHeigth = newHeigth + (mResizeStep * mSpeed)
                ' And binds tighter than Or, so a step that would overshoot in its own direction
                ' is cut to the target and the panel never passes it.
                If (mResizeStep < 0) And (newHeigth < mTargetHeigth) Or (mResizeStep >= 0) And (newHeigth > mTargetHeigth) Then
                    newHeigth = mTargetHeigth
                End If
                mPanel.Height = newHeigth
            Else
                Me.Stop()
                RaiseEvent ResizeFinished()
            End If
        ElseIf (mTargetHeigth = -1) And (mTargetWidth >= 0) Then
            If mPanel.Width <> mTargetWidth Then
                Dim newWidth As Integer = mPanel.Width
                newWidth = newWidth + (mResizeStep * mSpeed)
                If (mResizeStep < 0) And (newWidth < mTargetWidth) Or (mResizeStep >= 0) And (newWidth > mTargetWidth) Then
                    newWidth = mTargetWidth
                End If
                mPanel.Width = newWidth
            Else
                Me.Stop()
                RaiseEvent ResizeFinished()
            End If
        Else
            Me.Stop()
            RaiseEvent ResizeFinished()
        End If

    End Sub
End Class
