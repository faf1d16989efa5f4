Partial Public Class frmGeraden_Parallelen_Schnitt
  Inherits GeoInt_Controls.Form

  Partial Private Class Neupunkt
    ''' <summary>
    ''' New instances default to the Neubestimmung point code unless a caller assigns another value.
    ''' </summary>
    Public Punktcode As Berechnungsschritt.mögliche_Punktcodes = Berechnungsschritt.mögliche_Punktcodes.Neubestimmung
    Public Parallelpunkt1_PNR As String = ""
    Public Parallelpunkt2_PNR As String = ""
    Public PNR As String = ""
    Public OA As String = ""
    ''' <summary>
    ''' Initialised to -1, so it differs from zero and any positive step ID.
    ''' </summary>
    Public Berechnungsschritt_ID As Integer = -1
  End Class
End Class
