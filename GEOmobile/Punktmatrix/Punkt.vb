Imports GEO_mobile.Berechnung

Namespace Punktmatrix

''' <summary>
''' dieser kann auf der Punktmatrix angezeigt werden
''' </summary>
''' <remarks></remarks>
<Serializable()>
Public NotInheritable Class Linie

#Region "Eigenschaften"

    ''' <summary>
    ''' wirklicher Index des 1. Punktes
    ''' </summary>
    ''' <remarks></remarks>
    Public Punkt_1_Index As Integer

    Public Punkt_1_Nummer As String = String.Empty

    ''' <summary>
    ''' wirklicher Index des 2. Punktes
    ''' </summary>
    ''' <remarks></remarks>
    Public Punkt_2_Index As Integer

    Public Punkt_2_Nummer As String = String.Empty

    ''' <summary>
    ''' wirklicher Index des 3. Punktes (entspricht Mittelpunkt_Bogen, z.B. variabel gewählt als Mittelpunkt von Kreis oder Ellipse, Anfangspunkt der Tangente 2 bei Tangentenschnitt per P1-P2-Bogen oder Tangentenschnitt per Tangente 1 und 2)
    ''' </summary>
    ''' <remarks></remarks>
    Public Punkt_3_Index As Integer

    Public Punkt_3_Nummer As String = String.Empty

    ''' <summary>
    ''' wirklicher Index des 4. Punktes (entspricht Endpunkt_Bogen (P3), z.B. variabel gewählt als Punkt auf Kreis oder Ellipse, Endpunkt der Tangente 2 bei Tangentenschnitt per Tangente 1 und 2)
    ''' </summary>
    ''' <remarks></remarks>
    Public Punkt_4_Index As Integer

    Public Punkt_4_Nummer As String = String.Empty

    Public Beschriftung_Punkt_1 As String
    Public Beschriftung_Punkt_2 As String
    Public ist_temporäre_Linie_aus_Berechnung As Boolean

    ''' <summary>
    ''' zusätzliche Bereinigung für Standard-Linien (standardmäßig nur Bereinigung von Berechnungsfolgen)
    ''' </summary>
    ''' <remarks></remarks>
    Public ist_temporäre_Linie_aus_Berechnung_Berechnungsart As Berechnung.Typdefinitionen = Berechnung.Typdefinitionen.Dateibeginn
    Public Berechnung_Punktcode As GEO_mobile.Berechnungsschritt.mögliche_Punktcodes = GEO_mobile.Berechnungsschritt.mögliche_Punktcodes.Neubestimmung

    ''' <summary>
    ''' Punktindizes, die auf Spline-Linie liegen
    ''' </summary>
    ''' <remarks></remarks>
    Public Spline_Punktindizes As New System.Collections.Generic.List(Of Integer)

    Enum mögliche_Herkunft
        manuell_und_nicht_gespeichert
        AUTOGRAF
        Datenbank
        Datenbank_manuell_angelegt
        Berechnung
    End Enum

    Enum mögliche_Linienarten
        einfache_Linie_P1_P2
        Bogen_BA_BM_BE
        Tangentenschnitt_PA1PA2_PE1PE2
        AUTOGRAF_Rechteck
        AUTOGRAF_Kreis
        AUTOGRAF_Spline
    End Enum

    Public Herkunft As mögliche_Herkunft = mögliche_Herkunft.manuell_und_nicht_gespeichert
    Public LinienArt As mögliche_Linienarten = mögliche_Linienarten.einfache_Linie_P1_P2
    Public Radius As Double
    Public Markiert As Boolean
    Public Update As Boolean = True
    Public Ebene As String = String.Empty
    Public Art As String = String.Empty
    Public Datenbank_ID As Integer

#End Region

#Region "Konstruktor"

    ''' <summary>
    ''' All arguments are optional. Only point numbers, labels and the code are stored, so the
    ''' *_Index fields stay 0 and Spline_Punktindizes stays empty here.
    ''' </summary>
    Public Sub New(Optional ByVal PNR1 As String = "", Optional ByVal PNR2 As String = "", Optional ByVal PNR_Mittelpunkt_bzw_AnfangspunktTangente2 As String = "", Optional ByVal PNR_EndpunktTangente2 As String = "", Optional ByVal PNR1_Beschriftung As String = "", Optional ByVal PNR2_Beschriftung As String = "", Optional ByVal Linie_aus_Berechnung_Punktcode As GEO_mobile.Berechnungsschritt.mögliche_Punktcodes = GEO_mobile.Berechnungsschritt.mögliche_Punktcodes.Neubestimmung)
        Punkt_1_Nummer = PNR1
        Punkt_2_Nummer = PNR2
        Punkt_3_Nummer = PNR_Mittelpunkt_bzw_AnfangspunktTangente2
        Punkt_4_Nummer = PNR_EndpunktTangente2
        Beschriftung_Punkt_1 = PNR1_Beschriftung
        Beschriftung_Punkt_2 = PNR2_Beschriftung
        Berechnung_Punktcode = Linie_aus_Berechnung_Punktcode
    End Sub

#End Region

End Class

''' <summary>
''' dieser kann auf der Punktmatrix angezeigt werden
''' </summary>
''' <remarks></remarks>
Public NotInheritable Class Punkt
    Implements System.IComparable(Of Global.GEO_mobile.Punktmatrix.Punkt)

#Region "Eigenschaften"

    Public X As Double
    Public Y As Double
    Public X_Koordinate_LST As Double
    Public Y_Koordinate_LST As Double
    Public SY As String
    Public Markiert_readonly As Boolean
    ''' <summary>
    ''' Write-only, so read the value through Markiert_readonly. Every assignment sets Update, even
    ''' when the value is unchanged.
    ''' </summary>
    Public WriteOnly Property Markiert As Boolean
        Set(ByVal value As Boolean)
            Markiert_readonly = value
            Update = True
        End Set
    End Property

    Public Update As Boolean
    Public Punktwahl_markiert_und_bestätigt_readonly As Boolean
    ''' <summary>
    ''' Same pattern as Markiert: read through Punktwahl_markiert_und_bestätigt_readonly, and every
    ''' assignment sets Update.
    ''' </summary>
    Public WriteOnly Property Punktwahl_markiert_und_bestätigt As Boolean
        Set(ByVal value As Boolean)
            Punktwahl_markiert_und_bestätigt_readonly = value
            Update = True
        End Set
    End Property

    Public Punktnummer As String

    'für Namenvergleich im DirectX-Icon
    Public Punktnummer_Decimal As Decimal
    Public PunktID As Integer
    Public GeoInt_Punkt As GEO_mobile.Punkt 'Referenz
    Public Lage_zu_aktuellen_LSTs_gefunden As Boolean
    Public LST As String
    Public GST As String
    Public DES As String
    Public ABM As String
    Public OA As String
    Public Umkreissuche_Entfernung_zum_gewählten_Punkt As Double
    Public GST_bzw_DES_Farbe As System.Drawing.Color
    Public hat_ALT_und_NEU_Lage As Boolean
    Public ist_ALT_Punkt As Boolean
    Public ist_NEU_Punkt As Boolean

#End Region

#Region "Konstruktor"

    ''' <summary>
    ''' With Aus_Punkt Nothing, or when no position is found, Punktnummer stays Nothing,
    ''' Punktnummer_Decimal stays 0 and Lage_zu_aktuellen_LSTs_gefunden stays False.
    ''' </summary>
    Public Sub New(Optional ByVal Aus_Punkt As GEO_mobile.Punkt = Nothing, Optional ByVal Aus_Punkt_LST As String = "", Optional ByVal Aus_Punkt_HST As String = "", Optional ByVal ggf_alternativ_LST_suchen As Boolean = True, Optional ByVal Farbe_anhand_DES As Boolean = False)
        If Aus_Punkt Is Nothing = False Then

            'Zusammenfassung von NEU- und ALT-Lagen und Höhen
            Dim Alt_Lage As GEO_mobile.Lage = Nothing
            Dim Neu_Lage As GEO_mobile.Lage = Nothing
            Dim Alt_Höhe As GEO_mobile.Höhe = Nothing
            Dim Neu_Höhe As GEO_mobile.Höhe = Nothing
            Dim lg As GEO_mobile.Lage

            'Lage und Höhe (anhand Aus_Punkt_LST und ggf. alternativ andere LST) suchen
            Funktionen.Punkt_Standard_Lage_und_Höhe_ermitteln_ALT_und_NEU(Aus_Punkt, Alt_Lage, Alt_Höhe, Neu_Lage, Neu_Höhe, Aus_Punkt_LST, Aus_Punkt_HST, ggf_alternativ_LST_suchen, True, False)

            'Falls Neupunkte angezeigt werden, dann Neu-Lagen bevorzugt verwenden
            If Neu_Lage Is Nothing = False AndAlso Globale_Objekte.myfrmPunktmatrix.picGrafik.CtrlPunktmatrix1.Neupunkte_anzeigen Then
                ' Reached only when a Neu_Lage exists. Only then is the point matrix form and its
                ' control touched, so they must exist in that case.
                lg = Neu_Lage
                Me.ist_NEU_Punkt = True
            Else
                ' Set even when Alt_Lage is Nothing, so ist_ALT_Punkt alone does not prove a
                ' position exists.
                Me.ist_ALT_Punkt = True
                lg = Alt_Lage
            End If

            'Falls sowohl in ALT als auch NEU eine Lage gefunden wurde, keine verbindliche Angabe machen: Im "NEU"-Modus angeschlossen Punkte als NICHT angeschlossen darstellen (rote Raute!)
            Me.hat_ALT_und_NEU_Lage = (Alt_Lage Is Nothing = False AndAlso Neu_Lage Is Nothing = False)

            If lg Is Nothing = False Then
                ' The axes are swapped for display: Lage X 10, Y 20 gives X 20, Y 10. The
                ' *_Koordinate_LST fields keep the Lage naming.
                Me.Y = lg.X
                Me.X = lg.Y
                Me.X_Koordinate_LST = lg.X
                Me.Y_Koordinate_LST = lg.Y

                'GST ermitteln
                Me.GST = lg.ALKIS_Genauigkeitsstufe
                Me.DES = lg.ALKIS_Description
                ' An empty GST or DES leaves GST_bzw_DES_Farbe at its default, Color.Empty.
                If Farbe_anhand_DES = False Then
                    'GST-Farbe ermitteln
                    If Me.GST <> String.Empty Then Me.GST_bzw_DES_Farbe = Funktionen.Farbe_zu_GST(Me.GST)
                Else
                    'DES-Farbe ermitteln
                    If Me.DES <> String.Empty Then Me.GST_bzw_DES_Farbe = Funktionen.Farbe_zu_DES(Me.DES)
                End If

                Me.Lage_zu_aktuellen_LSTs_gefunden = True
                Me.LST = lg.Lagestatus
                If Aus_Punkt.Symbolcode Is Nothing = False Then Me.SY = Aus_Punkt.Symbolcode.Trim Else Me.SY = String.Empty
                ' Symbol code "0" is treated as no symbol.
                If Me.SY = "0" Then Me.SY = String.Empty
                If Aus_Punkt.ALKIS_Abmarkung Is Nothing = False Then Me.ABM = Aus_Punkt.ALKIS_Abmarkung.Trim Else Me.ABM = String.Empty
                If Aus_Punkt.ALKIS_Objektart Is Nothing = False Then Me.OA = Aus_Punkt.ALKIS_Objektart.Trim Else Me.OA = String.Empty
                Me.Punktnummer = Aus_Punkt.Punktnummer.Trim
                Me.Punktnummer_Decimal = Aus_Punkt.Punktnummer_Decimal
                Me.PunktID = Aus_Punkt.ID
                Me.GeoInt_Punkt = Aus_Punkt
                Me.Update = True
            End If
        End If
    End Sub

#End Region

#Region "weitere Subs und Funktionen"

    ''' <summary>
    ''' Orders by Punktnummer_Decimal only, so different numbers with the same decimal value compare
    ''' equal. other must not be Nothing.
    ''' </summary>
    Public Function CompareTo(ByVal other As Global.GEO_mobile.Punktmatrix.Punkt) As Integer Implements IComparable(Of Global.GEO_mobile.Punktmatrix.Punkt).CompareTo
        Return Me.Punktnummer_Decimal.CompareTo(other.Punktnummer_Decimal)
    End Function

#End Region

End Class

End Namespace
