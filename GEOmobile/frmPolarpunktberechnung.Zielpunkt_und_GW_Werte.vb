' Handles the stake-out height mode, the measurement details of the current point, and the GW
' calculation that derives an S/R/Z measurement for a target on the line through the measured
' points HP1 and HP2. GW_Werte_aktualisieren turns the stored HP1, HP2 and P measurements into
' local coordinates around one fixed reference point. On DetailView3 page 0 it intersects the
' HP1–HP2 line with the sight line to P; on page 1 it steps a typed distance along the HP1–HP2
' line. It stores the outcome in _GW_Ergebnis, which enables the OK button. It shares form state:
' _GW_Messdaten indexed by GW_PunkteReihenfolge, GW_aktuelle_Messdaten for the point just
' measured, and the global Rechenparameter.QStr, which it changes only for the length of the
' calculation.
#Region "Imports"

Imports System.Math
Imports MideVo_Controls
Imports Renvaren.Controls.AdvancedList
Imports Renvaren.Controls.DetailView
Imports NorbeTia.Formeln
Imports NorbeTia.Formeln.Funktionen
Imports NorbeTia.Formeln.Formeln
Imports NorbeTia.Basis
Imports NorbeTia.Basis.Fehlergrenzen
Imports NorbeTia.Tachymeter

#End Region

Partial Public Class frmPolarpunktberechnung
    Inherits MideVo_Controls.Form

#Region "Declarations"

#End Region

#Region "Absteckung - Funktionen"

    ''' <summary>
    ''' Toggles between the ΔZ and Z display, keeping the header label and AbsteckungZModus in step.
    ''' It then recalculates the stake-out values so the view shows the new mode at once.
    ''' </summary>
    Private Sub HeaderAbsteckungDZ_Clicked(sender As Object, e As ItemEventArgs) Handles HeaderAbsteckungDZ.LabelClicked, HeaderAbsteckungDZ.Clicked
        If AbsteckungZModus = eAbsteckungZ.DeltaZ Then
            HeaderAbsteckungDZ.Label = "Z"
            AbsteckungZModus = eAbsteckungZ.Z
        Else
            HeaderAbsteckungDZ.Label = "ΔZ"
            AbsteckungZModus = eAbsteckungZ.DeltaZ
        End If
        Absteckwerte_rechnen(False)
    End Sub

    ''' <summary>
    ''' Builds one text from the current S/R/Z fields, the instrument details of the measurement and
    ''' the point's stake-out remark, and shows it in a message box. Any exception goes to the error
    ''' dialog instead.
    ''' </summary>
    Private Sub txtSRZ_Clicked(sender As Object, e As ItemEventArgs) Handles txtS.Clicked, txtR.Clicked, txtZ.Clicked
        Try

            Dim Meldungstext = String.Empty

            '################################
            ' Werte
            '################################
            Meldungstext += "S: " & Format(txtS.Value, "0.000") & Environment.NewLine
            Meldungstext += "R: " & Format(txtR.Value, "0.0000") & Environment.NewLine
            Meldungstext += "Z: " & Format(txtZ.Value, "0.0000") & Environment.NewLine & Environment.NewLine

            '################################
            ' Vermessungs-Info
            '################################
            Dim Prismenname As String
            Dim Messung_Datum As Date
            ' A set date on the last instrument measurement means fresh instrument data exists, so
            ' the date and prism name come from it. With Date.MinValue, both fall back to the
            ' values stored on the current polar point.
            If Tachymeter_letzte_Messung_Datum <> Date.MinValue Then
                Messung_Datum = Tachymeter_letzte_Messung_Datum
                Prismenname = Tachymeter_letzte_Messung_Prismenname
            Else
                Messung_Datum = _Polarpunkte(Position_aktuell).Messung_Datum
                Prismenname = _Polarpunkte(Position_aktuell).Messung_Prismenname
            End If
            Dim Prismenkonstante As Double
            ' Double.MinValue marks that the instrument has no value. Prism constant and PPM are
            ' chosen independently, so one can come from the instrument and the other from the
            ' stored point.
            If Tachymeter_letzte_Messung_Prismenkonstante = Double.MinValue Then
                Prismenkonstante = _Polarpunkte(Position_aktuell).Messung_Prismenkonstante
            Else
                Prismenkonstante = Tachymeter_letzte_Messung_Prismenkonstante
            End If
            Dim PPM As Double
            If Tachymeter_letzte_Messung_PPM = Double.MinValue Then
                PPM = _Polarpunkte(Position_aktuell).Messung_PPM
            Else
                ' Only the instrument PPM is rounded to one decimal, matching the "0.0" display;
                ' the stored point value is taken as it is.
                PPM = Runden(Tachymeter_letzte_Messung_PPM, 1)
            End If

            Dim Vermessungsinfo = String.Empty
            If Not String.IsNullOrWhiteSpace(Prismenname) Then
                Vermessungsinfo += "Prisma: " & Prismenname & Environment.NewLine
            End If
            ' Zero is treated like a missing value, so a prism constant or PPM of exactly 0 is
            ' left out of the message.
            If Not Prismenkonstante = Double.MinValue AndAlso Not Prismenkonstante = 0.0 Then
                Vermessungsinfo += "Additionskonstante: " & Format(Prismenkonstante, "0.0000") & Environment.NewLine
            End If
            If Not PPM = Double.MinValue AndAlso Not PPM = 0.0 Then
                Vermessungsinfo += "PPM: " & Format(PPM, "0.0") & Environment.NewLine
            End If
            ' The block and its blank separator line appear only if a prism name, constant or PPM
            ' was added.
            If Not String.IsNullOrEmpty(Vermessungsinfo) Then
                Meldungstext += Vermessungsinfo & Environment.NewLine
            End If

            ' Date.MinValue here means neither the instrument nor the stored point supplied a
            ' date, so the line is omitted.
            If Not Messung_Datum = Date.MinValue Then
                Meldungstext += "Messdatum: " & Format(Messung_Datum, "dd.MM.yyyy HH:mm:ss") & Environment.NewLine
            End If

            '################################
            ' Bemerkung zur Absteckung
            '################################
            If Not String.IsNullOrWhiteSpace(_Polarpunkte(Position_aktuell).Bemerkung_zur_Absteckung) Then
                Meldungstext += Environment.NewLine & "Bemerkung zur Absteckung:" & Environment.NewLine _
                             & _Polarpunkte(Position_aktuell).Bemerkung_zur_Absteckung _
                             & Environment.NewLine
            End If

            Messagebox_mit_Standardbuttons_anzeigen(Meldungstext, MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Asterisk, CType(-1, MessageBoxDefaultButton))
        Catch ex As Exception
            Fehlerdialog(ex, "Fehler bei der Anzeige der Informationen zur Messung!")
        End Try
    End Sub

#Region "Mess-/Anschlusspunkt"

    ''' <summary>
    ''' Holds, for one target, the direction and distance computed from coordinates, the
    ''' orientation, the height, the transverse, longitudinal and height deviations, and the polar
    ''' point they belong to.
    ''' </summary>
    Public Class Zielpunkt_Berechnung

        Public Richtungswinkel_aus_Koordinaten As Double
        Public Strecke_aus_Koordinaten As Double = 0
        Public Orientierung As Double
        Public Höhe As Double
        Public dQx_Querabweichung As Double   'Querabweichung
        Public dSx_Streckenabweichung As Double   'Längsabweichung/Streckenabweichung
        Public dZx_Höhenabweichung As Double   'Höhenabweichung
        Public Polarpunkt_Objekt As Polarpunkt


        ''' <summary>
        ''' Recomputed on every read from Strecke_aus_Koordinaten and the tolerance setting of the
        ''' current position status. It therefore follows the distance as soon as that field is set;
        ''' before that it uses the default distance 0.
        ''' </summary>
        Public ReadOnly Property dQx_erlaubt() As Double
            Get
                Return ermittle_Fehlergrenze(Strecke_aus_Koordinaten, mögliche_Formelkennungen.Querabweichung_Abriß, Globale_Objekte.Parameter.Lagestatus_aktuell.Fehlergrenze)
            End Get
        End Property

        ''' <summary>
        ''' Same as dQx_erlaubt, but with the distance-comparison formula identifier instead of the
        ''' transverse one.
        ''' </summary>
        Public ReadOnly Property dSx_erlaubt() As Double
            Get
                Return ermittle_Fehlergrenze(Strecke_aus_Koordinaten, mögliche_Formelkennungen.Streckenvergleich_Abriß, Globale_Objekte.Parameter.Lagestatus_aktuell.Fehlergrenze)
            End Get
        End Property

        ''' <summary>
        ''' Returns the text "0" when no polar point is attached, so callers always get a string.
        ''' </summary>
        Public ReadOnly Property PNR As String
            Get
                If Not Polarpunkt_Objekt Is Nothing Then
                    Return Polarpunkt_Objekt.PNR
                Else
                    Return "0"
                End If
            End Get
        End Property
    End Class


#End Region

#End Region

    ''' <summary>
    ''' Recalculates the whole GW dialog in a fixed order. It resets every header to its prompt,
    ''' shows whatever has been measured, computes local coordinates, and derives _GW_Ergebnis for
    ''' the active page. It then sets the button states and moves the selection to the next point to
    ''' measure.
    ''' </summary>
    Private Sub GW_Werte_aktualisieren()
        'Rundungsparameter
        Dim QStr_old = Rechenparameter.QStr

        ' QStr is saved above and restored in Finally, so the value 1 applies only during this
        ' calculation, even if an exception is thrown.
        Try
            Rechenparameter.QStr = 1

            ' Clearing the result first means a missing measurement or a failure leaves
            ' _GW_Ergebnis as Nothing, which later disables cmdGW_OK.
            _GW_Ergebnis = Nothing

            Header_HP1_Messwerte.Text = "bitte HP1 messen!"
            Header_HP2_Messwerte.Text = "bitte HP2 messen!"
            Header_P_Messwerte.Text = "bitte Richtung zu P messen!"
            Header_P_gerechnet.Text = "-"
            Header_P_Abstand.Text = "-"
            Header_GW_Länge.Text = "-"
            Header_HP1_Messwerte2.Text = "bitte HP1 messen!"
            Header_HP2_Messwerte2.Text = "bitte HP2 messen!"
            Header_P_gerechnet2.Text = "-"
            Header_P_Abstand2.Text = "-"

            ' Each measurement that is present replaces its prompt. The page-1 headers mirror HP1
            ' and HP2, while P shows only R and Z because its distance is not used.
            If Not _GW_Messdaten(Polarpunkt.clsMessdaten.GW_PunkteReihenfolge.HP1) Is Nothing Then
                With _GW_Messdaten(Polarpunkt.clsMessdaten.GW_PunkteReihenfolge.HP1)
                    Header_HP1_Messwerte.Text = "S: " & .S.ToString("0.000") & " / R: " & .R.ToString("0.0000") & " / Z: " & .Z.ToString("0.0000")
                    Header_HP1_Messwerte2.Text = Header_HP1_Messwerte.Text
                End With
            End If
            If Not _GW_Messdaten(Polarpunkt.clsMessdaten.GW_PunkteReihenfolge.HP2) Is Nothing Then
                With _GW_Messdaten(Polarpunkt.clsMessdaten.GW_PunkteReihenfolge.HP2)
                    Header_HP2_Messwerte.Text = "S: " & .S.ToString("0.000") & " / R: " & .R.ToString("0.0000") & " / Z: " & .Z.ToString("0.0000")
                    Header_HP2_Messwerte2.Text = Header_HP2_Messwerte.Text
                End With
            End If
            If Not _GW_Messdaten(Polarpunkt.clsMessdaten.GW_PunkteReihenfolge.P) Is Nothing Then
                With _GW_Messdaten(Polarpunkt.clsMessdaten.GW_PunkteReihenfolge.P)
                    Header_P_Messwerte.Text = "R: " & .R.ToString("0.0000") & " / Z: " & .Z.ToString("0.0000")
                End With
            End If

            'Ortho- und Hilfswerte
            Dim Y_Koordinate_Orientierungspunkt As Double = 1000
            Dim X_Koordinate_Orientierungspunkt As Double = 5000
            Dim Z_Koordinate_Orientierungspunkt As Double = 100


            'HP1
            Dim Polarpunkt_HP1 As Polarpunkt = Nothing
            If Not _GW_Messdaten(Polarpunkt.clsMessdaten.GW_PunkteReihenfolge.HP1) Is Nothing Then
                ' Each point is a temporary Polarpunkt that holds only the stored measurement. Its
                ' local coordinates can therefore be computed without touching the form's point
                ' list.
                Polarpunkt_HP1 = New Polarpunkt(_Default_LST, _Default_HST, 0)
                Polarpunkt_HP1.Messdaten = _GW_Messdaten(Polarpunkt.clsMessdaten.GW_PunkteReihenfolge.HP1)
                Berechne_örtliche_Koordinaten(Polarpunkt_HP1, X_Koordinate_Orientierungspunkt, Y_Koordinate_Orientierungspunkt, Z_Koordinate_Orientierungspunkt)
            End If

            'HP2
            Dim Polarpunkt_HP2 As Polarpunkt = Nothing
            If Not _GW_Messdaten(Polarpunkt.clsMessdaten.GW_PunkteReihenfolge.HP2) Is Nothing Then
                Polarpunkt_HP2 = New Polarpunkt(_Default_LST, _Default_HST, 0)
                Polarpunkt_HP2.Messdaten = _GW_Messdaten(Polarpunkt.clsMessdaten.GW_PunkteReihenfolge.HP2)
                Berechne_örtliche_Koordinaten(Polarpunkt_HP2, X_Koordinate_Orientierungspunkt, Y_Koordinate_Orientierungspunkt, Z_Koordinate_Orientierungspunkt)
            End If

            ' P
            Dim Polarpunkt_P As Polarpunkt = Nothing
            If Not _GW_Messdaten(Polarpunkt.clsMessdaten.GW_PunkteReihenfolge.P) Is Nothing Then
                Polarpunkt_P = New Polarpunkt(_Default_LST, _Default_HST, 0)
                Polarpunkt_P.Messdaten = _GW_Messdaten(Polarpunkt.clsMessdaten.GW_PunkteReihenfolge.P)

                'Der Orientierungspunkt wird nicht (100 m) weit blickend angemessen sondern ca. mit der Strecke des P!
                '-> Höhenberechnung geht ansonsten schief!!!
                Polarpunkt_P.Messdaten.S = 100 'Damit keine Exception

                ' The distance 100 is used only for this coordinate call. S is then set to 0, so P
                ' keeps its direction and zenith angle but no distance.
                Berechne_örtliche_Koordinaten(Polarpunkt_P, X_Koordinate_Orientierungspunkt, Y_Koordinate_Orientierungspunkt, Z_Koordinate_Orientierungspunkt)
                Polarpunkt_P.Messdaten.S = 0 'Wieder richtig setzen
            End If

            ' Page 0 needs all three measurements. The target is the intersection of line HP1–HP2
            ' with the line from P to the reference point.
            If DetailView3.CurrentPageIndex = 0 AndAlso
               Not Polarpunkt_HP1 Is Nothing AndAlso Not Polarpunkt_HP2 Is Nothing AndAlso Not Polarpunkt_P Is Nothing Then
                'Formel muss leider anders funktionieren, da Gerade nicht durch 2 gedrehte Punkte Funktioniert
                Dim Geradenschnitt As New Geradenschnitt
                Geradenschnitt.PA1 = New Ortho(Polarpunkt_HP1.Y_Koordinate, Polarpunkt_HP1.X_Koordinate, Polarpunkt_HP1.Z_Koordinate)
                Geradenschnitt.PE1 = New Ortho(Polarpunkt_HP2.Y_Koordinate, Polarpunkt_HP2.X_Koordinate, Polarpunkt_HP2.Z_Koordinate)
                Geradenschnitt.PA2 = New Ortho(Polarpunkt_P.Y_Koordinate, Polarpunkt_P.X_Koordinate, Polarpunkt_P.Z_Koordinate)
                Geradenschnitt.PE2 = New Ortho(Y_Koordinate_Orientierungspunkt, X_Koordinate_Orientierungspunkt, Z_Koordinate_Orientierungspunkt)

                Geradenschnitt.m_HöhenOption = NorbeTia.Formeln.Formeln.Geradenschnitt.HöhenOptionen.Streckenberechnung
                ' Init runs after the four points and the height option are set and before
                ' Rechnen. The results are then read from Werte, Status and StrG1.
                Geradenschnitt.Init()
                Geradenschnitt.Rechnen()


                Dim Schnittpunkt As New Ortho(Geradenschnitt.Werte.Y, Geradenschnitt.Werte.X, Geradenschnitt.Werte.Z)

                Dim Winkel_Gerade1_Schnittpunkt As Double, Winkel_Gerade2_Schnittpunkt As Double
                ' The first argument receives the distance from the line start to the
                ' intersection, as b_Strecke does below; the literal 0 discards the second output.
                ' Distances from HP1 and from HP2 are both computed so the nearer point can be
                ' reported.
                Call Funktionen.Richtungswinkel(Winkel_Gerade1_Schnittpunkt, 0, Geradenschnitt.PA1, Schnittpunkt)
                Call Funktionen.Richtungswinkel(Winkel_Gerade2_Schnittpunkt, 0, Geradenschnitt.PE1, Schnittpunkt)

                ' The smaller distance picks the reference point. For example, 3.2 from HP1 and
                ' 7.8 from HP2 shows "HP1 - P: 3.200". When Status equals StatusCodes.S, the shown
                ' value is negated.
                If Winkel_Gerade1_Schnittpunkt < Winkel_Gerade2_Schnittpunkt Then
                    If Geradenschnitt.Status = NorbeTia.Formeln.Formeln.Geradenschnitt.StatusCodes.S Then
                        Winkel_Gerade1_Schnittpunkt = -Winkel_Gerade1_Schnittpunkt
                    End If
                    Header_P_Abstand.Label = "HP1 - P:"
                    Header_P_Abstand.Text = Winkel_Gerade1_Schnittpunkt.ToString("0.000")
                Else
                    If Geradenschnitt.Status = NorbeTia.Formeln.Formeln.Geradenschnitt.StatusCodes.S Then
                        Winkel_Gerade2_Schnittpunkt = -Winkel_Gerade2_Schnittpunkt
                    End If
                    Header_P_Abstand.Label = "HP2 - P:"
                    Header_P_Abstand.Text = Winkel_Gerade2_Schnittpunkt.ToString("0.000")
                End If
                ' StrG1 from the intersection is displayed as the GW length.
                Header_GW_Länge.Text = Geradenschnitt.StrG1.ToString("0.000")


                'Ergebnis
                _GW_Ergebnis = New Polarpunkt.clsMessdaten
                'http://www.mathematische-basteleien.de/dreieck02.htm
                'Seitenkosinussatz
                'Pythagoras
                'https://de.wikipedia.org/wiki/Dreieck#Berechnung_von_Seiten_und_Winkel

                Dim b_Strecke, a_Winkel As Double
                ' Both outputs start from the reference point, which is the same origin used for
                ' all the local coordinates, so the result is expressed relative to that origin.
                Call Funktionen.Richtungswinkel(b_Strecke, a_Winkel, Geradenschnitt.PE2, Schnittpunkt, False) 'Richtungswinkel und Strecke (gekrümmt) zum Orientierungspunkt
                'Alpha ist nun Richtungswinkel von P-Orientierungspunkt

                'Seitenkosinussatz
                Dim gamma_Winkel As Double = Gradmaß_zu_Bogenmaß(Polarpunkt_P.Messdaten.Z) 'Strecke zum Zielpunkt

                'Einzellage herstellen
                Call Funktionen.ZweiteLage(a_Winkel, gamma_Winkel)

                'Höhendifferenz berechnen
                b_Strecke /= Sin(gamma_Winkel)

                ' S is the horizontal distance divided by the sine of gamma after ZweiteLage; for
                ' example, 12.000 with a sine of 0.8 gives 15.000. R is converted back and rounded
                ' to four places. Z is P's measured zenith angle, so the result reads like a polar
                ' measurement to the target.
                _GW_Ergebnis.S = Runden(b_Strecke, 3)
                _GW_Ergebnis.R = Runden(Bogenmaß_zu_Gradmaß(a_Winkel), 4)
                _GW_Ergebnis.Z = Runden(Polarpunkt_P.Messdaten.Z, 4)

                Header_P_gerechnet.Text = "S: " & _GW_Ergebnis.S.ToString("0.000") & " / R: " & _GW_Ergebnis.R.ToString("0.0000") & " / Z: " & _GW_Ergebnis.Z.ToString("0.0000")

            End If

            ' Page 1 needs only HP1 and HP2. The target lies on their line at the distance entered
            ' in txtAbstand_P_HP1HP2, counted from the point chosen in cmbAbstand_P_HP1HP2 (index
            ' 0 is HP1, otherwise HP2). That point is set as PA and the other as PE.
            If DetailView3.CurrentPageIndex = 1 AndAlso
               Not Polarpunkt_HP1 Is Nothing AndAlso Not Polarpunkt_HP2 Is Nothing Then

                ' Abstand & Richtung zu HP
                Dim Kleinpunktberechnung As New Kleinpunktberechnung
                If cmbAbstand_P_HP1HP2.SelectedIndex = 0 Then 'HP1
                    Kleinpunktberechnung.PA = New Ortho(Polarpunkt_HP1.Y_Koordinate, Polarpunkt_HP1.X_Koordinate, Polarpunkt_HP1.Z_Koordinate)
                    Kleinpunktberechnung.PE = New Ortho(Polarpunkt_HP2.Y_Koordinate, Polarpunkt_HP2.X_Koordinate, Polarpunkt_HP2.Z_Koordinate)
                Else
                    Kleinpunktberechnung.PA = New Ortho(Polarpunkt_HP2.Y_Koordinate, Polarpunkt_HP2.X_Koordinate, Polarpunkt_HP2.Z_Koordinate)
                    Kleinpunktberechnung.PE = New Ortho(Polarpunkt_HP1.Y_Koordinate, Polarpunkt_HP1.X_Koordinate, Polarpunkt_HP1.Z_Koordinate)
                End If
                Kleinpunktberechnung.PAX = txtAbstand_P_HP1HP2.Value
                Kleinpunktberechnung.Init()
                Kleinpunktberechnung.Rechnen()
                Dim Schnittpunkt As New Ortho(Kleinpunktberechnung.m_Werte.Y, Kleinpunktberechnung.m_Werte.X, Kleinpunktberechnung.m_Werte.Z)

                ' P is not used on this page, so the zenith angle of the chosen point takes its
                ' place in the slope-distance step and in the result's Z.
                Dim Z_Winkel_HP As Double
                If cmbAbstand_P_HP1HP2.SelectedIndex = 0 Then
                    Z_Winkel_HP = _GW_Messdaten(Polarpunkt.clsMessdaten.GW_PunkteReihenfolge.HP1).Z
                Else
                    Z_Winkel_HP = _GW_Messdaten(Polarpunkt.clsMessdaten.GW_PunkteReihenfolge.HP2).Z
                End If

                ' The distance along the line reported by Kleinpunktberechnung is shown as the
                ' offset.
                Header_P_Abstand2.Text = Kleinpunktberechnung.StreckeGer.Strecke.ToString("0.000")

                _GW_Ergebnis = New Polarpunkt.clsMessdaten
                'http://www.mathematische-basteleien.de/dreieck02.htm
                'Seitenkosinussatz
                'Pythagoras
                'https://de.wikipedia.org/wiki/Dreieck#Berechnung_von_Seiten_und_Winkel

                Dim b_Strecke, a_Winkel As Double
                ' Same derivation as on page 0, but the horizontal distance and direction run from
                ' the reference point to the point found on the line.
                Call Funktionen.Richtungswinkel(b_Strecke, a_Winkel, New Ortho(Y_Koordinate_Orientierungspunkt, X_Koordinate_Orientierungspunkt, Z_Koordinate_Orientierungspunkt), Schnittpunkt, False) 'Richtungswinkel und Strecke (gekrümmt) zum Orientierungspunkt
                'Alpha ist nun Richtungswinkel von P-Orientierungspunkt

                'Seitenkosinussatz
                Dim gamma_Winkel As Double = Gradmaß_zu_Bogenmaß(Z_Winkel_HP) 'Strecke zum Zielpunkt

                'Einzellage herstellen

                Call Funktionen.ZweiteLage(a_Winkel, gamma_Winkel)

                'Höhendifferenz berechnen
                b_Strecke /= Sin(gamma_Winkel)

                ' As on page 0, the horizontal distance becomes S by dividing by the sine of the
                ' chosen point's adjusted zenith angle. For example, 8.000 with a sine of 0.5
                ' gives 16.000.
                _GW_Ergebnis.S = Runden(b_Strecke, 3)

                _GW_Ergebnis.R = Runden(Bogenmaß_zu_Gradmaß(a_Winkel), 4)
                _GW_Ergebnis.Z = Runden(Z_Winkel_HP, 4)

                Header_P_gerechnet2.Text = "S: " & _GW_Ergebnis.S.ToString("0.000") & " / R: " & _GW_Ergebnis.R.ToString("0.0000") & " / Z: " & _GW_Ergebnis.Z.ToString("0.0000")
            End If

        Catch ex As Exception
            Fehlerdialog(ex, "Fehler bei der Berechnung bzw. Aktualisierung des Dialogs!")
        Finally
            ' Restores the caller's rounding setting whether or not the calculation succeeded.
            Rechenparameter.QStr = QStr_old
        End Try

        ' These lines sit after the Try block, so the radio buttons and both pages are re-enabled
        ' even after an error.
        TouchRadioButton_HP1.Enabled = True
        TouchRadioButton_HP2.Enabled = True
        TouchRadioButton_P.Enabled = True

        ' cmdGW_Messung_I and cmdGW_Messung_O are available only while HP1 or HP2 is selected.
        ' cmdGW_Messung_W is available only while P is selected on page 0, the only page that uses
        ' P.
        cmdGW_Messung_I.Enabled = Not TouchRadioButton_P.Checked
        cmdGW_Messung_O.Enabled = Not TouchRadioButton_P.Checked
        cmdGW_Messung_W.Enabled = TouchRadioButton_P.Checked AndAlso DetailView3.CurrentPageIndex = 0



        ' OK is possible only once a result exists, which requires the measurements the active
        ' page needs.
        cmdGW_OK.Enabled = Not _GW_Ergebnis Is Nothing
        DetailView3.Pages(0).PagingItem.Enabled = True
        DetailView3.Pages(1).PagingItem.Enabled = True


        ' Runs only right after a measurement, which is identified by reference against the stored
        ' objects. After HP1 the selection moves to HP2, after HP2 to P, and after P, or on page 1
        ' with a result, focus goes to OK. Any other case returns to HP1. The HP checks come
        ' first, so on page 1 a fresh HP2 measurement still selects P.
        If Not GW_aktuelle_Messdaten Is Nothing Then
            If GW_aktuelle_Messdaten Is _GW_Messdaten(Polarpunkt.clsMessdaten.GW_PunkteReihenfolge.HP1) Then
                TouchRadioButton_HP2.Checked = True
                TouchRadioButton_HP2.Focus()
            ElseIf GW_aktuelle_Messdaten Is _GW_Messdaten(Polarpunkt.clsMessdaten.GW_PunkteReihenfolge.HP2) Then
                TouchRadioButton_P.Checked = True
                TouchRadioButton_P.Focus()
            ElseIf (GW_aktuelle_Messdaten Is _GW_Messdaten(Polarpunkt.clsMessdaten.GW_PunkteReihenfolge.P) OrElse DetailView3.CurrentPageIndex = 1) AndAlso Not _GW_Ergebnis Is Nothing Then
                cmdGW_OK.Focus()
            Else
                TouchRadioButton_HP1.Checked = True
                TouchRadioButton_HP1.Focus()
            End If
        End If

    End Sub


    ''' <summary>
    ''' The two height modes that HeaderAbsteckungDZ switches between.
    ''' </summary>
    Private Enum eAbsteckungZ
        DeltaZ
        Z
    End Enum


End Class
