' Shared helpers of the Funktionen class for remarks, dialogs shown on overlay forms, and several
' UI, logging, instrument and port utilities. Remark suggestions merge the project database list
' with a list read once from Bemerkungen.xml. AUTOGRAF template remarks are matched against a
' template list built once from the INI line-code mapping plus fixed codes, then expanded, which
' can open the point-picking form. The input list, selection aid and photo dialog are shown
' non-modally on an overlay form and waited on in a Sleep/DoEvents loop. That loop ends through
' shared flags set by event handlers or through the hosted control's DialogResult, so only one
' instance of each dialog can run at a time.
Imports System.IO.Ports
Imports System.Xml
Imports MIDEVO_INI
Imports NorbeTia.Basis
Imports MideVo_Controls

Partial Public NotInheritable Class Funktionen

    'Globale (mit Funktionen.XY) sichtbare Duplizierungen
    '###########################################################
    ''' <summary> 
    ''' OK (Oder Cancel Button) wurde angeklickt 
    ''' </summary>
    ''' <param name="control">Das Control, welches angeklick wird vom Programm</param>
    ''' <remarks></remarks>
    Public Shared Sub PerformClick(ByVal control As Control)
        ' The flag stays readable through PerformClick_wird_durchgeführt while the two messages
        ' are sent, so handlers can tell this programmatic click from a user click.
        _PerformClick_wird_durchgeführt = True
        ' SendMessage is synchronous, so the target's handler for the first message has run before
        ' Update repaints the control.
        NativeMethods.SendMessage(control.Handle, &H201UI, IntPtr.Zero, IntPtr.Zero)
        control.Update()
        ' The pause of one update interval between the two messages keeps the pressed state on
        ' screen briefly before the second message is sent.
        System.Threading.Thread.Sleep(UserControls_Update_Intervall_ms)
        NativeMethods.SendMessage(control.Handle, &H202UI, IntPtr.Zero, IntPtr.Zero)
        _PerformClick_wird_durchgeführt = False
    End Sub
    Public Shared ReadOnly Property PerformClick_wird_durchgeführt As Boolean
        Get
            Return _PerformClick_wird_durchgeführt
        End Get
    End Property

    ''' <summary>
    ''' Bemerkungen ermitteln (aus der Datenbank und aus der XML-Datei)
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function Bemerkungen_für_Auswahlhilfe_ermitteln() As List(Of String)
        ' The returned list is the database list itself, with XML entries appended to it.
        Dim Bemerkungen As List(Of String) = Bemerkungen_im_Projekt_ermitteln()
        Dim Bemerkungen_XML As List(Of String) = Bemerkungen_aus_XML()
        For i As Integer = 0 To Bemerkungen_XML.Count - 1
            'Wenn die Bemerkung_aus_XML noch nicht globale_Bemerkung ist ->hinzufügen
            Dim Bemerkung_aus_XML_vorhanden As Boolean = False
            ' Each XML entry is compared case-insensitively after trimming against the growing
            ' list, which already holds earlier appended XML entries. For example, database
            ' "Mauer" and XML " mauer " yield only "Mauer", and a value repeated in the XML is
            ' added once. Duplicates inside the database list are kept.
            For i2 As Integer = 0 To Bemerkungen.Count - 1
                If Bemerkungen_XML(i).ToLower.Trim = Bemerkungen(i2).ToLower.Trim Then
                    Bemerkung_aus_XML_vorhanden = True : Exit For
                End If
            Next
            ' The untrimmed XML text is added, not the normalised form used for the comparison.
            If Not Bemerkung_aus_XML_vorhanden Then Bemerkungen.Add(Bemerkungen_XML(i))
        Next
        'Return
        Return Bemerkungen
        '###########################################################
    End Function

    ''' <summary>
    ''' Bemerkungen aus der Projekt-Datenbank ermitteln
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function Bemerkungen_im_Projekt_ermitteln() As List(Of String)
        ' On any exception this empty list is returned, so callers always receive a list even when
        ' the database read fails.
        Dim Bemerkungen As New List(Of String)
        Try
            Bemerkungen = Globale_Objekte.SQL_Datenbankzugriff.getBemerkungen(UserControls_Update_Intervall_ms)
        Catch ex As Exception
            ' Errors are swallowed; execution stops here only when a debugger is attached.
            If Debugger.IsAttached Then Debugger.Break()
        End Try
        'Return
        Return Bemerkungen
        '###########################################################
    End Function

    ''' <summary>
    ''' Bemerkungen aus der XML-Datei ermitteln
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function Bemerkungen_aus_XML() As List(Of String)
        ' The list is cached for the process lifetime. It is created before reading, so a failed
        ' or partial load stays cached and the file is not read again.
        If _Bemerkungen_aus_XML Is Nothing Then
            _Bemerkungen_aus_XML = New List(Of String)
            Try
                'Bemerkungs-XML-Datei lesen
                Dim XML_Pfad As String = IO.Path.Combine(ParameterPfad, "Bemerkungen.xml")
                Dim xmlDoc As New XmlDocument
                xmlDoc.Load(XML_Pfad)
                ' The XML declaration node has no children and is skipped. Only roots whose first
                ' child is named Bemerkung are read, and within them only Bemerkung nodes whose
                ' first child is Wert, e.g. <Bemerkung><Wert>text</Wert></Bemerkung>.
                For Each RootNode As XmlNode In xmlDoc.ChildNodes
                    If RootNode.HasChildNodes Then
                        If RootNode.FirstChild.Name = "Bemerkung" Then
                            'Bemerkung gefunden
                            For Each Bemerkung As XmlNode In RootNode.ChildNodes
                                If Bemerkung.HasChildNodes Then
                                    If Bemerkung.FirstChild.Name = "Wert" Then
                                        Dim Wert As String = Bemerkung.FirstChild.InnerText
                                        _Bemerkungen_aus_XML.Add(Wert)
                                    End If
                                End If
                            Next
                        End If
                    End If
                Next
            Catch ex As Exception
                If Debugger.IsAttached Then Debugger.Break()
            End Try
        End If
        'Return
        Return _Bemerkungen_aus_XML
        '###########################################################
    End Function
    ''' <summary>
    ''' Nothing until the first call of Bemerkungen_aus_XML, which fills it.
    ''' </summary>
    Private Shared _Bemerkungen_aus_XML As List(Of String)

    ''' <summary>
    ''' Prüft ob die Bemerkung eine AUTOGRAF-Vorlage ist
    ''' </summary>
    ''' <param name="Bemerkung"></param>
    ''' <returns></returns>
    Public Shared Function Bemerkung_ist_AUTOGRAF_Vorlage(ByVal Bemerkung As String) As Boolean
        If Bemerkung Is Nothing Then Return False
        ' Normalises the text so matching ignores case, surrounding spaces and brackets, e.g. "
        ' [NL1] Mauer" becomes "nl1 mauer".
        Bemerkung = Bemerkung.ToLower.Trim.Replace("[", String.Empty).Replace("]", String.Empty)
        If Bemerkung = String.Empty Then Return False

        For i As Integer = 0 To Bemerkung_AUTOGRAF_Vorlagen().Count - 1
            Dim Vorlage As String = Bemerkung_AUTOGRAF_Vorlagen()(i).ToLower.Trim
            ' Contains is only a prefilter. A match needs equality or the template directly
            ' followed by a space or "=". So "nl1=x" matches "nl1", but "nl12" does not match "nl"
            ' and needs its own template.
            If Bemerkung.Contains(Vorlage) Then
                If Bemerkung = Vorlage Then Return True
                If Bemerkung.StartsWith(Vorlage & " ") _
                OrElse Bemerkung.StartsWith(Vorlage & "=") Then Return True
            End If
        Next
        'Return
        Return False
    End Function

    ''' <summary>
    ''' Gibt die Liste der Bemerkungs-Vorlagen zurück
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function Bemerkung_AUTOGRAF_Vorlagen() As List(Of String)
        'Vorlagen ergänzen
        If _Bemerkung_AUTOGRAF_Vorlagen Is Nothing Then
            ' Built once from the INI start codes: each is uppercased and prefixed with "NL"
            ' unless it already starts with it, e.g. "1" gives "NL1" and "NL5" stays "NL5". Empty
            ' codes are skipped.
            _Bemerkung_AUTOGRAF_Vorlagen = New List(Of String)
            'aus INI-Datei
            For Each Zuordnung In Linienstartcode_Linienart_Zuordnung
                Dim L_Code As String = Zuordnung.Startcode.Trim.ToUpper
                If L_Code = String.Empty Then Continue For
                If L_Code.StartsWith("NL") = True Then
                    _Bemerkung_AUTOGRAF_Vorlagen.Add(L_Code)
                Else
                    _Bemerkung_AUTOGRAF_Vorlagen.Add("NL" & L_Code)
                End If
            Next
            ' The fixed codes are appended after the INI codes. A duplicate such as an INI code
            ' "NL" is harmless, because matching returns on the first hit.
            _Bemerkung_AUTOGRAF_Vorlagen.Add("NL")
            _Bemerkung_AUTOGRAF_Vorlagen.Add("EP")
            _Bemerkung_AUTOGRAF_Vorlagen.Add("ANP")
            _Bemerkung_AUTOGRAF_Vorlagen.Add("ABP")
        End If
        'Return
        Return _Bemerkung_AUTOGRAF_Vorlagen
        '###########################################################
    End Function
    Private Shared _Bemerkung_AUTOGRAF_Vorlagen As List(Of String)

    ''' <summary>
    ''' Prüft ob die Bemerkung eine AUTOGRAF-Vorlage ist und
    ''' ersetzt diese durch die Vorlageng und den gewählten Text
    ''' </summary>
    ''' <param name="Bemerkung"></param>
    ''' <param name="SY">Symbolcode wird evtl. verändert</param>
    Public Shared Sub Bemerkung_AUTOGRAF_Vorlage_prüfen_und_ggf_ausführen(ByRef Bemerkung As String, ByRef SY As String)
        ' Branches are tested in the order NL, EP, then ANP/ABP, with case-sensitive Contains on
        ' the caller's unmodified text, unlike the case-insensitive detection above.
        If Bemerkung_ist_AUTOGRAF_Vorlage(Bemerkung) = False Then Exit Sub
        'Anweisungen junktim
        '###########################################################
        'Blacklist Begriffe
        'ACHTUNG, wenn jemals die Liste um mehr als NL, EP, AUP oder ABP erweitert wird,
        'so ist der gesamte Aufruf der Liste im Punktdialog zu überarbeiten.
        '###########################################################
        If Bemerkung.Contains("NL") Then
            'Liniencode z.B. [NL1]bestehend_gemauert
            If Bemerkung.Contains("=") Then
                'Löschen
                Bemerkung = Bemerkung.Substring(0, Bemerkung.IndexOf("=")).Replace("[", "").Replace("]", "").Trim
            Else
                'Übernehmen
                Bemerkung = Bemerkung.Replace("[", "").Replace("]", "").Trim
            End If
            'Ggf. Symbolcode aus den Einstellungen ersetzen
            SY = INI_Wert_lesen(INIWert.AUTOGRAF_SY_81)
        ElseIf Bemerkung.Contains("EP") Then
            'Einzelpunkt z.B. [EP]
            Bemerkung = "EP"
        ElseIf Bemerkung.Contains("ANP") OrElse Bemerkung.Contains("ABP") Then
            'Anschlusspunkt z.B. [ABP]SK 34/2(273)
            Dim PNR_Vorwahl As String
            ' Anschluss and Anfang points share one path: the code found becomes the prefix of the
            ' result and the only button text of the point dialog.
            Dim Abspaltung As String
            If Bemerkung.Contains("ANP") Then
                'Anschlußpunkt
                Abspaltung = "ANP"
            Else
                'Anfangspunkt
                Abspaltung = "ABP"
            End If
            ' Strips the code and brackets to get a point number to preselect, e.g. "[ABP] 273"
            ' gives "273".
            PNR_Vorwahl = Bemerkung.Replace(Abspaltung, String.Empty).Replace("[", String.Empty).Replace("]", String.Empty).Trim
            'Ist der gefunden Text eine Punktnummer?
            'Ist überprüfen, ob diese vorhanden ist!!!
            Dim i_Pos As Integer = -1
            ' Only numeric text that resolves to an existing point is preselected. Anything else
            ' opens the dialog without preselection. The position output of the lookup is not used
            ' here.
            If IsNumeric(PNR_Vorwahl) Then
                'Ist es eine Punktnummer oder
                If Ermittle_Punkt_zu_PNR(PNR_Vorwahl, i_Pos) Is Nothing Then
                    'ist es eine Punktbemerkung?
                    'Punktbemerkung ist nicht zulässig
                    'Abbruch
                    PNR_Vorwahl = String.Empty
                End If
            Else
                ' Non-numeric text such as a remark is never preselected.
                PNR_Vorwahl = String.Empty
            End If

            'Punkt aus Grafik wählen (nur 1 Punkt, kein Hinzufügen-Button
            Dim Auswahl As List(Of frmPunktmatrix.Gewählter_Punkt) = Punkte_aus_Grafik_wählen(1, {Abspaltung}, False, False, PNR_Vorwahl)

            ' Exactly one chosen point with a point object gives code plus number, e.g. "ABP273".
            ' Any other outcome, including cancel, empties the remark.
            If Auswahl.Count = 1 AndAlso Auswahl(0) IsNot Nothing AndAlso Auswahl(0).eg IsNot Nothing Then
                'Punkt gewählt
                Bemerkung = Abspaltung & Auswahl(0).eg.Punktnummer
            Else
                'Kein Punkt gewählt
                Bemerkung = String.Empty
            End If
        End If
        '###########################################################
    End Sub

    ''' <summary>
    ''' Eigene Punkte aus der Grafik wählen (nicht von Datei/Projekt)
    ''' </summary>
    ''' <param name="Anzahl">Anzahl der zu wählenden Punkte</param>
    ''' <param name="Hinzu_Button_Text">Eigene Hinzu-Buttons zu Frei-Stations sm_frmPunkteinstellage_Hinzu_Button_Text im Punktdialog (Name, FS, Ref) --> Wenn Anzahl = 1</param>
    ''' <param name="Linien_ziehen"></param>
    ''' <param name="beliebige_Anzahl_bis_zum_Maximum">Sofortige Rückgabe der gewählten Punkte wenn Anzahl erreicht wurde, oder OK-Button erst beim Klick auf den OK-Button auswerten</param>
    ''' <returns>Liste von gewählten Punkten (bei Abbruch alle auf Nothing) möglich</returns>
    ''' <remarks></remarks>
    Public Shared Function Punkte_aus_Grafik_wählen(Optional ByVal Anzahl As Integer = 1,
                                                    Optional ByVal Hinzu_Button_Text() As String = Nothing,
                                                    Optional ByVal Linien_ziehen As Boolean = False,
                                                    Optional beliebige_Anzahl_bis_zum_Maximum As Boolean = False,
                                                    Optional PNR_Vorwahl As String = Nothing) _
                                                    As List(Of frmPunktmatrix.Gewählter_Punkt)
        ' Form_Dispose_x86 clears the field by reference, so a new point-matrix form is built on
        ' every call and state from earlier selections does not carry over.
        Try
            Form_Dispose_x86(myfrmPunktmatrix)
            If myfrmPunktmatrix Is Nothing Then myfrmPunktmatrix = New frmPunktmatrix(Nothing, 0)
            ' The form is filled with the current point collection, the requested count, line
            ' drawing and the early-return mode before it is shown.
            myfrmPunktmatrix.ReInit(Punkte, Anzahl, True, Linien_ziehen, beliebige_Anzahl_bis_zum_Maximum, Hinzu_Button_Text, 0, Berechnung.Typdefinitionen.Dateibeginn)
            If PNR_Vorwahl IsNot Nothing AndAlso PNR_Vorwahl.Trim <> String.Empty Then
                ' The preselected number is added as already chosen before the dialog opens.
                myfrmPunktmatrix.Punktwahl_Gewählten_Punkt_hinzufügen(PNR_Vorwahl)
            End If
            ' The form stays alive after ShowDialog until the next call, so its chosen-points list
            ' can still be read below.
            myfrmPunktmatrix.ShowDialog()
        Catch ex As Exception
            Fehlerdialog(ex, "Fehler bei der Punktauswahl!")
        End Try
        'Return
        Return myfrmPunktmatrix.Punktwahl_Gewählte_Punkte
        '###########################################################
    End Function

    ''' <summary>
    ''' Liefert den Pfad zur LOG-Datei
    ''' </summary>
    Private Shared ReadOnly Property Projekt_Logdatei_Pfad As String
        Get
            ' The log file lies in the data folder and is named after the project, e.g. project
            ' "Test" writes to Test.log.
            Return IO.Path.Combine(DatenPfad, Projektname & ".log")
        End Get
    End Property
    ''' <summary>
    ''' Single-line overload; each entry is written with a time stamp by the library routine.
    ''' </summary>
    Public Shared Sub Projekt_Logdatei_Eintrag(ByVal Text As String)
        Global.NorbeTia.Basis.Funktionen.Logdatei_Ausgabe(Projekt_Logdatei_Pfad, Text, Global.NorbeTia.Basis.Funktionen.eLogdatei_Datumsausgabe.mit_Zeit)
    End Sub

    ''' <summary>
    ''' Multi-line overload using the same log path and time-stamp mode.
    ''' </summary>
    Public Shared Sub Projekt_Logdatei_Eintrag(ByVal Text As List(Of String))
        Global.NorbeTia.Basis.Funktionen.Logdatei_Ausgabe(Projekt_Logdatei_Pfad, Text, Global.NorbeTia.Basis.Funktionen.eLogdatei_Datumsausgabe.mit_Zeit)
    End Sub

    ''' <summary>
    ''' Dispose des übergebenen Forms
    ''' </summary>
    ''' <param name="frm"></param>
    Public Shared Sub Form_Dispose_x86(ByRef frm As Form)
        ' Because frm is passed by reference, the caller's variable is cleared after disposal.
        ' Nothing is ignored.
        If frm IsNot Nothing Then
            frm.Dispose()
            frm = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Bitmap mit Transparenzeffekt versehen und zurückgeben
    ''' </summary>
    ''' <param name="bmp">Bitmap, die mit Effekten versehen wird</param>
    ''' <param name="Alpha">0 - 255 je größer je schlechter sichtbar</param>
    ''' <remarks></remarks>
    Public Shared Sub Bitmap_erzeuge_Transparenz_Effekt(ByRef bmp As Bitmap,
                                        Optional ByVal Alpha As Integer = 128)
        ' Drawing goes straight onto the bitmap, so the caller's image is changed in place even
        ' though it is never reassigned.
        Using g As Graphics = Graphics.FromImage(bmp)
            g.CompositingMode = Drawing2D.CompositingMode.SourceOver
            g.CompositingQuality = Drawing2D.CompositingQuality.HighSpeed
            Using myBrush As New SolidBrush(Color.FromArgb(Alpha, 0, 0, 0))
                ' Fills the whole bitmap with black at the given alpha, blended over it. With
                ' Alpha 128 each pixel moves about halfway toward black. Values outside 0 to 255
                ' make Color.FromArgb throw.
                g.FillRectangle(myBrush, New Rectangle(0, 0, bmp.Width, bmp.Height))
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Sendet die ausgewählte Taste
    ''' </summary>
    ''' <param name="Key"></param>
    Public Shared Sub SendKeys(Key As String)
        ' Forwards to Windows Forms SendKeys, which sends the keys to the active application.
        System.Windows.Forms.SendKeys.Send(Key)
    End Sub

    ''' <summary>
    ''' Sendet irgendein Klick ans Hauptfenster, sodass dieses nach Schließen der overlayform nicht inaktiv verbleibt beim Fokusverlust der overlayform
    ''' </summary>
    Public Shared Sub Aktiviere_MDI_Hauptfenster_x86()
        ' Prefers the first overlay form hosted in an MdiClient, then falls back to the MdiClient
        ' itself. If the parent has no MdiClient at all, it toggles Enabled on the parent form.
        Dim myMDIClient As MdiClient = Nothing
        For Each c As Control In myMDIParentform.Controls
            If TypeOf c Is MdiClient Then
                myMDIClient = DirectCast(c, MdiClient)
                For Each cc As Control In c.Controls
                    If TypeOf cc Is NorbeTia_OverlayForm Then
                        'gefunden
                        PerformClick(cc)
                        Exit Sub
                    End If
                Next
            End If
        Next
        'gefunden
        If myMDIClient IsNot Nothing Then
            PerformClick(myMDIClient)
            Exit Sub
        End If
        ' Disabling and re-enabling the parent is the last fallback when no MdiClient exists.
        myMDIParentform.Enabled = False : myMDIParentform.Enabled = True
    End Sub

    ''' <summary>
    ''' Compositing is only changed when transparency is requested; otherwise the caller's
    ''' compositing settings stay as they are.
    ''' </summary>
    Public Shared Sub Graphics_HighQuality_Einstellungen_setzen(ByRef g As Graphics,
                                                  Optional ByVal mit_Transparenzen As Boolean = False)
        If mit_Transparenzen = True Then
            g.CompositingMode = Drawing2D.CompositingMode.SourceOver
            g.CompositingQuality = Drawing2D.CompositingQuality.HighQuality
        End If
        g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
        g.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
        g.TextRenderingHint = Drawing.Text.TextRenderingHint.ClearTypeGridFit
    End Sub

    Public Shared Function Tachymeterverbindung_offen_halten() As Boolean
        ' True only for the Brimeto TPSDK driver, which keeps its connection open between uses.
        If Tachymetertreiber IsNot Nothing AndAlso
                Tachymetertreiber.ist_Brimeto_TPSDK_Treiber = True Then Return True
        ' Without a loaded driver the connection is never kept open.
        Return False
    End Function

    Public Shared Sub Tachymeterverbindung_ggf_schließen(Optional ByVal ggf_mit_Abfrage As Boolean = True)
        Dim Schließen As Boolean = False
        If Tachymetertreiber IsNot Nothing Then
            ' Closes without asking when no question is wanted or the driver does not keep its
            ' connection open. Otherwise it asks only if the interface connection was initialised,
            ' and closes only on Yes.
            If Not ggf_mit_Abfrage OrElse
                    Not Tachymeterverbindung_offen_halten() Then
                Schließen = True
            ElseIf Tachymetertreiber.SchnittstellenManager_Verbindung_wurde_initialisiert() = True _
            AndAlso
               Messagebox_mit_Standardbuttons_anzeigen("Tachymeterverbindung trennen?",
                 MessageBoxButtons.YesNo,
                 MessageBoxDefaultButton.Button1,
                 MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = vbYes Then
                '####### Schließen
                Schließen = True
            End If
        End If
        ' Nothing is closed when there is no driver, or when the user declines or the connection
        ' was never initialised.
        If Schließen = True Then
            Cursor_Waitcursor()
            ' DoEvents lets the wait cursor appear before the possibly slow close call.
            Application.DoEvents()
            Try
                ' Errors while closing are ignored so the driver reference is still dropped.
                Tachymetertreiber.SchnittstellenManager_schließen()
            Catch ex As Exception
            End Try
            ' Clearing the driver means the next instrument access has to create a new one.
            Tachymetertreiber = Nothing
            Cursor_Default()
        End If

    End Sub

    ''' <summary>
    ''' Tablet numerische Tastatur anzeigen
    ''' </summary>
    Public Shared Sub TABLET_numerische_Tastatur_anzeigen()
        myMDIParentform.Tastatur_Layout_wechseln(1)
    End Sub

    Public Shared Sub Eigenschaftsfeld_Variablen_abfragen(ByRef Text As String)
        ' Nothing or text without variables is left unchanged and no dialog is shown.
        If Text Is Nothing Then Exit Sub
        Dim gefundene_Variablen As List(Of String) = Global.NorbeTia.Basis.Funktionen.ermittle_Variablen_im_Text(Text)
        If gefundene_Variablen.Count = 0 Then Exit Sub
        Dim gefundene_Variablen_Prompts As New List(Of String)
        For i As Integer = 0 To gefundene_Variablen.Count - 1
            ' Prompts are the variable names without "@" plus a colon, e.g. "@Höhe" gives "Höhe:".
            gefundene_Variablen_Prompts.Add(gefundene_Variablen(i).Replace("@", String.Empty) & ":")
        Next
        'Inputbox
        Dim gefundene_Variablen_Werte As List(Of String) = Inputbox_Liste("Variablen ersetzen", gefundene_Variablen_Prompts, Nothing)
        If gefundene_Variablen_Werte.Count > 0 Then
            For i As Integer = 0 To gefundene_Variablen.Count - 1
                ' Values are matched to variables by index. Replace substitutes every occurrence
                ' of the variable, case-sensitively.
                Text = Text.Replace(gefundene_Variablen(i), gefundene_Variablen_Werte(i))
            Next
        End If
    End Sub

    ''' <summary>
    ''' True only while Inputbox_Liste has its overlay form open.
    ''' </summary>
    Private Shared _Inputbox_wird_angezeigt As Boolean
    Public Shared Function Inputbox_Liste(ByVal Titel As String,
                                               ByVal Feld_Beschriftungen As List(Of String),
                                               Optional ByVal Text_Vorbelegungen As List(Of String) = Nothing) As List(Of String)
        ' Stays empty unless the user confirms with OK.
        Dim Rückgabe As New List(Of String)
        _Inputbox_wird_angezeigt = True
        'Schreibe in Liste
        Dim wait_vorher As Boolean = (Cursor.Current Is Cursors.WaitCursor)
        Using ctrlInputbox_Liste As New ctrlInputbox_Liste(Titel, Feld_Beschriftungen, Text_Vorbelegungen)
            Using myOverlayForm As New NorbeTia_OverlayForm : With myOverlayForm
                    If wait_vorher = True Then Cursor_Default()
                    ' Passing Nothing centres the control without reference to the overlay form.
                    ctrlInputbox_Liste.Location = zentrierte_Location_für_Control(ctrlInputbox_Liste, Nothing)
                    .FormBorderStyle = FormBorderStyle.None
                    .Controls.Add(ctrlInputbox_Liste)
                    .Show()
                    ctrlInputbox_Liste.Start()
                    Try
                        ' The overlay form is shown non-modally, so this loop pumps messages with
                        ' DoEvents until the control sets a DialogResult. The sleep keeps the loop
                        ' from spinning the CPU.
                        Do
                            System.Threading.Thread.Sleep(UserControls_Update_Intervall_ms)
                            Application.DoEvents()
                        Loop Until ctrlInputbox_Liste.DialogResult <> Windows.Forms.DialogResult.None
                        ' Only OK returns the entered texts; any other result returns the empty
                        ' list.
                        If ctrlInputbox_Liste.DialogResult = Windows.Forms.DialogResult.OK Then
                            Rückgabe = ctrlInputbox_Liste.Text_eingegeben
                        End If
                    Catch ex As Exception
                        Fehlerdialog(ex, "Fehler in Listen-Inputbox!")
                    End Try
                    ' Close runs even after an error; the Using blocks then dispose the form and
                    ' the control.
                    .Close()
                End With : End Using : End Using
        Application.DoEvents()
        If wait_vorher = True Then Cursor_Waitcursor()
        _Inputbox_wird_angezeigt = False
        'Return
        Return Rückgabe
        '#########################################################
    End Function
    'Dialogverwaltung
    Private Shared _myAuswahlhilfe_wird_angezeigt As Boolean

    'Werteübergabe

    Public Shared Function Auswahlhilfe_anzeigen(ByVal Werte As List(Of String),
                                                     ByVal Überschrift As String,
                                                     Optional ByVal Vorwahl As String = Nothing,
                                                     Optional ByRef OverlayForm As NorbeTia_OverlayForm = Nothing) As String
        'Rückgabe-Variablen setzen
        _myAuswahlhilfe_getroffene_Auswahl = String.Empty
        '#################################################################
        'Textliste in Auswahlhilfe im Modus ComboBox oder Textbox
        Cursor_Waitcursor() : Application.DoEvents()
        '---Auswahlhilfe-Control initialisieren und anzeigen
        _myAuswahlhilfe = New ctrlAuswahlhilfe
        'OverlayForm
        If OverlayForm Is Nothing Then
            ' A new overlay form is created only when the caller passes none. A caller-supplied
            ' form is still closed and disposed at the end.
            _myAuswahlhilfe_OverlayForm = New NorbeTia_OverlayForm
        Else
            _myAuswahlhilfe_OverlayForm = OverlayForm
        End If
        ' KeyPreview lets the form's KeyPress handler see Escape before the hosted control does.
        _myAuswahlhilfe_OverlayForm.KeyPreview = True
        ' Resets the cancel flag left from a previous run.
        _myAuswahlhilfe_OverlayForm_abgebrochen = False

        'Auswahlhilfe-Control initialisieren und anzeigen
        _myAuswahlhilfe.Location = zentrierte_Location_für_Control(_myAuswahlhilfe, _myAuswahlhilfe_OverlayForm)
        _myAuswahlhilfe_OverlayForm.FormBorderStyle = FormBorderStyle.None
        _myAuswahlhilfe_OverlayForm.Controls.Add(_myAuswahlhilfe)

        Try
            _myAuswahlhilfe.init_eigene_Werteliste(_myAuswahlhilfe_OverlayForm,
                                                   Werte, Vorwahl, Überschrift,
                                                  False, Nothing, Nothing, Nothing, "", "", "", "")
            'Control größe anpassen an OverlayForm
            If _myAuswahlhilfe.Width > _myAuswahlhilfe_OverlayForm.Width Then
                ' A control wider than the overlay form is recentred without reference to that
                ' form.
                _myAuswahlhilfe.Location = zentrierte_Location_für_Control(_myAuswahlhilfe, Nothing)
            End If
            _myAuswahlhilfe.Show()
            _myAuswahlhilfe_OverlayForm.Show()
            Cursor_Default()
            'Focus
            _myAuswahlhilfe.SmartGrid1.Focus()
            Application.DoEvents()
            ' Activating the main window keeps it from staying inactive around the overlay.
            Aktiviere_MDI_Hauptfenster_x86()
            _myAuswahlhilfe_wird_angezeigt = True
            ' The loop ends when Fenster_geschlossen clears the flag or Escape sets the cancel
            ' flag. On Escape the result reset at the start is returned, so it is empty.
            Do While _myAuswahlhilfe_wird_angezeigt
                System.Threading.Thread.Sleep(UserControls_Update_Intervall_ms)
                Application.DoEvents()
                If _myAuswahlhilfe_OverlayForm_abgebrochen = True Then
                    'Rückgabe ist _myAuswahlhilfe_getroffene_Auswahl
                    Exit Do
                End If
            Loop
            '##################################################
        Catch ex As Exception ' Abbruch über Exceptionn
            Fehlerdialog(ex, "Fehler bei der Anzeige der Auswahlliste!")
        End Try
        If _myAuswahlhilfe_OverlayForm IsNot Nothing Then
            ' Close errors are ignored; Dispose still runs.
            Try : _myAuswahlhilfe_OverlayForm.Close() : Catch : End Try
            _myAuswahlhilfe_OverlayForm.Dispose()
        End If
        Application.DoEvents()
        Return _myAuswahlhilfe_getroffene_Auswahl
    End Function

    ''' <summary>Abbruch Auswahlhilfe Ereignis</summary>
    Private Shared Sub _myAuswahlhilfe_OverlayForm_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles _myAuswahlhilfe_OverlayForm.KeyPress
        ' Escape sets the flag the waiting loop checks, so the dialog ends within about one update
        ' interval.
        Select Case e.KeyChar
            Case Chr(Keys.Escape)
                e.Handled = True
                _myAuswahlhilfe_OverlayForm_abgebrochen = True
        End Select
    End Sub

    ''' <summary>Verbindet die Auswahlhilfe-Control-Klasse mit eine Funktion die aus dem Dialogkontext geschlossen wird</summary>
    Private Shared Sub _myAuswahlhilfe_Fenster_geschlossen() Handles _myAuswahlhilfe.Fenster_geschlossen
        ' Only an OK result copies the chosen label. The flag is cleared on every close, so the
        ' waiting loop always ends.
        If _myAuswahlhilfe.DialogResult = Windows.Forms.DialogResult.OK Then _myAuswahlhilfe_getroffene_Auswahl = _myAuswahlhilfe.Gewählte_Bezeichnung()
        _myAuswahlhilfe_wird_angezeigt = False
    End Sub

    ''' <summary>
    ''' Linienarten wählen
    ''' </summary>
    Public Shared Function Linienart_auswählen(Optional ByVal Überschrift As String = "Linienart auswählen",
                                               Optional ByVal Vorwahl As String = Nothing,
                                               Optional ByRef OverlayForm As NorbeTia_OverlayForm = Nothing) As String
        ' Stays empty when the list cannot be built or the selection aid fails.
        Dim gefundene_Linienart As String = String.Empty
        Try
            Dim Liste As New List(Of String)
            ' Only line types flagged visible for NorbeTia are offered. An error shows a dialog
            ' and returns an empty string.
            For Each LA As Linienart_G8L In Linienarten_G8L
                If LA.NorbeTia_sichtbar = True Then Liste.Add(LA.Name)
            Next

            'Return
            gefundene_Linienart = Auswahlhilfe_anzeigen(Liste, Überschrift, Vorwahl, OverlayForm)

            '###########################################################
        Catch ex As Exception
            Fehlerdialog(ex, "Fehler im Linienartendialog aufgetreten!")
        End Try
        Return gefundene_Linienart
    End Function

    'Dialogverwaltung
    Private Shared _myFotodialog_wird_angezeigt As Boolean
    'Werteübergabe

    Public Shared Function Fotodialog_anzeigen(ByVal Foto_Dateinamen As List(Of String),
                                             ByVal PNR As String,
                                             Optional ByVal nur_Anzeige As Boolean = False,
                                             Optional ByVal Kamera_App_direkt_starten As Boolean = False) As List(Of String)
        ' Falls back to the caller's list when an error occurs before the dialog result is read.
        Dim Rückgabe_Foto_Dateinamen As List(Of String) = Foto_Dateinamen
        Cursor_Waitcursor() : Application.DoEvents()
        _myFotodialog = New ctrlFotos
        ' KeyPreview routes Escape to the overlay form's KeyPress handler, and the cancel flag
        ' from an earlier run is reset.
        _myFotodialog_OverlayForm = New NorbeTia_OverlayForm : _myFotodialog_OverlayForm.KeyPreview = True : _myFotodialog_OverlayForm_abgebrochen = False
        _myFotodialog.Location = zentrierte_Location_für_Control(_myFotodialog, _myFotodialog_OverlayForm)
        _myFotodialog_OverlayForm.FormBorderStyle = FormBorderStyle.None : _myFotodialog_OverlayForm.Controls.Add(_myFotodialog)

        Try
            _myFotodialog.Init(Foto_Dateinamen, PNR, nur_Anzeige, Kamera_App_direkt_starten)
            'Control größe anpassen an OverlayForm
            If _myFotodialog.Width > _myFotodialog_OverlayForm.Width Then
                _myFotodialog.Location = zentrierte_Location_für_Control(_myFotodialog, Nothing)
            End If
            _myFotodialog.Show()
            _myFotodialog_OverlayForm.Show()
            Cursor_Default()
            '#########################
            _myFotodialog.Grid_Fotos.Focus()
            Application.DoEvents()
            Aktiviere_MDI_Hauptfenster_x86()
            '######################
            _myFotodialog_wird_angezeigt = True
            ' Ends on Escape or when the control reports itself cancelled.
            Do While _myFotodialog_wird_angezeigt = True
                System.Threading.Thread.Sleep(UserControls_Update_Intervall_ms)
                Application.DoEvents()
                If _myFotodialog_OverlayForm_abgebrochen = True OrElse _myFotodialog.ist_Abgebrochen = True Then
                    Exit Do
                End If
            Loop
            ' The file names are taken from the control after the loop, including after Escape, so
            ' cancelling does not restore the caller's list.
            Rückgabe_Foto_Dateinamen = _myFotodialog.Foto_Dateinamen_nach_Dialog
            '##################################################
        Catch ex As Exception ' Abbruch über Exceptionn
            Fehlerdialog(ex, "Fehler bei der Anzeige des Foto-Dialogs!")
        End Try
        If _myFotodialog_OverlayForm IsNot Nothing Then
            ' Close errors are ignored; the overlay form is disposed regardless.
            Try : _myFotodialog_OverlayForm.Close() : Catch : End Try
            _myFotodialog_OverlayForm.Dispose()
        End If
        Application.DoEvents()
        Return Rückgabe_Foto_Dateinamen
    End Function

    ''' <summary>Abbruch Fotodialog Ereignis</summary>
    Private Shared Sub _myFotodialog_OverlayForm_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles _myFotodialog_OverlayForm.KeyPress
        ' Escape only sets the flag; the waiting loop then leaves within about one update
        ' interval.
        Select Case e.KeyChar
            Case Chr(Keys.Escape)
                e.Handled = True
                _myFotodialog_OverlayForm_abgebrochen = True
        End Select
    End Sub

    Public Shared Function ist_PNR_vorhanden(ByVal PNR As String) As Boolean
        Dim Punkt As Punkt
        ' A point exists when the lookup returns an object. The position output is not used.
        Dim i_Pos As Integer = -1 : Punkt = Ermittle_Punkt_zu_PNR(PNR, i_Pos)
        If Punkt Is Nothing Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Liefert alle vorhandenen COM-Ports
    ''' </summary>
    Public Shared Function COM_Ports() As String()
        Dim Ports() As String = Nothing
        Try
            Dim gefunden_Ports() As String = Nothing
            Dim Anzahl As Integer

            ' With the INI setting "1", COM1 to COM32 are listed whatever hardware is present.
            ' Otherwise the system's port names are sorted as strings, so "COM10" comes before
            ' "COM2".
            If INI_Wert_lesen(INIWert.COM_alle_Ports_auflisten) <> "1" Then
                Ports = SerialPort.GetPortNames

                If Ports IsNot Nothing AndAlso
            Ports.Length > 0 Then Array.Sort(Ports)
            Else
                ReDim Ports(31)
                For i As Integer = 0 To 31
                    Ports(i) = "COM" & i + 1
                Next

            End If

            If Ports IsNot Nothing AndAlso Ports.Length > 0 Then
                For i As Integer = 0 To Ports.Length - 1
                    ' Only names starting with "com" in any case are kept, cut to five characters,
                    ' e.g. "COM123" becomes "COM12".
                    If Ports(i).ToLower.StartsWith("com") = True Then
                        If Ports(i).Length > 5 Then Ports(i) = Ports(i).Substring(0, 5)

                        ' The result array grows by one element per port found. It stays Nothing
                        ' when no COM name is found.
                        ReDim Preserve gefunden_Ports(Anzahl)
                        gefunden_Ports(Anzahl) = Ports(i)
                        Anzahl += 1
                    End If
                Next
            End If

            'Return
            Return gefunden_Ports

        Catch ex As Exception
            If Debugger.IsAttached Then Debugger.Break()
            ' After an exception the unfiltered, uncut port list is returned instead.
            Return Ports
        End Try
    End Function
End Class
