' Manages the prism, atmosphere and camera items of this total-station menu control and exchanges
' their values with the global instrument driver. Prismen_abfragen_und_auflisten fills _Prismen
' and cmbPrisma in the same order, so a combo index doubles as an index into _Prismen for
' Prisma_setzen, cmbPrisma_Changed and the atmosphere routine. It must therefore run before those.
' Combo labels carry a bracketed length suffix, which Prismenbezeichnung_bereinigt strips before
' registry storage or comparison. Temperature and pressure changes refresh the PPM display, and
' the camera routine replaces the shared _Kamerafoto bitmap with a newly transferred photo.
Option Explicit On

Imports NorbeTia.Tachymeter

Partial Public Class ctrlTelemetrieTachymeterMenü_ALRINOR_TPS_TS
	Inherits System.Windows.Forms.UserControl

	'=================================================================================================
	' Unterprogramme und Funktionen
	'=================================================================================================

	Private Sub PPM_aktualisieren()
		' The PPM value is shown only if the last data reception succeeded; otherwise "?" marks
		' the displayed value as unknown.
		If Globale_Objekte.Tachymetertreiber.SchnittstellenManager_empfange_Daten_letzter_Status = True Then
			Me.ItemPPM2.Text = NorbeTia.Basis.Funktionen.Runden(Globale_Objekte.Tachymetertreiber.PPM, 1)
		Else
			Me.ItemPPM2.Text = "?"
		End If
    End Sub

    Private Sub Prismen_abfragen_und_auflisten()
        '-------------------------------------------------------------------------------------------
        'Abfragen welche Prismen unterstützt werden, falls Daten zu Prismen noch nicht vorliegen
        _Prismen = Globale_Objekte.Tachymetertreiber.Prismenliste()
        ' Clearing first keeps repeated calls from stacking duplicate entries.
        cmbPrisma.Clear()
        If _Prismen IsNot Nothing Then
            Dim Prisma_auf_Tachymeter As Parameter.Prisma_aus_XML
            'Prismenliste anzeigen
            For Each Prisma As Parameter.Prisma_aus_XML In _Prismen
                ' Item i is added for _Prismen(i), with no skipping, so the combo indices stay
                ' aligned with the list.
                If Prisma.Bezeichnung IsNot Nothing AndAlso Prisma.Bezeichnung.Trim() <> String.Empty Then
                    Try
                        ' Dots become commas before CDbl, so "0.0344" parses under a comma-decimal
                        ' culture and is shown with four decimals, e.g. "Rund [0,0344m]" for
                        ' constant "Rund".
                        cmbPrisma.Add(Prisma.Additionskonstante & " [" & CDbl(Prisma.Bezeichnung.Replace(".", ",")).ToString("0.0000") & "m]") 'oder Länge
                    Catch ex As Exception
                        ' If the text cannot be parsed, it is shown unchanged in the brackets.
                        cmbPrisma.Add(Prisma.Additionskonstante & " [" & Prisma.Bezeichnung & "m]") 'oder Länge
                    End Try
                Else
                    cmbPrisma.Add(Prisma.Additionskonstante)
                End If
            Next
            ' A valid selection exists before the instrument or registry value may replace it.
            cmbPrisma.SelectedIndex = 0
            '-------------------------------------------------------------------------------------------
            'Prisma am Tachy abfragen, bzw. Eingabe aus Registry überschreiben, falls gültiges Prisma gefunden wird

            Prisma_auf_Tachymeter = Globale_Objekte.Tachymetertreiber.gewähltes_Prisma()
            If Prisma_auf_Tachymeter IsNot Nothing Then
                ' If the instrument reports a prism with no matching label, the user is told and
                ' the combo is remembered as the last selected item; the default index 0 stays
                ' selected.
                If Combobox_finde_Prisma(Prisma_auf_Tachymeter.Additionskonstante) = False Then
                    Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Das derzeit eingestellte Prisma '" & Prisma_auf_Tachymeter.Additionskonstante & "' wurde nicht in NorbeTia definiert." & Environment.NewLine & Environment.NewLine & "Bitte tragen Sie dieses im Verwaltungsprogramm unter Einrichtung -> Prismen nach." & Environment.NewLine, MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, -1)
                    _zuletzt_selektiertes_Item = cmbPrisma
                End If
            Else 'letzten Wert aus Registry laden
                Dim Prisma_aus_Registry As String = Funktionen.RegRead_MIDEVO("Tachymeter", "Prisma", String.Empty)
                ' Without an instrument answer, the last value saved by Prisma_setzen is
                ' reselected; an unmatched value leaves index 0.
                If Prisma_aus_Registry <> String.Empty Then Combobox_finde_Prisma(Prisma_aus_Registry)

            End If

        Else 'Nur wenn Prismenliste auch wirklich leer - sicherstellen, dass das Kombobox.Intem mit Index 0 ein brauchbarer Wert ist
            ' A placeholder makes index 0 a usable entry when no prism list is available.
            cmbPrisma.Add("Tachymetereinstellung")
            cmbPrisma.SelectedIndex = 0
        End If
    End Sub

    Private Function Combobox_finde_Prisma(Suchwert As String) As Boolean
        If Suchwert Is Nothing Then Suchwert = ""
        ' The search is trimmed and lower-cased, like every label it is compared with, so the
        ' match ignores case and surrounding spaces.
        Suchwert = Suchwert.Trim.ToLower()
        Try
            For i As Integer = 0 To cmbPrisma.Items.Length - 1
                ' Each label loses its bracket suffix first, so "Rund" finds "Rund [0,0344m]"; the
                ' first match wins.
                If Prismenbezeichnung_bereinigt(cmbPrisma.Items(i).ToString()).Trim().ToLower() = Suchwert Then
                    cmbPrisma.SelectedIndex = i
                    Return True
                End If
            Next
        Catch ex As Exception

        End Try
        ' Reached when nothing matches or the loop throws.
        Return False
    End Function
    Private Sub Prisma_setzen()

        ' Without a prism list, only the placeholder exists, so nothing is stored or sent.
        If _Prismen IsNot Nothing Then
            '-------------------------------------------------------------------------------------------
            'Prisma in RAM und Registry speichern 
            Funktionen.RegWrite_MIDEVO("Tachymeter", "Prisma", Prismenbezeichnung_bereinigt(CStr(cmbPrisma.SelectedItem)))
            '-------------------------------------------------------------------------------------------
            'Prisma am Tachymeter setzen
            Globale_Objekte.Tachymetertreiber.wähle_Prisma(CType(_Prismen(cmbPrisma.SelectedIndex), Parameter.Prisma_aus_XML))

        Else
            'nichts zu tun
        End If
    End Sub

    Private Sub cmbPrisma_Changed(sender As Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmbPrisma.Changed
        ' A negative index means no selection, and the list must exist before it is indexed.
        If cmbPrisma.SelectedIndex >= 0 AndAlso _Prismen IsNot Nothing Then
            If _Prismen.Count > 0 Then
				Try
					' The selected prism's Bezeichnung is shown with four decimals after the same
					' dot-to-comma conversion used for the combo labels.
					Me.ItemPrismaADD.Text = "Additionskonstante: " & CDbl(CType(_Prismen(cmbPrisma.SelectedIndex), Parameter.Prisma_aus_XML).Bezeichnung.Replace(".", ",")).ToString("0.0000") & "m"
				Catch ex As Exception
					Me.ItemPrismaADD.Text = "Additionskonstante: " & CType(_Prismen(cmbPrisma.SelectedIndex), Parameter.Prisma_aus_XML).Bezeichnung & "m"
				End Try
			Else
				Me.ItemPrismaADD.Text = ""
			End If
		Else
			Me.ItemPrismaADD.Text = ""
		End If
    End Sub

    Private Shared Function Prismenbezeichnung_bereinigt(Prismenbezeichnung As String) As String
        ' Only the form built when listing, text ending in "]" containing " [", is cut, e.g. "Rund
        ' [0,0344m]" becomes "Rund"; other text and Nothing are returned as given.
        If Prismenbezeichnung IsNot Nothing AndAlso Prismenbezeichnung.Contains(" [") AndAlso Prismenbezeichnung.EndsWith("]") Then
            Return Prismenbezeichnung.Substring(0, Prismenbezeichnung.LastIndexOf("[")).Trim
        End If
        Return Prismenbezeichnung
    End Function

    Private Sub Temperatur_und_Luftdruck_abfragen()
        Dim Temperatur, Luftdruck As Double
        ' The driver fills both values by reference, and the fields change only on success.
        If Globale_Objekte.Tachymetertreiber.GetAtmCorr(Temperatur, Luftdruck) = True Then
            ' CInt rounds to whole numbers, so 18.5 degrees shows as 18 (banker's rounding).
            Me.txtTemperatur.Value = CType(CInt(Temperatur), Object)
            Me.txtLuftdruck.Value = CType(CInt(Luftdruck), Object)
        End If
        ' The PPM display is refreshed even if the query failed.
        PPM_aktualisieren()
    End Sub

    Private Sub Temperatur_und_Luftdruck_setzen(Optional PPM_Anzeige_aktualisieren As Boolean = True)
        Globale_Objekte.Tachymetertreiber.SetAtmCorr(CDbl(Me.txtTemperatur.Value), CDbl(Me.txtLuftdruck.Value))
        If PPM_Anzeige_aktualisieren Then

            'Der Alrinor Tachymeter setzt nach dem Ändern der Temperatur oder des Luftdrucks die PPM Korrektur wieder auf 0!
            'Der TPS1200 übernimmt nur dann die Änderungen, wenn die Parameter der PPM-Berechnung geändert wurden - wir "hudern" also ein bisschen
            If _Prismen IsNot Nothing AndAlso _Prismen.Count > 1 Then
                Try
                    ' Index 1 is chosen when 0 is selected, and index 0 otherwise, so the
                    ' temporary prism always differs from the current one.
                    If cmbPrisma.SelectedIndex = 0 Then
                        Globale_Objekte.Tachymetertreiber.wähle_Prisma(CType(_Prismen(1), Parameter.Prisma_aus_XML))
                    Else
                        Globale_Objekte.Tachymetertreiber.wähle_Prisma(CType(_Prismen(0), Parameter.Prisma_aus_XML))
                    End If
                Catch ex As Exception 'gefallene Exception iwenn die profi-funktion nicht unterstützt, also die PPM nicht angepasst werden können
                End Try
                ' Whether or not the temporary switch failed, the selected prism is sent again so
                ' the instrument ends on the user's choice.
                Globale_Objekte.Tachymetertreiber.wähle_Prisma(CType(_Prismen(cmbPrisma.SelectedIndex), Parameter.Prisma_aus_XML))
            End If
            PPM_aktualisieren()
        End If
    End Sub

    Private Sub cmdFoto_Clicked(sender As Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmdFoto.Clicked
        Kamera_Foto_aktualisieren()
    End Sub

	Private Sub Kamera_Foto_aktualisieren()
        ' Clearing the remembered item is tied to the update that is skipped in the activated
        ' handler.
        _zuletzt_selektiertes_Item = Nothing 'aktualisiert nach skippen des updates im Schalter activated
		Ctrl_Enabled(False, "Kamerabild wird aktualisiert...")
		Dim Stopuhr_Fotoerstellung As New System.Diagnostics.Stopwatch
		Dim Stopuhr_Fotoübertragung As New System.Diagnostics.Stopwatch
		Try
            ' The cast throws if the driver is not this radio-handle type, and the handler below
            ' turns that into an error dialog.
            Dim ByeCommand As Alrinor_TPS_TS_RadioHandle = CType(Globale_Objekte.Tachymetertreiber, Alrinor_TPS_TS_RadioHandle)

            ' A Bitmap loaded from a file keeps that file locked, so it is disposed before the
            ' temporary files are deleted.
            If _Kamerafoto IsNot Nothing Then _Kamerafoto.Dispose() : _Kamerafoto = Nothing
            picKamera.BackColor = Color.Black
            picKamera.Image = Nothing : picKamera.Invalidate() : picKamera.BringToFront()

            ' Old temporary photos are removed so that, after transfer, exactly one matching file
            ' can only be the new photo.
            Dim files As String() = IO.Directory.GetFiles(Globale_Objekte.ProgrammPfad, "NorbeTia_TMP_Kamera*.jpg")
			For Each file As String In files
				IO.File.Delete(file)
			Next
			Stopuhr_Fotoerstellung.Start()
			Dim Foto_erfolgreich As Boolean = ByeCommand.Foto_erstellen("NorbeTia_TMP_Kamera", Alrinor_TPS_TS_kompatibel.eCamResolution.VGA320, Alrinor_TPS_TS_kompatibel.eCamCompression.NoCompression, Alrinor_TPS_TS_kompatibel.eJPEGQuality.Standard, True) 'ansonsten JPG erzeugen und übertragen
			Stopuhr_Fotoerstellung.Stop()
			If Foto_erfolgreich = True Then
				Stopuhr_Fotoübertragung.Start()
				ByeCommand.Fotos_übertragen(Globale_Objekte.ProgrammPfad, "NorbeTia_TMP_Kamera")
				Stopuhr_Fotoübertragung.Stop()

				files = IO.Directory.GetFiles(Globale_Objekte.ProgrammPfad, "NorbeTia_TMP_Kamera*.jpg")

				' A photo is loaded only if exactly one file matches; otherwise the picture stays
				' empty.
				If files.Length = 1 Then
					_Kamerafoto = New Bitmap(files(0))
				End If
				picKamera.Image = _Kamerafoto : picKamera.Invalidate()
			End If
			ByeCommand = Nothing
		Catch ex As Exception
			Funktionen.Fehlerdialog(ex, "Fehler beim Aktualisieren der Kamera!")

		End Try
		' Because the catch handles every exception, the control is always re-enabled.
		Ctrl_Enabled(True, "Bereit")
    End Sub

End Class
