' Holds the designer-managed half of a Windows Forms user control: its component container, the
' Dispose override that releases it, and the WithEvents fields for detail-view items, separator
' labels, numeric and combo-box items, image buttons and a horizontal scroll bar. Alongside these
' sit private state fields for joystick flags, a battery value, a prism list, an abort flag, four
' on/off flags and the last selected button and item.
Imports NorbeTia.Tachymeter

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class ctrlTelemetrieTachymeterMenü_DORTATOR
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit dispose (disposing True); the
        ' Nothing check covers the case where no container exists.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Base disposal runs on both paths and comes after the components, so the control itself
        ' is released last.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers declared with Handles clauses attach to these fields, and
    ''' reassigning a field moves those handlers to the new instance.
    ''' </summary>
    Friend WithEvents ItemPrismaADD As Renvaren.Controls.DetailView.Item
    Friend WithEvents ItemPPM2 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item13 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item14 As Renvaren.Controls.DetailView.Item
    Friend WithEvents lbTrenner1 As Label
    Friend WithEvents lbTrenner2 As Label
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
    ''' These fields start as False, 0 or Nothing until code assigns them, so _Prismen must be
    ''' checked for Nothing before use.
    ''' </summary>
    Private _Joystick_Aktiv As Boolean
    Private _Joystick_genutzt As Boolean
    Private _Joystick_verbunden As Boolean

    Private _Batteriestatus As Double

    Private _Prismen As List(Of Parameter.Prisma_aus_XML)

    Private _ist_abgebrochen As Boolean

    Private _Lockstatus_ein As Boolean
    Private _Tracklight_ein As Boolean
    Private _ATR_ein As Boolean
    Private _Laserpointer_ein As Boolean

    ''' <summary>
    ''' Both references start as Nothing until a selection is stored.
    ''' </summary>
    Private _zuletzt_selektierter_Button As Renvaren.Controls.OutlookControls.ImageButton
    Private _zuletzt_selektiertes_Item As Renvaren.Controls.DetailView.Item

End Class
