''' <summary>
''' Stores three doubles, H, S and L, which start at 0 and are each clamped into the range 0 to 1
''' whenever they are set.
''' </summary>
Public Class HSL
    Private _H As Double = 0
    Private _S As Double = 0
    Private _L As Double = 0

    Public Property H() As Double
        Get
            Return _H
        End Get
        Set(ByVal value As Double)
            _H = value
            ' Values outside the range are pulled back to the nearest end: 1.5 is stored as 1 and
            ' -0.2 as 0, and L and S below work the same way.
            If _H < 0 Then _H = 0 Else If _H > 1 Then _H = 1
        End Set
    End Property

    Public Property S() As Double
        Get
            Return _S
        End Get
        Set(ByVal value As Double)
            _S = value
            If _S < 0 Then _S = 0 Else If _S > 1 Then _S = 1
        End Set
    End Property

    Public Property L() As Double
        Get
            Return _L
        End Get
        Set(ByVal value As Double)
            _L = value
            If _L < 0 Then _L = 0 Else If _L > 1 Then _L = 1
        End Set
    End Property

End Class
