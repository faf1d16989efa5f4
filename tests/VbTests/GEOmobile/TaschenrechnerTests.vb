Imports System.Windows.Forms
Imports GEO_mobile

Namespace GEOmobile
    <Collection("GEO mobile")>
    Public Class TaschenrechnerTests
        ''' <summary>G18: the buttons 1 2 + 3 , 5 = of the calculator the menu opens show 15,5.</summary>
        <Fact>
        Public Sub Rechnung_über_die_Tasten()
            Dim Anzeige As String = Anzeige_nach_Tasten("G18", "oneButton", "twoButton", "plusButton", "threeButton", "decimalButton", "fiveButton", "equalsButton")
            Assert.True("15,5" = Anzeige, Anzeige & " " & String.Join(" | ", Geo.Meldungen))
        End Sub

        ''' <summary>G18: 2 + - , 5 = shows 1,5: a second operator replaces the first, and the comma
        ''' after an operator starts the new operand at 0.</summary>
        <Fact>
        Public Sub Operator_gewechselt_und_Komma_nach_Operator()
            Dim Anzeige As String = Anzeige_nach_Tasten("G18b", "twoButton", "plusButton", "minusButton", "decimalButton", "fiveButton", "equalsButton")
            Assert.True("1,5" = Anzeige, Anzeige & " " & String.Join(" | ", Geo.Meldungen))
        End Sub

        ''' <summary>Presses the buttons in the calculator the menu opens in a new project and returns the display.</summary>
        Private Shared Function Anzeige_nach_Tasten(Projekt As String, ParamArray Tasten As String()) As String
            Geo.Projekt_anlegen(Projekt)
            Dim Anzeige As String = Nothing
            Geo.UI(Sub()
                       Geo.Bei(Of frmTaschenrechner)(Sub(f)
                                                         For Each Taste In Tasten
                                                             Geo.Element(Of Object)(f, Taste).PerformClick()
                                                         Next
                                                         Anzeige = Geo.Element(Of Object)(f, "displayLabel").Text
                                                     End Sub)
                       Geo.Menü(0, 12)
                   End Sub)
            Return Anzeige
        End Function
    End Class
End Namespace
