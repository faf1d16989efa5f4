Imports Renvaren.Controls.SmartGrid

''' <summary>
''' Pick list shown over a form (or an overlay form): the entries of a Parameter\*.xml list
''' (Funktionen_Auswahlhilfe) or a list the caller passes. OK, Enter or a double tap takes the
''' marked row, Abbrechen or Escape closes without a choice; both raise Fenster_geschlossen, after
''' which the caller reads DialogResult and the chosen row.
''' </summary>
Public Class ctrlAuswahlhilfe
    Inherits UserControl

    Public Event Fenster_geschlossen()

    Friend WithEvents SmartGrid1 As New SmartGrid
    Private WithEvents lblTitel As New Label
    Private WithEvents cmdOK As New MideVo_Controls.ImageButton_MideVo
    Private WithEvents cmdAbbrechen As New MideVo_Controls.ImageButton_MideVo
    Private WithEvents cmdFilter As New MideVo_Controls.ImageButton_MideVo

    Private _DialogResult As DialogResult = DialogResult.None
    ''' <summary>Kennung and Bezeichnung of every row in the order shown (all rows, unfiltered).</summary>
    Private _Kennungen As New List(Of String)
    Private _Bezeichnungen As New List(Of String)
    Private _Zeilen As New List(Of Object())
    ''' <summary>Rows shown in the filtered view; Nothing when the list has no filter.</summary>
    Private _Standardauswahl As List(Of Boolean)
    Private _alle_Zeilen_anzeigen As Boolean = True
    Private _Text_alle As String = String.Empty
    Private _Text_gefiltert As String = String.Empty
    Private _Multiselect As Boolean
    Private _Markiert As New List(Of Boolean)
    Private _Vorwahl As String = String.Empty

    Public Sub New()
        Me.BorderStyle = BorderStyle.FixedSingle
        Me.BackColor = Color.White
        Me.Size = New Size(CInt(300 * Globale_Objekte.Skalierungsfaktor_X), CInt(200 * Globale_Objekte.Skalierungsfaktor_Y))

        lblTitel.Dock = DockStyle.Top
        lblTitel.Height = CInt(20 * Globale_Objekte.Skalierungsfaktor_Y)
        lblTitel.TextAlign = ContentAlignment.MiddleCenter
        lblTitel.Font = New Font("Tahoma", 10.0!, FontStyle.Bold)

        Dim Buttonleiste As New Panel With {.Dock = DockStyle.Bottom, .Height = CInt(28 * Globale_Objekte.Skalierungsfaktor_Y)}
        For Each cmd As MideVo_Controls.ImageButton_MideVo In New MideVo_Controls.ImageButton_MideVo() {cmdAbbrechen, cmdFilter, cmdOK}
            cmd.Dock = DockStyle.Left
            cmd.Width = CInt(90 * Globale_Objekte.Skalierungsfaktor_X)
            Buttonleiste.Controls.Add(cmd)
        Next
        cmdOK.Text = "OK" : cmdOK.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Haken
        cmdAbbrechen.Text = "Abbrechen" : cmdAbbrechen.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Schließen
        cmdFilter.Visible = False

        SmartGrid1.Dock = DockStyle.Fill
        SmartGrid1.RowHeight = CInt(SmartGrid.DefaultRowHeight * Globale_Objekte.Skalierungsfaktor_Y)

        Me.Controls.Add(SmartGrid1)
        Me.Controls.Add(Buttonleiste)
        Me.Controls.Add(lblTitel)
    End Sub

#Region "Init"

    ''' <summary>
    ''' Shows the list of the given type, filtered by the surveying authority (-1: all), with the
    ''' entry whose Kennung or Bezeichnung equals Vorwahl marked.
    ''' </summary>
    Public Sub Init(ByVal Auswahltyp As Funktionen_Auswahlhilfe.Typ, ByVal Item As Object, ByVal ParentForm As Control,
                    ByVal Zuständige_Stelle As Integer, ByVal Vorwahl As String, ByVal Titel As String)
        Funktionen_Auswahlhilfe.Lade_XMLs()
        Dim Liste As List(Of Globale_Objekte.Auswahlhilfe.XML_Objekt)
        If Globale_Objekte.Auswahlhilfe.XML_Objekt_Listen(Auswahltyp) Is Nothing OrElse
           Globale_Objekte.Auswahlhilfe.XML_letzte_zuständige_Stelle(Auswahltyp) <> Zuständige_Stelle Then
            Liste = Funktionen_Auswahlhilfe.Lade_Auswahltyp(Auswahltyp)
            Funktionen_Auswahlhilfe.Zuständige_Stelle_auswerten(Liste, Auswahltyp, Zuständige_Stelle)
        Else
            Liste = Funktionen_Auswahlhilfe.XML_Liste_zu_Typ(Auswahltyp)
        End If

        Dim Kennungen As New List(Of String), Bezeichnungen As New List(Of String)
        For Each Objekt As Globale_Objekte.Auswahlhilfe.XML_Objekt In Liste
            Kennungen.Add(Objekt.Kennung)
            Bezeichnungen.Add(Objekt.Bezeichnung)
        Next
        Liste_anzeigen(ParentForm, Titel, If(Vorwahl, String.Empty), Kennungen, Bezeichnungen,
                       {Kennungen, Bezeichnungen}, {"Kennung", "Bezeichnung"}, Nothing, False)
    End Sub

    ''' <summary>
    ''' Shows the caller's own values (and up to three more columns beside them); the chosen value
    ''' is both Kennung and Bezeichnung. With Filter_anbieten and Standardauswahl the list opens with
    ''' the marked rows only and a button switches between them and all rows.
    ''' </summary>
    Public Sub init_eigene_Werteliste(ByVal ParentForm As Control, ByVal Werte As List(Of String), ByVal Vorwahl As String, ByVal Titel As String,
                                      ByVal Filter_anbieten As Boolean,
                                      Optional ByVal Spalte2 As List(Of String) = Nothing, Optional ByVal Spalte3 As List(Of String) = Nothing, Optional ByVal Spalte4 As List(Of String) = Nothing,
                                      Optional ByVal Überschrift1 As String = "", Optional ByVal Überschrift2 As String = "", Optional ByVal Überschrift3 As String = "", Optional ByVal Überschrift4 As String = "",
                                      Optional ByVal Standardauswahl As List(Of Boolean) = Nothing,
                                      Optional ByVal Text_alle As String = "", Optional ByVal Text_gefiltert As String = "")
        If Werte Is Nothing Then Werte = New List(Of String)
        _Text_alle = Text_alle : _Text_gefiltert = Text_gefiltert
        Liste_anzeigen(ParentForm, Titel, If(Vorwahl, String.Empty), Werte, Werte,
                       {Werte, Spalte2, Spalte3, Spalte4}, {Überschrift1, Überschrift2, Überschrift3, Überschrift4},
                       If(Filter_anbieten, Standardauswahl, Nothing), False)
    End Sub

    ''' <summary>Shows the values with a mark each; the values in Vorwahl start marked.</summary>
    Public Sub init_eigene_Werteliste_Multiselect(ByVal ParentForm As Control, ByVal Werte As List(Of String), ByVal Vorwahl As List(Of String), ByVal Titel As String)
        If Werte Is Nothing Then Werte = New List(Of String)
        Liste_anzeigen(ParentForm, Titel, String.Empty, Werte, Werte, {Werte}, {""}, Nothing, True)
        For i As Integer = 0 To Werte.Count - 1
            _Markiert(i) = Vorwahl IsNot Nothing AndAlso Vorwahl.Contains(Werte(i))
        Next
        Zeilen_füllen()
    End Sub

    Private Sub Liste_anzeigen(ByVal ParentForm As Control, ByVal Titel As String, ByVal Vorwahl As String,
                               ByVal Kennungen As List(Of String), ByVal Bezeichnungen As List(Of String),
                               ByVal Spalten As List(Of String)(), ByVal Überschriften As String(),
                               ByVal Standardauswahl As List(Of Boolean), ByVal Multiselect As Boolean)
        _DialogResult = DialogResult.None
        _Kennungen = Kennungen : _Bezeichnungen = Bezeichnungen : _Vorwahl = Vorwahl
        _Multiselect = Multiselect
        _Standardauswahl = Standardauswahl
        _alle_Zeilen_anzeigen = (Standardauswahl Is Nothing OrElse Not Standardauswahl.Contains(True))
        lblTitel.Text = Titel

        ' The columns that hold values; a mark column comes first in multi-select mode.
        Dim belegte_Spalten As New List(Of Integer)
        For s As Integer = 0 To Spalten.Length - 1
            If Spalten(s) IsNot Nothing Then belegte_Spalten.Add(s)
        Next
        SmartGrid1.Rows.Clear()
        SmartGrid1.Columns.Clear()
        If Multiselect Then SmartGrid1.Columns.Add(New Column(CInt(24 * Globale_Objekte.Skalierungsfaktor_X), "", ""))
        Dim Spaltenbreite As Integer = CInt((Me.Width - If(Multiselect, 24 * Globale_Objekte.Skalierungsfaktor_X, 0) - 20) / Math.Max(1, belegte_Spalten.Count))
        For Each s As Integer In belegte_Spalten
            SmartGrid1.Columns.Add(New Column(Spaltenbreite, Überschriften(s), ""))
        Next
        SmartGrid1.ColumnHeadersVisible = belegte_Spalten.Exists(Function(s) Überschriften(s) <> "")

        _Zeilen = New List(Of Object())
        _Markiert = New List(Of Boolean)
        For i As Integer = 0 To Kennungen.Count - 1
            Dim Zeile As New List(Of Object)
            For Each s As Integer In belegte_Spalten
                Zeile.Add(If(i < Spalten(s).Count, Spalten(s)(i), String.Empty))
            Next
            _Zeilen.Add(Zeile.ToArray)
            _Markiert.Add(False)
        Next

        cmdFilter.Visible = (Standardauswahl IsNot Nothing)
        Zeilen_füllen()

        If ParentForm IsNot Nothing AndAlso Not ParentForm.Controls.Contains(Me) Then
            If Me.Width > ParentForm.ClientSize.Width Then Me.Width = ParentForm.ClientSize.Width
            If Me.Height > ParentForm.ClientSize.Height Then Me.Height = ParentForm.ClientSize.Height
            Me.Location = New Point((ParentForm.ClientSize.Width - Me.Width) \ 2, (ParentForm.ClientSize.Height - Me.Height) \ 2)
            ParentForm.Controls.Add(Me)
        End If
    End Sub

    ''' <summary>Fills the grid with all rows or the filtered ones and marks the preselected row.</summary>
    Private Sub Zeilen_füllen()
        SmartGrid1.Rows.Clear()
        Dim Vorwahl_Zeile As Integer = -1
        For Each i As Integer In angezeigte_Indizes()
            Dim Werte As New List(Of Object)
            If _Multiselect Then Werte.Add(If(_Markiert(i), "X", ""))
            Werte.AddRange(_Zeilen(i))
            Dim Zeile As New Row(Werte.Count)
            For c As Integer = 0 To Werte.Count - 1
                Zeile(c) = Werte(c)
            Next
            Zeile.Height = SmartGrid1.RowHeight
            SmartGrid1.Rows.Add(Zeile)
            If Vorwahl_Zeile < 0 AndAlso _Vorwahl <> "" AndAlso (_Kennungen(i) = _Vorwahl OrElse _Bezeichnungen(i) = _Vorwahl) Then Vorwahl_Zeile = SmartGrid1.Rows.Count - 1
        Next
        If SmartGrid1.Rows.Count > 0 Then SmartGrid1.ActivateCell(Math.Max(0, Vorwahl_Zeile), 0)
        cmdFilter.Text = If(_alle_Zeilen_anzeigen, _Text_gefiltert, _Text_alle)
    End Sub

    ''' <summary>Indices (into the full list) of the rows shown, in order.</summary>
    Private Function angezeigte_Indizes() As List(Of Integer)
        Dim Indizes As New List(Of Integer)
        For i As Integer = 0 To _Zeilen.Count - 1
            If _alle_Zeilen_anzeigen OrElse (i < _Standardauswahl.Count AndAlso _Standardauswahl(i)) Then Indizes.Add(i)
        Next
        Return Indizes
    End Function

#End Region

#Region "Ergebnis"

    Public Property DialogResult As DialogResult
        Get
            Return _DialogResult
        End Get
        Set(value As DialogResult)
            _DialogResult = value
        End Set
    End Property

    ''' <summary>Index of the marked row among the rows shown (filtered or all); -1 without a row.</summary>
    Public ReadOnly Property Gewählter_Index As Integer
        Get
            If SmartGrid1.Rows.Count = 0 Then Return -1
            Return SmartGrid1.ActiveRowIndex
        End Get
    End Property

    ''' <summary>True while all rows are listed, False in the filtered view.</summary>
    Public ReadOnly Property Punktwahl_alle_Punkte_werden_gelistet As Boolean
        Get
            Return _alle_Zeilen_anzeigen
        End Get
    End Property

    Private ReadOnly Property Listenindex As Integer
        Get
            Dim Index As Integer = Gewählter_Index
            Dim Indizes As List(Of Integer) = angezeigte_Indizes()
            If Index < 0 OrElse Index >= Indizes.Count Then Return -1
            Return Indizes(Index)
        End Get
    End Property

    Public ReadOnly Property Gewählte_Kennung As String
        Get
            Return If(Listenindex < 0, String.Empty, _Kennungen(Listenindex))
        End Get
    End Property

    Public ReadOnly Property Gewählte_Bezeichnung As String
        Get
            Return If(Listenindex < 0, String.Empty, _Bezeichnungen(Listenindex))
        End Get
    End Property

    ''' <summary>The marked row's text as the list shows it, trimmed when Trimmen is set.</summary>
    Public Function Gewählte_Bezeichnung_aus_Anzeige(ByVal Trimmen As Boolean) As String
        If Listenindex < 0 Then Return String.Empty
        Dim Text As String = String.Join(" ", Array.ConvertAll(_Zeilen(Listenindex), Function(o) CStr(o)))
        Return If(Trimmen, Text.Trim, Text)
    End Function

    ''' <summary>The marked values in multi-select mode, in list order.</summary>
    Public ReadOnly Property Gewählte_Kennungen As List(Of String)
        Get
            Dim Liste As New List(Of String)
            For i As Integer = 0 To _Kennungen.Count - 1
                If _Markiert(i) Then Liste.Add(_Kennungen(i))
            Next
            Return Liste
        End Get
    End Property

#End Region

#Region "Bedienung"

    Private Sub Schließen(ByVal Ergebnis As DialogResult)
        If Ergebnis = DialogResult.OK AndAlso Not _Multiselect AndAlso Listenindex < 0 Then Exit Sub
        _DialogResult = Ergebnis
        Me.Hide()
        RaiseEvent Fenster_geschlossen()
    End Sub

    Private Sub Markierung_umschalten()
        If Not _Multiselect OrElse Listenindex < 0 Then Exit Sub
        Dim Zeile As Integer = Gewählter_Index
        _Markiert(Listenindex) = Not _Markiert(Listenindex)
        SmartGrid1.Rows(Zeile)(0) = If(_Markiert(Listenindex), "X", "")
        SmartGrid1.Invalidate()
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        Schließen(DialogResult.OK)
    End Sub

    Private Sub cmdAbbrechen_Click(sender As Object, e As EventArgs) Handles cmdAbbrechen.Click
        Schließen(DialogResult.Cancel)
    End Sub

    Private Sub cmdFilter_Click(sender As Object, e As EventArgs) Handles cmdFilter.Click
        _alle_Zeilen_anzeigen = Not _alle_Zeilen_anzeigen
        Zeilen_füllen()
        SmartGrid1.Focus()
    End Sub

    Private Sub SmartGrid1_DoubleClick(sender As Object, e As EventArgs) Handles SmartGrid1.DoubleClick
        If _Multiselect Then Markierung_umschalten() Else Schließen(DialogResult.OK)
    End Sub

    Private Sub SmartGrid1_KeyDown(sender As Object, e As KeyEventArgs) Handles SmartGrid1.KeyDown, Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                e.Handled = True
                Schließen(DialogResult.OK)
            Case Keys.Escape
                e.Handled = True
                Schließen(DialogResult.Cancel)
            Case Keys.Space
                If _Multiselect Then
                    e.Handled = True
                    Markierung_umschalten()
                End If
        End Select
    End Sub

#End Region

End Class
