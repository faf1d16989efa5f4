Imports System.Windows.Forms
Imports GEO_mobile

Namespace GEOmobile
    <Collection("GEO mobile")>
    Public Class MenüTests
        ''' <summary>G30: a tile of the main menu opens the screen its label names.</summary>
        <Theory>
        <InlineData(0, 4, "frmFlächenberechnung")>
        <InlineData(0, 5, "frmGeraden_Parallelen_Schnitt")>
        <InlineData(0, 9, "frmMivimextion")>
        <InlineData(1, 1, "frmMeßstapel")>
        Public Sub Menüpunkt_öffnet_seinen_Bildschirm(Seite As Integer, Punkt As Integer, Bildschirm As String)
            Geo.Projekt_anlegen("Menü" & Seite & Punkt)
            Dim Geöffnet As String = Nothing
            Geo.UI(Sub()
                       Geo.Bei(Of Form)(Sub(f) Geöffnet = f.GetType.Name)
                       Geo.Menü(Seite, Punkt)
                   End Sub)
            Assert.Equal(Bildschirm, Geöffnet)
        End Sub
    End Class
End Namespace
