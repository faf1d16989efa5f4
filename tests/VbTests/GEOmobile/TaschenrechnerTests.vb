Imports System.Windows.Forms
Imports GEO_mobile

Namespace GEOmobile
    <Collection("GEO mobile")>
    Public Class TaschenrechnerTests
        ''' <summary>G18: the buttons 1 2 + 3 , 5 = of the calculator the menu opens show 15,5.</summary>
        <Fact>
        Public Sub Rechnung_über_die_Tasten()
            Geo.Projekt_anlegen("G18")
            Dim Anzeige As String = Nothing
            Geo.UI(Sub()
                       Geo.Bei(Of frmTaschenrechner)(Sub(f)
                                                         For Each Taste In {"oneButton", "twoButton", "plusButton", "threeButton", "decimalButton", "fiveButton", "equalsButton"}
                                                             Geo.Element(Of Object)(f, Taste).PerformClick()
                                                         Next
                                                         Anzeige = Geo.Element(Of Object)(f, "displayLabel").Text
                                                     End Sub)
                       Geo.Menü(0, 12)
                   End Sub)
            Assert.True("15,5" = Anzeige, Anzeige & " " & String.Join(" | ", Geo.Meldungen))
        End Sub

        ''' <summary>G18: 2 + - , 5 = shows 1,5: a second operator replaces the first, and the comma
        ''' after an operator starts the new operand at 0.</summary>
        <Fact>
        Public Sub Operator_gewechselt_und_Komma_nach_Operator()
            Geo.Projekt_anlegen("G18b")
            Dim Anzeige As String = Nothing
            Geo.UI(Sub()
                       Geo.Bei(Of frmTaschenrechner)(Sub(f)
                                                         For Each Taste In {"twoButton", "plusButton", "minusButton", "decimalButton", "fiveButton", "equalsButton"}
                                                             Geo.Element(Of Object)(f, Taste).PerformClick()
                                                         Next
                                                         Anzeige = Geo.Element(Of Object)(f, "displayLabel").Text
                                                     End Sub)
                       Geo.Menü(0, 12)
                   End Sub)
            Assert.True("1,5" = Anzeige, Anzeige & " " & String.Join(" | ", Geo.Meldungen))
        End Sub
    End Class
End Namespace
