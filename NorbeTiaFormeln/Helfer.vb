Public NotInheritable Class Helfer
    ''' <summary>Konstante 2 * PI</summary>
    Public Const ZweiPI = 2 * Math.PI
    ''' <summary>Konstante PI / 2</summary>
    Public Const PIHalbe = Math.PI / 2

    ''' <summary>
    ''' Radians to gon, since pi rad equals 200 gon.
    ''' </summary>
    Public Const cRohGon = 200 / Math.PI

    Public Shared s_Alkis As String


    ''' <summary>Genauigkeiten nach bestimmten Bedingungen runden</summary>
    Public Shared Function CGeo(ByVal Zahl As Double,
                         ByVal Stellen As Integer) As Double

        If Double.IsNaN(Zahl) Then Return Zahl

        Dim RetVal As Double

        ' Decimal.Round uses banker's rounding by default. CDec throws OverflowException for
        ' values outside the Decimal range, including infinities.
        RetVal = CDbl(Decimal.Round(CDec(Zahl), Stellen))

        Return RetVal
    End Function

    ''' <summary>
    ''' Winkel auf den Bereich 0...2pi bringen
    ''' </summary>
    Public Shared Function WinkelOk(ByVal winkel As Double) As Double
        ' The result lies in [0, 2pi). Large inputs take one loop pass per turn.
        Do While winkel < 0
            winkel += ZweiPI
        Loop
        Do While winkel >= ZweiPI
            winkel -= ZweiPI
        Loop

        Return winkel
    End Function
End Class
