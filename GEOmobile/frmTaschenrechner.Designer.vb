<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTaschenrechner
    Inherits GeoInt_Controls.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTaschenrechner))
        Me.zeroButton = New MideVo_Controls.ImageButton_MideVo
        Me.clearButton = New MideVo_Controls.ImageButton_MideVo
        Me.plusButton = New MideVo_Controls.ImageButton_MideVo
        Me.equalsButton = New MideVo_Controls.ImageButton_MideVo
        Me.nineButton = New MideVo_Controls.ImageButton_MideVo
        Me.eightButton = New MideVo_Controls.ImageButton_MideVo
        Me.sevenButton = New MideVo_Controls.ImageButton_MideVo
        Me.sixButton = New MideVo_Controls.ImageButton_MideVo
        Me.fiveButton = New MideVo_Controls.ImageButton_MideVo
        Me.fourButton = New MideVo_Controls.ImageButton_MideVo
        Me.threeButton = New MideVo_Controls.ImageButton_MideVo
        Me.twoButton = New MideVo_Controls.ImageButton_MideVo
        Me.oneButton = New MideVo_Controls.ImageButton_MideVo
        Me.decimalButton = New MideVo_Controls.ImageButton_MideVo
        Me.minusButton = New MideVo_Controls.ImageButton_MideVo
        Me.divisionButton = New MideVo_Controls.ImageButton_MideVo
        Me.multiplicationButton = New MideVo_Controls.ImageButton_MideVo
        Me.clearentryButton = New MideVo_Controls.ImageButton_MideVo
        Me.rootButton = New MideVo_Controls.ImageButton_MideVo
        Me.exponentButton = New MideVo_Controls.ImageButton_MideVo
        Me.backspaceButton = New MideVo_Controls.ImageButton_MideVo
        Me.signButton = New MideVo_Controls.ImageButton_MideVo
        Me.reciprocalButton = New MideVo_Controls.ImageButton_MideVo
        Me.memoryaddButton = New MideVo_Controls.ImageButton_MideVo
        Me.memoryclearButton = New MideVo_Controls.ImageButton_MideVo
        Me.memoryrecallButton = New MideVo_Controls.ImageButton_MideVo
        Me.memorystoreButton = New MideVo_Controls.ImageButton_MideVo
        Me.DetailView1 = New DetailView_MideVo
        Me.Item1 = New Renvaren.Controls.DetailView.Item
        Me.displayLabel = New Renvaren.Controls.DetailView.Item
        Me.MemoryLabel = New MideVo_Controls.ImageButton_MideVo
        CType(Me.zeroButton, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.clearButton, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.plusButton, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.equalsButton, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nineButton, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.eightButton, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sevenButton, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sixButton, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fiveButton, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fourButton, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.threeButton, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.twoButton, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oneButton, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.decimalButton, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.minusButton, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.divisionButton, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.multiplicationButton, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.clearentryButton, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootButton, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.exponentButton, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.backspaceButton, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.signButton, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.reciprocalButton, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.memoryaddButton, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.memoryclearButton, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.memoryrecallButton, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.memorystoreButton, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MemoryLabel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'zeroButton
        '
        Me.zeroButton.BackColor = System.Drawing.Color.DarkGray
        Me.zeroButton.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.zeroButton.ForeColor = System.Drawing.Color.DarkBlue
        Me.zeroButton.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.LightGray, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Gray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Diagonal_top_left_to_bottom_right)
        Me.zeroButton.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.vertical)
        Me.zeroButton.Location = New System.Drawing.Point(75, 203)
        Me.zeroButton.Name = "zeroButton"
        Me.zeroButton.Rechtsklick_möglich = False
        Me.zeroButton.Size = New System.Drawing.Size(82, 31)
        Me.zeroButton.TabIndex = 10
        Me.zeroButton.TabStop = False
        Me.zeroButton.Tag = ""
        Me.zeroButton.Text = "0"
        '
        'clearButton
        '
        Me.clearButton.BackColor = System.Drawing.Color.DarkGray
        Me.clearButton.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.clearButton.ForeColor = System.Drawing.Color.Red
        Me.clearButton.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.LightGray, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Gray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Diagonal_top_left_to_bottom_right)
        Me.clearButton.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.vertical)
        Me.clearButton.Location = New System.Drawing.Point(165, 48)
        Me.clearButton.Name = "clearButton"
        Me.clearButton.Rechtsklick_möglich = False
        Me.clearButton.Size = New System.Drawing.Size(37, 31)
        Me.clearButton.TabIndex = 14
        Me.clearButton.TabStop = False
        Me.clearButton.Text = "C"
        '
        'plusButton
        '
        Me.plusButton.BackColor = System.Drawing.Color.DarkGray
        Me.plusButton.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.plusButton.ForeColor = System.Drawing.Color.Red
        Me.plusButton.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.LightGray, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Gray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Diagonal_top_left_to_bottom_right)
        Me.plusButton.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.vertical)
        Me.plusButton.Location = New System.Drawing.Point(228, 203)
        Me.plusButton.Name = "plusButton"
        Me.plusButton.Rechtsklick_möglich = False
        Me.plusButton.Size = New System.Drawing.Size(37, 31)
        Me.plusButton.TabIndex = 16
        Me.plusButton.TabStop = False
        Me.plusButton.Tag = ""
        Me.plusButton.Text = "+"
        '
        'equalsButton
        '
        Me.equalsButton.BackColor = System.Drawing.Color.DarkGray
        Me.equalsButton.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.equalsButton.ForeColor = System.Drawing.Color.Red
        Me.equalsButton.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.LightGray, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Gray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Diagonal_top_left_to_bottom_right)
        Me.equalsButton.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.vertical)
        Me.equalsButton.Location = New System.Drawing.Point(271, 165)
        Me.equalsButton.Name = "equalsButton"
        Me.equalsButton.Rechtsklick_möglich = False
        Me.equalsButton.Size = New System.Drawing.Size(37, 69)
        Me.equalsButton.TabIndex = 12
        Me.equalsButton.TabStop = False
        Me.equalsButton.Tag = ""
        Me.equalsButton.Text = "="
        '
        'nineButton
        '
        Me.nineButton.BackColor = System.Drawing.Color.DarkGray
        Me.nineButton.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.nineButton.ForeColor = System.Drawing.Color.DarkBlue
        Me.nineButton.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.LightGray, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Gray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Diagonal_top_left_to_bottom_right)
        Me.nineButton.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.vertical)
        Me.nineButton.Location = New System.Drawing.Point(165, 88)
        Me.nineButton.Name = "nineButton"
        Me.nineButton.Rechtsklick_möglich = False
        Me.nineButton.Size = New System.Drawing.Size(37, 31)
        Me.nineButton.TabIndex = 3
        Me.nineButton.TabStop = False
        Me.nineButton.Tag = ""
        Me.nineButton.Text = "9"
        '
        'eightButton
        '
        Me.eightButton.BackColor = System.Drawing.Color.DarkGray
        Me.eightButton.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.eightButton.ForeColor = System.Drawing.Color.DarkBlue
        Me.eightButton.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.LightGray, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Gray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Diagonal_top_left_to_bottom_right)
        Me.eightButton.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.vertical)
        Me.eightButton.Location = New System.Drawing.Point(120, 88)
        Me.eightButton.Name = "eightButton"
        Me.eightButton.Rechtsklick_möglich = False
        Me.eightButton.Size = New System.Drawing.Size(37, 31)
        Me.eightButton.TabIndex = 2
        Me.eightButton.TabStop = False
        Me.eightButton.Tag = ""
        Me.eightButton.Text = "8"
        '
        'sevenButton
        '
        Me.sevenButton.BackColor = System.Drawing.Color.DarkGray
        Me.sevenButton.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.sevenButton.ForeColor = System.Drawing.Color.DarkBlue
        Me.sevenButton.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.LightGray, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Gray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Diagonal_top_left_to_bottom_right)
        Me.sevenButton.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.vertical)
        Me.sevenButton.Location = New System.Drawing.Point(75, 88)
        Me.sevenButton.Name = "sevenButton"
        Me.sevenButton.Rechtsklick_möglich = False
        Me.sevenButton.Size = New System.Drawing.Size(37, 31)
        Me.sevenButton.TabIndex = 1
        Me.sevenButton.TabStop = False
        Me.sevenButton.Tag = ""
        Me.sevenButton.Text = "7"
        '
        'sixButton
        '
        Me.sixButton.BackColor = System.Drawing.Color.DarkGray
        Me.sixButton.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.sixButton.ForeColor = System.Drawing.Color.DarkBlue
        Me.sixButton.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.LightGray, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Gray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Diagonal_top_left_to_bottom_right)
        Me.sixButton.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.vertical)
        Me.sixButton.Location = New System.Drawing.Point(165, 126)
        Me.sixButton.Name = "sixButton"
        Me.sixButton.Rechtsklick_möglich = False
        Me.sixButton.Size = New System.Drawing.Size(37, 31)
        Me.sixButton.TabIndex = 6
        Me.sixButton.TabStop = False
        Me.sixButton.Tag = ""
        Me.sixButton.Text = "6"
        '
        'fiveButton
        '
        Me.fiveButton.BackColor = System.Drawing.Color.DarkGray
        Me.fiveButton.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.fiveButton.ForeColor = System.Drawing.Color.DarkBlue
        Me.fiveButton.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.LightGray, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Gray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Diagonal_top_left_to_bottom_right)
        Me.fiveButton.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.vertical)
        Me.fiveButton.Location = New System.Drawing.Point(120, 126)
        Me.fiveButton.Name = "fiveButton"
        Me.fiveButton.Rechtsklick_möglich = False
        Me.fiveButton.Size = New System.Drawing.Size(37, 31)
        Me.fiveButton.TabIndex = 5
        Me.fiveButton.TabStop = False
        Me.fiveButton.Tag = ""
        Me.fiveButton.Text = "5"
        '
        'fourButton
        '
        Me.fourButton.BackColor = System.Drawing.Color.DarkGray
        Me.fourButton.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.fourButton.ForeColor = System.Drawing.Color.DarkBlue
        Me.fourButton.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.LightGray, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Gray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Diagonal_top_left_to_bottom_right)
        Me.fourButton.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.vertical)
        Me.fourButton.Location = New System.Drawing.Point(75, 126)
        Me.fourButton.Name = "fourButton"
        Me.fourButton.Rechtsklick_möglich = False
        Me.fourButton.Size = New System.Drawing.Size(37, 31)
        Me.fourButton.TabIndex = 4
        Me.fourButton.TabStop = False
        Me.fourButton.Tag = ""
        Me.fourButton.Text = "4"
        '
        'threeButton
        '
        Me.threeButton.BackColor = System.Drawing.Color.DarkGray
        Me.threeButton.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.threeButton.ForeColor = System.Drawing.Color.DarkBlue
        Me.threeButton.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.LightGray, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Gray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Diagonal_top_left_to_bottom_right)
        Me.threeButton.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.vertical)
        Me.threeButton.Location = New System.Drawing.Point(165, 165)
        Me.threeButton.Name = "threeButton"
        Me.threeButton.Rechtsklick_möglich = False
        Me.threeButton.Size = New System.Drawing.Size(37, 31)
        Me.threeButton.TabIndex = 9
        Me.threeButton.TabStop = False
        Me.threeButton.Tag = ""
        Me.threeButton.Text = "3"
        '
        'twoButton
        '
        Me.twoButton.BackColor = System.Drawing.Color.DarkGray
        Me.twoButton.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.twoButton.ForeColor = System.Drawing.Color.DarkBlue
        Me.twoButton.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.LightGray, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Gray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Diagonal_top_left_to_bottom_right)
        Me.twoButton.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.vertical)
        Me.twoButton.Location = New System.Drawing.Point(120, 165)
        Me.twoButton.Name = "twoButton"
        Me.twoButton.Rechtsklick_möglich = False
        Me.twoButton.Size = New System.Drawing.Size(37, 31)
        Me.twoButton.TabIndex = 8
        Me.twoButton.TabStop = False
        Me.twoButton.Tag = ""
        Me.twoButton.Text = "2"
        '
        'oneButton
        '
        Me.oneButton.BackColor = System.Drawing.Color.DarkGray
        Me.oneButton.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.oneButton.ForeColor = System.Drawing.Color.DarkBlue
        Me.oneButton.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.LightGray, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Gray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Diagonal_top_left_to_bottom_right)
        Me.oneButton.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.vertical)
        Me.oneButton.Location = New System.Drawing.Point(75, 165)
        Me.oneButton.Name = "oneButton"
        Me.oneButton.Rechtsklick_möglich = False
        Me.oneButton.Size = New System.Drawing.Size(37, 31)
        Me.oneButton.TabIndex = 7
        Me.oneButton.TabStop = False
        Me.oneButton.Tag = ""
        Me.oneButton.Text = "1"
        '
        'decimalButton
        '
        Me.decimalButton.BackColor = System.Drawing.Color.DarkGray
        Me.decimalButton.Font = New System.Drawing.Font("Arial", 16.0!, System.Drawing.FontStyle.Bold)
        Me.decimalButton.ForeColor = System.Drawing.Color.DarkBlue
        Me.decimalButton.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.LightGray, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Gray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Diagonal_top_left_to_bottom_right)
        Me.decimalButton.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.vertical)
        Me.decimalButton.Location = New System.Drawing.Point(165, 203)
        Me.decimalButton.Name = "decimalButton"
        Me.decimalButton.Rechtsklick_möglich = False
        Me.decimalButton.Size = New System.Drawing.Size(37, 31)
        Me.decimalButton.TabIndex = 11
        Me.decimalButton.TabStop = False
        Me.decimalButton.Tag = ""
        Me.decimalButton.Text = "."
        '
        'minusButton
        '
        Me.minusButton.BackColor = System.Drawing.Color.DarkGray
        Me.minusButton.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.minusButton.ForeColor = System.Drawing.Color.Red
        Me.minusButton.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.LightGray, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Gray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Diagonal_top_left_to_bottom_right)
        Me.minusButton.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.vertical)
        Me.minusButton.Location = New System.Drawing.Point(228, 165)
        Me.minusButton.Name = "minusButton"
        Me.minusButton.Rechtsklick_möglich = False
        Me.minusButton.Size = New System.Drawing.Size(37, 31)
        Me.minusButton.TabIndex = 15
        Me.minusButton.TabStop = False
        Me.minusButton.Tag = ""
        Me.minusButton.Text = "-"
        '
        'divisionButton
        '
        Me.divisionButton.BackColor = System.Drawing.Color.DarkGray
        Me.divisionButton.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.divisionButton.ForeColor = System.Drawing.Color.Red
        Me.divisionButton.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.LightGray, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Gray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Diagonal_top_left_to_bottom_right)
        Me.divisionButton.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.vertical)
        Me.divisionButton.Location = New System.Drawing.Point(228, 88)
        Me.divisionButton.Name = "divisionButton"
        Me.divisionButton.Rechtsklick_möglich = False
        Me.divisionButton.Size = New System.Drawing.Size(37, 31)
        Me.divisionButton.TabIndex = 17
        Me.divisionButton.TabStop = False
        Me.divisionButton.Tag = ""
        Me.divisionButton.Text = "/"
        '
        'multiplicationButton
        '
        Me.multiplicationButton.BackColor = System.Drawing.Color.DarkGray
        Me.multiplicationButton.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.multiplicationButton.ForeColor = System.Drawing.Color.Red
        Me.multiplicationButton.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.LightGray, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Gray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Diagonal_top_left_to_bottom_right)
        Me.multiplicationButton.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.vertical)
        Me.multiplicationButton.Location = New System.Drawing.Point(228, 126)
        Me.multiplicationButton.Name = "multiplicationButton"
        Me.multiplicationButton.Rechtsklick_möglich = False
        Me.multiplicationButton.Size = New System.Drawing.Size(37, 31)
        Me.multiplicationButton.TabIndex = 18
        Me.multiplicationButton.TabStop = False
        Me.multiplicationButton.Tag = ""
        Me.multiplicationButton.Text = "*"
        '
        'clearentryButton
        '
        Me.clearentryButton.BackColor = System.Drawing.Color.DarkGray
        Me.clearentryButton.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.clearentryButton.ForeColor = System.Drawing.Color.Red
        Me.clearentryButton.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.LightGray, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Gray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Diagonal_top_left_to_bottom_right)
        Me.clearentryButton.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.vertical)
        Me.clearentryButton.Location = New System.Drawing.Point(120, 48)
        Me.clearentryButton.Name = "clearentryButton"
        Me.clearentryButton.Rechtsklick_möglich = False
        Me.clearentryButton.Size = New System.Drawing.Size(37, 31)
        Me.clearentryButton.TabIndex = 13
        Me.clearentryButton.TabStop = False
        Me.clearentryButton.Text = "CE"
        '
        'rootButton
        '
        Me.rootButton.BackColor = System.Drawing.Color.DarkGray
        Me.rootButton.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.rootButton.ForeColor = System.Drawing.Color.DarkBlue
        Me.rootButton.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.LightGray, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Gray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Diagonal_top_left_to_bottom_right)
        Me.rootButton.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.vertical)
        Me.rootButton.Location = New System.Drawing.Point(271, 48)
        Me.rootButton.Name = "rootButton"
        Me.rootButton.Rechtsklick_möglich = False
        Me.rootButton.Size = New System.Drawing.Size(37, 31)
        Me.rootButton.TabIndex = 19
        Me.rootButton.TabStop = False
        Me.rootButton.Tag = ""
        Me.rootButton.Text = "sqrt"
        '
        'exponentButton
        '
        Me.exponentButton.BackColor = System.Drawing.Color.DarkGray
        Me.exponentButton.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.exponentButton.ForeColor = System.Drawing.Color.DarkBlue
        Me.exponentButton.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.LightGray, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Gray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Diagonal_top_left_to_bottom_right)
        Me.exponentButton.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.vertical)
        Me.exponentButton.Location = New System.Drawing.Point(271, 87)
        Me.exponentButton.Name = "exponentButton"
        Me.exponentButton.Rechtsklick_möglich = False
        Me.exponentButton.Size = New System.Drawing.Size(37, 31)
        Me.exponentButton.TabIndex = 20
        Me.exponentButton.TabStop = False
        Me.exponentButton.Tag = ""
        Me.exponentButton.Text = "^"
        '
        'backspaceButton
        '
        Me.backspaceButton.BackColor = System.Drawing.Color.DarkGray
        Me.backspaceButton.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Bold)
        Me.backspaceButton.ForeColor = System.Drawing.Color.Red
        Me.backspaceButton.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.LightGray, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Gray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Diagonal_top_left_to_bottom_right)
        Me.backspaceButton.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.vertical)
        Me.backspaceButton.ImageDefault = CType(resources.GetObject("backspaceButton.ImageDefault"), System.Drawing.Image)
        Me.backspaceButton.ImageVgaDefault = CType(resources.GetObject("backspaceButton.ImageVgaDefault"), System.Drawing.Image)
        Me.backspaceButton.Location = New System.Drawing.Point(75, 48)
        Me.backspaceButton.MaxStretchImageSize = New System.Drawing.Size(36, 36)
        Me.backspaceButton.Name = "backspaceButton"
        Me.backspaceButton.Rechtsklick_möglich = False
        Me.backspaceButton.Size = New System.Drawing.Size(37, 31)
        Me.backspaceButton.StretchImage = True
        Me.backspaceButton.TabIndex = 21
        Me.backspaceButton.TabStop = False
        '
        'signButton
        '
        Me.signButton.BackColor = System.Drawing.Color.DarkGray
        Me.signButton.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.signButton.ForeColor = System.Drawing.Color.DarkBlue
        Me.signButton.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.LightGray, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Gray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Diagonal_top_left_to_bottom_right)
        Me.signButton.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.vertical)
        Me.signButton.Location = New System.Drawing.Point(228, 48)
        Me.signButton.Name = "signButton"
        Me.signButton.Rechtsklick_möglich = False
        Me.signButton.Size = New System.Drawing.Size(37, 31)
        Me.signButton.TabIndex = 22
        Me.signButton.TabStop = False
        Me.signButton.Tag = ""
        Me.signButton.Text = "+/-"
        '
        'reciprocalButton
        '
        Me.reciprocalButton.BackColor = System.Drawing.Color.DarkGray
        Me.reciprocalButton.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.reciprocalButton.ForeColor = System.Drawing.Color.DarkBlue
        Me.reciprocalButton.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.LightGray, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Gray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Diagonal_top_left_to_bottom_right)
        Me.reciprocalButton.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.vertical)
        Me.reciprocalButton.Location = New System.Drawing.Point(271, 126)
        Me.reciprocalButton.Name = "reciprocalButton"
        Me.reciprocalButton.Rechtsklick_möglich = False
        Me.reciprocalButton.Size = New System.Drawing.Size(37, 31)
        Me.reciprocalButton.TabIndex = 23
        Me.reciprocalButton.TabStop = False
        Me.reciprocalButton.Tag = ""
        Me.reciprocalButton.Text = "1/x"
        '
        'memoryaddButton
        '
        Me.memoryaddButton.BackColor = System.Drawing.Color.DarkGray
        Me.memoryaddButton.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.memoryaddButton.ForeColor = System.Drawing.Color.Red
        Me.memoryaddButton.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.LightGray, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Gray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Diagonal_top_left_to_bottom_right)
        Me.memoryaddButton.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.vertical)
        Me.memoryaddButton.Location = New System.Drawing.Point(10, 203)
        Me.memoryaddButton.Name = "memoryaddButton"
        Me.memoryaddButton.Rechtsklick_möglich = False
        Me.memoryaddButton.Size = New System.Drawing.Size(37, 31)
        Me.memoryaddButton.TabIndex = 28
        Me.memoryaddButton.TabStop = False
        Me.memoryaddButton.Tag = ""
        Me.memoryaddButton.Text = "M+"
        '
        'memoryclearButton
        '
        Me.memoryclearButton.BackColor = System.Drawing.Color.DarkGray
        Me.memoryclearButton.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.memoryclearButton.ForeColor = System.Drawing.Color.Red
        Me.memoryclearButton.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.LightGray, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Gray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Diagonal_top_left_to_bottom_right)
        Me.memoryclearButton.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.vertical)
        Me.memoryclearButton.Location = New System.Drawing.Point(10, 87)
        Me.memoryclearButton.Name = "memoryclearButton"
        Me.memoryclearButton.Rechtsklick_möglich = False
        Me.memoryclearButton.Size = New System.Drawing.Size(37, 31)
        Me.memoryclearButton.TabIndex = 25
        Me.memoryclearButton.TabStop = False
        Me.memoryclearButton.Tag = ""
        Me.memoryclearButton.Text = "MC"
        '
        'memoryrecallButton
        '
        Me.memoryrecallButton.BackColor = System.Drawing.Color.DarkGray
        Me.memoryrecallButton.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.memoryrecallButton.ForeColor = System.Drawing.Color.Red
        Me.memoryrecallButton.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.LightGray, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Gray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Diagonal_top_left_to_bottom_right)
        Me.memoryrecallButton.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.vertical)
        Me.memoryrecallButton.Location = New System.Drawing.Point(10, 126)
        Me.memoryrecallButton.Name = "memoryrecallButton"
        Me.memoryrecallButton.Rechtsklick_möglich = False
        Me.memoryrecallButton.Size = New System.Drawing.Size(37, 31)
        Me.memoryrecallButton.TabIndex = 26
        Me.memoryrecallButton.TabStop = False
        Me.memoryrecallButton.Tag = ""
        Me.memoryrecallButton.Text = "MR"
        '
        'memorystoreButton
        '
        Me.memorystoreButton.BackColor = System.Drawing.Color.DarkGray
        Me.memorystoreButton.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.memorystoreButton.ForeColor = System.Drawing.Color.Red
        Me.memorystoreButton.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.LightGray, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Gray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Diagonal_top_left_to_bottom_right)
        Me.memorystoreButton.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.vertical)
        Me.memorystoreButton.Location = New System.Drawing.Point(10, 165)
        Me.memorystoreButton.Name = "memorystoreButton"
        Me.memorystoreButton.Rechtsklick_möglich = False
        Me.memorystoreButton.Size = New System.Drawing.Size(37, 31)
        Me.memorystoreButton.TabIndex = 27
        Me.memorystoreButton.TabStop = False
        Me.memorystoreButton.Tag = ""
        Me.memorystoreButton.Text = "MS"
        '
        'DetailView1
        '
        Me.DetailView1.automatisch_erstes_Item_nach_Reiterwechsel_fokussieren = True
        Me.DetailView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DetailView1.GradientBackColor = New Renvaren.Controls.DetailView.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.LightGray, Renvaren.Controls.DetailView.FillDirection.Vertical)
        Me.DetailView1.GradientColor_erzwingen = True
        Me.DetailView1.Items.Add(Me.Item1)
        Me.DetailView1.Items.Add(Me.displayLabel)
        Me.DetailView1.Location = New System.Drawing.Point(0, 0)
        Me.DetailView1.Name = "DetailView1"
        Me.DetailView1.ScrollbarWidth = 0
        Me.DetailView1.Size = New System.Drawing.Size(320, 240)
        Me.DetailView1.TabIndex = 31
        Me.DetailView1.UseGradient = True
        '
        'Item1
        '
        Me.Item1.Enabled = False
        Me.Item1.Height = 0
        Me.Item1.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item1.Label = "Taschenrechner"
        Me.Item1.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.Item1.LabelBackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.Item1.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Item1.Name = "Item1"
        Me.Item1.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Header
        '
        'displayLabel
        '
        Me.displayLabel.Height = 25
        Me.displayLabel.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.Bottom
        Me.displayLabel.LabelHeight = 3
        Me.displayLabel.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Bottom
        Me.displayLabel.Name = "displayLabel"
        Me.displayLabel.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Header
        Me.displayLabel.Text = "0"
        Me.displayLabel.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.displayLabel.TextBackColor = System.Drawing.Color.White
        Me.displayLabel.TextFont = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Bold)
        '
        'MemoryLabel
        '
        Me.MemoryLabel.BackColor = System.Drawing.Color.Black
        Me.MemoryLabel.BorderColor = System.Drawing.Color.Black
        Me.MemoryLabel.BorderCornerSize = 1
        Me.MemoryLabel.ButtonStyle = Renvaren.Controls.OutlookControls.ImageButton.ButtonType.ToggleOnOff
        Me.MemoryLabel.Enabled = False
        Me.MemoryLabel.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.MemoryLabel.ForeColor = System.Drawing.Color.Yellow
        Me.MemoryLabel.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.LightGray, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Gray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Diagonal_top_left_to_bottom_right)
        Me.MemoryLabel.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.vertical)
        Me.MemoryLabel.Location = New System.Drawing.Point(10, 48)
        Me.MemoryLabel.Name = "MemoryLabel"
        Me.MemoryLabel.Rechtsklick_möglich = False
        Me.MemoryLabel.Size = New System.Drawing.Size(37, 31)
        Me.MemoryLabel.TabIndex = 32
        Me.MemoryLabel.TabStop = False
        Me.MemoryLabel.Tag = ""
        Me.MemoryLabel.VistaButtonInflate = New System.Drawing.Size(0, 0)
        '
        'frmTaschenrechner
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(320, 240)
        Me.ControlBox = False
        Me.Controls.Add(Me.MemoryLabel)
        Me.Controls.Add(Me.memoryaddButton)
        Me.Controls.Add(Me.memoryclearButton)
        Me.Controls.Add(Me.memoryrecallButton)
        Me.Controls.Add(Me.memorystoreButton)
        Me.Controls.Add(Me.reciprocalButton)
        Me.Controls.Add(Me.signButton)
        Me.Controls.Add(Me.backspaceButton)
        Me.Controls.Add(Me.exponentButton)
        Me.Controls.Add(Me.rootButton)
        Me.Controls.Add(Me.clearentryButton)
        Me.Controls.Add(Me.multiplicationButton)
        Me.Controls.Add(Me.divisionButton)
        Me.Controls.Add(Me.minusButton)
        Me.Controls.Add(Me.decimalButton)
        Me.Controls.Add(Me.zeroButton)
        Me.Controls.Add(Me.clearButton)
        Me.Controls.Add(Me.plusButton)
        Me.Controls.Add(Me.equalsButton)
        Me.Controls.Add(Me.nineButton)
        Me.Controls.Add(Me.eightButton)
        Me.Controls.Add(Me.sevenButton)
        Me.Controls.Add(Me.sixButton)
        Me.Controls.Add(Me.fiveButton)
        Me.Controls.Add(Me.fourButton)
        Me.Controls.Add(Me.threeButton)
        Me.Controls.Add(Me.twoButton)
        Me.Controls.Add(Me.oneButton)
        Me.Controls.Add(Me.DetailView1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTaschenrechner"
        Me.Text = "Calc"
        CType(Me.zeroButton, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.clearButton, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.plusButton, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.equalsButton, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nineButton, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.eightButton, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sevenButton, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sixButton, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fiveButton, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fourButton, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.threeButton, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.twoButton, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oneButton, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.decimalButton, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.minusButton, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.divisionButton, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.multiplicationButton, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.clearentryButton, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootButton, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.exponentButton, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.backspaceButton, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.signButton, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.reciprocalButton, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.memoryaddButton, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.memoryclearButton, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.memoryrecallButton, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.memorystoreButton, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MemoryLabel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents zeroButton As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents clearButton As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents plusButton As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents equalsButton As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents nineButton As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents eightButton As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents sevenButton As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents sixButton As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents fiveButton As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents fourButton As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents threeButton As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents twoButton As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents oneButton As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents decimalButton As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents minusButton As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents divisionButton As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents multiplicationButton As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents clearentryButton As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents rootButton As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents exponentButton As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents backspaceButton As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents signButton As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents reciprocalButton As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents memoryaddButton As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents memoryclearButton As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents memoryrecallButton As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents memorystoreButton As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents DetailView1 As DetailView_MideVo
    Friend WithEvents displayLabel As Renvaren.Controls.DetailView.Item
    Friend MemoryLabel As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents Item1 As Renvaren.Controls.DetailView.Item
End Class
