' Moves and re-images a picture bound to this model in response to Leap swipes. The constructor
' captures the UI dispatcher, wires a Leap controller to a LeapListener, subscribes SwipeAction to
' LeapSwipe, and detaches everything on application exit. SwipeAction runs on the listener's
' thread and so hands each change to the dispatcher. There it swaps kameSource and shifts kameTop
' or kameLeft by 25. Each property setter raises PropertyChanged so bound views refresh.
Imports Leap
Public Class kameUpDownRightLeftModel : Implements System.ComponentModel.INotifyPropertyChanged

        Dim ctlr As Leap.Controller
        Dim listener As LeapListener
        ''' <summary>
        ''' Typed as Object, so the Invoke calls below are late-bound.
        ''' </summary>
        Dim dispatcher As Object

        Private myTop As Double
        Private myLeft As Double
        Private myRight As Double
        Private myBottom As Double
        Private mykameSource As System.Windows.Media.Imaging.BitmapImage
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        Public Sub New()

            ' Needs System.Windows.Application.Current to exist when the model is built. Captured
            ' so that swipe handling, which arrives off the UI thread, can update bound
            ' properties.
            dispatcher = System.Windows.Application.Current.Dispatcher

            ctlr = New Leap.Controller
            listener = New LeapListener
            ' A swipe raised before the handler below is attached reaches no subscriber and is
            ' simply lost.
            ctlr.AddListener(listener)

            AddHandler listener.LeapSwipe,
                AddressOf Me.SwipeAction

            ' Releases the sensor connection and its callback thread when the app shuts down.
            AddHandler System.Windows.Application.Current.Exit,
                Sub()
                    ctlr.RemoveListener(listener)
                    ctlr.Dispose()
                End Sub
        End Sub

        Public Property kameTop As Double
            Get
                Return myTop
            End Get
            Set(value As Double)
                myTop = value
                OnPropertyChanged("kameTop")
            End Set
        End Property
        Public Property kameLeft As Double
            Get
                Return myLeft
            End Get
            Set(value As Double)
                myLeft = value
                OnPropertyChanged("kameLeft")
            End Set
        End Property
        Public Property kameRight As Double
            Get
                Return myRight
            End Get
            Set(value As Double)
                myRight = value
                OnPropertyChanged("kameRight")
            End Set
        End Property
        Public Property kameBottom As Double
            Get
                Return myBottom
            End Get
            Set(value As Double)
                myBottom = value
                OnPropertyChanged("kameBottom")
            End Set
        End Property

        Public Property kameSource As System.Windows.Media.Imaging.BitmapImage
            Get
                Return mykameSource
            End Get
            Set(value As System.Windows.Media.Imaging.BitmapImage)
                mykameSource = value
                OnPropertyChanged("kameSource")
            End Set
        End Property
        ''' <summary>
        ''' The name passed must match the property name exactly, or bindings will not refresh.
        ''' </summary>
        Private Sub OnPropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
        Private Sub SwipeAction(ByVal sd As SwipeDirection)
            Select Case sd
                Case SwipeDirection.Up
                    ' Invoke is synchronous, so the listener thread waits until the UI has applied
                    ' the change.
                    dispatcher.Invoke(
                        Sub()
                            ' A new bitmap is created from the relative image path on every swipe.
                            kameSource = New System.Windows.Media.Imaging.BitmapImage(New Uri("Images/kame_up.png", UriKind.Relative))
                            ' Screen y grows downward, so Up subtracts. For example, kameTop 100
                            ' becomes 75.
                            kameTop -= 25
                        End Sub)

                Case SwipeDirection.Down
                    dispatcher.Invoke(
                        Sub()
                            kameSource = New System.Windows.Media.Imaging.BitmapImage(New Uri("Images/kame_down.png", UriKind.Relative))
                            kameTop += 25
                        End Sub)
                Case SwipeDirection.Left
                    dispatcher.Invoke(
                        Sub()
                            kameSource = New System.Windows.Media.Imaging.BitmapImage(New Uri("Images/kame_left.png", UriKind.Relative))
                            ' Left and Right change only kameLeft. kameRight and kameBottom are
                            ' never touched by swipes.
                            kameLeft -= 25
                        End Sub)
                Case SwipeDirection.Right
                    dispatcher.Invoke(
                        Sub()
                            kameSource = New System.Windows.Media.Imaging.BitmapImage(New Uri("Images/kame_right.png", UriKind.Relative))
                            kameLeft += 25
                        End Sub)
            End Select

        End Sub
    End Class
