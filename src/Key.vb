''' <summary>
''' Holds key-press flags only. Every flag starts at 0, and setters store any value as given.
''' </summary>
Public Class Key
    ''' <summary>
    ''' Backs PushAntiGround. Unlike the other three fields, its name drops the Push prefix, so
    ''' search for it by this name when tracing writes.
    ''' </summary>
    Private fAntiGround As Integer = 0
    Private fPushChange As Integer = 0
    Private fPushBomb As Integer = 0
    Private fPushMagic As Integer = 0
    ''' <summary>
    ''' Each property reads and writes only its own field, so setting one flag leaves the other
    ''' three unchanged.
    ''' </summary>
    Public Property PushAntiGround As Integer
        Set(value As Integer)
            fAntiGround = value
        End Set
        Get
            Return fAntiGround
        End Get
    End Property
    Public Property PushChange As Integer
        Set(value As Integer)
            fPushChange = value
        End Set
        Get
            Return fPushChange
        End Get
    End Property
    ''' <summary>
    ''' The type is Integer rather than Boolean, so a stored 2 reads back as 2.
    ''' </summary>
    Public Property PushBomb As Integer
        Set(value As Integer)
            fPushBomb = value
        End Set
        Get
            Return fPushBomb
        End Get
    End Property
    Public Property PushMagic As Integer
        Set(value As Integer)
            fPushMagic = value
        End Set
        Get
            Return fPushMagic
        End Get
    End Property


End Class
