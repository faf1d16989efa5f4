' Manages the line-capture sidebar, the photo button and the Z display headers of the GPS
' measurement form. The line-type, line-function and arc-function buttons each cycle through a
' list on click. After each change, the first entry of _Linienerfassungen is rewritten from the
' button texts, and the sidebar is then redrawn from that list. The management dialog can replace
' the whole list, and it saves points whose parallel definitions it changed. The photo button acts
' on the photo list of the current detail page, and its icon is switched through a cached flag so
' that images are only reassigned when the state changes.
Imports System.Runtime.ExceptionServices
Imports System.Security.Permissions
Imports Renvaren.Controls.AdvancedList
Imports Renvaren.Controls.CommonControls
Imports Microsoft.VisualBasic.CompilerServices
Imports Renvaren.Controls.DetailView

Partial Public Class frmGPS_Messung
    Inherits MideVo_Controls.Form

    '===============================================================
    'Fotos zum laufenden Berechnungsschritt
    '===============================================================

    Public Class GPS_Punkt_mit_Höhendifferenz
        ''' <summary>
        ''' Groups a point number with a measured height, a reference height and a difference; these
        ''' are plain public fields with no logic attached.
        ''' </summary>
        Public Index As Integer
        Public PNR As String = ""
        Public Höhe_gemessen As Double
        Public Höhe_Referenz As Double
        Public Differenz As Double
    End Class

    ''' <summary>
    ''' Plain holder for averaged coordinates: Y, X and Z, plus latitude and longitude fields named
    ''' after the GGA sentence.
    ''' </summary>
    Public Class PNR_gemittelte_Koordinaten
        Public Y As Double
        Public X As Double
        Public Z As Double
        Public GGA_Breite As Double
        Public GGA_Länge As Double
    End Class

    '============================================================================================
    'Absteckungsbetrachtungen
    '============================================================================================
    Public Enum Absteckwerte_mögliche_Bestimmungsarten
        ''' <summary>
        ''' The explicit numbers pin each mode to a fixed integer, so reordering the members does
        ''' not change their values.
        ''' </summary>
        Nord = 0
        Sonne = 1
        Sonne_plus_180_Grad = 2
        beliebige_Achse = 3
    End Enum

    ''' <summary>
    ''' Two-state display mode for the stakeout Z column; HeaderAbsteckungDZ_Clicked toggles it
    ''' together with the header label.
    ''' </summary>
    Private Enum eAbsteckungZ
        DeltaZ = 0
        Z = 1
    End Enum

    ''' <summary>
    ''' Same two-state mode for the axis stakeout Z column, toggled by
    ''' HeaderAchsabsteckungDZ_Clicked.
    ''' </summary>
    Private Enum eAchsabsteckungZ
        DeltaZ = 0
        Z = 1
    End Enum
    '============================================================================================

    '====================================================================================================================================================================
    'Neu Topografie 30062023: Button Linienarten soll durch klick auf das Feld durch die Linienarten durchwechseln. Secondaryclick (rechts) soll zurückschalten.
    '=====================================================================================================================================================================
    Public Class AGLinienartenButton
        Inherits MideVo_Controls.ImageButton_MideVo

        ''' <summary>
        ''' Draws the base button first and then an overlay: a minus sign at the left, a plus sign
        ''' at the right, and a vertical separator 13 scaled units from each edge. This marks which
        ''' side steps backward and which steps forward.
        ''' </summary>
        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)

            ' A disabled button therefore shows only the base image, with no minus, plus or
            ' separators.
            If Not Enabled Then Exit Sub                            'Kein Bild im Hintergrund malen, wenn Schaltfläche disabled ist

            ' The minus, plus and separator overlay is drawn on every paint. The graphics clip
            ' limits it to the repainted region.

            With e.Graphics
                Using p As New System.Drawing.Pen(Me.BorderColor, CSng(1 * Skalierungsfaktor_X))
                    ' Centres the strokes vertically. With a height of 40 and a pen width of 1,
                    ' this gives CInt(19.5) = 20, because VB rounds halves to even.
                    Dim Y As Integer = CInt((Me.Height / 2 - p.Width / 2))
                    .DrawLine(p, CInt(3 * Skalierungsfaktor_X), Y, CInt(11 * Skalierungsfaktor_X), Y)
                    .DrawLine(p, Me.Width - CInt(11 * Skalierungsfaktor_X), Y, Me.Width - CInt(3 * Skalierungsfaktor_X), Y)
                    ' The vertical bar of the plus sign sits at Width-7, the midpoint of the
                    ' horizontal stroke from Width-11 to Width-3, and extends 4 scaled units above
                    ' and below it.
                    .DrawLine(p, Me.Width - CInt(7 * Skalierungsfaktor_X), Y - CInt(4 * Skalierungsfaktor_Y), Me.Width - CInt(7 * Skalierungsfaktor_X), Y + CInt(4 * Skalierungsfaktor_Y))

                    .DrawLine(p, CInt(13 * Skalierungsfaktor_X), 0, CInt(13 * Skalierungsfaktor_X), Me.Height)
                    .DrawLine(p, Me.Width - CInt(13 * Skalierungsfaktor_X), 0, Me.Width - CInt(13 * Skalierungsfaktor_X), Me.Height)

                End Using
            End With
        End Sub
    End Class

    ''' <summary>
    ''' With the list [A, B, C]: text C stepping forward gives A, and text A stepping backward gives
    ''' C. An empty text jumps to the first or last item. Text that is not in the list matches
    ''' nothing and stays unchanged. An empty list makes Item(0) throw, which is caught and logged.
    ''' </summary>
    Private Sub Linienart_Topografie_durchschalten(Optional ByVal vorwärts As Boolean = True)
        'schaltet die Linienart schrittweise hoch (vorwärts = true) oder in umgekehrter Reihenfolge (vorwärts = false) durch
        'Beispiel: Verzweigung - Brunnen - Laterne - Baum - (wieder zurück auf Anfang) - Verzweigung

        Try
            ' The old text is captured before the loops run. The loops keep going after a match,
            ' and comparing against this copy stops the newly set text from matching again in a
            ' later iteration. If the list holds duplicates, the last match wins.
            Dim aktuelle_LinienArt As String = cmdAGLinienarten.Text

            If aktuelle_LinienArt = String.Empty Then
                If vorwärts = True Then
                    cmdAGLinienarten.Text = Parameter.Linienerfassung_Linienarten_in_DB.Item(0)
                Else
                    cmdAGLinienarten.Text = Parameter.Linienerfassung_Linienarten_in_DB.Item(Parameter.Linienerfassung_Linienarten_in_DB.Count - 1)
                End If
            Else
                If vorwärts = True Then                                                         'Vorwärts schalten durch die Liste

                    For i = 0 To Parameter.Linienerfassung_Linienarten_in_DB.Count - 1

                        If Parameter.Linienerfassung_Linienarten_in_DB.Item(i) = aktuelle_LinienArt Then

                            If i = Parameter.Linienerfassung_Linienarten_in_DB.Count - 1 Then   'Ist Gerät zum letzten Element der Liste geschaltet worden --> wieder beim ersten Element anfangen (1 ganz oben drunter)
                                cmdAGLinienarten.Text = Parameter.Linienerfassung_Linienarten_in_DB.Item(0)
                            Else                                                                 'Gehe auf nachfolgendes Element der Liste
                                cmdAGLinienarten.Text = Parameter.Linienerfassung_Linienarten_in_DB.Item(i + 1)
                            End If

                        End If
                    Next i

                Else                                                                             'Rückwärts schalten durch die Liste

                    For i = 0 To Parameter.Linienerfassung_Linienarten_in_DB.Count - 1

                        If Parameter.Linienerfassung_Linienarten_in_DB.Item(i) = aktuelle_LinienArt Then

                            If i = 0 Then                                                       'Ist Gerät zum ersten Element der Liste geschaltet worden --> wieder beim letzten Element anfangen
                                cmdAGLinienarten.Text = Parameter.Linienerfassung_Linienarten_in_DB.Item(Parameter.Linienerfassung_Linienarten_in_DB.Count - 1)
                            Else                                                                 'Gehe auf vorhergendes Element der Liste
                                cmdAGLinienarten.Text = Parameter.Linienerfassung_Linienarten_in_DB.Item(i - 1)
                            End If

                        End If
                    Next i

                End If
            End If

            ' Runs even when the text did not change, so the first list entry and the sidebar are
            ' always resynchronised.
            aktualisiere_Linienerfassung_im_RAM()

        Catch ex As Exception
            Fehler_Log_Datei_schreiben(ex, "Fehler beim Wechseln der Linienart!", False)
        End Try
    End Sub

    ''' <summary>
    ''' Guarantees at least one entry, then copies the button texts into entry 0 only. Functions are
    ''' stored as list indices, so a text missing from its string list is stored as -1. The closing
    ''' redraw then rewrites the buttons from the list.
    ''' </summary>
    Private Sub aktualisiere_Linienerfassung_im_RAM()
        If _Linienerfassungen.Count = 0 Then
            Dim l = New Linienerfassung
            _Linienerfassungen.Add(l)
        End If

        _Linienerfassungen.Item(0).Linienart = cmdAGLinienarten.Text                                                               'aus der Sidebar übernehmen
        _Linienerfassungen.Item(0).Linienfunktion = Linienerfassung.Linienfunktionen_StringListe.IndexOf(cmdAGLinienfunktion.Text) 'aus der Sidebar übernehmen
        _Linienerfassungen.Item(0).Bogenfunktion = Linienerfassung.Bogenfunktionen_StringListe.IndexOf(cmdAGBogenfunktion.Text)    'aus der Sidebar übernehmen
        Linienerfassungen_darstellen()
    End Sub

    ''' <summary>
    ''' Also sets the enable state of the three buttons. The line-function button is enabled only
    ''' for zero or one entry, and the other two follow from it at the end.
    ''' </summary>
    Private Sub Linienerfassungen_darstellen()
        'stellt die in der DB gespeicherten Linienerfassungen in der Sidebar dar
        'Vorgehen:
        'Ist in der Liste _Linienerfassungen nur 1 Eintrag enthalten, werden die Textfelder 'Linienart', 'Linienfunktion' und 'Bogenfunktion' übernommen.
        'Sind in der Liste _Linienerfassungen mehr als 1 Eintrag verhanden, so werden die Linienarten im Textfeld 'Linienart' aufgelistet und die Textfelder 'Linienfunktion' und 'Bogenfunktion' bleiben leer

        cmdAGLinienfunktion.Enabled = _Linienerfassungen.Count <= 1

        If _Linienerfassungen.Count > 0 Then
            If _Linienerfassungen.Count = 1 Then
                With _Linienerfassungen.Item(0)
                    cmdAGLinienarten.Text = .Linienart
                    cmdAGLinienfunktion.Text = Linienerfassung.Linienfunktion_to_String(.Linienfunktion)
                    cmdAGBogenfunktion.Text = Linienerfassung.Bogenfunktion_to_String(.Bogenfunktion)
                End With
            Else
                Dim Liste_mit_allen_Linienarten As New List(Of Integer)

                'In Liste übertragen
                For Each lin As Linienerfassung In _Linienerfassungen
                    ' Takes the numeric prefix before the first hyphen, so "12-Baum" yields 12. A
                    ' prefix that is not a number makes CInt throw, and this method has no handler
                    ' of its own.
                    Liste_mit_allen_Linienarten.Add(CInt(lin.Linienart.Split(Chr(45))(0)))
                Next lin

                'Sortieren
                Liste_mit_allen_Linienarten.Sort()

                ' The numbers are sorted as integers, so the entries 10 and 2 are listed as "2,
                ' 10" and not in string order.
                Dim s_Linienerfassungen As String = String.Empty

                'Textbox füllen
                For Each s As Integer In Liste_mit_allen_Linienarten

                    ' Adds a separator only before the second and later items, so the text has no
                    ' leading comma.
                    If s_Linienerfassungen <> String.Empty Then s_Linienerfassungen &= ", "

                    s_Linienerfassungen &= CStr(s)
                Next s

                cmdAGLinienarten.Text = s_Linienerfassungen
                ' With several entries there is no single function to show, so both function
                ' buttons show the "ohne" text.
                cmdAGLinienfunktion.Text = Linienerfassung.Linienfunktion_to_String(Linienerfassung.eLinienfunktion.ohne)
                cmdAGBogenfunktion.Text = Linienerfassung.Bogenfunktion_to_String(Linienerfassung.eBogenfunktion.ohne)
            End If
        Else
            'Sidebartexte auf Stadard aus der DB setzen
            cmdAGLinienarten.Text = String.Empty
            cmdAGLinienfunktion.Text = Linienerfassung.Linienfunktion_to_String(Linienerfassung.eLinienfunktion.ohne)
            cmdAGBogenfunktion.Text = Linienerfassung.Bogenfunktion_to_String(Linienerfassung.eBogenfunktion.ohne)
        End If

        ' Enable chain: the arc button works only when the line-function button is enabled and not
        ' set to "ohne". The line-type button follows the arc button, so the "ohne" function also
        ' locks the line type.
        cmdAGBogenfunktion.Enabled = cmdAGLinienfunktion.Enabled AndAlso cmdAGLinienfunktion.Text <> Linienerfassung.Linienfunktion_to_String(Linienerfassung.eLinienfunktion.ohne)
        cmdAGLinienarten.Enabled = cmdAGBogenfunktion.Enabled
    End Sub

    ''' <summary>
    ''' Steps to the next line function and wraps after the last. An index of -1, meaning unknown
    ''' text, also restarts at item 0. With three functions, index 2 goes to 0.
    ''' </summary>
    Private Sub cmdAGLinienfunktion_Click(sender As Object, e As EventArgs) Handles cmdAGLinienfunktion.Click
        Dim Linienfunktion_neu As Integer = Linienerfassung.Linienfunktionen_StringListe.IndexOf(cmdAGLinienfunktion.Text)

        If Linienfunktion_neu < 0 OrElse Linienfunktion_neu = Linienerfassung.Linienfunktionen_StringListe.Count - 1 Then
            cmdAGLinienfunktion.Text = Linienerfassung.Linienfunktionen_StringListe.Item(0)
        Else
            cmdAGLinienfunktion.Text = Linienerfassung.Linienfunktionen_StringListe.Item(Linienfunktion_neu + 1)
        End If

        ' The enable chain has to be recomputed here because the new function may switch between
        ' "ohne" and a real function.
        cmdAGBogenfunktion.Enabled = cmdAGLinienfunktion.Enabled AndAlso cmdAGLinienfunktion.Text <> Linienerfassung.Linienfunktion_to_String(Linienerfassung.eLinienfunktion.ohne)
        cmdAGLinienarten.Enabled = cmdAGBogenfunktion.Enabled

        ' When no line type is set yet, the line-type button's click handler is called directly
        ' with no sender or event args, before the values are written to memory.
        If cmdAGLinienarten.Text = String.Empty Then
            cmdAGLinienarten_Click(Nothing, Nothing)
        End If

        aktualisiere_Linienerfassung_im_RAM()
    End Sub

    ''' <summary>
    ''' Cycles the arc function the same way, including the wrap to item 0 for unknown text. It does
    ''' not touch the enable states, because the arc function does not feed the enable chain.
    ''' </summary>
    Private Sub cmdAGBogenfunktion_Click(sender As Object, e As EventArgs) Handles cmdAGBogenfunktion.Click
        Dim Bogenfunktion_neu As Integer = Linienerfassung.Bogenfunktionen_StringListe.IndexOf(cmdAGBogenfunktion.Text)

        If Bogenfunktion_neu < 0 OrElse Bogenfunktion_neu = Linienerfassung.Bogenfunktionen_StringListe.Count - 1 Then
            cmdAGBogenfunktion.Text = Linienerfassung.Bogenfunktionen_StringListe.Item(0)
        Else
            cmdAGBogenfunktion.Text = Linienerfassung.Bogenfunktionen_StringListe.Item(Bogenfunktion_neu + 1)
        End If

        aktualisiere_Linienerfassung_im_RAM()
    End Sub

    ''' <summary>
    ''' Opens the line-management dialog modally with the current list, the current point's step ID
    ''' and all points. Only OK replaces _Linienerfassungen, but parallel edits are applied on every
    ''' close. An exception, for example an invalid Position_aktuell, is shown in an error dialog,
    ''' and whatever result was set so far is returned.
    ''' </summary>
    Private Function Linienverwaltung_aufrufen() As DialogResult
        Dim Dialog_Resultat As DialogResult = DialogResult.Cancel

        Try
            Using ld As New frmLinienerfassung
                ld.Linienerfassungen_initialisieren(_Linienerfassungen, _GPS_Punkte.Item(Position_aktuell).BerechnungsschrittID, _GPS_Punkte, Nothing)

                If ld.ShowDialog = DialogResult.OK Then
                    _Linienerfassungen = ld.Linienerfassungen_aus_Dialog
                    Dialog_Resultat = DialogResult.OK
                End If

                'gegebenenfalls die Punkte aktualisieren, die ihre Linienerfassung innerhalb der PArallelendefinition geändert haben
                If ld.bearbeitete_Parallelen_AnfangspunktIDs.Count > 0 Then
                    ' Each point whose step ID the dialog reports as an edited parallel start gets
                    ' the line captures of the dialog's matching point.
                    For i As Integer = 0 To _GPS_Punkte.Count - 1
                        If ld.bearbeitete_Parallelen_AnfangspunktIDs.Contains(_GPS_Punkte.Item(i).BerechnungsschrittID) Then
                            ' Reset for every point, so a point with no counterpart in the
                            ' dialog's list is left untouched and is not saved.
                            Dim GPS_Dummy As GPS_Punkt = Nothing

                            For Each gps_pkt As GPS_Punkt In ld.Berechnungspunkte_GNSS
                                If gps_pkt.BerechnungsschrittID = _GPS_Punkte.Item(i).BerechnungsschrittID Then
                                    GPS_Dummy = gps_pkt
                                    Exit For
                                End If
                            Next

                            If Not GPS_Dummy Is Nothing Then
                                _GPS_Punkte.Item(i).Linienerfassungen = GPS_Dummy.Linienerfassungen
                                ' The change is saved at once through the point's computation-step
                                ' form, not just held in memory.
                                GPS.GPS_Punkt_als_Berechnungsschritt(_GPS_Punkte(i), _Berechnung_zum_Bearbeiten).Speichern(Nothing)
                            End If
                        End If
                    Next i
                End If

                ' Runs inside the Using block on both OK and cancel, because parallel edits may
                ' have changed the data even without OK.
                Linienerfassungen_darstellen()
            End Using
        Catch ex As Exception
            Fehlerdialog(ex, "Fehler in der Linienverwaltung!")
        End Try

        Return Dialog_Resultat
    End Function

    ''' <summary>
    ''' Focus moves to cmdHinzu only after OK; on cancel it stays where it was.
    ''' </summary>
    Private Sub cmdAGDialog_Click(sender As Object, e As EventArgs) Handles cmdAGDialog.Click
        If Linienverwaltung_aufrufen() = DialogResult.OK Then
            cmdHinzu.Focus()
        End If
    End Sub

    '-------------------------------------------------------------------------------------
    'Fotos
    '-------------------------------------------------------------------------------------
    Private Sub Kamera_Button_Klick(Optional Kamera_App_direkt_starten As Boolean = False)    'Zusatzkriterium: Kamera_App_direkt_starten = True --> Es wird nicht die Dialogmaske geöffnet, erst auf den + Button wird die Kamera-App aufgerufen
        ' Each detail page has its own number field and photo list: page 1 for measurement, page 2
        ' for stakeout and page 3 for axis stakeout. Pages 2 and 3 also need a completed
        ' measurement. Any other page does nothing but still refreshes the icon.
        Try
            If DetailView1.CurrentPageIndex = 1 Then
                If txtPNR_N.Text Is Nothing OrElse txtPNR_N.Text.Trim = "" Then
                    Messagebox_mit_Standardbuttons_anzeigen("Bitte zunächst eine PNR eintragen.", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
                Else
                    ' The dialog gets the current file list and returns the new one, which
                    ' replaces the field.
                    _Foto_Dateinamen = Fotodialog_anzeigen(_Foto_Dateinamen, txtPNR_N.Text, False, Kamera_App_direkt_starten)
                End If

            ElseIf DetailView1.CurrentPageIndex = 2 Then

                If txtPNR_Absteckung.Text Is Nothing OrElse txtPNR_Absteckung.Text.Trim = "" Then
                    Messagebox_mit_Standardbuttons_anzeigen("Bitte zunächst eine PNR eintragen.", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
                ElseIf _zuletzt_gemessene_PNR_Absteckung = "" Then
                    Messagebox_mit_Standardbuttons_anzeigen("Bitte zunächst die Messung durchführen.", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
                Else
                    _Foto_Dateinamen_Absteckung = Fotodialog_anzeigen(_Foto_Dateinamen_Absteckung, txtPNR_Absteckung.Text, False, Kamera_App_direkt_starten)
                End If

            ElseIf DetailView1.CurrentPageIndex = 3 Then

                If txtSG_Punkt_N.Text Is Nothing OrElse txtSG_Punkt_N.Text.Trim = "" Then
                    Messagebox_mit_Standardbuttons_anzeigen("Bitte zunächst eine PNR eintragen.", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
                ElseIf _zuletzt_gemessene_PNR_Achsabsteckung = "" Then
                    Messagebox_mit_Standardbuttons_anzeigen("Bitte zunächst die Messung durchführen.", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
                Else
                    _Foto_Dateinamen_Achsabsteckung = Fotodialog_anzeigen(_Foto_Dateinamen_Achsabsteckung, txtSG_Punkt_N.Text, False, Kamera_App_direkt_starten)
                End If

            End If
        Catch ex As Exception
            Fehlerdialog(ex, "Fehler bei der Anzeige des Foto-Dialogs!")
        End Try
        ' Runs outside the Try, so the icon is refreshed even after an error.
        Kamera_Button_anpassen()
    End Sub

    ''' <summary>
    ''' A left click passes False and a right click passes True; both go through the same page
    ''' checks.
    ''' </summary>
    Private Sub cmdFoto_Click(sender As Object, e As EventArgs) Handles cmdFoto.Click
        Kamera_Button_Klick(False)
    End Sub

    Private Sub cmdFoto_Rechtsklick(sender As MideVo_Controls.ImageButton_MideVo) Handles cmdFoto.Rechtsklick
        Kamera_Button_Klick(True)
    End Sub

    ''' <summary>
    ''' Pages other than 1 to 3 count as having no photos.
    ''' </summary>
    Private Sub Kamera_Button_anpassen()
        'Icon des Kameraknopfs immer so anpassen, dass es mit dem Krompf semantisch übereinstimmt
        Dim s As Boolean = False                    'Sind vorhanden

        If DetailView1.CurrentPageIndex = 1 Then
            s = _Foto_Dateinamen.Count > 0
        ElseIf DetailView1.CurrentPageIndex = 2 Then
            s = _Foto_Dateinamen_Absteckung.Count > 0
        ElseIf DetailView1.CurrentPageIndex = 3 Then
            s = _Foto_Dateinamen_Achsabsteckung.Count > 0
        End If

        ' Images are reassigned only when the state differs from the cache, avoiding needless
        ' redraws. The cache is updated on every call.
        If s <> _Fotos_vorhanden_Cache Then
            If s Then
                cmdFoto.ImageDefault = My.Resources.Camera_OK
                cmdFoto.ImageVgaDefault = My.Resources.Camera_OK
            Else
                cmdFoto.ImageDefault = My.Resources.Camera
                cmdFoto.ImageVgaDefault = My.Resources.Camera
            End If
        End If

        _Fotos_vorhanden_Cache = s
    End Sub

    Private Sub txtAbsteckung_Antennenhöhe_LostFocus(sender As Object, e As ItemEventArgs) Handles txtAbsteckung_Antennenhöhe.LostFocus
        ' On leaving the antenna height field, the slant measurement is reinitialised from the
        ' current antenna height.
        Schrägmessung_Antennenhöhe_initialisieren(Aktuelle_Antennenhöhe(True))
    End Sub

    Private Sub txtAchsabsteckung_Antennenhöhe_LostFocus(sender As Object, e As ItemEventArgs) Handles txtAchsabsteckung_Antennenhöhe.LostFocus
        Schrägmessung_Antennenhöhe_initialisieren(Aktuelle_Antennenhöhe(True))
    End Sub

    Private Sub HeaderAbsteckungDZ_Clicked(sender As Object, e As ItemEventArgs) Handles HeaderAbsteckungDZ.Clicked, HeaderAbsteckungDZ.LabelClicked
        ' Each click switches between absolute Z and the difference mode. ChrW(916) is the Greek
        ' capital delta, giving the label "ΔZ".
        If Me.AbsteckungZModus = eAbsteckungZ.DeltaZ Then
            HeaderAbsteckungDZ.Label = "Z"
            Me.AbsteckungZModus = eAbsteckungZ.Z
        Else
            HeaderAbsteckungDZ.Label = ChrW(916) & "Z"
            Me.AbsteckungZModus = eAbsteckungZ.DeltaZ
        End If
    End Sub

    Private Sub HeaderAchsabsteckungDZ_Clicked(sender As Object, e As ItemEventArgs) Handles HeaderAchsabsteckungDZ.Clicked, HeaderAchsabsteckungDZ.LabelClicked
        ' Same toggle for axis stakeout; the difference label here reads "ΔZA".
        If Me.AchsabsteckungZModus = eAchsabsteckungZ.DeltaZ Then
            HeaderAchsabsteckungDZ.Label = "Z"
            Me.AchsabsteckungZModus = eAchsabsteckungZ.Z
        Else
            HeaderAchsabsteckungDZ.Label = ChrW(916) & "ZA"
            Me.AchsabsteckungZModus = eAchsabsteckungZ.DeltaZ
        End If
    End Sub

End Class
