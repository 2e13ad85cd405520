''' <summary>
''' An item sprite whose kind, fixed at construction, picks its image from hItem and is exposed
''' read-only through Kind.
''' </summary>
Public Class Item
    Inherits Sprite

    Private fKind As Integer

    Public Sub New(pKind As Integer, pX As Double, pY As Double)
        fKind = pKind
        Handle = hItem(fKind)
        X = pX
        Y = pY
        Revise = 0
    End Sub
    Public ReadOnly Property Kind
        Get
            Return fKind
        End Get
    End Property

End Class
