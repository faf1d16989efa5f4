' Nested helper classes of the main form: a numeric input that paints a black frame over its
' normal drawing, a button that passes its Tag as an integer to the form's update click handler,
' two plain data holders, and a default-value object that maps itself to and from XML.
' StandardWert's ReadXml and WriteXml form the pair XmlSerializer calls; both use only attributes
' of one element, so what one writes is what the other reads. Failures in either are reported
' through frmMain.Fehlermeldung instead of being thrown.
Imports System.Drawing
Imports System.Windows.Forms
Imports Ixritra.Funktionen
Imports System.Security.Permissions
Imports GalriZo.frmMain_Funktionen
Imports WindowsFirewallHelper
Imports Microsoft.Win32
Imports System.IO.Compression
Imports System.Xml.Serialization
Imports System.Xml

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form
#Region "   Klasse NumericUpDownGIM"
    Public Class NumericUpDownGIM
        Inherits NumericUpDown
        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            ' The frame ends at Width-1 and Height-1 because a one-pixel pen covers one pixel more
            ' than the rectangle size; for a control 100 pixels wide the lines sit at x=0 and
            ' x=99, both visible. It is drawn after the base painting so it stays on top.
            e.Graphics.DrawRectangle(Pens.Black, 0, 0, Me.Width - 1, Me.Height - 1)
        End Sub
    End Class
#End Region
#Region "   Klasse Update_Button"
    Private Class Update_Button
        Inherits Button
        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub Button_Click() Handles Me.Click

            ' CInt needs Tag to hold a number or numeric text, and an unset Tag becomes 0; every
            ' instance calls the same handler, told apart only by this value.
            frmMain.UpdateButton_Click(CInt(Me.Tag))

        End Sub

    End Class
#End Region

#Region "   Klasse Linienart_G8L (für Geopläne) (05.09.2019)"


    Public Class Linienart_G8L
        Public Sub New()
            ' Name has no initializer, so setting it here keeps it from starting as Nothing.
            Name = String.Empty
            DashStyle = String.Empty
            Ebene = String.Empty
        End Sub

        Property Name As String
        Property Breite As Integer
        Property DashStyle As String = String.Empty
        Property Farbe As Color
        Property Ebene As String = String.Empty
        Property NorbeTia_sichtbar As Boolean = True

        ''' <summary>
        ''' Returning Name makes lists and combo boxes show the line style by its name.
        ''' </summary>
        Overrides Function ToString() As String
            Return Name
        End Function

    End Class

#End Region

#Region "    Klasse Höhenstatus (für Höherführung) (06.03.2021)"

    Public Class Höhenstatus

        Public Sub New()
            Wert = String.Empty
            Bezeichner = String.Empty
            Undulationstabelle = String.Empty
        End Sub

        Public Property Wert As String = String.Empty
        Public Property Bezeichner As String = String.Empty
        Public Property Undulationstabelle As String = String.Empty
    End Class

#End Region

#Region "    Objekt StandardWert"

    ''' -------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Standardwerte laden/speichern  --> Klasse
    ''' </summary>
    ''' -------------------------------------------------------------------------------------------
    Partial Public Class StandardWert
        Implements IXmlSerializable

        Public Function GetSchema() As System.Xml.Schema.XmlSchema Implements IXmlSerializable.GetSchema
            Return Nothing
        End Function

        Public Sub ReadXml(ByVal reader As XmlReader) Implements IXmlSerializable.ReadXml
            Try
                ' GetAttribute gives Nothing for an absent attribute, so a missing value assigns
                ' Nothing instead of failing.
                FlächenMGH = reader.GetAttribute("FlächenMGH")
                FlächenMRW = reader.GetAttribute("FlächenMRW")
                KooStreckenMGH = reader.GetAttribute("KooStreckenMGH")
                KooStreckenMRW = reader.GetAttribute("KooStreckenMRW")
                Fehlergrenze = reader.GetAttribute("Fehlergrenze")
                Abbildung = reader.GetAttribute("Abbildung")
                LST = reader.GetAttribute("LST")
                Wert = reader.GetAttribute("Wert")
                ' WriteXml writes only attributes, so the element has no content and one Read
                ' moves past it, which the serializer needs before it reads the next node.
                reader.Read()
            Catch ex As Exception
                frmMain.Fehlermeldung(ex, "Fehler beim Auslesen einer XML-Datei!")
            End Try
        End Sub

        Public Sub WriteXml(ByVal writer As XmlWriter) Implements IXmlSerializable.WriteXml
            Try
                writer.WriteAttributeString("FlächenMGH", FlächenMGH)
                writer.WriteAttributeString("FlächenMRW", FlächenMRW)
                writer.WriteAttributeString("KooStreckenMGH", KooStreckenMGH)
                writer.WriteAttributeString("KooStreckenMRW", KooStreckenMRW)
                writer.WriteAttributeString("Fehlergrenze", Fehlergrenze)
                writer.WriteAttributeString("Abbildung", Abbildung)
                writer.WriteAttributeString("LST", LST)
                writer.WriteAttributeString("Wert", Wert)
            Catch ex As Exception
                frmMain.Fehlermeldung(ex, "Fehler beim Schreiben einer XML-Datei!")
            End Try
        End Sub

    End Class

#End Region

End Class
