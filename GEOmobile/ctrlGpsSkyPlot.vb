' Renders a satellite sky plot control. Callers pass in a batch of parsed GNSS records, two
' label/value text pairs and an optional image, and the control redraws everything into one cached
' bitmap shown in PictureBox1. PlottGSV and GSV_zurücksetzen refill the record list. Then doWork
' derives per-system lists of visible and used satellites from it and calls the drawing helpers in
' a fixed order over a gradient background. The derived dictionaries and the color fields are
' shared by the legend and the plot, so both must be drawn after doWork has refreshed them. A
' button toggles whether satellites missing from the used lists are hidden, and each toggle
' triggers a full redraw.
Imports NorbeTia.GNSS

Public Class ctrlGpsSkyPlot

    ''' <summary>
    ''' Records for the current redraw. Only entries flagged Datensatz_ok are stored, and the list
    ''' is emptied before each new batch.
    ''' </summary>
    Private _NMEA As New List(Of GNSS_Datensatz)
    ''' <summary>Vorhandene Satelliten</summary>
    Private _vorhandene_Satelliten As Dictionary(Of GNSS_Datensatz.eTalkerID, List(Of GNSS_Datensatz.GSV.clsSAT_Daten))
    ''' <summary>Verwendete Satelliten</summary>
    Private _verwendete_Satelliten As Dictionary(Of GNSS_Datensatz.GSA.verwendeter_Satellit.mögliche_Satelliten_Arten, List(Of GNSS_Datensatz.GSA.verwendeter_Satellit))

    ''' <summary>
    ''' Label and value strings for the two text rows of the info box. PlottGSV stores them and
    ''' Zeichne_KQ_und_DOP draws them unchanged, so they stay Nothing until the first PlottGSV call.
    ''' </summary>
    Private _KQ_Label As String
    Private _KQ As String
    Private _DOP_Label As String
    Private _DOP As String
    ''' <summary>
    ''' Image drawn as a square at the left of the info box. The control only holds the reference
    ''' and does not dispose it.
    ''' </summary>
    Private _Fix_Image As Bitmap

    ''' <summary>
    ''' Cached drawing surface. The first doWork creates it at the control's size at that moment,
    ''' and every later redraw reuses it, so later size changes do not resize it. It is disposed in
    ''' ctrlGpsSkyPlot_Disposed.
    ''' </summary>
    Private _imgSkyView As Bitmap = Nothing

    ''' <summary>
    ''' Per-system colors shared by the legend text and the satellite markers, so changing one here
    ''' recolors both places.
    ''' </summary>
    Private _Satelliten_GPS_Farbe As Drawing.Color = Drawing.Color.Green
    Private _Satelliten_GLONASS_Farbe As Drawing.Color = Drawing.Color.Red
    Private _Satelliten_GALILEO_Farbe As Drawing.Color = Drawing.Color.Blue
    Private _Satelliten_BEIDOU_Farbe As Drawing.Color = Drawing.Color.Orange
    ''' <summary>
    ''' When True, satellites that appear in no used-satellite list are skipped in the plot.
    ''' cmdSatellitenanzeige toggles it.
    ''' </summary>
    Private _nur_verwendete_Satelliten_anzeigen As Boolean = False

    ''' <summary>
    ''' Replaces the stored records with the valid ones from GSV_und_GSA, stores the text and image
    ''' for the info box, and redraws at once. Unlike GSV_zurücksetzen, exceptions from the redraw
    ''' are not caught here.
    ''' </summary>
    Public Sub PlottGSV(ByVal GSV_und_GSA As List(Of GNSS_Datensatz),
                        ByVal KQ_Label As String, ByVal KQ As String,
                        ByVal DOP_Label As String, ByVal DOP As String,
                        ByVal Fix_Image As Bitmap)

        Me._NMEA.Clear()
        ' TrimExcess after Clear releases the list's spare capacity, so a large earlier batch does
        ' not keep its buffer alive.
        Me._NMEA.TrimExcess()

        For Each _Datensatz In GSV_und_GSA
            ' Records failing Datensatz_ok are dropped silently. If none pass, the plot is drawn
            ' with empty satellite data.
            If _Datensatz.Datensatz_ok Then Me._NMEA.Add(_Datensatz)
        Next

        ' These fields must be set before doWork below, because the info box reads them during the
        ' redraw.
        Me._KQ_Label = KQ_Label
        Me._KQ = KQ
        Me._DOP_Label = DOP_Label
        Me._DOP = DOP
        Me._Fix_Image = Fix_Image

        doWork()

    End Sub


    ''' <summary>
    ''' Empties the record list and redraws, keeping the previous label strings and image. Any
    ''' exception from the redraw is discarded, which can leave the cached bitmap partly painted.
    ''' </summary>
    Public Sub GSV_zurücksetzen()

        Me._NMEA.Clear()
        Me._NMEA.TrimExcess()

        Try
            doWork()
        Catch ex As Exception

        End Try


    End Sub


    ''' <summary>
    ''' Central redraw. It recomputes both satellite dictionaries from _NMEA, paints the background
    ''' gradient, then picks a layout and draws plot, legend and, in landscape only, the info box
    ''' before handing the bitmap to PictureBox1.
    ''' </summary>
    Private Sub doWork()

        ' Both dictionaries are rebuilt on every redraw, so they follow the current _NMEA. The
        ' legend indexes them by all four systems and needs each key present, because a Dictionary
        ' indexer throws for a missing key.
        Me._vorhandene_Satelliten = NorbeTia.GNSS.Funktionen.getVorhandeneSatelliten(Me._NMEA)
        Me._verwendete_Satelliten = NorbeTia.GNSS.Funktionen.getVerwendeteSatelliten(Me._NMEA)

        ' The bitmap is created only once. CenterImage centers it when the picture box has a
        ' different size.
        If Me._imgSkyView Is Nothing Then
            Me._imgSkyView = New Bitmap(Me.Width, Me.Height)
            Me.PictureBox1.SizeMode = PictureBoxSizeMode.CenterImage
        End If

        Using g As Graphics = Graphics.FromImage(Me._imgSkyView)
            With g
                Funktionen.Graphics_HighQuality_Einstellungen_setzen(g, False)
                ' The brush rectangle is as tall as the bitmap with a vertical mode, so the color
                ' runs from the top edge to the bottom edge of the full fill.
                Using Hintergrund_Farbe_Verlauf As New System.Drawing.Drawing2D.LinearGradientBrush(New RectangleF(0, 0, 1, Me._imgSkyView.Height), Drawing.Color.WhiteSmoke, Color.Silver, System.Drawing.Drawing2D.LinearGradientMode.Vertical)
                    g.FillRectangle(Hintergrund_Farbe_Verlauf, New Rectangle(0, 0, Me._imgSkyView.Width, Me._imgSkyView.Height))
                End Using

                ' Portrait screens get a stacked layout; otherwise the plot and the side panels
                ' are placed next to each other.
                Dim Touchscreen_spezifisch_Hochformat_Bildschirm_größer_Breite As Boolean = False
                If Funktionen.ist_Hochformat_Bildschirm() Then
                    Touchscreen_spezifisch_Hochformat_Bildschirm_größer_Breite = True
                End If

                If Touchscreen_spezifisch_Hochformat_Bildschirm_größer_Breite = False Then
                    ' Landscape: the plot starts 115 scaled units from the left with a diameter of
                    ' 190 times the Y factor. This leaves the left strip for the legend at the top
                    ' and the info box 85 scaled units down.
                    Me.Zeichne_Skyplot(g,
                                       115 * Globale_Objekte.Skalierungsfaktor_X, 3 * Globale_Objekte.Skalierungsfaktor_Y,
                                       190 * Globale_Objekte.Skalierungsfaktor_Y)

                    Me.Zeichne_Legende(g,
                                       5 * Globale_Objekte.Skalierungsfaktor_X, 5 * Globale_Objekte.Skalierungsfaktor_Y)

                    Me.Zeichne_KQ_und_DOP(g,
                                          5 * Globale_Objekte.Skalierungsfaktor_X, 85 * Globale_Objekte.Skalierungsfaktor_Y)
                Else
                    ' Portrait: legend on top, plot below at 66 scaled units, with the diameter
                    ' scaled by the X factor. No info box is drawn here, so KQ and DOP are not
                    ' shown in this layout.
                    Me.Zeichne_Skyplot(g,
                                       25 * Globale_Objekte.Skalierungsfaktor_X, 66 * Globale_Objekte.Skalierungsfaktor_Y,
                                       190 * Globale_Objekte.Skalierungsfaktor_X)

                    Me.Zeichne_Legende(g,
                                       5 * Globale_Objekte.Skalierungsfaktor_X, 3 * Globale_Objekte.Skalierungsfaktor_Y)

                End If

            End With
        End Using

        ' The finished bitmap is handed over only after every drawing step has run.
        Me.PictureBox1.Image = Me._imgSkyView

    End Sub
    ''' <summary>KQ und DOP und GT-Bild zeichnen</summary>
    Private Sub Zeichne_KQ_und_DOP(ByVal g As System.Drawing.Graphics, ByVal x As Single, ByVal y As Single)

        ' Font size is 7 points, multiplied by Skalierungsfaktor_Y only when Font_Scaling is set,
        ' then by Skalierung_DPI_Faktor. For example, factor 1.5 with scaling on and a DPI factor
        ' of 1 gives 10.5.
        Using Schriftart As Font = New Font("Tahoma", 7 * CSng(If(Font_Scaling, Skalierungsfaktor_Y, 1)) * Skalierung_DPI_Faktor, FontStyle.Regular),
              Schriftart_fett As Font = New Font("Tahoma", 7 * CSng(If(Font_Scaling, Skalierungsfaktor_Y, 1)) * Skalierung_DPI_Faktor, FontStyle.Bold),
              Text_Pinsel As New SolidBrush(Color.Black)

            ' Both label widths decide the shared right edge of the labels. Only the DOP label's
            ' height feeds the box height.
            Dim Text_KQ_Label_Breite As SizeF = g.MeasureString(Me._KQ_Label, Schriftart_fett)
            Dim Text_DOP_Breite As SizeF = g.MeasureString(Me._DOP_Label, Schriftart_fett)

            ' The y terms cancel, so the height is 15 scaled units plus the label text height.
            ' With factors of 1 and a text height of 12, that is 27.
            Dim Höhe_Rechteck As Single = y + 16 * Globale_Objekte.Skalierungsfaktor_Y + Text_DOP_Breite.Height - (y + 1 * Globale_Objekte.Skalierungsfaktor_Y)
            ' Labels are right-aligned on this x and values start 2 units after it, forming one
            ' aligned column to the right of the image square. Example: x=5, label widths 20 and
            ' 25, factors 1, height 27 gives 25+5+1+27 = 58.
            Dim doppelpunkt_x As Single = If(Text_KQ_Label_Breite.Width > Text_DOP_Breite.Width, Text_KQ_Label_Breite.Width, Text_DOP_Breite.Width) + x + 1 * Globale_Objekte.Skalierungsfaktor_X + Höhe_Rechteck

            Using hintergrund_Pinsel As New SolidBrush(Color.White),
              Rahmen_Pen As New Pen(Color.Black)

                ' The box has a fixed width of 105 scaled units and is 2 units taller than the
                ' image square.
                g.FillRectangle(hintergrund_Pinsel,
                                x, y,
                                105 * Globale_Objekte.Skalierungsfaktor_X, Höhe_Rechteck + 2 * Globale_Objekte.Skalierungsfaktor_Y)

                g.DrawRectangle(Rahmen_Pen,
                                x, y,
                                105 * Globale_Objekte.Skalierungsfaktor_X, Höhe_Rechteck + 2 * Globale_Objekte.Skalierungsfaktor_Y)

            End Using

            ' Without an image the left square stays blank, but the labels keep their offset
            ' because doppelpunkt_x always includes Höhe_Rechteck.
            If Not Me._Fix_Image Is Nothing Then
                g.DrawImage(Me._Fix_Image, New Rectangle(x + 1 * Globale_Objekte.Skalierungsfaktor_X,
                                                         y + 1 * Globale_Objekte.Skalierungsfaktor_Y,
                                                         Höhe_Rechteck, Höhe_Rechteck), New Rectangle(0, 0, Me._Fix_Image.Width, Me._Fix_Image.Height), GraphicsUnit.Pixel)
            End If
            ' The first row sits 1 unit below the top and the second 16 units below; the 15-unit
            ' gap between them is the one built into Höhe_Rechteck.
            g.DrawString(Me._KQ_Label, Schriftart_fett,
                         Text_Pinsel, doppelpunkt_x - Text_KQ_Label_Breite.Width, y + 1 * Globale_Objekte.Skalierungsfaktor_Y)
            g.DrawString(Me._KQ, Schriftart,
                         Text_Pinsel, doppelpunkt_x + 2 * Globale_Objekte.Skalierungsfaktor_X, y + 1 * Globale_Objekte.Skalierungsfaktor_Y)

            g.DrawString(Me._DOP_Label, Schriftart_fett,
                         Text_Pinsel, doppelpunkt_x - Text_DOP_Breite.Width, y + 16 * Globale_Objekte.Skalierungsfaktor_Y)
            g.DrawString(Me._DOP, Schriftart,
                         Text_Pinsel, doppelpunkt_x + 2 * Globale_Objekte.Skalierungsfaktor_X, y + 16 * Globale_Objekte.Skalierungsfaktor_Y)

        End Using

    End Sub
    ''' <summary>Legende zeichnen</summary>
    Private Sub Zeichne_Legende(ByVal g As System.Drawing.Graphics, ByVal x As Single, ByVal y As Single)

        ' The legend is a table of a header row plus one row per system, each row 12 scaled units
        ' tall, for 60 in total.
        Dim Legende_Breite As Single = 105 * Skalierungsfaktor_X

        Using hintergrund_Pinsel As New SolidBrush(Color.White),
              Rahmen_Pen As New Pen(Color.Black)

            g.FillRectangle(hintergrund_Pinsel,
                            x, y,
                            Legende_Breite, 60 * Globale_Objekte.Skalierungsfaktor_Y)

            g.DrawRectangle(Rahmen_Pen,
                            x, y,
                            Legende_Breite, 60 * Globale_Objekte.Skalierungsfaktor_Y)
            ' Horizontal rules at 12, 24, 36 and 48 separate the five rows.
            g.DrawLine(Rahmen_Pen, x, y + 12 * Globale_Objekte.Skalierungsfaktor_Y, x + Legende_Breite, y + 12 * Globale_Objekte.Skalierungsfaktor_Y)
            g.DrawLine(Rahmen_Pen, x, y + 24 * Globale_Objekte.Skalierungsfaktor_Y, x + Legende_Breite, y + 24 * Globale_Objekte.Skalierungsfaktor_Y)
            g.DrawLine(Rahmen_Pen, x, y + 36 * Globale_Objekte.Skalierungsfaktor_Y, x + Legende_Breite, y + 36 * Globale_Objekte.Skalierungsfaktor_Y)
            g.DrawLine(Rahmen_Pen, x, y + 48 * Globale_Objekte.Skalierungsfaktor_Y, x + Legende_Breite, y + 48 * Globale_Objekte.Skalierungsfaktor_Y)

            ' Vertical rules at 55 and 80 split the name, visible-count and used-count columns.
            ' The last column runs 25 units, up to 105.
            g.DrawLine(Rahmen_Pen, x + 55 * Globale_Objekte.Skalierungsfaktor_X, y, x + 55 * Globale_Objekte.Skalierungsfaktor_X, y + 60 * Globale_Objekte.Skalierungsfaktor_Y)
            g.DrawLine(Rahmen_Pen, x + 80 * Globale_Objekte.Skalierungsfaktor_X, y, x + 80 * Globale_Objekte.Skalierungsfaktor_X, y + 60 * Globale_Objekte.Skalierungsfaktor_Y)

        End Using

        Using Benennung_Schriftart_Fett As Font = New Font("Tahoma", 7 * CSng(If(Font_Scaling, Skalierungsfaktor_Y, 1)) * Skalierung_DPI_Faktor, FontStyle.Bold),
              Pinsel_Satelliten_Farbe As New SolidBrush(Color.Black),
              Pinsel_Satelliten_Text As New SolidBrush(Color.Black)

            ' Each system name is written in that system's color field, the same one
            ' Zeichne_Skyplot uses for its markers.
            Pinsel_Satelliten_Farbe.Color = Me._Satelliten_GPS_Farbe
            Pinsel_Satelliten_Text.Color = Me._Satelliten_GPS_Farbe
            g.DrawString("GPS", Benennung_Schriftart_Fett,
                         Pinsel_Satelliten_Text, x + 1 * Globale_Objekte.Skalierungsfaktor_X, y + 12 * Globale_Objekte.Skalierungsfaktor_Y)
            Pinsel_Satelliten_Farbe.Color = Me._Satelliten_GLONASS_Farbe
            Pinsel_Satelliten_Text.Color = Me._Satelliten_GLONASS_Farbe
            g.DrawString("GLONASS", Benennung_Schriftart_Fett,
                         Pinsel_Satelliten_Text, x + 1 * Globale_Objekte.Skalierungsfaktor_X, y + 24 * Globale_Objekte.Skalierungsfaktor_Y)
            Pinsel_Satelliten_Farbe.Color = Me._Satelliten_GALILEO_Farbe
            Pinsel_Satelliten_Text.Color = Me._Satelliten_GALILEO_Farbe
            g.DrawString("GALILEO", Benennung_Schriftart_Fett,
                         Pinsel_Satelliten_Text, x + 1 * Globale_Objekte.Skalierungsfaktor_X, y + 36 * Globale_Objekte.Skalierungsfaktor_Y)
            Pinsel_Satelliten_Farbe.Color = Me._Satelliten_BEIDOU_Farbe
            Pinsel_Satelliten_Text.Color = Me._Satelliten_BEIDOU_Farbe
            g.DrawString("BEIDOU", Benennung_Schriftart_Fett,
                         Pinsel_Satelliten_Text, x + 1 * Globale_Objekte.Skalierungsfaktor_X, y + 48 * Globale_Objekte.Skalierungsfaktor_Y)

        End Using

        Using Benennung_Schriftart_Fett As Font = New Font("Tahoma", 7 * CSng(If(Font_Scaling, Skalierungsfaktor_Y, 1)) * Skalierung_DPI_Faktor, FontStyle.Bold),
              Benennung_Schriftart_mittelfett As Font = New Font("Tahoma", 7 * CSng(If(Font_Scaling, Skalierungsfaktor_Y, 1)) * Skalierung_DPI_Faktor, FontStyle.Regular),
              Pinsel_Text As New SolidBrush(Color.Black)

            ' Header row texts, drawn in the regular font at the top of each column.
            g.DrawString("System", Benennung_Schriftart_mittelfett, Pinsel_Text, x + 1 * Globale_Objekte.Skalierungsfaktor_X, y + 0 * Globale_Objekte.Skalierungsfaktor_Y)
            g.DrawString("vorh.", Benennung_Schriftart_mittelfett, Pinsel_Text, x + 56 * Globale_Objekte.Skalierungsfaktor_X, y + 0 * Globale_Objekte.Skalierungsfaktor_Y)

            g.DrawString("verw.", Benennung_Schriftart_mittelfett, Pinsel_Text, x + 81 * Globale_Objekte.Skalierungsfaktor_X, y + 0 * Globale_Objekte.Skalierungsfaktor_Y)

            ' Integer counts become text implicitly for MeasureString and DrawString. Subtracting
            ' half the measured width centers each count on x+68.5 scaled units.
            Dim Breite As SizeF = g.MeasureString(Me._vorhandene_Satelliten(GNSS_Datensatz.eTalkerID.GPS).Count, Benennung_Schriftart_mittelfett)
            g.DrawString(Me._vorhandene_Satelliten(GNSS_Datensatz.eTalkerID.GPS).Count, Benennung_Schriftart_mittelfett,
                         Pinsel_Text,
                         x + 68.5 * Globale_Objekte.Skalierungsfaktor_X - Breite.Width / 2, y + 12 * Globale_Objekte.Skalierungsfaktor_Y)

            Breite = g.MeasureString(Me._vorhandene_Satelliten(GNSS_Datensatz.eTalkerID.GLONASS).Count, Benennung_Schriftart_mittelfett)
            g.DrawString(Me._vorhandene_Satelliten(GNSS_Datensatz.eTalkerID.GLONASS).Count, Benennung_Schriftart_mittelfett,
                         Pinsel_Text,
                         x + 68.5 * Globale_Objekte.Skalierungsfaktor_X - Breite.Width / 2, y + 24 * Globale_Objekte.Skalierungsfaktor_Y)

            Breite = g.MeasureString(Me._vorhandene_Satelliten(GNSS_Datensatz.eTalkerID.GALILEO).Count, Benennung_Schriftart_mittelfett)
            g.DrawString(Me._vorhandene_Satelliten(GNSS_Datensatz.eTalkerID.GALILEO).Count, Benennung_Schriftart_mittelfett,
                         Pinsel_Text,
                         x + 68.5 * Globale_Objekte.Skalierungsfaktor_X - Breite.Width / 2, y + 36 * Globale_Objekte.Skalierungsfaktor_Y)

            Breite = g.MeasureString(Me._vorhandene_Satelliten(GNSS_Datensatz.eTalkerID.BEIDOU).Count, Benennung_Schriftart_mittelfett)
            g.DrawString(Me._vorhandene_Satelliten(GNSS_Datensatz.eTalkerID.BEIDOU).Count, Benennung_Schriftart_mittelfett,
                         Pinsel_Text,
                         x + 68.5 * Globale_Objekte.Skalierungsfaktor_X - Breite.Width / 2, y + 48 * Globale_Objekte.Skalierungsfaktor_Y)

            ' Used counts come from the second dictionary, keyed by the GSA satellite type enum.
            ' They are bold and centered on x+92.5, the middle of the 80 to 105 column.
            Breite = g.MeasureString(Me._verwendete_Satelliten(GNSS_Datensatz.GSA.verwendeter_Satellit.mögliche_Satelliten_Arten.GPS).Count, Benennung_Schriftart_Fett)
            g.DrawString(Me._verwendete_Satelliten(GNSS_Datensatz.GSA.verwendeter_Satellit.mögliche_Satelliten_Arten.GPS).Count, Benennung_Schriftart_Fett,
                         Pinsel_Text,
                         x + 92.5 * Globale_Objekte.Skalierungsfaktor_X - Breite.Width / 2, y + 12 * Globale_Objekte.Skalierungsfaktor_Y)

            Breite = g.MeasureString(Me._verwendete_Satelliten(GNSS_Datensatz.GSA.verwendeter_Satellit.mögliche_Satelliten_Arten.GLONASS).Count, Benennung_Schriftart_Fett)
            g.DrawString(Me._verwendete_Satelliten(GNSS_Datensatz.GSA.verwendeter_Satellit.mögliche_Satelliten_Arten.GLONASS).Count, Benennung_Schriftart_Fett,
                         Pinsel_Text,
                         x + 92.5 * Globale_Objekte.Skalierungsfaktor_X - Breite.Width / 2, y + 24 * Globale_Objekte.Skalierungsfaktor_Y)

            Breite = g.MeasureString(Me._verwendete_Satelliten(GNSS_Datensatz.GSA.verwendeter_Satellit.mögliche_Satelliten_Arten.GALILEO).Count, Benennung_Schriftart_Fett)
            g.DrawString(Me._verwendete_Satelliten(GNSS_Datensatz.GSA.verwendeter_Satellit.mögliche_Satelliten_Arten.GALILEO).Count, Benennung_Schriftart_Fett,
                         Pinsel_Text,
                         x + 92.5 * Globale_Objekte.Skalierungsfaktor_X - Breite.Width / 2, y + 36 * Globale_Objekte.Skalierungsfaktor_Y)

            Breite = g.MeasureString(Me._verwendete_Satelliten(GNSS_Datensatz.GSA.verwendeter_Satellit.mögliche_Satelliten_Arten.BEIDOU).Count, Benennung_Schriftart_Fett)
            g.DrawString(Me._verwendete_Satelliten(GNSS_Datensatz.GSA.verwendeter_Satellit.mögliche_Satelliten_Arten.BEIDOU).Count, Benennung_Schriftart_Fett,
                         Pinsel_Text,
                         x + 92.5 * Globale_Objekte.Skalierungsfaktor_X - Breite.Width / 2, y + 48 * Globale_Objekte.Skalierungsfaktor_Y)

        End Using

    End Sub

    ''' <summary>
    ''' Frees the cached bitmap when the control is disposed. Fix_Image is left to its owner.
    ''' </summary>
    Private Sub ctrlGpsSkyPlot_Disposed(sender As System.Object, e As System.EventArgs) Handles Me.Disposed
        If Not Me._imgSkyView Is Nothing Then
            Me._imgSkyView.Dispose()
        End If

    End Sub
    ''' <summary>Skyplot zeichnen</summary>
    Private Sub Zeichne_Skyplot(ByVal g As System.Drawing.Graphics, ByVal x As Integer, ByVal y As Integer, ByVal Breite_und_Höhe As Integer)

        ' The square at (x, y) with side Breite_und_Höhe holds the horizon circle, and its center
        ' is x and y plus this half. Callers pass Single values, which become Integer on the way
        ' into the parameters.
        Dim halbe_Breite_und_Höhe As Single = Breite_und_Höhe / 2
        ' Marker diameter is 14 scaled units, independent of the plot size.
        Dim Satelliten_Breite_und_Höhe As Single = 14 * Globale_Objekte.Skalierungsfaktor_Y

        Using hintergrund_Pinsel As New SolidBrush(Color.White),
              Rahmen_Pen As New Pen(Color.Black)

            ' The circle is one pixel smaller than the square so its outline stays inside it.
            g.FillEllipse(hintergrund_Pinsel,
                          x, y,
                          Breite_und_Höhe - 1, Breite_und_Höhe - 1)

            g.DrawEllipse(Rahmen_Pen,
                          x, y,
                          Breite_und_Höhe - 1, Breite_und_Höhe - 1)


            Rahmen_Pen.Color = Color.Gray
            ' Sin(π/2) is 1, so the radius is half the plot times (90 −
            ' Parameter.GPS_Elevationswinkel)/90, the linear elevation scale without the 4-pixel
            ' inset the markers use. For example, half 95 and angle 15 give 79.17, stored as 79.
            Dim punktiert_Kreis As Integer = halbe_Breite_und_Höhe * (Math.Sin(Math.PI / 2) * (90 - Parameter.GPS_Elevationswinkel) / 90)
            g.DrawEllipse(Rahmen_Pen,
                          x + halbe_Breite_und_Höhe - punktiert_Kreis,
                          y + halbe_Breite_und_Höhe - punktiert_Kreis,
                          punktiert_Kreis * 2, punktiert_Kreis * 2)
            ' Crosshair through the center along the north–south and west–east axes.
            g.DrawLine(Rahmen_Pen, x + halbe_Breite_und_Höhe, y, x + halbe_Breite_und_Höhe, y + Breite_und_Höhe)
            g.DrawLine(Rahmen_Pen, x, y + halbe_Breite_und_Höhe, x + Breite_und_Höhe, y + halbe_Breite_und_Höhe)


        End Using

        Using Schriftart_Fett As Font = New Font("Tahoma", 7 * CSng(If(Font_Scaling, Skalierungsfaktor_Y, 1)) * Skalierung_DPI_Faktor, FontStyle.Bold),
              Pinsel_Text As New SolidBrush(Color.DarkRed)

            ' Compass letters sit just inside the circle at the four points. O is placed on the
            ' right, where azimuth 90 lands.
            g.DrawString("N", Schriftart_Fett, Pinsel_Text, x + halbe_Breite_und_Höhe + 2, y + 1)
            g.DrawString("O", Schriftart_Fett, Pinsel_Text, x + Breite_und_Höhe - 10 * Globale_Objekte.Skalierungsfaktor_X, y + halbe_Breite_und_Höhe + 1)
            g.DrawString("S", Schriftart_Fett, Pinsel_Text, x + halbe_Breite_und_Höhe + 2, y + Breite_und_Höhe - 12 * Globale_Objekte.Skalierungsfaktor_Y)
            g.DrawString("W", Schriftart_Fett, Pinsel_Text, x + 3, y + halbe_Breite_und_Höhe + 1)

        End Using

        ' Number fonts are 4 points, scaled like the others; the bold one marks used satellites.
        ' The brush and pen are reused and recolored for each satellite.
        Using Satelliten_Nummer_Schriftart As New System.Drawing.Font("Tahoma", 4 * CSng(If(Font_Scaling, Skalierungsfaktor_Y, 1)) * Skalierung_DPI_Faktor, Drawing.FontStyle.Regular),
              Satelliten_Nummer_Schriftart_fett As New System.Drawing.Font("Tahoma", 4 * CSng(If(Font_Scaling, Skalierungsfaktor_Y, 1)) * Skalierung_DPI_Faktor, Drawing.FontStyle.Bold),
              Pinsel_Satellit As New SolidBrush(Me._Satelliten_GPS_Farbe),
              Stift_Satellit As New Pen(Me._Satelliten_GPS_Farbe, 1 * Skalierungsfaktor_Y),
              Pinsel_Satelliten_Nummer As New SolidBrush(Color.White)

            ' The outer loop runs over systems, the inner loop over each visible satellite of that
            ' system.
            For Each _Satellit In Me._vorhandene_Satelliten
                For Each _vorhandener_Satellit In _Satellit.Value
                    With _vorhandener_Satellit
                        Dim _Azimut As Double

                        ' Satellites with an azimuth of exactly 0 are skipped and never drawn.
                        If .Azimut_in_Grad <> 0 Then
                            ' Turns a compass bearing (clockwise from north) into a math angle
                            ' (counterclockwise from east). 0° becomes π/2, pointing up; 90°
                            ' becomes 0, pointing right; 180° becomes −π/2, pointing down.
                            _Azimut = (90 - .Azimut_in_Grad) / 180 * Math.PI

                            'Elevation = 90° links im Mittelpunkt links, in der Mitte = 45°
                            Dim _Elevation As Double = (90 - .Elevation_in_Grad) / 90
                            ' Distance from the center is _Elevation times (half − 4), which keeps
                            ' markers 4 pixels inside the rim. With half 95 and elevation 45 this
                            ' is 0.5 × 91 = 45.5; at azimuth 90, CInt rounds that to 46 pixels
                            ' right of the middle.
                            Dim _Satellit_Mittelpunkt_x As Integer = x + halbe_Breite_und_Höhe + CInt(Math.Cos(_Azimut) * (_Elevation * (halbe_Breite_und_Höhe - 4))) 'Cos(Tangens) ist der x-Wert des Elevations-auf-Radius-Punktes
                            ' Screen y grows downward, so the sine term is subtracted to put
                            ' northern satellites above the center.
                            Dim _Satellit_Mittelpunkt_y As Integer = y + halbe_Breite_und_Höhe - CInt(Math.Sin(_Azimut) * (_Elevation * (halbe_Breite_und_Höhe - 4))) 'Sin(Tangens) ist der y-Wert des Elevations-auf-Radius-Punktes

                            Dim Satellit_verwendet As Boolean = False
                            Dim _Liste_verwendete_Satelliten As List(Of GNSS_Datensatz.GSA.verwendeter_Satellit) = Nothing
                            ' Maps the talker ID to the matching GSA type key. Systems other than
                            ' the four known ones hit Continue For, which moves to the next
                            ' satellite of the inner loop without drawing.
                            Select Case _vorhandener_Satellit.System
                                Case GNSS_Datensatz.eTalkerID.GPS
                                    _Liste_verwendete_Satelliten = Me._verwendete_Satelliten(GNSS_Datensatz.GSA.verwendeter_Satellit.mögliche_Satelliten_Arten.GPS)
                                Case GNSS_Datensatz.eTalkerID.GLONASS
                                    _Liste_verwendete_Satelliten = Me._verwendete_Satelliten(GNSS_Datensatz.GSA.verwendeter_Satellit.mögliche_Satelliten_Arten.GLONASS)
                                Case GNSS_Datensatz.eTalkerID.GALILEO
                                    _Liste_verwendete_Satelliten = Me._verwendete_Satelliten(GNSS_Datensatz.GSA.verwendeter_Satellit.mögliche_Satelliten_Arten.GALILEO)
                                Case GNSS_Datensatz.eTalkerID.BEIDOU
                                    _Liste_verwendete_Satelliten = Me._verwendete_Satelliten(GNSS_Datensatz.GSA.verwendeter_Satellit.mögliche_Satelliten_Arten.BEIDOU)
                                Case Else
                                    Continue For
                            End Select
                            ' A satellite counts as used when its number appears in the used list
                            ' of the same system. Numbers are compared only within one system.
                            For Each _verwendeter_Satellit In _Liste_verwendete_Satelliten
                                If _verwendeter_Satellit.Satelliten_Nummer = _vorhandener_Satellit.Satelliten_Nummer Then
                                    Satellit_verwendet = True
                                    Exit For

                                End If
                            Next

                            ' Unused satellites are drawn only while the filter is off; used ones
                            ' always appear.
                            If Satellit_verwendet OrElse Me._nur_verwendete_Satelliten_anzeigen = False Then
                                ' Converts the marker center to its top-left corner, e.g. center
                                ' 141 with diameter 14 gives 134.
                                Dim Satelliten_x As Integer = _Satellit_Mittelpunkt_x - Satelliten_Breite_und_Höhe * 0.5
                                Dim Satelliten_y As Integer = _Satellit_Mittelpunkt_y - Satelliten_Breite_und_Höhe * 0.5

                                ' Case Else picks the GPS color; other IDs do not get here because
                                ' of the Continue For above.
                                Select Case _vorhandener_Satellit.System
                                    Case GNSS_Datensatz.eTalkerID.GLONASS
                                        Pinsel_Satellit.Color = Me._Satelliten_GLONASS_Farbe
                                    Case GNSS_Datensatz.eTalkerID.GALILEO
                                        Pinsel_Satellit.Color = Me._Satelliten_GALILEO_Farbe
                                    Case GNSS_Datensatz.eTalkerID.BEIDOU
                                        Pinsel_Satellit.Color = Me._Satelliten_BEIDOU_Farbe
                                    Case Else
                                        Pinsel_Satellit.Color = Me._Satelliten_GPS_Farbe
                                End Select
                                Stift_Satellit.Color = Pinsel_Satellit.Color
                                ' Used satellites are filled discs, unused ones are outlines in
                                ' the system color.
                                If Satellit_verwendet Then
                                    g.FillEllipse(Pinsel_Satellit,
                                                  Satelliten_x, Satelliten_y,
                                                  Satelliten_Breite_und_Höhe, Satelliten_Breite_und_Höhe)
                                Else
                                    g.DrawEllipse(Stift_Satellit,
                                                  Satelliten_x, Satelliten_y,
                                                  Satelliten_Breite_und_Höhe, Satelliten_Breite_und_Höhe)
                                End If

                                ' The number is measured with the same font it is drawn in, so the
                                ' centering below matches the drawn text.
                                Dim Satelliten_Nummer_Breite As SizeF = g.MeasureString(_vorhandener_Satellit.Satelliten_Nummer, If(Satellit_verwendet, Satelliten_Nummer_Schriftart_fett, Satelliten_Nummer_Schriftart))
                                ' White text stands out on a filled disc. On an outline, the
                                ' number takes the system color instead.
                                If Satellit_verwendet Then
                                    Pinsel_Satelliten_Nummer.Color = Color.White
                                Else
                                    Pinsel_Satelliten_Nummer.Color = Pinsel_Satellit.Color
                                End If
                                g.DrawString(_vorhandener_Satellit.Satelliten_Nummer, If(Satellit_verwendet, Satelliten_Nummer_Schriftart_fett, Satelliten_Nummer_Schriftart),
                                             Pinsel_Satelliten_Nummer,
                                             Satelliten_x + Satelliten_Breite_und_Höhe / 2 - Satelliten_Nummer_Breite.Width / 2, Satelliten_y + Satelliten_Breite_und_Höhe / 2 - Satelliten_Nummer_Breite.Height / 2)
                            End If


                        End If

                    End With
                Next

            Next

        End Using

    End Sub

    ''' <summary>
    ''' Flips the filter, relabels the button to offer the opposite mode, and redraws from the
    ''' current records.
    ''' </summary>
    Private Sub cmdSatellitenanzeige_Click(sender As System.Object, e As System.EventArgs) Handles cmdSatellitenanzeige.Click
        Me._nur_verwendete_Satelliten_anzeigen = Not Me._nur_verwendete_Satelliten_anzeigen

        If Me._nur_verwendete_Satelliten_anzeigen Then
            Me.cmdSatellitenanzeige.Text = "alle anzeigen"
        Else
            Me.cmdSatellitenanzeige.Text = "benutzte anzeigen"
        End If

        doWork()

    End Sub

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        If Funktionen.ist_Hochformat_Bildschirm() Then
            ' Portrait screens get a 240 by 256 control with the button moved, matching the
            ' stacked layout doWork picks by the same check.
            Me.Size = New Size(240, 256)
            Me.cmdSatellitenanzeige.Location = New Point(120, 3)
        End If

        ' Double buffering lets the control repaint without drawing each step visibly.
        Me.DoubleBuffered = True

    End Sub

End Class
