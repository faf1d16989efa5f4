' Shared calculation settings, chiefly the scale factors QStr for lengths and Qflaeche for areas,
' which Ortho, Polar and the formula classes read. MFaktorenBerechnen derives both from Erdradius,
' MRW, MGH, Abbildung and the flags. It checks plausibility and warns through message boxes unless
' Silent is set. It must be called again after any input changes. While Erdradius is 0 the call
' returns at once, and both factors keep their current values (1 by default).
Imports System.Windows.Forms
Imports NorbeTia.Basis
Imports NorbeTia.Basis.Funktionen

Public NotInheritable Class Rechenparameter

    ''' <summary> Faktor zum Umrechnen in metrische Strecke </summary>
    Public Shared QStr As Double = 1
    ''' <summary> Faktor zum Umrechnen in metrischen Flächen-Anteil </summary>
    Public Shared Qflaeche As Double = 1

    ''' <summary>
    ''' Accepted range is 6370…6390; 0 means not set and stops MFaktorenBerechnen.
    ''' </summary>
    Public Shared Erdradius As Double
    ''' <summary> Bereich Anzeige 3...9</summary>
    Public Shared NKStellenZ As Integer = 3
    ''' <summary> Für Protokoll </summary>
    Public Shared NKStreckeA As Integer = 3
    ''' <summary> Bereich Anzeige 3...5 </summary>
    Public Shared NKStellenKooFlächen As Integer = 3
    ''' <summary>
    ''' Set by MFaktorenBerechnen to whether Abbildung is UTM.
    ''' </summary>
    Public Shared UTM As Boolean
    Public Shared MRW As Double
    Public Shared KooStreckenMRW As Boolean
    Public Shared KooStreckenMGH As Boolean
    Public Shared FlächenUeberMRW As Boolean
    Public Shared FlächenUeberMGH As Boolean
    Public Shared HöhenRechnen As Boolean
    Public Shared Abbildung As Abbildungen

    ''' <summary>
    ''' MFaktorenBerechnen sets this to False for Land "SH" and True for any other value.
    ''' </summary>
    Public Shared YVerteilung As Boolean = True

    ''' <summary>
    ''' Aliases share values: GK equals GaußKrüger, while Kreis and coordinates equal lokal.
    ''' </summary>
    Public Enum Abbildungen As Byte
        GaußKrüger
        UTM
        lokal
        GK = GaußKrüger
        Kreis = lokal
        coordinates = lokal
    End Enum

    Public Shared MGH As Double
    ''' <summary>
    ''' Kürzel des Landes für Sonderabfragen
    ''' </summary>
    ''' <remarks>Setze Land auf  "TH" für Thüringisch </remarks>
    Public Shared Land As String


    ''' <summary>
    ''' m-Faktoren nach Funktionskette und Abbildungsverhältnis berechnen
    ''' </summary>
    Public Shared Sub MFaktorenBerechnen(Optional Silent As Boolean = False)
        Dim eduBI1 As Double
        Dim MGHsherausgegeben As Double
        Dim sichererMRW, sichereMGH As Double
        Dim PlausibleErdradien As Boolean = True

        '12.07.2016 Abbruch, solange kein Erdradius gesetzt ist
        If Erdradius = 0 Then
            ' Nothing is computed until a radius exists; QStr and Qflaeche keep their earlier
            ' values.
            Exit Sub


            'Erdradius prüfen
        ElseIf Erdradius <> 0 Then
            ' Outside 6370…6390 the radius is replaced below by 6382 for UTM or 6381 otherwise.
            ' The replacement stays in the shared field.
            If Erdradius < 6370 OrElse Erdradius > 6390 Then
                PlausibleErdradien = False
            End If
        End If

        'Bedingungen abarbeiten:
        If Not PlausibleErdradien Then
            If Not Silent Then
                Dim msg2 As String = "Erdradius " & Erdradius.ToString & " nicht plausibel!" & Environment.NewLine & Environment.NewLine
                msg2 &= "Bitte Einstellung in den Eigenschaften des Lagesystems prüfen."
                Messagebox_mit_Standardbuttons_anzeigen(msg2, MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button3)
            End If

            'Korrektur des Standardradius
            If Abbildung = Abbildungen.UTM Then
                Erdradius = 6382
            Else
                Erdradius = 6381
            End If
        End If

        ' For Land "TH" with UTM, area reduction via MGH is switched on; a zero MGH only triggers
        ' a reminder.
        If Land = "TH" Then
            'thüringisch: Immer die Flächen errechnen:
            If Abbildung = Abbildungen.UTM Then
                If FlächenUeberMGH = False Then FlächenUeberMGH = True

                If MGH = 0 Then

                    If Not Silent Then
                        Dim msg As String

                        msg = "Bitte die mittlere Geländehöhe in den Lagesystemeigenschaften eingeben!"
                        Messagebox_mit_Standardbuttons_anzeigen(msg, MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Information, MessageBoxDefaultButton.Button3)
                    End If

                End If
            End If
        End If

        ' MGH enters the area factor only with FlächenUeberMGH and the length factor only with
        ' KooStreckenMGH; otherwise height 0 is used.
        If Not FlächenUeberMGH Then
            sichereMGH = 0.0
        Else
            sichereMGH = MGH
        End If

        sichererMRW = MRW


        If Not KooStreckenMGH Then
            MGHsherausgegeben = 0
        Else
            MGHsherausgegeben = MGH
        End If

        ' eduBI1 is 500 − MRW, or 0 when MRW is 0. Example: MRW 400 gives 100.
        If sichererMRW = 0 Then
            eduBI1 = 0
        Else
            eduBI1 = 500 - sichererMRW
        End If

        'Der MRW sollte in einem schmalen Band liegen.
        If Not (Abbildung = Abbildungen.lokal) Then
            ' The plausibility band 200…800 is checked only for non-local mappings and positive
            ' MRW; failing it only warns.
            Dim MRWh As Integer = 200
            Dim MRWr As Integer = 800
            If sichererMRW > 0 Then
                If sichererMRW < MRWh OrElse sichererMRW > MRWr Then
                    If Not Silent Then
                        Messagebox_mit_Standardbuttons_anzeigen("Bitte überprüfen Sie den Rechenparameter 'mittlerer Rechtswert'!" &
                                                                Environment.NewLine & Environment.NewLine &
                                             "Der mittlere Rechtswert ist nicht plausibel," & Environment.NewLine &
                                             "daher sind falsche Rechenergebnisse möglich.",
                                             MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Information, MessageBoxDefaultButton.Button3)
                    End If
                End If
            End If
        End If

        ' From here any error is skipped and execution continues, leaving a factor at its last
        ' assigned value.
        On Error Resume Next

        ' UTM: QStr = 1 + b²/(1.9984…·R²) − MGH/1000/R − 0.0004, where the ·1000/1000 cancels.
        ' Example: MRW 500 with no height gives 0.9996. Qflaeche is the same expression with the
        ' area height, squared.
        If Abbildung = Abbildungen.UTM Then
            'm ist die Verzerrung in Y-Richtung
            QStr = 1 + (((eduBI1 ^ 2) /
                               (1.9984003200000002 * (Erdradius ^ 2))) - (MGHsherausgegeben / 1000 / Erdradius) - 0.0004) _
                                             * 1000 / 1000

            Qflaeche = 1 + (((eduBI1 ^ 2) /
                               (1.9984003200000002 * (Erdradius ^ 2))) - (sichereMGH / 1000 / Erdradius) - 0.0004) _
                                             * 1000 / 1000
            Qflaeche = Qflaeche ^ 2
            ' MRW 0 forces both factors to 1.
            If sichererMRW = 0 Then
                'Strecke ist blanke Zahl (MRW=0)
                QStr = 1
                Qflaeche = QStr ^ 2
            End If
        Else
            'm ist die Verzerrung in Y-Richtung
            QStr = 1 + (((eduBI1 ^ 2) /
                               (2 * (Erdradius / 1000) ^ 2)) - (MGHsherausgegeben / (Erdradius / 1000))) _
                         / 1000000
            ' Other mappings: QStr above is 1 + (b²/(2(R/1000)²) − MGH/(R/1000))/10⁶, and this
            ' line repeats it with the area height. Example: b = 100, R = 6381, no height gives
            ' 10000/81.434 ≈ 122.8, so QStr ≈ 1.000123.
            Qflaeche = 1 + (((eduBI1 ^ 2) /
                               (2 * (Erdradius / 1000) ^ 2)) - (sichereMGH / (Erdradius / 1000))) _
                         / 1000000
            Qflaeche = Qflaeche ^ 2
            ' Checks the MRW field, which equals sichererMRW here.
            If MRW = 0 Then
                'Strecke ist blanke Zahl (MRW=0)
                QStr = 1
                Qflaeche = QStr ^ 2
            End If
        End If

        ' Land "TH" overrides some of the values computed above.
        If Land = "TH" Then
            'Flächenrechnung unter Ausschluss des Höhenfaktors der Reduzierung
            'der  Strecken auf Bezugshöhe.
            If Abbildung = Abbildungen.GaußKrüger Then
                ' Gauß-Krüger: only the area factor changes, to 1/(1 − b²/R² + 8.24·10⁻⁶) with no
                ' height term; QStr keeps its value.
                Qflaeche = 1 / (1 - (eduBI1 ^ 2 / (Erdradius ^ 2)) + 8.239999999999999E-06)
            End If

            If Abbildung = Abbildungen.UTM Then
                ' UTM: QStr = 0.9996·(1 − h/R + b²/(2R²)) with h = MGH/1000 regardless of the
                ' height flags, and Qflaeche is its square. This also replaces the MRW = 0 reset.
                Dim edu_m0 As Double = 0.9996
                Dim edu_Himm As Double = MGH / 1000
                'Für Flächen wird die folgende Näherungsrechnung verwendet.
                QStr = edu_m0 * (1 - (edu_Himm / Erdradius) +
               ((eduBI1 ^ 2) / (2 * (Erdradius ^ 2))))

                Dim edu_m0Eckig As Double
                edu_m0Eckig = (edu_m0 ^ 2) * ((1 - (edu_Himm / Erdradius) + ((eduBI1 ^ 2) /
                    (2 * (Erdradius ^ 2)))) ^ 2)
                Qflaeche = edu_m0Eckig
            End If
        End If

        ' Local systems ignore all of the above, and both factors become 1.
        If Abbildung = Abbildungen.lokal Then
            QStr = 1
            Qflaeche = QStr ^ 2
        End If

        UTM = Abbildung = Abbildungen.UTM

        ' Exact comparison; any other Land value, including Nothing, sets True.
        If Land = "SH" Then
            YVerteilung = False
        Else
            YVerteilung = True
        End If


    End Sub

End Class
