''' <summary>
''' Basisklasse für alle zu unterstützenden Distotreiber (Laserdistanzmesser).
''' </summary>
Public MustInherit Class Disto_Basis

#Region "Variablen und Enumerationen"

    ''' <summary>
    ''' Gibt alle unterstützten Distos / Distotreiber an. Der erste Eintrag steht für "kein Disto".
    ''' </summary>
    Public Enum eDistotypen
        kein_Disto
        Alrinor_United_SDK
    End Enum

    Public Enum eVerbindungsstatus
        Getrennt
        Suche
        WirdVerbunden
        Verbunden
        WirdGetrennt
    End Enum

    Private _Messwert As Double = Double.NaN

    ''' <summary>
    ''' Wird bei jedem neuen Messwert eines beliebigen Distos ausgelöst (Strecke in m).
    ''' </summary>
    Public Shared Event Messwert_erhalten(Strecke As Double)

    Public Event Verbindungsstatus_geändert(Status As eVerbindungsstatus)

#End Region

#Region "MustOverride"

    Public MustOverride ReadOnly Property Distotyp As eDistotypen

    Public MustOverride Function Verbunden() As Boolean

    ''' <summary>
    ''' Sucht das Gerät mit dem angegebenen Namen und verbindet sich damit.
    ''' </summary>
    Public MustOverride Function InitialisiereVerbindung(Gerätename As String) As Task(Of Boolean)

    Public MustOverride Function SchließeVerbindung() As Task(Of Boolean)

    ''' <summary>
    ''' Gibt die Namen der gefundenen Geräte zurück.
    ''' </summary>
    Public MustOverride Function Gerätesuche() As Task(Of List(Of String))

#End Region

#Region "Funktionen und Subs"

    ''' <summary>
    ''' Der zuletzt erhaltene Messwert (Strecke in m). Jeder neue Wert wird über Messwert_erhalten gemeldet.
    ''' </summary>
    Public Property Messwert As Double
        Get
            Return _Messwert
        End Get
        Protected Set(value As Double)
            _Messwert = value
            RaiseEvent Messwert_erhalten(value)
        End Set
    End Property

    Protected Sub OnVerbindungsstatus_geändert(Status As eVerbindungsstatus)
        RaiseEvent Verbindungsstatus_geändert(Status)
    End Sub

    ''' <summary>
    ''' Diese Texte sind auch die Suchschlüssel von getDistotreiber.
    ''' </summary>
    Public Shared Function getDistoname(Distotyp As eDistotypen) As String

        Select Case Distotyp
            Case eDistotypen.kein_Disto
                Return "kein Disto"
            Case eDistotypen.Alrinor_United_SDK
                Return "Alrinor United SDK"
            Case Else
                Return String.Empty
        End Select

    End Function

    Public Shared Function getDistotreiber(Distoname As String) As Disto_Basis

        Select Case Distoname
            Case getDistoname(eDistotypen.Alrinor_United_SDK)
                Return New Alrinor_United_SDK

            Case Else
                ' Auch für "kein Disto" und unbekannte Namen.
                Return Nothing
        End Select

    End Function

#End Region

End Class
