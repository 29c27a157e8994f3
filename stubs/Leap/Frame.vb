' Stands in for the Leap Motion sensor's SDK, which no package registry serves: what the sensor
' sees in one frame, hands with their fingers and gestures with their direction.
Namespace Leap

    Public Class Frame
        Public ReadOnly Property Hands As New HandList
        Private ReadOnly gestureItems As New GestureList

        Public Sub New(ByVal hands As IEnumerable(Of Hand), ByVal gestures As IEnumerable(Of Gesture))
            Me.Hands.AddRange(hands)
            gestureItems.AddRange(gestures)
        End Sub

        Public Function Gestures() As GestureList
            Return gestureItems
        End Function
    End Class

    Public Class Hand
        Public ReadOnly Property Fingers As New FingerList

        Public Sub New(ByVal fingerCount As Int32)
            For i = 1 To fingerCount
                Fingers.Add(New Finger)
            Next
        End Sub
    End Class

    Public Class Finger
    End Class

    Public Class Gesture
        ''' <summary>
        ''' Only the swipe type exists in this stub, unlike the Leap SDK, which also defines circle
        ''' and tap gestures.
        ''' </summary>
        Public Enum GestureType
            TYPE_SWIPE
        End Enum

        Public Enum GestureState
            STATE_START
            STATE_UPDATE
            STATE_STOP
        End Enum

        Public ReadOnly Property Type As GestureType
        Public ReadOnly Property State As GestureState
        Friend ReadOnly Property Direction As Vector

        Public Sub New(ByVal type As GestureType, ByVal state As GestureState, ByVal direction As Vector)
            Me.Type = type
            Me.State = state
            Me.Direction = direction
        End Sub
    End Class

    Public Class SwipeGesture
        Public ReadOnly Property Direction As Vector

        Public Sub New(ByVal gesture As Gesture)
            Direction = gesture.Direction
        End Sub
    End Class

    ''' <summary>
    ''' Holds only x and y, unlike the Leap SDK's Vector, which also carries z, so stub swipes have
    ''' no depth.
    ''' </summary>
    Public Class Vector
        Public ReadOnly Property x As Single
        Public ReadOnly Property y As Single

        Public Sub New(ByVal x As Single, ByVal y As Single)
            Me.x = x
            Me.y = y
        End Sub
    End Class

    ''' <summary>
    ''' A list that tells whether it is empty, as the hand and finger lists do.
    ''' </summary>
    Public Class ItemList(Of T) : Inherits List(Of T)
        Public ReadOnly Property IsEmpty As Boolean
            Get
                Return Count = 0
            End Get
        End Property
    End Class

    Public Class HandList : Inherits ItemList(Of Hand)
    End Class

    Public Class FingerList : Inherits ItemList(Of Finger)
    End Class

    Public Class GestureList : Inherits List(Of Gesture)
    End Class

End Namespace
