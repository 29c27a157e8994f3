' Stands in for the Leap Motion sensor's SDK, which no package registry serves: there is no device,
' so the controller is connected at once and a frame handed to SendFrame is what the sensor sees.
Namespace Leap

    Public Class Controller
        Private ReadOnly listeners As New List(Of Listener)
        Private ReadOnly enabledGestures As New HashSet(Of Gesture.GestureType)
        Private current As New Frame({}, {})

        ''' <summary>
        ''' Connects the listener at once, so its OnConnect runs before this returns.
        ''' </summary>
        Public Sub AddListener(ByVal listener As Listener)
            listeners.Add(listener)
            listener.OnConnect(Me)
        End Sub

        Public Sub RemoveListener(ByVal listener As Listener)
            listeners.Remove(listener)
        End Sub

        ''' <summary>
        ''' Disconnects: no listener is called after this.
        ''' </summary>
        Public Sub Dispose()
            listeners.Clear()
        End Sub

        Public Sub EnableGesture(ByVal type As Gesture.GestureType)
            enabledGestures.Add(type)
        End Sub

        ''' <summary>
        ''' The latest frame, an empty one before any has been sent.
        ''' </summary>
        Public Function Frame() As Frame
            Return current
        End Function

        ''' <summary>
        ''' Plays the sensor: the frame keeps only the gestures of enabled types, as the device
        ''' reports them, and each listener's OnFrame runs on the caller's thread.
        ''' </summary>
        Public Sub SendFrame(ByVal seen As Frame)
            current = New Frame(seen.Hands, seen.Gestures().Where(Function(g) enabledGestures.Contains(g.Type)))
            For Each listener In listeners
                listener.OnFrame(Me)
            Next
        End Sub
    End Class

    Public Class Listener
        Public Overridable Sub OnConnect(ByVal ctlr As Controller)
        End Sub

        Public Overridable Sub OnFrame(ByVal ctlr As Controller)
        End Sub
    End Class

End Namespace
