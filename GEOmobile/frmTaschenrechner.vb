' Runs a pocket calculator that works on the display label's text. Digit and comma keys build the
' operand string. Operator keys store the first operand and the pending operator, and equals
' combines the two and writes the result back. Num1, Num2, Operation and the flags EraseNext,
' doOperation and OperandChanged are shared by every handler, and together they decide whether a
' key starts a new number, chains a pending operation or repeats the last one. Hardware keys go to
' the same button handlers, and the parent form's keyboard is switched off while this form is
' open.
Option Strict Off
Option Explicit On
Imports MideVo_Controls
Imports Renvaren.Controls.DetailView
Imports Renvaren.Controls.OutlookControls

Public Class frmTaschenrechner
    ''' <summary>
    ''' First operand; after each = it also holds the result, so chained operations continue from
    ''' it.
    ''' </summary>
    Dim Num1 As Decimal
    ''' <summary>
    ''' Second operand; it survives =, so pressing = again applies the same operator and operand to
    ''' the new result.
    ''' </summary>
    Dim Num2 As Decimal
    Dim Memory As Decimal
    ''' <summary>
    ''' Caption of the last operator button; an empty string means no operation is pending.
    ''' </summary>
    Dim Operation As String
    ''' <summary>
    ''' When True, the next digit or comma replaces the display instead of appending to it.
    ''' </summary>
    Dim EraseNext As Boolean
    ''' <summary>
    ''' True after an operator key and False after =; equals reads the display into Num2 only while
    ''' this is True, and otherwise repeats the last step.
    ''' </summary>
    Dim doOperation As Boolean = True
    ''' <summary>
    ''' Set when a key other than a digit, the comma or CE gives the display a new operand.
    ''' </summary>
    Dim OperandChanged As Boolean

    Private ReadOnly Property IsDecimal() As Boolean
        Get
            'Returns true if the displaylabel contains a decimal mark
            Return displayLabel.Text.Contains(",")
        End Get
    End Property

    ''' <summary>
    ''' Reverses the Tastatur_disablen(True) call made in Load, so the parent's keyboard is back
    ''' once the calculator closes.
    ''' </summary>
    Private Sub frmTaschenrechner_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        'Tastatur wieder aktivieren (die alte ist da ja hinterlegt)
        myMDIParentform.Tastatur_disablen(False)
    End Sub

    Private Sub frmTaschenrechner_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Lets the form's KeyDown and KeyPress handlers see keys before the focused button does.
        KeyPreview = True
        Skalieren(Me, 0, 0)
        Form_initialisiere_HardwareKeys_und_OnScreenTastatur(Me)
        'Normale Tastatur disablen
        myMDIParentform.Tastatur_disablen(True)
    End Sub

    ''' <summary>
    ''' Appends the pressed button's caption to the display; the first digit after an operator, = or
    ''' memory recall replaces the shown value.
    ''' </summary>
    Private Sub any_numberButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles oneButton.Click, twoButton.Click, threeButton.Click, fourButton.Click, fiveButton.Click, sixButton.Click, sevenButton.Click, eightButton.Click, nineButton.Click, zeroButton.Click
        Dim btn As Renvaren.Controls.OutlookControls.ImageButton = TryCast(sender, Renvaren.Controls.OutlookControls.ImageButton)
        'Atual já é 0 ou apagar próximo
        If displayLabel.Text = "0" Or EraseNext Then
            displayLabel.Text = String.Empty
            EraseNext = False
        End If
        displayLabel.Text += btn.Text
    End Sub

    Private Sub clearentryButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles clearentryButton.Click
        displayLabel.Text = "0"
        EraseNext = False
    End Sub

    ''' <summary>
    ''' Resets the operands and the pending operator, then reuses the CE handler to reset the
    ''' display; Memory and its indicator are kept.
    ''' </summary>
    Private Sub clearButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles clearButton.Click
        Num1 = Nothing
        Num2 = Nothing
        Operation = String.Empty
        clearentryButton_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Removes the last character of the display. Text that does not parse as a decimal is first
    ''' reset to "0", and an empty result falls back to "0", e.g. "12" gives "1", then "0".
    ''' </summary>
    Private Sub backspaceButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles backspaceButton.Click
        Dim sDruckspeicher As String
        Try
            Dim dPruefwert As Decimal = CDec(displayLabel.Text)
        Catch ex As Exception
            displayLabel.Text = "0"
        End Try
        sDruckspeicher = displayLabel.Text
        If CDec(sDruckspeicher) <> 0 Then
            displayLabel.Text = sDruckspeicher.Remove(sDruckspeicher.Length - 1, 1)
        End If
        sDruckspeicher = displayLabel.Text
        If sDruckspeicher.Length = 0 Then displayLabel.Text = "0"
        ' Marks the edited value as a new operand, so a following operator key evaluates the
        ' pending operation even though EraseNext is still set.
        OperandChanged = True
    End Sub

    Private Sub operationButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles plusButton.Click, minusButton.Click, divisionButton.Click, multiplicationButton.Click, exponentButton.Click
        ' Chains operations: with 2 + 3 entered, pressing another operator first evaluates 2+3 and
        ' shows 5. A second operator press right after the first (EraseNext set, nothing edited)
        ' only replaces the operator.
        If Operation <> String.Empty And doOperation And (Not EraseNext Or OperandChanged) Then equalsButton_Click(Nothing, Nothing)
        OperandChanged = False
        Dim btn As Renvaren.Controls.OutlookControls.ImageButton = TryCast(sender, Renvaren.Controls.OutlookControls.ImageButton)
        Operation = btn.Text
        Try
            ' The displayed value becomes the first operand; if it cannot be parsed, the error is
            ' logged and the calculator restarts from 0.
            Num1 = CDec(displayLabel.Text)
        Catch ex As Exception
            Fehler_Log_Datei_schreiben(ex, "Fehler bei der Berechnung (Taschenrechner)", False)
            Num1 = Nothing
            displayLabel.Text = "0"
        End Try
        EraseNext = True
        doOperation = True
    End Sub

    Private Sub equalsButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles equalsButton.Click
        Try
            ' For 2 + 3 =, Num2 becomes 3 and 5 is shown; pressing = again reads nothing, keeps
            ' Num1 5 and Num2 3, and shows 8. If a new number was typed after =, it replaces Num1
            ' instead, so typing 10 then = shows 13.
            If doOperation Then
                Num2 = CDec(displayLabel.Text)
            ElseIf Not EraseNext Then
                Num1 = CDec(displayLabel.Text)
            End If
            Select Case Operation
                Case "+"
                    displayLabel.Text = (Num1 + Num2).ToString
                Case "-"
                    displayLabel.Text = (Num1 - Num2).ToString
                Case "/"
                    displayLabel.Text = (Num1 / Num2).ToString
                Case "*"
                    displayLabel.Text = (Num1 * Num2).ToString
                Case "^"
                    ' The power is computed in Double and converted back; a result beyond Decimal
                    ' range throws and ends in the Catch.
                    displayLabel.Text = CDec(Num1 ^ Num2).ToString
                ' These operator strings hand the display to the unary handlers instead of
                ' combining Num1 and Num2.
                Case "sqrt"
                    rootButton_Click(Nothing, Nothing)
                Case "1/x"
                    reciprocalButton_Click(Nothing, Nothing)
                Case "+/-"
                    signButton_Click(Nothing, Nothing)
            End Select

        Catch ex As Exception
            ' Failures such as a Decimal division by zero or an overflow are logged and reset the
            ' display to 0.
            Fehler_Log_Datei_schreiben(ex, "Fehler bei der Berechnung (Taschenrechner)", False)
            displayLabel.Text = "0"
        End Try
        ' Whatever is shown, result or 0, becomes Num1, so the next operator or = continues from
        ' it.
        Num1 = CDec(displayLabel.Text)
        EraseNext = True
        doOperation = False
    End Sub

    Private Sub signButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles signButton.Click
        'Changes the sign of the displayLabel.Text
        Dim sDruckspeicher As String
        sDruckspeicher = displayLabel.Text
        'Wenn ANZEIGE=0 Return
        If CDec(sDruckspeicher) <> 0 Then
            'Change sign
            If sDruckspeicher.StartsWith("-") Then
                displayLabel.Text = sDruckspeicher.Remove(0, 1)
            Else
                displayLabel.Text = "-" & sDruckspeicher
            End If
        End If
        OperandChanged = True
    End Sub

    Private Sub decimalButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles decimalButton.Click
        ' After an operator or =, the comma starts a new operand "0,", and IsDecimal blocks a
        ' second comma; pressing comma then 5 after + gives "0,5".
        If EraseNext Then displayLabel.Text = "0" : EraseNext = False
        If Not IsDecimal Then displayLabel.Text += ","
    End Sub

    Private Sub rootButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rootButton.Click

        ' Overwrites Num2, so a following repeated = uses this value as its operand. Zero and
        ' negative values are left as they are.
        Num2 = CDec(displayLabel.Text)
        If Num2 > 0 Then displayLabel.Text = Math.Sqrt(CDbl(Num2)).ToString
        OperandChanged = True

    End Sub

    Private Sub reciprocalButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles reciprocalButton.Click

        ' Like rootButton, this overwrites Num2; zero is left unchanged, so no division by zero
        ' occurs.
        Num2 = CDec(displayLabel.Text)
        If Num2 <> 0 Then displayLabel.Text = (1 / Num2).ToString
        OperandChanged = True

    End Sub

    Private Sub memorystoreButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles memorystoreButton.Click
        Memory = CDec(displayLabel.Text)
        ' The indicator is set only for a nonzero value; storing 0 leaves it as it was.
        If Memory <> 0 Then MemoryLabel.Text = "M"
    End Sub

    Private Sub memoryrecallButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles memoryrecallButton.Click
        displayLabel.Text = Memory.ToString
        ' EraseNext lets the next digit replace the recalled value, and OperandChanged makes a
        ' following operator evaluate the pending operation.
        EraseNext = True
        OperandChanged = True
    End Sub

    Private Sub memoryclearButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles memoryclearButton.Click
        MemoryLabel.Text = String.Empty
        Memory = Nothing
    End Sub

    Private Sub memoryaddButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles memoryaddButton.Click
        If CDec(displayLabel.Text) <> 0 Then
            ' Zero is ignored. Clearing Operation drops any pending operator, so a following
            ' operator or = starts from the shown value without combining.
            Memory += CDec(displayLabel.Text)
            MemoryLabel.Text = "M"
            Operation = String.Empty
        End If
    End Sub

    Private Sub MainForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' Escape closes the form; the Select below does not list it, so nothing else happens.
        If e.KeyCode = Keys.Escape Then
            e.Handled = True
            Me.Close()
        End If
        Select Case e.KeyCode
            ' Each digit key from the number row or keypad goes through PerformClick to the
            ' matching on-screen button, so keys and taps share one code path.
            Case Keys.NumPad0, Keys.D0
                PerformClick(zeroButton) : e.Handled = True
            Case Keys.NumPad1, Keys.D1
                PerformClick(oneButton) : e.Handled = True
            Case Keys.NumPad2, Keys.D2
                PerformClick(twoButton) : e.Handled = True
            Case Keys.NumPad3, Keys.D3
                PerformClick(threeButton) : e.Handled = True
            Case Keys.NumPad4, Keys.D4
                PerformClick(fourButton) : e.Handled = True
            Case Keys.NumPad5, Keys.D5
                PerformClick(fiveButton) : e.Handled = True
            Case Keys.NumPad6, Keys.D6
                PerformClick(sixButton) : e.Handled = True
            Case Keys.NumPad7, Keys.D7
                PerformClick(sevenButton) : e.Handled = True
            Case Keys.NumPad8, Keys.D8
                PerformClick(eightButton) : e.Handled = True
            Case Keys.NumPad9, Keys.D9
                PerformClick(nineButton) : e.Handled = True
            Case Keys.Add
                PerformClick(plusButton) : e.Handled = True
            Case Keys.Subtract
                PerformClick(minusButton) : e.Handled = True
            Case Keys.Multiply
                PerformClick(multiplicationButton) : e.Handled = True
            Case Keys.Divide
                PerformClick(divisionButton) : e.Handled = True
            Case Keys.Enter, Keys.Return
                PerformClick(equalsButton) : e.Handled = True
            Case Keys.Back
                PerformClick(backspaceButton) : e.Handled = True
            ' Decimal keys do nothing here; the comma and period are recognised by character in
            ' MainForm_KeyPress, which sends both to the comma handler.
            Case Keys.Separator, Keys.Decimal
        End Select
    End Sub

    Private Sub MainForm_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress

        If e.KeyChar = "." OrElse e.KeyChar = "," Then
            PerformClick(decimalButton) : e.Handled = True
        End If
    End Sub



    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        If ist_Hochformat_Bildschirm() Then
            'Formular bei Hochformat auseinanderziehen
            displayLabel.LabelHeight += 15
            ' In portrait the display grows by 15, and the buttons below move down by 38 and
            ' narrow to 34 pixels each; the zero button is set to 72 wide, spanning about two
            ' columns.
            displayLabel.Height += 15
            For Each Control_Element As Control In Controls
                If TypeOf Control_Element Is ImageButton_MideVo Then
                    ' Skips only a button at Top 0 captioned "x"; every other button of this type
                    ' is rearranged.
                    If Control_Element.Top <> 0 OrElse Control_Element.Text <> "x" Then
                        Control_Element.Width = 34
                        Control_Element.Top += 38
                        If Control_Element Is zeroButton Then Control_Element.Width = 72
                        ' Maps each landscape column position to a narrower portrait one, e.g.
                        ' Left 75 becomes 46; any other Left value is kept.
                        Select Case Control_Element.Left
                            Case 10
                                Control_Element.Left = 2
                            Case 75
                                Control_Element.Left = 46
                            Case 120
                                Control_Element.Left = 84
                            Case 165
                                Control_Element.Left = 122
                            Case 228
                                Control_Element.Left = 166
                            Case 271
                                Control_Element.Left = 204
                        End Select
                    End If
                End If
            Next

        End If
    End Sub

End Class
