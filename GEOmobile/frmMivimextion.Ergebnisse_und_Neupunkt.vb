' Shows details of a transformation pass point when a row in the results grid is held down, and
' defines the Neupunkt record used for the new-coordination list. The mouse-up handler maps the
' selected result row back to its pass-point row. It then resolves source and target data, either
' from the polar points or from point lookups with ALT or NEU positions, and hands both sets to
' Punktdetails_Trafo_anzeigen. Neupunkt keeps per-number coordinates and a cached list of point
' numbers derived from PNR_alt, PNR_neu and the single-or-group choice.
Imports Renvaren.Controls.SmartGrid
Imports MideVo_Controls


Imports NorbeTia.Basis
Imports NorbeTia.Schnittstellen
Imports GeoInt_Controls.TextEingabe


Partial Public Class frmMivimextion
    Inherits GeoInt_Controls.Form

#Region "Einstellungen"

#Region "Grid_Paßpunkte"

#Region "Allgemein"


#End Region

#End Region

#Region "Ergebnisse"
#End Region

#End Region

#Region "Nachbearbeitung"

    Private Sub Grid_Ergebnisse_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Grid_Ergebnisse.MouseUp
        ' Only a press held longer than 750 ms opens the details. The tick count stored for the
        ' preceding mouse-down is compared with the current one, so an ordinary short click leaves
        ' the grid alone.
        If Environment.TickCount - _Grid_Ergebnisse_MouseDown_Start <= 750 Then
            Exit Sub
        End If

        Try
            Dim PNR_ursprung As String = String.Empty
            Dim PNR_ziel As String = String.Empty
            Dim ist_Altpunkt_ursprung As Boolean = False
            Dim ist_Altpunkt_ziel As Boolean = False

            Dim GST_ursprung As String = String.Empty
            Dim DES_ursprung As String = String.Empty
            Dim OA_ursprung As String = String.Empty
            Dim GST_ziel As String = String.Empty
            Dim DES_ziel As String = String.Empty
            Dim OA_ziel As String = String.Empty

            Dim Y_ursprung As Double
            Dim X_ursprung As Double
            Dim Y_ziel As Double
            Dim X_ziel As Double

            Dim index As Integer = -1
            Dim i_Ergebnis As Integer = 0
            ' The results grid lists only pass-point rows whose source and target points exist and
            ' whose column 3 reads "True", so the active result row is counted through those rows.
            ' Example: if pass-point rows 1 and 3 fail the test, result row 2 maps to pass-point
            ' row 4.
            For i As Integer = 0 To Grid_Paßpunkte.Rows.Count - 1
                If _Punkte_Ursprung(i) IsNot Nothing AndAlso
              _Punkte_Ziel(i) IsNot Nothing AndAlso
              Grid_Paßpunkte.Rows(i).Item(3) = "True" Then
                    If i_Ergebnis = Grid_Ergebnisse.ActiveRowIndex Then
                        index = i
                        Exit For
                    End If

                    i_Ergebnis += 1
                End If
            Next

            ' An index of -1 means the active result row has no matching pass-point row, so
            ' nothing is shown.
            If index = -1 Then
                Exit Sub
            End If

            Try
                PNR_ursprung = Grid_Paßpunkte.Cells(index, 1).Text
                PNR_ziel = Grid_Paßpunkte.Cells(index, 2).Text
            Catch ex As Exception
                Stop
            End Try

            ' Both point numbers are needed for the lookups below; an empty cell ends the handler
            ' silently.
            If PNR_ursprung = String.Empty OrElse
          PNR_ziel = String.Empty Then
                Exit Sub
            End If


            ' For a polar mivimextion, source and target are the same point number. Only polar
            ' points with the codes Bestimmung, Hauptpunkt or Neubestimmung are considered, and
            ' the first matching PNR is used.
            If _Polarpunkt_Mivimextion Then
                ' Only polar points whose code is in the Case list are checked, and the loop stops
                ' at the first point whose PNR equals the source number.
                For k As Integer = 0 To _Polarpunkte.Count - 1
                    Select Case _Polarpunkte(k).Punktcode_SelectedIndex

                        Case Berechnungsschritt.mögliche_Punktcodes.Neubestimmung,
                       Berechnungsschritt.mögliche_Punktcodes.Neubestimmung,
                       Berechnungsschritt.mögliche_Punktcodes.Neubestimmung
                            If PNR_ursprung = _Polarpunkte(k).PNR Then

                                PNR_ursprung = _Polarpunkte(k).PNR
                                PNR_ziel = _Polarpunkte(k).PNR

                                Dim Punkt As Punkt = Ermittle_Punkt_zu_PNR(PNR_ursprung, -1)

                                Dim Lage As Lage = Nothing
                                ' The polar point's own flag decides whether the target position
                                ' comes from ALT or NEU coordinates, and the flag is reported to
                                ' the details view.
                                If _Polarpunkte(k).Ziel_ALT_Koordinaten Then
                                    Punkt_Standard_Lage_und_Höhe_ermitteln_nur_ALT(Punkt, Lage, Nothing, "", "", True, True, False)
                                    ist_Altpunkt_ziel = True
                                Else : Punkt_Standard_Lage_und_Höhe_ermitteln_nur_NEU(Punkt, Lage, Nothing, "", "", True, True, False)
                                End If

                                ' Source values are always taken from the polar point itself, so
                                ' they are filled even when the lookup below finds no point.
                                GST_ursprung = _Polarpunkte(k).GST
                                DES_ursprung = _Polarpunkte(k).DES
                                OA_ursprung = _Polarpunkte(k).OA
                                Y_ursprung = _Polarpunkte(k).Y_Koordinate
                                X_ursprung = _Polarpunkte(k).X_Koordinate

                                ' If no point exists for the number, the target values keep their
                                ' empty strings and zero coordinates.
                                If Punkt Is Nothing Then
                                    Exit For
                                End If

                                If Lage IsNot Nothing Then
                                    GST_ziel = Lage.ALKIS_Genauigkeitsstufe
                                    DES_ziel = Lage.ALKIS_Description

                                    Y_ziel = Lage.Y
                                    X_ziel = Lage.X
                                End If

                                OA_ziel = Punkt.ALKIS_Objektart

                                Exit For
                            End If

                    End Select

                Next


            Else

                ' Outside polar mode, each side is looked up separately, and the per-row flags
                ' choose between ALT and NEU positions for source and target independently.
                Dim Punkt_ursprung As Punkt = Ermittle_Punkt_zu_PNR(PNR_ursprung, -1)
                Dim Punkt_ziel As Punkt = Ermittle_Punkt_zu_PNR(PNR_ziel, -1)

                Dim Lage_ursprung As Lage = Nothing
                Dim Lage_ziel As Lage = Nothing

                If _ist_Altpunkt_Ursprung(index) Then
                    Punkt_Standard_Lage_und_Höhe_ermitteln_nur_ALT(Punkt_ursprung, Lage_ursprung, Nothing, "", "", True, True, False)
                    ist_Altpunkt_ursprung = True
                Else
                    Punkt_Standard_Lage_und_Höhe_ermitteln_nur_NEU(Punkt_ursprung, Lage_ursprung, Nothing, "", "", True, True, False)
                End If

                If _ist_Altpunkt_Ziel(index) Then
                    Punkt_Standard_Lage_und_Höhe_ermitteln_nur_ALT(Punkt_ziel, Lage_ziel, Nothing, "", "", True, True, False)
                    ist_Altpunkt_ziel = True
                Else
                    Punkt_Standard_Lage_und_Höhe_ermitteln_nur_NEU(Punkt_ziel, Lage_ziel, Nothing, "", "", True, True, False)
                End If

                ' A missing point or position leaves that side's defaults in place: empty strings
                ' and zero coordinates.
                If Not Punkt_ursprung Is Nothing Then
                    If Not Lage_ursprung Is Nothing Then
                        GST_ursprung = Lage_ursprung.ALKIS_Genauigkeitsstufe
                        DES_ursprung = Lage_ursprung.ALKIS_Description
                        Y_ursprung = Lage_ursprung.Y
                        X_ursprung = Lage_ursprung.X
                    End If

                    OA_ursprung = Punkt_ursprung.ALKIS_Objektart
                End If

                If Not Punkt_ziel Is Nothing Then
                    If Not Lage_ziel Is Nothing Then
                        GST_ziel = Lage_ziel.ALKIS_Genauigkeitsstufe
                        DES_ziel = Lage_ziel.ALKIS_Description
                        Y_ziel = Lage_ziel.Y
                        X_ziel = Lage_ziel.X
                    End If

                    OA_ziel = Punkt_ziel.ALKIS_Objektart
                End If

            End If

            ' Every path that reaches here passes both sides, including any defaults, together
            ' with the ALT flags.
            Punktdetails_Trafo_anzeigen(PNR_ursprung,
                                        OA_ursprung, GST_ursprung, DES_ursprung, Y_ursprung, X_ursprung,
                                        PNR_ziel, OA_ziel, GST_ziel, DES_ziel, Y_ziel, X_ziel,
                                        ist_Altpunkt_ursprung, ist_Altpunkt_ziel)

        Catch exp As Exception
            Fehlerdialog(exp, "Fehler beim Anzeigen der Details zum ausgewählten Punkt!")
        End Try

    End Sub

#Region "Neukoordinierungsliste"

    ''' <summary>
    ''' Holds the settings of one new or renumbered point, together with coordinates stored under
    ''' point numbers and the list of numbers it covers.
    ''' </summary>
    Private Class Neupunkt
        Public Punktcode As Berechnungsschritt.mögliche_Punktcodes = Berechnungsschritt.mögliche_Punktcodes.Neubestimmung
        Public Einzel_oder_Gruppe_SelectedIndex As Integer

        ''' <summary>
        ''' Both numbers start at "0", so they differ from the empty cache keys and the first
        ''' PNR_Liste call builds the list.
        ''' </summary>
        Public PNR_alt As String = "0"
        Public PNR_neu As String = "0"

        Public PNR_alt_ist_ALTPunkt As Boolean = False

        Public OA As String = ""
        Public OA_SelectedIndex As Integer

        Public SY As String = Nothing
        Public ABM As String = Nothing
        Public LST As String = Nothing
        Public HST As String = Nothing
        Public GST As String = Nothing
        Public DES As String = Nothing

        Public KST As String = Nothing

        Public Berechnungsschritt_ID As Integer = -1

        Public Class Koordinaten
            Public X As Double
            Public Y As Double
            Public Z As Double
            Public PNR As String = ""
        End Class

        Public Koordinaten_Liste As New List(Of Koordinaten)
        ''' <summary>
        ''' Indexed by point number, compared after trimming. The getter does not add to the list:
        ''' an unknown number returns a fresh zero Koordinaten whose PNR is that number. The setter
        ''' replaces an existing entry or appends a new one.
        ''' </summary>
        Default Public Property Koordinatensatz(PNR As String) As Koordinaten
            Get
                PNR = PNR.Trim

                For i As Integer = 0 To Koordinaten_Liste.Count - 1
                    If Koordinaten_Liste(i).PNR = PNR Then
                        Return Koordinaten_Liste(i)
                    End If
                Next

                Return New Koordinaten With {.PNR = PNR}

            End Get

            Set(value As Koordinaten)

                PNR = PNR.Trim

                For i As Integer = 0 To Koordinaten_Liste.Count - 1
                    If Koordinaten_Liste(i).PNR = PNR Then
                        ' On replacement only the incoming PNR is trimmed; it is not overwritten
                        ' with the key.
                        value.PNR = value.PNR.Trim
                        Koordinaten_Liste(i) = value
                        Exit Property
                    End If
                Next

                ' A new entry is stored under the trimmed key, so a later lookup with the same
                ' number finds it.
                value.PNR = PNR
                Koordinaten_Liste.Add(value)
            End Set
        End Property

        ''' <summary>
        ''' Cache for PNR_Liste, valid only while the three _letzte_ fields match the current
        ''' settings.
        ''' </summary>
        Private _PNR_Liste As New List(Of String)

        Private _letzte_PNR_alt As String = ""
        Private _letzte_PNR_neu As String = ""
        ''' <summary>
        ''' -1 never matches a selection index, which forces a rebuild on first use.
        ''' </summary>
        Private _letzte_Einzel_oder_Gruppe_SelectedIndex As Integer = -1

        ''' <summary>
        ''' Rebuilds only when PNR_alt, PNR_neu or the single-or-group selection has changed since
        ''' the last call. It returns the cached instance itself, so a caller that changes the
        ''' returned list also changes the cache.
        ''' </summary>
        Public Function PNR_Liste() As List(Of String)

            If PNR_alt <> _letzte_PNR_alt OrElse
            PNR_neu <> _letzte_PNR_neu OrElse
            Einzel_oder_Gruppe_SelectedIndex <> _letzte_Einzel_oder_Gruppe_SelectedIndex Then

                _PNR_Liste.Clear()
                _PNR_Liste.TrimExcess()

                _letzte_PNR_alt = PNR_alt
                _letzte_PNR_neu = PNR_neu
                _letzte_Einzel_oder_Gruppe_SelectedIndex = Einzel_oder_Gruppe_SelectedIndex

                ' Index 0 yields just PNR_neu. Any other index yields the number range from
                ' PNR_alt to PNR_neu, which replaces the cleared list.
                If Einzel_oder_Gruppe_SelectedIndex = 0 Then
                    _PNR_Liste.Add(PNR_neu)
                Else
                    _PNR_Liste = Nummernliste_anhand_Bereich(PNR_alt, PNR_neu, True, Nothing, False)
                End If

            End If

            Return _PNR_Liste
        End Function

        ''' <summary>
        ''' The defaults come from the shared Parameter values at construction time, so later
        ''' changes to Parameter do not reach existing instances.
        ''' </summary>
        Public Sub New()
            ' Initialisiert LST und HST
            LST = Parameter.LST
            HST = Parameter.HST
        End Sub

    End Class

#End Region

#End Region

End Class
