Imports Renvaren.Controls.DetailView
Imports Renvaren.Controls.SmartGrid

Partial Public Class frmMivimextion
    Inherits MideVo_Controls.Form

#Region "Paßpunkte"

    ''' <summary>
    ''' Control point pairs in the grid whose source and target point are both known; with
    ''' nur_aktive only the pairs marked active (column 3 "True").
    ''' </summary>
    Friend Function Anzahl_Passpunkte(ByVal nur_aktive As Boolean) As Integer
        Dim Anzahl As Integer = 0
        For i As Integer = 0 To Math.Min(Grid_Paßpunkte.Rows.Count, Math.Min(_Punkte_Ursprung.Count, _Punkte_Ziel.Count)) - 1
            If _Punkte_Ursprung(i) Is Nothing OrElse _Punkte_Ziel(i) Is Nothing Then Continue For
            If nur_aktive AndAlso CStr(Grid_Paßpunkte.Rows(i)(3)) <> "True" Then Continue For
            Anzahl += 1
        Next
        Return Anzahl
    End Function

    ''' <summary>Appends an empty, active row for the next pair and puts the cursor into it.</summary>
    Private Sub Neue_Paßpunkteingabe_hinzufügen()
        Dim Zeile As New Row
        Zeile.StringData = New String() {(Grid_Paßpunkte.Rows.Count + 1).ToString, "", "", "True"}
        Zeile.Height = Grid_Paßpunkte.EditingTextBox.Height
        Grid_Paßpunkte.Rows.Add(Zeile)
        _Punkte_Ursprung.Add(Nothing)
        _Punkte_Ziel.Add(Nothing)
        _ist_Altpunkt_Ursprung.Add(False)
        _ist_Altpunkt_Ziel.Add(False)
        Grid_Paßpunkte.ActivateCell(Grid_Paßpunkte.Rows.Count - 1, 1)
    End Sub

    ''' <summary>
    ''' Takes the point numbers of the active row: the source point must have a position in the
    ''' source system, the target point one in the project's system; an unknown number beeps and
    ''' leaves the pair incomplete.
    ''' </summary>
    Private Sub Grid_Paßpunkte_SelectionChanging(sender As Object, e As EventArgs)
        Dim Zeile As Integer = Grid_Paßpunkte.ActiveRowIndex
        If Zeile < 0 OrElse Zeile >= Grid_Paßpunkte.Rows.Count OrElse Zeile >= _Punkte_Ursprung.Count Then Exit Sub
        Dim PNR_Ursprung As String = CStr(Grid_Paßpunkte.Rows(Zeile)(1)).Trim
        Dim PNR_Ziel As String = CStr(Grid_Paßpunkte.Rows(Zeile)(2)).Trim
        _Punkte_Ursprung(Zeile) = Paßpunkt_suchen(PNR_Ursprung, cmbLST_alt.Text)
        _Punkte_Ziel(Zeile) = Paßpunkt_suchen(PNR_Ziel, Parameter.LST)
        If (PNR_Ursprung <> "" AndAlso _Punkte_Ursprung(Zeile) Is Nothing) OrElse (PNR_Ziel <> "" AndAlso _Punkte_Ziel(Zeile) Is Nothing) Then Beep()
        _Seite1_dirty = True
        Controls_sichtbarkeit_steuern(DetailView1.CurrentPageIndex)
    End Sub

    ''' <summary>The point with this number if it has a position in the given system, else Nothing.</summary>
    Private Shared Function Paßpunkt_suchen(ByVal PNR As String, ByVal LST As String) As Punkt
        If PNR = "" OrElse PNR = "0" Then Return Nothing
        Dim Punkt As Punkt = Ermittle_Punkt_zu_PNR(PNR, -1)
        If Punkt Is Nothing Then Return Nothing
        Dim Lage As Lage = Nothing, Höhe As Höhe = Nothing
        Punkt_Standard_Lage_und_Höhe_ermitteln_nur_aktuell(Punkt, Lage, Höhe, LST, Parameter.HST, False, True, False)
        Return If(Lage Is Nothing, Nothing, Punkt)
    End Function

#End Region

#Region "Berechnung"

    ''' <summary>
    ''' Computes the Helmert transformation from the active control point pairs (at least two): the
    ''' scale is free unless 1,00000 is chosen, residuals are distributed as chosen. The result page
    ''' lists each pair's residual (ΔS), its part of the redundancy (r) and height difference (ΔZ).
    ''' </summary>
    Private Sub Berechnen()
        _Paßpunkte = New Polarpunktberechnung_MideVo.TrafoVar
        _Paßpunkte.Mass = If(Maßstab <> 1, Maßstab, 0)
        _Paßpunkte.RestVert = Restklaffen_verteilen
        _Paßpunkte.LST_Quellsystem = cmbLST_alt.Text
        _Paßpunkte.LST_Zielsystem = Parameter.LST
        For i As Integer = 0 To Math.Min(Grid_Paßpunkte.Rows.Count, Math.Min(_Punkte_Ursprung.Count, _Punkte_Ziel.Count)) - 1
            If _Punkte_Ursprung(i) Is Nothing OrElse _Punkte_Ziel(i) Is Nothing OrElse i > Polarpunktberechnung_MideVo.PPMax Then Continue For
            Dim ALT_Ursprung As Boolean = i < _ist_Altpunkt_Ursprung.Count AndAlso _ist_Altpunkt_Ursprung(i)
            Dim ALT_Ziel As Boolean = i < _ist_Altpunkt_Ziel.Count AndAlso _ist_Altpunkt_Ziel(i)
            _Paßpunkte.ASys(i) = Polarpunktberechnung_MideVo.Punkt_zu_PktVar(_Punkte_Ursprung(i), cmbLST_alt.Text, Parameter.HST, False, ALT_Ursprung)
            _Paßpunkte.NSys(i) = Polarpunktberechnung_MideVo.Punkt_zu_PktVar(_Punkte_Ziel(i), Parameter.LST, Parameter.HST, False, ALT_Ziel)
            _Paßpunkte.PPAktiv(i) = (CStr(Grid_Paßpunkte.Rows(i)(3)) = "True")
            If _Paßpunkte.PPAktiv(i) Then _Paßpunkte.AnzPP += 1
        Next

        Grid_Ergebnisse.Rows.Clear()
        Dim dhvmax As Double = 0
        If _Paßpunkte.AnzPP >= 2 Then
            Try
                _Berechnung.TrafoRech(_Paßpunkte, dhvmax)
                For i As Integer = 0 To Polarpunktberechnung_MideVo.PPMax
                    If Not _Paßpunkte.PPAktiv(i) Then Continue For
                    Dim Zeile As New Row
                    Zeile.StringData = New String() {_Punkte_Ursprung(i).Punktnummer,
                                                     _Paßpunkte.RestM1(i).ToString("0.000"),
                                                     Math.Sqrt(_Paßpunkte.RestX(i) ^ 2 + _Paßpunkte.RestY(i) ^ 2).ToString("0.000"),
                                                     _Paßpunkte.Teilred(i).ToString("0.00"),
                                                     _Paßpunkte.HoehenverPkt(i).ToString("0.000")}
                    Zeile.Height = Grid_Paßpunkte.EditingTextBox.Height
                    Grid_Ergebnisse.Rows.Add(Zeile)
                Next
                itmVerdrehung.Value = NorbeTia.Basis.Funktionen.Bogenmaß_zu_Gradmaß(_Paßpunkte.Verdr).ToString("0.0000")
                ' The fitted scale is offered beside the fixed one.
                Dim Auswahl As Integer = cmbMaßstab.SelectedIndex
                cmbMaßstab.StringData = New String() {(1.0).ToString("0.00000"), _Paßpunkte.Mass_berechnet.ToString("0.00000")}
                cmbMaßstab.SelectedIndex = Math.Max(0, Math.Min(1, Auswahl))
            Catch ex As Exception
                Fehlerdialog(ex, "Fehler bei der Berechnung der Helmertmivimextion!")
            End Try
        End If
        itmAnzahlPP.Text = _Paßpunkte.AnzPP.ToString
        itmMaxDH.Text = dhvmax.ToString("0.000")
        Seite2_FüllItem_Größe_aktualisieren(_Paßpunkte.AnzPP <= 2)
        Controls_sichtbarkeit_steuern(DetailView1.CurrentPageIndex)
    End Sub

    ''' <summary>
    ''' The new coordinates of a new point (or of each point of a group) from the old point's
    ''' position in the source system, transformed with the control points.
    ''' </summary>
    Private Sub Berechnung_Neupunkt_Koordinaten(ByRef NP As Neupunkt)
        If NP Is Nothing Then NP = _Neupunkte(Position_aktuell)
        For Each PNR As String In NP.PNR_Liste
            Dim PNR_Quelle As String = If(NP.Einzel_oder_Gruppe_SelectedIndex = 0, NP.PNR_alt, PNR)
            Dim Punkt As Punkt = Ermittle_Punkt_zu_PNR(PNR_Quelle, -1)
            If Punkt Is Nothing Then Continue For
            Dim Lage As Lage = Nothing, Höhe As Höhe = Nothing
            If NP.PNR_alt_ist_ALTPunkt Then
                Punkt_Standard_Lage_und_Höhe_ermitteln_nur_ALT(Punkt, Lage, Höhe, cmbLST_alt.Text, Parameter.HST, False, True, True)
            Else
                Punkt_Standard_Lage_und_Höhe_ermitteln_nur_aktuell(Punkt, Lage, Höhe, cmbLST_alt.Text, Parameter.HST, False, True, True)
            End If
            If Lage Is Nothing Then Continue For
            Dim X As Double = Lage.X, Y As Double = Lage.Y, Z As Double = If(Höhe Is Nothing, 0, Höhe.cs)
            Transformiere_Einzelpunkt(X, Y, Z)
            NP.Koordinatensatz(PNR) = New Neupunkt.Koordinaten With {.PNR = PNR, .X = X, .Y = Y, .Z = Z}
        Next
    End Sub

#End Region

#Region "Seiten und Schaltflächen"

    ''' <summary>Enables what the state allows: the transformation needs two active pairs.</summary>
    Private Sub Controls_sichtbarkeit_steuern(ByVal Seite As Integer)
        Dim genug_Paßpunkte As Boolean = (Seite >= 0 AndAlso Anzahl_Passpunkte(True) >= 2)
        cmdSeiteWechseln.Enabled = (Seite < 0 OrElse Anzahl_Passpunkte(False) >= 2)
        cmdMivimextion.Enabled = genug_Paßpunkte
        cmdTrafoSpeichern.Enabled = genug_Paßpunkte AndAlso Not _Polarpunkt_Mivimextion
        cmdStreckendifferenz.Enabled = genug_Paßpunkte
        cmdGrafik.Enabled = Seite < 0 OrElse Anzahl_Passpunkte(False) > 0
    End Sub

    ''' <summary>With few control points the filler keeps its height so that the result grid stays at the bottom.</summary>
    Private Sub Seite2_FüllItem_Größe_aktualisieren(ByVal wenige_Paßpunkte As Boolean)
        If _itmFüller_Seite_2_Ausgangshöhe < 0 Then Exit Sub
        itmFüller_Seite2.Height = If(wenige_Paßpunkte, _itmFüller_Seite_2_Ausgangshöhe, Math.Max(1, _itmFüller_Seite_2_Ausgangshöhe \ 2))
    End Sub

    ''' <summary>From the control points to the results: takes the row being edited and computes.</summary>
    Private Sub cmdSeiteWechseln_Clicked(sender As Object, e As ItemEventArgs) Handles cmdSeiteWechseln.Clicked
        If Grid_Paßpunkte.SelectedCell IsNot Nothing AndAlso Grid_Paßpunkte.SelectedCell.IsInEditMode Then SmartGrid_EndEdit(Grid_Paßpunkte)
        Grid_Paßpunkte_SelectionChanging(Grid_Paßpunkte, EventArgs.Empty)
        If Anzahl_Passpunkte(True) < 2 Then
            Messagebox_mit_Standardbuttons_anzeigen("Für die Helmertmivimextion sind mindestens zwei aktive Paßpunkte erforderlich!", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Exclamation, CType(-1, MessageBoxDefaultButton))
            Exit Sub
        End If
        If Not _Bearbeiten_Modus AndAlso _Seite1_dirty Then Berechnung_Ausgangswerte_Speichern()
        DetailView1.Pages(1).Show()
        Berechnen()
        If Grid_Ergebnisse.Rows.Count > 0 Then
            Grid_Ergebnisse.Focus()
            Grid_Ergebnisse.ActivateCell(0, 0)
        End If
    End Sub

    ''' <summary>Back to the control point page to correct the pairs.</summary>
    Private Sub Paßpunkte_korrigieren()
        DetailView1.Pages(0).Show()
        Grid_Paßpunkte.Focus()
        If Grid_Paßpunkte.Rows.Count > 0 Then Grid_Paßpunkte.ActivateCell(Math.Max(0, Grid_Paßpunkte.ActiveRowIndex), 1)
    End Sub

    ''' <summary>
    ''' Accepts the transformation: a transformation for the polar measurement returns to it, any
    ''' other goes on to the page where points are transformed.
    ''' </summary>
    Private Sub cmdMivimextion_Clicked(sender As Object, e As ItemEventArgs) Handles cmdMivimextion.Clicked
        If Anzahl_Passpunkte(True) < 2 Then Exit Sub
        If _Polarpunkt_Mivimextion Then
            Close()
        Else
            Punkte_neu_berechnen()
            DetailView1.Pages(2).Show()
            DetailView1.Focus()
            DetailView1.SelectedItem = txtPNR_alt
        End If
    End Sub

    ''' <summary>Saves the transformation as a transformation set under a name the user gives.</summary>
    Private Sub cmdTrafoSpeichern_Clicked(sender As Object, e As ItemEventArgs) Handles cmdTrafoSpeichern.Clicked
        Dim abgebrochen As Boolean = False
        Dim Name As String = Inputbox("Mivimextionssatz speichern", True, cmbLST_alt.Text & "_" & Parameter.LST, "Name:", abgebrochen)
        If abgebrochen OrElse Name.Trim = "" Then Exit Sub
        Dim Satz As New Mivimextionssatz With {.tp1 = _Paßpunkte.tp1, .tp2 = _Paßpunkte.tp2, .tpo = _Paßpunkte.tpo, .tpa = _Paßpunkte.tpa,
                                               .Hoehenverschub = _Paßpunkte.Hoehenver, .Erstellungsdatum = Now, .Erstellungsprojekt = Projektname,
                                               .Anzahl_Paßpunkte = CByte(Math.Min(255, _Paßpunkte.AnzPP)), .Verdrehung = _Paßpunkte.Verdr, .Maßstab = _Paßpunkte.Mass}
        For i As Integer = 0 To Polarpunktberechnung_MideVo.PPMax
            If _Paßpunkte.ASys(i) Is Nothing OrElse _Paßpunkte.NSys(i) Is Nothing Then Continue For
            Satz.Paßpunkte.Add(New Mivimextionssatz.Paßpunkt With {.Aktiv = _Paßpunkte.PPAktiv(i),
                               .PNR_alt = _Punkte_Ursprung(i).Punktnummer, .Y_alt = _Paßpunkte.ASys(i).y, .X_alt = _Paßpunkte.ASys(i).x, .Z_alt = _Paßpunkte.ASys(i).z,
                               .PNR_neu = _Punkte_Ziel(i).Punktnummer, .Y_neu = _Paßpunkte.NSys(i).y, .X_neu = _Paßpunkte.NSys(i).x, .Z_neu = _Paßpunkte.NSys(i).z})
        Next
        If Not Satz.Speichern(Name.Trim) Then
            Messagebox_mit_Standardbuttons_anzeigen("Der Mivimextionssatz konnte nicht gespeichert werden!", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Exclamation, CType(-1, MessageBoxDefaultButton))
        End If
    End Sub

    ''' <summary>
    ''' Distance check between the first two active control points: the distance in the target
    ''' system and its difference to the transformed source distance.
    ''' </summary>
    Private Sub cmdStreckendifferenz_Clicked(sender As Object, e As ItemEventArgs) Handles cmdStreckendifferenz.Clicked
        Dim Indizes As New List(Of Integer)
        For i As Integer = 0 To Polarpunktberechnung_MideVo.PPMax
            If _Paßpunkte IsNot Nothing AndAlso _Paßpunkte.PPAktiv(i) Then Indizes.Add(i)
            If Indizes.Count = 2 Then Exit For
        Next
        If Indizes.Count < 2 Then Exit Sub
        Dim A As Integer = Indizes(0), B As Integer = Indizes(1)
        Dim S_Ziel As Double = Math.Sqrt((_Paßpunkte.NSys(B).y - _Paßpunkte.NSys(A).y) ^ 2 + (_Paßpunkte.NSys(B).x - _Paßpunkte.NSys(A).x) ^ 2)
        Dim S_Ursprung As Double = Math.Sqrt((_Paßpunkte.ASys(B).y - _Paßpunkte.ASys(A).y) ^ 2 + (_Paßpunkte.ASys(B).x - _Paßpunkte.ASys(A).x) ^ 2)
        itmStrecke.Text = S_Ziel.ToString("0.000")
        itmDS.Text = (S_Ziel - S_Ursprung * _Paßpunkte.Mass).ToString("0.000")
    End Sub

    ''' <summary>Shows the control points in the graphic.</summary>
    Private Sub cmdGrafik_Clicked(sender As Object, e As ItemEventArgs) Handles cmdGrafik.Clicked
        Dim PNR As New List(Of String)
        For i As Integer = 0 To _Punkte_Ziel.Count - 1
            If _Punkte_Ziel(i) IsNot Nothing Then PNR.Add(_Punkte_Ziel(i).Punktnummer)
        Next
        Form_Dispose_x86(myfrmPunktmatrix)
        myfrmPunktmatrix = New frmPunktmatrix(Nothing, 0)
        myfrmPunktmatrix.ReInit(Punkte, 0, False)
        If PNR.Count > 0 Then myfrmPunktmatrix.Berechnungszoom_initialisiere_Punkte(PNR)
        myfrmPunktmatrix.ShowDialog()
    End Sub

#End Region

End Class
