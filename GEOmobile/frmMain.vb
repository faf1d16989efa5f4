' Partial form class (MideVo_Controls.Form) that releases its designer component container on
' disposal and declares fields for a splash screen, an overlay form holding a program-info
' control, battery-status refresh state and an array of file entries.
Imports System.IO
Imports MideVo_Controls

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
    Inherits MideVo_Controls.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on explicit disposal, not during finalization.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base dispose runs in both cases.
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer


#Region "Feldvariablen"
    Private _mySplash As frmSplashscreen
    ''' <summary>
    ''' WithEvents lets Handles clauses bind to this overlay form's events.
    ''' </summary>
    Friend WithEvents _Programminfo_OverlayForm As MideVo_Controls.NorbeTia_OverlayForm
    Private _ProgrammInfo As ctrlProgrammInfo
    Private _Batteriestatus_Refresh_Zähler As Integer
    Private _Batteriestatus_Refresh_letzter_AkkuStand As Byte
    Private _Batteriestatus_Refresh_Laden_aktiv As Boolean
    ''' <summary>
    ''' Nothing until an array is assigned.
    ''' </summary>
    Private _Vorhandene_Dateien As FileInfo()

#End Region

End Class
