''' <summary>
''' Progress window: a text and a bar that either counts steps (Init, PerformStep) or runs as a
''' marquee while the length of the work is unknown (Init_Marquee).
''' </summary>
Public Class frmProgress
    Inherits System.Windows.Forms.Form

    Private WithEvents lbInfo As New Label
    Private WithEvents ProgressBar1 As New ProgressBar

    Public Sub New()
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.ControlBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.ClientSize = New Size(360, 80)
        Me.Text = "GalriZo"
        lbInfo.SetBounds(12, 10, 336, 24)
        ProgressBar1.SetBounds(12, 42, 336, 24)
        ProgressBar1.Minimum = 0
        ProgressBar1.Step = 1
        Me.Controls.Add(lbInfo)
        Me.Controls.Add(ProgressBar1)
    End Sub

    ''' <summary>Text and number of steps; without a number the steps stay as they are.</summary>
    Public Sub Init(ByVal InfoText As String, Optional ByVal Anzahl_Schritte As Integer = -1)
        lbInfo.Text = InfoText
        If Anzahl_Schritte >= 0 Then
            ProgressBar1.Style = ProgressBarStyle.Continuous
            ProgressBar1.Maximum = Math.Max(Anzahl_Schritte, 1)
            ProgressBar1.Value = 0
        End If
        Me.Refresh()
    End Sub

    ''' <summary>Text and a running bar for work of unknown length.</summary>
    Public Sub Init_Marquee(ByVal InfoText As String)
        lbInfo.Text = InfoText
        ProgressBar1.Style = ProgressBarStyle.Marquee
        ProgressBar1.MarqueeAnimationSpeed = 50
        Me.Refresh()
    End Sub

    ''' <summary>One step further.</summary>
    Public Sub PerformStep()
        If ProgressBar1.Value < ProgressBar1.Maximum Then ProgressBar1.PerformStep()
        Me.Refresh()
    End Sub

End Class
