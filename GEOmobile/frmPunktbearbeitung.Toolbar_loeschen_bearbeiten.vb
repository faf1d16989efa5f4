' Implements the delete, edit and filter actions of the point-editing form's toolbar. Each action
' works on whichever DetailView page is current: page 0 for points, page 1 for Lagen, page 2 for
' Höhen. Deletion calls Löschen on the affected objects and then removes them by ID from
' Filter_Punkte (in filter mode), from Globale_Objekte.Punkte and from the form's current list,
' moving the position back one and redrawing through Punkt_anzeigen and the Lage or Höhe display
' methods. A point present both as old and as new point loses only the Lagen and Höhen of one side
' instead of being removed whole. Toolbar_bearbeiten uses Punkt_aktuell_ist_Neupunkt to refuse
' editing of new points, and Toolbar_suchen sets Filter_Modus from the outcome of the filter
' dialog.
Imports NorbeTia.Basis
Imports NorbeTia.Sharp
Partial Public Class frmPunktbearbeitung
    Inherits MideVo_Controls.Form

#Region "Deklarationen"


#End Region

#Region "Methoden"

    ''' <summary>
    ''' Deletes the point, Lage or Höhe shown on the current page after confirmation. Branches that
    ''' must skip the list updates and the redraw jump to the Beenden label at the end of the
    ''' method.
    ''' </summary>
    Private Sub Toolbar_löschen()
        'Punkt löschen
        Dim Ergebnis As MsgBoxResult
        ' Shared by all three pages to hold the list position that becomes current after a
        ' deletion.
        Dim Neuer_Wert As Integer
        ' Counts points deleted in the bulk delete since the last progress step; it is reset to 0
        ' after each step of 25.
        Dim count_fortschritt As Integer
        If DetailView1.Pages(0).IsCurrent = True Then 'Punkte
            ' With no points loaded, the Punkte page does nothing.
            If Punkte.Count <> 0 Then
                Dim Alle_Punkte_löschen As Boolean = False
                ' One plain confirmation is enough when no filter is active or the filter holds
                ' exactly one point. Otherwise the user chooses between the current point and the
                ' whole filter. Button2 of OKCancel is Cancel, so pressing Enter deletes nothing.
                If _Filter_Modus = False OrElse Filter_Punkte.Count = 1 Then
                    Ergebnis = Messagebox_mit_Standardbuttons_anzeigen("Punkt " & Punkt_aktuell.Punktnummer & If(Punkt_aktuell_ist_Neupunkt, " (Neupunkt)", "") & " löschen?", MessageBoxButtons.OKCancel, MessageBoxDefaultButton.Button2)
                Else
' Target of the GoTo below: answering No to the second question comes back to this choice instead
' of cancelling.
Auswahl_anzeigen:
                    ' Index 0 deletes only the current point, 1 asks again before deleting the
                    ' whole filter, and 2 cancels. Any other return leaves Ergebnis at its initial
                    ' zero value, which is not Ok, so nothing is deleted.
                    Select Case Messagebox_mit_Auswahlliste_anzeigen("Punkt " & Punkt_aktuell.Punktnummer & System.Environment.NewLine & System.Environment.NewLine & " ODER " & System.Environment.NewLine & System.Environment.NewLine & "alle Punkte im Filter (" & Filter_Punkte.Count & " Punkte) löschen?", 2, {"Punkt " & Punkt_aktuell.Punktnummer, "alle Punkte im Filter", "Abbrechen"})
                        Case 0
                            Ergebnis = MsgBoxResult.Ok
                        Case 1
                            Ergebnis = Messagebox_mit_Standardbuttons_anzeigen("Wirklich alle Punkte im Filter (" & Filter_Punkte.Count & " Punkte) löschen?", MessageBoxButtons.YesNoCancel, MessageBoxDefaultButton.Button3, MessageBoxIcon.Question)
                            ' Yes becomes Ok and sets the bulk flag, Cancel stays Cancel and ends
                            ' the action, and No loops back to the choice.
                            If Ergebnis <> MsgBoxResult.No Then
                                If Ergebnis = MsgBoxResult.Yes Then
                                    Ergebnis = MsgBoxResult.Ok
                                    Alle_Punkte_löschen = True
                                End If
                            Else
                                GoTo Auswahl_anzeigen
                            End If
                        Case 2
                            Ergebnis = MsgBoxResult.Cancel
                    End Select
                End If


                ' At this point Ergebnis is Ok only for a confirmed deletion, whichever dialog
                ' produced it.
                If Ergebnis = MsgBoxResult.Ok Then
                    _Punkte_wurden_bearbeitet = True
                    If Alle_Punkte_löschen = False Then
                        'punkt löschen

                        Dim Neupunkt_bearbeiten As Boolean = Punkt_als_ALT_und_NEU_Punkt_vorhanden(Punkt_aktuell.Punktnummer)
                        ' Read before Löschen runs. For a point that is both old and new, this
                        ' flag decides which side is removed from the lists below, for Höhen as
                        ' well as Lagen.
                        Dim Lage_ist_ALTLage As Boolean = Punkt_aktuell.Lagen(0).ist_Alt_Lage
                        ' A point that is not both old and new is deleted whole. Otherwise only
                        ' the Lagen and Höhen of Punkt_aktuell are deleted, and the other side's
                        ' entries stay.
                        If Neupunkt_bearbeiten = False Then
                            Punkt_aktuell.Löschen()
                        Else
                            For z = 0 To Punkt_aktuell.Lagen.Count - 1
                                Punkt_aktuell.Lagen(z).Löschen()
                            Next
                            For z = 0 To Punkt_aktuell.Höhen.Count - 1
                                Punkt_aktuell.Höhen(z).Löschen()
                            Next
                        End If
                        ' With an active but empty filter the method jumps to the end, so neither
                        ' the global list nor the displayed list is updated.
                        If _Filter_Modus = True Then
                            If Filter_Punkte.Count = 0 Then
                                GoTo Beenden
                            Else
                                'prüfen welcher punkt im fiter genau gelöscht wurde

                                If Punkt_aktuell.ID > 0 Then
                                    ' Matching is by ID and only for IDs above 0. Each removal is
                                    ' followed by Exit For because a VB For evaluates its upper
                                    ' bound once, so continuing after RemoveAt would index past
                                    ' the shortened list.
                                    For z = 0 To Filter_Punkte.Count - 1
                                        If Filter_Punkte(z).ID = Punkt_aktuell.ID Then
                                            If Neupunkt_bearbeiten = False Then
                                                Filter_Punkte.RemoveAt(z)
                                                Exit For
                                            Else


                                                If Filter_Punkte(z).Lagen.Count > 0 Then

                                                    ' Runs backwards so RemoveAt does not shift entries
                                                    ' not yet visited. Example: Lagen 0 old, 1 new and 2
                                                    ' old, with an old current Lage, removes index 2 and
                                                    ' then index 0, leaving only the new Lage.
                                                    For a_lagen = Filter_Punkte(z).Lagen.Count - 1 To 0 Step -1
                                                        If Lage_ist_ALTLage = True Then
                                                            If Filter_Punkte(z).Lagen(a_lagen).ist_Alt_Lage = True Then
                                                                Filter_Punkte(z).Lagen.RemoveAt(a_lagen)
                                                            End If
                                                        Else
                                                            If Filter_Punkte(z).Lagen(a_lagen).ist_Alt_Lage = False Then
                                                                Filter_Punkte(z).Lagen.RemoveAt(a_lagen)
                                                            End If
                                                        End If
                                                    Next
                                                End If


                                                If Filter_Punkte(z).Höhen.Count > 0 Then

                                                    ' Höhen are compared with the Lage flag: a Höhe is
                                                    ' removed when its ist_Alt_Höhe equals
                                                    ' Lage_ist_ALTLage.
                                                    For a_höhen = Filter_Punkte(z).Höhen.Count - 1 To 0 Step -1
                                                        If Lage_ist_ALTLage = True Then
                                                            If Filter_Punkte(z).Höhen(a_höhen).ist_Alt_Höhe = True Then
                                                                Filter_Punkte(z).Höhen.RemoveAt(a_höhen)
                                                            End If
                                                        Else
                                                            If Filter_Punkte(z).Höhen(a_höhen).ist_Alt_Höhe = False Then
                                                                Filter_Punkte(z).Höhen.RemoveAt(a_höhen)
                                                            End If
                                                        End If
                                                    Next
                                                End If

                                                Exit For
                                            End If
                                        End If
                                    Next
                                End If
                            End If
                        End If
                        ' The global list is updated by the same ID rules as the filter list. The
                        ' removal from Punkte and the redraw happen only inside this block, so
                        ' with an empty global list the displayed list keeps the point.
                        If (Globale_Objekte.Punkte.Count <> 0) Then

                            If Punkt_aktuell.ID > 0 Then
                                For z = 0 To Globale_Objekte.Punkte.Count - 1
                                    If Globale_Objekte.Punkte(z).ID = Punkt_aktuell.ID Then
                                        If Neupunkt_bearbeiten = False Then
                                            Globale_Objekte.Punkte.RemoveAt(z)
                                            Exit For
                                        Else
                                            If Globale_Objekte.Punkte(z).Lagen.Count > 0 Then

                                                For a_lagen = Globale_Objekte.Punkte(z).Lagen.Count - 1 To 0 Step -1
                                                    If Lage_ist_ALTLage = True Then
                                                        If Globale_Objekte.Punkte(z).Lagen(a_lagen).ist_Alt_Lage = True Then
                                                            Globale_Objekte.Punkte(z).Lagen.RemoveAt(a_lagen)
                                                        End If
                                                    Else
                                                        If Globale_Objekte.Punkte(z).Lagen(a_lagen).ist_Alt_Lage = False Then
                                                            Globale_Objekte.Punkte(z).Lagen.RemoveAt(a_lagen)
                                                        End If
                                                    End If
                                                Next
                                            End If


                                            If Globale_Objekte.Punkte(z).Höhen.Count > 0 Then

                                                For a_höhen = Globale_Objekte.Punkte(z).Höhen.Count - 1 To 0 Step -1
                                                    If Lage_ist_ALTLage = True Then
                                                        If Globale_Objekte.Punkte(z).Höhen(a_höhen).ist_Alt_Höhe = True Then
                                                            Globale_Objekte.Punkte(z).Höhen.RemoveAt(a_höhen)
                                                        End If
                                                    Else
                                                        If Globale_Objekte.Punkte(z).Höhen(a_höhen).ist_Alt_Höhe = False Then
                                                            Globale_Objekte.Punkte(z).Höhen.RemoveAt(a_höhen)
                                                        End If
                                                    End If
                                                Next
                                            End If

                                            Exit For


                                        End If
                                    End If
                                Next
                            End If


                            ' Drops the shown entry and moves back one, stopping at 0. Example:
                            ' deleting at position 3 shows position 2; deleting at 0 stays at 0,
                            ' which now holds the former second point.
                            Punkte.RemoveAt(Position_Punkt)
                            If Position_Punkt >= 1 Then
                                Neuer_Wert = Position_Punkt - 1
                            Else
                                Neuer_Wert = 0
                            End If
                            Position_Punkt = Neuer_Wert
                            Call Punkt_anzeigen(False)
                        End If
                    Else
                        '*** Alle Punkte im Filter Löschen
                        Dim _bitte_warten As Boolean
                        Dim bitte_warten As ctrlBitteWarten = Nothing

                        ' The progress control appears only for 100 or more filtered points; below
                        ' that, the wait cursor alone shows the work.
                        If Filter_Punkte.Count >= 100 Then
                            bitte_warten = New ctrlBitteWarten
                            bitte_warten.Starten(Me, Filter_Punkte.Count, , "lösche " & Filter_Punkte.Count & " Punkte")
                            _bitte_warten = True
                        End If
                        Cursor_Waitcursor()
                        ' The form is disabled while the loop runs, so input handled during
                        ' DoEvents does not reach its controls.
                        Me.Enabled = False
                        System.Windows.Forms.Application.DoEvents()
                        Dim Zähler As Integer
                        ' Walks Punkte, not Filter_Punkte, and looks up each entry by ID in the
                        ' global list. Zähler counts only matches, so a point with no global entry
                        ' is neither deleted nor counted.
                        For z = 0 To Punkte.Count - 1
                            For zz = 0 To Globale_Objekte.Punkte.Count - 1
                                If Globale_Objekte.Punkte(zz).ID = Punkte(z).ID Then
                                    ' A global point with both old and new Lagen keeps the other
                                    ' side. Only Lagen and Höhen whose alt flag equals that of
                                    ' Punkte(z)'s first Lage are deleted and removed; any other
                                    ' matched point is deleted and removed whole.
                                    Dim hat_ALT_lage As Boolean = False
                                    Dim hat_NEU_lage As Boolean = False
                                    For a_lagen = 0 To Globale_Objekte.Punkte(zz).Lagen.Count - 1
                                        If Globale_Objekte.Punkte(zz).Lagen(a_lagen).ist_Alt_Lage = True Then
                                            hat_ALT_lage = True
                                        Else
                                            hat_NEU_lage = True
                                        End If
                                    Next
                                    ' hat_NEU_lage <> False is the same as hat_NEU_lage being
                                    ' True.
                                    If hat_ALT_lage = True AndAlso hat_NEU_lage <> False Then
                                        Dim ist_Lage_ALTLage As Boolean = Punkte(z).Lagen(0).ist_Alt_Lage

                                        If Globale_Objekte.Punkte(zz).Lagen.Count > 0 Then
                                            For a_lagen = Globale_Objekte.Punkte(zz).Lagen.Count - 1 To 0 Step -1
                                                If ist_Lage_ALTLage = True Then
                                                    If Globale_Objekte.Punkte(zz).Lagen(a_lagen).ist_Alt_Lage = True Then
                                                        ' Löschen runs before RemoveAt, while the index
                                                        ' still refers to this object; after RemoveAt it
                                                        ' would refer to the next entry.
                                                        Globale_Objekte.Punkte(zz).Lagen(a_lagen).Löschen()

                                                        Globale_Objekte.Punkte(zz).Lagen.RemoveAt(a_lagen)
                                                    End If
                                                Else

                                                    If Globale_Objekte.Punkte(zz).Lagen(a_lagen).ist_Alt_Lage = False Then
                                                        Globale_Objekte.Punkte(zz).Lagen(a_lagen).Löschen()

                                                        Globale_Objekte.Punkte(zz).Lagen.RemoveAt(a_lagen)
                                                    End If
                                                End If
                                            Next
                                        End If

                                        If Globale_Objekte.Punkte(zz).Höhen.Count > 0 Then
                                            For a_höhen = Globale_Objekte.Punkte(zz).Höhen.Count - 1 To 0 Step -1
                                                If ist_Lage_ALTLage = True Then
                                                    If Globale_Objekte.Punkte(zz).Höhen(a_höhen).ist_Alt_Höhe = True Then
                                                        Globale_Objekte.Punkte(zz).Höhen(a_höhen).Löschen()

                                                        Globale_Objekte.Punkte(zz).Höhen.RemoveAt(a_höhen)
                                                    End If
                                                Else

                                                    If Globale_Objekte.Punkte(zz).Höhen(a_höhen).ist_Alt_Höhe = False Then
                                                        Globale_Objekte.Punkte(zz).Höhen(a_höhen).Löschen()

                                                        Globale_Objekte.Punkte(zz).Höhen.RemoveAt(a_höhen)
                                                    End If
                                                End If
                                            Next
                                        End If

                                    Else
                                        ' The Exit For below also keeps zz valid after this
                                        ' RemoveAt, since the inner loop's bound was fixed when it
                                        ' started.
                                        Globale_Objekte.Punkte(zz).Löschen()
                                        Globale_Objekte.Punkte.RemoveAt(zz)
                                    End If


                                    Zähler += 1
                                    ' Steps the bar in batches of 25, with one DoEvents per batch.
                                    ' Example: with 240 points the bar steps at 25, 50 and so on
                                    ' up to 225; the last 15 are never stepped before the control
                                    ' is hidden.
                                    If _bitte_warten = True Then

                                        count_fortschritt += 1
                                        If count_fortschritt >= 25 Then
                                            bitte_warten.PerformStep(count_fortschritt)
                                            count_fortschritt = 0
                                            System.Windows.Forms.Application.DoEvents()
                                        End If
                                    End If
                                    Exit For
                                End If
                            Next
                        Next

                        ' _bitte_warten is set only together with the control, so Hide and Dispose
                        ' run only when one was created.
                        If _bitte_warten = True Then
                            bitte_warten.Hide()
                            bitte_warten.Dispose()
                        End If
                        ' Reports the number of matched points, then clears the last filter and
                        ' switches filter mode off before the form is enabled again.
                        Messagebox_mit_Standardbuttons_anzeigen(Zähler & " Punkte gelöscht.", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1)
                        Letzter_Ausgeführter_Filter = Nothing
                        ' Sets the Filter_Modus property, not the _Filter_Modus field read
                        ' elsewhere in this method.
                        Filter_Modus = False
                        Cursor_Default()
                        Me.Enabled = True
                        System.Windows.Forms.Application.DoEvents()
                        GoTo Beenden
                    End If
                End If
            End If

        ElseIf DetailView1.Pages(1).IsCurrent = True Then 'Lagen
            ' A point must keep at least one Lage, so deleting the last one is refused;
            ' Punkt_aktuell_ist_Neupunkt also reads Lagen(0).
            If _Lagen_aktueller_Punkt.Count <= 1 Then
                Messagebox_mit_Standardbuttons_anzeigen("Mindestens eine Lage zum Punkt benötigt!", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Information)
                Exit Sub
            End If

            Ergebnis = Messagebox_mit_Standardbuttons_anzeigen("Lage löschen?", MessageBoxButtons.OKCancel, MessageBoxDefaultButton.Button2)
            If Ergebnis = MsgBoxResult.Ok Then
                _Punkte_wurden_bearbeitet = True
                ' The deleted ID is collected in a list and matched with Contains in both the
                ' filter and the global point entries. The loops run backwards for the same
                ' RemoveAt reason as for points.
                Dim Lage_gelöscht As New List(Of Integer)
                Lage_aktuell.Löschen()
                Lage_gelöscht.Add(Lage_aktuell.ID)
                Dim Punkt_ID As Integer = Punkt_aktuell.ID
                ' As for points, an active filter with no entries ends the method before any list
                ' is updated.
                If _Filter_Modus = True Then
                    If Filter_Punkte.Count = 0 Then
                        GoTo Beenden
                    Else
                        If Punkt_ID > 0 Then
                            For z = 0 To Filter_Punkte.Count - 1
                                If Filter_Punkte(z).ID = Punkt_ID Then
                                    If Filter_Punkte(z).Lagen.Count > 0 Then
                                        For zz = Filter_Punkte(z).Lagen.Count - 1 To 0 Step -1
                                            If Lage_gelöscht.Contains(Filter_Punkte(z).Lagen(zz).ID) Then
                                                Filter_Punkte(z).Lagen.RemoveAt(zz)
                                            End If
                                        Next
                                    End If
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                End If
                If (Globale_Objekte.Punkte.Count <> 0) Then
                    If Punkt_ID > 0 Then
                        For z = 0 To Globale_Objekte.Punkte.Count - 1
                            If Globale_Objekte.Punkte(z).ID = Punkt_ID Then
                                If Globale_Objekte.Punkte(z).Lagen.Count > 0 Then
                                    For zz = Globale_Objekte.Punkte(z).Lagen.Count - 1 To 0 Step -1
                                        If Lage_gelöscht.Contains(Globale_Objekte.Punkte(z).Lagen(zz).ID) Then
                                            Globale_Objekte.Punkte(z).Lagen.RemoveAt(zz)
                                        End If
                                    Next
                                End If
                                Exit For
                            End If
                        Next
                    End If

                    ' _Lagen_aktueller_Punkt loses the entry only when the global list is not
                    ' empty. The position moves back one, stopping at 0, and both the point and
                    ' Lage views are redrawn.
                    _Lagen_aktueller_Punkt.RemoveAt(Position_Lagen)
                    If Position_Lagen >= 1 Then
                        Neuer_Wert = Position_Lagen - 1
                    Else
                        Neuer_Wert = 0
                    End If
                    Position_Lagen = Neuer_Wert
                    Call Punkt_anzeigen(False)
                    Call Lage_anzeigen(False)
                End If
            End If

        ElseIf DetailView1.Pages(2).IsCurrent = True Then 'Höhen
            ' Unlike Lagen, Höhen may drop to zero; with none present the method just returns,
            ' showing no message.
            If _Höhen_aktueller_Punkt.Count = 0 Then Exit Sub
            Ergebnis = Messagebox_mit_Standardbuttons_anzeigen("Höhe löschen?", MessageBoxButtons.OKCancel, MessageBoxDefaultButton.Button2)
            If Ergebnis = MsgBoxResult.Ok Then
                _Punkte_wurden_bearbeitet = True
                ' Same pattern as for Lagen: delete, collect the ID, then remove it from the
                ' filter entry and the global entry of the same point.
                Dim Höhe_gelöscht As New List(Of Integer)
                Höhe_aktuell.Löschen()
                Höhe_gelöscht.Add(Höhe_aktuell.ID)
                Dim Punkt_ID As Integer = Punkt_aktuell.ID
                If _Filter_Modus = True Then


                    If Filter_Punkte.Count = 0 Then
                        GoTo Beenden
                    Else
                        If Punkt_ID > 0 Then
                            For z = 0 To Filter_Punkte.Count - 1
                                If Filter_Punkte(z).ID = Punkt_ID Then
                                    If Filter_Punkte(z).Höhen.Count > 0 Then
                                        For zz = Filter_Punkte(z).Höhen.Count - 1 To 0 Step -1
                                            If Höhe_gelöscht.Contains(Filter_Punkte(z).Höhen(zz).ID) Then
                                                Filter_Punkte(z).Höhen.RemoveAt(zz)
                                            End If
                                        Next
                                    End If
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                End If
                If (Globale_Objekte.Punkte.Count <> 0) Then
                    If Punkt_ID > 0 Then
                        For z = 0 To Globale_Objekte.Punkte.Count - 1
                            If Globale_Objekte.Punkte(z).ID = Punkt_ID Then
                                If Globale_Objekte.Punkte(z).Höhen.Count > 0 Then
                                    For zz = Globale_Objekte.Punkte(z).Höhen.Count - 1 To 0 Step -1
                                        If Höhe_gelöscht.Contains(Globale_Objekte.Punkte(z).Höhen(zz).ID) Then
                                            Globale_Objekte.Punkte(z).Höhen.RemoveAt(zz)
                                        End If
                                    Next
                                End If
                                Exit For
                            End If
                        Next
                    End If
                    ' Removal from the current point's Höhen list, the step back and the redraw
                    ' happen only when the global list is not empty.
                    _Höhen_aktueller_Punkt.RemoveAt(Position_Höhen)
                    If Position_Höhen >= 1 Then
                        Neuer_Wert = Position_Höhen - 1
                    Else
                        Neuer_Wert = 0
                    End If
                    Position_Höhen = Neuer_Wert
                    Call Punkt_anzeigen(False)
                    Call Höhe_anzeigen(False)

                End If
            End If
        End If
' Common exit point for every GoTo Beenden above.
Beenden:
    End Sub

    ''' <summary>
    ''' True when the current point counts as a new point, meaning its first Lage is not an old
    ''' Lage. False in single-point mode or with no current point. Reading Lagen(0) requires the
    ''' point to have at least one Lage.
    ''' </summary>
    Private Function Punkt_aktuell_ist_Neupunkt() As Boolean
        If _Einzelpunktmodus = True Then Return False
        If Punkt_aktuell IsNot Nothing Then
            Return Not Punkt_aktuell.Lagen(0).ist_Alt_Lage
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Puts the current page into edit mode after checks. A point must exist, and new points are
    ''' refused with a hint to correct them in the calculation. On the Höhen page a current Höhe is
    ''' also required unless single-point mode is on.
    ''' </summary>
    Private Sub Toolbar_bearbeiten()
        'Punkt bearbeiten
        If DetailView1.Pages(0).IsCurrent = True Then 'Punkte
            If Punkte.Count = 0 Then
                Messagebox_mit_Standardbuttons_anzeigen("Kein Punkt zur Bearbeitung vorhanden!", MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
                Exit Sub
            Else
                If Punkt_aktuell_ist_Neupunkt() Then
                    Messagebox_mit_Standardbuttons_anzeigen("Neupunkte können nicht bearbeitet werden!" & Environment.NewLine & Environment.NewLine & "Bitte nehmen Sie Korrekturen direkt in der entsprechenden Berechnung im Meßstapel vor.", MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
                    Exit Sub
                Else
                    Bearbeiten_Buttons_Anzeigen(True)
                    ' A key combo box that already has a non-empty selection is locked, so only
                    ' one without a selection stays editable.
                    If Not cmbLST.SelectedItem = "" Then cmbLST.Enabled = False
                    If Not cmbHST.SelectedItem = "" Then cmbHST.Enabled = False
                    txtPNR.SetFocus()
                End If
            End If
        ElseIf DetailView1.Pages(1).IsCurrent = True Then 'Lagen
            If Punkte.Count = 0 Then
                Messagebox_mit_Standardbuttons_anzeigen("Bitte erst einen zugehörigen Punkt anlegen!", MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
                Exit Sub
            Else
                If Punkt_aktuell_ist_Neupunkt() Then
                    Messagebox_mit_Standardbuttons_anzeigen("Neupunkte können nicht bearbeitet werden!" & Environment.NewLine & Environment.NewLine & "Bitte nehmen Sie Korrekturen direkt in der entsprechenden Berechnung im Meßstapel vor.", MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
                    Exit Sub
                Else
                    Bearbeiten_Buttons_Anzeigen(True)
                    ' Focus goes to the first field still to fill: the accuracy box when the LST
                    ' is already set, otherwise the LST box itself.
                    If Not cmbLagen_LST.SelectedItem = "" Then
                        cmbLagen_LST.Enabled = False
                        txtLagenALKIS_Genauigkeit.SetFocus()

                    Else
                        cmbLagen_LST.SetFocus()
                    End If

                End If

            End If
        ElseIf DetailView1.Pages(2).IsCurrent = True Then 'Höhen
            If Punkte.Count = 0 Then
                Messagebox_mit_Standardbuttons_anzeigen("Bitte erst einen zugehörigen Punkt anlegen!", MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
                Exit Sub
            ElseIf Punkt_aktuell_ist_Neupunkt() Then
                Messagebox_mit_Standardbuttons_anzeigen("Neupunkte können nicht bearbeitet werden!" & Environment.NewLine & Environment.NewLine & "Bitte nehmen Sie Korrekturen direkt in der entsprechenden Berechnung im Meßstapel vor.", MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
                Exit Sub
            Else
                ' Outside single-point mode, with no current Höhe there is nothing to edit, and a
                ' beep is the only feedback.
                If Höhe_aktuell Is Nothing AndAlso _Einzelpunktmodus = False Then
                    Beep()
                    Exit Sub
                End If
                Bearbeiten_Buttons_Anzeigen(True)
                ' Same focus rule as on the Lagen page: the Z box when the HST is set, otherwise
                ' the HST box.
                If Not cmbHöhen_HST.SelectedItem = "" Then
                    cmbHöhen_HST.Enabled = False
                    txtHöhen_Z.SetFocus()
                Else
                    cmbHöhen_HST.SetFocus()
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Shows the filter dialog modally and, after OK, sets Filter_Modus from
    ''' Letzter_Ausgeführter_Filter. A non-empty filter turns the mode on; an empty or missing
    ''' filter turns it off. Cancel leaves the mode as it was, and myfrmPunktmatrix is disposed both
    ''' before and after the dialog.
    ''' </summary>
    Private Sub Toolbar_suchen()
        'Filtern


        Call Form_Dispose_x86(myfrmPunktmatrix)

        ' The dialog is created on first use, and the same instance is shown on later calls.
        If myfrmFilter Is Nothing Then myfrmFilter = New frmFilter
        Dim Ergebnis As DialogResult = myfrmFilter.ShowDialog
        If Ergebnis = System.Windows.Forms.DialogResult.OK Then

            ' Filter_Modus is set to False only when it is True, so the property is not written
            ' when its value would not change.
            If Letzter_Ausgeführter_Filter IsNot Nothing Then
                If Letzter_Ausgeführter_Filter.istFilterLeer Then
                    If Filter_Modus = True Then Filter_Modus = False
                Else
                    Filter_Modus = True
                End If
            Else
                If Filter_Modus = True Then Filter_Modus = False
            End If

        End If

        Call Form_Dispose_x86(myfrmPunktmatrix)
    End Sub
#End Region

End Class
