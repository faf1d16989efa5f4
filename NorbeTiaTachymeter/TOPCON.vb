''' <summary>
''' Hilfsfunktionen für das Textprotokoll der TOPCON-Instrumente.
''' </summary>
Public NotInheritable Class TOPCON

    ''' <summary>
    ''' Hängt an den Befehl die Blockprüfung (XOR aller Zeichencodes, dreistellig) und ETX, CR, LF an,
    ''' z.B. "C10" ergibt "C10" &amp; "066" &amp; ETX &amp; CR &amp; LF.
    ''' </summary>
    Public Shared Function Generiere_Befehl(Befehl As String) As String

        Dim BCC As Integer = 0
        For n As Integer = 1 To Befehl.Length
            BCC = Asc(Mid(Befehl, n, 1)) Xor BCC
        Next
        Return Befehl & Microsoft.VisualBasic.Right(Str(1000 + BCC), 3) & Chr(3) & vbCr & vbLf

    End Function

End Class
