Imports MideVo_LanguageEngine.LanguageEngine
Imports System.Math
Imports System.IO.Compression
Imports GEO_mobile.Punktmatrix
Imports GEO_mobile.Koordinatenmivimextion


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmPunktmatrix
    Inherits MideVo_Controls.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' A False disposing means the call comes from the finalizer, where managed components
        ' may already be collected, so they are released only on an explicit Dispose.
        ' components stays Nothing when the designer placed no component in the container.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs in both cases so the form's own window handle and child controls
        ' are freed even when there is no component container.
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Item6 As Renvaren.Controls.DetailView.Item
    Friend WithEvents chkBerechnungspunkteMarkieren As Renvaren.Controls.DetailView.ItemCheckBox
    Friend WithEvents Item9 As Renvaren.Controls.DetailView.Item
    Friend WithEvents chkKMQGitter As Renvaren.Controls.DetailView.ItemCheckBox
    Friend WithEvents cmdPunktnummern As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents Item10 As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmbAltbestand As ItemCombobox_MideVo

#Region "Variablen"

    'Variablen für die Punktwahl
    Private _Punktwahl_Modus As Boolean 'Legt fest, ob mehrere Punkte gleichzeitig ausgewält werden können
    Private _Punktwahl_Anzahl As Integer 'Muss immer auf die Anzahl der zu ermittelnden Punkte aktualisiert werden
    Private _Punktwahl_Aktuelle_Position As Integer 'Bezieht sich auf die Anzahl:0=erster Punkt,1=zweiter Punkt, etc. => nur wichtig für zweipunktformeln

    'Die folgende Liste enthält beim Anzeigemodus Mivimextion MultiPoint, die aktiven Mivimextionspasspunkte, die den ersten und zweiten 
    'Mivimextionsdurchgang durchlaufen haben! Im aktiven und Multiponit-Transf.Anzeigemodus können dann die entsprechenden PP angezeigt werden, ohne den Algorithmus erneut zu durchlaufen!

    'Die folgenden Variablen dienen dem schnellen Öffnen des Panels PunktMatrix. Der Öffnungsvorgang durchläuft speziell im Modus: Bereiche anzeigen=Aus einen längeren Entscheidungsfindungsprozess,
    'Um diesen zu verkürzen und den Androidnutzer eine schnelleres Öffnungsvorgang zu ermöglichen, weil dort verhältnismäßig kleine Datenmengen zu prozessieren sind, kann das einmalige Durchlaufen der
    'Entscheidungsfindung abgekürzt werden:
    ''' <summary>
    ''' Until assigned, the zoom holds 0 and the scroll position the point (0,0), which cannot
    ''' be told apart from values actually stored as zero.
    ''' </summary>
    Private _Letzte_Zoomstufe As Double
    Private _Letzte_Scrollposition As Drawing.Point

    'Enthält beim Punktwahlmodus die ursprüngliche Beschriftung, des Hinzu-Button
    Private _Hinzu_Button_Beschriftungen() As String
    'Das folgende Array enthält den ursprünglichen Übergabewert:
    'Index=0= Beschriftung Button = Hinzu=Ausgang der Punktmatrix
    'Index=1= Rückgabfunktion für die aufrufende Funktion

    'Aufgrund von Speicherproblemen bei Multipoint-Trafo wird das Verfahren geändert. Die Bezugspunkte werden nicht mehr in PNR und Code getrennt sondern als Gesamtstring betrachtet.
    'Dieser Fehler gilt anscheinend nur für die Version 2.12.1.1:
    'Beim wiederholten Ausführen der Mivimextion, indem man später Passpunkte deaktiviert, kommt es zu keinerlei Speicherproblem! Hier ist also tatsächlich ein unterschied zur 2.11.1.1 festzustellen,
    'wobei die Vermutung nahe liegt, dass es sich um einen Interal ErrorCheck in der SharpDX handelt!

    'Der Cursor muss durch die Punktmatrix bewegt / oder zumindest positioniert werden können:
    'Wird ausschießlich für die Rückgabe an die Disto verwendet! Der Cursor kann entweder an anderen Punkten positioniert werden oder
    'zu deren Bewegung wird das Stylus verwendet und die Scroll_Cursor-Operationen dienen dann lediglich als Unterstützung!
    'Dieser Modus gilt ebenfalls für die Kompassfunktion. Im PunktwahlMode wird der Kompass nicht wie sonst üblich ausgelöst, die aktuelle Cursorposition wird dann verwendet!
    Private _Compass_durch_Punktmatrix_geöffnet As Boolean
    Private _Activated_unterbinden As Boolean
    'Die Genauigkeit muss einstellbar sein, das Verfahren hat Komplexitätsschritte und beinhaltet verschiedene Verfahren, den Umfang und die Genauigkeit des Bereiches einzuschränken.
    'Folgend:
    'Durchmessermethode <= (dx>dy) und DivideVar lässt sich analog spiegeln. Bei der (scrollY>scrollX) müssen die scrollY-Daten anstelle scrollXdaten verwendet werden und 
    'dadurch ergeben sichdie Teiler, die mit Modulo auseinander denieren lassen!

    Private _Projekt_wurde_gewechselt As Boolean

    'Die aktuellen Scroll-Werte (_scrollX,_scrollY) werden ständig aktualisiert. Somit entsteht durch die Addition von CurX und _scrollX unausweichlich ein einheitlicher Berezug uaf die 
    'ursprüngliche Bildgröße! Dies zu gleich ermöglicht, dass die gefundenen Punkte stets wieder abgerufen werden können:
    Private _zuletzt_gewählter_Punkt As Punktmatrix.Punkt
    ''' <summary>
    ''' Like the picked-point list, this stays Nothing until a list is assigned.
    ''' </summary>
    Private _Punktwahl_Punkte_im_Umkreis As List(Of Punktmatrix.Punkt)

    'Diese Variablen dienen der Speicherung der Formgröße und Lage bei Maximierung und Wiederherstellung. Aufgrund der Probleme mit dem Maximieren des Formulars.

    Private _Cache_Size As Drawing.Size 'Aktuelle Größe bei Maximierung kann so festgehalten werden und für das Wiederherstellen verwendet werden!

    ''' <summary>
    ''' Size and Point are structures, so the cached size and location hold (0,0) until the
    ''' first maximize stores them, not Nothing.
    ''' </summary>
    Private _Cache_Location As Drawing.Point


    'Beim Drücken des Linien_+-Buttons wird die bearbeitende Linienart in diesen String übernommen. Die weitere Parametrisierung erfolgt über den Cursor,
    'und wird nach Drücken von OK resettet!

#End Region

End Class
