''' <summary>
''' Scale and origin of a map view. A map point (y, x) lies at pixel (y * MassY - YUr, -x * MassX - XUr);
''' MassY and MassX are pixels per map unit.
''' </summary>
Public Class clsOptGrafik
    Private mMassY As Double = 1
    Private mMassX As Double = 1
    Private mYUr As Double = 0
    Private mXUr As Double = 0

    Public Property MassY() As Double
        Get
            Return mMassY
        End Get
        Set(ByVal Value As Double)
            mMassY = Value
        End Set
    End Property

    Public Property MassX() As Double
        Get
            Return mMassX
        End Get
        Set(ByVal Value As Double)
            mMassX = Value
        End Set
    End Property

    Public Property YUr() As Double
        Get
            Return mYUr
        End Get
        Set(ByVal Value As Double)
            mYUr = Value
        End Set
    End Property

    Public Property XUr() As Double
        Get
            Return mXUr
        End Get
        Set(ByVal Value As Double)
            mXUr = Value
        End Set
    End Property
End Class
