''' <summary>
''' Maps NAS object type names to numeric signature IDs through a dictionary that is built on first
''' access and shared by every method. Lookups run both ways: by name through the dictionary, and by
''' ID through a linear scan over its eight entries.
''' </summary>
Public Class Punktobjektarten
    Private Shared _dictObjektarten As Dictionary(Of String, Integer) = Nothing ' Key:= NAS-OBjektart; Value:= Signatur-ID (Integer)

    Private Shared ReadOnly Property dictObjektarten As Dictionary(Of String, Integer)
        Get
            If (_dictObjektarten Is Nothing) Then
                _dictObjektarten = New Dictionary(Of String, Integer)
                _dictObjektarten.Add("AX_Aufnahmepunkt", 13001)
                _dictObjektarten.Add("AX_BesondererBauwerkspunkt", 51011)
                _dictObjektarten.Add("AX_BesondererGebaeudepunkt", 31005)
                _dictObjektarten.Add("AX_BesondererTopographischerPunkt", 61009)
                _dictObjektarten.Add("AX_Grenzpunkt", 11003)
                _dictObjektarten.Add("AX_Lagefestpunkt", 19001)
                _dictObjektarten.Add("AX_Sicherungspunkt", 13002)
                _dictObjektarten.Add("AX_SonstigerVermessungspunkt", 13003)
            End If
            Return _dictObjektarten
        End Get
    End Property

    Public Shared Function Objektarten() As List(Of String)
        Return dictObjektarten.Keys.ToList
    End Function

    Public Shared Function getKennungZuObjekart(ByVal Objektart As String) As String
        Dim Kennung As String = Nothing
        ' TryGetValue writes the Integer value into Kennung as text, so AX_Aufnahmepunkt returns
        ' "13001"; an unknown name returns Nothing.
        If (dictObjektarten.TryGetValue(Objektart, Kennung)) Then
            Return Kennung
        Else
            Return Nothing
        End If
    End Function

    Public Shared Function getObjektartZuKennung(ByVal Kennung As String) As String
        For Each Eintrag As KeyValuePair(Of String, Integer) In dictObjektarten
            ' Kennung must be numeric text for CInt; the IDs are distinct, so at most one entry
            ' matches.
            If (Eintrag.Value = CInt(Kennung)) Then
                Return Eintrag.Key
            End If
        Next
        Return Nothing
    End Function

    Public Shared Function ist_bekannte_Objektart(ByVal Objektart As String) As Boolean
        Return Objektarten.Contains(Objektart)
    End Function

End Class
