Imports System.Globalization

''' <summary>
''' GEO mobile's text field. As a numeric field (ist_numerisch) it takes only a number with at most
''' DecimalPlaces decimals; Disto_unterstützt marks the field a laser distance reading may go
''' into, and Beschreibung_OnScreen_Tastatur is the caption of the on-screen keyboard for it.
''' </summary>
Public Class Textbox_MideVo
    Inherits System.Windows.Forms.TextBox

    Private _DefaultTextFont As Font

    Public Property Beschreibung_OnScreen_Tastatur As String = ""
    Public Property Disto_unterstützt As Boolean = False
    Public Property ist_numerisch As Boolean = False
    Public Property DecimalPlaces As Integer = 3

    ''' <summary>The font the field falls back to; setting it sets the field's font.</summary>
    Public Property DefaultTextFont As Font
        Get
            Return If(_DefaultTextFont, Me.Font)
        End Get
        Set(value As Font)
            _DefaultTextFont = value
            If value IsNot Nothing Then Me.Font = value
        End Set
    End Property

    Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
        MyBase.OnKeyPress(e)
        If e.Handled OrElse Not ist_numerisch OrElse Char.IsControl(e.KeyChar) Then Return
        ' The text the key would give: typed characters replace the selection.
        Dim neu As String = Me.Text.Remove(Me.SelectionStart, Me.SelectionLength).Insert(Me.SelectionStart, e.KeyChar)
        If Not ist_gültige_Zahl(neu) Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Whether a text is a number being typed: an optional leading minus, digits and one decimal
    ''' separator ("," or ".") followed by no more than DecimalPlaces digits.
    ''' </summary>
    Private Function ist_gültige_Zahl(ByVal s As String) As Boolean
        Dim Trenner As Integer = -1
        For i As Integer = 0 To s.Length - 1
            Dim c As Char = s(i)
            If c = "-"c Then
                If i <> 0 Then Return False
            ElseIf c = ","c OrElse c = "."c Then
                If Trenner >= 0 OrElse DecimalPlaces <= 0 Then Return False
                Trenner = i
            ElseIf Not Char.IsDigit(c) Then
                Return False
            End If
        Next
        If Trenner >= 0 AndAlso s.Length - Trenner - 1 > DecimalPlaces Then Return False
        Return True
    End Function
End Class
