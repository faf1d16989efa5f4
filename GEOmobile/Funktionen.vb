' Shared helpers for DetailView_MideVo forms, plus error reporting and logging. The helpers set
' the colour, enabled and read-only state of a detail view and move its selection between items
' and pages in response to navigation and letter keys. Fehlerdialog first writes the exception to
' the log through Fehler_Log_Datei_schreiben, then builds a message with a hint for known error
' types and a shortened stack trace, and shows it in a Renvaren message box. If that box fails,
' the standard MessageBox shows the same text. The shared fields hold class-wide state, such as
' overlay forms, colour and line-style caches, and re-entrancy and cancel flags.
Option Strict Off
Option Explicit On

Imports Renvaren.Controls.DetailView
Imports System.IO
Imports GEO_mobile.Globale_Objekte.Koordinatensystem
Imports System.Reflection
Imports Renvaren.Controls
Imports Renvaren.Controls.AdvancedList.TemplateDesigner
Imports NorbeTia
Imports NorbeTia.TPunktart_Filter.cTPunkt_Filter
Imports System.Drawing.Drawing2D
Imports GEO_mobile.Globale_Objekte
Imports NorbeTia.Basis.Funktionen
Imports NorbeTia.Disto
Imports NorbeTia.Sharp
Imports GEO_mobile.Funktionen.Detailview_GeoInt_Kalender
Imports NorbeTia.IniFile
Imports System.Drawing.Imaging
Imports System.Xml.XPath
Imports NorbeTia.TDarstellung.cMerkmale
Imports NorbeTia.TDarstellung
Imports GEO_mobile.Funktionen.GemeinsamerNullpunkt
Imports NorbeTia.TPunkt.cVi

Partial Public NotInheritable Class Funktionen

  Public Const UserControls_Update_Intervall_ms As Integer = 10
  Private Shared _Hilfspunkte_GST As String = Nothing
  Private Shared _Hilfspunkte_berücksichtigen As Boolean
  Private Shared _Titel_Backcolor_alt As Color = Color.FromArgb(234, 186, 139)
  Private Shared _Titel_Backcolor_neu As Color = Color.FromArgb(255, 200, 140)

  Private Shared _Punkt_Global_aktualisieren_Demo_Warnung_angezeigt As Boolean

  Private Shared _skalierte_Forms As New List(Of Form)
  Private Shared _Skalierung_einmalige_Parameter_durchgeführt As Boolean = False
  Private Shared _Skalierung_DPI_Faktor As Single = 0
  Private Shared _Hinweis_mit_Timeout_geschlossen As Boolean = False
  Private Shared _Hinweis_mit_Timeout_abgebrochen As Boolean = False

  Private Shared _Punktdetails_OverlayForm_abgebrochen As Boolean = False
  Private Shared _RTF_OverlayForm_abgebrochen As Boolean = False
  Private Shared _TelemetrieTachymeter_Menü_OverlayForm_abgebrochen As Boolean = False
  Private Shared _TelemetrieTachymeter_Menü_zuletzt_angezeigte_Seite As Integer = 0
  Private Shared _TelemetrieTachymeter_Menü_läuft As Boolean = False
  Private Shared _Tachymeter_Spezialmenü_OverlayForm_abgebrochen As Boolean = False
  Private Shared _OpenSave_FileDialog_OverlayForm_abgebrochen As Boolean = False

  ''' <summary>
  ''' These request and response paths are combined once, when the shared fields are initialized, so
  ''' a later change to Globale_Objekte.ProgrammPfad does not affect them.
  ''' </summary>
  Private Shared _Dateiname_Request As String = IO.Path.Combine(Globale_Objekte.ProgrammPfad, "request.gi")
  Private Shared _Dateiname_Request_2 As String = IO.Path.Combine(Globale_Objekte.ProgrammPfad, "request_2.gi")
  Private Shared _Dateiname_Response As String = IO.Path.Combine(Globale_Objekte.ProgrammPfad, "response.gi")

  Private Shared _Form_HardwareKeys_Handler As Form_Hardwarekeys_Handler
  Friend Shared WithEvents _Form_HardwareKeys_frm As Form
  Friend Shared WithEvents _Hinweis_mit_Timeout As ctrlHinweis_mit_Timeout
  Friend Shared WithEvents _Hinweis_mit_Timeout_OverlayForm As GeoInt_Controls.NorbeTia_OverlayForm
  Friend Shared WithEvents _Punktdetails_OverlayForm As GeoInt_Controls.NorbeTia_OverlayForm
  Friend Shared WithEvents _RTF_OverlayForm As GeoInt_Controls.NorbeTia_OverlayForm
  Friend Shared WithEvents _TelemetrieTachymeter_Menü_OverlayForm As GeoInt_Controls.NorbeTia_OverlayForm
  Friend Shared WithEvents _Tachymeter_Spezialmenü_OverlayForm As GeoInt_Controls.NorbeTia_OverlayForm
  Friend Shared WithEvents _OpenSave_FileDialog_OverlayForm As GeoInt_Controls.NorbeTia_OverlayForm

  Shared _Symbolcodes As List(Of Globale_Objekte.Auswahlhilfe.XML_Objekt)

  Shared _Farbe_zu_GST As New Dictionary(Of String, Color)
  Shared _Farbe_zu_DES As New Dictionary(Of String, Color)

  Shared _Linienarten_G8L_CaseSensitive As New List(Of Linienart_G8L)
  Shared _Linienarten_G8L_ToLower As New List(Of Linienart_G8L)
  Shared _Linienart_Pen As New Dictionary(Of String, Pen)
  Shared _Linienart_Standard_laut_INI As String = ""
  Shared _bekannte_Linienarten As New HashSet(Of String)
  Friend Shared WithEvents _myAuswahlhilfe As ctrlAuswahlhilfe
  Friend Shared WithEvents _myAuswahlhilfe_OverlayForm As GeoInt_Controls.NorbeTia_OverlayForm
  Friend Shared WithEvents _OverlayForm_Punktnavigation As GeoInt_Controls.NorbeTia_OverlayForm
  Shared _myPunktnavigation As ctrlPunktnavigation
  Friend Shared WithEvents _myFotodialog As ctrlFotos
  Friend Shared WithEvents _myFotodialog_OverlayForm As GeoInt_Controls.NorbeTia_OverlayForm
  Friend Shared WithEvents _Achsabsteckung_Maße_Control As ctrlAchsabsteckung_Maße
  Friend Shared WithEvents _Achsabsteckung_Maße_Overlayform As GeoInt_Controls.NorbeTia_OverlayForm

  Private Const _RegistryPfad_GEOINT As String = "Software\IXRITRA\GEOINT_Mobile"

  Private Shared _myAuswahlhilfe_OverlayForm_abgebrochen As Boolean = False
  Private Shared _myAuswahlhilfe_getroffene_Auswahl As String = String.Empty

  Private Shared _myFotodialog_OverlayForm_abgebrochen As Boolean = False

  Public Shared Text_kein_Mivimextionssatz As String = "ohne Trafo"
  Private Shared _PNR_Eingabefeld_PunktInfo_Typ As String = ""

  Private Shared _ist_Hochformat_Bildschirm As Integer = -1


  Private Shared _PerformClick_wird_durchgeführt As Boolean = False
  Public Const Geo8_Export_Schnittstellenversion As Integer = 1

  <CLSCompliant(False)>
  Public Shared _Sicherung_ZeitStempel As Long = 0
  <CLSCompliant(False)>
  Public Shared _Sicherung_Aktiv As String = Nothing
  Private Shared _myWarten As ctrlBitteWarten = Nothing
  Private Shared _Disto_initialisieren_läuft As Boolean = False
  Private Shared _Default_Antennenhöhe_ermittelt As Boolean = False
  ''' <summary>
  ''' Starts as NaN, which compares unequal to every value including itself, so any test of it must
  ''' use Double.IsNaN rather than "=".
  ''' </summary>
  Private Shared _Default_Antennenhöhe As Double = Double.NaN
  Private Shared _Default_Reflektorhöhe_ermittelt As Boolean = False
  Private Shared _Default_Reflektorhöhe As Double = Double.NaN

  ''' <summary>
  ''' Searches depth-first and checks the parent before its children. The first focused control
  ''' found in Controls order is returned, and Nothing if no control in the subtree has focus.
  ''' </summary>
  Public Shared Function ActiveControl(Parent As Control) As Control
    ' Geht alle Kinder des Parents bzw. in deren Kindern rekursiv durch, um festzustellen, welches Control den Focus hat
    Dim ctrl As Control

    If Parent.Focused Then
      Return Parent
    Else
      For i As Integer = 0 To Parent.Controls.Count - 1
        ctrl = ActiveControl(Parent.Controls(i))
        If ctrl IsNot Nothing Then
          Return ctrl
        End If
      Next
    End If

    Return Nothing
  End Function

  Public Shared Sub Detailview_Enabled(ByRef Detailview As DetailView_MideVo, Enabled As Boolean)
    ' Aktiviert oder inaktiviert die über die gesamte Detailview  aller Items
    Dim myItem As Renvaren.Controls.DetailView.Item
    For i As Integer = 0 To Detailview.Items.Count - 1
      myItem = Detailview.Items(i)
      ' Only items whose label and text backgrounds are both transparent are recoloured, so items
      ' with their own background colours keep their foreground colours in both states.
      If myItem.LabelBackColor = Color.Transparent AndAlso
        myItem.TextBackColor = Color.Transparent Then
        myItem.LabelForeColor = If(Enabled, Color.Black, Color.Gray)
        myItem.TextForeColor = If(Enabled, Color.Black, Color.Gray)
      End If
      myItem = Nothing
    Next
    ' DisabledForeColor is set before Enabled changes, so the new grey or black already applies
    ' when the control redraws for the new state.
    Detailview.DisabledForeColor = If(Enabled, Color.Black, Color.Gray)
    ' Hier wird entsprechend festgelegt, ob sich die Detailview grau (disabled) oder dunkel (enabled) darstellen soll
    Detailview.Enabled = Enabled
  End Sub

  ''' <summary>
  ''' Only text box, numeric and link items get the flag. Items of any other type keep their current
  ''' ReadOnly state.
  ''' </summary>
  Public Shared Sub Detailview_ReadOnly(ByRef Detailview As DetailView_MideVo, Read_Only As Boolean)
    For i As Integer = 0 To Detailview.Items.Count - 1
      If TypeOf Detailview.Items(i) Is ItemTextBox_MideVo Then
        DirectCast(Detailview.Items(i), ItemTextBox_MideVo).ReadOnly = Read_Only
      ElseIf TypeOf Detailview.Items(i) Is ItemNumeric_MideVo Then
        DirectCast(Detailview.Items(i), ItemNumeric_MideVo).ReadOnly = Read_Only
      ElseIf TypeOf Detailview.Items(i) Is ItemLink_MideVo Then
        DirectCast(Detailview.Items(i), ItemLink_MideVo).ReadOnly = Read_Only
      End If
    Next
  End Sub

  ''' <summary>
  ''' Returns True when an item was selected. It returns False when no later (or earlier) item
  ''' qualifies, or when an exception occurred, which is logged. An item qualifies if it is visible,
  ''' is enabled, has a non-empty label and has a name that does not start with "header" in any
  ''' case.
  ''' </summary>
  Public Shared Function Detailview_Focus_NächstesControl(ByRef Detailview1 As DetailView_MideVo, _
                                                   Optional Rückwärts As Boolean = False, _
                                                   Optional nur_auf_aktuellem_Reiter As Boolean = False, _
                                                   Optional Readonly_überspringen As Boolean = False) As Boolean
    ' Geht die Detailview durch und setzt den SelectedItem auf das nächstes Control das im Parent-Child-Konzept ein Kind des Formulars ist.
    ' Readonly_überspringen bewirkt, dass Controls, die "read-only" sind, nicht ausgewählt werden.
    Try
      Dim AktuellerIndex As Integer
      Dim Index1 As Integer
      Dim Index2 As Integer
      ' With nothing selected, AktuellerIndex and Index1 stay 0, so a forward search starts at the
      ' very first item.
      If Detailview1.SelectedItem IsNot Nothing Then
        AktuellerIndex = Detailview1.SelectedItem.Index
      End If
      Dim Aenderung As Integer = 1
      If Not Rückwärts Then
        If Detailview1.SelectedItem IsNot Nothing Then
          ' Example: item 4 is selected and the view has 10 items, so a forward search over all
          ' items checks indexes 5 to 9.
          Index1 = AktuellerIndex + 1
        End If
        If nur_auf_aktuellem_Reiter Then
          ' The index of the last item on the current page. This limits the forward search to the
          ' current tab.
          Index2 = Detailview1.CurrentPage(Detailview1.CurrentPage.Count - 1).Index
        Else
          Index2 = Detailview1.Items.Count - 1
        End If
      Else
        ' For a backward search Index2 stays 0 unless the search is limited to the current page,
        ' in which case it is the index of that page's first item.
        If AktuellerIndex > 0 Then
          Index1 = AktuellerIndex - 1
        End If
        If nur_auf_aktuellem_Reiter Then Index2 = Detailview1.CurrentPage(0).Index
        Aenderung = -1
      End If
      For index As Integer = Index1 To Index2 Step Aenderung
        With Detailview1.Items(index)
          If .Visible AndAlso .Enabled AndAlso
            .Label <> String.Empty AndAlso Not .Name.ToLower.StartsWith("header") Then
            ' Only numeric and text box items are checked for ReadOnly here. Link items are never
            ' skipped on that ground.
            If Readonly_überspringen Then
              If TypeOf Detailview1.Items(index) Is ItemNumeric_MideVo Then
                If DirectCast(Detailview1.Items(index), ItemNumeric_MideVo).ReadOnly Then
                  Continue For
                End If
              ElseIf TypeOf Detailview1.Items(index) Is ItemTextBox_MideVo Then
                If DirectCast(Detailview1.Items(index), ItemTextBox_MideVo).ReadOnly Then
                  Continue For
                End If
              End If
            End If
            Detailview1.SelectedItem = Detailview1.Items(index)
            Return True
          End If
        End With
      Next
    Catch ex As Exception
      Fehler_Log_Datei_schreiben(ex, "Hinweis: nächstes DV-Item konnte nicht ermittelt bzw. angewählt werden!")
    End Try
    Return False
  End Function

  ''' <summary>
  ''' Moves one tab in the chosen direction and skips tabs whose paging item is disabled or hidden.
  ''' If the search runs past either end, nothing changes, so there is no wrap-around. Example: with
  ''' 3 pages and page 2 current, moving forward gives Index 3, so the loop and the If both fail.
  ''' </summary>
  Public Shared Sub Detailview_Reiter_per_F_Taste_wechseln(ByRef DV As DetailView_MideVo, zur_nächsten_Reiterkarte As Boolean)
    Dim Index As Integer = DV.CurrentPageIndex + If(zur_nächsten_Reiterkarte, 1, -1)
    While Index >= 0 AndAlso Index <= DV.PageCount - 1
      If (DV.Pages(Index).PagingItem.Enabled AndAlso
      DV.Pages(Index).PagingItem.Visible) Then
        Exit While
      End If
      Index += If(zur_nächsten_Reiterkarte, 1, -1)
    End While
    ' Suche mit While, bei der 1. Reiterkarte nach rechts CurrentPageIndex=0 erst um 2 erhöhen, 2. Page ist disabled
    If Index >= 0 AndAlso Index <= DV.PageCount - 1 Then
      DV.CurrentPageIndex = Index
      ' Called with its defaults, so the first qualifying item of the newly shown tab becomes
      ' selected.
      Detailview_Selektiere_erstes_oder_letztes_Item_auf_aktuellem_Reiter(DV)
      DV.Update()
    End If
  End Sub

  ''' <summary>
  ''' Re-entrancy guard. Any call made while a search is running returns at once. Each early exit
  ''' resets the flag explicitly. After an exception, the reset at the end of the Sub runs because
  ''' the Catch does not rethrow.
  ''' </summary>
  Private Shared Detailview_Selektiere_erstes_oder_letztes_Item_auf_aktuellem_Reiter_Suche_läuft As Boolean = False

  Public Shared Sub Detailview_Selektiere_erstes_oder_letztes_Item_auf_aktuellem_Reiter(ByRef Detailview1 As DetailView_MideVo, _
                                                                                  Optional Nur_falls_noch_kein_Item_auf_aktuellem_Reiter_gewählt As Boolean = False, _
                                                                                  Optional letztes_Item As Boolean = False, _
                                                                                  Optional PageIndex As Integer = -1)
    ' Geht die Detailview durch und setzt den SelectedItem auf das erste bzw. letzte Control das im Parent-Child-Konzept ein Kind des Formulars ist.
    ' Selektiert das erste Item der Seite mit Index=PageIndex,
    ' wenn PageIndex=-1, CurrentPage
    If Detailview_Selektiere_erstes_oder_letztes_Item_auf_aktuellem_Reiter_Suche_läuft Then Exit Sub
    Detailview_Selektiere_erstes_oder_letztes_Item_auf_aktuellem_Reiter_Suche_läuft = True
    Try
      Dim Reiterkarte As Renvaren.Controls.DetailView.Page
      ' An out-of-range PageIndex raises an exception from Pages. The exception is caught and the
      ' current page is used instead.
      If PageIndex >= 0 Then
        Try
          Reiterkarte = Detailview1.Pages(PageIndex)
        Catch ex As Exception
          Reiterkarte = Detailview1.CurrentPage
        End Try
      Else
        Reiterkarte = Detailview1.CurrentPage
      End If
      If Reiterkarte Is Nothing Then
        Detailview_Selektiere_erstes_oder_letztes_Item_auf_aktuellem_Reiter_Suche_läuft = False
        Exit Sub
      End If
      ' When only an empty selection should be filled, an existing selection that already lies on
      ' the target tab is left untouched.
      If Nur_falls_noch_kein_Item_auf_aktuellem_Reiter_gewählt AndAlso Detailview1.SelectedItem IsNot Nothing Then
        For i As Integer = 0 To Reiterkarte.Count - 1
          If Detailview1.SelectedItem Is Reiterkarte.Item(i) Then
            ' bereits selektiertes Item gehört schon zur derzeitigen Reiterkarte
            Detailview_Selektiere_erstes_oder_letztes_Item_auf_aktuellem_Reiter_Suche_läuft = False
            Exit Sub
          End If
        Next
      End If
      ' Example: FirstIndex 6 and Count 4 give ItemCount 3. A forward pass then scans items 6 to
      ' 9, and a backward pass scans items 9 to 6.
      Dim FirstItem As Integer = Reiterkarte.FirstIndex
      Dim ItemCount As Integer = Reiterkarte.Count - 1
      ' The selection is cleared before the scan, so if no item on the tab qualifies, the view
      ' ends up with nothing selected.
      Detailview1.SelectedItem = Nothing
      Dim Startindex As Integer
      Dim StopIndex As Integer
      Dim Schrittweite As Integer
      If Not letztes_Item Then
        Startindex = FirstItem
        StopIndex = FirstItem + ItemCount
        Schrittweite = +1
      Else
        Startindex = FirstItem + ItemCount
        StopIndex = FirstItem
        Schrittweite = -1
      End If
      For n As Integer = Startindex To StopIndex Step Schrittweite
        Dim myItem As Renvaren.Controls.DetailView.Item = Detailview1.Items(n)
        If myItem IsNot Nothing Then
          With myItem
            If .Visible AndAlso .Enabled AndAlso
              .Label IsNot Nothing AndAlso .Label <> String.Empty AndAlso
              Not .Name.ToLower.StartsWith("header") Then
              Detailview1.Focus()
              Detailview1.SelectedItem = myItem
              myItem.SetFocus()
              Exit For
            End If
          End With
        End If
      Next
    Catch ex As Exception
      ' Exceptions only break into an attached debugger. Otherwise they are ignored, and the guard
      ' flag is still reset below.
      If Debugger.IsAttached Then Debugger.Break()
    End Try
    Detailview_Selektiere_erstes_oder_letztes_Item_auf_aktuellem_Reiter_Suche_läuft = False
  End Sub

  ''' <summary>
  ''' Returns True after showing the first other visible and enabled tab that matches Key, in page
  ''' order. A view with a single page always returns False. Page texts are lower-cased before
  ''' comparison, so only a lower-case Key can match.
  ''' </summary>
  Public Shared Function Detailview_Reiter_per_Tastendruck_wechseln(Detailview As DetailView_MideVo, _
                                                             Key As String) As Boolean
    ' Der Text der Reiterkarten wird auch mit Vorsatz "&" berücksichtigt
    If Detailview.Pages.Count > 1 Then
      ' Vorab festlegen, welche Taste welche Reiterkarte im Detailview aufruft
      Dim ReiterTasten As New List(Of String)
      Dim PagesNotOrdered As Boolean
      ' Hotkeys are collected only when the view shows prefixes. Each page gets the character
      ' after its first "&", or else the first character of its trimmed text. Example: pages
      ' "&Lage" and "Hö&he" get the keys "l" and "h".
      If Not Detailview.PagesNoPrefix Then
        For i As Integer = 0 To Detailview.Pages.Count - 1
          If Detailview.Pages(i).Text.Contains("&") Then
            ' One "&" in any page text is enough to switch every page to the hotkey list. Without
            ' one, a page matches when its trimmed, lower-cased text starts with Key, which also
            ' allows a Key longer than one character.
            PagesNotOrdered = True
            ReiterTasten.Add(Detailview.Pages(i).Text.Substring(Detailview.Pages(i).Text.IndexOf("&") + 1, 1).ToLower())
          Else
            ReiterTasten.Add(Detailview.Pages(i).Text.Trim().Substring(0, 1).ToLower())
          End If
        Next
      End If
      For i As Integer = 0 To Detailview.Pages.Count - 1
        If i <> Detailview.CurrentPageIndex Then
          With Detailview.Pages(i)
            If .PagingItem.Visible AndAlso
              .PagingItem.Enabled Then
              If Not PagesNotOrdered Then
                ' Reiterkarten sind alphabetisch geordnet
                If .Text.Trim.ToLower.StartsWith(Key) Then
                  .Show()
                  Return True
                End If
              Else
                ' Reiterkarten sind NICHT / NICHT MEHR alphabetisch geordnet
                If ReiterTasten(i) = Key Then
                  .Show()
                  Return True
                End If
              End If
            End If
          End With
        End If
      Next
    End If
    Return False
  End Function

#Region " Key und KeyUp Hardwaretasten "


  ''' <summary>
  ''' Checks the message case-insensitively in a fixed order, and the first match wins. The
  ''' "Schwerwiegender Fehler: " prefix is added only for the disk and memory cases, and only when
  ''' the caller has no info text of its own. The battery hint never gets the prefix, and unknown
  ''' errors yield an empty string.
  ''' </summary>
  Private Shared Function Fehlerbeschreibung_Informationen_je_nach_Fehlerart_ergänzen(ex As Exception, Meldung_hat_noch_keinen_Infotext As Boolean) As String
    If ex.Message.ToLower.Contains("disk i/o error") Then
      Return If(Meldung_hat_noch_keinen_Infotext, "Schwerwiegender Fehler: ", "") & _
      "Datenbankzugriff fehlgeschlagen - bitte NorbeTia beenden und das Projekt erneut öffnen!"
    ElseIf ex.Message.ToLower.Contains("out of memory") OrElse _
      ex.Message.ToLower.Contains("outofmemory") OrElse _
      ex.Message.ToLower.Contains("waveheader") Then
      Return If(Meldung_hat_noch_keinen_Infotext, "Schwerwiegender Fehler: ", "") & _
      "Nicht genügend Hauptspeicher verfügbar - bitte beenden Sie umgehend NorbeTia und starten das Gerät neu."
    ElseIf ex.Message.ToLower.Contains("surveytools_") AndAlso _
      ex.Message.ToLower.Contains("nopower") Then
      Return "Die Batterie des Zielgerätes ist zu schwach um eine Verbindung aufzubauen."
    End If
    Return String.Empty
  End Function

  Public Shared Sub Fehlerdialog(ex As Exception, _
                          Optional InfoText As String = "")
    ' The wait cursor is remembered and replaced by the default cursor while the dialog is open,
    ' then restored at the end.
    Dim WaitCursor As Boolean = Cursor.Current Is Cursors.WaitCursor
    If WaitCursor Then Cursor_Default()
    ' The error is logged before anything is shown, so it is recorded even if building or showing
    ' the dialog fails.
    Fehler_Log_Datei_schreiben(ex, InfoText, True)
    Application.DoEvents() ' anstatt DoEvents
    Dim Fehlermeldung_Messagebox_Langtext As New System.Text.StringBuilder
    ' With an info text, the hint is appended directly after it. Without one, the hint stands
    ' alone, and it is left out entirely when it is empty.
    If Not String.IsNullOrWhiteSpace(InfoText) Then
      Fehlermeldung_Messagebox_Langtext.Append((InfoText & _
        Fehlerbeschreibung_Informationen_je_nach_Fehlerart_ergänzen(ex, False)) & _
        System.Environment.NewLine & System.Environment.NewLine)
    Else
      Dim StringTemp As String = Fehlerbeschreibung_Informationen_je_nach_Fehlerart_ergänzen(ex, True)
      If Not String.IsNullOrWhiteSpace(StringTemp) Then
        Fehlermeldung_Messagebox_Langtext.Append(StringTemp & System.Environment.NewLine & System.Environment.NewLine)
      End If
    End If
    Fehlermeldung_Messagebox_Langtext.Append(("Fehler: " & ex.Message) & System.Environment.NewLine & System.Environment.NewLine)
    If ex.StackTrace IsNot Nothing Then
      Dim zeilenanzahl As Integer = 0
      Dim Zeilen() As String = Split(ex.StackTrace, System.Environment.NewLine)
      For Each Zeile As String In Zeilen
        ' With a debugger attached or ist_IXRITRA_Lizenz, the full line is shown. Otherwise
        ' everything from " in " onward is cut off.
        If System.Diagnostics.Debugger.IsAttached OrElse Funktionen.ist_IXRITRA_Lizenz() Then
          Fehlermeldung_Messagebox_Langtext.AppendLine(Zeile)
        Else
          If Zeile.Contains(" in ") Then
            Fehlermeldung_Messagebox_Langtext.AppendLine(Zeile.Substring(0, Zeile.IndexOf(" in ")))
          Else
            Fehlermeldung_Messagebox_Langtext.AppendLine(Zeile)
          End If
        End If
        zeilenanzahl = zeilenanzahl + 1
        If zeilenanzahl = 5 Then
          Fehlermeldung_Messagebox_Langtext.AppendLine("...")
          Exit For
        End If
      Next
    End If
    ' The Renvaren title font is a shared setting, so it is saved here and restored after the dialog.
    ' TopMost is set but not reset.
    Dim TitelfontTemp As Font = Renvaren.Controls.MessageBox.MessageBoxEx.Settings.TitleFont
    Dim TitelfontNeu As Font = Nothing
    Try
      ' Example: a scaling factor of 1.5 gives 10.5. CInt rounds halves to the even number, so the
      ' title font is 10 pt.
      TitelfontNeu = New Font("Tahoma", CInt(7 * Globale_Objekte.Skalierungsfaktor_Y), FontStyle.Regular)
      Renvaren.Controls.MessageBox.MessageBoxEx.Settings.TitleFont = TitelfontNeu
      Renvaren.Controls.MessageBox.MessageBoxEx.Settings.TopMost = True
      Messagebox_mit_Standardbuttons_anzeigen(Fehlermeldung_Messagebox_Langtext.ToString, MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Exclamation, CType(-1, MessageBoxDefaultButton))
    Catch ex2 As Exception
      ' If the Renvaren message box fails, the standard MessageBox shows the same text.
      System.Windows.Forms.MessageBox.Show(Fehlermeldung_Messagebox_Langtext.ToString, _
                      "NorbeTia", MessageBoxButtons.OK, _
                      MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
    End Try
    ' Restored after both the Renvaren path and the fallback path. Only then is the temporary font
    ' disposed, once the shared settings no longer point to it.
    Renvaren.Controls.MessageBox.MessageBoxEx.Settings.TitleFont = TitelfontTemp
    If TitelfontNeu IsNot Nothing Then TitelfontNeu.Dispose()
    If WaitCursor Then Cursor_Waitcursor()
  End Sub

  ''' <summary>
  ''' Appends one entry with this layout: a timestamp with an optional project, the assembly
  ''' version, an optional info line and the message. The message is labelled "(LOG)" when no
  ''' message box was shown. Then come the OS full name, the UI culture display name, the OS
  ''' version, free and total RAM, and the stack trace, or two blank lines if there is none,
  ''' followed by a blank separator line. Errors while writing are swallowed.
  ''' </summary>
  Public Shared Sub Fehler_Log_Datei_schreiben(ex_Log As Exception, _
                                         Optional InfoText As String = "", _
                                         Optional Fehler_Messagebox_wurde_angezeigt As Boolean = False)
    Dim Logdatei As String = IO.Path.Combine(Globale_Objekte.ParameterPfad, "GeoInt_Fehlerlog.txt")
    Dim myFile As IO.FileStream = Nothing
    Dim s As IO.StreamWriter = Nothing
    Try
      ' FileShare.ReadWrite allows other readers and writers to keep the log open while this entry
      ' is appended.
      myFile = New IO.FileStream(Logdatei, System.IO.FileMode.Append, IO.FileAccess.Write, IO.FileShare.ReadWrite)
      ' Once the log exceeds 2097152 bytes (2 MiB), the stream is reopened with Truncate. This
      ' empties the file, and the current entry starts a new log.
      If myFile.Length > 2097152 Then
        Try
          myFile.Close()
        Catch
        End Try
        Try
          myFile.Dispose()
        Catch
        End Try
        myFile = Nothing
        myFile = New IO.FileStream(Logdatei, System.IO.FileMode.Truncate,
                                   IO.FileAccess.Write, IO.FileShare.ReadWrite)
      End If
      s = New IO.StreamWriter(myFile, System.Text.Encoding.Default)
      s.AutoFlush = True
      s.WriteLine(Now.ToString("dd.MM.yyyy HH:mm") & " Uhr" &
                  If(Globale_Objekte.Projektname = "", "", ", Projekt: '" & Meßstapelindex_aktuellen_Dateinamen_ermitteln(-1, True) & "'"))
      s.WriteLine("Version: " & System.Reflection.Assembly.GetExecutingAssembly.GetName.Version.ToString)
      If InfoText <> "" Then
        s.WriteLine("Info: " & InfoText)
      End If
      s.WriteLine(If(Fehler_Messagebox_wurde_angezeigt, "Fehlerbeschreibung: ", "Fehlerbeschreibung (LOG): ") & ex_Log.Message)
      s.WriteLine("OEM: '" & My.Computer.Info.OSFullName &
                  "', PlatformName: '" & My.Computer.Info.InstalledUICulture.DisplayName &
                  "', Manufacturer: '" & My.Computer.Info.OSVersion & "'")
      ' The RAM query has its own Try, so a failure there still lets the stack trace and separator
      ' be written.
      Try
        ' verfügbaren Arbeitsspeicher ermitteln
        Dim ms As MemoryInfo.MEMORYSTATUS = New MemoryInfo.MEMORYSTATUS
        If MemoryInfo.GetMemoryStatus(ms) Then
          s.WriteLine("RAM: " & Dateigröße_String_anhand_Bytes(CLng(ms.dwAvailPhys)) & " von " &
                                Dateigröße_String_anhand_Bytes(CLng(ms.dwTotalPhys)) & " frei" &
                                " (" & If(ist_64Bit(), "64bit", "32bit") & ")")
        End If
      Catch ex As Exception
      End Try
      If Not String.IsNullOrWhiteSpace(ex_Log.StackTrace) Then
        s.WriteLine("StackTrace:")
        s.WriteLine(ex_Log.StackTrace)
      Else
        s.WriteLine("")
        s.WriteLine("")
      End If
      s.WriteLine("")
    Catch ex As Exception
    End Try
    ' Closing the StreamWriter also closes the underlying FileStream. The separate close of myFile
    ' handles the case where the writer was never created.
    If s IsNot Nothing Then
      Try
        s.Close()
      Catch
      End Try
      Try
        s.Dispose()
      Catch
      End Try
    End If
    If myFile IsNot Nothing Then
      Try
        myFile.Close()
      Catch
      End Try
      Try
        myFile.Dispose()
      Catch
      End Try
    End If
  End Sub

  ''' <summary>
  ''' Clears the combobox, then adds the entries from Combobox_Liste_OA_Objektarten in list order.
  ''' Duplicate entries are added as they come.
  ''' </summary>
  Public Shared Sub Combobox_Liste_OA_Füllen(ByRef Combobox As ItemCombobox_MideVo)
    Dim Liste As List(Of String) = Combobox_Liste_OA_Objektarten()
    Combobox.Clear()
    For i As Integer = 0 To Liste.Count - 1
      Combobox.Add(Liste(i))
    Next
  End Sub

#End Region


End Class
