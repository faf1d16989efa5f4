' Partial definition of a tachymeter telemetry menu user control: it declares the child controls
' that are bound to events, the speed constants and the state flags the control keeps, and it
' overrides Dispose. These members hold no values of their own until the control sets them.
Imports Renvaren.Controls.OutlookControls


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ctrlTelemetrieTachymeterMenü_BRIMETO_TPSDK
    Inherits System.Windows.Forms.UserControl

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring these fields WithEvents lets Handles clauses in the class subscribe to them;
    ''' Friend makes them reachable from anywhere in the assembly.
    ''' </summary>
    Friend WithEvents txtLuftdruck As ItemNumeric_MideVo
    Friend WithEvents Item12 As Renvaren.Controls.DetailView.Item
    Friend WithEvents ItemPPM As Renvaren.Controls.DetailView.Item
    Friend WithEvents ItemPrismaADD As Renvaren.Controls.DetailView.Item
    Friend WithEvents ItemPPM2 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item13 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item14 As Renvaren.Controls.DetailView.Item
    Friend WithEvents lbTrenner1 As System.Windows.Forms.Label
    Friend WithEvents lbTrenner2 As System.Windows.Forms.Label
    Friend WithEvents ItemPrismaID As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item15 As Renvaren.Controls.DetailView.Item
    Friend WithEvents txtSuchsektor_H As ItemNumeric_MideVo
    Friend WithEvents txtSuchsektor_V As ItemNumeric_MideVo
    Friend WithEvents Item16 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item17 As Renvaren.Controls.DetailView.Item
    Friend WithEvents ItemRichtungTrenner As Renvaren.Controls.DetailView.Item
    Friend WithEvents ItemRichtungH As Renvaren.Controls.DetailView.Item
    Friend WithEvents ItemRichtungV As Renvaren.Controls.DetailView.Item
    Friend WithEvents ItemMessungTesten As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmdMessung_I As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdMessung_R As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmbMessmodus As ItemCombobox_MideVo
    Friend WithEvents Item18 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item19 As Renvaren.Controls.DetailView.Item
    Friend WithEvents HScrollBar_Joystick_Geschwindigkeit As Renvaren.Controls.ScrollBar.HScrollBar
    Friend WithEvents Item20 As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmbCheckIDModus As ItemCombobox_MideVo

    ''' <summary>
    ''' Per the comment, the unit is the one defined here and is not a round one. Both constants
    ''' equal 1, so the base speed already equals the maximum.
    ''' </summary>
    Private Const _Hz_V_Speed As Double = 1 'MIL/sec (welches hier als Einheit definiert wird, nicht runde!!!)
    Private Const _max_Hz_V_Speed As Double = 1

    ''' <summary>
    ''' Boolean fields start as False, so a new control assumes no active, used or connected
    ''' joystick.
    ''' </summary>
    Private _Joystick_Aktiv As Boolean
    Private _Joystick_genutzt As Boolean

    Private _Joystick_verbunden As Boolean 'enthält die rückmeldung, ob ein Joystick verbunden ist

    Private _Batteriestatus As Double

    Private _Tachymetername_bestimmt As Boolean
    ''' <summary>
    ''' This list stays Nothing until it is assigned, so callers must check it before they read it.
    ''' </summary>
    Private _Prismen As List(Of NorbeTia.Tachymeter.Parameter.Prisma_aus_XML)

    Private _ist_abgebrochen As Boolean

    ''' <summary>
    ''' These four toggle states all start as False.
    ''' </summary>
    Private _Lockstatus_ein As Boolean
    Private _Tracklight_ein As Boolean
    Private _ATR_ein As Boolean
    Private _Laserpointer_ein As Boolean

    Private _Prismensuche_läuft As Boolean

    ''' <summary>
    ''' Both references stay Nothing until a button or item is first selected.
    ''' </summary>
    Private _zuletzt_selektierter_Button As ImageButton
    Private _zuletzt_selektiertes_Item As Renvaren.Controls.DetailView.Item

    Private _Winkelmessung_läuft As Boolean

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Owned components are released only on an explicit Dispose (disposing True), not from the
        ' finalizer path. The base call always runs.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
