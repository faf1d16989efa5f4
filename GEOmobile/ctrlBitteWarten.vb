' A "please wait" overlay that shows a title, an info text, a progress bar and an optional cancel
' button over a form while the caller works on the UI thread. Starten sets it up, centres and
' shows it; PerformStep advances the bar; Stoppen hides it. In marquee mode a background thread
' posts a redraw every 200 ms. The field _Thread_Refresh_Marquee marks the one current thread, so
' a stopped or replaced thread exits. Cancelling only sets ist_abgebrochen, which the caller must
' poll between steps.
Option Explicit On
Option Strict On
Public Class ctrlBitteWarten

    Private _Thread_Refresh_Marquee As Threading.Thread

    ''' <summary>
    ''' Set by Starten and Start_Marquee; when True, the normal cursor is kept instead of the wait
    ''' cursor, so the cancel button can be clicked.
    ''' </summary>
    Private ReadOnly Property ist_Abbruch_möglich As Boolean
 
    ''' <summary>
    ''' Reset to False by Starten and Start_Marquee; only the cancel button sets it to True.
    ''' </summary>
    Public ReadOnly Property ist_abgebrochen As Boolean


    ''' <summary>
    ''' Loop flag of the refresh thread: written on the UI thread, read on the background thread.
    ''' </summary>
    Private _Aktualisieren_aktiv As Boolean

    Public Sub Starten(ByRef ParentForm As Form, ByVal Anzahl_Schritte As Integer, Optional ByVal Text_Überschrift As String = "", Optional ByVal Text_Info As String = "Bitte warten...", Optional ByVal Marquee As Boolean = False, Optional Abbruch_möglich As Boolean = False)
        _ist_abgebrochen = False
        cmdAbbrechen.Visible = Abbruch_möglich
        _ist_Abbruch_möglich = Abbruch_möglich

        If Text_Überschrift = "" Then
            itmTitel.Label = "NorbeTia"
        Else
            itmTitel.Label = Text_Überschrift
        End If
        itmInfotext.Label = Text_Info


        ' Ends any refresh thread from an earlier run before the mode is chosen; Start_Marquee
        ' then starts a fresh one.
        Aktualisieren_Stop()
        If Marquee Then Start_Marquee(Abbruch_möglich) Else Stop_Marquee()

        ' With a minimum of 0, 10 steps give a maximum of 10; zero or negative steps give a
        ' maximum of 0.
        If Anzahl_Schritte > ProgressBar1.Minimum Then ProgressBar1.Maximum = Anzahl_Schritte Else ProgressBar1.Maximum = 0
        ProgressBar1.Value = 0


        If ParentForm IsNot Nothing Then
            Parent = ParentForm
            ' Centres the overlay in the parent; for example, a parent 240 wide and an overlay 220
            ' wide give X = 120 - 110 = 10.
            Me.Location = New Point(CType(ParentForm.Width / 2 - Width / 2, Integer), CType(ParentForm.Height / 2 - Height / 2, Integer))

            If Abbruch_möglich = True Then Parent.Enabled = True    ' notwendig, sonst funktioniert ESC nicht
        Else
            Me.Location = zentrierte_Location_für_Control(Me, Nothing)
        End If

        If Abbruch_möglich Then
            Cursor_Default()
        End If


        Show()

        BringToFront()

        ' Lets the overlay paint before the caller's blocking work continues.
        System.Windows.Forms.Application.DoEvents()

    End Sub

    Public Sub Start_Marquee(Optional Abbruch_möglich As Boolean = False)
        _ist_abgebrochen = False
        cmdAbbrechen.Visible = Abbruch_möglich
        _ist_Abbruch_möglich = Abbruch_möglich

        If Abbruch_möglich Then Cursor_Default()

        ProgressBar1.BarStyle = Renvaren.Controls.ProgressBar.ProgressBarBarStyle.Marquee
        ' Block count follows the horizontal scale; for example, a factor of 1.5 gives 9 blocks.
        ProgressBar1.MarqueeBlockCount = CInt(6 * Skalierungsfaktor_X)
        ProgressBar1.StartMarquee()
        ProgressBar1.ShowText = False

        Aktualisieren_Start()

    End Sub

    Public Sub Stop_Marquee()
        Try
            If ProgressBar1 Is Nothing Then Exit Sub
            ProgressBar1.StopMarquee()

            ProgressBar1.BarStyle = Renvaren.Controls.ProgressBar.ProgressBarBarStyle.Normal
            ProgressBar1.ShowText = True


            System.Windows.Forms.Application.DoEvents()

            Aktualisieren_Stop()
        Catch ex As Exception

        End Try

    End Sub


    Public Sub PerformStep(Optional ByVal Add As Integer = 1)
        If ist_Abbruch_möglich Then
            Cursor_Default()
        Else
            Cursor_Waitcursor()
        End If


        ' In marquee mode a step changes only the cursor and pumps messages.
        If ProgressBar1.BarStyle <> Renvaren.Controls.ProgressBar.ProgressBarBarStyle.Marquee Then

            ' Clamps the value at Maximum; for example, value 8, Add 3 and maximum 10 give 11,
            ' which is not less than 10, so the value becomes 10.
            If ProgressBar1.Value + Add < ProgressBar1.Maximum Then
                ProgressBar1.Value += Add
            Else
                ProgressBar1.Value = ProgressBar1.Maximum
            End If

            Me.Refresh()
        End If

        System.Windows.Forms.Application.DoEvents()
    End Sub

    Public Sub PerformStep(ByVal InfoText As String)
        itmInfotext.Label = InfoText


        PerformStep()
    End Sub

    Private Sub Aktualisieren_Start()
        _Aktualisieren_aktiv = True
        ' A new thread is made each time, and the field names it as the current one.
        _Thread_Refresh_Marquee = New Threading.Thread(AddressOf Aktualisieren)
        _Thread_Refresh_Marquee.IsBackground = True
        _Thread_Refresh_Marquee.Start()

    End Sub

    Private Sub Aktualisieren_Stop()
        _Aktualisieren_aktiv = False

        ' The thread is not aborted (an abort lands wherever it runs): it ends after its pause.
        _Thread_Refresh_Marquee = Nothing

    End Sub

    Private Sub Aktualisieren()
        Try
            Do While _Aktualisieren_aktiv

                Threading.Thread.Sleep(200)

                ' A stopped or replaced thread ends here. The redraw runs on the overlay's window
                ' thread: drawn from this thread it raced that thread's own drawing under Mono.
                If Threading.Thread.CurrentThread IsNot _Thread_Refresh_Marquee Then Exit Do
                ' BeginInvoke posts the redraw without waiting, so this thread never blocks on the
                ' UI thread.
                BeginInvoke(New MethodInvoker(AddressOf Aktualisieren_Anzeige))
            Loop

        Catch ex As Exception

        End Try

    End Sub

    Private Sub Aktualisieren_Anzeige()
        If ist_Abbruch_möglich Then
            Cursor_Default()
        End If

        Me.Refresh()
    End Sub

    Public Sub Stoppen()


        ' Clearing the thread field makes the refresh thread exit after its current 200 ms pause.
        Aktualisieren_Stop()


        Hide()

        System.Windows.Forms.Application.DoEvents()
    End Sub

    Public Sub New()
        InitializeComponent()

        ' Portrait screens get a smaller size, a shorter bar and a shifted button before Skalieren
        ' scales everything.
        If ist_Hochformat_Bildschirm() Then
            Size = New Size(220, 108)

            ProgressBar1.Width = ProgressBar1.Width - 25

            cmdAbbrechen.Location = New Point(cmdAbbrechen.Location.X - 12, cmdAbbrechen.Location.Y)
        End If

        Skalieren(Me, 0, 0)
    End Sub

    Public Sub Init_Infotext(ByVal Infotext As String)
        itmInfotext.Label = Infotext

    End Sub

    Private Sub cmdAbbrechen_Click(sender As System.Object, e As System.EventArgs) Handles cmdAbbrechen.Click
        _ist_abgebrochen = True
    End Sub
End Class
