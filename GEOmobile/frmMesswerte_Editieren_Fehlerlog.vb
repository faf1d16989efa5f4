''' <summary>
''' Shows a list of measurement log entries in a grid and opens the matching calculation dialog for
''' the selected entry. Each row shows the entry's point number, error text, calculation index with
''' type, and batch number. The caller must call init with the log and the default values before the
''' edit actions are used, because those fields feed both the grid and the dialogs. Enter on the
''' grid, a double-click and the edit button all go through cmdLogBearbeiten_Click. Escape, the
''' mapped F10 key and the close button close the form.
''' </summary>
Public Class frmMesswerte_Editieren_Fehlerlog

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' In portrait mode the grid becomes 240 wide and 80 taller, with both scroll bars. Both
        ' buttons move down by the same 80 so they stay below the grid, and the close button also
        ' moves 80 to the left.
        If Funktionen.ist_Hochformat_Bildschirm() Then
            SmartGrid1.Width = 240
            SmartGrid1.Height += 80
            SmartGrid1.ScrollBars = System.Windows.Forms.ScrollBars.Both
            cmdLogSchließen.Left -= 80
            cmdLogSchließen.Top += 80
            cmdLogBearbeiten.Top += 80
        End If

    End Sub

    Private Sub frmMesswerte_Editieren_Fehlerlog_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' A hardware key that maps to TAB but is not the real Tab key is swallowed and replayed as
        ' a real Tab, with "+" for Shift to move backwards. The real Tab key is excluded, so the
        ' replayed keystroke is not caught and sent again.
        If e.KeyCode <> Keys.Tab AndAlso Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_TAB Then
            e.Handled = True
            Funktionen.SendKeys(If(e.Shift, "+", "") & "{TAB}")
        ElseIf Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F6 Then
            e.Handled = True
            Funktionen.Zeige_TelemetrieTachymeter_Menü(Me, False, False)
        ElseIf Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F10 Then
            e.Handled = True
            ' F10 closes the form only when the close button itself could be clicked.
            If cmdLogSchließen.Visible AndAlso cmdLogSchließen.Enabled Then
                cmdLogSchließen_Click(cmdLogSchließen, New System.EventArgs)
            End If
            Exit Sub
        ElseIf e.KeyCode = Keys.End Then
            ' End is always swallowed, and it moves focus to the close button only while the
            ' detail view is on its first page.
            Dim myCurrentPageIndex As Integer = DetailView1.CurrentPageIndex
            If myCurrentPageIndex = 0 Then
                cmdLogSchließen.Focus()
            End If
            e.Handled = True
        End If
    End Sub

    Private Sub frmMesswerte_Editieren_Fehlerlog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' KeyPreview lets the form's key handlers run before the focused control, such as the
        ' grid, handles the key.
        Me.KeyPreview = True

        Funktionen.Skalieren(Me, 0, 0)
        Funktionen.Form_initialisiere_HardwareKeys_und_OnScreenTastatur(Me)

        ' Column widths are fitted to the rows present at load time, so rows added by init before
        ' the form is shown are included.
        SmartGrid1.AutoResizeColumns()

    End Sub

    Private Sub frmMesswerte_Editieren_Fehlerlog_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Enter opens an entry only while the grid has focus, so Enter on a button keeps its
        ' normal effect.
        If e.KeyChar = Chr(27) Then
            cmdLogSchließen_Click(cmdLogSchließen, New System.EventArgs)
        ElseIf e.KeyChar = Chr(Keys.Enter) AndAlso SmartGrid1.Focused Then
            cmdLogBearbeiten_Click(cmdLogBearbeiten, New System.EventArgs)
        End If
    End Sub

    Private _Default_LST As String = ""
    Private _Default_HST As String = ""
    Private _Default_optionale_LSTs As List(Of String)
    Private _Fehler_Log As List(Of Messwerte_Log_Eintrag)

    ''' <summary>
    ''' The log list and the optional list are kept as references, and the grid row index is later
    ''' used directly as an index into this log.
    ''' </summary>
    Public Sub init(ByVal Fehler_Log As List(Of Messwerte_Log_Eintrag), Default_LST As String, Default_HST As String, optionale_LSTs As List(Of String))

        _Fehler_Log = Fehler_Log
        _Default_LST = Default_LST
        _Default_HST = Default_HST
        _Default_optionale_LSTs = optionale_LSTs

        ' BeginInit and SuspendLayout batch the row inserts, and both branches below end them
        ' again.
        SmartGrid1.BeginInit()
        SmartGrid1.SuspendLayout()

        SmartGrid1.Rows.Clear()
        If Fehler_Log.Count > 0 Then
            For i = 0 To Fehler_Log.Count - 1
                Dim myListe As New List(Of String)
                myListe.Add(Fehler_Log(i).PNR)
                myListe.Add(Fehler_Log(i).FehlerInfo)
                ' The third column joins the calculation's index in its batch with the type text,
                ' for example 3 gives "3 - " followed by the type name.
                myListe.Add(Fehler_Log(i).Berechnung_Index_in_Meßstapel & " - " & Funktionen.Berechnungstyp_zu_String(Fehler_Log(i).zugehörige_Berechnung.Typ))
                ' The batch column shows the batch number of the name, e.g. 7 for '.M07 "Netz"'.
                myListe.Add(Funktionen.Meßstapelindex_aus_Dateiname_ermitteln(Fehler_Log(i).Meßstapel))
                Dim my_row As New Renvaren.Controls.SmartGrid.Row(myListe)
                SmartGrid1.Rows.Add(my_row)
            Next
            SmartGrid1.EndInit()
            SmartGrid1.ResumeLayout()
            SmartGrid1.Focus()
            ' Making the first row active lets Enter or the edit button work at once without a
            ' click. An empty log leaves the grid without focus or an active row.
            SmartGrid1.ActiveRowIndex = 0
        Else
            SmartGrid1.EndInit()
            SmartGrid1.ResumeLayout()
        End If

    End Sub

    Private Sub cmdLogSchließen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLogSchließen.Click
        Me.Close()
    End Sub

    Private Sub cmdLogBearbeiten_Click(sender As Object, e As EventArgs) Handles cmdLogBearbeiten.Click

        ' With no active row nothing opens. Otherwise the row index selects the log entry, which
        ' holds only as long as rows stay in log order.
        If SmartGrid1.ActiveRowIndex >= 0 Then
            Berechnung_Bearbeiten(_Fehler_Log(SmartGrid1.ActiveRowIndex).zugehörige_Berechnung, _Fehler_Log(SmartGrid1.ActiveRowIndex).PNR)
        End If

    End Sub


    Private Sub SmartGrid1_DoubleClick(sender As Object, e As EventArgs) Handles SmartGrid1.DoubleClick
        cmdLogBearbeiten_Click(cmdLogBearbeiten, New System.EventArgs)
    End Sub

    ''' <summary>
    ''' Each dialog takes a different set of arguments. The intersection, parallel, circle and
    ''' small-point dialogs get the point number, while the area, arc and polar dialogs get the
    ''' default station values. The area, distance and polar dialogs also get the calculation's own
    ''' Info_Ausgeben flag and False as their second argument.
    ''' </summary>
    Private Sub Berechnung_Bearbeiten(ByVal Berechnung_zum_Bearbeiten As Berechnung, ByVal PNR As String)

        ' Each calculation dialog is created on first use and then reused. A Mivimextion entry
        ' opens nothing, and unknown types show a message naming the type.
        Select Case Berechnung_zum_Bearbeiten.Typ

            Case Berechnung.Typdefinitionen.Bogenschnitt
                If myfrmBogenschnitt Is Nothing Then
                    myfrmBogenschnitt = New frmBogenschnitt()
                End If
                myfrmBogenschnitt.Initialisiere_Berechnung(Berechnung_zum_Bearbeiten, PNR)
                myfrmBogenschnitt.ShowDialog()

            Case Berechnung.Typdefinitionen.Flächenberechnung
                If myfrmFlächenberechnung Is Nothing Then
                    myfrmFlächenberechnung = New frmFlächenberechnung()
                End If
                myfrmFlächenberechnung.Initialisiere_Berechnung(Berechnung_zum_Bearbeiten, False, _Default_LST, _Default_HST, Berechnung_zum_Bearbeiten.Info_Ausgeben)
                myfrmFlächenberechnung.ShowDialog()

            Case Berechnung.Typdefinitionen.Geraden_Parallelenschnitt
                If myfrmGeradenParallelenSchnitt Is Nothing Then
                    myfrmGeradenParallelenSchnitt = New frmGeraden_Parallelen_Schnitt()
                End If
                myfrmGeradenParallelenSchnitt.Initialisiere_Berechnung(Berechnung_zum_Bearbeiten, PNR)
                myfrmGeradenParallelenSchnitt.ShowDialog()

            Case Berechnung.Typdefinitionen.Kreis_Geradenschnitt
                If myfrmKreisParallelenschnitt Is Nothing Then
                    myfrmKreisParallelenschnitt = New frmKreis_Geraden_Schnitt()
                End If
                myfrmKreisParallelenschnitt.Initialisiere_Berechnung(Berechnung_zum_Bearbeiten, PNR)
                myfrmKreisParallelenschnitt.ShowDialog()

            Case Berechnung.Typdefinitionen.Kreisbogenberechnung
                If myfrmBogenberechnung Is Nothing Then
                    myfrmBogenberechnung = New frmBogenberechnung()
                End If
                ' The arc dialog is the only one given the optional list without the Info_Ausgeben
                ' flag.
                myfrmBogenberechnung.Initialisiere_Berechnung(Berechnung_zum_Bearbeiten, _Default_LST, _Default_HST, _Default_optionale_LSTs)
                myfrmBogenberechnung.ShowDialog()

            Case Berechnung.Typdefinitionen.orthogonale_Kleinpunktberechnung
                If myfrmOrthogonaleKleinpunkte Is Nothing Then
                    myfrmOrthogonaleKleinpunkte = New frmOrthogonale_Kleinpunkte()
                End If
                myfrmOrthogonaleKleinpunkte.Initialisiere_Berechnung(Berechnung_zum_Bearbeiten, PNR)
                myfrmOrthogonaleKleinpunkte.ShowDialog()

            Case Berechnung.Typdefinitionen.Richtungswinkel_und_Entfernung
                If myfrmStreckenberechnung Is Nothing Then
                    myfrmStreckenberechnung = New frmStreckenberechnung()
                End If
                myfrmStreckenberechnung.Initialisiere_Berechnung(Berechnung_zum_Bearbeiten, False, Berechnung_zum_Bearbeiten.Info_Ausgeben)
                myfrmStreckenberechnung.ShowDialog()

            Case Berechnung.Typdefinitionen.Ziele_erfassen
                If myfrmPolarPunktBerechnung Is Nothing Then
                    myfrmPolarPunktBerechnung = New frmPolarpunktberechnung
                End If
                ' The polar point dialog receives every stored default: the two default values,
                ' the optional list and the calculation's Info_Ausgeben flag.
                myfrmPolarPunktBerechnung.Initialisiere_Berechnung(Berechnung_zum_Bearbeiten, False, _Default_LST, _Default_HST, _Default_optionale_LSTs, Berechnung_zum_Bearbeiten.Info_Ausgeben)
                myfrmPolarPunktBerechnung.ShowDialog()

            Case Berechnung.Typdefinitionen.Mivimextion

            Case Else
                ' The message includes the numeric type value, so an unhandled type can be
                ' identified from the message.
                Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Der Berechnungsdialog konnte nicht initialisiert werden!" & Environment.NewLine & Environment.NewLine & _
                                     "Unbekannter Berechnungstyp: " & Berechnung_zum_Bearbeiten.Typ, MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))

        End Select

    End Sub



End Class
