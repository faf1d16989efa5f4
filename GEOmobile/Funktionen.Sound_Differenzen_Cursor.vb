' Shared helpers for a surveying application. They play a sound file, report missing point data
' and coordinate differences in message boxes, and decide whether a calculation step refers to an
' old point. They also complete an exchange file name, add a stake-out offset to a point number,
' carry over positions and heights, average a remeasured point through a reused dialog form and
' sort point lists. The rest configures the message box library and cursor and answers a
' file-based export request. Most messages go through Messagebox_mit_Standardbuttons_anzeigen. The
' stake-out offset, averaging and point-data routines fall back to the unchanged input or False on
' errors or missing data. The request handler writes _Geo8_Export_TreeDataset right after
' Export_bearbeitete_Projekte_ermitteln, so that call must leave the field set, or the write
' throws and the error dialog is shown.
Option Strict Off
Option Explicit On

Imports System.IO
Imports NorbeTia.Formeln
Imports NorbeTia.Basis
Imports NorbeTia.Basis.Funktionen

Partial Public NotInheritable Class Funktionen

#Region "Sound, WAV und Lautstärke"
    ''' <summary>
    ''' The Object parameter fits a thread start delegate. With Option Strict Off it is converted
    ''' implicitly to a String for SoundLocation, so a non-string argument throws and ends up in the
    ''' log. LoadTimeout limits loading of the file to 2000 ms.
    ''' </summary>
    Private Shared Sub Sound_abspielen_Thread(arg As Object)
        Try

            Using mysp As New System.Media.SoundPlayer

                mysp.LoadTimeout = 2000
                mysp.SoundLocation = arg
                mysp.Play()
            End Using

        Catch ex As Exception
            ' Breaks into the debugger only while one is attached; in normal runs the failure is
            ' only written to the error log.
            If System.Diagnostics.Debugger.IsAttached() = True Then
                System.Diagnostics.Debugger.Break()
            End If
            Fehler_Log_Datei_schreiben(ex, "Sound konnte nicht abgespielt werden!", False)
        End Try
    End Sub
    ''' <summary>
    ''' Reading always yields Lautstärke_Stufen.Aus, and assigning a value has no effect, so callers
    ''' always see that level.
    ''' </summary>
    Public Shared Property Lautstärke_WAV As Lautstärke_Stufen
        Get
            Return Lautstärke_Stufen.Aus
        End Get
        Set(value As Lautstärke_Stufen)
        End Set
    End Property

#End Region

#Region "Punktdaten Fehlermeldungen"

    ''' <summary>
    ''' Shows one message depending on which kind of point data is missing; any other enum value
    ''' shows nothing. The result is False in every case.
    ''' </summary>
    Public Shared Function Abfrage_Punktdaten_jetzt_eingeben(PNR As String, was_fehlt As Abfrage_Punktdaten_Art,
                                                             Optional LST_bzw_HST As String = Nothing) As Boolean
        Select Case was_fehlt
            Case Abfrage_Punktdaten_Art.Punkt
                Messagebox_mit_Standardbuttons_anzeigen("Punkt " & PNR & " nicht vorhanden!", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
            Case Abfrage_Punktdaten_Art.Lage
                ' The same optional argument names the LST for positions and the HST for heights;
                ' Nothing refers to the current one. For example, "2" gives "in LST 2".
                Dim WO As String = If(LST_bzw_HST Is Nothing, "im aktuellen LST", "in LST " & LST_bzw_HST)

                Messagebox_mit_Standardbuttons_anzeigen("Keine Lage " & WO & " zu Punkt " & PNR & " vorhanden!", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
            Case Abfrage_Punktdaten_Art.Höhe
                Dim WO As String = If(LST_bzw_HST Is Nothing, "im aktuellen HST", "in HST " & LST_bzw_HST)

                Messagebox_mit_Standardbuttons_anzeigen("Keine Höhe " & WO & " zu Punkt " & PNR & " vorhanden!", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
        End Select
        Return False
    End Function

    ''' <summary>
    ''' erzeugt den Text für den Neupunkt - Positionsbutton für den jeweiligen Neupunktbildschirm. Je nach Größe 5stellig oder kürzer.
    ''' </summary>
    ''' <param name="Position">aktuelle Position innerhalb der Neupunktliste</param>
    ''' <param name="Maximum">Anzahl der Punkte in der Neupunktliste, in der sich der aktuelle Neupunkt befindet.</param>
    Public Shared Function Neupunktposition_Buttontext(Position As Integer, Maximum As Integer) As String
        ' Only Position selects the wording, and Maximum is never checked. For example, 1500 of
        ' 2000 gives "Pkt 1500 / 2000", 150 of 200 gives "Pkt 150 von 200", and 5 of 12 (or any
        ' negative value) gives "Punkt 5 von 12".
        If Position >= 1000 Then ' 1000 oder mehr
            Neupunktposition_Buttontext = "Pkt " & CStr(Position) & " / " & CStr(Maximum)
        ElseIf Position >= 100 Then
            Neupunktposition_Buttontext = "Pkt " & CStr(Position) & " von " & CStr(Maximum)
        Else
            Neupunktposition_Buttontext = "Punkt " & CStr(Position) & " von " & CStr(Maximum)
        End If
    End Function

#End Region

#Region "Differenzen Dialog"

    ''' <summary>
    ''' Nothing is shown when all differences are zero. DZ only counts when it is also displayed. S
    ''' is the horizontal distance divided by Rechenparameter.QStr. For example, DY 0.003 and DX
    ''' 0.004 give a root of 0.005 before that division. All values are shown with three decimals.
    ''' </summary>
    Public Shared Sub Differenzen(PNR As String, DY As Double, DX As Double, DZ As Double, Optional DZ_anzeigen As Boolean = True)
        If (DX <> 0 OrElse DY <> 0 OrElse (DZ <> 0 AndAlso
           DZ_anzeigen)) Then
            Dim S As Double = Math.Sqrt(DY * DY + DX * DX) / Rechenparameter.QStr
            Messagebox_mit_Standardbuttons_anzeigen("Differenzen zu PNR " & PNR & Environment.NewLine & Environment.NewLine &
                     "ΔY: " & DY.ToString("0.000") & Environment.NewLine &
                     "ΔX: " & DX.ToString("0.000") & Environment.NewLine &
                     If(DZ_anzeigen, "ΔZ: " & DZ.ToString("0.000") & Environment.NewLine, "") & Environment.NewLine &
                     " S: " & S.ToString("0.000"), MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
        End If
    End Sub
#End Region

    ''' <summary>
    ''' A non-empty old-point flag means the decision was already made. The step is then neither
    ''' changed nor saved again.
    ''' </summary>
    Public Shared Sub Berechnungsschritt_prüfe_ALT_NEU_Unterscheidung(ByRef Schritt As Berechnungsschritt, Eigenschaft_PNR As Berechnungsschritt.mögliche_Eigenschaften, Eigenschaft_Ist_Altpunkt As Berechnungsschritt.mögliche_Eigenschaften)
        If Schritt.hole_Wert(Eigenschaft_Ist_Altpunkt) <> "" Then Exit Sub

        Dim PNR As String = Schritt.hole_Wert(Eigenschaft_PNR)
        Dim a_Pkt As Punkt = Ermittle_Punkt_zu_PNR(PNR, -1)

        ' An unknown PNR is treated as a new point. A known point is old only when the NEU-only
        ' lookup finds no standard position for it. The flag is stored as the text of
        ' CStr(Boolean).
        If a_Pkt IsNot Nothing Then
            Dim l As Lage = Nothing
            Dim h As Höhe = Nothing

            Punkt_Standard_Lage_und_Höhe_ermitteln_nur_NEU(a_Pkt, l, h, "", "", False, True, False)

            If l IsNot Nothing Then
                Schritt.setze_Wert(Eigenschaft_Ist_Altpunkt, CStr(False)) ' Neupunkt gefunden 
            Else
                Schritt.setze_Wert(Eigenschaft_Ist_Altpunkt, CStr(True))  ' ALT-Punkt
            End If
        Else
            Schritt.setze_Wert(Eigenschaft_Ist_Altpunkt, CStr(False)) ' Neupunkt (ohne Lage) 

        End If

        ' Saves the step only on the paths above that have just written the flag.
        Schritt.Speichern(Nothing)
    End Sub

    ''' <summary>
    ''' Returns the trimmed input unchanged when that file exists, or when its first two underscores
    ''' enclose exactly four characters. Otherwise it appends instrument number, date and time.
    ''' </summary>
    Public Shared Function ermittle_Alrinor_XCF_Dateinamen(Dateiname_einfach As String) As String

        Dateiname_einfach = Dateiname_einfach.Trim

        If File.Exists(Dateiname_einfach) Then
            ermittle_Alrinor_XCF_Dateinamen = Dateiname_einfach
            Exit Function
        End If

        If Dateiname_einfach.Contains("_") Then
            Dim pos_1 As Integer = Dateiname_einfach.IndexOf("_")
            Dim pos_2 As Integer = Dateiname_einfach.IndexOf("_", pos_1 + 1)
            ' pos_1 > 0 ignores an underscore at index 0. A name with a single underscore gets
            ' pos_2 = -1 and goes on to the completion below. For "1234_A123_21115.123.XCF", the
            ' underscores are at 4 and 9, the difference is 5, and the name is kept.
            If pos_1 > 0 AndAlso pos_2 > 0 Then ' in 2021 wird der XCF-Name von Alrinor bereis richtig ausgegeben
                If pos_2 - pos_1 = 5 Then ' hier sind 4 Stellen zwischen den "_" 
                    ermittle_Alrinor_XCF_Dateinamen = Dateiname_einfach
                    ' "1234_A123_21115.123.XCF" 
                    ' "1234_A123.XCF"     ' nur XCF_Name ohne Datum und Uhrzeit
                    Exit Function
                End If

            End If
        End If


        Try
            Dim Dateiname_komplett As String

            ' Reduces the registry value to exactly four characters. "123456" becomes "3456", "12"
            ' becomes "0012", and an empty value becomes "0000".
            Dim Instrumenten_Nr As String = RegRead_LocalMachine("Ident", "Name", "")

            If Instrumenten_Nr.Length > 4 Then
                Instrumenten_Nr = Instrumenten_Nr.Substring(Instrumenten_Nr.Length - 4)
            ElseIf Instrumenten_Nr.Length > 0 Then
                Instrumenten_Nr = Instrumenten_Nr.PadLeft(4, "0"c)
            Else
                Instrumenten_Nr = "0000"
            End If

            ' Drops the text from the last dot onward, unless that dot is at index 0. Then it
            ' appends the parts. For "Projekt.txt", instrument "0012", 3 March at 14:05:09, the
            ' result is "Projekt_0012_0303_140509.XCF". Date and time come from two separate reads
            ' of Now.
            If Dateiname_einfach.LastIndexOf(".") > 0 Then Dateiname_komplett = Dateiname_einfach.Substring(0, Dateiname_einfach.LastIndexOf(".")) & "_" Else Dateiname_komplett = Dateiname_einfach & "_"
            Dateiname_komplett = Dateiname_komplett & Instrumenten_Nr & "_"
            Dateiname_komplett = Dateiname_komplett & Now.ToString("MMdd") & "_"
            Dateiname_komplett = Dateiname_komplett & Now.ToString("HHmmss")
            Dateiname_komplett = Dateiname_komplett & ".XCF"

            ermittle_Alrinor_XCF_Dateinamen = Dateiname_komplett

        Catch ex As Exception

            ' On any failure the trimmed input is returned after the error dialog.
            Fehlerdialog(ex, "Fehler bei der Vervollständigung des Dateinamens (Eingangswert: '" & Dateiname_einfach & "')")
            Return Dateiname_einfach
        End Try

    End Function

#Region "Absteckungs-Zuschlag Funktionen"

    ''' <summary>
    ''' Uses the given offset or, if that is empty, the INI value. An offset of "0" or empty returns
    ''' the PNR untouched. Dots are turned into commas before Convert.ToDecimal, which parses with
    ''' the current culture, so decimal offsets parse as intended only where the comma is the
    ''' separator. For example, PNR "1000" with offset "5000" gives "6000".
    ''' </summary>
    Public Shared Function PNR_Absteckungszuschlag_anbringen(PNR As String, Optional Zuschlag_fest As String = "") As String
        Dim bmög_PNR As Decimal
        Dim tmp_Zuschlag As String = Zuschlag_fest
        Try
            If tmp_Zuschlag = "" Then
                tmp_Zuschlag = GEOINT_INI.INI_Wert_lesen(GEOINT_INI.INIWert.Absteckung_PNR_Zuschlag).Trim ' ACHTUNG - das kann ein Komma (lokale Einstellung als Separator enthalten!!!
            End If
            'Das INI-Datei kennt keinen Separator!
            If tmp_Zuschlag = "0" OrElse tmp_Zuschlag = "" Then Return PNR

            bmög_PNR = Convert.ToDecimal(PNR.Replace(".", ","))
            Dim bmöglicher_Zuschlag As Decimal = Convert.ToDecimal(tmp_Zuschlag.Replace(".", ","))
            Dim möglich_PNR_str As String = (bmög_PNR + bmöglicher_Zuschlag).ToString.Replace(",", ".")
            Dim warnung As String = ""

            ' The checks run in this order and only the first failing one produces the warning.
            ' The checks are: longer than 18 characters, a minus sign, exactly "0", then not
            ' numeric. Any warning keeps the original PNR.
            If möglich_PNR_str.Length > 18 Then
                warnung = "Der eingestellte PNR-Zuschlag kann nicht angebracht werden, da die PNR zu lang wird (> 18 Zeichen)."
            End If
            If warnung = "" AndAlso möglich_PNR_str.IndexOf("-") >= 0 Then
                warnung = "Der eingestellte PNR-Zuschlag kann nicht angebracht werden, da eine negative PNR entsteht."
            End If
            If warnung = "" AndAlso möglich_PNR_str = "0" Then
                warnung = "Der eingestellte PNR-Zuschlag kann nicht angebracht werden, da PNR 0 entsteht."
            End If
            If warnung = "" AndAlso Not IsNumeric(möglich_PNR_str) Then
                warnung = "Der eingestellte PNR-Zuschlag kann nicht angebracht werden, da eine nicht numerische PNR entsteht."
            End If
            If warnung <> "" Then
                Messagebox_mit_Standardbuttons_anzeigen(warnung & Environment.NewLine & Environment.NewLine & "Ausgangs-PNR: " & PNR & " / Zuschlag: " & tmp_Zuschlag & Environment.NewLine & Environment.NewLine & "Die PNR wird unverändert übernommen.", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
                Return PNR
            End If


            Return möglich_PNR_str

        Catch ex As Exception
            ' A PNR or offset that Convert.ToDecimal cannot parse lands here and also keeps the
            ' original PNR.
            Fehlerdialog(ex, "Fehler beim Anbringen des PNR-Absteckungszuschlags! Die PNR wird unverändert übernommen." & Environment.NewLine & "Ausgangs-PNR: " & PNR & " / Zuschlag: " & tmp_Zuschlag)
            Return PNR
        End Try

    End Function
#End Region


    ''' <summary>
    ''' Does nothing when there is no existing point. Otherwise every position with a different
    ''' status and every old position with status Neu_LST is added to the new point. Only non-old
    ''' entries with the new status are left out. Heights follow the same rule with Neu_HST.
    ''' Neuer_GEOINT_Punkt and its lists must already exist.
    ''' </summary>
    Public Shared Sub Neupunkt_zu_GEOINT_Punkt_Lagen_und_Höhen_Beibehalten(vorhandener_Punkt As Punkt, ByRef Neuer_GEOINT_Punkt As Punkt, Neu_LST As String, Neu_HST As String)
        If vorhandener_Punkt Is Nothing Then Exit Sub
        For i = 0 To vorhandener_Punkt.Lagen.Count - 1
            If vorhandener_Punkt.Lagen(i).Lagestatus <> Neu_LST Then
                ' alle anderen Lagen beibehalten
                Neuer_GEOINT_Punkt.Lagen.Add(vorhandener_Punkt.Lagen(i))
            ElseIf vorhandener_Punkt.Lagen(i).ist_Alt_Lage Then
                ' bestehende ALT-Lage beibehalten
                Neuer_GEOINT_Punkt.Lagen.Add(vorhandener_Punkt.Lagen(i))
            End If
        Next

        For i = 0 To vorhandener_Punkt.Höhen.Count - 1
            If vorhandener_Punkt.Höhen(i).Höhenstatus <> Neu_HST Then
                ' alle anderen Höhen beibehalten
                Neuer_GEOINT_Punkt.Höhen.Add(vorhandener_Punkt.Höhen(i))
            ElseIf vorhandener_Punkt.Höhen(i).ist_Alt_Höhe Then
                ' bestehende ALT-Höhe beibehalten
                Neuer_GEOINT_Punkt.Höhen.Add(vorhandener_Punkt.Höhen(i))
            End If
        Next

    End Sub


#Region "Multi Tasking und Cursor"

    ''' <summary>
    ''' Returns False when the PNR is unknown or has no standard position. It also returns False
    ''' when that position came from this same calculation step; an ID of 0 skips that check.
    ''' Otherwise it returns True, and Neu_Y, Neu_X and Neu_Z may be replaced by averaged values.
    ''' </summary>
    Public Shared Function Mittelung_prüfen(PNR As String, Neupunkt_BerechnungsschrittID As Integer, ByRef Neu_Y As Double, ByRef Neu_X As Double, ByRef Neu_Z As Double,
                                            Optional Mittelungsdialog_ggf_anzeigen As Boolean = True, Optional ByRef Alt_wurde_Ignoriert As Boolean = False, Optional ByRef Neu_wurde_ignoriert As Boolean = False) As Boolean
        Dim aktPkt As Punkt = Ermittle_Punkt_zu_PNR(PNR, -1)
        If aktPkt Is Nothing Then Return False
        Dim akt_Lage As Lage = Nothing
        Dim myHead As Höhe = Nothing
        Punkt_Standard_Lage_und_Höhe_ermitteln_nur_NEU(aktPkt, akt_Lage, myHead, "", "", False, True, True)
        If akt_Lage Is Nothing Then
            Return False
        End If

        If Neupunkt_BerechnungsschrittID <> 0 AndAlso
            akt_Lage.entstanden_bei_BerechnungsschrittID = Neupunkt_BerechnungsschrittID Then
            ' Der gleiche Neupunkt - Schritt wurde wiederholt bearbeitet - es gibt also noch gar keinen NEU - Punkt!
            ' Dann darf man auch keinen Mittelungsdialog anzeigen!
            Return False
        End If

        ' zuerst ist die Vorgabe die Summe der bisherigen Messungen. Erst wenn eine völlig neue Messung bestätigt wird, wird das Mittel neu gerechnet
        Dim Lage_neu As New Lage
        Lage_neu.X = Neu_X
        Lage_neu.Y = Neu_Y

        Dim myHö As Höhe = Nothing
        ' A Z of exactly 0 counts as "no height", so the new entry of the height list stays
        ' Nothing.
        If Neu_Z <> 0 Then
            myHö = New Höhe
            myHö.cs = Neu_Z
        End If


        ' Both lists hold two entries in the same order, existing first and new second, so
        ' positions and heights pair up by index for the form.
        Dim La As New List(Of Lage)
        Dim Hö As New List(Of Höhe)

        La.Add(akt_Lage)
        Hö.Add(myHead)

        La.Add(Lage_neu)
        Hö.Add(myHö)

        ' The form is shared state across calls. It is recreated only when the field is Nothing
        ' after Form_Dispose_x86, and is then filled with the two entries.
        Form_Dispose_x86(myfrmMittelung)
        If myfrmMittelung Is Nothing Then myfrmMittelung = New frmMittelung
        myfrmMittelung.Initialisiere_Werte(PNR, La, Hö)
        ' When the existing position has step ID 0 and the new values passed through fns equal the
        ' form's means, no dialog is shown. Neu_Y, Neu_X, Neu_Z and both ignore flags then stay as
        ' the caller passed them.
        If akt_Lage.entstanden_bei_BerechnungsschrittID = 0 AndAlso
           NorbeTia.Basis.Funktionen.fns(CDbl(Neu_Y)) = myfrmMittelung.Mittel_Y AndAlso
           NorbeTia.Basis.Funktionen.fns(CDbl(Neu_X)) = myfrmMittelung.Mittel_X AndAlso
           NorbeTia.Basis.Funktionen.fns(CDbl(Neu_Z)) = myfrmMittelung.Mittel_Z Then
            ' Bei erstmaliger Messung - wenn Gleichheit zwischen Mittel und neuen Daten besteht, braucht kein Dialog angezeigt werden.
            ' Das Programm hat bereits automatisch gemittelt, somit wird der Mittelungsdialog nicht angezeigt.
        Else
            ' Even when the dialog is suppressed, the means computed by Initialisiere_Werte still
            ' overwrite the caller's coordinates and flags.
            If Mittelungsdialog_ggf_anzeigen Then myfrmMittelung.ShowDialog()
            Neu_X = myfrmMittelung.Mittel_X
            Neu_Y = myfrmMittelung.Mittel_Y
            Neu_Z = myfrmMittelung.Mittel_Z
            Alt_wurde_Ignoriert = myfrmMittelung.ALT_wurde_ignoriert
            Neu_wurde_ignoriert = myfrmMittelung.NEU_wurde_ignoriert


        End If

        Return True
    End Function

    Public Shared Sub Punktliste_sortieren(ByRef Punkte As List(Of Punkt), Optional ALT_vor_NEU_Punkt_prüfen As Boolean = False)
        ' Sorts ascending by decimal point number. List.Sort is not stable, so the order of equal
        ' numbers is arbitrary until the pass below.
        Punkte.Sort(Function(p1 As Punkt, p2 As Punkt) p1.Punktnummer_Decimal.CompareTo(p2.Punktnummer_Decimal))
        If ALT_vor_NEU_Punkt_prüfen = False OrElse Punkte.Count <= 1 Then Exit Sub
        ' For each adjacent pair with equal numbers, the second point moves first when its first
        ' position is old. This needs at least one position on such points. A single pass looks at
        ' neighbours only, so three equal numbers are handled pair by pair.
        For i = 1 To Punkte.Count - 1
            If Punkte(i).Punktnummer_Decimal = Punkte(i - 1).Punktnummer_Decimal Then
                ' 2 identische Punkte ( Campus und KomPro )
                If Punkte(i).Lagen(0).ist_Alt_Lage Then  ' Der 2. Punkt ist der Alt-Punkt
                    ' einfach nur untereinander tauschen
                    Dim p As Punkt = Punkte(i).Kopie
                    Punkte(i) = Punkte(i - 1)
                    Punkte(i - 1) = p
                End If
            End If
        Next

    End Sub


#End Region
#Region "Progress, Font, Skalierung"

    ''' <summary>
    ''' Initialisiert das Erscheinungsbild der Renvaren-Messagebox.
    ''' Hinweis: Die Schriftart kann theoretisch für die Renvaren.Messagebox eingestellt werden. Die Darstellung sieht aber nicht immer gut aus.
    ''' </summary>
    Public Shared Sub Initialisiere_Renvaren_Messagebox()
        ' Sets the shared display settings of the library message box. These apply to every later
        ' message box, so this must run before the first one is shown.
        With Renvaren.Controls.MessageBox.MessageBoxEx.Settings
            .Background = Color.White
            .Foreground = Color.Black
            .SelectedBackground = Color.DarkOrange
            .SelectedForeground = Color.Black

            .TitleBackground = Color.Gainsboro
            .TitleForeground = Color.Black

            .SelectedBackgroundGradient = New Renvaren.Drawing.GradientColor(System.Drawing.Color.NavajoWhite, System.Drawing.Color.FromArgb(250, 135, 0), Renvaren.Drawing.FillDirection.Vertical)
            ' The title gradient runs vertically from white to light grey; the selection gradient
            ' runs from a light orange to a strong orange.
            .TitleBackgroundGradient = New Renvaren.Drawing.GradientColor(Color.FromArgb(&HFF, &HFF, &HFF), Color.FromArgb(180, 180, 180), Renvaren.Drawing.FillDirection.Vertical)

            .AutoDefaultButton = True
            .AutoDefaultResult = False
            .MultilineSpace = False
        End With

        ' Beschriftung der Schaltflächen
        Renvaren.Controls.MessageBox.MessageBoxEx.DefaultButtonLabels(DialogResult.Abort) = "Abbrechen"
        Renvaren.Controls.MessageBox.MessageBoxEx.DefaultButtonLabels(DialogResult.Cancel) = "Abbrechen"
        Renvaren.Controls.MessageBox.MessageBoxEx.DefaultButtonLabels(DialogResult.Ignore) = "Ignorieren"
        Renvaren.Controls.MessageBox.MessageBoxEx.DefaultButtonLabels(DialogResult.No) = "Nein"
        ' DialogResult.None also gets the "Nein" label, like No.
        Renvaren.Controls.MessageBox.MessageBoxEx.DefaultButtonLabels(DialogResult.None) = "Nein"
        Renvaren.Controls.MessageBox.MessageBoxEx.DefaultButtonLabels(DialogResult.OK) = "OK"
        Renvaren.Controls.MessageBox.MessageBoxEx.DefaultButtonLabels(DialogResult.Retry) = "Wiederholen"
        Renvaren.Controls.MessageBox.MessageBoxEx.DefaultButtonLabels(DialogResult.Yes) = "Ja"

        Renvaren.Controls.MessageBox.MessageBoxEx.Settings.WidthWeight = 75


        If Font_Scaling Then
            Dim Grö As Double = 13
            If ist_Hochformat_Bildschirm() Then Grö = 10
            Grö = 13 ' darf nicht mehr auf 10 (Hochformat) gesetzt werden
            ' The text size ends up at 13 in either orientation, and the title uses 8.5. Both are
            ' multiplied by Skalierungsfaktor_Y and the DPI factor. With 1.0 and 1.25, that gives
            ' 16.25 and 10.625. An empty Font_x86 keeps the current font name.
            Renvaren.Controls.MessageBox.MessageBoxEx.Settings.TextFont = New Font(If(Font_x86 = String.Empty, Renvaren.Controls.MessageBox.MessageBoxEx.Settings.TextFont.Name, Font_x86), CSng(Grö * Skalierungsfaktor_Y * Skalierung_DPI_Faktor()), Renvaren.Controls.MessageBox.MessageBoxEx.Settings.TextFont.Style)
            Renvaren.Controls.MessageBox.MessageBoxEx.Settings.TitleFont = New Font(If(Font_x86 = String.Empty, Renvaren.Controls.MessageBox.MessageBoxEx.Settings.TitleFont.Name, Font_x86), CSng(8.5 * Skalierungsfaktor_Y * Skalierung_DPI_Faktor()), Renvaren.Controls.MessageBox.MessageBoxEx.Settings.TitleFont.Style)
        End If

    End Sub

    Public Shared Sub Cursor_Waitcursor()
        ' The wait cursor is set only when the point matrix form is absent or hidden. While it is
        ' visible, the current cursor stays.
        If myfrmPunktmatrix Is Nothing OrElse Not myfrmPunktmatrix.Visible Then
            Cursor.Current = Cursors.WaitCursor
        End If
    End Sub

    Public Shared Sub Cursor_Default()
        Cursor.Current = Cursors.Default
    End Sub

#End Region

#Region "Datenaustausch mit GEO8 für das Exportieren von Projektdaten"
    ''' <summary>
    ''' Holds the project tree that is written to the response file.
    ''' </summary>
    Private Shared _Geo8_Export_TreeDataset As DataSet

    Public Shared Function Datenaustausch_Geo8_Export_Request_Projektliste_vorhanden() As Boolean
        ' A request counts as ready only when the file exists and is no longer in use. This helps
        ' avoid reading a file that is still being written.
        Return File.Exists(_Dateiname_Request) AndAlso Not FileInUse(_Dateiname_Request)
    End Function

    Public Shared Function Datenaustausch_Geo8_Export_Request2_Projektdaten_vorhanden() As Boolean
        Return File.Exists(_Dateiname_Request_2) AndAlso Not FileInUse(_Dateiname_Request_2)
    End Function
    ''' <summary>
    ''' Creates and starts its own progress control when none is passed, and stops and disposes only
    ''' that self-created one. A control passed in by the caller is left running.
    ''' </summary>
    Public Shared Sub Datenaustausch_Geo8_Export_Request_Projektliste_verarbeiten(ParentForm As Form, Optional ByVal ctrlProgress As ctrlBitteWarten = Nothing)
        Dim selbst_erstellt As Boolean
        If ctrlProgress Is Nothing Then
            selbst_erstellt = True
            ctrlProgress = New ctrlBitteWarten
            ctrlProgress.Starten(ParentForm, 1, "exportiere Daten", "Bitte warten...", False, False)
            ctrlProgress.Start_Marquee(False)
        End If
        ctrlProgress.itmInfotext.Label = "ermittle Projekte im Zeitraum"

        ' Waits one second while keeping the UI responsive, then calls FileInUse_WaitForUnlock on
        ' the request file before deserializing it.
        Application.DoEvents()
        Threading.Thread.Sleep(1000)
        Application.DoEvents()
        FileInUse_WaitForUnlock(_Dateiname_Request, 60000, 500)
        Try
            ' Aus der XML-Datei wird ein Objekt XML_Austausch_Geo8_Schritt1 erzeugt
            Dim myRequest As XML_Austausch_Geo8_Schritt1 = CType(
               DeSerialisiereObjekt_XML(GetType(XML_Austausch_Geo8_Schritt1), _Dateiname_Request, True, Nothing), XML_Austausch_Geo8_Schritt1)
            Application.DoEvents()
            ' If deserialization returns Nothing, no response is written, but the request file is
            ' still deleted below.
            If myRequest IsNot Nothing Then

                ' A version mismatch only warns and processing continues. A higher request version
                ' asks for NorbeTia to be updated.
                If myRequest.Schnittstellen_Version <> 1 Then
                    Messagebox_mit_Standardbuttons_anzeigen("Die Schnittstellenversionen stimmen nicht überein!" &
                      Environment.NewLine & Environment.NewLine &
                       "Bitte " & If(myRequest.Schnittstellen_Version > 1, "NorbeTia", "GEO8") & " updaten, um eine" &
                      " fehlerfreie und vollständige Übertragung zu gewährleisten.", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
                End If

                Application.DoEvents()
                Export_bearbeitete_Projekte_ermitteln(myRequest.Anzahl_Tage)
                Application.DoEvents()
                ' Writes the dataset as XML to the response file. If the field is still Nothing
                ' here, the exception skips the delete and goes to the error dialog.
                _Geo8_Export_TreeDataset.WriteXml(_Dateiname_Response)
                Application.DoEvents()
            End If
            ' Delete failures are ignored. An exception earlier in the outer Try skips this
            ' delete, so the request file then remains in place.
            Try
                File.Delete(_Dateiname_Request)
            Catch ex As Exception

            End Try

        Catch ex As Exception
            Fehlerdialog(ex, "Fehler bei der Verarbeitung der GEO8 - Anfrage!")
        End Try
        ' Runs after both success and error, so a self-created progress control is always closed.
        If selbst_erstellt Then
            ctrlProgress.Stoppen()
            ctrlProgress.Dispose()
        End If
    End Sub

#End Region


End Class
