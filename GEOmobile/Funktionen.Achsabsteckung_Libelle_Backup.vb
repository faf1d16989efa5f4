' Helpers on the shared Funktionen class that do several separate jobs: fill an axis combo box,
' ask for the start and end measures in a polled overlay dialog, clean typed point numbers, draw a
' circular level bubble from two inclines, keep timed project backups, reduce a direction/zenith
' pair, read text and XML parameter files, paint large grid checkboxes and delete a computed new
' point. The backup routines share the cached active flag and timestamp fields, and all of them
' resolve folders from the backup directory in the INI settings, checking first that it exists.
' The measure dialog runs through two shared event-bound fields, and its key handlers receive
' events only after those fields are assigned. Most routines catch their own exceptions and report
' them through Fehlerdialog rather than rethrowing.
Imports System.Data.SqlClient
Imports System.IO
Imports GEO_mobile.Messdateien_einlesen_IGGIS
Imports MideVo_Controls
Imports NorbeTia.Basis.StringKonstanten_Formatierung
Imports NorbeTia.Formeln
Imports NorbeTia.Geodätische_Anwendungen
Imports NorbeTia.GNSS
Imports NorbeTia.GNSS.GNSS_Formelparameter
Imports INIFileParser
Imports Janus.Windows.GridEX
Imports Renvaren
Imports Renvaren.Controls.AdvancedList
Imports Renvaren.Controls.CommonControls
Imports Renvaren.Controls.DetailView
Imports Renvaren.Controls.OutlookControls
Imports Renvaren.Controls.SmartGrid
Imports System.Device
Imports System.Security.Cryptography
Imports System.Text
Imports System.Xml
Imports GEO_mobile.Schraubklammer.Helfer
Imports NorbeTia
Imports GEOmcScheduleWin
Imports NorbeTia.Basis
Imports NorbeTia.Schnittstellen

Partial Public NotInheritable Class Funktionen

#Region "Eigenschaften"

#End Region

#Region "Sub 's und Funktionen"

#Region "Allgemein"

    ''' <summary>
    ''' Rebuilds the combo entries from the given axes, or from the database for the current
    ''' MeßstapelIndex when none are passed. The long label, with both point numbers and the
    ''' [AM]/[EM] flags, is used only when both point numbers are present; otherwise the entry is
    ''' just "Achse n", numbered from 1.
    ''' </summary>
    Public Shared Sub Achsabsteckung_Achsen_auflisten(ByRef cmb As ItemCombobox_MideVo, Optional ByRef Achsen As List(Of Achse) = Nothing)
        'Funktion überträgt die Achsen, die eine Achsabsteckung haben zum CB

        cmb.Tag = False

        If Achsen Is Nothing Then Achsen = Globale_Objekte.SQL_Datenbankzugriff.getAchsen_für_Achsabsteckung(MeßstapelIndex)
        ' The index is read before Clear so the same position can be selected again after the
        ' rebuild.
        Dim Ausgewählter_Index As Integer = cmb.SelectedIndex

        cmb.Clear()

        For i As Integer = 0 To Achsen.Count - 1
            Dim Achse = Achsen(i)

            ' A point number of "0" counts as missing, the same as a blank one.
            Dim Hat_PunktA = Not Achse.PNR_A.Trim = String.Empty AndAlso Not Achse.PNR_A.Trim = "0"
            Dim Hat_PunktE = Not Achse.PNR_E.Trim = String.Empty AndAlso Not Achse.PNR_E.Trim = "0"

            Dim Hat_AM = Achse.Maß_A <> 0.0
            Dim Hat_EM = Achse.Maß_E <> 0.0

            Dim PNR_A = Achse.PNR_A
            Dim PNR_E = Achse.PNR_E

            'Kürzen der Punktnummern auf 6 bzw. 4 bzw. 2 Zeichen, abhängig davon, was zusätzlich in der Liste angezeigt werden soll.
            Dim zu_Kürzen = 6
            ' Each flag shown costs two characters of point number: 6 with none, 4 with one, 2
            ' with both. Example: PNR_A "12345678" with both AM and EM becomes "...78".
            If Hat_AM Then zu_Kürzen -= 2
            If Hat_EM Then zu_Kürzen -= 2

            ' Keeps only the trailing characters behind an ellipsis; numbers that are short enough
            ' stay unchanged.
            If PNR_A.Length > zu_Kürzen Then PNR_A = "..." & PNR_A.Substring(PNR_A.Length - zu_Kürzen)
            If PNR_E.Length > zu_Kürzen Then PNR_E = "..." & PNR_E.Substring(PNR_E.Length - zu_Kürzen)


            If Hat_PunktA AndAlso Hat_PunktE Then
                cmb.Add("Achse " & (i + 1) & " (" & PNR_A & " - " & PNR_E & ")" & If(Hat_AM, " [AM]", "") & If(Hat_EM, " [EM]", ""))
            Else
                cmb.Add("Achse " & (i + 1))
            End If
            Achse = Nothing
        Next

        ' With an empty axis list a single placeholder entry is added and the selection is forced
        ' to it.
        If cmb.Items.Length = 0 Then
            'kein Eintrag -> sollte eigentlich nicht vorkommen
            cmb.Add("Achse 1")
            Ausgewählter_Index = 0
        End If

        cmb.SelectedIndex = Ausgewählter_Index

        ' Tag is held False during the rebuild and set back to True only after the previous index
        ' is restored, so the fallback selection below happens with Tag already True.
        cmb.Tag = True
        ' Covers a restored index that selects nothing, e.g. when nothing was selected before the
        ' rebuild.
        If cmb.SelectedIndex = -1 Then cmb.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Shows the measure control in a borderless overlay form, preloaded with the current measures
    ''' and the computed distance, and blocks until the control sets a DialogResult. The ByRef
    ''' measures are overwritten and True is returned only on OK; cancel or an exception leaves them
    ''' untouched and returns False.
    ''' </summary>
    Public Shared Function Achsabsteckung_Maße_abfragen(ByRef Achsabsteckung_Achse_Maß_A As Double, ByRef Achsabsteckung_Achse_Maß_E As Double, Strecke_gerechnet As Double) As Boolean
        'Funktion erstellt ein Overlayform mit einem Usercontrol, in welches die Zusatzinformationen zur Achsabsteckung erfasst werden.
        ' =>  AM (Anlegemaß), EM (Endmaß)

        Dim ret As Boolean

        ' Both objects go into shared fields so the key handlers below, bound with Handles,
        ' receive their events.
        _Achsabsteckung_Maße_Control = New ctrlAchsabsteckung_Maße(Achsabsteckung_Achse_Maß_A, Achsabsteckung_Achse_Maß_E, Strecke_gerechnet)
        _Achsabsteckung_Maße_Overlayform = New NorbeTia_OverlayForm

        'Punkteingabe-Usercontrol in die Mitte des Bildschirmes setzen
        _Achsabsteckung_Maße_Control.Location = zentrierte_Location_für_Control(_Achsabsteckung_Maße_Control, Nothing)

        'Overlayform vorbereiten
        _Achsabsteckung_Maße_Overlayform.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        _Achsabsteckung_Maße_Overlayform.Controls.Add(_Achsabsteckung_Maße_Control)

        'Anzeigen des Overlayforms und damit des Usercontrols
        _Achsabsteckung_Maße_Overlayform.Show()
        _Achsabsteckung_Maße_Control.Start()

        Try
            ' A polling loop instead of ShowDialog: the sleep and DoEvents keep the UI processing
            ' input while this call waits, and any result other than None ends the loop.
            Do
                System.Threading.Thread.Sleep(UserControls_Update_Intervall_ms)
                System.Windows.Forms.Application.DoEvents()
            Loop Until _Achsabsteckung_Maße_Control.DialogResult <> DialogResult.None


            If _Achsabsteckung_Maße_Control.DialogResult = DialogResult.OK Then
                ret = True

                'Übernahme der Aufzeichnung ins Projekt
                Achsabsteckung_Achse_Maß_A = _Achsabsteckung_Maße_Control.Anlegemaß
                Achsabsteckung_Achse_Maß_E = _Achsabsteckung_Maße_Control.Endmaß

            Else
                ret = False
            End If

        Catch ex As Exception
            Fehlerdialog(ex, "Fehler bei der Abfrage der Zusatzinformationen zur Achse!")
        End Try

        'Overlayform schließen und freigeben
        _Achsabsteckung_Maße_Overlayform.Close()
        ' Close and dispose lie outside the Try, so the form is released after a caught exception
        ' as well.
        _Achsabsteckung_Maße_Overlayform.Dispose()
        ' Lets the close be processed before control returns to the caller.
        System.Windows.Forms.Application.DoEvents()

        Return ret
    End Function

    ''' <summary>
    ''' Key events reaching either the overlay form or the control are passed to the control's own
    ''' handlers, so input works whichever of them has focus.
    ''' </summary>
    Private Shared Sub _Achsabsteckung_Maße_Overlayform_KeyDown(sender As Object, e As KeyEventArgs) Handles _Achsabsteckung_Maße_Control.KeyDown, _Achsabsteckung_Maße_Overlayform.KeyDown
        _Achsabsteckung_Maße_Control.ctrl_KeyDown(sender, e)
    End Sub

    Private Shared Sub _Achsabsteckung_Maße_Overlayform_KeyPress(sender As Object, e As KeyPressEventArgs) Handles _Achsabsteckung_Maße_Control.KeyPress, _Achsabsteckung_Maße_Overlayform.KeyPress
        _Achsabsteckung_Maße_Control.ctrl_KeyPress(sender, e)
    End Sub


    ''' <summary>
    ''' Only text that contains a dot is touched. It is trimmed, a single trailing dot is removed,
    ''' and text that is only "." becomes empty. Example: " 1234. " becomes "1234", while "12.34"
    ''' keeps its inner dot.
    ''' </summary>
    Public Shared Sub Punktnummerneingabe_prüfen_und_korrigieren(ByRef txtPNR_N As ItemTextBox_MideVo)
        'bei Disto, GPS,.... sind Zahlen unter Umständen mit einem Punkt versehen (-> vorletzte Ziffer>5) => Punkt entfernen!
        Try
            If Not txtPNR_N.Text Is Nothing AndAlso txtPNR_N.Text.Contains(".") Then
                txtPNR_N.Text = txtPNR_N.Text.Trim
                ' After trimming, text of length 1 that contains a dot can only be "." itself.
                If txtPNR_N.Text.Length > 1 Then
                    If txtPNR_N.Text.EndsWith(".") Then
                        txtPNR_N.Text = txtPNR_N.Text.Substring(0, txtPNR_N.Text.Length - 1)
                    End If
                Else
                    txtPNR_N.Text = String.Empty
                End If
            End If
        Catch ex As Exception
            ' Errors are swallowed; the text stays as it was at the failing step.
            If Debugger.IsAttached Then Debugger.Break()
        End Try
    End Sub

    ''' <summary>
    ''' Convenience overload with a black outer circle and no background fill (Color.Empty).
    ''' </summary>
    Public Shared Sub Libelle_zeichnen(ByRef img As Image, Optional CrossIncline As Double = Double.NaN, Optional LengthIncline As Double = Double.NaN, Optional Blase As Bitmap = Nothing, Optional mit_Transparenzen As Boolean = True, Optional Breite_innererKreis As Integer = 2, Optional Breite_äußererKreis As Integer = 2)
        Libelle_zeichnen(img, Color.Black, Color.Empty, CrossIncline, LengthIncline, Blase, mit_Transparenzen, Breite_innererKreis, Breite_äußererKreis)
    End Sub

    ''' <summary>
    ''' Redraws the whole image in order: white clear, optional background fill, outer circle, inner
    ''' circle at half the radius, crosshair, and finally the bubble, which is drawn only when both
    ''' inclines are numbers. The bubble offset is the incline times Durchmesser/0.2 pixels, clamped
    ''' to the outer circle's square and then to the image.
    ''' </summary>
    Public Shared Sub Libelle_zeichnen(ByRef img As Image, Farbe_äußererKreis As System.Drawing.Color, Farbe_Hintergrund As System.Drawing.Color, Optional CrossIncline As Double = Double.NaN, Optional LengthIncline As Double = Double.NaN, Optional Blase As Bitmap = Nothing, Optional mit_Transparenzen As Boolean = True, Optional Breite_innererKreis As Integer = 2, Optional Breite_äußererKreis As Integer = 2)
        'http://renvaren.com/downloads/dotnet/pocketpc/Renvaren-Drawing.NET-UserGuide.pdf

        Using g As Graphics = Graphics.FromImage(img)

            Graphics_HighQuality_Einstellungen_setzen(g, mit_Transparenzen)

            g.Clear(Color.White)

            ' Diameter is the smaller image side minus 4 pixels, leaving a 2-pixel margin on each
            ' side. Example: a 100 x 80 image gives 76, radius 38.
            Dim Durchmesser = (If(img.Width > img.Height, img.Height, img.Width) - 4)
            Dim Radius = Durchmesser / 2

            Dim Mittelpunkt_x = CInt(img.Width / 2)
            Dim Mittelpunkt_y = CInt(img.Height / 2)

            ' Incline per pixel; an incline of 0.2 therefore spans the full diameter.
            Dim Einteilung_25cm As Double = 0.2 / Durchmesser

            If Not Farbe_Hintergrund.Equals(Color.Empty) Then
                Renvaren.Drawing.CircleDraw.FillAliasedCircle(g, New Point(Mittelpunkt_x, Mittelpunkt_y), CInt(Radius), Farbe_Hintergrund, Color.White, Rectangle.Empty)
            End If

            'Zeichnen des Außenkreises
            Renvaren.Drawing.CircleDraw.DrawAliasedCircle(g, New Point(Mittelpunkt_x, Mittelpunkt_y), CInt(Radius), Breite_äußererKreis, Farbe_äußererKreis, Color.White, Rectangle.Empty)

            'Zeichnen des Innenkreises
            Renvaren.Drawing.CircleDraw.DrawAliasedCircle(g, New Point(Mittelpunkt_x, Mittelpunkt_y), CInt(Radius / 2), Breite_innererKreis, Color.Black, Color.White, Rectangle.Empty)


            'Zeichnen des Fadenkreuzes
            Using Pen As New Pen(Color.Black, 1)

                ' Linie 1  
                g.DrawLine(Pen,
                           CSng(Mittelpunkt_x - Radius),
                           CSng(Mittelpunkt_y),
                           CSng(Mittelpunkt_x + Radius),
                           CSng(Mittelpunkt_y))

                ' Linie 2 
                g.DrawLine(Pen,
                          CSng(Mittelpunkt_x),
                          CSng(Mittelpunkt_y - Radius),
                          CSng(Mittelpunkt_x),
                          CSng(Mittelpunkt_y + Radius))

            End Using

            'Zum fertigen Bild jetzt noch die Position der Blase hinzufügen! <<<<<<<<<<<<====================
            If Not Double.IsNaN(CrossIncline) AndAlso Not Double.IsNaN(LengthIncline) Then
                'Radius_Blase = Anteil des Durchmessers
                Dim Radius_Blase As Integer = CInt(Durchmesser / 8)
                ' Cross incline is negated, so a positive value moves the bubble left, while a
                ' positive length incline moves it down. Example: 100 x 100 image, Durchmesser 96,
                ' CrossIncline 0.05 gives an offset of 24 and x = 50 - 24 = 26.
                Dim x As Integer = CInt(CrossIncline / Einteilung_25cm * -1 + Mittelpunkt_x)
                Dim y As Integer = CInt(LengthIncline / Einteilung_25cm + Mittelpunkt_y)
                Dim BlasenFarbe As Color = Color.Red

                'prüfen, ob die errechneten Werte innerhalb der definierten Zone liegen!
                'Überprüfung der X-Koordinate (Querneigung)
                If x > Mittelpunkt_x + Radius Then
                    ' The first clamp keeps the bubble centre inside the square around the outer
                    ' circle.
                    x = CInt(Mittelpunkt_x + Radius)
                ElseIf x < Mittelpunkt_x - Radius Then
                    x = CInt(Mittelpunkt_x - Radius)
                End If

                'Überprüfung der Y-Koordinate (Längsneigung)
                If y > Mittelpunkt_y + Radius Then
                    y = CInt(Mittelpunkt_y + Radius)
                ElseIf y < Mittelpunkt_y - Radius Then
                    y = CInt(Mittelpunkt_y - Radius)
                End If

                '=== Prüfen ob Neigungen innerhalb des Bildes liegen! ===
                'X
                If x < Radius_Blase Then
                    ' The second clamp keeps the whole bubble inside the image, using its radius
                    ' Durchmesser/8.
                    x = Radius_Blase
                ElseIf x > img.Width - Radius_Blase Then
                    x = CInt(img.Width - Radius_Blase)
                End If

                'Y
                If y < Radius_Blase Then
                    y = Radius_Blase
                ElseIf y > img.Height - Radius_Blase Then
                    y = CInt(img.Height - Radius_Blase)
                End If


                ' Without a bubble bitmap a filled disc is drawn, green when its centre lies
                ' within Durchmesser/5 of the middle on both axes and red otherwise, in both cases
                ' at alpha 240. Example: Durchmesser 96 gives a green zone of 19 pixels.
                If Blase Is Nothing Then
                    '=== prüfen und Farbe ändern ===
                    Dim Radius_Grün As Integer = CInt(Durchmesser / 5)

                    If Math.Abs(x - Mittelpunkt_x) < Radius_Grün AndAlso Math.Abs(y - Mittelpunkt_y) < Radius_Grün Then
                        BlasenFarbe = Color.Green
                    End If

                    '=== Füllen der Blase ===
                    BlasenFarbe = System.Drawing.Color.FromArgb(240, CInt(BlasenFarbe.R), CInt(BlasenFarbe.G), CInt(BlasenFarbe.B))
                    Using Blasenfarbe_brush As New SolidBrush(BlasenFarbe)
                        g.FillEllipse(Blasenfarbe_brush, New Rectangle((x - Radius_Blase), (y - Radius_Blase), (Radius_Blase * 2), (Radius_Blase * 2)))
                    End Using
                Else
                    ' A supplied bubble bitmap is drawn centred on the position, with white keyed
                    ' out as transparent.
                    Using attr As System.Drawing.Imaging.ImageAttributes = New System.Drawing.Imaging.ImageAttributes
                        attr.SetColorKey(System.Drawing.Color.White, System.Drawing.Color.White)
                        g.DrawImage(Blase, New Rectangle(CInt(x - Blase.Width / 2), CInt(y - Blase.Height / 2), CInt(Blase.Width), CInt(Blase.Height)), 0, 0, Blase.Width, Blase.Height, GraphicsUnit.Pixel, attr)
                    End Using
                End If

            End If

        End Using

    End Sub

    ''' <summary>
    ''' Returns whether the backup directory from the INI settings exists and tells the user when it
    ''' does not; a failing existence check counts as not found.
    ''' </summary>
    Private Shared Function BACKUP_Zugriff_auf_Sicherungsordner_prüfen() As Boolean
        Dim Verzeichnis As String = MIDEVO_INI.INI_Wert_lesen(MIDEVO_INI.INIWert.Sicherung_Verzeichnis)

        Dim gefunden = False
        Try
            gefunden = Directory.Exists(Verzeichnis)
        Catch ex As Exception
        End Try

        If gefunden = False Then
            'Meldung ausgeben, dass das Verzeichnis nicht gefunden wurde!
            Messagebox_mit_Standardbuttons_anzeigen("Fehler beim Sichern des Projektes:" & Environment.NewLine & Environment.NewLine & "Das eingestellte Sicherungsverzeichnis '" & Verzeichnis & "' wurde nicht gefunden." & Environment.NewLine & Environment.NewLine & "Falls es sich um ein externes Speichermedium handelt, verbinden sie dieses bitte wieder bzw. legen dieses ein.", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
        End If

        Return gefunden
    End Function


    ''' <summary>
    ''' Copies the working database to the project's .db file in the fixed backup subfolder, at most
    ''' once per configured interval unless erzwingen is set. Needs either a database or a project
    ''' name.
    ''' </summary>
    Public Shared Sub BACKUP_Projekt_sichern(Optional Projektname As String = "", Optional erzwingen As Boolean = False, Optional DB As SQL_Datenbank = Nothing)
        'prüfen, ob Backup aktiv ist
        If _Sicherung_Aktiv Is Nothing Then _Sicherung_Aktiv = MIDEVO_INI.INI_Wert_lesen(MIDEVO_INI.INIWert.Sicherung_Aktiv)
        ' The active flag is read from the INI only on the first call and then cached in
        ' _Sicherung_Aktiv; any value other than "1" disables backups.
        If _Sicherung_Aktiv <> "1" Then Exit Sub
        If DB Is Nothing AndAlso Projektname = String.Empty Then Exit Sub

        '=== prüfen, ob genügend Zeit verstrichen ist ===
        If erzwingen = False Then
            ' The first unforced call only starts the clock and saves nothing, so the first
            ' regular backup comes one interval later.
            If _Sicherung_ZeitStempel = 0 Then
                'falls kein Datum gesicherte, erstmal das aktuelle setzen
                _Sicherung_ZeitStempel = Now.Ticks
                Exit Sub
            End If

            Dim delta = New TimeSpan(Now.Ticks - _Sicherung_ZeitStempel)

            ' The interval is in minutes. Example: with an interval of "15", a call 10 minutes
            ' after the last stamp ends here.
            If delta.TotalMinutes < Convert.ToDouble(MIDEVO_INI.INI_Wert_lesen(MIDEVO_INI.INIWert.Sicherung_Intervall)) Then
                'Wenn zu wenig Zeit verstrichen ist, Abbruch!
                Exit Sub
            End If
        End If

        '=== sichern ===

        'prüfen, ob evtl. ein anderes Teilprogramm (Verwaltung!) aktiv ist (da man hier bei einer Transaktion sich inmitten der Projekt-Speicherprozedur befindet -> Datenübertragung!)
        If DB IsNot Nothing Then
            ' An open transaction skips this backup without touching the timestamp, so the next
            ' call tries again.
            If Not DB.SQL_DB_Zugriff Is Nothing Then
                If DB.SQL_DB_Zugriff.Transaction_Aktiv = True Then
                    Exit Sub
                End If
            End If
            ' When a database is given, its file name replaces any project name that was passed.
            Projektname = IO.Path.GetFileNameWithoutExtension(DB.SQL_Dateiname)
        End If

        If BACKUP_Zugriff_auf_Sicherungsordner_prüfen() = False Then Exit Sub

        Dim backup_erstellt As Boolean = False

        Try
            ' The timestamp is renewed before copying, so even a failed copy waits a full interval
            ' before the next attempt.
            _Sicherung_ZeitStempel = Now.Ticks

            Dim VerzeichnisNorbeTia = BACKUP_Verzeichnis_NorbeTia()

            ' The source is Datenbank_Temporär_Pfad whichever database was passed, and an existing
            ' backup is overwritten.
            If File.Exists(Datenbank_Temporär_Pfad) Then
                IO.File.Copy(Datenbank_Temporär_Pfad, IO.Path.Combine(VerzeichnisNorbeTia, Projektname & ".db"), True)
                backup_erstellt = True
            End If
        Catch ex As Exception
            Fehlerdialog(ex, "Fehler beim Sichern des Projektes:")
        End Try

        ' Only after a successful copy is the matching working copy removed from the backup
        ' folder. Example: "Bau1" becomes "Bau1.db" and "Bau1_tmp.db" is deleted; a name already
        ' ending in "_tmp.db" deletes nothing.
        If backup_erstellt = True Then
            'Arbeitsdatei (falls vorhanden) löschen
            Try
                If Not Projektname.EndsWith(".db") Then Projektname = Projektname & ".db"

                If Not Projektname.EndsWith("_tmp.db") Then
                    Dim Arbeitsdateiname = IO.Path.GetFileNameWithoutExtension(Projektname) & "_tmp.db"
                    Dim Arbeitsdatei = IO.Path.Combine(BACKUP_Verzeichnis_NorbeTia(), Arbeitsdateiname)
                    If File.Exists(Arbeitsdatei) Then IO.File.Delete(Arbeitsdatei)
                End If
            Catch ex As Exception
                ' A failure here only goes to the log file, since the backup itself has already
                ' been made.
                Fehler_Log_Datei_schreiben(ex, "Fehler beim Löschen der gesicherten Arbeitsdatei!", False)
            End Try
        End If

    End Sub


    ''' <summary>
    ''' Removes the project's backup and its backup working copy, then copies the project from
    ''' DatenPfad into the recycle subfolder of the backup directory. Uses the same cached active
    ''' flag and folder check as BACKUP_Projekt_sichern.
    ''' </summary>
    Public Shared Sub BACKUP_Projekt_löschen(Projektname As String)
        If _Sicherung_Aktiv Is Nothing Then _Sicherung_Aktiv = MIDEVO_INI.INI_Wert_lesen(MIDEVO_INI.INIWert.Sicherung_Aktiv)
        If _Sicherung_Aktiv <> "1" Then Exit Sub

        If BACKUP_Zugriff_auf_Sicherungsordner_prüfen() = False Then Exit Sub

        Dim VerzeichnisNorbeTia = BACKUP_Verzeichnis_NorbeTia()
        Dim VerzeichnisPapierkorb = BACKUP_Verzeichnis_Papierkorb()

        'Projektdatei und Arbeitsdatei löschen
        Dim ProjektdateiSICHERUNG = IO.Path.Combine(VerzeichnisNorbeTia, Projektname & ".db")
        Dim ArbeitsdateiSICHERUNG = IO.Path.Combine(VerzeichnisNorbeTia, Projektname & "_tmp.db")

        ' Each delete has its own empty Try, so a failing delete does not stop the remaining
        ' steps.
        Try
            If File.Exists(ProjektdateiSICHERUNG) Then IO.File.Delete(ProjektdateiSICHERUNG)
        Catch ex As Exception
        End Try

        Try
            If File.Exists(ArbeitsdateiSICHERUNG) Then IO.File.Delete(ArbeitsdateiSICHERUNG)
        Catch ex As Exception
        End Try

        'Projektdatei in den Papierkorb kopieren:
        Dim ProjektdateiPAPIERKORB = IO.Path.Combine(VerzeichnisPapierkorb, Projektname & ".db")

        Try
            ' Overwrites any earlier recycled copy of the same name; this is the only step that
            ' reports an error to the user.
            IO.File.Copy(System.IO.Path.Combine(DatenPfad, Projektname & ".db"), ProjektdateiPAPIERKORB, True)
        Catch ex As Exception
            Fehlerdialog(ex, "Fehler beim Sichern des zu löschenden Projektes:")
        End Try
    End Sub

    ''' <summary>
    ''' Returns the backup subfolder and creates it when missing; every backup and recycle path is
    ''' built from it.
    ''' </summary>
    Private Shared Function BACKUP_Verzeichnis_NorbeTia() As String
        'Verzeichnis prüfen: exisitert "NorbeTia Sicherung" im Sicherungsverzeichnis? 
        Dim Verzeichnis = IO.Path.Combine(MIDEVO_INI.INI_Wert_lesen(MIDEVO_INI.INIWert.Sicherung_Verzeichnis), "NorbeTia Sicherung")
        'falls nicht --> anlegen
        If Not Directory.Exists(Verzeichnis) Then Directory.CreateDirectory(Verzeichnis)
        Return Verzeichnis
    End Function

    ''' <summary>
    ''' The recycle folder lives inside the backup subfolder, so this call also creates that parent
    ''' when needed.
    ''' </summary>
    Private Shared Function BACKUP_Verzeichnis_Papierkorb() As String
        Dim Verzeichnis = IO.Path.Combine(BACKUP_Verzeichnis_NorbeTia(), "Papierkorb")
        'falls nicht --> anlegen
        If Not Directory.Exists(Verzeichnis) Then Directory.CreateDirectory(Verzeichnis)
        Return Verzeichnis
    End Function

    ''' <summary>
    ''' Only zeniths above π are changed, and exactly 2π is excluded. Example: Zenit 4.0 becomes 2π
    ''' - 4.0 ≈ 2.283, and Richtung 1.0 becomes WinkelOk(≈ 4.142).
    ''' </summary>
    Public Shared Sub ZweiteLage(ByRef Richtung As Double, ByRef Zenit As Double)
        'Funktion kippt die Lage von Hand oberer Lage zu unterer Lage
        If Zenit > Math.PI AndAlso Zenit <> 2 * Math.PI Then
            Richtung = Global.NorbeTia.Formeln.Helfer.WinkelOk(Richtung + Math.PI)
            Zenit = 2 * Math.PI - Zenit
        End If
    End Sub

    ''' <summary>
    ''' Returns the lines of the file. A missing file gives an empty list; a read error shows a
    ''' dialog and returns the lines read so far.
    ''' </summary>
    Public Shared Function Textdatei_einlesen(Pfad As String) As List(Of String)
        Dim Liste As New List(Of String)

        Try
            If File.Exists(Pfad) Then

                ' FileShare.ReadWrite allows reading while another process still has the file open
                ' for writing.
                Using f As New FileStream(Pfad, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                    ' Encoding.Default is used unless a byte order mark identifies another
                    ' encoding.
                    Using r As New StreamReader(f, System.Text.Encoding.Default, True)
                        Do Until r.EndOfStream
                            Liste.Add(r.ReadLine)
                        Loop
                    End Using
                End Using


            End If
        Catch ex As Exception
            Fehlerdialog(ex, "Fehler beim Lesen der Datei '" & Pfad & "'.")
        End Try

        Return Liste
    End Function

    ''' <summary>
    ''' Paints over the checkbox column of each row a white square, half the cell height on a side
    ''' and centred in the cell, with a black border, and adds a check image when the cell text is
    ''' "True". Example: cell X 100, Y 20, width 60, height 40 gives a 20-pixel square at (120, 30).
    ''' </summary>
    Public Shared Sub SmartGrid_Paint_LargeCheckbox(sender As Renvaren.Controls.SmartGrid.SmartGrid, CheckboxColumnindex As Integer, e As PaintEventArgs)
        'Weisses Quadrat mit Rand
        'sowie das Quadrat bei C.A.-Typ Checkboxen ("True") zusätzlich füllen mit weissem Rechteck (H*H/2), ggf. zuzüglich Icon

        Try
            Graphics_HighQuality_Einstellungen_setzen(e.Graphics, False)

            Using Pen_weiss_gefüllt As New SolidBrush(Color.White)
                Using Stift_schwarz As New Pen(Color.Black, 1)      'Pen mit 1, weil überbreite Pens die Form nicht ausfüllen können!

                    For i As Integer = 0 To sender.Rows.Count - 1
                        Dim cell = sender.Cells(i, CheckboxColumnindex)

                        ' Cells reporting -1 as a coordinate get no box.
                        If cell.X = -1 OrElse cell.Y = -1 Then Continue For

                        Dim Rect As New Rectangle(CInt(cell.X + cell.Width / 2 - cell.Height / 4), CInt(cell.Y + cell.Height / 2 - cell.Height / 4), CInt(cell.Height / 2), CInt(cell.Height / 2))

                        e.Graphics.FillRectangle(Pen_weiss_gefüllt, Rect)
                        e.Graphics.DrawRectangle(Stift_schwarz, Rect)

                        If cell.Text = "True" Then
                            ' The resource bitmap is disposed as soon as it has been drawn.
                            Using Häkchen As Bitmap = My.Resources.richtig_schwarz_64
                                e.Graphics.DrawImage(Häkchen, Rect)
                            End Using
                        End If

                    Next
                End Using
            End Using
        Catch ex As Exception
            ' Errors are swallowed, and any rows not yet reached in this pass stay unpainted.
            If Debugger.IsAttached Then Debugger.Break()
        End Try
    End Sub

    ''' <summary>
    ''' Asks whether to delete the new point from the calculation only or also from point storage.
    ''' Returns True for either yes answer; the calculation step is deleted only when
    ''' Berechnungsschritt_ID &gt; 0.
    ''' </summary>
    Public Shared Function Berechnung_Punkt_löschen_Abfrage(PNR As String, Berechnungsschritt_ID As Integer) As Boolean
        Dim ret As Boolean = False '=> löschen "Disposed"
        Dim mit_Punktspeicher As Boolean = False

        Try
            Dim Buttons As String()

            If ist_Hochformat_Bildschirm() = False Then
                Buttons = New String() {"Ja, nur in Berechnung", "Ja, in Berechnung und Punktspeicher", "Abbrechen"}
            Else
                Buttons = New String() {"nur in Berechnung", "in Berech. + Punktspeicher", "Abbrechen"}
            End If

            'Abfragedialog
            Dim Antwort = Messagebox_mit_Auswahlliste_anzeigen("Neupunkt wirklich löschen?" & Environment.NewLine & Environment.NewLine & "=> Meßstapel sollte ggf. unter 'Stapel bearbeiten / auswerten' neu ausgewertet werden!", 2, Buttons, 2)
            ' Answer 0 deletes from the calculation and answer 1 also from point storage; any
            ' other answer leaves ret False, so nothing is deleted.
            Select Case Antwort
                Case 0  'Ja
                    ret = True
                Case 1  'Ja, forciert!
                    ret = True
                    mit_Punktspeicher = True
            End Select

            'Löschen aus Berechnung
            If ret = True AndAlso Berechnungsschritt_ID > 0 Then
                Globale_Objekte.SQL_Datenbankzugriff.deleteBerechnungsschritt(Berechnungsschritt_ID)
            End If

            ' Point storage is changed only with a valid step ID and a non-empty PNR.
            If mit_Punktspeicher = True AndAlso Berechnungsschritt_ID > 0 AndAlso PNR IsNot Nothing AndAlso PNR <> String.Empty Then
                'Löschen aus Punktspeicher
                'Punkt ermitteln
                Dim Punktindex As Integer
                Dim Punkt = Ermittle_Punkt_zu_PNR(PNR, Punktindex)
                If Punkt IsNot Nothing Then
                    'Lagen löschen
                    For j As Integer = Punkt.Lagen.Count - 1 To 0 Step -1
                        Dim Lage = Punkt.Lagen(j)
                        If Lage.ist_Alt_Lage = False Then
                            Lage.Löschen()
                            Punkt.Lagen.RemoveAt(j)
                        End If
                        Lage = Nothing
                    Next
                    'Höhen löschen
                    For j As Integer = Punkt.Höhen.Count - 1 To 0 Step -1
                        ' Heights follow the same rule: those marked ist_Alt_Höhe are kept.
                        Dim Höhe = Punkt.Höhen(j)
                        If Höhe.ist_Alt_Höhe = False Then
                            Höhe.Löschen()
                            Punkt.Höhen.RemoveAt(j)
                        End If
                        Höhe = Nothing
                    Next
                    'Punkt ggf. entfernen
                    If Punkt.Lagen.Count = 0 Then
                        ' The point itself is removed only when no position remains, even if
                        ' heights are left; Punktindex from Ermittle_Punkt_zu_PNR selects its
                        ' entry in Punkte.
                        Punkt.Löschen()
                        Punkte.RemoveAt(Punktindex)
                    End If
                End If
            End If
        Catch ex As Exception
            Fehlerdialog(ex, "Fehler beim Löschen eines Neupunktes aus der Berechnung!")
        End Try

        ' An error that occurs after the step was deleted still returns True.
        Return ret

    End Function

    ''' <summary>
    ''' Walks root, then entries, then fields, and builds one Höhenstatus per entry from the child
    ''' elements bezeichner, wert and undulationstabelle, matched case-insensitively after trimming;
    ''' other elements are ignored.
    ''' </summary>
    Public Shared Function Höhenstati_XML_einlesen() As List(Of Höhenstatus)
        'Standard-Höhenstati-Liste einlesen! (HST.xml aus dem Parameterverzeichnis!)
        'Falls die Datei nicht vorhanden ist, bleibt die Liste leer!

        Dim Liste As New List(Of Höhenstatus)

        Try
            Dim Status_STANDARD_Pfad As String = Path.Combine(ParameterPfad, "HST.xml")
            If File.Exists(Status_STANDARD_Pfad) = True Then

                Dim doc As XmlDocument = New XmlDocument()
                doc.Load(Status_STANDARD_Pfad)

                If doc.ChildNodes.Count > 0 Then
                    For i As Integer = 0 To doc.ChildNodes.Count - 1
                        ' Nodes without children, such as an XML declaration, are skipped at this
                        ' level.
                        If doc.ChildNodes(i).HasChildNodes Then
                            For j As Integer = 0 To doc.ChildNodes(i).ChildNodes.Count - 1
                                Dim HST As New Höhenstatus

                                If doc.ChildNodes(i).ChildNodes(j).HasChildNodes Then
                                    For k As Integer = 0 To doc.ChildNodes(i).ChildNodes(j).ChildNodes.Count - 1
                                        Select Case doc.ChildNodes(i).ChildNodes(j).ChildNodes(k).Name.ToLower.Trim
                                            Case "bezeichner"
                                                HST.Bezeichner = doc.ChildNodes(i).ChildNodes(j).ChildNodes(k).InnerText
                                            Case "wert"
                                                HST.HST = doc.ChildNodes(i).ChildNodes(j).ChildNodes(k).InnerText
                                            Case "undulationstabelle"
                                                HST.Undulationstabelle = doc.ChildNodes(i).ChildNodes(j).ChildNodes(k).InnerText
                                        End Select
                                    Next
                                    ' Entries without a wert value are dropped.
                                    If Not HST.HST = String.Empty Then Liste.Add(HST)
                                End If
                            Next
                        End If
                    Next
                End If

            End If
        Catch ex As Exception
            ' After an error the entries read so far are still returned.
            Fehlerdialog(ex, "Fehler beim Einlesen der 'HST.xml'.")
        End Try

        Return Liste

    End Function

    ''' <summary>
    ''' Builds one Lagestatus per grandchild of the document from its attributes LST, Wert,
    ''' Abbildung and Fehlergrenze; a missing file gives an empty list.
    ''' </summary>
    Public Shared Function Lagestaten_XML_einlesen() As List(Of Lagestatus)
        'Standard-Lagestati-Liste einlesen! (LST.xml aus dem Parameterverzeichnis!)
        'Falls die Datei nicht vorhanden ist, bleibt die Liste leer!

        Dim Liste As New List(Of Lagestatus)

        Try
            Dim LST_Pfad As String = Path.Combine(ParameterPfad, "LST.xml")

            If File.Exists(LST_Pfad) Then
                Dim doc As XmlDocument = New XmlDocument()
                doc.Load(LST_Pfad)

                If doc.ChildNodes.Count > 0 Then
                    For i As Integer = 0 To doc.ChildNodes.Count - 1
                        If doc.ChildNodes(i).HasChildNodes Then
                            For j As Integer = 0 To doc.ChildNodes(i).ChildNodes.Count - 1
                                Dim LST As New Lagestatus

                                ' A missing attribute makes Attributes(...) return Nothing, and
                                ' the resulting exception ends the whole read, keeping the entries
                                ' read so far.
                                LST.LST = doc.ChildNodes(i).ChildNodes(j).Attributes("LST").Value
                                LST.Wert = doc.ChildNodes(i).ChildNodes(j).Attributes("Wert").Value
                                ' Abbildung is parsed with CInt and cast to
                                ' Abbildungsvorschriften; a non-numeric value throws.
                                LST.Abbildungsvorschrift = CType(CInt(doc.ChildNodes(i).ChildNodes(j).Attributes("Abbildung").Value), Lagestatus.Abbildungsvorschriften)
                                LST.Fehlergrenze = doc.ChildNodes(i).ChildNodes(j).Attributes("Fehlergrenze").Value

                                ' Entries with an empty LST are dropped.
                                If Not LST.LST = String.Empty Then Liste.Add(LST)
                            Next
                        End If
                    Next
                End If
            End If
        Catch ex As Exception
            Fehlerdialog(ex, "Fehler beim Einlesen der 'Lagestaten.xml'.")
        End Try

        Return Liste

    End Function


#End Region

#End Region

End Class
