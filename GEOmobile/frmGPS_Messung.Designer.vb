Partial Class frmGPS_Messung
    Inherits MideVo_Controls.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        If disposing Then
            If _Daten_aus_Datei_StreamReader IsNot Nothing Then _Daten_aus_Datei_StreamReader.Dispose()

            If _Daten_Log_Modus_StreamWriter IsNot Nothing Then _Daten_Log_Modus_StreamWriter.Dispose()

            If _Daten_Log_Modus_FileStream IsNot Nothing Then _Daten_Log_Modus_FileStream.Dispose()

            If _ImgLibelle IsNot Nothing Then _ImgLibelle.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Private _Daten_aus_Datei_StreamReader As System.IO.StreamReader
    Private _Daten_Log_Modus_FileStream As System.IO.FileStream
    Private _Daten_Log_Modus_StreamWriter As System.IO.StreamWriter
    Private _ImgLibelle As Bitmap

End Class
