' Shared helper routines for points, message boxes and control styling. A parallel point is
' resolved from a point number in the global list Punkte, or created through the point dialog, and
' then turned into an Ortho from its position and height in the requested status systems.
' Punkt_Global_aktualisieren saves a point and either replaces its entry in Punkte or appends it,
' within a demo limit. Standard-button message boxes are translated into a German caption list,
' shown by the list-based box and mapped back to a MsgBoxResult, while a shared flag records that
' a box is open. Controls_Design_anpassen restyles a control tree recursively.
Imports MideVo_Controls
Imports NorbeTia.Formeln

Partial Public NotInheritable Class Funktionen

#Region "Punkte initialisieren"

    ''' <summary>
    ''' Returns Nothing for a blank number, when the user declines entry or cancels the dialog, or
    ''' when no position exists in the chosen LST. A missing height does not fail; it gives a height
    ''' component of 0. The Ortho receives Y before X.
    ''' </summary>
    Public Shared Function Parallelpunkt_initialisieren(PNR As String, Optional Default_LST As String = "", Optional Default_HST As String = "", Optional ist_Altpunkt As Boolean = False) As Ortho
        If PNR.Trim() = "" Then
            Return Nothing
        End If

        ' The list position is not used here, unlike in Punkt_Global_aktualisieren, where the
        ' index slot is read back after the search.
        Dim Parallelpunkt As Punkt = Ermittle_Punkt_zu_PNR(PNR, -1)

        ' Blank or whitespace-only defaults fall back to the global Parameter values, so both the
        ' seeded new point and the position/height selection always get a non-empty status system.
        If Default_LST.Trim() = "" Then Default_LST = Parameter.LST
        If Default_HST.Trim() = "" Then Default_HST = Parameter.HST

        If Parallelpunkt Is Nothing Then
            'Neuen Parallelpunkt anlegen

            If Abfrage_Punktdaten_jetzt_eingeben(PNR, Abfrage_Punktdaten_Art.Punkt, Nothing) Then

                Dim neuer_Punkt As New Punkt
                'Zielpunkt initialisieren und Höhensystem und Höhenstatus übernehemen!
                neuer_Punkt.Punktnummer = PNR.Trim()
                ' The new point is seeded with the requested status systems, so the dialog opens
                ' in LST/HST. The height status is set only when the new point already has a
                ' height entry.
                neuer_Punkt.Lagen(0).Lagestatus = Default_LST
                If neuer_Punkt.Höhen.Count > 0 Then
                    neuer_Punkt.Höhen(0).Höhenstatus = Default_HST
                End If
                ' The shared point-edit form is re-initialised with the seeded point before it is
                ' shown modally.
                myfrmPunktBearbeitung.ReInit(neuer_Punkt, 0, Nothing, False, False)

                ' On cancel, Parallelpunkt stays Nothing and the function falls through to Return
                ' Nothing without any message.
                If myfrmPunktBearbeitung.ShowDialog() = DialogResult.OK Then

                    Parallelpunkt = myfrmPunktBearbeitung.Einzelpunkt_aus_Dialog()

                    ' The point is saved before it joins Punkte, the same save-then-add order that
                    ' Punkt_Global_aktualisieren follows.
                    Parallelpunkt.Speichern(True, True, Nothing, True, True)
                    Punkte.Add(Parallelpunkt)
                End If       'Abbruch bei Eingabe des Zielpunktes?
            Else        'Keine Punktangaben gewünscht --> MilchmädchenRechnung
            End If      'Messagebox OK/Cancel (keine Punktangaben)
        End If         'Parallelpunkt = Nothing?

        If Parallelpunkt IsNot Nothing Then

            Dim LS As Lage = Nothing
            Dim HS As Höhe = Nothing

            ' ist_Altpunkt selects which helper fills LS and HS: one considers only current
            ' entries, the other only ALT entries, both filtered by the default status systems.
            If ist_Altpunkt = False Then
                Call Punkt_Standard_Lage_und_Höhe_ermitteln_nur_aktuell(Parallelpunkt, LS, HS, Default_LST, Default_HST, True, True, True)
            Else
                Call Punkt_Standard_Lage_und_Höhe_ermitteln_nur_ALT(Parallelpunkt, LS, HS, Default_LST, Default_HST, True, True, True)
            End If

            'IMPORTANT : Es wird nur die Lage in LST und die Höhe in HST verwendet (auch wenn diese Lage und Höhe nicht ident sind) !!!!
            If LS IsNot Nothing AndAlso HS IsNot Nothing Then
                ' The position and the height are picked independently, so they may come from
                ' different records of the point.
                Return New Ortho(LS.Y, LS.X, HS.cs)
            ElseIf LS IsNot Nothing Then
                Return New Ortho(LS.Y, LS.X, 0)
            Else
                ' With no position the user is told, and execution continues to the final Return
                ' Nothing.
                Messagebox_mit_Standardbuttons_anzeigen("Keine " & If(ist_Altpunkt = True, "ALT-", "") & "Lage im aktuellen LST zu Punkt " & PNR & " vorhanden!")
            End If

        End If             'Parallelpunkt = Nothing

        Return Nothing

    End Function

#End Region

#Region "Berechnungstypen"

    ''' <summary>
    ''' Maps a calculation type to its display label. Richtungswinkel_und_Entfernung is shown as
    ''' "Streckenberechnung", and any type without a case gives an empty string.
    ''' </summary>
    Public Shared Function Berechnungstyp_zu_String(Berechnungstyp As Berechnung.Typdefinitionen) As String
        Select Case Berechnungstyp
            Case Berechnung.Typdefinitionen.Bogenschnitt
                Return "Bogenschnitt"
            Case Berechnung.Typdefinitionen.Flächenberechnung
                Return "Flächenberechnung"
            Case Berechnung.Typdefinitionen.Geraden_Parallelenschnitt
                Return "Geraden/Parallelenschnitt"
            Case Berechnung.Typdefinitionen.Kreis_Geradenschnitt
                Return "Kreis/Geradenschnitt"
            Case Berechnung.Typdefinitionen.Kreisbogenberechnung
                Return "Kreisbogenberechnung"
            Case Berechnung.Typdefinitionen.orthogonale_Kleinpunktberechnung
                Return "orth. Kleinpunktberechnung"
            Case Berechnung.Typdefinitionen.Richtungswinkel_und_Entfernung
                Return "Streckenberechnung"
            Case Berechnung.Typdefinitionen.Mivimextion
                Return "Mivimextion"
            Case Berechnung.Typdefinitionen.Ziele_erfassen
                Return "Ziele erfassen"
            Case Berechnung.Typdefinitionen.GPS_erfassen
                Return "GPS erfassen"
            Case Else
                Return String.Empty
        End Select
    End Function

#End Region

#Region "Punktdaten aller Punkte aktualisieren"

    ''' <summary>
    ''' There are three paths. A known global index replaces that entry without a search. Otherwise
    ''' a search by point number replaces the found entry. If nothing is found, or Nur_Hinzufügen is
    ''' set, the point is appended unless the demo limit blocks it. On each path the point is saved
    ''' before the list changes.
    ''' </summary>
    Public Shared Sub Punkt_Global_aktualisieren(ByRef P As Punkt, Optional ByVal Nur_Hinzufügen As Boolean = False, Optional ByVal Punkt_aus_Import As Boolean = False, Optional ByVal vorhandener_Punkt_globaler_Index As Integer = -1)
        If P Is Nothing Then Exit Sub

        ' With Nur_Hinzufügen set, no lookup by point number happens, so a point whose number
        ' already exists is appended as a second entry.
        If Nur_Hinzufügen = False Then

            'In der Liste aller Punkte "Punkte" zu selektiertem Punkt die PunktID ermitteln und die globale PunktListe entsprechend aktualisieren.

            'Checken, ob in der Parameterübergabe bereits der globale Index zum Punkt übergeben wurde --> erneute Globale Punktsuche ersparen
            If vorhandener_Punkt_globaler_Index >= 0 Then

                'Punkt-ID setzen, damit bei Speicherung eine neue ID mit der Speicherstelle erzeugt wird.
                P.ID = Punkte.Item(vorhandener_Punkt_globaler_Index).ID

                'Punkt speichern, damit die PunktID erzeugt wird.
                P.Speichern(True, True, Nothing, True, True)

                'Punkt in Liste an der richtigen Stelle einfügen (Hinweis: Punkt kann sich bei der Wiedereinfügung an einer anderen Liste-Postion befinden, als sie ursprünglich war!)
                Punkte.Item(vorhandener_Punkt_globaler_Index) = P

                ' Leaving here keeps the replaced point from also being appended below.
                Exit Sub
            End If

            Dim idx As Integer
            ' idx receives the list position of the found point and is used for the replacement
            ' below.
            Dim Punkt_Global As Punkt = Ermittle_Punkt_zu_PNR(P.Punktnummer, idx)

            If Punkt_Global IsNot Nothing Then

                'Punkt-ID setzen, damit bei Speicherung eine neue ID mit der Speicherstelle erzeugt wird.
                P.ID = Punkt_Global.ID

                'Punkt speichern, damit die PunktID erzeugt wird.
                P.Speichern(True, True, Nothing, True, True)

                'Punkt in Liste an der richtigen Stelle einfügen (Hinweis: Punkt kann sich bei der Wiedereinfügung an einer anderen Liste-Postion befinden, als sie ursprünglich war!)
                Punkte.Item(idx) = P

                Exit Sub
            End If

        End If

        'Punkt Global nicht gefunden oder ausdrücklich angewiesen, den übergebenen Punkt hinzuzufügen.
        If Demomodus Then
            'Keine weiteren Punkte mehr einfügen
            If Punkte.Count >= Demomodus_Punkte_maximal Then
                ' The warning appears once while the limit holds. For example, with a limit of 50
                ' and 50 stored points, the first blocked call warns and later blocked calls
                ' return silently. Once a call sees fewer than 50 points, the flag is cleared, so
                ' the next blocked call warns again.
                If _Punkt_Global_aktualisieren_Demo_Warnung_angezeigt = False Then
                    Messagebox_mit_Standardbuttons_anzeigen("Das Limit von " & Demomodus_Punkte_maximal & " Punkten in der Demoversion wurde erreicht!" & Environment.NewLine & Environment.NewLine &
                                                            "Weitere Punkte werden nicht im Punktspeicher eingeführt.")
                    _Punkt_Global_aktualisieren_Demo_Warnung_angezeigt = True
                End If

                Exit Sub

            Else
                _Punkt_Global_aktualisieren_Demo_Warnung_angezeigt = False
            End If

        End If

        ' The import path differs only in the fourth argument passed to Speichern.
        If Punkt_aus_Import = False Then
            P.Speichern(True, True, Nothing, True, True)
        Else
            P.Speichern(True, True, Nothing, False, True)
        End If
        Punkte.Add(P)

    End Sub

#End Region

#Region "Punktdaten aus String ermitteln"

#Region "Messagebox"

    ''' <summary>
    ''' True from the start to the end of either message box function, so other code can tell that a
    ''' modal box is open.
    ''' </summary>
    Public Shared ReadOnly Property Messagebox_wird_angezeigt As Boolean
#Disable Warning BC42105 ' Funktion weist nicht auf allen Codepfaden einen Wert zu
#Disable Warning BC42106 ' Funktion weist nicht auf allen Codepfaden einen Wert zu
        Get
            Return _Messagebox_wird_angezeigt
        End Get
    End Property
    Private Shared _Messagebox_wird_angezeigt As Boolean

    ''' <summary>
    ''' Gives the same result as Messagebox_mit_Standardbuttons_anzeigen but returns it through ret
    ''' instead of a function value.
    ''' </summary>
    Public Shared Sub Messagebox_mit_Standardbuttons_anzeigen_mit_ByRef_Rückgabe(text As String, Optional buttons As MessageBoxButtons = MessageBoxButtons.OK, Optional defaultButton As MessageBoxDefaultButton = MessageBoxDefaultButton.Button1, Optional Icon As MessageBoxIcon = MessageBoxIcon.None, Optional CancelButton As MessageBoxDefaultButton = -1, Optional ByRef ret As MsgBoxResult = MsgBoxResult.Ok)
        ret = Messagebox_mit_Standardbuttons_anzeigen(text, buttons, defaultButton, Icon, CancelButton)
    End Sub

    ''' <summary>
    ''' Icon is used only by the fallback MessageBox.Show; the list-based box always shows the
    ''' question icon. The fallback casts DialogResult to MsgBoxResult, which works because both
    ''' enumerations use the same numbers for OK, Cancel, Abort, Retry, Ignore, Yes and No.
    ''' </summary>
    Public Shared Function Messagebox_mit_Standardbuttons_anzeigen(text As String, Optional buttons As MessageBoxButtons = MessageBoxButtons.OK, Optional defaultButton As MessageBoxDefaultButton = MessageBoxDefaultButton.Button1, Optional Icon As MessageBoxIcon = MessageBoxIcon.None, Optional CancelButton As MessageBoxDefaultButton = -1) As MsgBoxResult

        _Messagebox_wird_angezeigt = True

        ' Both indices start at 0, so any default button other than Button1 to Button3 selects the
        ' first caption.
        Dim defaultItem As Integer
        Dim cancelItem As Integer

        Application.DoEvents()
        Renvaren.Controls.MessageBox.MessageBoxEx.Settings.TopMost = True

        Select Case defaultButton
            Case MessageBoxDefaultButton.Button1
                defaultItem = 0
            Case MessageBoxDefaultButton.Button2
                defaultItem = 1
            Case MessageBoxDefaultButton.Button3
                defaultItem = 2
        End Select

        ' Example: YesNo with defaultButton Button2 and no CancelButton gives cancelItem 1, so
        ' cancelling the box answers "Nein".
        If CancelButton < 0 Then CancelButton = defaultButton  'Beim MessageBox.Show kann bei Parameterübergabe MessageBoxDefaultButton.Button1 übergeben werden. Die Enumeration "MessageBoxDefaultButton" hat aber bereits "MessageBoxDefaultButton.Button1" = "0" belegt. --> Somit ist der Parameter-Speicherplatz nicht belegt.
        Select Case CancelButton
            Case MessageBoxDefaultButton.Button1
                cancelItem = 0
            Case MessageBoxDefaultButton.Button2
                cancelItem = 1
            Case MessageBoxDefaultButton.Button3
                cancelItem = 2
        End Select

        Dim items As String()
        ' AbortRetryIgnore, OKCancel, RetryCancel and YesNoCancel overwrite cancelItem with the
        ' index of their "Abbrechen" caption. YesNo keeps the computed index, and any other value
        ' shows a single "OK".
        Select Case buttons
            Case MessageBoxButtons.AbortRetryIgnore
                items = New String() {"Abbrechen", "Wiederholen", "Ignorieren"}
                cancelItem = 0
            Case MessageBoxButtons.OKCancel
                items = New String() {"OK", "Abbrechen"}
                cancelItem = 1
            Case MessageBoxButtons.RetryCancel
                items = New String() {"Wiederholen", "Abbrechen"}
                cancelItem = 1
            Case MessageBoxButtons.YesNo
                items = New String() {"Ja", "Nein"}
            Case MessageBoxButtons.YesNoCancel
                items = New String() {"Ja", "Nein", "Abbrechen"}
                cancelItem = 2
            Case Else
                items = {"OK"}
        End Select

        Try
            Dim selected = Messagebox_mit_Auswahlliste_anzeigen(text, defaultItem, items, cancelItem)
            ' The chosen index is mapped back through its caption, which works because the
            ' captions within each array are distinct.
            Select Case items(selected)
                Case "OK" : Messagebox_mit_Standardbuttons_anzeigen = MsgBoxResult.Ok
                Case "Abbrechen" : Messagebox_mit_Standardbuttons_anzeigen = MsgBoxResult.Cancel
                Case "Ja" : Messagebox_mit_Standardbuttons_anzeigen = MsgBoxResult.Yes
                Case "Nein" : Messagebox_mit_Standardbuttons_anzeigen = MsgBoxResult.No
                Case "Wiederholen" : Messagebox_mit_Standardbuttons_anzeigen = MsgBoxResult.Retry
                Case "Ignorieren" : Messagebox_mit_Standardbuttons_anzeigen = MsgBoxResult.Ignore
            End Select
        Catch ex As Exception
            ' If the list-based box throws, the error is logged and the same question is asked
            ' through the standard Windows Forms message box.
            Fehler_Log_Datei_schreiben(ex, "Fehler beim Anzeigen der Renvaren-Messagebox!", False)
            Messagebox_mit_Standardbuttons_anzeigen = CType(MessageBox.Show(text, "", buttons, Icon, defaultButton), MsgBoxResult)
        End Try

        ' This sits after the Try block, so the flag is also cleared on the fallback path.
        _Messagebox_wird_angezeigt = False

    End Function

    ''' <summary>
    ''' Returns the chosen index through ret instead of a function value.
    ''' </summary>
    Public Shared Sub Messagebox_mit_Auswahlliste_anzeigen_mit_ByRef_Rückgabe(text As String, ByVal DefaultItem As Integer, ByVal Items() As String, Optional ByVal CancelItem As Integer = -1, Optional ByRef ret As Integer = -1)
        ret = Messagebox_mit_Auswahlliste_anzeigen(text, DefaultItem, Items, CancelItem)
    End Sub

    ''' <summary>
    ''' Builds one menu item per caption, with the caption's array index as its value, and shows
    ''' them in the list-based box. The chosen index is returned, so callers index back into their
    ''' own Items array.
    ''' </summary>
    Public Shared Function Messagebox_mit_Auswahlliste_anzeigen(text As String, ByVal DefaultItem As Integer, ByVal Items() As String, Optional ByVal CancelItem As Integer = -1) As Integer

        _Messagebox_wird_angezeigt = True

        ' text is ByVal, so the padding does not reach the caller's string.
        text = text & Space(100) '20--> 7:  ä, ö, ü, ", ', l, w
        Dim orig_Cursor = Cursor.Current
        ' A wait cursor is swapped for the default cursor while the box is open and is restored
        ' afterwards only if it was the wait cursor before.
        If orig_Cursor Is Cursors.WaitCursor Then Cursor_Default()

        Dim mymenu(Items.Length - 1) As Renvaren.Controls.MessageBox.MenuItem
        For i = 0 To Items.Length - 1
            mymenu(i) = New Renvaren.Controls.MessageBox.MenuItem(Items(i), i)
        Next

        ' An out-of-range cancel index falls back to the default item. For example, with 2 items
        ' and CancelItem 5, cancelling returns DefaultItem.
        If CancelItem < 0 OrElse CancelItem > Items.Length - 1 Then CancelItem = DefaultItem

        Application.DoEvents()
        Renvaren.Controls.MessageBox.MessageBoxEx.Settings.TopMost = True

        Dim Antwort As Integer
        Antwort = Renvaren.Controls.MessageBox.MessageBoxEx.Show(Of Integer)(MessageBoxIcon.Question, True, text, DefaultItem, CancelItem, mymenu)

        If orig_Cursor Is Cursors.WaitCursor Then Cursor_Waitcursor()

        _Messagebox_wird_angezeigt = False
        Return Antwort

    End Function

#End Region

    ''' <summary>
    ''' A DetailView with no selected item also gives False, because TypeOf on Nothing is False.
    ''' </summary>
    Public Shared Function Detailview_Combobox_selektiert(ByVal Detailview As DetailView_MideVo) As Boolean
        If TypeOf Detailview.SelectedItem Is ItemCombobox_MideVo Then
            Return True
        End If
        Return False
    End Function

#End Region

#Region "Verwaltung Bildschirmskalierung"

    'Vorgaben für einen optimierten Aufbau der Steuerelemente

    Private Shared Sub Controls_Design_anpassen(ctrl As Control)

        'besondere ImageButtons
        Dim ctrl_behandelt = False

        ' ctrl_behandelt makes the type branches exclusive, so only the first matching style is
        ' applied to a control, while child controls are always visited afterwards.
        If TypeOf (ctrl) Is ImageButton_MideVo Then
            ctrl_behandelt = True
            Dim cb = CType(ctrl, ImageButton_MideVo)

            'Bildoptimierungen für Buttons
            If cb.ButtonStyle = Renvaren.Controls.OutlookControls.ImageButton.ButtonType.Standard _
            AndAlso cb.BackColor <> Color.White AndAlso cb.BackColor <> Color.Transparent Then

                Dim hatFocus = ctrl.Focused
                ' Focus is parked on the parent during the restyle and returned afterwards, so the
                ' button does not change its focus state while its style is rebuilt.
                If hatFocus Then ctrl.Parent.Focus()  'Focus zwischenzeitlich auf Parent zurückgeben, um Button-Focusveränderung beim Umbau auf Button-Style zu verhindern

                'eingestellung werden aus Anordnung und Übergabe der Buttons_Gradientfarben_Standard und Einrichtung im Form_Funktionen übernommen

                'Make all checkbuttons identical
                cb.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.SingleFixed
                cb.BorderCornerSize = 0
                ' The border width follows the horizontal screen scaling factor.
                cb.BorderSize = 1 * Skalierungsfaktor_X
                ' Up to On Error GoTo 0, a failing property assignment is skipped and the next
                ' assignment still runs.
                On Error Resume Next
                cb.VistaButtonInflate = New Size(-1, -1)
                cb.BorderColor = Color.DimGray
                cb.FocusedBorderColor = Color.Black
                cb.ButtonStyle = Renvaren.Controls.OutlookControls.ImageButton.ButtonType.Button
                cb.GradientColors.StartColor = Button_GradientStandard_Normal.StartColor
                cb.GradientColors.EndColor = Button_GradientStandard_Normal.EndColor
                cb.GradientColors.FillDirection = Button_GradientStandard_Normal.FillDirection
                cb.GradientColorsFocused.StartColor = Button_GradientStandard_Focused.StartColor
                cb.GradientColorsFocused.EndColor = Button_GradientStandard_Focused.EndColor
                cb.GradientColorsFocused.FillDirection = Button_GradientStandard_Focused.FillDirection
                cb.GradientColorsPressed.StartColor = Button_GradientStandard_Pressed.StartColor
                cb.GradientColorsPressed.EndColor = Button_GradientStandard_Pressed.EndColor
                cb.GradientColorsPressed.FillDirection = Button_GradientStandard_Pressed.FillDirection
                On Error GoTo 0
                If hatFocus Then ctrl.Focus()
            End If

        End If

        If ctrl_behandelt = False AndAlso TypeOf (ctrl) Is DetailView_MideVo Then
            ctrl_behandelt = True
            With CType(ctrl, DetailView_MideVo)

                ' Unless GradientColor_erzwingen is set, the view gets the white-to-(240,240,240)
                ' gradient that the radio button and checkbox background calculation below
                ' assumes.
                If .GradientColor_erzwingen = False Then
                    .GradientBackColor = New Renvaren.Controls.DetailView.GradientColor(Color.White, Color.FromArgb(240, 240, 240), Renvaren.Controls.DetailView.FillDirection.Vertical)
                    .UseGradient = True
                End If

                'Hintergrundfarbe für Titel im DV_MideVo anpassen
                For i = 0 To .Items.Count - 1

                    '1. Hintergrund von Titel (Label und Textfeld)
                    If .Items(i).LabelBackColor = _Titel_Backcolor_alt Then .Items(i).LabelBackColor = _Titel_Backcolor_neu
                    ' Label and text backgrounds that still use the old title colour are replaced
                    ' with the new one; any other colour is left unchanged.
                    If .Items(i).TextBackColor = _Titel_Backcolor_alt Then .Items(i).TextBackColor = _Titel_Backcolor_neu

                    '2. LinkItems updaten , wenn noch Version VOR Einführung Gradient-Background-Color (Standardversion war: .Items(i).GradientColor_Normal.StartColor = Color.FromArgb(254, 206, 159))
                    If TypeOf (.Items(i)) Is ItemLink_MideVo = True Then
                        With CType(.Items(i), ItemLink_MideVo)
                            ' Only link items that still have the old start colour get the new
                            ' gradient; customised link items are left unchanged.
                            If .GradientColor_Normal.StartColor = Color.FromArgb(254, 206, 159) Then
                                .GradientColor_Normal.StartColor = Color.FromArgb(255, 210, 160)
                                .GradientColor_Normal.EndColor = Color.FromArgb(255, 170, 120)
                            End If
                        End With
                    End If

                Next
            End With

        End If

        'besondere Titel anpassen
        If ctrl_behandelt = False AndAlso TypeOf (ctrl) Is Label Then
            ctrl_behandelt = True
            With CType(ctrl, Label)
                'Hintergrundfarbe für Titel anpassen
                If .BackColor = _Titel_Backcolor_alt Then .BackColor = _Titel_Backcolor_neu
            End With
        End If

        'SmartGrid anpassen
        If ctrl_behandelt = False AndAlso TypeOf (ctrl) Is Renvaren.Controls.SmartGrid.SmartGrid Then
            ctrl_behandelt = True
            With CType(ctrl, Renvaren.Controls.SmartGrid.SmartGrid)
                .HeaderVistaStyle = True
                .SelectionVistaStyle = True
                'Hintergrundfarbe für Titel anpassen
                .HeaderBackColor = Color.WhiteSmoke
                .HeaderForeColor = Color.Black
                .SelectionBackColor = Color.DarkBlue
                .SelectionForeColor = Color.White
            End With
        End If

        '//// Einstellungen für MideVo_Controls ////
        If ctrl_behandelt = False AndAlso TypeOf (ctrl) Is ProgressBar_MideVo Then
            ctrl_behandelt = True
            With CType(ctrl, ProgressBar_MideVo)
                .BarGradientColor.StartColor = Color.FromArgb(206, 226, 252)
                .BarGradientColor.EndColor = Color.DarkBlue
                .BarGradientColor.MiddleColor1 = Color.Transparent
                .BarGradientColor.MiddleColor2 = Color.Transparent
                .BarGradientColor.FillDirection = Renvaren.Controls.ProgressBar.FillDirection.LeftRight
            End With
        End If

        'Behandlung der GradientColor anpassen.
        If ctrl_behandelt = False AndAlso TypeOf (ctrl) Is Renvaren.Controls.CommonControls.TouchRadioButton Then
            ctrl_behandelt = True
            ' Touch radio buttons and checkboxes get a solid grey background matching their height
            ' within the parent DetailView's gradient.
            Controls_Design_anpassen_initialisiere_GradientBackColor(ctrl)
        End If

        If ctrl_behandelt = False AndAlso TypeOf (ctrl) Is CheckBox_MideVo = True Then
            ctrl_behandelt = True
            Controls_Design_anpassen_initialisiere_GradientBackColor(ctrl)
        End If

        'Kontrolle für alle Kind-Controls ausführen
        For i As Integer = 0 To ctrl.Controls.Count - 1
            Controls_Design_anpassen(ctrl.Controls(i))
        Next

    End Sub

    ''' <summary>
    ''' Interpolates linearly between the red channels of the gradient ends. Example: top 255,
    ''' bottom 240 gives a difference of 15. With a DetailView height of 300 and a control centre
    ''' 100 px below the view's top, the result is 255 - 15/300*100 = 250, so the background becomes
    ''' (250,250,250).
    ''' </summary>
    Private Shared Sub Controls_Design_anpassen_initialisiere_GradientBackColor(ByRef ctrl As Control)
        Try
            Dim Detailview As DetailView_MideVo = Parent_Detailview(ctrl)
            If Detailview IsNot Nothing AndAlso Detailview.UseGradient Then
                Dim bc_top As Integer = Color.White.R
                Dim bc_bottom As Integer = Color.FromArgb(240, 240, 240).R
                Dim Hinterlegungshöhe As Integer = Math.Abs(bc_top - bc_bottom)
                If Hinterlegungshöhe > 0 Then
                    ' Both positions are converted to screen coordinates, so the control centre
                    ' and the view top are compared correctly across nested containers. The Double
                    ' result is rounded to Integer on assignment.
                    Dim HintergrundfarbeGraus As Integer = bc_top - (Hinterlegungshöhe / Detailview.Height) * (ctrl.Parent.RectangleToScreen(ctrl.Bounds).Top + ctrl.Height / 2 - Detailview.Parent.RectangleToScreen(Detailview.Bounds).Top)
                    ctrl.BackColor = Color.FromArgb(255, HintergrundfarbeGraus, HintergrundfarbeGraus, HintergrundfarbeGraus)
                End If
            End If
        Catch ex As Exception
            ' Errors are swallowed, leaving the background unchanged; a debugger break happens
            ' only when a debugger is attached.
            If Debugger.IsAttached Then
                Debugger.Break()
            Else
                'Fehler kann beim Umbau Button->ImageButton_MideVo auftreten
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Removes the first entry that is the same form instance. A form not in the cache leaves it
    ''' unchanged. The immediate Exit Sub keeps the loop from indexing past the shortened list.
    ''' </summary>
    Public Shared Sub Skalierung_Form_aus_Cache_entfernen(ByVal frm As Form)
        For i As Integer = 0 To _skalierte_Forms.Count - 1
            If _skalierte_Forms(i) Is frm Then
                _skalierte_Forms.RemoveAt(i)

                Exit Sub
            End If
        Next
    End Sub

#End Region

End Class
