''' <summary>
''' Klasse für einen GPS-Punkt
''' </summary>
''' <remarks></remarks>
Public NotInheritable Class GPS_Punkt

#Region "Eigenschaften des GPS-Punktes"

#Region "Hierher gehören alle Eigenschaften, die man auch als Parameter mitgeben kann, um einen Grafik-Eintrag zu erstellen"

    Public PNR As String = String.Empty                     'Punktnummer
    Public OA As String = String.Empty                      'Objektart
    Public OA_SelectedIndex As Integer
    Public SY As String = String.Empty                      'Symbolcode
    Public ABM As String = String.Empty                     'Abmarkung
    Public GST As String = String.Empty                     'Genauigkeitsstufe
    Public DES As String = String.Empty                     'Description
    Public KST As String = String.Empty                     'Koordinatenstatus
    Public SH As Double                                     'Ellipsoidische Höhe
    Public X_Koordinate As Double                           'Koordinaten in LST
    Public Y_Koordinate As Double                           'Koordinaten in LST
    Public Z_Koordinate As Double                           'Koordinaten in LST
    Public X_Koordinate_GPS As Double                       'GPS-Koordinaten
    Public Y_Koordinate_GPS As Double                       'GPS-Koordinaten
    Public Z_Koordinate_GPS As Double                       'GPS-Koordinaten
    Public Geoidundulation As Double                        'Geoidundulation
    Public Linienerfassungen As New System.Collections.Generic.List(Of Linienerfassung)
    Public Punktcode_SelectedIndex As GEO_mobile.Berechnungsschritt.mögliche_Punktcodes = GEO_mobile.Berechnungsschritt.mögliche_Punktcodes.Neubestimmung
    Public Bemerkung As String = String.Empty                   'Bemerkungsfelder
    Public Bemerkung_intern As String = String.Empty
    Public Bemerkung_zur_Absteckung As String = String.Empty
    Public ID As Integer = -1                               'ID in der Datenbank
    Public BerechnungsschrittID As Integer = -1             'ID in der Datenbank (befindet sich der Punkt innerhalb eines Berechnungsschrittes, so wird die Berechnungsschritt-ID eingetragen)
    Public Foto_Dateinamen As New List(Of String)           'Pfad zu den Fotos des Punktes

#End Region

    Public Schrägmessung_durchgeführt As Boolean            'wenn True, dann werden zuerst die Koordinaten (Lage und Höhe) erfasst, danach erst die Schrägparameter. Nur bei ALKIS-Schrägstrecken-Messungen (Vermarkung steht nicht auf dem Messpunkt)
    Public Messdaten As New System.Collections.Generic.List(Of NorbeTia.GNSS.GNSS_Datensatz) 'GPS-Messdaten
    Public Antennenhöhe As Double
    Public Anzahl_der_Epochen As Integer
    Public Datum As Date
    Public PDOP As String = String.Empty
    Public HDOP As String = String.Empty
    Public VDOP As String = String.Empty
    Public Genauigkeit_Höhe As String = String.Empty
    Public KQ2D As String = String.Empty
    Public KQ3D As String = String.Empty
    Public SV As String = String.Empty
    Public VRS As String = String.Empty

#End Region

#Region "Konstruktor"

    Public Sub New(ByVal Antennenhöhe_Vorschlag As Double)
        Me.Antennenhöhe = Antennenhöhe_Vorschlag 'im Konstruktor damit einmal festgelegt, dann erst ggf. Wechsel durch Benutzer möglich

        ' A non-numeric or empty INI value leaves GST empty.
        Dim Default_GST As String = GEOINT_INI.INI_Wert_lesen(GEOINT_INI.INIWert.GPS_Default_GST)
        If IsNumeric(Default_GST) Then Me.GST = Default_GST
    End Sub

#End Region

#Region "Funktionen"

    ''' <summary>A shallow copy: its lists (data, photos, line captures) are shared with this point.</summary>
    Public Function Kopie() As GPS_Punkt
        Return CType(MemberwiseClone(), GPS_Punkt)
    End Function

    ''' <summary>
    ''' Gibt zurück, ob GPS-Koordinaten vorhanden sind (d.h. GPS-Koordinaten nicht 0)
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GPS_Koordinaten_vorhanden() As Boolean
        Dim returnValue As Boolean

        ' Both X and Y must be non-zero, so a coordinate of exactly 0 counts as missing.
        ' Z_Koordinate_GPS is not checked.
        If (X_Koordinate_GPS <> 0) AndAlso (Y_Koordinate_GPS <> 0) Then
            returnValue = True
        Else
            returnValue = False
        End If

        Return returnValue
    End Function

    ''' <summary>
    ''' True when any of OA, SY, ABM, GST, DES, KST or Bemerkung has non-blank text, or SH is
    ''' non-zero. Whitespace-only text counts as empty. Coordinates, OA_SelectedIndex, photos and
    ''' the other remark fields are ignored. A GST taken from the INI in the constructor already
    ''' makes this True.
    ''' </summary>
    Public Function Eigenschaften_vorhanden() As Boolean
        Dim returnValue As Boolean

        If OA IsNot Nothing AndAlso OA.Trim <> String.Empty Then returnValue = True : Return returnValue
        If SY IsNot Nothing AndAlso SY.Trim <> String.Empty Then returnValue = True : Return returnValue
        If ABM IsNot Nothing AndAlso ABM.Trim <> String.Empty Then returnValue = True : Return returnValue
        If GST IsNot Nothing AndAlso GST.Trim <> String.Empty Then returnValue = True : Return returnValue
        If DES IsNot Nothing AndAlso DES.Trim <> String.Empty Then returnValue = True : Return returnValue
        If KST IsNot Nothing AndAlso KST.Trim <> String.Empty Then returnValue = True : Return returnValue
        If Bemerkung IsNot Nothing AndAlso Bemerkung.Trim <> String.Empty Then returnValue = True : Return returnValue

        If SH <> 0 Then returnValue = True : Return returnValue

        returnValue = False

        Return returnValue
    End Function

#End Region

End Class
