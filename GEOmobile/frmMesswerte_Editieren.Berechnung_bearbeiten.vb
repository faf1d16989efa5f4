' Opens, re-runs and manages the calculations listed in the measurement editor.
' Berechnung_Bearbeiten picks a form by calculation type and then does one of three things: it
' shows that form as a dialog, shows it inside the point-matrix graphic view, or, in automatic
' mode, computes the result directly. It then rebuilds the table and may trigger a re-evaluation.
' The list and checkbox handlers keep a calculation's active flag in step across the checkbox, the
' row's Tag and templates, and the stored calculation, and they write the output flag to every
' measurement stack. The counting functions estimate how many new points a re-evaluation will
' produce, using step counts and step contents read through the SQL data access.
Partial Public Class frmMesswerte_Editieren
    Inherits MideVo_Controls.Form

    ''' <summary>
    ''' Automatik False and Grafikansicht False show the type's dialog modally. Automatik False and
    ''' Grafikansicht True initialise the dialog, reload myfrmPunktmatrix for the type and show the
    ''' matrix after the Select. Automatik True mostly computes without any dialog.
    ''' </summary>
    Private Sub Berechnung_Bearbeiten(ByVal Berechnung_zum_Bearbeiten As Berechnung, ByVal Automatik As Boolean, Optional ByVal Grafikansicht As Boolean = False)
        Dim index As Integer
        ' The checkbox state is copied into the calculation before dispatch, so it governs output
        ' for every branch below; the Mivimextion branch tests exactly this value.
        Berechnung_zum_Bearbeiten.Info_Ausgeben = chkAusgabe.Checked
        ' It is cleared here, so the check at the end of the method reacts only to a True set by
        ' code reached during this call.
        Springe_zu_Neuauswertung = False
        If Grafikansicht = True Then
            ' The matrix form is disposed and recreated empty (Nothing, 0). A fresh one is made
            ' only if the field is Nothing after the dispose call. Each type branch then fills it
            ' through ReInit with Punkte and its own type.
            Form_Dispose_x86(myfrmPunktmatrix)
            If myfrmPunktmatrix Is Nothing Then myfrmPunktmatrix = New frmPunktmatrix(Nothing, 0)
        End If
        ' A type with no case shows an error and returns before the graphic view, the table
        ' rebuild and the re-evaluation jump.
        Select Case Berechnung_zum_Bearbeiten.Typ
            Case Berechnung.Typdefinitionen.Bogenschnitt
                ' With Automatik True, Bogenschnitt_Berechnung runs directly with no form.
                ' Geraden_Parallelenschnitt, Kreis_Geradenschnitt, Kreisbogenberechnung and
                ' orthogonale_Kleinpunktberechnung follow the same split.
                If Automatik = False Then
                    Form_Dispose_x86(myfrmBogenschnitt)
                    If myfrmBogenschnitt Is Nothing Then
                        myfrmBogenschnitt = New GEO_mobile.frmBogenschnitt
                    End If
                    myfrmBogenschnitt.Initialisiere_Berechnung(Berechnung_zum_Bearbeiten, "")
                    If Grafikansicht = False Then
                        myfrmBogenschnitt.ShowDialog()
                    Else
                        ' In graphic view the dialog is not shown. Only its calculation zoom is
                        ' prepared, and the matrix loaded here opens at the end of the method.
                        myfrmPunktmatrix.ReInit(Punkte, 0, False, False, False, Nothing, 0, Berechnung.Typdefinitionen.Bogenschnitt)
                        myfrmBogenschnitt.Berechnungszoom_initialisieren()
                    End If
                Else : Bogenschnitt_Berechnung(Berechnung_zum_Bearbeiten)
                End If
            Case Berechnung.Typdefinitionen.Flächenberechnung
                ' This type has no direct computation. In automatic mode the form is still
                ' initialised if output is requested. Otherwise Exit Sub leaves at once and skips
                ' all post-processing.
                If Automatik = False OrElse chkAusgabe.Checked = True Then
                    Form_Dispose_x86(myfrmFlächenberechnung)
                    If myfrmFlächenberechnung Is Nothing Then
                        myfrmFlächenberechnung = New GEO_mobile.frmFlächenberechnung()
                    End If
                    Dim bolInfo_Ausgeben As Boolean = Berechnung_zum_Bearbeiten.Info_Ausgeben
                    ' Initialisation runs in both modes, and only manual mode goes on to a dialog
                    ' or the matrix.
                    myfrmFlächenberechnung.Initialisiere_Berechnung(Berechnung_zum_Bearbeiten, Automatik, _Default_LST, _Default_HST, bolInfo_Ausgeben)
                    ' The checkbox is set from the variable after the call, so it shows whatever
                    ' value initialisation left in bolInfo_Ausgeben.
                    chkAusgabe.Checked = bolInfo_Ausgeben
                    If Automatik = False Then
                        If Grafikansicht = False Then
                            myfrmFlächenberechnung.ShowDialog()
                        Else
                            myfrmPunktmatrix.ReInit(Punkte, 0, False, False, False, Nothing, 0, Berechnung.Typdefinitionen.Flächenberechnung)
                            myfrmFlächenberechnung.Berechnungszoom_initialisieren(True)
                        End If
                    End If
                Else : Exit Sub
                End If
            Case Berechnung.Typdefinitionen.Geraden_Parallelenschnitt
                If Automatik = False Then
                    Form_Dispose_x86(myfrmGeradenParallelenSchnitt)
                    If myfrmGeradenParallelenSchnitt Is Nothing Then
                        myfrmGeradenParallelenSchnitt = New GEO_mobile.frmGeraden_Parallelen_Schnitt
                    End If
                    myfrmGeradenParallelenSchnitt.Initialisiere_Berechnung(Berechnung_zum_Bearbeiten, "")
                    If Grafikansicht = False Then
                        myfrmGeradenParallelenSchnitt.ShowDialog()
                    Else
                        myfrmPunktmatrix.ReInit(Punkte, 0, False, False, False, Nothing, 0, Berechnung.Typdefinitionen.Geraden_Parallelenschnitt)
                        myfrmGeradenParallelenSchnitt.Berechnungszoom_initialisieren()
                    End If
                Else : Geraden_Parallelenschnitt_Berechnung(Berechnung_zum_Bearbeiten)
                End If
            Case Berechnung.Typdefinitionen.Kreis_Geradenschnitt
                If Automatik = False Then
                    Form_Dispose_x86(myfrmKreisParallelenschnitt)
                    If myfrmKreisParallelenschnitt Is Nothing Then
                        myfrmKreisParallelenschnitt = New GEO_mobile.frmKreis_Geraden_Schnitt
                    End If
                    myfrmKreisParallelenschnitt.Initialisiere_Berechnung(Berechnung_zum_Bearbeiten, "")
                    If Grafikansicht = False Then
                        myfrmKreisParallelenschnitt.ShowDialog()
                    Else
                        myfrmPunktmatrix.ReInit(Punkte, 0, False, False, False, Nothing, 0, Berechnung.Typdefinitionen.Kreis_Geradenschnitt)
                        myfrmKreisParallelenschnitt.Berechnungszoom_initialisieren()
                    End If
                Else : Kreis_Geradenschnitt_Berechnung(Berechnung_zum_Bearbeiten)
                End If
            Case Berechnung.Typdefinitionen.Kreisbogenberechnung
                If Automatik = False Then
                    Form_Dispose_x86(myfrmBogenberechnung)
                    If myfrmBogenberechnung Is Nothing Then
                        myfrmBogenberechnung = New GEO_mobile.frmBogenberechnung
                    End If
                    ' Unlike the other single-dialog types, which pass an empty string, this form
                    ' gets the default LST, HST and optional LST values.
                    myfrmBogenberechnung.Initialisiere_Berechnung(Berechnung_zum_Bearbeiten, _Default_LST, _Default_HST, _Default_optionale_LSTs)
                    If Grafikansicht = False Then
                        myfrmBogenberechnung.ShowDialog()
                    Else
                        myfrmPunktmatrix.ReInit(Punkte, 0, False, False, False, Nothing, 0, Berechnung.Typdefinitionen.Kreisbogenberechnung)
                        myfrmBogenberechnung.Berechnungszoom_initialisieren()
                    End If
                Else : Bogen_Berechnung(Berechnung_zum_Bearbeiten)
                End If
            Case Berechnung.Typdefinitionen.orthogonale_Kleinpunktberechnung
                If Automatik = False Then
                    Form_Dispose_x86(myfrmOrthogonaleKleinpunkte)
                    If myfrmOrthogonaleKleinpunkte Is Nothing Then
                        myfrmOrthogonaleKleinpunkte = New GEO_mobile.frmOrthogonale_Kleinpunkte
                    End If
                    myfrmOrthogonaleKleinpunkte.Initialisiere_Berechnung(Berechnung_zum_Bearbeiten, "")
                    If Grafikansicht = False Then
                        myfrmOrthogonaleKleinpunkte.ShowDialog()
                    Else
                        myfrmPunktmatrix.ReInit(Punkte, 0, False, False, False, Nothing, 0, Berechnung.Typdefinitionen.orthogonale_Kleinpunktberechnung)
                        myfrmOrthogonaleKleinpunkte.Berechnungszoom_initialisieren()
                    End If
                Else : Orth_KP_Berechnung(Berechnung_zum_Bearbeiten)
                End If
            Case Berechnung.Typdefinitionen.Richtungswinkel_und_Entfernung
                ' Same pattern as Flächenberechnung: automatic mode without output exits the
                ' method entirely.
                If Automatik = False OrElse chkAusgabe.Checked = True Then
                    Form_Dispose_x86(myfrmStreckenberechnung)
                    If myfrmStreckenberechnung Is Nothing Then
                        myfrmStreckenberechnung = New GEO_mobile.frmStreckenberechnung
                    End If
                    Dim bolInfo_Ausgeben As Boolean = Berechnung_zum_Bearbeiten.Info_Ausgeben
                    myfrmStreckenberechnung.Initialisiere_Berechnung(Berechnung_zum_Bearbeiten, Automatik, bolInfo_Ausgeben)
                    chkAusgabe.Checked = bolInfo_Ausgeben
                    If Automatik = False Then
                        If Grafikansicht = False Then
                            myfrmStreckenberechnung.ShowDialog()
                        Else
                            myfrmPunktmatrix.ReInit(Punkte, 0, False, False, False, Nothing, 0, Berechnung.Typdefinitionen.Richtungswinkel_und_Entfernung)
                            myfrmStreckenberechnung.Berechnungszoom_initialisieren()
                        End If
                    End If
                Else : Exit Sub
                End If
            Case Berechnung.Typdefinitionen.Ziele_erfassen
                If Automatik = False Then
                    ' Ziele_erfassen always goes through its form, even in automatic mode. The
                    ' wait cursor and DoEvents appear only in manual mode, so the cursor repaints
                    ' before the initialisation blocks the UI thread.
                    Cursor_Waitcursor()
                    System.Windows.Forms.Application.DoEvents()
                End If
                Form_Dispose_x86(myfrmPolarPunktBerechnung)
                If myfrmPolarPunktBerechnung Is Nothing Then
                    myfrmPolarPunktBerechnung = New GEO_mobile.frmPolarpunktberechnung
                End If
                Dim bolInfo_Ausgeben As Boolean = Berechnung_zum_Bearbeiten.Info_Ausgeben
                myfrmPolarPunktBerechnung.Initialisiere_Berechnung(Berechnung_zum_Bearbeiten, Automatik, _Default_LST, _Default_HST, _Default_optionale_LSTs, bolInfo_Ausgeben)
                chkAusgabe.Checked = bolInfo_Ausgeben
                ' The points counted by initialisation are added on every call, automatic runs
                ' included. The counter is only ever increased here.
                _Anzahl_Punkte_berechnet += myfrmPolarPunktBerechnung.Anzahl_Punkte_berechnet
                If Automatik = False Then
                    ' The cursor is restored before ShowDialog because that call blocks until the
                    ' dialog closes.
                    Cursor_Default()
                    If Grafikansicht = False Then
                        myfrmPolarPunktBerechnung.ShowDialog()
                    Else
                        myfrmPunktmatrix.ReInit(Punkte, 0, False, False, False, Nothing, 0, Berechnung.Typdefinitionen.Ziele_erfassen)
                        myfrmPolarPunktBerechnung.Berechnungszoom_initialisieren(False)
                    End If
                End If
                ' This runs in every mode. In graphic view it runs before the matrix is shown,
                ' because that dialog only opens after the Select.
                myfrmPolarPunktBerechnung.Polarpunkte_zurücksetzen()
            Case Berechnung.Typdefinitionen.Mivimextion
                ' Mivimextion has no graphic branch: with Grafikansicht it only beeps.
                ' Grafikansicht stays True, though, so the empty matrix prepared at the top is
                ' still shown below.
                If Grafikansicht = False Then
                    If Automatik = False Then
                        Form_Dispose_x86(myfrmMivimextion)
                        If myfrmMivimextion Is Nothing Then
                            myfrmMivimextion = New GEO_mobile.frmMivimextion
                        End If
                        ' The second argument is False on this manual path and True on the
                        ' automatic path further down.
                        myfrmMivimextion.Initialisiere_Berechnung(Berechnung_zum_Bearbeiten, False)
                        myfrmMivimextion.ShowDialog()
                    Else
                        ' In automatic mode the dialog appears only when output is requested.
                        ' Helmertmivimextion runs afterwards either way.
                        If Berechnung_zum_Bearbeiten.Info_Ausgeben = True Then
                            Form_Dispose_x86(myfrmMivimextion)
                            If myfrmMivimextion Is Nothing Then
                                myfrmMivimextion = New GEO_mobile.frmMivimextion
                            End If
                            myfrmMivimextion.Initialisiere_Berechnung(Berechnung_zum_Bearbeiten, True)
                            myfrmMivimextion.ShowDialog()
                        End If
                        Helmertmivimextion(Berechnung_zum_Bearbeiten)
                    End If
                Else : Beep()
                End If
            Case Berechnung.Typdefinitionen.GPS_erfassen
                ' GPS_erfassen mirrors Ziele_erfassen: the form is used in both modes, its point
                ' count is added to the counter, and its points are reset at the end.
                If Automatik = False Then
                    Cursor_Waitcursor()
                    System.Windows.Forms.Application.DoEvents()
                End If
                Form_Dispose_x86(myfrmGPSMessung)
                If myfrmGPSMessung Is Nothing Then
                    myfrmGPSMessung = New GEO_mobile.frmGPS_Messung
                End If
                Dim bolInfo_Ausgeben As Boolean = Berechnung_zum_Bearbeiten.Info_Ausgeben
                myfrmGPSMessung.Initialisiere_Berechnung(Berechnung_zum_Bearbeiten, Automatik, bolInfo_Ausgeben)
                chkAusgabe.Checked = bolInfo_Ausgeben
                _Anzahl_Punkte_berechnet += myfrmGPSMessung.Anzahl_Punkte_berechnet
                If Automatik = False Then
                    Cursor_Default()
                    If Grafikansicht = False Then
                        myfrmGPSMessung.ShowDialog()
                    Else
                        myfrmPunktmatrix.ReInit(Punkte, 0, False, False, False, Nothing, 0, Berechnung.Typdefinitionen.GPS_erfassen)
                        myfrmGPSMessung.Berechnungszoom_initialisieren()
                    End If
                End If
                ' Like the polar-point reset, this runs before the matrix dialog opens when in
                ' graphic view.
                myfrmGPSMessung.GPS_Punkte_zurücksetzen()
            Case Else
                ' The numeric Typ value is joined into the message text. Return then skips all
                ' post-processing.
                Messagebox_mit_Standardbuttons_anzeigen("Der Berechnungsdialog konnte nicht initialisiert werden!" & Environment.NewLine & Environment.NewLine & _
                                                              "Unbekannter Berechnungstyp: " & Berechnung_zum_Bearbeiten.Typ, MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
                Return
        End Select
        If Grafikansicht = True Then
            ' The zoom button is checked before the matrix opens, so the view starts at the
            ' calculation zoom that the dialog's Berechnungszoom_initialisieren set up.
            myfrmPunktmatrix.cmdBerechnungszoom.Checked = True
            myfrmPunktmatrix.ShowDialog()
        End If
        If Automatik = False Then
            ' The index is taken before Tabelle_aufbauen so the selection can be restored
            ' afterwards. With no selected row, _zuletzt_selektierte_DataRow is used.
            If advancedList1.SelectedRow IsNot Nothing Then
                index = advancedList1.SelectedRow.Index
            Else : index = _zuletzt_selektierte_DataRow
            End If
            Tabelle_aufbauen(index)
            ' This keeps the index inside the rebuilt rows. For example, with 5 rows an index of 5
            ' leaves nothing selected.
            If advancedList1.DataRows.Count > 0 AndAlso advancedList1.DataRows.Count > index Then
                advancedList1.SelectedRow = advancedList1.DataRows.Item(index)
            End If
        End If
        If Springe_zu_Neuauswertung = True Then
            ' The DetailView is moved to the re-evaluation command and focused so the user sees
            ' it. The click handler is then called directly with Nothing for sender and arguments.
            DetailView1.SelectedItem = cmdNeuAuswerten_DV
            DetailView1.Focus()
            cmdNeuAuswerten_DV.SetFocus()
            Springe_zu_Neuauswertung = False
            cmdNeuAuswerten_DV_Clicked(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Opens the selected calculation in manual, non-graphic mode. The Index &gt;= 0 test rules out
    ''' a row without a valid position.
    ''' </summary>
    Private Sub cmdBearbeiten_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBearbeiten.Click
        If advancedList1.SelectedRow IsNot Nothing AndAlso advancedList1.SelectedRow.Index >= 0 Then
            Dim Berechnung As Berechnung = Nothing
            Try
                ' Any exception from the lookup is swallowed and leaves Berechnung as Nothing, so
                ' the click then does nothing.
                Berechnung = Selektierte_Berechnung()
            Catch ex As Exception
            End Try
            If Berechnung IsNot Nothing Then
                Berechnung_Bearbeiten(Berechnung, False, False)
            End If
        End If
    End Sub

    Private Sub chkAktiv_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAktiv.CheckStateChanged
        If advancedList1.SelectedRow IsNot Nothing Then
            Dim bolAktiv As Boolean = chkAktiv.Checked
            ' Checkbox_per_Code_gesetzt is True while RowSelect loads a row's state. Then nothing
            ' is saved back; only the row's Tag and templates are updated.
            If Checkbox_per_Code_gesetzt = False Then
                Dim Berechnung As Berechnung = Selektierte_Berechnung()
                Berechnung.Aktiv = bolAktiv
                Berechnung.Speichern()
            End If
            advancedList1.SelectedRow.Tag = bolAktiv
            ' Active rows use templates 0 and 1 (normal and selected). Inactive rows use 2 and 3.
            advancedList1.SelectedRow.TemplateIndex = If(bolAktiv, 0, 2)
            advancedList1.SelectedRow.SelectedTemplateIndex = If(bolAktiv, 1, 3)
            advancedList1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' This sets the guard flag around the assignment, so the resulting CheckStateChanged only
    ''' restyles the row and does not save the calculation.
    ''' </summary>
    Private Sub advancedList1_RowSelect(ByVal sender As Object, ByVal e As Renvaren.Controls.AdvancedList.RowEventArgs) Handles advancedList1.RowSelect
        Checkbox_per_Code_gesetzt = True
        ' The row Tag holds the active flag. CBool(Nothing) is False, so a row without a Tag shows
        ' as inactive.
        chkAktiv.Checked = CBool(advancedList1.SelectedRow.Tag)
        Checkbox_per_Code_gesetzt = False
    End Sub

    ''' <summary>
    ''' The flag is written for every stack in cmbMessstapel, not only the current one. The write is
    ''' suppressed while _chkAusgabe_automatisch_gesetzt is True.
    ''' </summary>
    Private Sub chkAusgabe_Changed(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles chkAusgabe.Changed
        If _chkAusgabe_automatisch_gesetzt = False Then
            For i = 0 To cmbMessstapel.Items.Count - 1
                ' Each combo entry's text is treated as a file name and turned into a stack index
                ' before the flag is stored.
                Globale_Objekte.SQL_Datenbankzugriff.setBerechnungen_InfoAusgeben(Meßstapelindex_aus_Dateiname_ermitteln(cmbMessstapel.Items(i).ToString), _
                                                                  chkAusgabe.Checked)
            Next
        End If
    End Sub

    ''' <summary>
    ''' The list rows are zero-based and 1 is added for _Berechnungen, so row 0 reads item 1. The
    ''' function returns Nothing only when the list has no rows.
    ''' </summary>
    Private Function Selektierte_Berechnung() As Berechnung
        If advancedList1.DataRows.Count > 0 Then Return _Berechnungen.Item(advancedList1.SelectedRow.Index + 1)
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns how many new points the active calculations will compute. Neu_zu_berechnende_Punkte
    ''' is always replaced by a new list. Nothing entries in Meßstapel are skipped. Example: active
    ''' Bogenschnitt steps 3 and 2 plus a single-point Mivimextion give 6.
    ''' </summary>
    Private Function Anzahl_zu_berechnende_Neupunkte_bei_Neuauswertung(ByVal Meßstapel As List(Of Berechnung)(), ByRef Neu_zu_berechnende_Punkte As List(Of String)) As Integer
        Dim i As Integer
        Dim Anzahl_Zwischenpunkte As Integer
        Neu_zu_berechnende_Punkte = New List(Of String)
        ' False means keep. It stays False when no stack holds an inactive calculation.
        Dim oBerechnungDeaktivieren As Boolean = False
        For i = 0 To Meßstapel.Length - 1
            If Meßstapel(i) IsNot Nothing Then
                For Each Berechnung As Berechnung In Meßstapel(i)
                    If Berechnung.Aktiv = False Then
                        ' Answer index 1 is "Löschen", so True means the new points of inactive
                        ' calculations are also collected for deletion.
                        oBerechnungDeaktivieren = (Messagebox_mit_Auswahlliste_anzeigen("Deaktivierte Berechnungen vorhanden:" & Environment.NewLine & Environment.NewLine & _
                                                           "Neupunkte aus diesen Berechnungen beibehalten oder löschen?", _
                                                           MessageBoxIcon.None, _
                                                           {"Beibehalten", "Löschen"}, 0) = 1)
                        ' Exit For leaves only the inner loop. The prompt therefore appears once
                        ' for each stack that holds an inactive calculation, and the last answer
                        ' decides.
                        Exit For
                    End If
                Next
            End If
        Next
        ' The second pass counts points and collects point names. It relies on
        ' oBerechnungDeaktivieren being settled by the first pass.
        For i = 0 To Meßstapel.Length - 1
            If Meßstapel(i) IsNot Nothing Then
                For Each Berechnung As Berechnung In Meßstapel(i)
                    'Für alle aktiven Berechnungen die Anzahl noch zu berechnender Punkte ermitteln
                    If Berechnung.Aktiv = True Then
                        Select Case Berechnung.Typ
                            Case Berechnung.Typdefinitionen.Bogenschnitt
                                Anzahl_Zwischenpunkte += Globale_Objekte.SQL_Datenbankzugriff.getBerechnungsschritteAnzahl(Berechnung.ID, Berechnungsschritt.Typdefinitionen_BS.Bogenschnitt)
                            Case Berechnung.Typdefinitionen.Geraden_Parallelenschnitt
                                Anzahl_Zwischenpunkte += Globale_Objekte.SQL_Datenbankzugriff.getBerechnungsschritteAnzahl(Berechnung.ID, Berechnungsschritt.Typdefinitionen_BS.Geraden_Parallelenschnitt)
                            Case Berechnung.Typdefinitionen.GPS_erfassen
                                Anzahl_Zwischenpunkte += Globale_Objekte.SQL_Datenbankzugriff.getBerechnungsschritteAnzahl(Berechnung.ID, Berechnungsschritt.Typdefinitionen_BS.GPS_erfassen)
                            Case Berechnung.Typdefinitionen.Kreis_Geradenschnitt
                                Anzahl_Zwischenpunkte += Globale_Objekte.SQL_Datenbankzugriff.getBerechnungsschritteAnzahl(Berechnung.ID, Berechnungsschritt.Typdefinitionen_BS.Kreis_Geradenschnitt)
                            Case Berechnung.Typdefinitionen.orthogonale_Kleinpunktberechnung
                                Anzahl_Zwischenpunkte += Globale_Objekte.SQL_Datenbankzugriff.getBerechnungsschritteAnzahl(Berechnung.ID, Berechnungsschritt.Typdefinitionen_BS.orthogonale_Kleinpunktberechnung)
                                ' Orthogonal calculations count both their Kleinpunkt steps and
                                ' their Absteckung steps.
                                Anzahl_Zwischenpunkte += Globale_Objekte.SQL_Datenbankzugriff.getBerechnungsschritteAnzahl(Berechnung.ID, Berechnungsschritt.Typdefinitionen_BS.orthogonale_Absteckung)
                            Case Berechnung.Typdefinitionen.Ziele_erfassen
                                Anzahl_Zwischenpunkte += Globale_Objekte.SQL_Datenbankzugriff.getBerechnungsschritteAnzahl(Berechnung.ID, Berechnungsschritt.Typdefinitionen_BS.Ziele_erfassen)
                            Case Berechnung.Typdefinitionen.Kreisbogenberechnung
                                ' Arc and Mivimextion counts come from step contents rather than
                                ' the number of steps. Types with no case here, such as
                                ' Flächenberechnung, add nothing.
                                Anzahl_Zwischenpunkte += Anzahl_zu_berechnende_Neupunkte_Kreisbogenberechnung(Berechnung.ID)
                            Case Berechnung.Typdefinitionen.Mivimextion
                                Anzahl_Zwischenpunkte += Anzahl_zu_berechnende_Neupunkte_Mivimextion(Berechnung.ID)
                        End Select
                    End If

                    ' Names come from active calculations, and from inactive ones when the user
                    ' chose "Löschen". Inactive calculations never add to the count.
                    If Berechnung.Aktiv = True OrElse oBerechnungDeaktivieren = True Then
                        Neu_zu_berechnende_Punkte.AddRange(Neu_zu_berechnende_Punkte_in_Berechnung(Berechnung))
                    End If
                Next
            End If
        Next

        Return Anzahl_Zwischenpunkte
    End Function

    ''' <summary>
    ''' Punktcode_Index 2 sizes the arrays for indices 0 to 2, which is three starting points.
    ''' </summary>
    Private Function Anzahl_zu_berechnende_Neupunkte_Kreisbogenberechnung(ByVal BerechnungID As Integer) As Integer
        Dim Anzahl_Zwischenpunkte As Integer, i, iPI As Integer
        Dim Punkte_Name As String = ""
        Dim Punktcode_Index As Integer = 2
        Dim Punkte_PNR() As String = New String(Punktcode_Index) {}
        Dim Punkte_Punkt() As Punkt = New Punkt(Punktcode_Index) {}
        Dim Punkte_Lage() As Lage = New Lage(Punktcode_Index) {}
        Dim Punkte_Höhe() As Höhe = New Höhe(Punktcode_Index) {}
        Dim i_Bogenpunkte As Integer

        Dim Berechnungsschritte As List(Of Berechnungsschritt) = Globale_Objekte.SQL_Datenbankzugriff.getBerechnungsschritte(BerechnungID)
        For i = 0 To Berechnungsschritte.Count - 1
            If Berechnungsschritte(i).Typ = Berechnungsschritt.Typdefinitionen_BS.Kreisbogenberechnung_Ausgangswerte Then
                ' This fills the three arrays from the step. The Kreisbogenberechnung step below
                ' reads them, so the Ausgangswerte step must come earlier in the list.
                Ausgangspunkte_ermitteln(Punktcode_Index, Berechnungsschritte(i), Punkte_PNR, Punkte_Punkt, Punkte_Lage, Punkte_Höhe, Punkte_Name, False)
                For iPI = 0 To Punktcode_Index
                    If Punkte_Punkt(iPI) Is Nothing OrElse Punkte_Lage(iPI) Is Nothing Then
                        ' If any starting point or its position is missing, the count is fixed at
                        ' 1 and the flag is set before returning.
                        Anzahl_zu_berechnende_Neupunkte_Kreisbogenberechnung_als_1_zählen = True
                        Return 1
                    End If
                Next
            ElseIf Berechnungsschritte(i).Typ = Berechnungsschritt.Typdefinitionen_BS.Kreisbogenberechnung Then
                ' A step whose Punktcode_Index is 2 contributes nothing and leaves the count at 0.
                If CInt(Berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Punktcode_Index)) <> 2 Then
                    i_Bogenpunkte = Berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Anzahl_Bogenpunkte)
                    'ggf. vorhandene Zwischenpunkte neu berechnen
                    Rechnen_Bogenberechnung(Punkte_Punkt, Punkte_Lage, Punkte_Höhe, i_Bogenpunkte)
                    ' The result is read from the field _Bogenberechnung. If it is Nothing, the
                    ' count falls back to 1 with the flag set.
                    If _Bogenberechnung IsNot Nothing Then
                        Anzahl_Zwischenpunkte = _Bogenberechnung.Zwischenpunktanzahl
                        Anzahl_zu_berechnende_Neupunkte_Kreisbogenberechnung_als_1_zählen = False
                    Else
                        Anzahl_Zwischenpunkte = 1
                        Anzahl_zu_berechnende_Neupunkte_Kreisbogenberechnung_als_1_zählen = True
                    End If
                End If
                ' Only the first Kreisbogenberechnung step counts. Without one, the function
                ' returns 0.
                Exit For
            End If
        Next
        Anzahl_zu_berechnende_Neupunkte_Kreisbogenberechnung = Anzahl_Zwischenpunkte
    End Function

    ''' <summary>
    ''' Sums the points of every Mivimextion step whose Punktcode_Index is not 2. Shared because
    ''' it uses no form state.
    ''' </summary>
    Private Shared Function Anzahl_zu_berechnende_Neupunkte_Mivimextion(ByVal BerechnungID As Integer) As Integer
        Dim Anzahl_Neupunkte As Integer, i As Integer
        Dim Bezugspunktliste1 As String, Bezugspunktliste2 As String
        Dim Einzelpunkt_oder_Punktgruppe As Integer
        Dim Klartextliste1 As List(Of String)

        Dim Berechnungsschritte As List(Of Berechnungsschritt) = Globale_Objekte.SQL_Datenbankzugriff.getBerechnungsschritte(BerechnungID)
        For i = 0 To Berechnungsschritte.Count - 1
            If Berechnungsschritte(i).Typ = Berechnungsschritt.Typdefinitionen_BS.Mivimextion AndAlso _
                            CInt(Berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Punktcode_Index)) <> 2 Then
                Bezugspunktliste1 = Berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR1)
                Bezugspunktliste2 = Berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR2)
                Einzelpunkt_oder_Punktgruppe = Berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Einzelpunkt_oder_Punktgruppe)
                Klartextliste1 = New List(Of String)
                ' A single point counts as 1 and reads only PNR2; PNR1 is ignored. For example,
                ' two single-point steps give 2.
                If Einzelpunkt_oder_Punktgruppe = 0 Then 'Einzelpunkt
                    Klartextliste1.Add(Bezugspunktliste2)
                Else
                    ' A point group counts every number that Nummernliste_anhand_Bereich produces
                    ' for the range from PNR1 to PNR2.
                    Klartextliste1 = Funktionen.Nummernliste_anhand_Bereich(Bezugspunktliste1, Bezugspunktliste2, True, Nothing, False)
                End If
                Anzahl_Neupunkte += Klartextliste1.Count
            End If
        Next
        Anzahl_zu_berechnende_Neupunkte_Mivimextion = Anzahl_Neupunkte
    End Function
End Class
