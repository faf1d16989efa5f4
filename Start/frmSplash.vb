''' <summary>
''' Borderless logo splash; Start.Main sizes and centers it per screen.
''' </summary>
Public Class frmSplash

    Public Sub New()

        ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.Text = "NorbeTia"

    End Sub

End Class
