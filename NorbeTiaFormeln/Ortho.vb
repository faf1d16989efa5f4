' Point or coordinate difference with Y, X and Z, with directions measured from the X axis towards
' Y (Y = s·sin, X = s·cos). Delta gives the difference to another point. Richtung turns such a
' difference into a direction in 0…2π, StreckeOert into a metric length, and StreckeKoo into the
' raw coordinate length. Metric and coordinate lengths differ by the shared factor
' Rechenparameter.QStr, which must be set before these are used.
Imports NorbeTia.Formeln.Helfer
''' <summary>
''' Klasse Ortho
''' </summary>
<Serializable>
Public Class Ortho
    Public Property Z As Double
    Public Property X As Double
    Public Property Y As Double

    <DebuggerStepThrough()>
    Public Sub New()

    End Sub
    ''' <summary>
    ''' Vollständige Koordinaten vorausgesetzt
    ''' </summary>
    Public Sub New(ByVal Ortho As Ortho)
        ' Copies the three values; passing Nothing raises a NullReferenceException.
        With Ortho
            Y = .Y
            X = .X
            Z = .Z
        End With
    End Sub

    ''' <summary>
    ''' Koordinatendifferenzen aus Polarkoordinaten
    ''' </summary>
    Public Sub New(ByVal Polar As Polar, ByVal Oertlich As Boolean)

        Dim eduRICHTX As Double

        ' Zenit 0 means no zenith is given, so the length counts as horizontal; otherwise the
        ' horizontal part is |Strecke·sin Zenit|. The sign of Strecke is dropped, so only Richtung
        ' sets orientation.
        If Polar.Zenit = 0.0 Then
            eduRICHTX = Math.Abs(Polar.Strecke)
        Else
            eduRICHTX = Math.Abs(Polar.Strecke * Math.Sin(Polar.Zenit))
        End If

        If Not Oertlich Then
            ' Oertlich = False marks a metric length, which is brought into coordinate units with
            ' QStr.
            eduRICHTX *= Rechenparameter.QStr
        End If

        Y = eduRICHTX * Math.Sin(Polar.Richtung)
        X = eduRICHTX * Math.Cos(Polar.Richtung)
        ' Z takes Strecke·cos(Zenit) from Polar.Deltah.
        Z = Polar.Deltah
    End Sub

    ''' <summary>
    ''' Kopie einer Ortho-Klasse erstellen
    ''' </summary>
    Public Function Klonen() As Ortho
        ' A new independent instance, unlike assigning the reference, which shares the object.
        Dim RetVal As New Ortho
        
        RetVal.Y = Y
        RetVal.X = X
        RetVal.Z = Z

        Return RetVal
    End Function

    ''' <summary>
    ''' Mittelpunkt zu zwei Orthopunkten.
    ''' </summary>
    Default Public ReadOnly Property Mittel(Punkt As Ortho) As Ortho
        Get
            Dim RetVal As New Ortho
            With Punkt
                ' Default property, so p(q) yields the midpoint of p and q in all three axes.
                RetVal.Y = (Me.Y + .Y) / 2
                RetVal.X = (Me.X + .X) / 2
                RetVal.Z = (Me.Z + .Z) / 2
            End With
            Return RetVal
        End Get
    End Property
    ''' <summary>
    ''' Delta-Eigenschaft.[Ortho - Ortho].Y
    ''' </summary>
    Public ReadOnly Property Delta(Punkt As Ortho) As Ortho
        Get
            Dim RetVal As New Ortho
            With Punkt
                ' The result is Punkt minus Me, that is, the vector from Me to Punkt.
                RetVal.Y = .Y - Me.Y
                RetVal.X = .X - Me.X
                RetVal.Z = .Z - Me.Z
            End With
            Return RetVal
        End Get
    End Property
    ''' <summary>
    ''' Durch spezielle Eigenschaften gekennzeichnete Strecke
    ''' </summary>
    Public ReadOnly Property StreckeOert As Double
        Get
            Dim RetVal As Double
            'Pythagoras s2 = x2 + y2

            If Me.Y <> 0.0 AndAlso Me.X <> 0.0 Then
                ' −1 is preset, and On Error Resume Next continues past any error to the return.
                RetVal = -1
                On Error Resume Next
                RetVal = Math.Sqrt((Me.Y * Me.Y) + (Me.X * Me.X))
            ElseIf Me.Y = 0.0 AndAlso Me.X = 0.0 Then
                RetVal = 0.0
            ElseIf Me.Y = 0.0 Then
                RetVal = Math.Abs(Me.X)
            ElseIf Me.X = 0.0 Then
                RetVal = Math.Abs(Me.Y)
            End If
            ' Divided by QStr, so the result is metric; with QStr = 1, coordinate and metric
            ' lengths match.
            Return RetVal / Rechenparameter.QStr
        End Get
    End Property

  
    ''' <summary>
    ''' X, Y, Z-Komponenten eines 3D-Punktes
    ''' </summary>
    Public Sub New(ByVal Y As Double, ByVal X As Double, Optional ByVal Z As Double = 0)
        Me.Y = Y
        Me.X = X
        Me.Z = Z
    End Sub

    ''' <summary>Metrische Strecke, koordinatenstrecke zulässig</summary>
    Public ReadOnly Property StreckeKoo() As Double
        Get
            ' Multiplies back by QStr, giving the plain coordinate length.
            Return StreckeOert * Rechenparameter.QStr
        End Get
    End Property

    ''' <summary>
    ''' Richtungswinkel allgemein, auch für Bogenmass.
    ''' </summary>
    Public ReadOnly Property Richtung() As Double
        Get
            Dim RetVal As Double
            ' X = 0 gives π/2, or 3π/2 for negative Y. Otherwise Atan is used, plus π when X < 0,
            ' to pick the quadrant. Example: Y = −1, X = 1 gives −π/4, which WinkelOk turns into
            ' 7π/4. A zero vector yields π/2.
            If Me.X = 0 Then
                RetVal = PIHalbe
                If Me.Y < 0 Then RetVal += Math.PI
            Else
                RetVal = Math.Atan(Me.Y / Me.X)
            End If
            If Me.X < 0.0 Then
                RetVal += Math.PI
            End If
            Return Helfer.WinkelOk(RetVal)
        End Get
    End Property
End Class
