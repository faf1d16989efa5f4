Namespace Notify
Public Class Notify
    Public Event MouseGeklickt(Klasse As String)



    'Die Hinweise welche aktuell angezeigt werden
    Dim lst As New List(Of frmHinweis)

    'Singelton Objekt der Klasse für statische Methoden
    Private Shared _Notify As Notify

    ''' <summary>
    ''' Zeigt einen Hinweis in der Unterenrechten Ecke des Hauptschirms an
    ''' </summary>
    ''' <param name="Überschrift">Überschrift der Nachricht</param>
    ''' <param name="Body">Nachrichteninhalt</param>
    ''' <param name="Klasse">Klasse der Nachricht, z.B. Fehler, Download, Login. Es kann immer nur ein Hinweis für eine Klasse an sein</param>
    ''' <param name="Sticky">Wenn True muss der Hinweis extra geschlossen werden</param>
    ''' <param name="TimeoutInSekunden">Optionale Anzeigedauer des Hinweises</param>
    ''' <param name="Überschrift_Farbe">Optionale Farbangabe, Default Grün</param>
    ''' <param name="Body_Farbe">Optionale Farbangabe, Default Weiss</param>
    Private Sub ZeigeHinweis_(Überschrift As String, Body As String, Klasse As String, Sticky As Boolean, Optional TimeoutInSekunden As Integer = 10, Optional Überschrift_Farbe As Color = Nothing, Optional Body_Farbe As Color = Nothing)

        'Nach einem Hinweis der selben Klasse suchen
        Dim Hinweis_Selber_Klasse As frmHinweis = (From x In lst Where x.Tag.ToString = Klasse Select x).FirstOrDefault


        ' Only one notice per class. An existing one is reused and gets the new text.
        If Hinweis_Selber_Klasse Is Nothing Then
            'Neuen Hinweisschirm einrichten
            Hinweis_Selber_Klasse = New frmHinweis
            AddHandler Hinweis_Selber_Klasse.FormClosed, Sub(sender As Object, e As EventArgs)
                                                             ' Closing removes every entry of this class from the
                                                             ' list, so the class can be shown again later.
                                                             lst = (From x In lst Where x.Tag.ToString <> Klasse Select x).ToList
                                                         End Sub
            AddHandler Hinweis_Selber_Klasse.MouseGeklickt, Sub()
                                                                RaiseEvent MouseGeklickt(Hinweis_Selber_Klasse.Tag.ToString)
                                                            End Sub
            ' Manual is needed so the Location set below is used.
            Hinweis_Selber_Klasse.StartPosition = FormStartPosition.Manual
            Hinweis_Selber_Klasse.TopMost = True
            Hinweis_Selber_Klasse.Tag = Klasse
            lst.Add(Hinweis_Selber_Klasse)
        End If

        Dim Rand As Integer = 20
        Hinweis_Selber_Klasse.OutPadding = Rand

        'Element an der configurierten Position in der unteren recten Ecke anzeigen
        If lst.Count = 1 Then
            Dim p As Point
            ' With a working area 1920 wide and a notice 300 wide, X = 1920 - 320 = 1600.
            p.X = Screen.PrimaryScreen.WorkingArea.Right - (Hinweis_Selber_Klasse.Width + Rand)
            p.Y = Screen.PrimaryScreen.WorkingArea.Bottom - (Rand + Hinweis_Selber_Klasse.Height)
            Hinweis_Selber_Klasse.Location = p
        Else
            ' The new notice is placed relative to the most recently added notice of another
            ' class. A reused notice is placed this way too, not left where it was.
            Dim Letzter_Hinweis As frmHinweis = (From x In lst Where x.Tag.ToString <> Klasse Select x).Last

            Dim p As Point
            p.X = Letzter_Hinweis.Location.X
            ' Stacks upwards. For example, with the previous notice at Y 900, height 150 and
            ' margin 20, the new Y is 730.
            p.Y = Letzter_Hinweis.Location.Y - Rand - Letzter_Hinweis.Height

            ' If the next slot would reach the top margin, a new column starts one notice width
            ' plus margin to the left, back at the bottom.
            If p.Y <= Screen.PrimaryScreen.WorkingArea.Top + Rand Then
                p.X = Letzter_Hinweis.Location.X - (Letzter_Hinweis.Width + Rand)
                p.Y = Screen.PrimaryScreen.WorkingArea.Bottom - (Letzter_Hinweis.Height + Rand)
            End If
            Hinweis_Selber_Klasse.Location = p
        End If

        Hinweis_Selber_Klasse.Show()
        Hinweis_Selber_Klasse.ZeigeHinweis(Überschrift, Body, TimeoutInSekunden, Sticky, Überschrift_Farbe, Body_Farbe)

    End Sub

    ''' <summary>
    ''' Schliesst übergebenen Hinweis
    ''' </summary>
    Public Sub SchließeHinweis(Klasse As String)
        ' Loops over a copy, because closing runs the FormClosed handler, which replaces lst.
        Dim Zu_Schliessender_Hinweis As List(Of frmHinweis) = (From x In lst Where x.Tag.ToString = Klasse Select x).ToList

        For Each Hinweis In Zu_Schliessender_Hinweis
            Hinweis.HinweisSchließen()
        Next
    End Sub

    Public Shared Sub ZeigeHinweis(Überschrift As String, Body As String, Klasse As String, Sticky As Boolean, Optional TimeoutInSekunden As Integer = 10, Optional Überschrift_Farbe As Color = Nothing, Optional Body_Farbe As Color = Nothing)

        If _Notify Is Nothing Then
            _Notify = New Notify
        End If

        'Für Aufruf aus anderen Threads Timer einsetzen, der nach 50ms eigentlichen aufruf tätigt
        Dim Starten As Action = Sub()
                                    Dim tmr As New Timer
                                    tmr.Interval = 50
                                    AddHandler tmr.Tick, Sub()
                                                             ' Stopping on the first tick ensures the notice is shown only
                                                             ' once.
                                                             tmr.Stop()
                                                             _Notify.ZeigeHinweis_(Überschrift, Body, Klasse, Sticky, TimeoutInSekunden, Überschrift_Farbe, Body_Farbe)
                                                         End Sub
                                    tmr.Start()
                                End Sub

        'Timer im Thread des Hauptschirms anlegen, damit er eine Nachrichtenschleife hat
        If Application.OpenForms.Count > 0 AndAlso Application.OpenForms(0).InvokeRequired Then
            Application.OpenForms(0).BeginInvoke(Starten)
        Else
            Starten()
        End If

    End Sub
    
End Class
End Namespace
