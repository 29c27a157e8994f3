''' <summary>
''' The way an open-hand swipe went, as LeapListener raises it in LeapSwipe.
''' </summary>
Public Enum SwipeDirection
    Left
    Right
    Up
    Down
End Enum
