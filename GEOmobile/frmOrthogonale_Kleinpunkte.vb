' Designer-generated partial form class that releases its component container on disposal and
' declares the state the form keeps: a Kleinpunktberechnung object, points A and E each with
' separate Lage and Höhe fields, a keystroke flag, the last selected control, a current position,
' an edit-mode flag, and the Berechnung being edited with its starting Berechnungsschritt.
Imports NorbeTia.Formeln

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmOrthogonale_Kleinpunkte
    Inherits MideVo_Controls.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is disposed only on an explicit Dispose call (disposing True) and only if
        ' the designer created one.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Base disposal runs in every case, whatever the value of disposing.
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents cmbNeupunktArt_Dummy As ItemCombobox_MideVo
    Friend WithEvents ItemA_XY As Renvaren.Controls.DetailView.Item
    Friend WithEvents ItemE_XY As Renvaren.Controls.DetailView.Item

  Private Const _nicht_definiert As String = "n. def"

  Private _KP_Berechnung As Global.NorbeTia.Formeln.Formeln.Kleinpunktberechnung

  Private _Punkt_A As Punkt
  Private _Punkt_E As Punkt

  Private _Punkt_A_Lage As Lage
  Private _Punkt_A_Höhe As Höhe

  Private _Punkt_E_Lage As Lage
  Private _Punkt_E_Höhe As Höhe

  Private _Verarbeite_Tastendruck As Boolean

  Private _Zuletzt_Selektiertes_Control As Object

  Private _Position_aktuell As Integer
  Private _Bearbeiten_Modus As Boolean

  Private _Berechnung_zum_Bearbeiten As Berechnung
  Private _Berechnung_Ausgangswerte As Berechnungsschritt

  ' ========================================================================================================================
  ' Auswahlhilfe


End Class
