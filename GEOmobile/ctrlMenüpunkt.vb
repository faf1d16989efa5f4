''' <summary>
''' A menu tile that sizes itself and its button font to the current screen width, shows one icon
''' picked by an item index and a menu page, and works out whether a left-button press on its button
''' was a swipe or a click. Presses and long horizontal drags go to the nearest enclosing ctrlMenü
''' so that it can scroll. Short ones raise this control's own Click event. MenüpunktIndex tells
''' handlers which item was chosen.
''' </summary>
Public Class ctrlMenüpunkt
#Region "Variablen"
    Private _MenüpunktIndex As Integer = 0
#End Region

#Region "Properties"

    ''' <summary>
    ''' Ratio of the screen width to a 1920-pixel layout width, so a 1280-pixel-wide screen gives
    ''' 0.667.
    ''' </summary>
    Private Shared ReadOnly Property SkalierungX As Double
        Get
            Dim Ausgangswert As Double = 1920
            Dim DisplayWidth As Double = Bildschirm_width()
            Return DisplayWidth / Ausgangswert
        End Get
    End Property
    Private Shared ReadOnly Property SkalierungY As Single
        Get
            Dim Ausgangswert As Double = 1920
            Dim DisplayWidth As Double = Bildschirm_width()
            Dim DisplayHeight As Double = Bildschirm_height()
            ' Algebraically this is also width/1920. For 1280×800: 1920/(1280/800)=1200, and
            ' 800/1200=0.667, the same as SkalierungX, but returned as Single.
            Return DisplayHeight / (Ausgangswert / (DisplayWidth / DisplayHeight))
        End Get
    End Property
#End Region

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

        Me.cmdMenüpunkt.Font = New Drawing.Font(Me.cmdMenüpunkt.Font.FontFamily.Name, Me.cmdMenüpunkt.Font.Size * SkalierungY, Me.cmdMenüpunkt.Font.Style)

        ' Width and Height are Integers, so each scaled product is converted back to a whole
        ' number.
        Me.Width *= SkalierungX
        Me.Height *= SkalierungY
    End Sub

#Region "Funktionen"
    Public Sub init(txt As String, Imageindex As Integer, Menüseite As Integer, FarbeOrange As Boolean)
        With Me.cmdMenüpunkt
            ' Stored before the icon is chosen, so MenüpunktIndex later reports the same number
            ' that selected the icon.
            _MenüpunktIndex = Imageindex
            ' Text, image list and list index are cleared so that only the ImageDefault set below
            ' is displayed.
            .Text = ""
            .ImageList = Nothing
            .ImageIndexDefault = -1

            'Programmieren
            If Menüseite = 0 Then
                ' Page 0 maps indexes 0 to 12. Any other page value uses the list below with 0 to
                ' 10. An index that has no case leaves ImageDefault unchanged.
                Select Case _MenüpunktIndex
                    Case 0 : .ImageDefault = My.Resources.NorbeTia_Punktverwaltung_Zeichenfläche_1 'Punktverwaltung
                    Case 1 : .ImageDefault = My.Resources.NorbeTia_Orthogonalberechnung_Zeichenfläche_1 'Orthogonalmenü
                    Case 2 : .ImageDefault = My.Resources.NorbeTia_Polare_Punkte_Zeichenfläche_1 'PolareMenü
                    Case 3 : .ImageDefault = My.Resources.NorbeTia_GNSS_Punkte_Zeichenfläche_1 'GNSSMenü
                    Case 4 : .ImageDefault = My.Resources.NorbeTia_Flächenberechnung_Zeichenfläche_1 'Flächenmenü
                    Case 5 : .ImageDefault = My.Resources.NorbeTia_Geradenschnitt_Zeichenfläche_1 'Geradenschnittmenü
                    Case 6 : .ImageDefault = My.Resources.NorbeTia_Kreis_Geradenschnitt_Zeichenfläche_1 'Geradenkreisschnittmenü
                    Case 7 : .ImageDefault = My.Resources.NorbeTia_Bogenschnitt_Zeichenfläche_1 'Kreisschnittmenü
                    Case 8 : .ImageDefault = My.Resources.NorbeTia_Kreis_Kreisbogen_Zeichenfläche_1
                    Case 9 : .ImageDefault = My.Resources.NorbeTia_Mivimextion_Zeichenfläche_1 'Mivimextionsmenü
                    Case 10 : .ImageDefault = My.Resources.NorbeTia_Streckenkontrolle_Zeichenfläche_1 'Streckenmessung
                    Case 11 : .ImageDefault = My.Resources.NorbeTia_Dreiecksberechnung_Zeichenfläche_1 'Dreiecksberechnung
                    Case 12 : .ImageDefault = My.Resources.NorbeTia_Taschenrechner_Zeichenfläche_1
                End Select
            Else
                'Verwalten
                Select Case _MenüpunktIndex
                    Case 0 : .ImageDefault = My.Resources.NorbeTia_Projekte_verwalten_Zeichenfläche_1
                    Case 1 : .ImageDefault = My.Resources.NorbeTia_Stapel_verwalten_Zeichenfläche_1
                    Case 2 : .ImageDefault = My.Resources.NorbeTia_Stapel_bearbeiten_Zeichenfläche_1
                    Case 3 : .ImageDefault = My.Resources.NorbeTia_Einstellungen_Zeichenfläche_1
                    Case 4 : .ImageDefault = My.Resources.NorbeTia_Import_Zeichenfläche_1
                    Case 5 : .ImageDefault = My.Resources.NorbeTia_Export_Zeichenfläche_1
                    Case 6 : .ImageDefault = My.Resources.NorbeTia_Programminfo_Zeichenfläche_1
                    Case 7 : .ImageDefault = My.Resources.NorbeTia_Grafik_Zeichenfläche_1
                    Case 8 : .ImageDefault = My.Resources.NorbeTia_Projektfotos_Zeichenfläche_1
                    Case 9 : .ImageDefault = My.Resources.NorbeTia_Beenden_Zeichenfläche_1
                    Case 10 : .ImageDefault = My.Resources.NorbeTia_Beenden_und_Verwerfen_Zeichenfläche_1
                End Select
            End If
        End With
    End Sub
#End Region

#Region "Properties"
    Public ReadOnly Property MenüpunktIndex As Integer
        Get
            Return _MenüpunktIndex
        End Get
    End Property
#Region "Parent"
    ''' <summary>
    ''' Walks up the parent chain and returns the first ancestor of type ctrlMenü, or Nothing when
    ''' there is none.
    ''' </summary>
    Private ReadOnly Property Menü As ctrlMenü
        Get
            Dim ParentControl As Control

            ParentControl = Me.Parent
            While ParentControl IsNot Nothing
                If TypeOf (ParentControl) Is ctrlMenü Then
                    Return ParentControl
                End If
                ParentControl = ParentControl.Parent
            End While
            Return Nothing
        End Get
    End Property
#End Region
#End Region

#Region "Ereignisse"
    ''' <summary>
    ''' The press position in button coordinates, kept until MouseUp to measure the horizontal drag.
    ''' </summary>
    Private _MouseDown_StartLocation As Point = Point.Empty

    Private Sub cmdMenüpunkt_MouseDown(sender As Object, e As MouseEventArgs) Handles cmdMenüpunkt.MouseDown
        If e.Button <> MouseButtons.Left Then Exit Sub

        _MouseDown_StartLocation = e.Location

        ' Passes the press on so that the menu can begin tracking a possible scroll gesture.
        Menü.FlowLayoutPanel_OnMouseDown(sender, e)
    End Sub
    Private Sub cmdMenüpunkt_MouseUp(sender As Object, e As MouseEventArgs) Handles cmdMenüpunkt.MouseUp
        If e.Button <> MouseButtons.Left Then Exit Sub

        ' Only horizontal movement counts. For example, pressing at X=10 and releasing at X=14
        ' gives 4. This counts as a click unless 4 exceeds the menu's threshold. In the click case
        ' the menu receives no mouse-up from this item.
        If Math.Abs(_MouseDown_StartLocation.X - e.Location.X) > Menü.Scrolling_MinimumCursorDeltaX Then
            Menü.FlowLayoutPanel_OnMouseUp(sender, e)
        Else
            ' Raises this control's Click event, not the button's, so handlers subscribe on
            ' ctrlMenüpunkt.
            Me.OnClick(e)
        End If
    End Sub
#End Region
End Class
