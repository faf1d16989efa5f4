Partial Public Class frmMivimextion
    Inherits MideVo_Controls.Form


    ''' <summary>
    ''' Die Winkelverdrehung in [rad]. Der Wert kann fest vorgegeben werden oder ist 0 falls die Verdrehung berechnet werden soll.
    ''' </summary>
    Public ReadOnly Property Verdrehung() As Double
        Get
            If (itmVerdrehung.Value IsNot Nothing AndAlso IsNumeric(itmVerdrehung.Value)) Then 'Verdrehung angegeben
                ' When a numeric rotation is entered and _Paßpunkte exists, the value comes from
                ' _Paßpunkte.Verdr, not from the entered text.
                If (_Paßpunkte IsNot Nothing) Then
                    Return _Paßpunkte.Verdr
                Else
                    ' Without _Paßpunkte, the entered value goes through Gradmaß_zu_Bogenmaß. The
                    ' IsNumeric check above keeps CDbl from failing on text.
                    Return NorbeTia.Basis.Funktionen.Gradmaß_zu_Bogenmaß(CDbl(itmVerdrehung.Value))
                End If
            Else
                ' Empty or non-numeric input yields 0, which signals that the rotation is to be
                ' computed.
                Return 0
            End If
        End Get
    End Property

    '''<summary>
    ''' True ... Restklaffen sollen verteilt/ausgeglichen werden.
    ''' </summary>
    Public ReadOnly Property Restklaffen_verteilen() As Boolean
        Get
            ' Only index 0 means true. Any other index, including -1 when nothing is selected,
            ' gives False.
            Return cmbRestklaffenVerteilen.SelectedIndex = 0
        End Get
    End Property

    Public ReadOnly Property Maßstab() As Double
        Get
            ' The combobox text is parsed with CDbl, so empty or non-numeric text throws instead
            ' of giving a default.
            Return CDbl(cmbMaßstab.Text)
        End Get
    End Property

    ''' <summary>
    ''' Liste der zur Mivimextion erforderlichen Anzahl der Ausgangswerte.
    ''' </summary>
    Public ReadOnly Property PNR_Liste_Ursprung() As List(Of String)
        Get
            ' Every read recomputes all three lists before returning, so the result reflects the
            ' current form state, at the cost of a recomputation per access.
            Me.Berechnung_Ausgangswerte_Punktlisten_initialisieren()
            Return _PNR_Liste_Ursprung
        End Get
    End Property

    ''' <summary>
    ''' Liste der zur Mivimextion erforderlichen Anzahl Zielwerte
    ''' </summary>
    Public ReadOnly Property PNR_Liste_Ziel() As List(Of String)
        Get
            ' Same recomputation as for PNR_Liste_Ursprung. The three list properties share one
            ' initialization.
            Me.Berechnung_Ausgangswerte_Punktlisten_initialisieren()
            Return _PNR_Liste_Ziel
        End Get
    End Property

    ''' <summary>
    ''' Liste der Aktiven Punktnummern.
    ''' </summary>
    Public ReadOnly Property PNR_Liste_Aktiv() As List(Of String)
        Get
            ' Same recomputation as for PNR_Liste_Ursprung.
            Me.Berechnung_Ausgangswerte_Punktlisten_initialisieren()
            Return _PNR_Liste_Aktiv
        End Get
    End Property

    Public ReadOnly Property TrafoVar() As Polarpunktberechnung_MideVo.TrafoVar
        Get
            ' Returns the held object itself, which may be Nothing until the control points are
            ' set.
            Return _Paßpunkte
        End Get
    End Property
#Region "Variablen für Neuauswertungsfunktion"
    ''' <summary>
    ''' Wenn im Formular 'frmMivimextion' die Funktion 'Neu auswerten' gedrückt wurde und dann wieder abegebrochen wurde,
    ''' dann wurden Veränderungen des Formulars rückgängig gemacht => der Wert ist True 
    ''' </summary>
    Public Property Neuauswertung_wurde_abgebrochen() As Boolean
        Get
            Return _Neuauswertung_wurde_abgebrochen
        End Get
        Set(ByVal value As Boolean)
            _Neuauswertung_wurde_abgebrochen = value
        End Set
    End Property
#End Region

    Private Property Position_aktuell() As Integer
        Get
            Return _Position_aktuell
        End Get
        Set(ByVal value As Integer)
            _Position_aktuell = value
            ' The position is zero-based but shown one-based, e.g. value 0 with 5 new points shows
            ' "Pos. 1 / 5". _Neupunkte must be set before this property is assigned.
            cmdTitel3B.Text = "Pos. " & (value + 1) & " / " & _Neupunkte.Count
            If ist_Hochformat_Bildschirm() Then 'Der Text muss bei Geräten mit Hochformat (z.B. C50) gesondert eingestellt werden.
                ' On portrait screens the longer text replaces the short one, e.g. "Position 1 von
                ' 5".
                cmdTitel3B.Text = "Position " & (value + 1) & " von " & _Neupunkte.Count
            End If
        End Set
    End Property

    ''' <summary>
    ''' Wirkt sich auf die Darstellung des Speicherstatus im Formular 'Mivimextion' aus.
    ''' </summary>
    Private Property Speichern_aktiv() As Boolean
        Get
            Return _Speichern_aktiv
        End Get
        Set(ByVal value As Boolean)
            _Speichern_aktiv = value
            ' The disk images are always the same. Only the second image in each pair shows the
            ' save state.
            Me.ItemPicture_Speichern1.Image = Image_Speichern_Titelleiste_Disk
            Me.ItemPicture_Speichern11.Image = Image_Speichern_Titelleiste_Disk
            Me.ItemPicture_Speichern21.Image = Image_Speichern_Titelleiste_Disk
            If (_Speichern_aktiv) Then
                Me.ItemPicture_Speichern2.Image = Image_Speichern_Titelleiste_Ja
                Me.ItemPicture_Speichern12.Image = Image_Speichern_Titelleiste_Ja
                Me.ItemPicture_Speichern22.Image = Image_Speichern_Titelleiste_Ja
            Else
                Me.ItemPicture_Speichern2.Image = Image_Speichern_Titelleiste_Nein
                Me.ItemPicture_Speichern12.Image = Image_Speichern_Titelleiste_Nein
                Me.ItemPicture_Speichern22.Image = Image_Speichern_Titelleiste_Nein
            End If
            ' The check runs before the flag is set, so the first assignment never beeps, and
            ' later changes beep only while the form is visible.
            If (Me.Visible AndAlso _Speichern_Status_initialisiert) Then Beep()
            _Speichern_Status_initialisiert = True
            Me.DetailView1.Refresh() 'Schriftfarbe aktualisieren.
        End Set
    End Property

End Class
