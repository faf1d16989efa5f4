' Declares the designer-side part of a form derived from MideVo_Controls.Form, holding the
' designer component container and several per-instance state fields. Dispose frees the container
' only on explicit disposal, then hands off to the base form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMesswerte_Editieren
    Inherits MideVo_Controls.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components stays Nothing when the designer added no components, so the check prevents a
        ' null dereference; on the finalizer path, with disposing False, managed objects are left
        ' alone.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' This runs on both paths, so the base form always performs its own cleanup.
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Private _PageUpDown_Scroll As Integer

    Private _Default_LST As String
    Private _Default_HST As String
    ''' <summary>
    ''' This list has no New, so it starts as Nothing.
    ''' </summary>
    Private _Default_optionale_LSTs As List(Of String)

    Private _Neuauswertung_Abbruch As Boolean
    Private _Berechnung_überspringen As Boolean

    Private _Aktuelle_Berechnung_Index As Integer

    Private _Anzahl_Punkte_berechnet As Integer

    Private Anzahl_zu_berechnende_Neupunkte_Kreisbogenberechnung_als_1_zählen As Boolean

    Private _Neuauswertung_läuft As Boolean
    Private _Update_Zähler As Integer

    ''' <summary>
    ''' These fields have no New, so each starts as Nothing.
    ''' </summary>
    Private _KP_Berechnung As Global.NorbeTia.Formeln.Formeln.Kleinpunktberechnung
    Private _Bogenberechnung As Global.NorbeTia.Formeln.Formeln.ZwischenPunktberechnung
    Private _Bogenschnitt As Global.NorbeTia.Formeln.Formeln.KreisBogenschnitt
    Private _Geraden_Parallelenschnitt As Global.NorbeTia.Formeln.Formeln.Geradenschnitt
    Private _Kreis_Geradenschnitt As Global.NorbeTia.Formeln.Formeln.KreisGeradenschnitt
    Private _Mivimextion_Paßpunkte As Polarpunktberechnung_MideVo.TrafoVar
    Private _Mivimextion As Polarpunktberechnung_MideVo

End Class
