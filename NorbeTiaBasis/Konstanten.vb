''' <summary>
''' 1 rad is about 63.662 gon, so π/2 rad gives 100 gon.
''' </summary>
Public Class Konstanten

    ''' <summary>
    ''' 2*π
    ''' </summary>
    Public Const TwoPi As Double = 2 * Math.PI
    ''' <summary>
    ''' rho: Gon pro Radiant (200/π)
    ''' </summary>
    Public Const GonPerRadian As Double = 63.66197723675813

End Class
