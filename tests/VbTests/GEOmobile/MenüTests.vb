Imports System.Windows.Forms
Imports GEO_mobile

Namespace GEOmobile
    <Collection("GEO mobile")>
    Public Class MenüTests
        ''' <summary>G30: a tile of the main menu opens the screen its label names, without an
        ''' exception or an error box (one tile for each way the menu opens a screen; Helmert's
        ''' opening reads its pages' tabs).</summary>
        <Theory>
        <InlineData(0, 4, "frmFlächenberechnung")>
        <InlineData(0, 5, "frmGeraden_Parallelen_Schnitt")>
        <InlineData(0, 9, "frmMivimextion")>
        <InlineData(0, 12, "frmTaschenrechner")>
        <InlineData(1, 1, "frmMeßstapel")>
        <InlineData(1, 2, "frmMesswerte_Editieren")>
        Public Sub Menüpunkt_öffnet_seinen_Bildschirm(Seite As Integer, Punkt As Integer, Bildschirm As String)
            Geo.Projekt_anlegen("Menü" & Seite & Punkt)
            Dim Geöffnet As String = Nothing
            Geo.UI(Sub()
                       Geo.Bei(Of Form)(Sub(f) Geöffnet = f.GetType.Name)
                       Geo.Menü(Seite, Punkt)
                   End Sub)
            Assert.Equal(Bildschirm, Geöffnet)
            Assert.Empty(Geo.Meldungen)
        End Sub

        ''' <summary>G23: "Programminfo" shows the program info over the main window; its licence
        ''' overview names the licence holder and the licensed module.</summary>
        <Fact>
        Public Sub Programminfo_zeigt_den_Lizenznehmer()
            Geo.Projekt_anlegen("G23")
            Dim Lizenznehmer As String = Nothing, Punktaustausch As String = Nothing
            Geo.UI(Sub()
                       Geo.Bei(Of MideVo_Controls.NorbeTia_OverlayForm)(Sub(f)
                                                                            Dim Info = f.Controls.OfType(Of ctrlProgrammInfo).Single
                                                                            ' The overview waits until its OK hides it.
                                                                            f.BeginInvoke(New MethodInvoker(Sub()
                                                                                                                Dim Übersicht = f.Controls.OfType(Of ctrlLizenzübersicht).Single
                                                                                                                Lizenznehmer = Geo.Element(Of Object)(Übersicht, "ItemBüroname").Text
                                                                                                                Punktaustausch = Geo.Element(Of Object)(Übersicht, "ItemGPS_AUSTAUSCH").Text
                                                                                                                Geo.Rufe(Übersicht, "cmdOK_Click", Nothing, EventArgs.Empty)
                                                                                                            End Sub))
                                                                            Geo.Rufe(Info, "cmdLizenzInfo_Click", Nothing, EventArgs.Empty)
                                                                            Geo.Rufe(Info, "cmdOK_Click", Nothing, EventArgs.Empty)
                                                                        End Sub)
                       Geo.Menü(1, 6)
                   End Sub)
            Assert.Equal("Testbüro", Lizenznehmer)
            Assert.Equal("Vollversion", Punktaustausch)
            Assert.Empty(Geo.Meldungen)
        End Sub

        ''' <summary>G30: "Beenden & verwerfen" asks before it ends; "Abbrechen" keeps the program
        ''' and its project, and a later exit saves again (the discard is taken back).</summary>
        <Fact>
        Public Sub Beenden_abgebrochen_behält_das_Projekt()
            Geo.Projekt_anlegen("G30")
            Geo.UI(Sub()
                       Geo.Antwort("NorbeTia beenden?", 1)
                       Geo.Menü(1, 10)
                   End Sub)
            Assert.Equal({"NorbeTia beenden?"}, Geo.Meldungen.ToArray)
            Assert.True(Globale_Objekte.myfrmMain.Visible)
            Assert.Equal("G30", Globale_Objekte.Projektname)
            Assert.False(Globale_Objekte.Beenden_Änderungen_Verwerfen)
        End Sub

        ''' <summary>G30: in the list menu a digit chooses the row of that number; a digit typed
        ''' after the menu lost the focus (as Enter on an entry does) starts a new number instead
        ''' of being appended to the earlier one: "1", then later "2" chooses row 2.</summary>
        <Fact>
        Public Sub Ziffer_nach_Fokusverlust_beginnt_neue_Auswahl()
            Geo.Projekt_anlegen("G30z")
            Dim Zeile As Integer = -1
            Geo.UI(Sub()
                       Dim Menu = Geo.Element(Of Object)(Globale_Objekte.myfrmMain, "CtrlMenü1")
                       Dim Modus = Menu.GetType.GetField("_GrafikMenü", Geo.BF)
                       Dim Modus_vorher = Modus.GetValue(Menu)
                       Modus.SetValue(Menu, DataGridViewTriState.False)
                       Menu.GetType.GetField("_Hauptmenüpunkt_Index", Geo.BF).SetValue(Menu, 0)
                       Geo.Rufe(Menu, "Zeichne_Hauptmenüpunkt")
                       Dim Liste = Geo.Element(Of Object)(Menu, "AdvancedList1")
                       Geo.Rufe(Menu, "UiListView1_KeyDown", Liste, New KeyEventArgs(Keys.D1))
                       Geo.Rufe(Menu, "ctrlMenü_LostFocus", Menu, EventArgs.Empty)
                       Geo.Rufe(Menu, "UiListView1_KeyDown", Liste, New KeyEventArgs(Keys.D2))
                       Geo.Rufe(Menu, "Timer1_Tick", Nothing, EventArgs.Empty)
                       Zeile = Liste.SelectedRow.Index
                       Geo.Rufe(Menu, "Menü_LostFocus")
                       Modus.SetValue(Menu, Modus_vorher)
                   End Sub)
            Assert.Equal(1, Zeile)
        End Sub
    End Class
End Namespace
