' Declares the designer-side part of a user control: its disposal, its form controls (progress
' bars, detail-view items, numeric inputs, a prism combo box, a photo link, a camera picture box),
' two Hz/V speed constants and the control's runtime state. The state covers joystick use, lock,
' tracklight, ATR, laser pointer, the last selected button and item, a prism list and a camera
' bitmap.
Imports System.ComponentModel
Imports NorbeTia.Tachymeter
Imports GEO_mobile.NorbeTia_Tachymeter
Imports GEO_mobile.NorbeTia_Tachymeter.Formeln
Imports NorbeTia.GNSS.Formeln
Imports System.Runtime.InteropServices

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ctrlTelemetrieTachymeterMenü_ALRINOR_TPS_TS
    Inherits System.Windows.Forms.UserControl

    'ACHTUNG: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit Dispose call, and components stays
        ' Nothing when the designer created no components, so both checks are needed.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call always runs, so the UserControl releases its own resources even when no
        ' components exist.
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents pgb_V As Renvaren.Controls.ProgressBar.ProgressBar
    Friend WithEvents Item8 As Renvaren.Controls.DetailView.Item
    Friend WithEvents ItemRichtung As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item10 As Renvaren.Controls.DetailView.Item
    Friend WithEvents ItemZenit As Renvaren.Controls.DetailView.Item
    Friend WithEvents ItemPageBreak_MideVo4 As ItemPageBreak_MideVo
    Friend WithEvents Item11 As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmbPrisma As ItemCombobox_MideVo
    Friend WithEvents ItemPrismaADD As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item12 As Renvaren.Controls.DetailView.Item
    Friend WithEvents txtTemperatur As ItemNumeric_MideVo
    Friend WithEvents Item13 As Renvaren.Controls.DetailView.Item
    Friend WithEvents txtLuftdruck As ItemNumeric_MideVo
    Friend WithEvents Item14 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item15 As Renvaren.Controls.DetailView.Item
    Friend WithEvents ItemPPM As Renvaren.Controls.DetailView.Item
    Friend WithEvents ItemPPM2 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item16 As Renvaren.Controls.DetailView.Item
    Friend WithEvents ItemPageBreak_MideVo5 As ItemPageBreak_MideVo
    Friend WithEvents Item17 As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmdFoto As ItemLink_MideVo
    Friend WithEvents picKamera As System.Windows.Forms.PictureBox
    Friend WithEvents pbBatterie As Renvaren.Controls.ProgressBar.ProgressBar

    Const Text_ATR_fest As String = "laut INI"

    ''' <summary>
    ''' The maximum is twenty times this value (0.5 / 0.025 = 20).
    ''' </summary>
    Const _Hz_V_Speed As Double = 0.025
    Const _max_Hz_V_Speed As Double = 0.5 ' 0,5°

    Dim _Joystick_Aktiv As Boolean  ' Joystick wurde aktiviert, kann immer noch inaktiv sein
    Dim _Joystick_genutzt As Boolean 'Joystick wurde mindestens einbmal benutzt
    Dim _Joystick_verbunden As Boolean ' Joystick hat mindestens einmal Daten geliefert
    Dim _Batteriestatus As Double


    ''' <summary>
    ''' Like the other Boolean fields, this starts as False until code sets it.
    ''' </summary>
    Dim _ist_abgebrochen As Boolean


    ''' <summary>
    ''' These four device switch states all start as False.
    ''' </summary>
    Dim _Lockstatus_ein As Boolean
    Dim _Tracklight_ein As Boolean
    Dim _ATR_ein As Boolean
    Dim _Laserpointer_ein As Boolean


    ''' <summary>
    ''' Both references are Nothing until a button or item is stored.
    ''' </summary>
    Dim _zuletzt_selektierter_Button As Renvaren.Controls.OutlookControls.ImageButton
    Dim _zuletzt_selektiertes_Item As Renvaren.Controls.DetailView.Item
    ''' <summary>
    ''' Declared without New, so the list is Nothing until a list is assigned.
    ''' </summary>
    Dim _Prismen As List(Of Global.NorbeTia.Tachymeter.Parameter.Prisma_aus_XML)
    ''' <summary>
    ''' Holds a Bitmap reference; it is Nothing until an image is assigned.
    ''' </summary>
    Dim _Kamerafoto As Bitmap

End Class
