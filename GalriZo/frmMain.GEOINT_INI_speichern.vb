' Writes the form's option controls into an INI file at the given path using Nini's
' IniConfigSource. The file is loaded if it exists, a "GEOINT" section is added when no section is
' present, and every setting is passed to Speichere_INI_Wert as a key, the control's current value
' and a constant fourth argument. The numbered line-type entries are handled in two stages: the
' old entries are blanked and the file is saved, then the grid rows are written, their count is
' stored and the file is saved again. The method also updates _Sicherung_in_INI_eingestellt, and
' any exception is passed to Fehlermeldung instead of being rethrown.
Imports System.IO

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Funktionen"

    ''' <summary>
    ''' Pfad is both the file that is read and the file that is written, so settings stored under
    ''' keys this method never touches survive the save.
    ''' </summary>
    Private Sub Speichere_GEOINT_ini(Pfad As String)
        Try
            Dim Config As New Nini.Config.IniConfigSource
            ' If no file exists, the source stays empty, so the section check below must create a
            ' section before anything is written.
            If File.Exists(Pfad) Then Config.Load(Pfad)
            ' Key lookups made after this point ignore case, including the Lese_INI_Wert read in
            ' the clearing loop further down.
            Config.CaseSensitive = False

            ' Both a new file and an existing file with no sections end up with a "GEOINT"
            ' section, so the writes that follow have a section to go into.
            If Config.Configs.Count <= 0 Then
                Config.Configs.Add("GEOINT")
            End If

            Speichere_INI_Wert(Config, "Grafik_Punkt_Maximalgröße", txtPunktMaximalgröße.Value, 9)
            Speichere_INI_Wert(Config, "Grafik_Text_Minimalgröße", txtTextMinimalgröße.Value, 8)
            Speichere_INI_Wert(Config, "Grafik_Linie_Maximalbreite", txtLinieMaximalbreite.Value, 4)
            ' Checkboxes are stored as the strings "1" and "0". IIf evaluates both branches and
            ' returns Object, which is what Speichere_INI_Wert receives.
            Speichere_INI_Wert(Config, "Grafik_Farbe_anhand_DES", IIf(chkGrafik_Farbe_anhand_DES.Checked, "1", "0"), "0")
            Speichere_INI_Wert(Config, "Grafik_Detailmodus_ab_n_Metern", txtGrafik_Details.Value, 200)
            Speichere_INI_Wert(Config, "Grafik_Umringfaktor", txtGrafik_Umringsfaktor_Berechnungszoom.Value, 1.75)

            ' Combo boxes stored by SelectedIndex keep only a position, so reordering a list's
            ' items changes what a number already in the file refers to. With no selection the
            ' stored value is -1.
            Speichere_INI_Wert(Config, "Grafik_Punktauswahl_AltNeu", cmbGrafik_Punktauswahl_AltNeu.SelectedIndex, 0)
            Speichere_INI_Wert(Config, "Grafik_API", cmbGrafik_Schnittstelle.SelectedIndex, 1)
            Speichere_INI_Wert(Config, "TrafoRestVertArt", cmbArtDerRestklaffenverteilung.SelectedIndex, 0)
            ' Combos stored by SelectedValue write whatever the control's value member yields, not
            ' the displayed text.
            Speichere_INI_Wert(Config, "Land", cmbBundesland.SelectedValue, "NW")
            Speichere_INI_Wert(Config, "PNR_Suchradius", txtPNRSuchradius.Value, 1)
            Speichere_INI_Wert(Config, "Erdradius", txtErdradius.Value, 6382)
            Speichere_INI_Wert(Config, "Beziehung_SY_BEM", cmbBeziehung_SY_BEM.SelectedIndex, 0)
            Speichere_INI_Wert(Config, "DB_Komprimieren", IIf(chkDatenbankenKomprimieren.Checked, "1", "0"), 0)

            Speichere_INI_Wert(Config, "PNR_Inkrement", txtPNR_Inkrement.Value, 1)
            Speichere_INI_Wert(Config, "Vorwahl_Berechnung", cmbVorwahlBerechnung.SelectedIndex, 0)
            Speichere_INI_Wert(Config, "Auswahllisten_Auswahl_merken", IIf(chkAuswahllisten_Auswahl_merken.Checked, "1", "0"), "1")
            Speichere_INI_Wert(Config, "PNR_OA_verschiedene_Nummernbereiche", IIf(chkPNR_OA_Automatik_je_Objektart.Checked, "1", "0"), "0")
            Speichere_INI_Wert(Config, "Kontrollpunkt_anbieten", IIf(chkKontrollpunkt_anbieten.Checked, "1", "0"), "0")
            Speichere_INI_Wert(Config, "Datenaustausch_Kontrollpunkt_Prüfung", IIf(chkDatenaustausch_Kontrollpunkt_Prüfung.Checked, "1", "0"), "1")

            Speichere_INI_Wert(Config, "GPS_internes_Modul_nutzen", IIf(chkInternesGPSnutzen.Checked, "1", "0"), "1")


            Speichere_INI_Wert(Config, "Sicherung_Aktiv", IIf(chkProjekteSichern.Checked, "1", "0"), "0")
            ' Keeps the in-memory flag in step with what was just written, so the rest of the form
            ' does not have to reread the file.
            _Sicherung_in_INI_eingestellt = chkProjekteSichern.Checked

            ' On the tablet build the backup directory comes from a free-text box. Otherwise it
            ' comes from the drive selection combo.
            If Tablet_Version Then
                Speichere_INI_Wert(Config, "Sicherung_Verzeichnis", txtSicherungsverzeichnis.Text, String.Empty)
            Else
                Speichere_INI_Wert(Config, "Sicherung_Verzeichnis", cmbSicherungslaufwerk.SelectedValue, String.Empty)
            End If

            Dim Bezeichnung As String
            ' Converts the interval combo's index to the stored string: index 1 gives "10", index
            ' 2 gives "20", and every other index, including -1 for no selection, gives "5".
            Select Case cmbSicherungsintervall.SelectedIndex
                Case 1
                    Bezeichnung = "10"
                Case 2
                    Bezeichnung = "20"
                Case Else
                    Bezeichnung = "5"
            End Select
            Speichere_INI_Wert(Config, "Sicherung_Intervall", Bezeichnung, "5")


            Speichere_INI_Wert(Config, "Punktliste_GST_anzeigen", IIf(chkPunktliste_GST_anzeigen.Checked, "1", "0"), "1")
            Speichere_INI_Wert(Config, "Punktliste_GST_anzeigen_Art", cmbPunktliste_GST_anzeigen.SelectedValue, "GST")
            ' 0 means the option is off, and otherwise the value is the combo index plus one. For
            ' example, a checked box with index 2 stores 3, and a checked box with no selection
            ' stores 0.
            Speichere_INI_Wert(Config, "Punktfelder_Infotyp", IIf(chkPNRFelder_GST_anzeigen.Checked, cmbPNRFelder_GST_anzeigen.SelectedIndex + 1, "0"), "0")

            Speichere_INI_Wert(Config, "Kanal_Prismenabstand", txtKanal_Prismenabstand.Value, 1)
            Speichere_INI_Wert(Config, "Kanal_Fehlertoleranz", txtKanal_Fehlertoleranz.Value, 0)
            Speichere_INI_Wert(Config, "Kanal_KonstanterAbstand", txtKanal_KonstanterAbstand.Value, 0)
            Speichere_INI_Wert(Config, "Kanal_FehlerVerteilen", IIf(chkKanal_FehlerVerteilen.Checked, "1", "0"), 1)

            Speichere_INI_Wert(Config, "Absteckung_PNR_Zuschlag", txtAbsteckung_PNR_Zuschlag.Text, "0")
            Speichere_INI_Wert(Config, "Absteckung_PNR_Zuschlag_Abfragen", IIf(chkAbsteckung_PNR_ZuschlagAbfragen.Checked, "1", "0"), 0)
            Speichere_INI_Wert(Config, "Absteckung_Punktcode", cmbAbsteckungPunktcode.SelectedValue, "0")

            Speichere_INI_Wert(Config, "GPS_KQ_Prüfen", cmbGPS_Kontrolle_Qualität.SelectedValue, "nur Pos.")
            Speichere_INI_Wert(Config, "GPS_DOP_Prüfen", cmbGPS_Kontrolle_DOP.SelectedValue, "PDOP")

            ' Format uses the current culture's decimal separator. Under a comma culture, 0.03
            ' becomes "0,030", which matches the constant; under a dot culture it would be
            ' "0.030".
            Speichere_INI_Wert(Config, "GPS_KQ_Max", Format(txtGPS_Kontrolle_KQ.Value, "0.000"), "0,030")
            Speichere_INI_Wert(Config, "GPS_DOP_Max", Format(txtGPS_Kontrolle_DOP.Value, "0.0"), "6,0")

            Speichere_INI_Wert(Config, "GPS_schlechte_Epochen_verwerfen", IIf(chkGPS_Messung_schlechte_Epochen_verwerfen.Checked, "1", "0"), 0)

            Speichere_INI_Wert(Config, "GPS_Elevationswinkel", txtGPS_Elevationsmaske.Value, "10")
            Speichere_INI_Wert(Config, "GPS_Höhenoffset", Format(txtGPS_Höhenoffset.Value, "0.000"), "0,000")

            Speichere_INI_Wert(Config, "GPS_Messung_beenden", IIf(chkGPS_Messung_automatisch_beenden.Checked, "1", "0"), 1)
            Speichere_INI_Wert(Config, "GPS_Messung_beenden_Epochen", txtGPS_Messung_automatisch_beenden_Epochen.Value, "15")
            Speichere_INI_Wert(Config, "GPS_PunkteSortiertExportieren", IIf(chkGPS_PunkteSortiertExportieren.Checked, "1", "0"), 0)

            Speichere_INI_Wert(Config, "GPS_Messungsverzögerung", Format(txtGPS_Messung_Messungsverzögerung.Value, "0.0"), "0,0")
            Speichere_INI_Wert(Config, "GPS_Nachmessen_max_Durchläufe", txtGPS_Nachmessung_Anzahl.Value, "3")

            Speichere_INI_Wert(Config, "GPS_Abweichung_Epochen_Max", Format(txtGPS_Einzelmessung_im_Durchmesser.Value, "0.000"), "0,030")
            Speichere_INI_Wert(Config, "GPS_Default_GST", cmbGPS_DefaultGST.SelectedValue, "2100")
            ' The fixed antenna height is written even when its checkbox (stored on the next line)
            ' is unchecked, so the last value entered is kept.
            Speichere_INI_Wert(Config, "GPS_AH", Format(txtGPS_Antennenhöhe_Fix.Value, "0.000"), "2,000")
            Speichere_INI_Wert(Config, "GPS_AH_Fix", IIf(chkGPS_Antennenhöhe_Fix.Checked, "1", "0"), 0)

            Speichere_INI_Wert(Config, "GPS_Mittelung_VRS", IIf(chkGPS_Mittelung_VRS.Checked, "1", "0"), 0)
            Speichere_INI_Wert(Config, "GPS_Mittelung_Zeit", IIf(chkGPS_Mittelung_ZeitlicherAbstand.Checked, "1", "0"), 0)
            Speichere_INI_Wert(Config, "GPS_Mittelung_ZeitMinuten", txtGPS_Mittelung_ZeitlicherAbstand.Value, "30")

            Speichere_INI_Wert(Config, "Foto_Qualität_Messung", tbFotos_Messung.Value, "80")
            Speichere_INI_Wert(Config, "Foto_Qualität_Projekt", tbFotos_Projekt.Value, "80")

            Speichere_INI_Wert(Config, "Vorwahl_Auswertung_MittelungPunktcodes", IIf(chkAuswertung_Mittelung_Punktcodes.Checked, "1", "0"), 1)
            Speichere_INI_Wert(Config, "Codierung_erster_Standpunkt_örtlich", IIf(chkAuswertung_erster_Standpunkt_örtlich.Checked, "1", "0"), 0)
            Speichere_INI_Wert(Config, "Standpunkt_ohne_Ziele_immer_örtlich", IIf(chkAuswertung_Standpunkt_ohne_Ziele.Checked, "1", "0"), 1)
            Speichere_INI_Wert(Config, "Messung_E_Winkel", cmbEMessung_Winkel.SelectedIndex, "0")

            Speichere_INI_Wert(Config, "Kompasskorrektur", cmbKompasskorrektur.SelectedValue, "0")

            Speichere_INI_Wert(Config, "Linien_Hilfspunkte_StartPNR", txtHilfspunkte_StartPNR.Value, "700000")
            ' Text boxes are stored exactly as typed, with no trimming or number check.
            Speichere_INI_Wert(Config, "Linien_Hilfspunkte_GST", txtHilfspunkte_GST.Text, "9998")
            Speichere_INI_Wert(Config, "Linien_Hilfspunkte_Suchen", IIf(chkHilfspunkte_Suchen.Checked, "1", "0"), 1)

            Speichere_INI_Wert(Config, "Bildschirmtastatur_anzeigen", cmbBildschirmTastatur.SelectedIndex, "0")

            Speichere_INI_Wert(Config, "Tastenton_ausgeben", IIf(chkTastenton.Checked, "1", "0"), 1)

            ' The value lists for each colour slot are free text. The matching colour is stored
            ' separately in the GST_Farbe1 to GST_Farbe5 keys.
            Speichere_INI_Wert(Config, "GST_Farbe1_Werte", txtGST_Farbe_1.Text, String.Empty)
            Speichere_INI_Wert(Config, "GST_Farbe2_Werte", txtGST_Farbe_2.Text, String.Empty)
            Speichere_INI_Wert(Config, "GST_Farbe3_Werte", txtGST_Farbe_3.Text, String.Empty)
            Speichere_INI_Wert(Config, "GST_Farbe4_Werte", txtGST_Farbe_4.Text, String.Empty)
            Speichere_INI_Wert(Config, "GST_Farbe5_Werte", txtGST_Farbe_5.Text, String.Empty)

            ' A colour is stored as decimal "R,G,B" taken from the button's BackColor, and alpha
            ' is dropped. For example, Color.Red gives "255,0,0" and Color.Green gives "0,128,0".
            Speichere_INI_Wert(Config, "GST_Farbe1", cmdGST_Farbe_1.BackColor.R & "," & cmdGST_Farbe_1.BackColor.G & "," & cmdGST_Farbe_1.BackColor.B, Color.Green.R & "," & Color.Green.G & "," & Color.Green.B)
            Speichere_INI_Wert(Config, "GST_Farbe2", cmdGST_Farbe_2.BackColor.R & "," & cmdGST_Farbe_2.BackColor.G & "," & cmdGST_Farbe_2.BackColor.B, Color.Orange.R & "," & Color.Orange.G & "," & Color.Orange.B)
            Speichere_INI_Wert(Config, "GST_Farbe3", cmdGST_Farbe_3.BackColor.R & "," & cmdGST_Farbe_3.BackColor.G & "," & cmdGST_Farbe_3.BackColor.B, Color.Red.R & "," & Color.Red.G & "," & Color.Red.B)
            Speichere_INI_Wert(Config, "GST_Farbe4", cmdGST_Farbe_4.BackColor.R & "," & cmdGST_Farbe_4.BackColor.G & "," & cmdGST_Farbe_4.BackColor.B, Color.White.R & "," & Color.White.G & "," & Color.White.B)
            Speichere_INI_Wert(Config, "GST_Farbe5", cmdGST_Farbe_5.BackColor.R & "," & cmdGST_Farbe_5.BackColor.G & "," & cmdGST_Farbe_5.BackColor.B, Color.White.R & "," & Color.White.G & "," & Color.White.B)

            Speichere_INI_Wert(Config, "DES_Farbe1_Werte", txtDES_Farbe_1.Text, String.Empty)
            Speichere_INI_Wert(Config, "DES_Farbe2_Werte", txtDES_Farbe_2.Text, String.Empty)
            Speichere_INI_Wert(Config, "DES_Farbe3_Werte", txtDES_Farbe_3.Text, String.Empty)
            Speichere_INI_Wert(Config, "DES_Farbe4_Werte", txtDES_Farbe_4.Text, String.Empty)
            Speichere_INI_Wert(Config, "DES_Farbe5_Werte", txtDES_Farbe_5.Text, String.Empty)

            Speichere_INI_Wert(Config, "DES_Farbe1", cmdDES_Farbe_1.BackColor.R & "," & cmdDES_Farbe_1.BackColor.G & "," & cmdDES_Farbe_1.BackColor.B, Color.Green.R & "," & Color.Green.G & "," & Color.Green.B)
            Speichere_INI_Wert(Config, "DES_Farbe2", cmdDES_Farbe_2.BackColor.R & "," & cmdDES_Farbe_2.BackColor.G & "," & cmdDES_Farbe_2.BackColor.B, Color.Orange.R & "," & Color.Orange.G & "," & Color.Orange.B)
            Speichere_INI_Wert(Config, "DES_Farbe3", cmdDES_Farbe_3.BackColor.R & "," & cmdDES_Farbe_3.BackColor.G & "," & cmdDES_Farbe_3.BackColor.B, Color.Red.R & "," & Color.Red.G & "," & Color.Red.B)
            Speichere_INI_Wert(Config, "DES_Farbe4", cmdDES_Farbe_4.BackColor.R & "," & cmdDES_Farbe_4.BackColor.G & "," & cmdDES_Farbe_4.BackColor.B, Color.White.R & "," & Color.White.G & "," & Color.White.B)
            Speichere_INI_Wert(Config, "DES_Farbe5", cmdDES_Farbe_5.BackColor.R & "," & cmdDES_Farbe_5.BackColor.G & "," & cmdDES_Farbe_5.BackColor.B, Color.White.R & "," & Color.White.G & "," & Color.White.B)

            Speichere_INI_Wert(Config, "AUTOGRAF_SY_31", txtSY31.Text, "31")
            Speichere_INI_Wert(Config, "AUTOGRAF_SY_32", txtSY32.Text, "32")
            Speichere_INI_Wert(Config, "AUTOGRAF_SY_81", txtSY81.Text, "81")
            Speichere_INI_Wert(Config, "AUTOGRAF_SY_82", txtSY82.Text, "82")
            Speichere_INI_Wert(Config, "AUTOGRAF_SY_83", txtSY83.Text, "83")
            Speichere_INI_Wert(Config, "AUTOGRAF_SY_6", txtSY6.Text, "6")

            'Linien Standard, Fläche AUTOgraf, Baum AUTOgraf
            If cmbLinienart_Standard.SelectedItem IsNot Nothing Then
                ' SelectedValue is converted with ToString only after checking SelectedItem. When
                ' nothing is selected, an empty string is written instead.
                Speichere_INI_Wert(Config, "Linienarten_Art_Standard", cmbLinienart_Standard.SelectedValue.ToString, String.Empty)
            Else
                Speichere_INI_Wert(Config, "Linienarten_Art_Standard", String.Empty, String.Empty)
            End If

            If cmbLinienart_SY_31_32.SelectedItem IsNot Nothing Then
                Speichere_INI_Wert(Config, "Linienarten_Art_AUTOGRAF_Flächen", cmbLinienart_SY_31_32.SelectedValue.ToString, String.Empty)
            Else
                Speichere_INI_Wert(Config, "Linienarten_Art_AUTOGRAF_Flächen", String.Empty, String.Empty)
            End If

            If cmbLinienart_SY_6.SelectedItem IsNot Nothing Then
                Speichere_INI_Wert(Config, "Linienarten_Art_AUTOGRAF_Bäume", cmbLinienart_SY_6.SelectedValue.ToString, String.Empty)
            Else
                Speichere_INI_Wert(Config, "Linienarten_Art_AUTOGRAF_Bäume", String.Empty, String.Empty)
            End If

            'Sortierung der Linienarten
            Speichere_INI_Wert(Config, "Liniensortierung", cmbLiniensortierung.SelectedIndex, "0")

            ' Leere erst die bestehenden Linienarten in der INI-Datei
            For i As Integer = 1 To CInt(Lese_INI_Wert(Config, "Linienarten_Anzahl_Startcodes", "5", True))
                ' Entries 1 to N are blanked, where N is the count saved last time (or "5" if the
                ' key is missing). This stops surplus entries from surviving when the grid now
                ' holds fewer rows. For example, with 7 old entries and 4 current rows, entries 5
                ' to 7 stay empty.
                Speichere_INI_Wert(Config, "Linienarten_Startcode" & i, String.Empty, String.Empty)
                Speichere_INI_Wert(Config, "Linienarten_Art" & i, String.Empty, String.Empty)
            Next

            ' The first save writes all settings together with the blanked entries. If the grid
            ' loop then throws, the file on disk still holds those settings but no line-type
            ' entries.
            Config.Save(Pfad)

            ' Speicherung der aktuell konfigurierten Linienarten
            Dim Zaehler As Integer = 1
            ' Rows are numbered by Zaehler, not by i, so rows without a start code leave no gaps.
            ' For example, grid rows "A", blank, "B" are saved as entries 1 and 2.
            For i As Integer = 0 To DataGridView_AUTOgraf.Rows.Count - 1
                With DataGridView_AUTOgraf.Rows(i)
                    ' A row counts only if its first cell holds non-blank text, so an empty
                    ' trailing or placeholder row is skipped.
                    If .Cells(0).Value IsNot Nothing AndAlso .Cells(0).Value.ToString.Trim <> String.Empty Then
                        ' Start codes are trimmed before saving, so surrounding spaces typed in
                        ' the grid are not kept.
                        Speichere_INI_Wert(Config, "Linienarten_Startcode" & Zaehler, .Cells(0).Value.ToString.Trim, String.Empty) ' Startcode
                        If .Cells(1).Value IsNot Nothing Then
                            ' The type cell's value is passed through unconverted and untrimmed.
                            ' Only a missing value is replaced with an empty string.
                            Speichere_INI_Wert(Config, "Linienarten_Art" & Zaehler, .Cells(1).Value, String.Empty) ' Art
                        Else
                            Speichere_INI_Wert(Config, "Linienarten_Art" & Zaehler, String.Empty, String.Empty)
                        End If
                        Zaehler += 1
                    End If
                End With
            Next
            ' Stores the number of rows actually written (0 if none qualified). The next save
            ' reads this count in its clearing loop to know how many entries to blank.
            Speichere_INI_Wert(Config, "Linienarten_Anzahl_Startcodes", Zaehler - 1, "5")

            ' The second save adds the grid entries and their count to the file.
            Config.Save(Pfad)

        Catch ex As Exception
            ' Any failure, including a bad cast of the stored count in the clearing loop, lands
            ' here. If it happens after the first save, the file is left partly updated.
            Fehlermeldung(ex, "Fehler beim Speichern der GEOINT.INI!")
        End Try
    End Sub


#End Region

End Class
