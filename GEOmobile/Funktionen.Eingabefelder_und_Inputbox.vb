' Shared helpers of the Funktionen class for input fields and dialogs. They prefill fields from
' the point store, link symbol codes and remarks according to an INI setting, and show blocking
' input and point-navigation dialogs. Both dialogs put a user control on a borderless overlay
' form, centred by zentrierte_Location_für_Control. They then sleep and call Application.DoEvents
' in a loop until the control's DialogResult leaves None, so the caller waits without ShowDialog.
' The remaining helpers adjust imported Y values, read heights per point number, read and write
' byte files, expand number ranges and queue WAV playback.
Imports GEO_mobile.Funktionen_Auswahlhilfe
Imports GEO_mobile.MideVo_Controls.Midevo_Steuerelemente
Imports GEO_mobile.MideVo_Controls
Imports GEO_mobile.MIDEVO_MSG

Imports NorbeTia.basis
Imports NorbeTia.Schnittstellen.Geräteschnittstelle
Imports NorbeTia.Schnittstellen

Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports System.IO
Imports System.Threading
Imports GEO_mobile.GeoMath
Imports Renvaren.Controls.CommonControls
Imports Renvaren.Controls
Imports Renvaren.Controls.DetailView
Imports NorbeTia.Sharp

Partial Public NotInheritable Class Funktionen



#Region "Punktsuche"

   ''' <summary>
   ''' Handles the shortcut of typing a dot and one digit into a point-number field. For example,
   ''' ".3" selects index 3 in Combo_OA and replaces the text with the incremented number from
   ''' Parameter(3). Returns True only when the shortcut was handled. Any other text, ".9" included,
   ''' returns False and leaves the trimmed text in the field.
   ''' </summary>
   Public Shared Function PNR_Eingabefeld_Inkrement_und_OA_Automatik(ByRef Eingabefeld As ItemTextBox_MideVo,
                                                              ByRef Combo_OA As ItemCombobox_MideVo,
                                                              ByVal Ausgangs_PNR_für_Inkrement As String) As Boolean
      Try
         ' A Nothing text becomes "0". It matches no shortcut case, so the function returns False.
         If Eingabefeld.Text Is Nothing Then
            Eingabefeld.Text = "0"
         Else
            Eingabefeld.Text = Eingabefeld.Text.Trim
         End If

         Select Case Eingabefeld.Text
            Case ".0", ".1", ".2", ".3", ".4", ".5", ".6", ".7", ".8"
               ' The digit after the dot is used both as the combobox index and as the index into
               ' Parameter, so combobox order and Parameter order must stay in step.
               Dim OA As Integer = CInt(Eingabefeld.Text.Substring(1, 1))

               Combo_OA.SelectedIndex = OA
               Eingabefeld.Text = PNR_Inkrement(Parameter(OA), False, 0D)
               Return True

            Case Else
               Return False
         End Select


      Catch ex As Exception
         ' Exceptions, such as an index outside the combobox's range, are logged and reported as
         ' "not handled".
         Fehler_Log_Datei_schreiben(ex, "Fehler in 'PNR_Eingabefeld_Inkrement_und_OA_Automatik' aufgetreten!")
         Return False
      End Try
   End Function

#End Region

   ''' <summary>
   ''' Fills the property fields from the stored point with this number and does nothing when no
   ''' point is found. Each assignment has its own Try, so one field that rejects its value does not
   ''' stop the others from being filled. Empty strings are written as Nothing so that the field
   ''' shows no value.
   ''' </summary>
   Public Shared Sub PNR_Eigenschaftsfelder_vorbelegen(ByVal PNR As String, ByVal ist_Alt As Boolean,
                                                ByRef SY As Item, ByRef ABM As ItemNumeric,
                                                ByRef OA As Item, ByRef GST As ItemNumeric,
                                                ByRef KST As ItemNumeric, ByRef DES As ItemNumeric)
      Dim Punkt As Punkt

      Punkt = Ermittle_Punkt_zu_PNR(PNR)

      If Punkt IsNot Nothing Then
         Try
            SY.Value = If(Punkt.Symbolcode = "", Nothing, Punkt.Symbolcode)
         Catch ex As Exception
            'Passiert hier nichts
         End Try
         Try
            ABM.Value = If(Punkt.ALKIS_Abmarkung = "", Nothing, Punkt.ALKIS_Abmarkung)
         Catch ex As Exception
            'Passiert hier nichts
         End Try

         Try
            ' OA is declared as Item but is cast to the combobox type here. If another type is
            ' passed, the cast throws and only this field is skipped.
            CType(OA, ItemCombobox_MideVo).SelectedIndex = Global.NorbeTia.Basis.Funktionen.Objektart_ComboboxIndex_zu_OA(Punkt.ALKIS_Objektart)
         Catch ex As Exception
            'Passiert hier nichts
         End Try

         Dim Lage As Lage = Nothing

         ' ist_Alt only decides which position source is tried first. If it yields no Lage, the
         ' other source is used as a fallback, so a point with either kind of position still fills
         ' GST, KST and DES.
         If ist_Alt Then
            Punkt_Standard_Lage_und_Höhe_ermitteln_nur_ALT(Punkt, Lage, Nothing)
            If Lage Is Nothing Then
               Punkt_Standard_Lage_und_Höhe_ermitteln_nur_NEU(Punkt, Lage, Nothing)
            End If
         Else
            Punkt_Standard_Lage_und_Höhe_ermitteln_nur_NEU(Punkt, Lage, Nothing)
            If Lage Is Nothing Then
               Punkt_Standard_Lage_und_Höhe_ermitteln_nur_ALT(Punkt, Lage, Nothing)
            End If
         End If

         If Lage IsNot Nothing Then
            Try
               GST.Value = If(Lage.ALKIS_Genauigkeitsstufe = "", Nothing, Lage.ALKIS_Genauigkeitsstufe)
            Catch ex As Exception
               'Passiert hier nichts
            End Try
            Try
               KST.Value = If(Lage.ALKIS_Koordinatenstatus = "", Nothing, Lage.ALKIS_Koordinatenstatus)
            Catch ex As Exception
               'Passiert hier nichts
            End Try
            Try
               DES.Value = If(Lage.ALKIS_Description = "", Nothing, Lage.ALKIS_Description)
            Catch ex As Exception
               'Passiert hier nichts
            End Try

         End If

      End If

   End Sub

#Region "Beziehung SY / Bemerkung"

   'Ist das SY gemäß Beziehung nicht in der Auswahlhilfe vorhanden, so wird der reguläre Wert belassen.
   Public Shared Sub Beziehung_SY_Bemerkung(ByRef SY As Item,
                                     ByRef BEM As Item,
                                     ByVal SY_geändert As Boolean,
                                     ByVal BEM_geändert As Boolean,
                                     Optional ByVal Polarpunkte As List(Of Polarpunkt) = Nothing,
                                     Optional ByVal GPS_Punkte As List(Of GPS_Punkt) = Nothing,
                                     Optional ByVal aktuelle_Position_in_Berechnung As Integer = -1,
                                     Optional ByVal Gewählte_Bemerkung_aus_Auswahlhilfe As String = Nothing)


      ' The INI value Beziehung_SY_BEM selects which edit triggers the relation: "1" for SY only,
      ' "2" for remark only, "3" for either. Any other value turns the feature off. The two
      ' Autograf flags record which direction applies.
      Try
         'Variable dient zur Ermittlung, ob das SY und die BEM bei "Autograf-FortsetzungsSY" in Beziehung gebracht werden dürfen.
         Dim SY_geändert_Autograf As Boolean
         ' Only one of the two flags is ever set. In mode "3" a changed SY wins over a changed
         ' remark.
         Dim BEM_geändert_Autograf As Boolean

         Select Case MIDEVO_INI.INI_Wert_lesen(MIDEVO_INI.INIWert.Beziehung_SY_BEM)

            Case "1"
               'Die Beziehung wird nur ausgewertet, wenn das SY geändert wurde.
               If Not SY_geändert Then Exit Select
               SY_geändert_Autograf = True
            Case "2"
               'Die Beziehung wird nur ausgewertet, wenn die BEM geändert wurde.
               If Not BEM_geändert Then Exit Select
               BEM_geändert_Autograf = True
            Case "3"
               'Die Beziehung wird ausgewertet, wenn das SY und / oder die BEM geändert wurden.
               If Not (SY_geändert) Then
                  If Not (BEM_geändert) Then Exit Select
                  BEM_geändert_Autograf = True
               Else
                  SY_geändert_Autograf = True
               End If
            Case Else
               Exit Sub
         End Select

         'Zunächst ist zu prüfen, ob zum eingegebenen SY "81", "82" oder "83" vorhanden ist.
         'Hier erfolgt keine Vervollständigung! (Nur dazu da, dass die Bemerkung weitergeführt werden kann.)
         Try
            ' Continuation lookup: when the entered SY equals one of the three AUTOGRAF codes from
            ' the INI and there is an earlier point (position of at least 1), the remark is copied
            ' from the nearest earlier point that carries one of these codes, and the method ends.
            If SY_geändert_Autograf AndAlso aktuelle_Position_in_Berechnung >= 1 AndAlso Not SY.Text Is Nothing Then

               If SY.Text.Trim = MIDEVO_INI.INI_Wert_lesen(MIDEVO_INI.INIWert.AUTOGRAF_SY_81) OrElse
                  SY.Text.Trim = MIDEVO_INI.INI_Wert_lesen(MIDEVO_INI.INIWert.AUTOGRAF_SY_82) OrElse
                  SY.Text.Trim = MIDEVO_INI.INI_Wert_lesen(MIDEVO_INI.INIWert.AUTOGRAF_SY_83) Then

                  ' The position must also be a valid index into the list. The loop starts one
                  ' before the current point, so the current point itself is never used as its own
                  ' source.
                  If Not Polarpunkte Is Nothing AndAlso aktuelle_Position_in_Berechnung <= Polarpunkte.Count - 1 Then
                     'Jetzt rückwärts schauen, ob noch ein entsprechender Code vorher vorhanden ist.
                     'Ohne Code bei der entsprechenden Polarmessung, wird hier nichts gefunden
                     'Der SY-Text braucht hier nur beim aktuellen Polarpunkt durchsucht werden (Es handelt sich hier also nicht um die nachfolgenden Polarpunkte, die noch folgen.
                     For i = aktuelle_Position_in_Berechnung - 1 To 0 Step -1
                        With Polarpunkte(i)
                           If Not .SY Is Nothing Then
                              If .SY.Trim = MIDEVO_INI.INI_Wert_lesen(MIDEVO_INI.INIWert.AUTOGRAF_SY_81) OrElse
                                 .SY.Trim = MIDEVO_INI.INI_Wert_lesen(MIDEVO_INI.INIWert.AUTOGRAF_SY_82) OrElse
                                 .SY.Trim = MIDEVO_INI.INI_Wert_lesen(MIDEVO_INI.INIWert.AUTOGRAF_SY_83) Then
                                 'Hier ist ein entsprechender Code gefunden worden. Jetzt die Bemerkung aus diesem Punkt übernehmen.
                                 BEM.Text = Bemerkung_AUTOGRAF_Codes_entfernen(.Bemerkung)
                                 Exit Sub
                              End If
                           End If
                        End With
                     Next
                  End If

                  ' GPS points are searched only when no Polarpunkt match ended the method first.
                  ' Each list is searched only when the position fits inside it.
                  If Not GPS_Punkte Is Nothing AndAlso aktuelle_Position_in_Berechnung <= GPS_Punkte.Count - 1 Then
                     'Jetzt rückwärts schauen, ob noch ein entsprechender Code vorher vorhanden ist.
                     'Ohne Code bei der entsprechenden GPS-Messung, wird hier nichts gefunden
                     'Der SY-Text braucht hier nur beim aktuellen GPS-Punkt durchsucht werden (Es handelt sich hier also nicht um die nachfolgenden GPS-Punkte, die noch folgen.
                     For i = aktuelle_Position_in_Berechnung - 1 To 0 Step -1
                        With GPS_Punkte(i)
                           If Not .SY Is Nothing Then
                              If .SY.Trim = MIDEVO_INI.INI_Wert_lesen(MIDEVO_INI.INIWert.AUTOGRAF_SY_81) OrElse
                                 .SY.Trim = MIDEVO_INI.INI_Wert_lesen(MIDEVO_INI.INIWert.AUTOGRAF_SY_82) OrElse
                                 .SY.Trim = MIDEVO_INI.INI_Wert_lesen(MIDEVO_INI.INIWert.AUTOGRAF_SY_83) Then
                                 'Hier ist ein entsprechender Code gefunden worden. Jetzt die Bemerkung aus diesem Punkt übernehmen.
                                 BEM.Text = Bemerkung_AUTOGRAF_Codes_entfernen(.Bemerkung)
                                 Exit Sub
                              End If
                           End If
                        End With
                     Next
                  End If

               End If
            End If
         Catch ex As Exception
            ' A failure here halts an attached debugger, is logged, and then processing goes on
            ' with the normal SY / remark lookup below.
            If Debugger.IsAttached Then Debugger.Break()

            Fehler_Log_Datei_schreiben(ex, "Fehler bei der Prüfung auf AUTOGRAF-Fortsetzung (SY/Bemerkung)!")
         End Try

         'Auswahlhilfe für Symbolcodes abfragen.
         'Hier muss das SY bis auf den Trennstrich der Verwaltungsbefehle entspricht.
         '(ohne SYZ, vervollständigt)
         If _Symbolcodes Is Nothing Then
            ' The symbol-code list is loaded once and cached in the shared field _Symbolcodes. If
            ' it cannot be loaded, the relation is skipped silently.
            _Symbolcodes = XML_Liste_zu_Typ(Funktionen_Auswahlhilfe.Typ.Symbolcode)
            If _Symbolcodes Is Nothing Then
               Exit Sub
            End If
         End If

         Dim SY_Code As String = ""
         Dim Bemerkung_zu_SY As String = ""

         If SY_geändert AndAlso (SY IsNot Nothing) Then
            ' A leading dash is removed, so "-123" is looked up as "123". The remark is lowercased
            ' so that the match against the list ignores case.
            SY_Code = SY.Text.Trim
            If SY_Code.StartsWith("-") Then SY_Code = SY_Code.TrimStart("-"c)
         End If

         If BEM_geändert AndAlso (BEM IsNot Nothing) Then
            'Die Bemerkung, die zum eingegebenen Code gehört.
            Bemerkung_zu_SY = BEM.Text.Trim.ToLower
         End If


         If SY_geändert_Autograf Then
            ' An SY of "" or "0" clears the remark instead of looking it up.
            If SY_Code <> "" AndAlso SY_Code <> "0" Then
               ' A remark already picked in the selection list takes priority over the list
               ' lookup. Otherwise the first entry whose trimmed Kennung equals the code supplies
               ' the remark. If no entry matches, the remark stays unchanged.
               If String.IsNullOrEmpty(Gewählte_Bemerkung_aus_Auswahlhilfe) Then
                  For i = 0 To _Symbolcodes.Count - 1
                     If _Symbolcodes(i).Kennung.Trim = SY_Code Then
                        BEM.Text = _Symbolcodes(i).Bezeichnung
                        Exit For
                     End If
                  Next
               Else
                  BEM.Text = Gewählte_Bemerkung_aus_Auswahlhilfe
               End If

               ' This runs on whatever remark text results, including an unchanged one when no
               ' code matched.
               Eigenschaftsfeld_Variablen_abfragen(BEM.Text)
            Else
               BEM.Text = ""
            End If

         ElseIf BEM_geändert_Autograf Then

            'Hier würden auch HK-Symbolcodes funktionieren.
            'Die Abfrage dient dazu zu sehen, ob die eingegebene Bemerkung in der Auswahlhilfe bzw. im TPP_CODE vorkommt.
            If Bemerkung_zu_SY = "" Then Exit Sub

            ' The reverse direction: the first list entry whose lowercased, trimmed Bezeichnung
            ' equals the remark supplies the SY code.
            For i As Integer = 0 To (_Symbolcodes.Count - 1)
               If _Symbolcodes(i).Bezeichnung.ToLower.Trim = Bemerkung_zu_SY Then
                  SY.Text = _Symbolcodes(i).Kennung
                  Exit For
               End If
            Next
         End If

      Catch ex As Exception
         ' Unlike the continuation block, which only logs, errors here are shown to the user in a
         ' dialog.
         Fehlerdialog(ex, "Fehler bei der Auswertung der Beziehung SY / BEM!")

      End Try

   End Sub

#End Region

#Region "Alrinor Y-Wert"

   ''' <summary>
   ''' Adds 30000000 to the Y value when its text has 7 digits before the decimal comma, or 7
   ''' characters and no comma at all. For example, 4512345,67 has its comma at index 7 and becomes
   ''' 34512345,67. Values of other lengths are returned unchanged.
   ''' </summary>
   Public Shared Function Import_Y_Koordinate_bei_LST_489_prüfen(ByVal Y_Koordinate As Double) As Double
      Try
         ' The check relies on ToString producing a comma as decimal separator. Under a culture
         ' that uses a dot, only whole numbers of exactly 7 characters match.
         Dim Kommaposition As Integer = Y_Koordinate.ToString.IndexOf(",")

         If Kommaposition = 7 OrElse (Kommaposition = -1 AndAlso Y_Koordinate.ToString.Length = 7) Then
            'Alrinor Y-Wert
            Y_Koordinate += 30000000
         End If
      Catch ex As Exception
         Fehler_Log_Datei_schreiben(ex, "Fehler beim Prüfen der Y-Koordinate (Import)!")
      End Try

      Return Y_Koordinate

   End Function

#End Region

#Region "Location Control"

   ''' <summary>
   ''' Returns the top-left point that centres ctrl. Without a parent form, the base screen of 320 x
   ''' 240 is scaled by the scaling factors. For example, with Skalierungsfaktor_X = 2 and a control
   ''' 200 wide: 320 * 2 / 2 - 100 = 220.
   ''' </summary>
   Public Shared Function zentrierte_Location_für_Control(ByVal ctrl As Control, Optional ByVal ParentForm As Form = Nothing) As Point
      If ParentForm Is Nothing Then
         Return New Point(CInt((320.0R * Skalierungsfaktor_X) / 2 - (ctrl.Width / 2)), CInt((240.0R * Skalierungsfaktor_Y) / 2 - (ctrl.Height / 2)))
      Else
         Return New Point(CInt(ParentForm.Width / 2 - (ctrl.Width / 2)), CInt(ParentForm.Height / 2 - (ctrl.Height / 2)))
      End If
   End Function

#End Region

#Region "Inputbox"

   ''' <summary>
   ''' True while Inputbox is showing, so other code can tell that a blocking input dialog is open.
   ''' </summary>
   Public Shared ReadOnly Property Inputbox_wird_angezeigt As Boolean
      Get
         Return _Inputbox_wird_angezeigt
      End Get
   End Property

   ''' <summary>
   ''' Shows a blocking input dialog and returns the entered text only when the dialog ends with OK,
   ''' otherwise "". ist_abgebrochen is set through ByRef to True for every result other than OK.
   ''' </summary>
   Public Shared Function Inputbox(ByVal Titel As String,
                            ByVal Pflichteingabe As Boolean,
                            Optional ByVal Text_Vorbelegung As String = "",
                            Optional ByVal Feld_Beschriftung As String = "",
                            Optional ByRef ist_abgebrochen As Boolean = False,
                            Optional ByVal Combobox_Werte As List(Of String) = Nothing,
                            Optional ByVal SelectionStart As Integer = 0,
                            Optional ByVal numerischeEingabe As Boolean = False) As String

      Dim Text_eingegeben As String = ""

      _Inputbox_wird_angezeigt = True

      Using Ctrl_NorbeTia_Inputbox As New ctrlInputbox(Titel, Pflichteingabe, Text_Vorbelegung, Feld_Beschriftung, Combobox_Werte, SelectionStart, numerischeEingabe)
         ' Records whether the wait cursor was showing. It is switched off while the user types
         ' and restored afterwards.
         Dim Cursor_Default As Boolean = ((Cursor.Current Is Cursors.WaitCursor))

         Using OverlayForm As New MideVo_Controls.NorbeTia_OverlayForm

            If Cursor_Default Then Funktionen.Cursor_Default()

            Ctrl_NorbeTia_Inputbox.Location = zentrierte_Location_für_Control(Ctrl_NorbeTia_Inputbox, Nothing)
            OverlayForm.FormBorderStyle = Windows.Forms.FormBorderStyle.None
            OverlayForm.Controls.Add(Ctrl_NorbeTia_Inputbox)
            OverlayForm.Show()

            'Beim Start der Inputbox sind alle Steuerelemente bereits korrekt skaliert (mit entspr. Skalierungsparameter)
            'Daher wird beim Start der Inputbox die Skalierung ausgesetzt und danach wieder zugelassen
            Ctrl_NorbeTia_Inputbox.Start()

            Try
               ' The wait loop keeps the UI responsive with DoEvents and ends only when the
               ' control sets a DialogResult other than None. The sleep interval limits the CPU
               ' load of this polling.
               Do
                  Thread.Sleep(UserControls_Update_Intervall_ms)
                  Application.DoEvents()
               Loop While Ctrl_NorbeTia_Inputbox.DialogResult = Windows.Forms.DialogResult.None

               If Ctrl_NorbeTia_Inputbox.DialogResult = Windows.Forms.DialogResult.OK Then
                  Text_eingegeben = Ctrl_NorbeTia_Inputbox.Text_eingegeben
               End If

            Catch ex As Exception
               Fehlerdialog(ex, "Fehler in Inputbox!")
            End Try

            ' The overlay is closed inside its Using block, before being disposed, and before the
            ' result and cursor are evaluated.
            OverlayForm.Close()
         End Using

         ' Lets pending messages, such as repaints after the overlay closes, run before control
         ' returns to the caller.
         Application.DoEvents()

         ist_abgebrochen = Ctrl_NorbeTia_Inputbox.DialogResult <> Windows.Forms.DialogResult.OK

         If Cursor_Default Then Cursor_Waitcursor()
         _Inputbox_wird_angezeigt = False
      End Using

      Return Text_eingegeben
   End Function

#End Region

   ''' <summary>
   ''' Shows the point navigation dialog and returns the chosen index on OK. On cancel or error it
   ''' returns aktueller_Index unchanged.
   ''' </summary>
   Public Shared Function Messwerte_Punktnavigation_Dialog(ByVal aktueller_Index As Integer,
                                                    ByVal Maximum As Integer,
                                                    ByVal Punkte_in_Berechnung As List(Of ctrlPunktnavigation.PNR_Suche_Daten),
                                                    Optional ByVal Punktcode_anzeigen As Boolean = True) As Integer

      Dim Index_jetzt As Integer = aktueller_Index
      Try
         Cursor_Waitcursor()
         Application.DoEvents()

         ' The control and the overlay are kept in shared fields so that the form's key handlers
         ' below can reach the control.
         _myPunktnavigation = New ctrlPunktnavigation(aktueller_Index, Maximum, Punkte_in_Berechnung, Punktcode_anzeigen)

         _OverlayForm_Punktnavigation = New MideVo_Controls.NorbeTia_OverlayForm
         ' KeyPreview sends key events to the overlay form first. Its handlers pass them on to the
         ' navigation control, so keys work even when focus sits elsewhere on the form.
         _OverlayForm_Punktnavigation.KeyPreview = True
         _myPunktnavigation.Location = zentrierte_Location_für_Control(_myPunktnavigation, Nothing)
         _OverlayForm_Punktnavigation.FormBorderStyle = Windows.Forms.FormBorderStyle.None
         _OverlayForm_Punktnavigation.Controls.Add(_myPunktnavigation)
         _OverlayForm_Punktnavigation.Show()
         Cursor_Default()
         Application.DoEvents()
         _myPunktnavigation.Setze_Fokus()

         While _myPunktnavigation.DialogResult = Windows.Forms.DialogResult.None
            Thread.Sleep(UserControls_Update_Intervall_ms)
            Application.DoEvents()
         End While

         If _myPunktnavigation.DialogResult = Windows.Forms.DialogResult.OK Then
            Index_jetzt = _myPunktnavigation.Gewählter_Index
         End If


      Catch ex As Exception
         Fehlerdialog(ex, "Fehler bei der Anzeige des Punktnavigationsdialogs!")
      End Try
      ' Cleanup runs outside the Try, so the control and the overlay are released even after an
      ' error.
      Cursor_Default()
      If _myPunktnavigation IsNot Nothing Then
         _myPunktnavigation.Dispose()
         _myPunktnavigation = Nothing
      End If
      If _OverlayForm_Punktnavigation IsNot Nothing Then
         _OverlayForm_Punktnavigation.Close()
         _OverlayForm_Punktnavigation.Dispose()
      End If
      Return Index_jetzt
   End Function

   Private Shared Sub _OverlayForm_Punktnavigation_KeyDown(sender As Object, e As KeyEventArgs) Handles _OverlayForm_Punktnavigation.KeyDown
      ' Passes key presses caught by the overlay form, through KeyPreview, to the navigation
      ' control.
      _myPunktnavigation.KeyDown(sender, e)
   End Sub

   Private Shared Sub _OverlayForm_Punktnavigation_KeyPress(sender As Object, e As KeyPressEventArgs) Handles _OverlayForm_Punktnavigation.KeyPress
      _myPunktnavigation.KeyPress(sender, e)
   End Sub


   ''' <summary>
   ''' Returns the height of the point for the current height system (Parameter.HST). If there is
   ''' none, it returns the first stored height. It returns 0.0 when the number is unknown or the
   ''' point has no heights, so 0.0 cannot be told apart from a real zero height.
   ''' </summary>
   Public Shared Function Höhe_zu_PNR_anhand_Punktspeicher(ByVal PNR As String) As Double

      'HEIGHT bzw. HSP codieren
      'Durchsuchen aller Höhenbestimmungen aller Punkte nach Höhen zu PNR
      Dim Punkt As Punkt
      Punkt = Ermittle_Punkt_zu_PNR(PNR)

      If Not Punkt Is Nothing Then
         Dim Höhe As Höhe

         Höhe = Punkt.Höhe_zu_HST_nur_aktuell(Parameter.HST)
         If Not Höhe Is Nothing Then
            Return Höhe.cs
         Else
            If Punkt.Höhen.Count > 0 Then Return Punkt.Höhen(0).cs
         End If
      End If
      Return 0.0R
   End Function

#Region "Dateioperationen"

   ''' <summary>
   ''' Returns Nothing both for a missing file, without any message, and for a read error, after an
   ''' error dialog. Callers must check for Nothing.
   ''' </summary>
   Public Shared Function ReadAllBytes(ByVal Dateiname As String) As Byte()
      Try
         If System.IO.File.Exists(Dateiname) Then
            Return System.IO.File.ReadAllBytes(Dateiname)
         End If
      Catch ex As Exception
         Fehlerdialog(ex, "Fehler beim Einlesen der Datei '" & Dateiname & "'!")
      End Try
      Return Nothing
   End Function

   ''' <summary>
   ''' Returns True on success. On any write error it shows a dialog and returns False instead of
   ''' throwing.
   ''' </summary>
   Public Shared Function WriteAllBytes(ByVal Dateiname As String, ByVal bytes As Byte()) As Boolean
      Try
         System.IO.File.WriteAllBytes(Dateiname, bytes)
         Return True

      Catch ex As Exception
         Fehlerdialog(ex, "Fehler beim Schreiben der Datei '" & Dateiname & "'!")
      End Try
      Return False
   End Function

#End Region

   ''' <summary>
   ''' Expands a from/to range of point numbers into a list of strings. Equal bounds give just that
   ''' value. Reversed bounds are swapped, so "12" to "10" gives "10", "11", "12". If only one bound
   ''' is numeric, the list holds just that bound. If neither is numeric, the list is empty.
   ''' </summary>
   Public Shared Function Nummernliste_anhand_Bereich(ByVal von As String, ByVal bis As String,
                                               ByVal nur_mit_im_Projekt_vorhandenen_Punkten As Boolean,
                                               Optional ByVal mögliche_Werte As List(Of String) = Nothing,
                                               Optional ByVal ist_Integer_Liste As Boolean = False) As List(Of String)

      Dim Liste_der_Punktnummern As New List(Of String)

      von = von.Trim
      bis = bis.Trim

      If IsNumeric(von) AndAlso IsNumeric(bis) Then
         If von = bis Then
            Liste_der_Punktnummern.Add(von)
         Else
            ' Dots are turned into commas before CDec and back into dots on output. The code
            ' therefore expects a comma as decimal separator in the current culture.
            Dim Von_decimal As Decimal = CDec(von.Replace(".", ","))
            Dim Bis_decimal As Decimal = CDec(bis.Replace(".", ","))

            If Von_decimal > Bis_decimal Then
               Dim Temp As Decimal = Bis_decimal
               Bis_decimal = Von_decimal
               Von_decimal = Temp
            End If


            ' Without the project restriction, numbers are generated in steps of 1 from the lower
            ' bound, optionally filtered by mögliche_Werte. With the restriction, stored points
            ' whose decimal number lies in the range are returned instead.
            If Not nur_mit_im_Projekt_vorhandenen_Punkten Then
               If Not ist_Integer_Liste Then
                  'Von / Bis als Strings zurückgeben
                  'Ohne Berücksichtigung, ob der Punkt bereits im Projekt vorhanden ist

                  If mögliche_Werte Is Nothing Then
                     For wert = Von_decimal To Bis_decimal
                        Liste_der_Punktnummern.Add(wert.ToString.Replace(",", "."))
                     Next
                  Else
                     For wert = Von_decimal To Bis_decimal
                        Dim werte_String As String = wert.ToString.Replace(",", ".")
                        If mögliche_Werte.Contains(werte_String) Then
                           Liste_der_Punktnummern.Add(werte_String)
                        End If
                     Next
                  End If
               Else
                  'Als Integer-Liste ausgeben
                  Dim VON_Int As Integer = Convert.ToInt32(Math.Floor(Von_decimal))
                  Dim BIS_Int As Integer = Convert.ToInt32(Math.Floor(Bis_decimal))

                  If mögliche_Werte Is Nothing Then
                     For i = VON_Int To BIS_Int
                        Liste_der_Punktnummern.Add(i.ToString)
                     Next
                  Else
                     Dim Liste_Int As New List(Of Integer)
                     ' Allowed values that cannot be converted to Integer are skipped silently.
                     For i = 0 To mögliche_Werte.Count - 1
                        Try
                           Liste_Int.Add(CInt(mögliche_Werte(i)))
                        Catch ex As Exception

                        End Try
                     Next

                     For i = VON_Int To BIS_Int
                        If Liste_Int.Contains(i) Then Liste_der_Punktnummern.Add(i.ToString)
                     Next
                  End If
               End If
            Else
               'Punkte mit berücksichtigen, die bereits im Punktspeicher vorhanden sind.

               For i = 0 To Punkte.Count - 1
                  With Punkte(i)
                     ' Both bounds are inclusive. Points are listed in the order of the store, not
                     ' sorted by number.
                     If .Punktnummer_Decimal >= Von_decimal AndAlso .Punktnummer_Decimal <= Bis_decimal Then
                        Liste_der_Punktnummern.Add(.Punktnummer)
                     End If
                  End With
               Next
            End If
         End If
      ElseIf IsNumeric(von) Then
         Liste_der_Punktnummern.Add(von)
      ElseIf IsNumeric(bis) Then
         Liste_der_Punktnummern.Add(bis)
      End If

      Return Liste_der_Punktnummern

   End Function

#Region "Sounds"

   ''' <summary>
   ''' Maps a sound to its WAV file under ParameterPfad and queues playback on a thread-pool thread,
   ''' so the caller never waits. Unknown sound values and missing files are ignored.
   ''' </summary>
   Public Shared Sub Sound_abspielen(ByVal Sound As Midevo_Sound)
      Dim pfad As String = Nothing
      Try
         Select Case Sound
            Case Midevo_Sound.Messung_läuft
               pfad = Path.Combine(ParameterPfad, "wav\Messung laeuft.wav")
            Case Midevo_Sound.Messung_beendet
               pfad = Path.Combine(ParameterPfad, "wav\Messung beendet.wav")
            Case Midevo_Sound.Messung_gespeichert
               pfad = Path.Combine(ParameterPfad, "wav\Messung gespeichert.wav")
            Case Midevo_Sound.Messung_läuft_kurz
               pfad = Path.Combine(ParameterPfad, "wav\beep-7.wav")
            Case Midevo_Sound.Messung_beendet_kurz
               pfad = Path.Combine(ParameterPfad, "wav\beep-8.wav")
            Case Midevo_Sound.Tastenton
               pfad = Path.Combine(ParameterPfad, "wav\Taste.wav")
            Case Else
               Exit Sub
         End Select
         If pfad IsNot Nothing AndAlso System.IO.File.Exists(pfad) Then ThreadPool.QueueUserWorkItem(AddressOf Sound_abspielen_Thread, pfad)
      Catch ex As Exception
         If Not TypeOf ex Is ThreadAbortException Then
            ' Thread-abort exceptions are not logged. All other errors are written to the log
            ' together with the file path.
            Fehler_Log_Datei_schreiben(ex, "Fehler beim Abspielen einer WAV-Datei!" & If(pfad = "wav\", "", " (Datei: '" & pfad & "')"))
         End If
      End Try
   End Sub

#End Region

End Class
