''' <summary>
''' Holds a point's height (Höhe) and position (Lage) records, the catalogs of height and position
''' status, and the turning of a position status into scale factors. Höhe and Lage save themselves
''' through a database access object. That object gets the point ID and returns the row ID, and each
''' failure is reported in a message box instead of being thrown. Lagestatus.Berechne_Faktoren
''' copies the mapping kind, earth radius, mean easting and mean terrain height into its clsFaktoren
''' and then calls MFaktorenBerechnen. That call leaves the line factor in QStr and the area factor
''' in Qflaeche.
''' </summary>
Public NotInheritable Class Höhe

#Region "Eigenschaften der Klasse"

    Public ID As Integer
    Public Punkt_ID As Integer
    Public Höhenstatus As String
    Public cs As Double
    Public ist_Alt_Höhe As Boolean
    Public entstanden_bei_BerechnungsschrittID As Integer

#End Region

#Region "Konstruktor"

    Public Sub New()
        ' The -1 IDs mark a record not yet tied to a point or a row. Speichern refuses to save
        ' while Punkt_ID is not above 0.
        ID = -1
        Punkt_ID = -1
        Me.Höhenstatus = String.Empty
    End Sub

#End Region

#Region "weitere Funktionen"

    Public Function Speichern(Optional ByVal P_ID As Integer = -1, Optional ByVal SQL_Datenbankzugriff As SQL_Datenbankzugriff = Nothing, Optional ByVal ID_aktualisieren As Boolean = True) As Boolean
        Dim returnValue As Boolean

        Try
            ' A P_ID of 0 is copied here too, but it then fails the check below, since only a
            ' Punkt_ID above 0 is saved.
            If P_ID >= 0 Then Punkt_ID = P_ID
            If Punkt_ID > 0 Then
                ' Without a passed access object the global one is used. Passing one lets a caller
                ' save through its own connection.
                If SQL_Datenbankzugriff Is Nothing Then SQL_Datenbankzugriff = Globale_Objekte.SQL_Datenbankzugriff

                ' The ID returned by setHöhe always replaces Me.ID, but it is checked only when
                ' ID_aktualisieren is True. With False, a returned 0 or -1 still counts as
                ' success.
                Me.ID = SQL_Datenbankzugriff.setHöhe(Me, Punkt_ID, ID_aktualisieren)

                If ID_aktualisieren AndAlso ID <= 0 Then
                    Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Höhe konnte nicht gespeichert werden!" & System.Environment.NewLine & "ID <= 0")
                    Return False
                End If
            Else
                Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Höhe konnte nicht gespeichert werden!" & System.Environment.NewLine & "Punkt_ID <= 0")
                Return False
            End If
        Catch ex As Exception
            ' Any exception from the database call ends here: the user sees its message and the
            ' method returns False instead of rethrowing.
            Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Höhe konnte nicht gespeichert werden!" & System.Environment.NewLine & "Fehler: " & ex.Message)
            Return False
        End Try

        returnValue = True
        Return returnValue
    End Function

    Public Function Löschen() As Boolean
        Dim returnValue As Boolean

        Try

            ' Deletes by the current ID through the global access object only, so an ID of -1 is
            ' passed on unchanged. The result is True whenever no exception occurs.
            Globale_Objekte.SQL_Datenbankzugriff.deleteHöhe(ID)
        Catch ex As Exception
            Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Höhe konnte nicht gelöscht werden!" & System.Environment.NewLine & "Fehler: " & ex.Message)
            Return False
        End Try

        returnValue = True
        Return returnValue
    End Function

#End Region

End Class

Public NotInheritable Class Höhenstatus

#Region "Eigenschaften der Klasse"

    Public ID As Integer
    Public Bezeichner As String = ""
    Public HST As String = ""
    Public Undulationstabelle As String = ""

#End Region

End Class

Public NotInheritable Class Lage

#Region "Eigenschaften der Klasse"

    Public ID As Integer
    Public Punkt_ID As Integer
    Public Lagestatus As String
    Public ALKIS_Genauigkeitsstufe As String
    Public ALKIS_Koordinatenstatus As String
    Public ALKIS_Description As String
    Public Y As Double
    Public X As Double
    Public ist_Alt_Lage As Boolean
    Public entstanden_bei_BerechnungsschrittID As Integer

#End Region

#Region "Konstruktor"

    Public Sub New()
        Me.ID = -1
        Me.Punkt_ID = -1
        Me.Lagestatus = String.Empty
        Me.ALKIS_Genauigkeitsstufe = String.Empty
        Me.ALKIS_Koordinatenstatus = String.Empty
        Me.ALKIS_Description = String.Empty
    End Sub

#End Region

#Region "weitere Funktionen"

    Public Function Speichern(Optional ByVal P_ID As Integer = -1, Optional ByVal SQL_Datenbankzugriff As SQL_Datenbankzugriff = Nothing, Optional ByVal ID_aktualisieren As Boolean = True) As Boolean
        Dim returnValue As Boolean

        Try
            ' Unlike Höhe.Speichern, a P_ID of 0 keeps the Punkt_ID already stored.
            If P_ID > 0 Then Punkt_ID = P_ID
            If Punkt_ID > 0 Then
                If SQL_Datenbankzugriff Is Nothing Then SQL_Datenbankzugriff = Globale_Objekte.SQL_Datenbankzugriff

                ' Same rule as in Höhe: the returned ID replaces Me.ID and is checked only when
                ' ID_aktualisieren is True.
                Me.ID = SQL_Datenbankzugriff.setLage(Me, Punkt_ID, ID_aktualisieren)

                If ID_aktualisieren AndAlso Me.ID <= 0 Then
                    Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Lage konnte nicht gespeichert werden!" & System.Environment.NewLine & "ID <= 0")
                    Return False
                End If
            Else
                Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Lage konnte nicht gespeichert werden!" & System.Environment.NewLine & "Punkt_ID <= 0")
                Return False
            End If
        Catch ex As Exception
            Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Lage konnte nicht gespeichert werden!" & System.Environment.NewLine & "Fehler: " & ex.Message)
            Return False
        End Try

        returnValue = True
        Return returnValue
    End Function

    Public Function Löschen() As Boolean
        Dim returnValue As Boolean

        Try

            Globale_Objekte.SQL_Datenbankzugriff.deleteLage(Me.ID)
        Catch ex As Exception
            Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Lage konnte nicht gelöscht werden!" & System.Environment.NewLine & "Fehler: " & ex.Message)
            Return False
        End Try

        returnValue = True
        Return returnValue
    End Function

#End Region

End Class

Public NotInheritable Class Lagestatus

#Region "Eigenschaften der Klasse"

    Public ID As Integer
    Public LST As String
    Public Wert As String
    Public Abbildungsvorschrift As Abbildungsvorschriften
    Public Fehlergrenze As String
    Public mittlerer_Rechtswert As Double
    Public mittlere_Gelände_Höhe As Double
    Public Faktoren As New clsFaktoren

    Private _Erdradius As Integer = 0
    Public Property Erdradius() As Integer
        Get
            ' Read lazily from the INI file and cached. A stored 0, whether the start value or set
            ' through the setter, makes the next Get read the INI again. CInt throws if the INI
            ' value is not numeric.
            If _Erdradius = 0 Then _Erdradius = CInt(GEOINT_INI.INI_Wert_lesen(GEOINT_INI.INIWert.Erdradius))
            Return _Erdradius
        End Get
        Set(ByVal value As Integer)
            Me._Erdradius = value
        End Set
    End Property

    Public Enum Abbildungsvorschriften
        GK
        UTM
        lokal
        keine
    End Enum

    Public Sub New()
        Me.ID = -1
        Me.LST = ""
        Me.Wert = ""
        Me.Abbildungsvorschrift = GEO_mobile.Lagestatus.Abbildungsvorschriften.keine
        Me.Fehlergrenze = ""
    End Sub

#End Region

#Region "weitere Funktionen"

    Public Sub Berechne_Faktoren()
        Select Case Abbildungsvorschrift
            Case Lagestatus.Abbildungsvorschriften.GK
                Faktoren.Abbildung = clsFaktoren.Abbildungen.GaußKrüger
            Case Lagestatus.Abbildungsvorschriften.UTM
                Faktoren.Abbildung = clsFaktoren.Abbildungen.UTM
            ' Both lokal and keine land here, so both are computed as a local mapping, which
            ' MFaktorenBerechnen sets to unit factors.
            Case Else
                Faktoren.Abbildung = clsFaktoren.Abbildungen.lokal
        End Select
        Faktoren.Erdradius = Me.Erdradius
        Faktoren.MRW = mittlerer_Rechtswert
        Faktoren.MGH = mittlere_Gelände_Höhe
        Try
            ' Any failure reading the federal state leaves Land empty, which skips the TH-only
            ' branches in MFaktorenBerechnen.
            Faktoren.Land = Globale_Objekte.Parameter.Bundesland
        Catch ex As Exception
            Faktoren.Land = String.Empty
        End Try
        Faktoren.KooStreckenMRW = True
        ' With KooStreckenMGH True, MGH enters the line factor QStr.
        Faktoren.KooStreckenMGH = True
        Faktoren.MFaktorenBerechnen()
    End Sub

#End Region

#Region "Klasse 'clsFaktoren'"

    Public Class clsFaktoren

#Region "Eigenschaften"

        Public QStr As Double
        Public Qflaeche As Double
        Public Erdradius As Integer
        Public UTM As Boolean
        Public MRW As Double
        Public KooStreckenMRW As Boolean
        Public KooStreckenMGH As Boolean
        Public FlächenUeberMGH As Boolean
        Public MGH As Double
        Public Land As String
        Public Enum Abbildungen As Byte
            GaußKrüger
            UTM
            lokal
        End Enum
        Public Abbildung As Abbildungen
        Public Enum HöhenAbbildungen As Byte
            NormalNull
            Ellipsoidisch
        End Enum

#End Region

#Region "Konstruktor"

        Public Sub New()
            QStr = 1.0
            Qflaeche = 1
            ' Until MFaktorenBerechnen runs, both factors are 1 and the radius is 6382.
            Erdradius = 6382
        End Sub

#End Region

#Region "weitere Funktionen"

        Public Sub MFaktorenBerechnen()

            Dim nErr As Boolean
            Dim Y_korrRW As Double
            Dim MGHFlaeche As Double
            Dim MGHLaenge As Double
            Dim MuLaenge As Double
            nErr = True
            ' A radius of 0 leaves QStr, Qflaeche and UTM at their previous values.
            If Me.Erdradius = 0 Then Exit Sub
            'Erdradius prüfen
            If Me.Erdradius <> 0 Then
                ' nErr False means the radius lies outside 6370 to 6390. It is then reset: for
                ' example, 6400 becomes 6382 for UTM, or 6381 otherwise.
                If (Me.Erdradius < 6370) OrElse (Me.Erdradius > 6390) Then nErr = False
            End If

            If nErr = False Then
                If Abbildung = Abbildungen.UTM Then
                    Me.Erdradius = 6382
                Else
                    Me.Erdradius = 6381
                End If
            End If

            If Land = "TH" Then
                If Abbildung = Abbildungen.UTM Then
                    ' For TH with UTM, areas are always reduced by MGH, whatever FlächenUeberMGH
                    ' was set to.
                    If FlächenUeberMGH = False Then FlächenUeberMGH = True
                End If
            End If

            If FlächenUeberMGH = False Then
                MGHFlaeche = 0
            Else
                MGHFlaeche = MGH
            End If
            MuLaenge = Me.MRW

            If KooStreckenMGH = False Then
                MGHLaenge = 0
            Else
                MGHLaenge = MGH
            End If

            If MuLaenge = 0 Then
                Y_korrRW = 0
            Else
                ' Example: MRW 480 gives Y_korrRW 20. MRW 0 gives 0, and QStr is later forced to
                ' 1.
                Y_korrRW = 500 - MuLaenge
            End If
            ' GK, GK Thü-Sa, lokal, usw. alles unter WGS84, d.h. Erdradius = a
            On Error Resume Next
            ' From here on, On Error Resume Next is active: a failing statement is skipped and the
            ' field keeps its previous value.
            If Abbildung = Abbildungen.UTM Then
                ' Example with radius 6382, Y_korrRW 20 and MGHLaenge 0: the quadratic term is
                ' about 0.0000049, and subtracting 0.0004 gives QStr ≈ 0.999605. The trailing
                ' *1000/1000 leaves the value unchanged.
                QStr = 1 + ((Y_korrRW ^ 2 / (1.99840032 * Me.Erdradius ^ 2)) - MGHLaenge / 1000 / Me.Erdradius - 0.0004) * 1000 / 1000
                Qflaeche = 1 + ((Y_korrRW ^ 2 / (1.99840032 * Me.Erdradius ^ 2)) - MGHFlaeche / 1000 / Me.Erdradius - 0.0004) * 1000 / 1000
                ' The area factor is the square of its length-like term.
                Qflaeche = Qflaeche ^ 2
                If MuLaenge = 0 Then
                    QStr = 1
                    Qflaeche = QStr ^ 2
                End If
            Else
                ' Example with radius 6381, Y_korrRW 20 and MGH 300: 400/(2·6.381²) ≈ 4.912 and
                ' 300/6.381 ≈ 47.014, so QStr ≈ 1 + (4.912 − 47.014)/1,000,000 ≈ 0.999958.
                QStr = 1 + ((Y_korrRW ^ 2 / (2 * (Me.Erdradius / 1000) ^ 2)) - MGHLaenge / (Me.Erdradius / 1000)) / 1000000
                Qflaeche = 1 + ((Y_korrRW ^ 2 / (2 * (Me.Erdradius / 1000) ^ 2)) - MGHFlaeche / (Me.Erdradius / 1000)) / 1000000
                Qflaeche = Qflaeche ^ 2
                If Me.MRW = 0 Then
                    QStr = 1
                    Qflaeche = QStr ^ 2
                End If
            End If
            If Land = "TH" Then
                ' GK, GK_TH
                If Abbildung = Abbildungen.GaußKrüger Then
                    ' Replaces the area factor computed above. Example with radius 6381 and
                    ' Y_korrRW 20: 1/(1 − 0.00000982 + 0.00000824) ≈ 1.0000016.
                    Qflaeche = 1 / (1 - (Y_korrRW ^ 2 / Math.Pow(Me.Erdradius, 2)) + 0.00000824)
                End If
                ' UTM, UTM_TH
                If Abbildung = Abbildungen.UTM Then
                    Dim qo As Double
                    qo = 0.9996
                    ' MGHLaenge is recomputed from MGH here, so the TH UTM factors include MGH
                    ' even when KooStreckenMGH is False.
                    MGHLaenge = MGH / 1000
                    QStr = qo * (1 - MGHLaenge / Erdradius + ((Y_korrRW) ^ 2) / (2 * Erdradius ^ 2))
                    ' This equals QStr squared, and both values override the UTM results computed
                    ' above.
                    Dim Q_Fläche = (qo ^ 2) * (1 - MGHLaenge / Erdradius + ((Y_korrRW) ^ 2) / (2 * Erdradius ^ 2)) ^ 2
                    Qflaeche = Q_Fläche
                End If
            End If
            ' A local mapping overrides all earlier results with unit factors.
            If Abbildung = Abbildungen.lokal Then
                QStr = 1
                Qflaeche = QStr ^ 2
            End If
            If Abbildung = Abbildungen.UTM Then
                UTM = True
            Else
                UTM = False
            End If
        End Sub

#End Region

    End Class

#End Region

End Class
