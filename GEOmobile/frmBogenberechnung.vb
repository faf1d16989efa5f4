' Designer-side part of the form class: it frees the component container on disposal and declares
' three point-number text boxes, three coordinate detail items and private fields for the
' calculation, edit mode, key handling and the last selected control.
Option Strict On
Option Explicit On

Imports System.Runtime.InteropServices
Imports NorbeTia.Formeln.Formeln
Imports NorbeTia.Sharp
Imports MideVo_Controls
Imports Renvaren.Controls
Imports Renvaren.Controls.DetailView

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmBogenberechnung
    Inherits MideVo_Controls.Form

    'Form überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is checked for Nothing before use, and it is disposed only when disposing
        ' is True, not on the finalizer path.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs in every case, so the form's own resources are released even without
        ' a container.
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets event handlers declared with Handles clauses receive events from these
    ''' boxes.
    ''' </summary>
    Friend WithEvents txtPNR_1 As ItemTextBox_MideVo
    Friend WithEvents txtPNR_2 As ItemTextBox_MideVo
    Friend WithEvents txtPNR_3 As ItemTextBox_MideVo
    Friend WithEvents Item1_XY As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item2_XY As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item3_XY As Renvaren.Controls.DetailView.Item

    Private _Berechnung As NorbeTia.Formeln.Formeln.ZwischenPunktberechnung

    Private _Verarbeite_Tastendruck As Boolean
    Private _Zuletzt_Selektiertes_Control As Object
    Private _Default_LST As String
    Private _Default_HST As String

    Private _Bearbeiten_Modus As Boolean
    Private _Berechnung_zum_Bearbeiten As Berechnung

    Private _Auswahlhilfe_Item As Object ' Welches Item die Auswahlhilfe gerade anzeigt

    Private _Berechnungschritt_Neupunkte As Berechnungsschritt

End Class
