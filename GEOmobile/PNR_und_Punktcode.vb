''' <summary>
''' Pairs a point number, converted to Decimal after its dots become commas, with its point code.
''' </summary>
Public NotInheritable Class PNR_und_Punktcode

#Region "Eigenschaften"

    Public PNR_Decimal As Decimal
    Public Punktcode As GEO_mobile.Berechnungsschritt.mögliche_Punktcodes

#End Region

#Region "Konstruktor"

    Public Sub New(ByVal Punktnummer As String, ByVal Code As GEO_mobile.Berechnungsschritt.mögliche_Punktcodes)
        Me.Punktcode = Code
        ' An empty number leaves PNR_Decimal at 0.
        If Punktnummer <> String.Empty Then Me.PNR_Decimal = Convert.ToDecimal(Punktnummer.Replace(".", ","))
    End Sub

#End Region

End Class
