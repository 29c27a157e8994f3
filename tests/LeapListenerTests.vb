''' <summary>
''' Joins a Leap.Controller and a LeapListener as kameUpDownRightLeftModel does, and hands the
''' controller what the sensor would see.
''' </summary>
Public Class LeapListenerTests
    Private ReadOnly ctlr As New Controller
    Private ReadOnly listener As New LeapListener
    Private ReadOnly raised As New List(Of SwipeDirection)

    Public Sub New()
        AddHandler listener.LeapSwipe, Sub(sd) raised.Add(sd)
    End Sub

    ''' <summary>
    ''' One swipe, which the sensor reports over several frames.
    ''' </summary>
    Private Sub Swipe(ByVal fingerCount As Int32, ByVal x As Single, ByVal y As Single)
        For Each state In {Gesture.GestureState.STATE_START, Gesture.GestureState.STATE_UPDATE, Gesture.GestureState.STATE_STOP}
            ctlr.SendFrame(New Frame({New Hand(fingerCount)}, {New Gesture(Gesture.GestureType.TYPE_SWIPE, state, New Vector(x, y))}))
        Next
    End Sub

    <Fact>
    Public Sub OpenHandSwipeRaisesTheLargerAxisDirection()
        ctlr.AddListener(listener)
        Swipe(5, 1, 0.2)
        Swipe(5, -1, 0.2)
        Swipe(5, 0.2, 1)
        Swipe(5, 0.6, -0.8)
        ' A tie goes vertical.
        Swipe(5, 0.5, 0.5)
        Assert.Equal({SwipeDirection.Right, SwipeDirection.Left, SwipeDirection.Up, SwipeDirection.Down, SwipeDirection.Up}, raised)
    End Sub

    <Fact>
    Public Sub OtherFingerCountsAndFramesWithoutHandRaiseNothing()
        ctlr.AddListener(listener)
        Swipe(4, 1, 0)
        ctlr.SendFrame(New Frame({}, {New Gesture(Gesture.GestureType.TYPE_SWIPE, Gesture.GestureState.STATE_STOP, New Vector(1, 0))}))
        Assert.Empty(raised)
    End Sub

    <Fact>
    Public Sub SwipeIsSeenOnlyOnceOnConnectEnablesIt()
        Swipe(5, 1, 0)
        listener.OnFrame(ctlr)
        Assert.Empty(raised)
        ctlr.AddListener(listener)
        Swipe(5, 1, 0)
        Assert.Equal({SwipeDirection.Right}, raised)
    End Sub
End Class
