''' <summary>
''' Shows the charge of an instrument's one or two batteries, as the program reads them from the
''' device: each battery as a bar with its percentage, the active one framed, and a line of text
''' (e.g. the time of the reading) below.
''' </summary>
Public Class BatteryLife_Dual_MideVo
    Inherits System.Windows.Forms.Control

    Private _Farbe As Color = Color.White
    Private _Akku1 As Byte, _Akku2 As Byte
    Private _zwei_Akkus As Boolean
    Private _Text1 As String = "", _Text2 As String = ""
    Private _aktiv1 As Boolean, _aktiv2 As Boolean

    Public Sub New()
        MyBase.New()
        SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint Or ControlStyles.SupportsTransparentBackColor, True)
        SetStyle(ControlStyles.Selectable, False)
        Me.TabStop = False
        Me.Size = New Size(80, 30)
    End Sub

    ''' <summary>
    ''' Sets what the control shows: the background colour, the charge of battery 1 and 2 in
    ''' percent, whether there are two batteries, a text for each line and which battery is in use.
    ''' </summary>
    Public Sub Initialisieren(ByVal Hintergrundfarbe As Color, ByVal Akku1_Prozent As Byte, ByVal Akku2_Prozent As Byte,
                              ByVal zwei_Akkus As Boolean, ByVal Text1 As String, ByVal Text2 As String,
                              ByVal Akku1_aktiv As Boolean, ByVal Akku2_aktiv As Boolean)
        _Farbe = Hintergrundfarbe
        _Akku1 = Math.Min(Akku1_Prozent, CByte(100))
        _Akku2 = Math.Min(Akku2_Prozent, CByte(100))
        _zwei_Akkus = zwei_Akkus
        _Text1 = If(Text1, "")
        _Text2 = If(Text2, "")
        _aktiv1 = Akku1_aktiv
        _aktiv2 = Akku2_aktiv
        Me.Invalidate()
    End Sub

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        Dim g As Graphics = e.Graphics
        Using b As New SolidBrush(_Farbe)
            g.FillRectangle(b, Me.ClientRectangle)
        End Using
        Dim Textzeile As Boolean = _Text1.Length > 0 OrElse _Text2.Length > 0
        Dim Balkenhöhe As Integer = If(Textzeile, Me.Height \ 2, Me.Height) - 2
        Dim Anzahl As Integer = If(_zwei_Akkus, 2, 1)
        Dim Breite As Integer = (Me.Width - 2) \ Anzahl
        For i As Integer = 0 To Anzahl - 1
            Dim Prozent As Integer = If(i = 0, _Akku1, _Akku2)
            Dim r As New Rectangle(1 + i * Breite, 1, Breite - 4, Balkenhöhe - 1)
            BatteryLife_Prozent_MideVo.Akku_zeichnen(g, r, Prozent, Color.Black, Me.Font, Prozent & " %")
            If (i = 0 AndAlso _aktiv1) OrElse (i = 1 AndAlso _aktiv2) Then
                Using p As New Pen(Color.Blue, 2)
                    g.DrawRectangle(p, Rectangle.Inflate(r, 1, 1))
                End Using
            End If
        Next
        If Textzeile Then
            Using b As New SolidBrush(Me.ForeColor)
                Using sf As New StringFormat With {.LineAlignment = StringAlignment.Center, .Trimming = StringTrimming.EllipsisCharacter, .FormatFlags = StringFormatFlags.NoWrap}
                    g.DrawString((_Text1 & _Text2).Trim(), Me.Font, b, New RectangleF(1, Balkenhöhe + 2, Me.Width - 2, Me.Height - Balkenhöhe - 2), sf)
                End Using
            End Using
        End If
        MyBase.OnPaint(e)
    End Sub
End Class
