' Saves the settings tables and INI values edited on this form, and manages the list of
' installations offered for update. Each settings table is written to a local XML file by
' SerialisiereObjekt_XML. When Tablet_Version is set, cmdOK_Click uses the success flags from that
' step to decide which local files it copies to the device paths. Edits in grids and controls set
' the shared Dirty flag; cmdHoleDateien_Click checks it before discarding changes, and cmdOK_Click
' clears it after saving. Update_Init_Installationen fills the installation list,
' lvInstallationen_DrawItem adds overlay buttons to its rows lazily, and UpdateButton_Click stores
' the row index that Update_Gewählte_Verzeichnisse later reads.
Imports Microsoft.VisualBasic
Imports System.Windows.Forms
Imports Janus.Windows.GridEX
Imports Janus.Windows.GridEX.EditControls
Imports Ixritra.Funktionen
Imports System.IO

Imports System.Xml

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads Key from the first section only. It falls back to Default_Wert when there is no
    ''' section, when the key is absent, or when IsNumeric_Prüfen is set and the text is not
    ''' numeric. An absent key is detected by passing the _Wert_nicht_vorhanden sentinel as
    ''' GetString's default and comparing against it. For example, a stored "abc" with the check on
    ''' yields Default_Wert, while a stored "12" yields "12".
    ''' </summary>
    Private Function Lese_INI_Wert(ByRef INI As Nini.Config.IniConfigSource, ByVal Key As String, ByVal Default_Wert As String, Optional IsNumeric_Prüfen As Boolean = False) As String

        If INI.Configs.Count > 0 Then
            Dim wert As String = INI.Configs(0).GetString(Key, _Wert_nicht_vorhanden)

            If wert = _Wert_nicht_vorhanden OrElse (IsNumeric_Prüfen AndAlso Not IsNumeric(wert)) Then
                Return Default_Wert
            Else
                Return wert
            End If
        Else
            Return Default_Wert
        End If

    End Function
    ''' <summary>
    ''' Writes into the first section and deletes the key when Wert equals DefaultWert, so the file
    ''' keeps only values that differ from the default. A later Lese_INI_Wert call with the same
    ''' default then returns the same value either way. Unlike Lese_INI_Wert, this indexes
    ''' Configs(0) without a count check, so the source needs at least one section.
    ''' </summary>
    Private Sub Speichere_INI_Wert(ByRef INI As Nini.Config.IniConfigSource, ByVal Key As String, ByVal Wert As String, Optional ByVal DefaultWert As String = "")
        If Wert <> DefaultWert Then
            INI.Configs(0).Set(Key, Wert)
        Else
            INI.Configs(0).Remove(Key)
        End If
    End Sub

    ''' <summary>
    ''' When Dirty is set, the files are reloaded only after the user confirms; answering No leaves
    ''' the current edits untouched.
    ''' </summary>
    Private Sub cmdHoleDateien_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHoleDateien.Click

        ' Existieren ungespeicherte Änderungen?
        If Dirty AndAlso GsMessageBox.Show("Sie haben die Dateien bereits bearbeitet, jedoch noch nicht gespeichert." + vbCrLf + _
                                        "Wenn Sie fortfahren, werden ihre Änderungen verworfen!" + vbCrLf + vbCrLf + _
                                        "Möchten Sie die Dateien wirklich neu laden?", String.Empty, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then Exit Sub

        LadeDateien()
        LeseDateien()

    End Sub

    ''' <summary>
    ''' XML - Serialisierung eines Objektes
    ''' </summary>
    ''' <param name="AbsoluterPfad">Zielverzeichnis</param>
    Private Function SerialisiereObjekt_XML(ByVal Objekt As Object, ByVal AbsoluterPfad As String) As Boolean

        ' Any failure, from creating the file to serializing, is swallowed and reported only as
        ' False. cmdOK_Click uses that result to decide whether the local file is copied to the
        ' device.
        Try
            Using datenstrom As Stream = File.Create(AbsoluterPfad)
                ' The serializer is built for the runtime type of Objekt, so
                ' DeSerialisiereObjekt_XML must later be given that same concrete type to read the
                ' file back.
                Dim serializer As New System.Xml.Serialization.XmlSerializer(Objekt.GetType())
                serializer.Serialize(datenstrom, Objekt)
            End Using
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' XML - Deserialisierung eines Objektes
    ''' </summary>
    ''' <param name="Type">Type des erwarteten Objektes (NEU - es muß jedoch direkt als Typ übergeben werden z.B. frmMain.XML_GEOINT_NorbeTia)</param>
    ''' <param name="AbsoluterPfad">Quellverzeichnis</param>
    Private Function DeSerialisiereObjekt_XML(ByVal Type As System.Type, ByVal AbsoluterPfad As String) As Object

        ' Returns Nothing for a missing, unreadable or mismatched file instead of throwing, so
        ' callers must test the result before casting it to Type.
        Try
            Dim o As Object = Nothing
            ' Laden und deserialisieren
            Using datenstrom As Stream = File.Open(AbsoluterPfad, FileMode.Open)
                Dim serializer As New System.Xml.Serialization.XmlSerializer(Type)
                o = serializer.Deserialize(datenstrom)
            End Using
            Return o
        Catch ex As Exception
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Validates the backup settings, then writes all settings tables and the INI locally. When
    ''' Tablet_Version is set, it copies each successfully written file to the device, and finally
    ''' re-enables the form and clears Dirty. A validation failure exits before anything is saved or
    ''' disabled.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click

        ' These two flags start True. Only the INI step below can set GEOINT_gespeichert to False,
        ' and nothing in this method changes Linienarten_Gespeichert.
        Dim GEOINT_gespeichert As Boolean = True
        Dim Linienarten_Gespeichert As Boolean = True
        ' The remaining flags default to False. Each is assigned by exactly one case of the
        ' parallel loop, so no two iterations write the same variable.
        Dim LST_gespeichert As Boolean
        Dim HST_gespeichert As Boolean
        Dim SY_gespeichert As Boolean
        Dim RH_gespeichert As Boolean
        Dim Exzentren_gespeichert As Boolean
        Dim Prismen_gespeichert As Boolean
        Dim ABM_gespeichert As Boolean
        Dim DES_gespeichert As Boolean
        Dim GST_gespeichert As Boolean
        Dim KST_gespeichert As Boolean
        Dim Bemerkungen_gespeichert As Boolean
        Dim Meßstapel_gespeichert As Boolean

        ' Backup needs a target: a selected drive in the desktop build, or an existing directory
        ' in the tablet build.
        If chkProjekteSichern.Checked Then
            If Not Tablet_Version Then
                If cmbSicherungslaufwerk.SelectedItem Is Nothing OrElse cmbSicherungslaufwerk.SelectedItem.ToString.Trim = String.Empty Then
                    GsMessageBox.Show("Bitte wählen Sie ein Sicherungslaufwerk aus oder deaktivieren die Option 'Projekte automatisch sichern'." + vbCrLf + vbCrLf + _
                                      "Sollte die Option vorher bereits aktiviert gewesen sein, stellen Sie bitte sicher, dass die bisher verwendete Speicherkarte korrekt eingelegt ist und starten das Verwaltungsprogramm erneut.", "Einstellungen überprüfen", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
            Else
                If txtSicherungsverzeichnis.Text = String.Empty OrElse Not IO.Directory.Exists(txtSicherungsverzeichnis.Text) Then
                    GsMessageBox.Show("Auf das eingestellte Sicherungsverzeichnis konnte nicht zugegriffen werden!" + vbCrLf + vbCrLf + _
                                      "Bitte wählen Sie ein anderes Sicherungsverzeichnis aus oder deaktivieren die Option 'Projekte automatisch sichern'.", "Einstellungen überprüfen", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
            End If

            ' Die Projekte müssen ggf. nur einmal auf die Speicherkarte kopiert werden.
            ' Sofortkopie der Projekte anbieten!
            If Not _Sicherung_in_INI_eingestellt Then Backup_alle_Projekte_sofort_sichern()

        End If

        ' Warns without aborting when auxiliary points are excluded from search but no accuracy
        ' level is set for them, because the exclusion then has no effect.
        If Not chkHilfspunkte_Suchen.Checked AndAlso String.IsNullOrWhiteSpace(txtHilfspunkte_GST.Text) Then

            GsMessageBox.Show("HINWEIS: " + vbCrLf + vbCrLf +
                               "Die Option Einrichtung -> Grafik -> 'Hilfspunkte bei Suche berücksichtigen' bezieht sich auf den unter 'GST für Hilfspunkte' eingestellten Wert." + vbCrLf +
                               "Da dort keine Genauigkeitsstufe festgelegt wurde, wirkt sich die deaktivierte Option nicht aus (= d.h. Hilfspunkte werden berücksichtigt)." + vbCrLf + vbCrLf +
                               "Bitte kontrollieren Sie ggf. ihre Einstellungen.", "Einstellungen überprüfen", MessageBoxButtons.OK, MessageBoxIcon.Information)

        End If

        ' The form stays disabled through the line-type step, the parallel writes and the device
        ' copies, and is re-enabled only at the end.
        Form_Enabled = False

        ' Zuerst die ggf. geänderten LinienartenBezeichnungen in die Bemerkungen eintragen
        AUTOgraf_Linienarten_in_Bemerkungen_vorschlagen()

        ' The upper bound of Parallel.For is exclusive, so i runs from 1 to 12 and each case
        ' writes one table to its own local file. The call returns only after all 12 iterations
        ' finish, so every flag is set before the copy phase reads it.
        Parallel.For(1, 13, Sub(i)
                                Select Case i
                                    Case 1
                                        DataGridView_AUTOgraf.Update()
                                        LST_gespeichert = SerialisiereObjekt_XML(_Lagestati, _lokal_LST_xml)
                                    Case 2
                                        DataGridView_Bemerkungen.Update()
                                        Bemerkungen_gespeichert = SerialisiereObjekt_XML(_Bemerkungen, _lokal_Bemerkungen_xml)
                                    Case 3
                                        DataGridView_Prismen.Update()
                                        Prismen_gespeichert = SerialisiereObjekt_XML(_Prismen, _lokal_Prismen_xml)
                                    Case 4
                                        DataGridView_Exzentren.Update()
                                        Exzentren_gespeichert = SerialisiereObjekt_XML(_Exzentren, _lokal_Exzentren_xml)
                                    Case 5
                                        DataGridView_GST.Update()
                                        GST_gespeichert = SerialisiereObjekt_XML(_Genauigkeitsstufen, _lokal_GST_xml)
                                    Case 6
                                        DataGridView_KST.Update()
                                        KST_gespeichert = SerialisiereObjekt_XML(_Koordinatenstatus, _lokal_KST_xml)
                                    Case 7
                                        DataGridView_DES.Update()
                                        DES_gespeichert = SerialisiereObjekt_XML(_Herkuenfte, _lokal_DES_xml)
                                    Case 8
                                        DataGridView_ABM.Update()
                                        ABM_gespeichert = SerialisiereObjekt_XML(_Abmarkungsarten, _lokal_ABM_xml)
                                    Case 9
                                        DataGridView_HST.Update()
                                        HST_gespeichert = SerialisiereObjekt_XML(_Höhenstati, _lokal_HST_xml)
                                    Case 10
                                        DataGridView_SY.Update()
                                        SY_gespeichert = SerialisiereObjekt_XML(_Symbolcodes, _lokal_SY_xml)
                                    Case 11
                                        DataGridView_AH_RH.Update()
                                        RH_gespeichert = SerialisiereObjekt_XML(_Reflektorhöhen, _lokal_RH_xml)
                                    Case 12
                                        DataGridView_Meßstapel.Update()
                                        Meßstapel_gespeichert = SerialisiereObjekt_XML(_Meßstapel, _lokal_Meßstapel_xml)
                                End Select

                            End Sub)

        ' The INI is saved after the tables. If saving throws, the error is shown and
        ' GEOINT_gespeichert is cleared, which skips the INI's device copy.
        Try
            Speichere_GEOINT_ini(_lokal_GEOINT_ini)
        Catch ex As Exception
            Fehlermeldung(ex, "Fehler beim Speichern der GEOINT.INI! Die Datei wird sicherheitshalber nicht auf das mobile Gerät übertragen.")
            GEOINT_gespeichert = False
        End Try

        ' Die geänderten Dateien auf das Gerät kopieren
        If Tablet_Version Then

            ' Each file is copied in its own Try, so a failing copy shows its error while the
            ' remaining files are still attempted. Only files whose local write returned True are
            ' copied.
            Try
                If LST_gespeichert Then
                    ' Write protection on the device file is removed first so that File.Copy with
                    ' overwrite set to True can replace it.
                    RemoveWriteProtection(_Device_LST_xml)
                    File.Copy(_lokal_LST_xml, _Device_LST_xml, True)
                End If
            Catch ex As Exception
                Fehlermeldung(ex, "Fehler beim Speichern der 'LST.xml'!")
            End Try

            Try
                If HST_gespeichert Then
                    RemoveWriteProtection(_Device_HST_xml)
                    File.Copy(_lokal_HST_xml, _Device_HST_xml, True)
                End If
            Catch ex As Exception
                Fehlermeldung(ex, "Fehler beim Speichern der 'HST.xml'!")
            End Try

            Try
                If SY_gespeichert Then
                    RemoveWriteProtection(_Device_SY_xml)
                    File.Copy(_lokal_SY_xml, _Device_SY_xml, True)
                End If
            Catch ex As Exception
                Fehlermeldung(ex, "Fehler beim Speichern der 'SY.xml'!")
            End Try

            Try
                If RH_gespeichert Then
                    RemoveWriteProtection(_Device_RH_xml)
                    File.Copy(_lokal_RH_xml, _Device_RH_xml, True)
                End If
            Catch ex As Exception
                Fehlermeldung(ex, "Fehler beim Speichern der 'RH.xml'!")
            End Try

            Try
                If Exzentren_gespeichert Then
                    RemoveWriteProtection(_Device_Exzentren_xml)
                    File.Copy(_lokal_Exzentren_xml, _Device_Exzentren_xml, True)
                End If
            Catch ex As Exception
                Fehlermeldung(ex, "Fehler beim Speichern der 'Exzentren.xml'!")
            End Try

            Try
                If Prismen_gespeichert Then
                    RemoveWriteProtection(_Device_Prismen_xml)
                    File.Copy(_lokal_Prismen_xml, _Device_Prismen_xml, True)
                End If
            Catch ex As Exception
                Fehlermeldung(ex, "Fehler beim Speichern der 'Prismen.xml'!")
            End Try

            Try
                If ABM_gespeichert Then
                    RemoveWriteProtection(_Device_ABM_xml)
                    File.Copy(_lokal_ABM_xml, _Device_ABM_xml, True)
                End If
            Catch ex As Exception
                Fehlermeldung(ex, "Fehler beim Speichern der 'ABM.xml'!")
            End Try

            Try
                If DES_gespeichert Then
                    RemoveWriteProtection(_Device_DES_xml)
                    File.Copy(_lokal_DES_xml, _Device_DES_xml, True)
                End If
            Catch ex As Exception
                Fehlermeldung(ex, "Fehler beim Speichern der 'DES.xml'!")
            End Try

            Try
                If GST_gespeichert Then
                    RemoveWriteProtection(_Device_GST_xml)
                    File.Copy(_lokal_GST_xml, _Device_GST_xml, True)
                End If
            Catch ex As Exception
                Fehlermeldung(ex, "Fehler beim Speichern der 'GST.xml'!")
            End Try

            Try
                If KST_gespeichert Then
                    RemoveWriteProtection(_Device_KST_xml)
                    File.Copy(_lokal_KST_xml, _Device_KST_xml, True)
                End If
            Catch ex As Exception
                Fehlermeldung(ex, "Fehler beim Speichern der 'KST.xml'!")
            End Try

            Try
                If Bemerkungen_gespeichert Then
                    RemoveWriteProtection(_Device_Bemerkungen_xml)
                    File.Copy(_lokal_Bemerkungen_xml, _Device_Bemerkungen_xml, True)
                End If
            Catch ex As Exception
                Fehlermeldung(ex, "Fehler beim Speichern der 'Bemerkungen.xml'!")
            End Try

            Try
                If Meßstapel_gespeichert Then
                    RemoveWriteProtection(_Device_Meßstapel_xml)
                    File.Copy(_lokal_Meßstapel_xml, _Device_Meßstapel_xml, True)
                End If
            Catch ex As Exception
                Fehlermeldung(ex, "Fehler beim Speichern der 'Meßstapel.xml'!")
            End Try

            Try
                If GEOINT_gespeichert Then
                    RemoveWriteProtection(_Device_GEOINT_ini)
                    File.Copy(_lokal_GEOINT_ini, _Device_GEOINT_ini, True)
                End If
            Catch ex As Exception
                Fehlermeldung(ex, "Fehler beim Speichern der 'geoint.ini'!")
            End Try

            ' Linienarten_Gespeichert is still True here, so this file is copied on every tablet
            ' save.
            Try
                If Linienarten_Gespeichert Then
                    RemoveWriteProtection(_Device_Linienarten_G8L)
                    File.Copy(_lokal_Linienarten_G8L, _Device_Linienarten_G8L, True)
                End If
            Catch ex As Exception
                Fehlermeldung(ex, "Fehler beim Speichern der 'Linienarten.G8L'!")
            End Try

        End If

        ' Settings on the device take effect only after NorbeTia restarts.
        Notify.Notify.ZeigeHinweis("Änderungen gespeichert!", "Bitte starten Sie NorbeTia ggf. neu, damit die Einstellungen berücksichtigt werden.", String.Empty, False, 5, Color.Empty, Color.Empty)

        ' Dirty is cleared regardless of the success flags, so a failed table write does not keep
        ' the form marked as changed.
        Form_Enabled = True
        Dirty = False

    End Sub

    ''' <summary>
    ''' Marks the form as changed for every cell edit in any of the listed grids, and handles two
    ''' grids specially.
    ''' </summary>
    Private Sub DataGridView_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView_ABM.CellValueChanged, DataGridView_AH_RH.CellValueChanged, DataGridView_AUTOgraf.CellValueChanged, _
                        DataGridView_Bemerkungen.CellValueChanged, DataGridView_DES.CellValueChanged, DataGridView_Exzentren.CellValueChanged, _
                        DataGridView_GST.CellValueChanged, DataGridView_HST.CellValueChanged, DataGridView_KST.CellValueChanged, _
                        DataGridView_LST.CellValueChanged, DataGridView_Meßstapel.CellValueChanged, DataGridView_Prismen.CellValueChanged, _
                        DataGridView_SY.CellValueChanged

        Dirty = True

        ' Column 1 of the AUTOgraf grid holds the line type; changing it recomputes the preview in
        ' column 2 of the same row.
        If sender Is DataGridView_AUTOgraf AndAlso e.ColumnIndex = 1 Then
            LinienartenVorschau_Aktualisieren()

        ElseIf sender Is DataGridView_AH_RH Then
            ' ZKHinweis nur einmal zulassen je AH
            If (e.ColumnIndex = 0 OrElse e.ColumnIndex = 2) AndAlso DataGridView_AH_RH.CurrentRow IsNot Nothing AndAlso Not String.IsNullOrEmpty(DataGridView_AH_RH.CurrentRow.Cells(2).Value) AndAlso DataGridView_AH_RH.CurrentRow.Cells(2).Value = True Then
                ' This runs when the current row's column 2 is True and either its key (column 0)
                ' or that flag was just edited. It then clears column 2 on every other row with
                ' the same key. For example, two rows keyed "A" with the flag on leave only the
                ' current one flagged. Clearing a cell raises this event again, but by then no
                ' other row matches.
                For Each row As DataGridViewRow In DataGridView_AH_RH.Rows
                    If row.Index <> DataGridView_AH_RH.CurrentRow.Index AndAlso Not String.IsNullOrEmpty(row.Cells(2).Value) AndAlso row.Cells(2).Value = True AndAlso DataGridView_AH_RH.CurrentRow.Cells(0).Value = row.Cells(0).Value Then
                        row.Cells(2).Value = Nothing
                    End If
                Next
            End If
        End If

    End Sub

    ''' <summary>
    ''' Writes the preview for the current row into column 2. A Linienart other than Nothing is used
    ''' instead of the row's column 1 value. Nothing happens without a current row.
    ''' </summary>
    Private Sub LinienartenVorschau_Aktualisieren(Optional ByVal Linienart As String = Nothing)

        If DataGridView_AUTOgraf.CurrentRow IsNot Nothing Then
            DataGridView_AUTOgraf.CurrentRow.Cells(2).Value = LinienartenVorschau(If(Linienart Is Nothing, DataGridView_AUTOgraf.CurrentRow.Cells(1).Value, Linienart))
        End If

    End Sub

    ''' <summary>
    ''' Brings the form to the front before showing the dialog. The message contains the optional
    ''' context text, then the exception message, then the stack trace.
    ''' </summary>
    Private Sub Fehlermeldung(ByVal ex As Exception, Optional ByVal ZusatzInfo As String = "")

        Me.BringToFront()
        Activate()

        Dim msg As String = String.Empty
        If ZusatzInfo <> String.Empty Then msg = ZusatzInfo + vbCrLf + vbCrLf
        msg += "Fehler: " + ex.Message & vbCrLf & vbCrLf & "StackTrace:" & vbCrLf + ex.StackTrace

        GsMessageBox.Show(msg, "Fehler!", MessageBoxButtons.OK, MessageBoxIcon.Stop)

    End Sub

    Private Sub txtAbsteckung_PNR_Zuschlag_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAbsteckung_PNR_Zuschlag.KeyPress

        ' Key handling is delegated to PNR_Eingabefeld_verarbeite_Tastendruck, which is given the
        ' key, the current text and e.Handled.
        PNR_Eingabefeld_verarbeite_Tastendruck(e.KeyChar, txtAbsteckung_PNR_Zuschlag.Text, e.Handled, True, False)

    End Sub

    Private Sub txtAbsteckung_PNR_Zuschlag_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAbsteckung_PNR_Zuschlag.LostFocus

        ' A blank field becomes "0" when it loses focus. This raises TextChanged, which the shared
        ' settings handler turns into Dirty.
        If txtAbsteckung_PNR_Zuschlag.Text.Trim = String.Empty Then txtAbsteckung_PNR_Zuschlag.Text = "0"

    End Sub

    Private Sub txtHilfspunkte_GST_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtHilfspunkte_GST.LostFocus

        ' Only an unsigned whole number survives: the text is trimmed, and anything non-numeric or
        ' containing '.', ',', '-' or '+' is cleared. For example, " 3 " becomes "3", while "2,5",
        ' "-1" and "abc" become empty. An empty value is what cmdOK_Click's hint about auxiliary
        ' points checks for.
        txtHilfspunkte_GST.Text = txtHilfspunkte_GST.Text.Trim
        If Not IsNumeric(txtHilfspunkte_GST.Text) OrElse txtHilfspunkte_GST.Text.Contains(".") OrElse _
                txtHilfspunkte_GST.Text.Contains(",") OrElse txtHilfspunkte_GST.Text.Contains("-") OrElse _
                txtHilfspunkte_GST.Text.Contains("+") Then txtHilfspunkte_GST.Text = String.Empty

    End Sub

    ''' <summary>
    ''' Shared change handler for most settings controls. Every listed event sets Dirty, and a few
    ''' senders also keep dependent controls in step.
    ''' </summary>
    Private Sub chkAddPPM_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
            Handles txtPNRSuchradius.ValueChanged, cmbArtDerRestklaffenverteilung.SelectedIndexChanged, _
                    chkDatenbankenKomprimieren.CheckedChanged, cmbBundesland.SelectedIndexChanged, _
                    cmbBeziehung_SY_BEM.SelectedIndexChanged, chkKanal_FehlerVerteilen.CheckedChanged, _
                    txtKanal_KonstanterAbstand.ValueChanged, txtKanal_Fehlertoleranz.ValueChanged, _
                    txtKanal_Prismenabstand.ValueChanged, txtGPS_Höhenoffset.ValueChanged, _
                    txtGPS_Elevationsmaske.ValueChanged, cmbGPS_Kontrolle_DOP.SelectedIndexChanged, _
                    txtGPS_Kontrolle_DOP.ValueChanged, txtGPS_Kontrolle_KQ.ValueChanged, _
                    cmbGPS_Kontrolle_Qualität.SelectedIndexChanged, txtGPS_Messung_automatisch_beenden_Epochen.ValueChanged, _
                    chkGPS_Messung_automatisch_beenden.CheckedChanged, txtErdradius.ValueChanged, _
                    txtAbsteckung_PNR_Zuschlag.TextChanged, cmbVorwahlBerechnung.SelectedIndexChanged, _
                    txtPNR_Inkrement.ValueChanged, chkAuswertung_Mittelung_Punktcodes.CheckedChanged, _
                    txtGST_Farbe_5.TextChanged, txtGST_Farbe_4.TextChanged, txtGST_Farbe_3.TextChanged, _
                    txtGST_Farbe_2.TextChanged, txtGST_Farbe_1.TextChanged, chkPunktliste_GST_anzeigen.CheckedChanged, _
                    chkAuswahllisten_Auswahl_merken.CheckedChanged, txtTextMaximalgröße.ValueChanged, _
                    txtLinieMaximalbreite.ValueChanged, txtTextMinimalgröße.ValueChanged, _
                    txtPunktMaximalgröße.ValueChanged, chkPNRFelder_GST_anzeigen.CheckedChanged, _
                    txtHilfspunkte_StartPNR.ValueChanged, cmbBildschirmTastatur.SelectedIndexChanged, _
                    chkAuswertung_erster_Standpunkt_örtlich.CheckedChanged, cmbPNRFelder_GST_anzeigen.SelectedIndexChanged, _
                    cmbPunktliste_GST_anzeigen.SelectedIndexChanged, txtDES_Farbe_5.TextChanged, _
                    txtDES_Farbe_4.TextChanged, txtDES_Farbe_3.TextChanged, txtDES_Farbe_2.TextChanged, _
                    txtDES_Farbe_1.TextChanged, chkHilfspunkte_Suchen.CheckedChanged, txtGrafik_Details.ValueChanged, _
                    chkPNR_OA_Automatik_je_Objektart.CheckedChanged, chkGPS_PunkteSortiertExportieren.CheckedChanged, _
                    chkKontrollpunkt_anbieten.CheckedChanged, chkInternesGPSnutzen.CheckedChanged, _
                    chkGrafik_Farbe_anhand_DES.CheckedChanged, txtGrafik_Umringsfaktor_Berechnungszoom.ValueChanged, _
                    chkDatenaustausch_Kontrollpunkt_Prüfung.CheckedChanged, cmbLinienart_Standard.SelectedValueChanged, _
                    txtHilfspunkte_GST.TextChanged, txtGPS_Nachmessung_Anzahl.ValueChanged, chkTastenton.CheckedChanged, _
                    cmbLiniensortierung.SelectedIndexChanged, txtGPS_Einzelmessung_im_Durchmesser.ValueChanged, _
                    cmbGrafik_Punktauswahl_AltNeu.SelectedIndexChanged, cmbEMessung_Winkel.SelectedIndexChanged, _
                    txtSY32.ValueChanged, txtSY31.ValueChanged, txtSY83.ValueChanged, txtSY82.ValueChanged, _
                    txtSY81.ValueChanged, cmbLinienart_SY_31_32.SelectedIndexChanged, _
                    cmbSicherungsintervall.SelectedIndexChanged, cmbSicherungslaufwerk.SelectedIndexChanged, _
                    chkProjekteSichern.CheckedChanged, txtSicherungsverzeichnis.TextChanged, _
                    txtGPS_Messung_Messungsverzögerung.ValueChanged, txtSY6.ValueChanged, _
                    cmbLinienart_SY_6.SelectedIndexChanged, tbFotos_Projekt.ValueChanged, tbFotos_Messung.ValueChanged, _
                    chkAbsteckung_PNR_ZuschlagAbfragen.CheckedChanged, cmbGPS_DefaultGST.SelectedIndexChanged, _
                    chkAuswertung_Standpunkt_ohne_Ziele.CheckedChanged, txtGPS_Antennenhöhe_Fix.ValueChanged, _
                    chkGPS_Antennenhöhe_Fix.CheckedChanged, chkGPS_Mittelung_ZeitlicherAbstand.CheckedChanged, _
                    chkGPS_Mittelung_VRS.CheckedChanged, txtGPS_Mittelung_ZeitlicherAbstand.ValueChanged, _
                    cmbKompasskorrektur.SelectedIndexChanged, cmbGrafik_Schnittstelle.SelectedIndexChanged, _
                    cmbAbsteckungPunktcode.SelectedIndexChanged, chkGPS_Messung_schlechte_Epochen_verwerfen.CheckedChanged

        If sender Is txtPunktMaximalgröße Then
            ' Copying the point size into the text size raises txtTextMaximalgröße.ValueChanged,
            ' which re-enters this handler and only sets Dirty again.
            txtTextMaximalgröße.Value = txtPunktMaximalgröße.Value
        ElseIf sender Is chkPNRFelder_GST_anzeigen Then
            cmbPNRFelder_GST_anzeigen.Enabled = chkPNRFelder_GST_anzeigen.Checked
        ElseIf sender Is chkPunktliste_GST_anzeigen Then
            cmbPunktliste_GST_anzeigen.Enabled = chkPunktliste_GST_anzeigen.Checked
        ElseIf sender Is chkProjekteSichern Then
            ' The backup drive, interval and directory controls are usable only while automatic
            ' backup is on.
            cmbSicherungslaufwerk.Enabled = chkProjekteSichern.Checked
            cmbSicherungsintervall.Enabled = chkProjekteSichern.Checked
            txtSicherungsverzeichnis.Enabled = chkProjekteSichern.Checked
            cmdSicherungsverzeichnis.Enabled = chkProjekteSichern.Checked

        ElseIf sender Is tbFotos_Messung Then
            ' The trackbar value is shown as a percentage label, e.g. 75 becomes "75%".
            lbFotos_Messung.Text = tbFotos_Messung.Value & "%"
        ElseIf sender Is tbFotos_Projekt Then
            lbFotos_Projekt.Text = tbFotos_Projekt.Value & "%"
        ElseIf sender Is chkGPS_Antennenhöhe_Fix Then
            txtGPS_Antennenhöhe_Fix.Enabled = chkGPS_Antennenhöhe_Fix.Checked
        ElseIf sender Is chkGPS_Mittelung_ZeitlicherAbstand Then
            txtGPS_Mittelung_ZeitlicherAbstand.Enabled = chkGPS_Mittelung_ZeitlicherAbstand.Checked
        End If

        Dirty = True

    End Sub

    Private Sub cmdInstallieren_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdInstallieren.Click

        ' The install button passes True; the per-row path through UpdateButton_Click passes
        ' False.
        Update_bzw_Neuinstallation_durchführen(True)

    End Sub

    Private Sub Update_bzw_Neuinstallation_durchführen(ByVal ist_Neuinstallation As Boolean)


    End Sub

    ''' <summary>
    ''' Activates and raises the form first so the dialog appears over it, then returns the dialog
    ''' result unchanged.
    ''' </summary>
    Private Function Messagebox_BringToFront(ByVal text As String, ByVal caption As String, ByVal buttons As MessageBoxButtons, ByVal icon As MessageBoxIcon, Optional ByVal defaultbutton As MessageBoxDefaultButton = MessageBoxDefaultButton.Button1) As DialogResult

        Activate()
        Me.BringToFront()

        Return GsMessageBox.Show(text, caption, buttons, icon, defaultbutton)

    End Function

    Private Sub Update_mobil_einspielen(ByVal Quellverzeichnis As String, ByVal Zielverzeichnis As String, Optional ByVal Überschreiben As Boolean = True, Optional nur_Anzahl_ermitteln As Boolean = False, Optional formProgress As frmProgress = Nothing, Optional ist_Basis_Verzeichnis As Boolean = False)

    End Sub

    Private Sub Thread_Device_Datei_kopieren()

    End Sub

    ''' <summary>
    ''' Blinks the device picture by swapping, on each tick, between image 1 of ImageList1 and no
    ''' image. The timer is stopped during the swap and restarted afterwards.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        Timer2.Enabled = False
        If IsNothing(picDevice.Image) Then
            picDevice.Image = ImageList1.Images(1)
        Else
            picDevice.Image = Nothing
        End If
        Timer2.Enabled = True
    End Sub

    ''' <summary>
    ''' Returns the installation path chosen through an update button, or an empty list when the
    ''' user cancels a warning. The loop stops at the row whose index equals
    ''' _UpdateButton_gewählter_Index, so the list holds at most one path and
    ''' count_Unbekannte_Version is 0 or 1.
    ''' </summary>
    Public Function Update_Gewählte_Verzeichnisse() As List(Of String)

        Dim GewählteVerzeichnisse As New List(Of String)

        Dim count_Aktuelle_Version As Integer = 0
        Dim count_Unbekannte_Version As Integer = 0
        Dim ist_aktuelle_Version As Boolean

        For i As Integer = 0 To lvInstallationen.Items.Count - 1
            If i = _UpdateButton_gewählter_Index Then
                count_Aktuelle_Version += 1
                GewählteVerzeichnisse.Add(_GEOINT_Installationen(i).Pfad)
                ' Prüfen, ob eine EXE als Dummy ersetzt wird
                If Not IsNumeric(_GEOINT_Installationen(i).Version) Then count_Unbekannte_Version += 1
                ' Prüfen, ob die Version aktuell ist.
                If _GEOINT_Installationen(i).Version = InstallierteVersion() Then
                    ist_aktuelle_Version = True
                    Exit For
                Else
                    Exit For
                End If
            End If
        Next

        ' Aktuelle Version wird überschrieben -> Warnung
        If count_Unbekannte_Version > 0 Then
            ' A non-numeric version takes precedence. In that case the already-installed warning
            ' below is not shown, even if the version strings match.
            Dim msg As String = String.Empty

            If count_Unbekannte_Version = 1 Then
                msg = "Bei der ausgewählten Installation konnte die Versionsnummer nicht bestimmt werden."
            Else
                msg = "Bei " + count_Unbekannte_Version.ToString + " ausgewählten Installationen konnte die Versionsnummer nicht bestimmt werden."
            End If
            ' Any answer but OK empties the list, which leaves the caller nothing to update.
            If Messagebox_BringToFront(msg + vbCrLf + vbCrLf + "Möchten Sie diese nun trotzdem updaten?", Programmname, MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) <> MsgBoxResult.Ok Then GewählteVerzeichnisse.Clear()

            ' Versionsprüfung!
        Else
            ' When every version was numeric, a version equal to the installed one asks for
            ' confirmation before transferring it again. Otherwise the list is returned as built.
            If ist_aktuelle_Version Then
                If Messagebox_BringToFront("Die aktuelle Version scheint bereits auf dem Gerät installiert zu sein." + vbCrLf + vbCrLf + "Möchten Sie das Update nun trotzdem erneut übertragen?", Programmname, MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) <> MsgBoxResult.Ok Then GewählteVerzeichnisse.Clear()

            Else
                ' Update ist möglich, Liste ist nicht angepasst worden
            End If
        End If

        Return GewählteVerzeichnisse

    End Function

    ''' <summary>
    ''' Rebuilds the installation list, first removing old rows and disposing the old overlay
    ''' buttons. lvInstallationen_DrawItem creates a button only while there are fewer buttons than
    ''' the drawn row index plus one, so leftover buttons would block new ones.
    ''' </summary>
    Public Sub Update_Init_Installationen(ByVal Installationen As List(Of GEOINT_Installation))

        Try
            Dim item As ListViewItem
            lvInstallationen.Items.Clear()
            For Each btnAlt As Update_Button In _lvInstallationen_Buttons
                btnAlt.Dispose()
            Next
            _lvInstallationen_Buttons.Clear()

            For Each GEOINTVersion As GEOINT_Installation In Installationen
                ' ListViewEintrag
                item = New ListViewItem(GEOINTVersion.Pfad)
                ' Haken setzen, ob Update vorhanden
                If InstallierteVersion() <> String.Empty Then
                    ' A copy whose version is the same as or newer than the installed one is shown
                    ' green and unchecked; an older one is shown pink and checked. For example, a
                    ' copy at 2.2.9 against an installed 2.3.0 turns pink. A copy version that
                    ' Version cannot parse leaves the row unchecked and uncoloured. An unparseable
                    ' installed version throws outside the inner Try, so the outer handler reports
                    ' it and the list stops filling at that row.
                    Dim versionBasisindex As New Version(InstallierteVersion)
                    Try
                        Dim versionKopieindex As New Version(GEOINTVersion.Version)
                        If versionKopieindex.CompareTo(versionBasisindex) >= 0 Then
                            ' Es muß nur neu installiert werden, wenn der letzte Build nicht älter ist als der kopierte Build!
                            item.BackColor = Color.LightGreen
                            item.Checked = False
                        Else
                            item.BackColor = Color.LightPink
                            item.Checked = True
                        End If
                    Catch ex As Exception
                        item.Checked = False
                    End Try

                Else
                    item.Checked = False
                End If
                ' Versionsnummer
                item.SubItems.Add(GEOINTVersion.Version)
                lvInstallationen.Items.Add(item)

            Next
        Catch ex As Exception
            Fehlermeldung(ex, "Fehler bei der Neuermittelung der installierten NorbeTia - Versionen!")
        End Try

    End Sub

    ''' <summary>
    ''' Stores the chosen row index for Update_Gewählte_Verzeichnisse before starting the update
    ''' path with ist_Neuinstallation set to False.
    ''' </summary>
    Public Sub UpdateButton_Click(ByVal ItemIndex As Integer)

        _UpdateButton_gewählter_Index = ItemIndex
        Update_bzw_Neuinstallation_durchführen(False)

    End Sub
    Private Sub lvInstallationen_DrawColumnHeader(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawListViewColumnHeaderEventArgs) Handles lvInstallationen.DrawColumnHeader
        e.DrawDefault = True
    End Sub

    Private Sub lvInstallationen_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawListViewItemEventArgs) Handles lvInstallationen.DrawItem

        ' Creates a row's overlay button while fewer buttons exist than ItemIndex + 1, and its Tag
        ' keeps the item index. The button is sized to column 2 and placed after columns 0 and 1,
        ' using the column widths and row bounds at the moment of drawing.
        If _lvInstallationen_Buttons.Count < e.ItemIndex + 1 Then

            Dim btnNEU As New Update_Button With { _
                .Text = "Update einspielen", _
                .Font = New System.Drawing.Font("Tahoma", 8!, FontStyle.Bold), _
                .BackColor = cmdHandbuch.BackColor, _
                .UseVisualStyleBackColor = True, _
                .Tag = e.ItemIndex, _
                .Size = New System.Drawing.Size(lvInstallationen.Columns(2).Width, e.Bounds.Height), _
                .Location = New System.Drawing.Point(lvInstallationen.Columns(0).Width + lvInstallationen.Columns(1).Width, (e.Bounds.Y)), _
                .Parent = lvInstallationen _
            }
            btnNEU.BringToFront()
            _lvInstallationen_Buttons.Add(btnNEU)

        End If

        ' The row itself is still painted by the system, under the overlay button.
        e.DrawDefault = True

    End Sub

    Private Sub lvInstallationen_DrawSubItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawListViewSubItemEventArgs) Handles lvInstallationen.DrawSubItem

        e.DrawDefault = True

    End Sub

    Private Sub lvInstallationen_ItemSelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles lvInstallationen.ItemSelectionChanged

        ' Clearing every selection stops rows from showing as selected, so the green and pink
        ' backgrounds from Update_Init_Installationen are not covered by the selection highlight.
        lvInstallationen.SelectedItems.Clear()

    End Sub

    ''' <summary>
    ''' Refills the combo box with the installation paths and tries to keep the previous choice.
    ''' </summary>
    Private Sub Einrichtung_Init_Installationen(ByVal Installationen As List(Of GEOINT_Installation))

        Try
            ' LetzteAuswahl merken
            Dim LetzeAuswahl As String = cmbGEOINTInstallation_Einrichtung.SelectedValue
            cmbGEOINTInstallation_Einrichtung.Items.Clear()
            For Each GEOINTVersion As GEOINT_Installation In Installationen
                cmbGEOINTInstallation_Einrichtung.Items.Add(GEOINTVersion.Pfad)
            Next

            ' In VB string comparison Nothing equals String.Empty, so with no previous selection
            ' the first entry is chosen. Otherwise the previous path is looked up by item text,
            ' and if it is no longer listed no index is set here.
            If Installationen.Count > 0 Then
                ' Alten Wert restaurieren
                If LetzeAuswahl = String.Empty Then
                    cmbGEOINTInstallation_Einrichtung.SelectedIndex = 0
                Else
                    For i As Integer = 0 To cmbGEOINTInstallation_Einrichtung.Items.Count - 1
                        If cmbGEOINTInstallation_Einrichtung.Items(i).Text = LetzeAuswahl Then
                            cmbGEOINTInstallation_Einrichtung.SelectedIndex = i
                            Exit For
                        End If
                    Next
                End If
            End If
        Catch ex As Exception
            Fehlermeldung(ex, "Fehler beim Auflisten der vorhandenen NorbeTia - Versionen!")
        End Try
    End Sub

    Private Sub cmbGEOINTInstallation_Einrichtung_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbGEOINTInstallation_Einrichtung.SelectedIndexChanged

    End Sub
End Class
