Namespace Klassen

    ''' <summary>
    ''' Liest Werte einer INI-Datei (z.B. proxy.ini). Abschnitte und Schlüssel ohne Beachtung der
    ''' Groß-/Kleinschreibung; fehlt ein Wert, gilt der übergebene Standardwert.
    ''' </summary>
    Public Class IniReader

        Private ReadOnly _Daten As IniParser.Model.IniData

        Public Sub New(Pfad As String)
            ' The parser's own setting makes sections and keys match ignoring case (a copy into
            ' IniDataCaseInsensitive did so for the sections only).
            Dim Parser As New IniParser.FileIniDataParser()
            Parser.Parser.Configuration.CaseInsensitive = True
            _Daten = Parser.ReadFile(Pfad)
        End Sub

        Public Function ReadString(Abschnitt As String, Schlüssel As String, Standardwert As String) As String
            If _Daten.Sections.ContainsSection(Abschnitt) AndAlso _Daten(Abschnitt).ContainsKey(Schlüssel) Then
                Return _Daten(Abschnitt)(Schlüssel)
            End If
            Return Standardwert
        End Function

        Public Function ReadInteger(Abschnitt As String, Schlüssel As String, Standardwert As Integer) As Integer
            Dim Wert As Integer
            If Integer.TryParse(ReadString(Abschnitt, Schlüssel, String.Empty), Wert) Then Return Wert
            Return Standardwert
        End Function

    End Class

End Namespace
