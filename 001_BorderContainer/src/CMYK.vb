''' <summary>
''' Holds four ink components as doubles, all starting at 0, and each setter clamps its value into 0
''' to 1. A value below 0 is stored as 0 and one above 1 as 1, so setting 1.4 reads back as 1 and
''' setting -0.2 reads back as 0. The class itself does no conversion to or from other color forms.
''' </summary>
Public Class CMYK

    Private _C As Double = 0.0, _M As Double = 0.0, _Y As Double = 0.0  'range 0-1
    Private _K As Double = 0.0                            'range 0-1

    Public Property C() As Double
        Get
            Return _C
        End Get

        Set(ByVal Value As Double)
            _C = Value

            If _C < 0 Then _C = 0
            If _C > 1 Then _C = 1
        End Set
    End Property

    Public Property M() As Double
        Get
            Return _M
        End Get

        Set(ByVal Value As Double)
            _M = Value

            If _M < 0 Then _M = 0
            If _M > 1 Then _M = 1
        End Set
    End Property

    Public Property Y() As Double
        Get
            Return _Y
        End Get

        Set(ByVal Value As Double)
            _Y = Value

            If _Y < 0 Then _Y = 0
            If _Y > 1 Then _Y = 1
        End Set
    End Property

    Public Property K() As Double
        Get
            Return _K
        End Get

        Set(ByVal Value As Double)
            _K = Value

            If _K < 0 Then _K = 0
            If _K > 1 Then _K = 1
        End Set
    End Property

End Class
