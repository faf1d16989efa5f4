''' <summary>
''' Holds point selection criteria as text fields, a point-type choice and a current-only flag;
''' istFilterLeer reports whether every criterion sits at its neutral value.
''' </summary>
Public NotInheritable Class Punktfilter
    Public Enum mögliche_PunktArten
        Neu_und_Alt
        nur_Neu
        nur_Alt
    End Enum

    Public PNR_von As String = ""
    Public PNR_bis As String = ""
    Public LST As String = ""
    Public HST As String = ""
    Public SY As String = ""
    Public OA As String = ""
    Public ABM As String = ""
    Public GST As String = ""
    Public KST As String = ""
    Public DES As String = ""

    Public PunktArt As mögliche_PunktArten = mögliche_PunktArten.Neu_und_Alt
    Public nur_aktuelle_LSTs As Boolean

    ''' <summary>
    ''' Es sind keine Selektionsbedingungen gesetzt - Filter ist also leer.
    ''' </summary>
    ''' <returns>Boolean</returns>
    Public Function istFilterLeer() As Boolean
        If PNR_von.Trim <> "" Then Return False
        If PNR_bis.Trim <> "" Then Return False
        If LST.Trim <> "" Then Return False
        If HST.Trim <> "" Then Return False
        If SY.Trim <> "" Then Return False
        If OA.Trim <> "" Then Return False
        If ABM.Trim <> "" Then Return False
        If GST.Trim <> "" Then Return False
        If KST.Trim <> "" Then Return False
        If DES.Trim <> "" Then Return False

        ' Zero is Neu_und_Alt, the default.
        If PunktArt <> 0 Then Return False

        ' nur_aktuelle_LSTs starts as False, so a freshly created filter counts as not empty until
        ' this flag is set True; genaue_Entsprechung is not checked.
        If nur_aktuelle_LSTs <> True Then Return False

        Return True
    End Function

    ''' <summary>
    ''' Genauen Treffer im Punktnummernfilter - Momentan ohne Decimals
    ''' </summary>
    Public genaue_Entsprechung As Boolean

End Class
