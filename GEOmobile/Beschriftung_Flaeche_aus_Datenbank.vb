' Plain data holders for database records: a label with text, type, position, angle and target
' point, and an area with a type and separate Y and X coordinate lists.
Imports System.Xml.Serialization
Imports GEO_mobile.Funktionen

Public NotInheritable Class Beschriftung_aus_Datenbank
    Public ID As Integer = -1
    Public Text As String = String.Empty
    Public Art As String = String.Empty
    Public Y As Double
    Public X As Double
    Public Winkel As Double
    Public Y_Ziel As Double
    Public X_Ziel As Double
End Class

Public NotInheritable Class Fläche_aus_Datenbank
    Public ID As Integer = -1
    Public Art As String = String.Empty
    Public Y As New List(Of Double)
    Public X As New List(Of Double)
End Class
