''' <summary>
''' Bundles an event's sender and arguments into one object. The two-argument constructor stores
''' both, and when the arguments are cancelable it also exposes them through CancelEventArgs, so a
''' handler can set Cancel without casting; for other arguments that property stays Nothing. The
''' parameterless constructor leaves all three values unset, to be filled through the properties.
''' </summary>
Public Class MyEventData

    Private _Sender As Object
    Private _CancelEventArgs As System.ComponentModel.CancelEventArgs
    Private _EventArgs As System.EventArgs

    Public Property Sender() As Object
        Get
            Return _Sender
        End Get
        Set(ByVal value As Object)
            _Sender = value
        End Set
    End Property

    Public Property CancelEventArgs() As System.ComponentModel.CancelEventArgs
        Get
            Return _CancelEventArgs
        End Get
        Set(ByVal value As System.ComponentModel.CancelEventArgs)
            _CancelEventArgs = value
        End Set
    End Property

    Public Property EventArgs() As System.EventArgs
        Get
            Return _EventArgs
        End Get
        Set(ByVal value As System.EventArgs)
            _EventArgs = value
        End Set
    End Property

    Public Sub New()
    End Sub

    Public Sub New(ByVal Sender As Object, ByVal EventArgs As System.EventArgs)
        Me.Sender = Sender
        Me.EventArgs = EventArgs
        If TypeOf EventArgs Is System.ComponentModel.CancelEventArgs Then
            Me.CancelEventArgs = CType(EventArgs, System.ComponentModel.CancelEventArgs)
        End If
    End Sub

End Class
