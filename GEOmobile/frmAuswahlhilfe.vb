''' <summary>
''' The pick list as a dialog of its own (Globale_Objekte.myfrmAuswahlhilfe): point choice by number
''' or near a position. ShowDialog returns OK when a row was taken.
''' </summary>
Public Class frmAuswahlhilfe
    Inherits MideVo_Controls.Form

    Private WithEvents Auswahl As New ctrlAuswahlhilfe

    Public Sub New()
        Me.FormBorderStyle = FormBorderStyle.None
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Size = Auswahl.Size
        Auswahl.Dock = DockStyle.Fill
        Me.Controls.Add(Auswahl)
    End Sub

    ''' <summary>
    ''' Lists the values with up to three more columns. The point data and their position and height
    ''' states run parallel to the values; Standardauswahl marks the rows of the filtered view, which
    ''' the list opens with when Filter_anbieten is set.
    ''' </summary>
    Public Sub init_eigene_Werteliste(ByVal Werte As List(Of String), ByVal Vorwahl As String, ByVal Titel As String,
                                      ByVal Spalte2 As List(Of String), ByVal Spalte3 As List(Of String), ByVal Spalte4 As List(Of String),
                                      ByVal Überschrift1 As String, ByVal Überschrift2 As String, ByVal Überschrift3 As String, ByVal Überschrift4 As String,
                                      ByVal Punktdaten As IList, ByVal Lagestatus As IList, ByVal Höhenstatus As IList,
                                      ByVal Standardauswahl As List(Of Boolean), ByVal Filter_anbieten As Boolean,
                                      ByVal Text_alle As String, ByVal Text_gefiltert As String)
        Auswahl.init_eigene_Werteliste(Nothing, Werte, Vorwahl, Titel, Filter_anbieten, Spalte2, Spalte3, Spalte4,
                                       Überschrift1, Überschrift2, Überschrift3, Überschrift4, Standardauswahl, Text_alle, Text_gefiltert)
        Auswahl.Visible = True
    End Sub

    Public Function Gewählter_Index() As Integer
        Return Auswahl.Gewählter_Index
    End Function

    Public Function Gewählte_Bezeichnung() As String
        Return Auswahl.Gewählte_Bezeichnung
    End Function

    Public ReadOnly Property Punktwahl_alle_Punkte_werden_gelistet As Boolean
        Get
            Return Auswahl.Punktwahl_alle_Punkte_werden_gelistet
        End Get
    End Property

    Private Sub frmAuswahlhilfe_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Auswahl.SmartGrid1.Focus()
    End Sub

    Private Sub Auswahl_Fenster_geschlossen() Handles Auswahl.Fenster_geschlossen
        Me.DialogResult = Auswahl.DialogResult
    End Sub

End Class
