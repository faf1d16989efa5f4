' Draws a picture item for a detail view, putting a bitmap where the item's text would go after
' the base item has drawn its text area. Setting Image or AutoTransparent raises a flag that the
' next draw acts on: it makes the top-left pixel's colour transparent or clears that key. The
' picture fills the text bounds when stretched, sits there at its own size when not, or goes into
' the stored XY_Position_auf_Detailview rectangle when free positioning is on. A second class
' wraps the page-break item with only a default constructor.
Imports System.Drawing.Imaging
Imports Renvaren.Controls.DetailView
Imports Renvaren.Controls.AdvancedList
Imports System.Windows.Forms.Keys
Imports System.Drawing

Public NotInheritable Class ItemPicture_MideVo


    Inherits Item

#Region "Eigenschaften"

    ''' <summary>
    ''' One attribute object serves every draw, so a colour key stays in effect until it is cleared
    ''' or replaced.
    ''' </summary>
    Private _Image_Attributes As New ImageAttributes 'für globale Einstellung ImageAttributes (Transparenzfarbe...)
    ''' <summary>
    ''' Holds the full source size, e.g. 0,0,32,24 for a 32x24 bitmap, and is read only as the
    ''' source region when free positioning is on.
    ''' </summary>
    Private _Image_Rectangle As Rectangle 'dient als Rectangle für Drawimage
    Private _Image As Bitmap
    Private _Stretch_Image As Boolean = True
    Public Property Image() As Bitmap
        Get
            Return _Image
        End Get
        Set(ByVal value As Bitmap)
            _Image = value
            _AutoTransparent_prüfen = True
            ' Assigning Nothing leaves the old rectangle in place, which does no harm because
            ' drawing is skipped without an image.
            If _Image IsNot Nothing Then _Image_Rectangle = New Rectangle(0, 0, _Image.Width, _Image.Height)
        End Set
    End Property

    Public Property Stretch_Image() As Boolean
        Get
            Return _Stretch_Image
        End Get
        Set(ByVal value As Boolean)
            _Stretch_Image = value
        End Set
    End Property

    Private _AutoTransparent_prüfen As Boolean = True
    Private _AutoTransparent As Boolean = True 'ob die Farbe links oben transparent gemacht werden soll
    Public Property AutoTransparent() As Boolean
        Get
            Return _AutoTransparent
        End Get
        Set(ByVal value As Boolean)
            _AutoTransparent = value
            _AutoTransparent_prüfen = True
        End Set
    End Property
    Protected Overloads Overrides Sub DrawItemTextArea(ByVal gr As Graphics, ByRef textBounds As Rectangle)
        MyBase.DrawItemTextArea(gr, textBounds)
        ' The colour key is only rebuilt on the first draw after AutoTransparent or Image was set, and is
        ' read from whatever image is present at that moment.
        If _AutoTransparent_prüfen Then
            If _AutoTransparent = False Then
                _Image_Attributes.ClearColorKey()
            Else
                If _Image IsNot Nothing Then
                    ' Equal low and high colours make exactly that one colour transparent.
                    _Image_Attributes.SetColorKey(_Image.GetPixel(0, 0), _Image.GetPixel(0, 0))
                End If
            End If
            _AutoTransparent_prüfen = False
        End If
        If _Image Is Nothing = False Then
            Graphics_HighQuality_Einstellungen_setzen(gr, False)
            If freie_Positionierung = False Then
                If Me.Stretch_Image = False Then
                    ' At its own size the picture is anchored at the corner of textBounds, so a
                    ' 32x24 bitmap spans 32x24 pixels even if the bounds are smaller.
                    Dim tb As New Rectangle(textBounds.X, textBounds.Y, _Image.Width, _Image.Height)
                    gr.DrawImage(_Image, tb, 0, 0, _Image.Width, _Image.Height, GraphicsUnit.Pixel, _Image_Attributes)
                Else
                    gr.DrawImage(_Image, textBounds, 0, 0, _Image.Width, _Image.Height, GraphicsUnit.Pixel, _Image_Attributes)
                End If
            Else
                ' The whole bitmap is scaled into the stored rectangle, which is empty until it is
                ' assigned.
                gr.DrawImage(_Image, XY_Position_auf_Detailview, _Image_Rectangle.X, _Image_Rectangle.Y, _Image_Rectangle.Width, _Image_Rectangle.Height, GraphicsUnit.Pixel, _Image_Attributes)
            End If
        End If
    End Sub

    Private _XY_Position_auf_Detailview As Rectangle

    Public Property XY_Position_auf_Detailview() As Rectangle
        Get
            Return _XY_Position_auf_Detailview
        End Get
        Set(ByVal value As Rectangle)
            _XY_Position_auf_Detailview = value
        End Set
    End Property

    ''' <summary>
    ''' Always reports False and ignores assignments.
    ''' </summary>
    Public Overrides Property Enabled() As Boolean
        Get
            Return False
        End Get
        Set(ByVal value As Boolean)
        End Set
    End Property

    Private _freie_Positionierung As Boolean = False 'Bild dann in einem definierten bereich auf Detailview
    Public Property freie_Positionierung() As Boolean
        Get
            Return _freie_Positionierung
        End Get
        Set(ByVal value As Boolean)
            _freie_Positionierung = value
        End Set
    End Property
#End Region 'Eigenschaften

    Public Sub New()
        MyBase.New()
        Me.ItemBorder = 0
    End Sub
End Class

Public NotInheritable Class ItemPageBreak_MideVo
    Inherits ItemPageBreak

    Public Sub New()
        MyBase.New()
    End Sub
End Class
