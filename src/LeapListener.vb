' Turns Leap sensor frames into four-way swipe events. OnConnect switches on swipe recognition.
' OnFrame, called by the controller for each frame, looks only at the first hand and sorts each
' finished swipe by its dominant axis. It passes the direction to SwipeAction, which raises
' LeapSwipe only when that hand shows five fingers. Handlers therefore run on the controller's
' callback thread, not on the UI thread.
Imports Leap
Public Class LeapListener : Inherits Leap.Listener

    Public Delegate Sub SwipeEvent(ByVal sd As SwipeDirection)
    Public Event LeapSwipe As SwipeEvent

    Public Overrides Sub OnConnect(ByVal ctlr As Leap.Controller)
        ' Unless swipes are enabled here, frame.Gestures() never reports a TYPE_SWIPE item.
        ctlr.EnableGesture(Gesture.GestureType.TYPE_SWIPE)

    End Sub

    Public Overrides Sub OnFrame(ByVal ctlr As Leap.Controller)
        Dim frame As Leap.Frame = ctlr.Frame()
        If Not frame.Hands.IsEmpty Then
            ' Only hand 0 is checked. Its finger list is later used for the five-finger test, even
            ' if the swipe came from another hand.
            Dim hand As Hand = frame.Hands(0)
            Dim fingers As Leap.FingerList = hand.Fingers
            If Not fingers.IsEmpty Then
                Dim gestures As Leap.GestureList = frame.Gestures()
                ' A swipe is reported over many frames; only its last (STATE_STOP) raises an event.
                For Each item As Gesture In gestures
                    If item.Type = Gesture.GestureType.TYPE_SWIPE AndAlso item.State = Gesture.GestureState.STATE_STOP Then
                        Dim swipeGesture As SwipeGesture = New SwipeGesture(item)
                        ' The larger component picks the axis. For direction (0.8, -0.3), 0.8 >
                        ' 0.3, so x wins and gives Right. On a tie (|x| = |y|) the vertical branch
                        ' is taken.
                        If Math.Abs(swipeGesture.Direction.x) > Math.Abs(swipeGesture.Direction.y) Then
                            If swipeGesture.Direction.x > 0 Then
                                SwipeAction(fingers, SwipeDirection.Right)
                            Else
                                SwipeAction(fingers, SwipeDirection.Left)
                            End If
                        Else
                            If swipeGesture.Direction.y > 0 Then
                                SwipeAction(fingers, SwipeDirection.Up)
                            Else
                                SwipeAction(fingers, SwipeDirection.Down)
                            End If
                        End If
                    End If
                Next
            End If
        End If
    End Sub
    Private Sub SwipeAction(ByVal fingers As Leap.FingerList, ByVal sd As SwipeDirection)
        ' Swipes made with fewer or more than five visible fingers are dropped silently.
        If fingers.Count = 5 Then
            Select Case sd
                Case SwipeDirection.Left
                    RaiseEvent LeapSwipe(SwipeDirection.Left)

                Case SwipeDirection.Right
                    RaiseEvent LeapSwipe(SwipeDirection.Right)

                Case SwipeDirection.Up
                    RaiseEvent LeapSwipe(SwipeDirection.Up)

                Case SwipeDirection.Down
                    RaiseEvent LeapSwipe(SwipeDirection.Down)

            End Select
        End If
    End Sub
End Class
