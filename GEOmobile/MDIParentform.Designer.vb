<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MDIParentform
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Layout3 As Renvaren.Controls.Keyboard.Layout = New Renvaren.Controls.Keyboard.Layout
        Dim Layout1 As Renvaren.Controls.Keyboard.Layout = New Renvaren.Controls.Keyboard.Layout
        Dim Layout2 As Renvaren.Controls.Keyboard.Layout = New Renvaren.Controls.Keyboard.Layout
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MDIParentform))
        Me.KeyDescriptor1 = New Renvaren.Controls.Keyboard.KeyDescriptor
        Me.KeyDescriptor2 = New Renvaren.Controls.Keyboard.KeyDescriptor
        Me.KeyDescriptor3 = New Renvaren.Controls.Keyboard.KeyDescriptor
        Me.KeyDescriptor4 = New Renvaren.Controls.Keyboard.KeyDescriptor
        Me.KeyDescriptor5 = New Renvaren.Controls.Keyboard.KeyDescriptor
        Me.KeyDescriptor6 = New Renvaren.Controls.Keyboard.KeyDescriptor
        Me.KeyDescriptor7 = New Renvaren.Controls.Keyboard.KeyDescriptor
        Me.KeyDescriptor8 = New Renvaren.Controls.Keyboard.KeyDescriptor
        Me.KeyDescriptor9 = New Renvaren.Controls.Keyboard.KeyDescriptor
        Me.KeyDescriptor10 = New Renvaren.Controls.Keyboard.KeyDescriptor
        Me.KeyDescriptor11 = New Renvaren.Controls.Keyboard.KeyDescriptor
        Me.KeyDescriptor12 = New Renvaren.Controls.Keyboard.KeyDescriptor
        Me.KeyDescriptor13 = New Renvaren.Controls.Keyboard.KeyDescriptor
        Me.KeyDescriptor14 = New Renvaren.Controls.Keyboard.KeyDescriptor
        Me.KeyDescriptor15 = New Renvaren.Controls.Keyboard.KeyDescriptor
        Me.KeyDescriptor16 = New Renvaren.Controls.Keyboard.KeyDescriptor
        Me.KeyDescriptor17 = New Renvaren.Controls.Keyboard.KeyDescriptor
        Me.KeyDescriptor18 = New Renvaren.Controls.Keyboard.KeyDescriptor
        Me.KeyDescriptor19 = New Renvaren.Controls.Keyboard.KeyDescriptor
        Me.KeyDescriptor20 = New Renvaren.Controls.Keyboard.KeyDescriptor
        Me.KeyDescriptor21 = New Renvaren.Controls.Keyboard.KeyDescriptor
        Me.KeyDescriptor22 = New Renvaren.Controls.Keyboard.KeyDescriptor
        Me.KeyDescriptor23 = New Renvaren.Controls.Keyboard.KeyDescriptor
        Me.KeyDescriptor24 = New Renvaren.Controls.Keyboard.KeyDescriptor
        Me.KeyDescriptor25 = New Renvaren.Controls.Keyboard.KeyDescriptor
        Me.KeyDescriptor26 = New Renvaren.Controls.Keyboard.KeyDescriptor
        Me.KeyDescriptor27 = New Renvaren.Controls.Keyboard.KeyDescriptor
        Me.KeyDescriptor28 = New Renvaren.Controls.Keyboard.KeyDescriptor
        Me.KeyDescriptor29 = New Renvaren.Controls.Keyboard.KeyDescriptor
        Me.KeyDescriptor30 = New Renvaren.Controls.Keyboard.KeyDescriptor
        Me.KeyDescriptor31 = New Renvaren.Controls.Keyboard.KeyDescriptor
        Me.KeyDescriptor32 = New Renvaren.Controls.Keyboard.KeyDescriptor
        Me.KeyDescriptor33 = New Renvaren.Controls.Keyboard.KeyDescriptor
        Me.KeyDescriptor34 = New Renvaren.Controls.Keyboard.KeyDescriptor
        Me.KeyDescriptor35 = New Renvaren.Controls.Keyboard.KeyDescriptor
        Me.KeyDescriptor36 = New Renvaren.Controls.Keyboard.KeyDescriptor
        Me.KeyDescriptor37 = New Renvaren.Controls.Keyboard.KeyDescriptor
        Me.KeyDescriptor38 = New Renvaren.Controls.Keyboard.KeyDescriptor
        Me.KeyDescriptor39 = New Renvaren.Controls.Keyboard.KeyDescriptor
        Me.KeyDescriptor40 = New Renvaren.Controls.Keyboard.KeyDescriptor
        Me.KeyDescriptor41 = New Renvaren.Controls.Keyboard.KeyDescriptor
        Me.KeyDescriptor42 = New Renvaren.Controls.Keyboard.KeyDescriptor
        Me.KeyDescriptor43 = New Renvaren.Controls.Keyboard.KeyDescriptor
        Me.KeyDescriptor44 = New Renvaren.Controls.Keyboard.KeyDescriptor
        Me.KeyDescriptor45 = New Renvaren.Controls.Keyboard.KeyDescriptor
        Me.KeyDescriptor46 = New Renvaren.Controls.Keyboard.KeyDescriptor
        Me.KeyDescriptor47 = New Renvaren.Controls.Keyboard.KeyDescriptor
        Me.KeyDescriptor48 = New Renvaren.Controls.Keyboard.KeyDescriptor
        Me.KeyDescriptor49 = New Renvaren.Controls.Keyboard.KeyDescriptor
        Me.KeyDescriptor50 = New Renvaren.Controls.Keyboard.KeyDescriptor
        Me.KeyDescriptor51 = New Renvaren.Controls.Keyboard.KeyDescriptor
        Me.KeyDescriptor52 = New Renvaren.Controls.Keyboard.KeyDescriptor
        Me.KeyDescriptor53 = New Renvaren.Controls.Keyboard.KeyDescriptor
        Me.KeyDescriptor54 = New Renvaren.Controls.Keyboard.KeyDescriptor
        Me.KeyDescriptor55 = New Renvaren.Controls.Keyboard.KeyDescriptor
        Me.KeyDescriptor56 = New Renvaren.Controls.Keyboard.KeyDescriptor
        Me.KeyDescriptor57 = New Renvaren.Controls.Keyboard.KeyDescriptor
        Me.KeyDescriptor58 = New Renvaren.Controls.Keyboard.KeyDescriptor
        Me.KeyDescriptor59 = New Renvaren.Controls.Keyboard.KeyDescriptor
        Me.KeyDescriptor60 = New Renvaren.Controls.Keyboard.KeyDescriptor
        Me.KeyDescriptor61 = New Renvaren.Controls.Keyboard.KeyDescriptor
        Me.KeyDescriptor62 = New Renvaren.Controls.Keyboard.KeyDescriptor
        Me.KeyDescriptor63 = New Renvaren.Controls.Keyboard.KeyDescriptor
        Me.KeyDescriptor64 = New Renvaren.Controls.Keyboard.KeyDescriptor
        Me.KeyDescriptor65 = New Renvaren.Controls.Keyboard.KeyDescriptor
        Me.KeyDescriptor66 = New Renvaren.Controls.Keyboard.KeyDescriptor
        Me.KeyDescriptor67 = New Renvaren.Controls.Keyboard.KeyDescriptor
        Me.KeyDescriptor68 = New Renvaren.Controls.Keyboard.KeyDescriptor
        Me.KeyDescriptor69 = New Renvaren.Controls.Keyboard.KeyDescriptor
        Me.KeyDescriptor70 = New Renvaren.Controls.Keyboard.KeyDescriptor
        Me.KeyDescriptor71 = New Renvaren.Controls.Keyboard.KeyDescriptor
        Me.KeyDescriptor72 = New Renvaren.Controls.Keyboard.KeyDescriptor
        Me.KeyDescriptor73 = New Renvaren.Controls.Keyboard.KeyDescriptor
        Me.KeyDescriptor74 = New Renvaren.Controls.Keyboard.KeyDescriptor
        Me.KeyDescriptor75 = New Renvaren.Controls.Keyboard.KeyDescriptor
        Me.KeyDescriptor76 = New Renvaren.Controls.Keyboard.KeyDescriptor
        Me.KeyDescriptor77 = New Renvaren.Controls.Keyboard.KeyDescriptor
        Me.KeyDescriptor78 = New Renvaren.Controls.Keyboard.KeyDescriptor
        Me.KeyDescriptor79 = New Renvaren.Controls.Keyboard.KeyDescriptor
        Me.KeyDescriptor80 = New Renvaren.Controls.Keyboard.KeyDescriptor
        Me.KeyDescriptor81 = New Renvaren.Controls.Keyboard.KeyDescriptor
        Me.KeyDescriptor82 = New Renvaren.Controls.Keyboard.KeyDescriptor
        Me.KeyDescriptor83 = New Renvaren.Controls.Keyboard.KeyDescriptor
        Me.KeyDescriptor84 = New Renvaren.Controls.Keyboard.KeyDescriptor
        Me.KeyDescriptor85 = New Renvaren.Controls.Keyboard.KeyDescriptor
        Me.KeyDescriptor86 = New Renvaren.Controls.Keyboard.KeyDescriptor
        Me.KeyDescriptor87 = New Renvaren.Controls.Keyboard.KeyDescriptor
        Me.KeyDescriptor88 = New Renvaren.Controls.Keyboard.KeyDescriptor
        Me.KeyDescriptor89 = New Renvaren.Controls.Keyboard.KeyDescriptor
        Me.OfficeFormAdorner1 = New Janus.Windows.Ribbon.OfficeFormAdorner
        Me.CustomKeyboard1 = New MideVo_Controls.CustomKeyboard
        Me.tmrBroadcast = New System.Windows.Forms.Timer
        Me.RibbonStatusBar1 = New Janus.Windows.Ribbon.RibbonStatusBar
        Me.lbVersion = New Janus.Windows.Ribbon.LabelCommand
        Me.LabelCommand1 = New Janus.Windows.Ribbon.LabelCommand
        CType(Me.OfficeFormAdorner1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'KeyDescriptor1
        '
        Me.KeyDescriptor1.BackColor = System.Drawing.Color.Black
        Me.KeyDescriptor1.Bounds = New System.Drawing.Rectangle(1, 27, 26, 25)
        Me.KeyDescriptor1.Enabled = True
        Me.KeyDescriptor1.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
        Me.KeyDescriptor1.ForeColor = System.Drawing.Color.White
        Me.KeyDescriptor1.KeyText = "a"
        Me.KeyDescriptor1.KeyValueSource = Renvaren.Controls.Keyboard.KeyDescriptor.KeyDataSource.Text
        Me.KeyDescriptor1.Name = Nothing
        Me.KeyDescriptor1.Text = "a"
        Me.KeyDescriptor1.TextAlignment = Renvaren.Controls.Keyboard.Alignment.MiddleCenter
        '
        'KeyDescriptor2
        '
        Me.KeyDescriptor2.Bounds = New System.Drawing.Rectangle(28, 27, 26, 25)
        Me.KeyDescriptor2.Enabled = True
        Me.KeyDescriptor2.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.KeyDescriptor2.KeyText = "b"
        Me.KeyDescriptor2.KeyValueSource = Renvaren.Controls.Keyboard.KeyDescriptor.KeyDataSource.Text
        Me.KeyDescriptor2.Name = Nothing
        Me.KeyDescriptor2.Text = "b"
        Me.KeyDescriptor2.TextAlignment = Renvaren.Controls.Keyboard.Alignment.MiddleCenter
        '
        'KeyDescriptor3
        '
        Me.KeyDescriptor3.Bounds = New System.Drawing.Rectangle(55, 27, 26, 25)
        Me.KeyDescriptor3.Enabled = True
        Me.KeyDescriptor3.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.KeyDescriptor3.KeyText = "c"
        Me.KeyDescriptor3.KeyValueSource = Renvaren.Controls.Keyboard.KeyDescriptor.KeyDataSource.Text
        Me.KeyDescriptor3.Name = Nothing
        Me.KeyDescriptor3.Text = "c"
        Me.KeyDescriptor3.TextAlignment = Renvaren.Controls.Keyboard.Alignment.MiddleCenter
        '
        'KeyDescriptor4
        '
        Me.KeyDescriptor4.Bounds = New System.Drawing.Rectangle(82, 27, 26, 25)
        Me.KeyDescriptor4.Enabled = True
        Me.KeyDescriptor4.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.KeyDescriptor4.KeyText = "d"
        Me.KeyDescriptor4.KeyValueSource = Renvaren.Controls.Keyboard.KeyDescriptor.KeyDataSource.Text
        Me.KeyDescriptor4.Name = Nothing
        Me.KeyDescriptor4.Text = "d"
        Me.KeyDescriptor4.TextAlignment = Renvaren.Controls.Keyboard.Alignment.MiddleCenter
        '
        'KeyDescriptor5
        '
        Me.KeyDescriptor5.Bounds = New System.Drawing.Rectangle(109, 27, 26, 25)
        Me.KeyDescriptor5.Enabled = True
        Me.KeyDescriptor5.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.KeyDescriptor5.KeyText = "e"
        Me.KeyDescriptor5.KeyValueSource = Renvaren.Controls.Keyboard.KeyDescriptor.KeyDataSource.Text
        Me.KeyDescriptor5.Name = ""
        Me.KeyDescriptor5.Text = "e"
        Me.KeyDescriptor5.TextAlignment = Renvaren.Controls.Keyboard.Alignment.MiddleCenter
        '
        'KeyDescriptor6
        '
        Me.KeyDescriptor6.Bounds = New System.Drawing.Rectangle(1, 54, 26, 25)
        Me.KeyDescriptor6.Enabled = True
        Me.KeyDescriptor6.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.KeyDescriptor6.KeyText = "f"
        Me.KeyDescriptor6.KeyValueSource = Renvaren.Controls.Keyboard.KeyDescriptor.KeyDataSource.Text
        Me.KeyDescriptor6.Name = Nothing
        Me.KeyDescriptor6.Text = "f"
        Me.KeyDescriptor6.TextAlignment = Renvaren.Controls.Keyboard.Alignment.MiddleCenter
        '
        'KeyDescriptor7
        '
        Me.KeyDescriptor7.Bounds = New System.Drawing.Rectangle(28, 54, 26, 25)
        Me.KeyDescriptor7.Enabled = True
        Me.KeyDescriptor7.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.KeyDescriptor7.KeyText = "g"
        Me.KeyDescriptor7.KeyValueSource = Renvaren.Controls.Keyboard.KeyDescriptor.KeyDataSource.Text
        Me.KeyDescriptor7.Name = Nothing
        Me.KeyDescriptor7.Text = "g"
        Me.KeyDescriptor7.TextAlignment = Renvaren.Controls.Keyboard.Alignment.MiddleCenter
        '
        'KeyDescriptor8
        '
        Me.KeyDescriptor8.Bounds = New System.Drawing.Rectangle(55, 54, 26, 25)
        Me.KeyDescriptor8.Enabled = True
        Me.KeyDescriptor8.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.KeyDescriptor8.KeyText = "h"
        Me.KeyDescriptor8.KeyValueSource = Renvaren.Controls.Keyboard.KeyDescriptor.KeyDataSource.Text
        Me.KeyDescriptor8.Name = Nothing
        Me.KeyDescriptor8.Text = "h"
        Me.KeyDescriptor8.TextAlignment = Renvaren.Controls.Keyboard.Alignment.MiddleCenter
        '
        'KeyDescriptor9
        '
        Me.KeyDescriptor9.Bounds = New System.Drawing.Rectangle(82, 54, 26, 25)
        Me.KeyDescriptor9.Enabled = True
        Me.KeyDescriptor9.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.KeyDescriptor9.KeyText = "i"
        Me.KeyDescriptor9.KeyValueSource = Renvaren.Controls.Keyboard.KeyDescriptor.KeyDataSource.Text
        Me.KeyDescriptor9.Name = Nothing
        Me.KeyDescriptor9.Text = "i"
        Me.KeyDescriptor9.TextAlignment = Renvaren.Controls.Keyboard.Alignment.MiddleCenter
        '
        'KeyDescriptor10
        '
        Me.KeyDescriptor10.Bounds = New System.Drawing.Rectangle(109, 54, 26, 25)
        Me.KeyDescriptor10.Enabled = True
        Me.KeyDescriptor10.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.KeyDescriptor10.KeyText = "j"
        Me.KeyDescriptor10.KeyValueSource = Renvaren.Controls.Keyboard.KeyDescriptor.KeyDataSource.Text
        Me.KeyDescriptor10.Name = Nothing
        Me.KeyDescriptor10.Text = "j"
        Me.KeyDescriptor10.TextAlignment = Renvaren.Controls.Keyboard.Alignment.MiddleCenter
        '
        'KeyDescriptor11
        '
        Me.KeyDescriptor11.Bounds = New System.Drawing.Rectangle(1, 81, 26, 25)
        Me.KeyDescriptor11.Enabled = True
        Me.KeyDescriptor11.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.KeyDescriptor11.KeyText = "k"
        Me.KeyDescriptor11.KeyValueSource = Renvaren.Controls.Keyboard.KeyDescriptor.KeyDataSource.Text
        Me.KeyDescriptor11.Name = Nothing
        Me.KeyDescriptor11.Text = "k"
        Me.KeyDescriptor11.TextAlignment = Renvaren.Controls.Keyboard.Alignment.MiddleCenter
        '
        'KeyDescriptor12
        '
        Me.KeyDescriptor12.Bounds = New System.Drawing.Rectangle(28, 81, 26, 25)
        Me.KeyDescriptor12.Enabled = True
        Me.KeyDescriptor12.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.KeyDescriptor12.KeyText = "l"
        Me.KeyDescriptor12.KeyValueSource = Renvaren.Controls.Keyboard.KeyDescriptor.KeyDataSource.Text
        Me.KeyDescriptor12.Name = ""
        Me.KeyDescriptor12.Text = "l"
        Me.KeyDescriptor12.TextAlignment = Renvaren.Controls.Keyboard.Alignment.MiddleCenter
        '
        'KeyDescriptor13
        '
        Me.KeyDescriptor13.Bounds = New System.Drawing.Rectangle(55, 81, 26, 25)
        Me.KeyDescriptor13.Enabled = True
        Me.KeyDescriptor13.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.KeyDescriptor13.KeyText = "m"
        Me.KeyDescriptor13.KeyValueSource = Renvaren.Controls.Keyboard.KeyDescriptor.KeyDataSource.Text
        Me.KeyDescriptor13.Name = Nothing
        Me.KeyDescriptor13.Text = "m"
        Me.KeyDescriptor13.TextAlignment = Renvaren.Controls.Keyboard.Alignment.MiddleCenter
        '
        'KeyDescriptor14
        '
        Me.KeyDescriptor14.Bounds = New System.Drawing.Rectangle(82, 81, 26, 25)
        Me.KeyDescriptor14.Enabled = True
        Me.KeyDescriptor14.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.KeyDescriptor14.KeyText = "n"
        Me.KeyDescriptor14.KeyValueSource = Renvaren.Controls.Keyboard.KeyDescriptor.KeyDataSource.Text
        Me.KeyDescriptor14.Name = Nothing
        Me.KeyDescriptor14.Text = "n"
        Me.KeyDescriptor14.TextAlignment = Renvaren.Controls.Keyboard.Alignment.MiddleCenter
        '
        'KeyDescriptor15
        '
        Me.KeyDescriptor15.Bounds = New System.Drawing.Rectangle(109, 81, 26, 25)
        Me.KeyDescriptor15.Enabled = True
        Me.KeyDescriptor15.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.KeyDescriptor15.KeyText = "o"
        Me.KeyDescriptor15.KeyValueSource = Renvaren.Controls.Keyboard.KeyDescriptor.KeyDataSource.Text
        Me.KeyDescriptor15.Name = Nothing
        Me.KeyDescriptor15.Text = "o"
        Me.KeyDescriptor15.TextAlignment = Renvaren.Controls.Keyboard.Alignment.MiddleCenter
        '
        'KeyDescriptor16
        '
        Me.KeyDescriptor16.Bounds = New System.Drawing.Rectangle(1, 108, 26, 25)
        Me.KeyDescriptor16.Enabled = True
        Me.KeyDescriptor16.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.KeyDescriptor16.KeyText = "p"
        Me.KeyDescriptor16.KeyValueSource = Renvaren.Controls.Keyboard.KeyDescriptor.KeyDataSource.Text
        Me.KeyDescriptor16.Name = ""
        Me.KeyDescriptor16.Text = "p"
        Me.KeyDescriptor16.TextAlignment = Renvaren.Controls.Keyboard.Alignment.MiddleCenter
        '
        'KeyDescriptor17
        '
        Me.KeyDescriptor17.Bounds = New System.Drawing.Rectangle(28, 108, 26, 25)
        Me.KeyDescriptor17.Enabled = True
        Me.KeyDescriptor17.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.KeyDescriptor17.KeyText = "q"
        Me.KeyDescriptor17.KeyValueSource = Renvaren.Controls.Keyboard.KeyDescriptor.KeyDataSource.Text
        Me.KeyDescriptor17.Name = Nothing
        Me.KeyDescriptor17.Text = "q"
        Me.KeyDescriptor17.TextAlignment = Renvaren.Controls.Keyboard.Alignment.MiddleCenter
        '
        'KeyDescriptor18
        '
        Me.KeyDescriptor18.Bounds = New System.Drawing.Rectangle(55, 108, 26, 25)
        Me.KeyDescriptor18.Enabled = True
        Me.KeyDescriptor18.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.KeyDescriptor18.KeyText = "r"
        Me.KeyDescriptor18.KeyValueSource = Renvaren.Controls.Keyboard.KeyDescriptor.KeyDataSource.Text
        Me.KeyDescriptor18.Name = Nothing
        Me.KeyDescriptor18.Text = "r"
        Me.KeyDescriptor18.TextAlignment = Renvaren.Controls.Keyboard.Alignment.MiddleCenter
        '
        'KeyDescriptor19
        '
        Me.KeyDescriptor19.Bounds = New System.Drawing.Rectangle(82, 108, 26, 25)
        Me.KeyDescriptor19.Enabled = True
        Me.KeyDescriptor19.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.KeyDescriptor19.KeyText = "s"
        Me.KeyDescriptor19.KeyValueSource = Renvaren.Controls.Keyboard.KeyDescriptor.KeyDataSource.Text
        Me.KeyDescriptor19.Name = ""
        Me.KeyDescriptor19.Text = "s"
        Me.KeyDescriptor19.TextAlignment = Renvaren.Controls.Keyboard.Alignment.MiddleCenter
        '
        'KeyDescriptor20
        '
        Me.KeyDescriptor20.Bounds = New System.Drawing.Rectangle(109, 108, 26, 25)
        Me.KeyDescriptor20.Enabled = True
        Me.KeyDescriptor20.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.KeyDescriptor20.KeyText = "t"
        Me.KeyDescriptor20.KeyValueSource = Renvaren.Controls.Keyboard.KeyDescriptor.KeyDataSource.Text
        Me.KeyDescriptor20.Name = Nothing
        Me.KeyDescriptor20.Text = "t"
        Me.KeyDescriptor20.TextAlignment = Renvaren.Controls.Keyboard.Alignment.MiddleCenter
        '
        'KeyDescriptor21
        '
        Me.KeyDescriptor21.Bounds = New System.Drawing.Rectangle(1, 135, 26, 25)
        Me.KeyDescriptor21.Enabled = True
        Me.KeyDescriptor21.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.KeyDescriptor21.KeyText = "u"
        Me.KeyDescriptor21.KeyValueSource = Renvaren.Controls.Keyboard.KeyDescriptor.KeyDataSource.Text
        Me.KeyDescriptor21.Name = Nothing
        Me.KeyDescriptor21.Text = "u"
        Me.KeyDescriptor21.TextAlignment = Renvaren.Controls.Keyboard.Alignment.MiddleCenter
        '
        'KeyDescriptor22
        '
        Me.KeyDescriptor22.Bounds = New System.Drawing.Rectangle(28, 135, 26, 25)
        Me.KeyDescriptor22.Enabled = True
        Me.KeyDescriptor22.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.KeyDescriptor22.KeyText = "v"
        Me.KeyDescriptor22.KeyValueSource = Renvaren.Controls.Keyboard.KeyDescriptor.KeyDataSource.Text
        Me.KeyDescriptor22.Name = ""
        Me.KeyDescriptor22.Text = "v"
        Me.KeyDescriptor22.TextAlignment = Renvaren.Controls.Keyboard.Alignment.MiddleCenter
        '
        'KeyDescriptor23
        '
        Me.KeyDescriptor23.Bounds = New System.Drawing.Rectangle(55, 135, 26, 25)
        Me.KeyDescriptor23.Enabled = True
        Me.KeyDescriptor23.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.KeyDescriptor23.KeyText = "w"
        Me.KeyDescriptor23.KeyValueSource = Renvaren.Controls.Keyboard.KeyDescriptor.KeyDataSource.Text
        Me.KeyDescriptor23.Name = Nothing
        Me.KeyDescriptor23.Text = "w"
        Me.KeyDescriptor23.TextAlignment = Renvaren.Controls.Keyboard.Alignment.MiddleCenter
        '
        'KeyDescriptor24
        '
        Me.KeyDescriptor24.Bounds = New System.Drawing.Rectangle(82, 135, 26, 25)
        Me.KeyDescriptor24.Enabled = True
        Me.KeyDescriptor24.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.KeyDescriptor24.KeyText = "x"
        Me.KeyDescriptor24.KeyValueSource = Renvaren.Controls.Keyboard.KeyDescriptor.KeyDataSource.Text
        Me.KeyDescriptor24.Name = Nothing
        Me.KeyDescriptor24.Text = "x"
        Me.KeyDescriptor24.TextAlignment = Renvaren.Controls.Keyboard.Alignment.MiddleCenter
        '
        'KeyDescriptor25
        '
        Me.KeyDescriptor25.Bounds = New System.Drawing.Rectangle(109, 135, 26, 25)
        Me.KeyDescriptor25.Enabled = True
        Me.KeyDescriptor25.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.KeyDescriptor25.KeyText = "y"
        Me.KeyDescriptor25.KeyValueSource = Renvaren.Controls.Keyboard.KeyDescriptor.KeyDataSource.Text
        Me.KeyDescriptor25.Name = ""
        Me.KeyDescriptor25.Text = "y"
        Me.KeyDescriptor25.TextAlignment = Renvaren.Controls.Keyboard.Alignment.MiddleCenter
        '
        'KeyDescriptor26
        '
        Me.KeyDescriptor26.Bounds = New System.Drawing.Rectangle(1, 162, 26, 25)
        Me.KeyDescriptor26.Enabled = True
        Me.KeyDescriptor26.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.KeyDescriptor26.KeyText = "z"
        Me.KeyDescriptor26.KeyValueSource = Renvaren.Controls.Keyboard.KeyDescriptor.KeyDataSource.Text
        Me.KeyDescriptor26.Name = ""
        Me.KeyDescriptor26.Text = "z"
        Me.KeyDescriptor26.TextAlignment = Renvaren.Controls.Keyboard.Alignment.MiddleCenter
        '
        'KeyDescriptor27
        '
        Me.KeyDescriptor27.BackColor = System.Drawing.Color.LightSteelBlue
        Me.KeyDescriptor27.Bounds = New System.Drawing.Rectangle(29, 189, 61, 25)
        Me.KeyDescriptor27.Enabled = True
        Me.KeyDescriptor27.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.KeyDescriptor27.Keys = System.Windows.Forms.Keys.Space
        Me.KeyDescriptor27.KeyText = "Space"
        Me.KeyDescriptor27.KeyValueSource = Renvaren.Controls.Keyboard.KeyDescriptor.KeyDataSource.KeysValue
        Me.KeyDescriptor27.Name = Nothing
        Me.KeyDescriptor27.Text = "Leertaste"
        Me.KeyDescriptor27.TextAlignment = Renvaren.Controls.Keyboard.Alignment.MiddleCenter
        '
        'KeyDescriptor28
        '
        Me.KeyDescriptor28.BackColor = System.Drawing.Color.LightSteelBlue
        Me.KeyDescriptor28.Bounds = New System.Drawing.Rectangle(93, 1, 42, 25)
        Me.KeyDescriptor28.Enabled = True
        Me.KeyDescriptor28.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.KeyDescriptor28.KeyText = "Back"
        Me.KeyDescriptor28.KeyValueSource = Renvaren.Controls.Keyboard.KeyDescriptor.KeyDataSource.KeysValue
        Me.KeyDescriptor28.Name = Nothing
        Me.KeyDescriptor28.Text = "←"
        Me.KeyDescriptor28.TextAlignment = Renvaren.Controls.Keyboard.Alignment.MiddleCenter
        '
        'KeyDescriptor29
        '
        Me.KeyDescriptor29.BackColor = System.Drawing.Color.LightSteelBlue
        Me.KeyDescriptor29.Bounds = New System.Drawing.Rectangle(93, 162, 42, 52)
        Me.KeyDescriptor29.Enabled = True
        Me.KeyDescriptor29.Font = New System.Drawing.Font("Symbol", 18.0!, System.Drawing.FontStyle.Bold)
        Me.KeyDescriptor29.KeyText = "Return"
        Me.KeyDescriptor29.KeyValueSource = Renvaren.Controls.Keyboard.KeyDescriptor.KeyDataSource.KeysValue
        Me.KeyDescriptor29.Name = Nothing
        Me.KeyDescriptor29.Text = "¿"
        Me.KeyDescriptor29.TextAlignment = Renvaren.Controls.Keyboard.Alignment.MiddleCenter
        '
        'KeyDescriptor30
        '
        Me.KeyDescriptor30.BackColor = System.Drawing.Color.LightSteelBlue
        Me.KeyDescriptor30.Bounds = New System.Drawing.Rectangle(1, 189, 26, 25)
        Me.KeyDescriptor30.Enabled = True
        Me.KeyDescriptor30.Font = New System.Drawing.Font("Symbol", 12.0!, System.Drawing.FontStyle.Bold)
        Me.KeyDescriptor30.KeyText = "Shift"
        Me.KeyDescriptor30.KeyValueSource = Renvaren.Controls.Keyboard.KeyDescriptor.KeyDataSource.KeysValue
        Me.KeyDescriptor30.Name = Nothing
        Me.KeyDescriptor30.Text = "Ý"
        Me.KeyDescriptor30.TextAlignment = Renvaren.Controls.Keyboard.Alignment.MiddleCenter
        '
        'KeyDescriptor31
        '
        Me.KeyDescriptor31.Bounds = New System.Drawing.Rectangle(1, 216, 42, 25)
        Me.KeyDescriptor31.Enabled = False
        Me.KeyDescriptor31.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.KeyDescriptor31.IsIrregularKey = True
        Me.KeyDescriptor31.KeyText = ""
        Me.KeyDescriptor31.KeyValueSource = Renvaren.Controls.Keyboard.KeyDescriptor.KeyDataSource.Text
        Me.KeyDescriptor31.Name = ""
        Me.KeyDescriptor31.Text = "ABC"
        Me.KeyDescriptor31.TextAlignment = Renvaren.Controls.Keyboard.Alignment.MiddleCenter
        '
        'KeyDescriptor32
        '
        Me.KeyDescriptor32.Bounds = New System.Drawing.Rectangle(48, 216, 42, 25)
        Me.KeyDescriptor32.Enabled = True
        Me.KeyDescriptor32.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.KeyDescriptor32.KeyText = ""
        Me.KeyDescriptor32.KeyValueSource = Renvaren.Controls.Keyboard.KeyDescriptor.KeyDataSource.Text
        Me.KeyDescriptor32.Name = ""
        Me.KeyDescriptor32.Text = "123"
        Me.KeyDescriptor32.TextAlignment = Renvaren.Controls.Keyboard.Alignment.MiddleCenter
        '
        'KeyDescriptor33
        '
        Me.KeyDescriptor33.Bounds = New System.Drawing.Rectangle(93, 216, 42, 25)
        Me.KeyDescriptor33.Enabled = True
        Me.KeyDescriptor33.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.KeyDescriptor33.KeyText = ""
        Me.KeyDescriptor33.KeyValueSource = Renvaren.Controls.Keyboard.KeyDescriptor.KeyDataSource.Text
        Me.KeyDescriptor33.Name = Nothing
        Me.KeyDescriptor33.Text = "spez."
        Me.KeyDescriptor33.TextAlignment = Renvaren.Controls.Keyboard.Alignment.MiddleCenter
        '
        'KeyDescriptor34
        '
        Me.KeyDescriptor34.Bounds = New System.Drawing.Rectangle(1, 1, 88, 25)
        Me.KeyDescriptor34.Enabled = True
        Me.KeyDescriptor34.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.KeyDescriptor34.KeyText = "Escape"
        Me.KeyDescriptor34.KeyValueSource = Renvaren.Controls.Keyboard.KeyDescriptor.KeyDataSource.KeysValue
        Me.KeyDescriptor34.Name = Nothing
        Me.KeyDescriptor34.Text = "Escape"
        Me.KeyDescriptor34.TextAlignment = Renvaren.Controls.Keyboard.Alignment.MiddleCenter
        '
        'KeyDescriptor35
        '
        Me.KeyDescriptor35.Bounds = New System.Drawing.Rectangle(29, 162, 61, 25)
        Me.KeyDescriptor35.Enabled = True
        Me.KeyDescriptor35.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.KeyDescriptor35.Keys = System.Windows.Forms.Keys.Tab
        Me.KeyDescriptor35.KeyText = "Tab"
        Me.KeyDescriptor35.KeyValueSource = Renvaren.Controls.Keyboard.KeyDescriptor.KeyDataSource.KeysValue
        Me.KeyDescriptor35.Name = Nothing
        Me.KeyDescriptor35.Text = "TAB"
        Me.KeyDescriptor35.TextAlignment = Renvaren.Controls.Keyboard.Alignment.MiddleCenter
        '
        'KeyDescriptor36
        '
        Me.KeyDescriptor36.BackColor = System.Drawing.Color.Black
        Me.KeyDescriptor36.Bounds = New System.Drawing.Rectangle(1, 27, 42, 31)
        Me.KeyDescriptor36.Enabled = True
        Me.KeyDescriptor36.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Bold)
        Me.KeyDescriptor36.ForeColor = System.Drawing.Color.White
        Me.KeyDescriptor36.KeyText = "7"
        Me.KeyDescriptor36.KeyValueSource = Renvaren.Controls.Keyboard.KeyDescriptor.KeyDataSource.Text
        Me.KeyDescriptor36.Name = Nothing
        Me.KeyDescriptor36.Text = "7"
        Me.KeyDescriptor36.TextAlignment = Renvaren.Controls.Keyboard.Alignment.MiddleCenter
        '
        'KeyDescriptor37
        '
        Me.KeyDescriptor37.BackColor = System.Drawing.Color.Black
        Me.KeyDescriptor37.Bounds = New System.Drawing.Rectangle(47, 27, 42, 31)
        Me.KeyDescriptor37.Enabled = True
        Me.KeyDescriptor37.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Bold)
        Me.KeyDescriptor37.ForeColor = System.Drawing.Color.White
        Me.KeyDescriptor37.KeyText = "8"
        Me.KeyDescriptor37.KeyValueSource = Renvaren.Controls.Keyboard.KeyDescriptor.KeyDataSource.Text
        Me.KeyDescriptor37.Name = Nothing
        Me.KeyDescriptor37.Text = "8"
        Me.KeyDescriptor37.TextAlignment = Renvaren.Controls.Keyboard.Alignment.MiddleCenter
        '
        'KeyDescriptor38
        '
        Me.KeyDescriptor38.BackColor = System.Drawing.Color.Black
        Me.KeyDescriptor38.Bounds = New System.Drawing.Rectangle(93, 27, 42, 31)
        Me.KeyDescriptor38.Enabled = True
        Me.KeyDescriptor38.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Bold)
        Me.KeyDescriptor38.ForeColor = System.Drawing.Color.White
        Me.KeyDescriptor38.KeyText = "9"
        Me.KeyDescriptor38.KeyValueSource = Renvaren.Controls.Keyboard.KeyDescriptor.KeyDataSource.Text
        Me.KeyDescriptor38.Name = ""
        Me.KeyDescriptor38.Text = "9"
        Me.KeyDescriptor38.TextAlignment = Renvaren.Controls.Keyboard.Alignment.MiddleCenter
        '
        'KeyDescriptor39
        '
        Me.KeyDescriptor39.BackColor = System.Drawing.Color.Black
        Me.KeyDescriptor39.Bounds = New System.Drawing.Rectangle(1, 61, 42, 31)
        Me.KeyDescriptor39.Enabled = True
        Me.KeyDescriptor39.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Bold)
        Me.KeyDescriptor39.ForeColor = System.Drawing.Color.White
        Me.KeyDescriptor39.KeyText = "4"
        Me.KeyDescriptor39.KeyValueSource = Renvaren.Controls.Keyboard.KeyDescriptor.KeyDataSource.Text
        Me.KeyDescriptor39.Name = Nothing
        Me.KeyDescriptor39.Text = "4"
        Me.KeyDescriptor39.TextAlignment = Renvaren.Controls.Keyboard.Alignment.MiddleCenter
        '
        'KeyDescriptor40
        '
        Me.KeyDescriptor40.BackColor = System.Drawing.Color.Black
        Me.KeyDescriptor40.Bounds = New System.Drawing.Rectangle(93, 1, 42, 25)
        Me.KeyDescriptor40.Enabled = True
        Me.KeyDescriptor40.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.KeyDescriptor40.ForeColor = System.Drawing.Color.White
        Me.KeyDescriptor40.KeyText = "Back"
        Me.KeyDescriptor40.KeyValueSource = Renvaren.Controls.Keyboard.KeyDescriptor.KeyDataSource.KeysValue
        Me.KeyDescriptor40.Name = Nothing
        Me.KeyDescriptor40.Text = "←"
        Me.KeyDescriptor40.TextAlignment = Renvaren.Controls.Keyboard.Alignment.MiddleCenter
        '
        'KeyDescriptor41
        '
        Me.KeyDescriptor41.BackColor = System.Drawing.Color.Black
        Me.KeyDescriptor41.Bounds = New System.Drawing.Rectangle(1, 95, 42, 31)
        Me.KeyDescriptor41.Enabled = True
        Me.KeyDescriptor41.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Bold)
        Me.KeyDescriptor41.ForeColor = System.Drawing.Color.White
        Me.KeyDescriptor41.KeyText = "1"
        Me.KeyDescriptor41.KeyValueSource = Renvaren.Controls.Keyboard.KeyDescriptor.KeyDataSource.Text
        Me.KeyDescriptor41.Name = ""
        Me.KeyDescriptor41.Text = "1"
        Me.KeyDescriptor41.TextAlignment = Renvaren.Controls.Keyboard.Alignment.MiddleCenter
        '
        'KeyDescriptor42
        '
        Me.KeyDescriptor42.BackColor = System.Drawing.Color.Black
        Me.KeyDescriptor42.Bounds = New System.Drawing.Rectangle(1, 128, 89, 31)
        Me.KeyDescriptor42.Enabled = True
        Me.KeyDescriptor42.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Bold)
        Me.KeyDescriptor42.ForeColor = System.Drawing.Color.White
        Me.KeyDescriptor42.KeyText = "0"
        Me.KeyDescriptor42.KeyValueSource = Renvaren.Controls.Keyboard.KeyDescriptor.KeyDataSource.Text
        Me.KeyDescriptor42.Name = ""
        Me.KeyDescriptor42.Text = "0"
        Me.KeyDescriptor42.TextAlignment = Renvaren.Controls.Keyboard.Alignment.MiddleCenter
        '
        'KeyDescriptor43
        '
        Me.KeyDescriptor43.BackColor = System.Drawing.Color.Black
        Me.KeyDescriptor43.Bounds = New System.Drawing.Rectangle(47, 61, 42, 31)
        Me.KeyDescriptor43.Enabled = True
        Me.KeyDescriptor43.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Bold)
        Me.KeyDescriptor43.ForeColor = System.Drawing.Color.White
        Me.KeyDescriptor43.KeyText = "5"
        Me.KeyDescriptor43.KeyValueSource = Renvaren.Controls.Keyboard.KeyDescriptor.KeyDataSource.Text
        Me.KeyDescriptor43.Name = ""
        Me.KeyDescriptor43.Text = "5"
        Me.KeyDescriptor43.TextAlignment = Renvaren.Controls.Keyboard.Alignment.MiddleCenter
        '
        'KeyDescriptor44
        '
        Me.KeyDescriptor44.BackColor = System.Drawing.Color.Black
        Me.KeyDescriptor44.Bounds = New System.Drawing.Rectangle(93, 61, 42, 31)
        Me.KeyDescriptor44.Enabled = True
        Me.KeyDescriptor44.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Bold)
        Me.KeyDescriptor44.ForeColor = System.Drawing.Color.White
        Me.KeyDescriptor44.KeyText = "6"
        Me.KeyDescriptor44.KeyValueSource = Renvaren.Controls.Keyboard.KeyDescriptor.KeyDataSource.Text
        Me.KeyDescriptor44.Name = Nothing
        Me.KeyDescriptor44.Text = "6"
        Me.KeyDescriptor44.TextAlignment = Renvaren.Controls.Keyboard.Alignment.MiddleCenter
        '
        'KeyDescriptor45
        '
        Me.KeyDescriptor45.BackColor = System.Drawing.Color.Black
        Me.KeyDescriptor45.Bounds = New System.Drawing.Rectangle(47, 95, 42, 31)
        Me.KeyDescriptor45.Enabled = True
        Me.KeyDescriptor45.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Bold)
        Me.KeyDescriptor45.ForeColor = System.Drawing.Color.White
        Me.KeyDescriptor45.KeyText = "2"
        Me.KeyDescriptor45.KeyValueSource = Renvaren.Controls.Keyboard.KeyDescriptor.KeyDataSource.Text
        Me.KeyDescriptor45.Name = Nothing
        Me.KeyDescriptor45.Text = "2"
        Me.KeyDescriptor45.TextAlignment = Renvaren.Controls.Keyboard.Alignment.MiddleCenter
        '
        'KeyDescriptor46
        '
        Me.KeyDescriptor46.BackColor = System.Drawing.Color.Black
        Me.KeyDescriptor46.Bounds = New System.Drawing.Rectangle(93, 95, 42, 31)
        Me.KeyDescriptor46.Enabled = True
        Me.KeyDescriptor46.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Bold)
        Me.KeyDescriptor46.ForeColor = System.Drawing.Color.White
        Me.KeyDescriptor46.KeyText = "3"
        Me.KeyDescriptor46.KeyValueSource = Renvaren.Controls.Keyboard.KeyDescriptor.KeyDataSource.Text
        Me.KeyDescriptor46.Name = Nothing
        Me.KeyDescriptor46.Text = "3"
        Me.KeyDescriptor46.TextAlignment = Renvaren.Controls.Keyboard.Alignment.MiddleCenter
        '
        'KeyDescriptor47
        '
        Me.KeyDescriptor47.BackColor = System.Drawing.Color.Black
        Me.KeyDescriptor47.Bounds = New System.Drawing.Rectangle(93, 128, 42, 31)
        Me.KeyDescriptor47.Enabled = True
        Me.KeyDescriptor47.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Bold)
        Me.KeyDescriptor47.ForeColor = System.Drawing.Color.White
        Me.KeyDescriptor47.KeyText = "."
        Me.KeyDescriptor47.KeyValueSource = Renvaren.Controls.Keyboard.KeyDescriptor.KeyDataSource.Text
        Me.KeyDescriptor47.Name = Nothing
        Me.KeyDescriptor47.Text = "."
        Me.KeyDescriptor47.TextAlignment = Renvaren.Controls.Keyboard.Alignment.MiddleCenter
        '
        'KeyDescriptor48
        '
        Me.KeyDescriptor48.BackColor = System.Drawing.Color.Black
        Me.KeyDescriptor48.Bounds = New System.Drawing.Rectangle(1, 162, 26, 25)
        Me.KeyDescriptor48.Enabled = True
        Me.KeyDescriptor48.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
        Me.KeyDescriptor48.ForeColor = System.Drawing.Color.White
        Me.KeyDescriptor48.KeyText = "+"
        Me.KeyDescriptor48.KeyValueSource = Renvaren.Controls.Keyboard.KeyDescriptor.KeyDataSource.Text
        Me.KeyDescriptor48.Name = ""
        Me.KeyDescriptor48.Text = "+"
        Me.KeyDescriptor48.TextAlignment = Renvaren.Controls.Keyboard.Alignment.MiddleCenter
        '
        'KeyDescriptor49
        '
        Me.KeyDescriptor49.Bounds = New System.Drawing.Rectangle(1, 216, 42, 25)
        Me.KeyDescriptor49.Enabled = True
        Me.KeyDescriptor49.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.KeyDescriptor49.IsIrregularKey = True
        Me.KeyDescriptor49.KeyText = ""
        Me.KeyDescriptor49.KeyValueSource = Renvaren.Controls.Keyboard.KeyDescriptor.KeyDataSource.Text
        Me.KeyDescriptor49.Name = ""
        Me.KeyDescriptor49.Text = "ABC"
        Me.KeyDescriptor49.TextAlignment = Renvaren.Controls.Keyboard.Alignment.MiddleCenter
        '
        'KeyDescriptor50
        '
        Me.KeyDescriptor50.Bounds = New System.Drawing.Rectangle(48, 216, 42, 25)
        Me.KeyDescriptor50.Enabled = False
        Me.KeyDescriptor50.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.KeyDescriptor50.KeyText = ""
        Me.KeyDescriptor50.KeyValueSource = Renvaren.Controls.Keyboard.KeyDescriptor.KeyDataSource.Text
        Me.KeyDescriptor50.Name = ""
        Me.KeyDescriptor50.Text = "123"
        Me.KeyDescriptor50.TextAlignment = Renvaren.Controls.Keyboard.Alignment.MiddleCenter
        '
        'KeyDescriptor51
        '
        Me.KeyDescriptor51.Bounds = New System.Drawing.Rectangle(93, 216, 42, 25)
        Me.KeyDescriptor51.Enabled = True
        Me.KeyDescriptor51.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.KeyDescriptor51.KeyText = ""
        Me.KeyDescriptor51.KeyValueSource = Renvaren.Controls.Keyboard.KeyDescriptor.KeyDataSource.Text
        Me.KeyDescriptor51.Name = ""
        Me.KeyDescriptor51.Text = "spez."
        Me.KeyDescriptor51.TextAlignment = Renvaren.Controls.Keyboard.Alignment.MiddleCenter
        '
        'KeyDescriptor52
        '
        Me.KeyDescriptor52.BackColor = System.Drawing.Color.Black
        Me.KeyDescriptor52.Bounds = New System.Drawing.Rectangle(1, 189, 26, 25)
        Me.KeyDescriptor52.Enabled = True
        Me.KeyDescriptor52.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
        Me.KeyDescriptor52.ForeColor = System.Drawing.Color.White
        Me.KeyDescriptor52.KeyText = "-"
        Me.KeyDescriptor52.KeyValueSource = Renvaren.Controls.Keyboard.KeyDescriptor.KeyDataSource.Text
        Me.KeyDescriptor52.Name = Nothing
        Me.KeyDescriptor52.Text = "-"
        Me.KeyDescriptor52.TextAlignment = Renvaren.Controls.Keyboard.Alignment.MiddleCenter
        '
        'KeyDescriptor53
        '
        Me.KeyDescriptor53.BackColor = System.Drawing.Color.Black
        Me.KeyDescriptor53.Bounds = New System.Drawing.Rectangle(29, 189, 61, 25)
        Me.KeyDescriptor53.Enabled = True
        Me.KeyDescriptor53.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.KeyDescriptor53.ForeColor = System.Drawing.Color.White
        Me.KeyDescriptor53.Keys = System.Windows.Forms.Keys.Space
        Me.KeyDescriptor53.KeyText = "Space"
        Me.KeyDescriptor53.KeyValueSource = Renvaren.Controls.Keyboard.KeyDescriptor.KeyDataSource.KeysValue
        Me.KeyDescriptor53.Name = ""
        Me.KeyDescriptor53.Text = "Leertaste"
        Me.KeyDescriptor53.TextAlignment = Renvaren.Controls.Keyboard.Alignment.MiddleCenter
        '
        'KeyDescriptor54
        '
        Me.KeyDescriptor54.BackColor = System.Drawing.Color.Black
        Me.KeyDescriptor54.Bounds = New System.Drawing.Rectangle(93, 162, 42, 52)
        Me.KeyDescriptor54.Enabled = True
        Me.KeyDescriptor54.Font = New System.Drawing.Font("Symbol", 18.0!, System.Drawing.FontStyle.Bold)
        Me.KeyDescriptor54.ForeColor = System.Drawing.Color.White
        Me.KeyDescriptor54.KeyText = "Return"
        Me.KeyDescriptor54.KeyValueSource = Renvaren.Controls.Keyboard.KeyDescriptor.KeyDataSource.KeysValue
        Me.KeyDescriptor54.Name = Nothing
        Me.KeyDescriptor54.Text = "¿"
        Me.KeyDescriptor54.TextAlignment = Renvaren.Controls.Keyboard.Alignment.MiddleCenter
        '
        'KeyDescriptor55
        '
        Me.KeyDescriptor55.BackColor = System.Drawing.Color.Black
        Me.KeyDescriptor55.Bounds = New System.Drawing.Rectangle(1, 1, 88, 25)
        Me.KeyDescriptor55.Enabled = True
        Me.KeyDescriptor55.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
        Me.KeyDescriptor55.ForeColor = System.Drawing.Color.White
        Me.KeyDescriptor55.KeyText = "Escape"
        Me.KeyDescriptor55.KeyValueSource = Renvaren.Controls.Keyboard.KeyDescriptor.KeyDataSource.KeysValue
        Me.KeyDescriptor55.Name = Nothing
        Me.KeyDescriptor55.Text = "Escape"
        Me.KeyDescriptor55.TextAlignment = Renvaren.Controls.Keyboard.Alignment.MiddleCenter
        '
        'KeyDescriptor56
        '
        Me.KeyDescriptor56.BackColor = System.Drawing.Color.Black
        Me.KeyDescriptor56.Bounds = New System.Drawing.Rectangle(29, 162, 61, 25)
        Me.KeyDescriptor56.Enabled = True
        Me.KeyDescriptor56.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.KeyDescriptor56.ForeColor = System.Drawing.Color.White
        Me.KeyDescriptor56.Keys = System.Windows.Forms.Keys.Tab
        Me.KeyDescriptor56.KeyText = "Tab"
        Me.KeyDescriptor56.KeyValueSource = Renvaren.Controls.Keyboard.KeyDescriptor.KeyDataSource.KeysValue
        Me.KeyDescriptor56.Name = ""
        Me.KeyDescriptor56.Text = "TAB"
        Me.KeyDescriptor56.TextAlignment = Renvaren.Controls.Keyboard.Alignment.MiddleCenter
        '
        'KeyDescriptor57
        '
        Me.KeyDescriptor57.BackColor = System.Drawing.Color.Black
        Me.KeyDescriptor57.Bounds = New System.Drawing.Rectangle(1, 27, 26, 25)
        Me.KeyDescriptor57.Enabled = True
        Me.KeyDescriptor57.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
        Me.KeyDescriptor57.ForeColor = System.Drawing.Color.White
        Me.KeyDescriptor57.KeyText = "!"
        Me.KeyDescriptor57.KeyValueSource = Renvaren.Controls.Keyboard.KeyDescriptor.KeyDataSource.Text
        Me.KeyDescriptor57.Name = Nothing
        Me.KeyDescriptor57.Text = "!"
        Me.KeyDescriptor57.TextAlignment = Renvaren.Controls.Keyboard.Alignment.MiddleCenter
        '
        'KeyDescriptor58
        '
        Me.KeyDescriptor58.BackColor = System.Drawing.Color.Black
        Me.KeyDescriptor58.Bounds = New System.Drawing.Rectangle(28, 27, 26, 25)
        Me.KeyDescriptor58.Enabled = True
        Me.KeyDescriptor58.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
        Me.KeyDescriptor58.ForeColor = System.Drawing.Color.White
        Me.KeyDescriptor58.KeyText = "?"
        Me.KeyDescriptor58.KeyValueSource = Renvaren.Controls.Keyboard.KeyDescriptor.KeyDataSource.Text
        Me.KeyDescriptor58.Name = ""
        Me.KeyDescriptor58.Text = "?"
        Me.KeyDescriptor58.TextAlignment = Renvaren.Controls.Keyboard.Alignment.MiddleCenter
        '
        'KeyDescriptor59
        '
        Me.KeyDescriptor59.BackColor = System.Drawing.Color.Black
        Me.KeyDescriptor59.Bounds = New System.Drawing.Rectangle(55, 27, 26, 25)
        Me.KeyDescriptor59.Enabled = True
        Me.KeyDescriptor59.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
        Me.KeyDescriptor59.ForeColor = System.Drawing.Color.White
        Me.KeyDescriptor59.KeyText = "ß"
        Me.KeyDescriptor59.KeyValueSource = Renvaren.Controls.Keyboard.KeyDescriptor.KeyDataSource.Text
        Me.KeyDescriptor59.Name = Nothing
        Me.KeyDescriptor59.Text = "ß"
        Me.KeyDescriptor59.TextAlignment = Renvaren.Controls.Keyboard.Alignment.MiddleCenter
        '
        'KeyDescriptor60
        '
        Me.KeyDescriptor60.BackColor = System.Drawing.Color.Black
        Me.KeyDescriptor60.Bounds = New System.Drawing.Rectangle(1, 54, 26, 25)
        Me.KeyDescriptor60.Enabled = True
        Me.KeyDescriptor60.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
        Me.KeyDescriptor60.ForeColor = System.Drawing.Color.White
        Me.KeyDescriptor60.KeyText = "ä"
        Me.KeyDescriptor60.KeyValueSource = Renvaren.Controls.Keyboard.KeyDescriptor.KeyDataSource.Text
        Me.KeyDescriptor60.Name = Nothing
        Me.KeyDescriptor60.Text = "ä"
        Me.KeyDescriptor60.TextAlignment = Renvaren.Controls.Keyboard.Alignment.MiddleCenter
        '
        'KeyDescriptor61
        '
        Me.KeyDescriptor61.BackColor = System.Drawing.Color.Black
        Me.KeyDescriptor61.Bounds = New System.Drawing.Rectangle(28, 54, 26, 25)
        Me.KeyDescriptor61.Enabled = True
        Me.KeyDescriptor61.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
        Me.KeyDescriptor61.ForeColor = System.Drawing.Color.White
        Me.KeyDescriptor61.KeyText = "ö"
        Me.KeyDescriptor61.KeyValueSource = Renvaren.Controls.Keyboard.KeyDescriptor.KeyDataSource.Text
        Me.KeyDescriptor61.Name = Nothing
        Me.KeyDescriptor61.Text = "ö"
        Me.KeyDescriptor61.TextAlignment = Renvaren.Controls.Keyboard.Alignment.MiddleCenter
        '
        'KeyDescriptor62
        '
        Me.KeyDescriptor62.BackColor = System.Drawing.Color.Black
        Me.KeyDescriptor62.Bounds = New System.Drawing.Rectangle(55, 54, 26, 25)
        Me.KeyDescriptor62.Enabled = True
        Me.KeyDescriptor62.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
        Me.KeyDescriptor62.ForeColor = System.Drawing.Color.White
        Me.KeyDescriptor62.KeyText = "ü"
        Me.KeyDescriptor62.KeyValueSource = Renvaren.Controls.Keyboard.KeyDescriptor.KeyDataSource.Text
        Me.KeyDescriptor62.Name = Nothing
        Me.KeyDescriptor62.Text = "ü"
        Me.KeyDescriptor62.TextAlignment = Renvaren.Controls.Keyboard.Alignment.MiddleCenter
        '
        'KeyDescriptor63
        '
        Me.KeyDescriptor63.BackColor = System.Drawing.Color.Black
        Me.KeyDescriptor63.Bounds = New System.Drawing.Rectangle(82, 54, 26, 25)
        Me.KeyDescriptor63.Enabled = True
        Me.KeyDescriptor63.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
        Me.KeyDescriptor63.ForeColor = System.Drawing.Color.White
        Me.KeyDescriptor63.KeyText = "/"
        Me.KeyDescriptor63.KeyValueSource = Renvaren.Controls.Keyboard.KeyDescriptor.KeyDataSource.Text
        Me.KeyDescriptor63.Name = Nothing
        Me.KeyDescriptor63.Text = "/"
        Me.KeyDescriptor63.TextAlignment = Renvaren.Controls.Keyboard.Alignment.MiddleCenter
        '
        'KeyDescriptor64
        '
        Me.KeyDescriptor64.BackColor = System.Drawing.Color.Black
        Me.KeyDescriptor64.Bounds = New System.Drawing.Rectangle(1, 81, 26, 25)
        Me.KeyDescriptor64.Enabled = True
        Me.KeyDescriptor64.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
        Me.KeyDescriptor64.ForeColor = System.Drawing.Color.White
        Me.KeyDescriptor64.KeyText = ";"
        Me.KeyDescriptor64.KeyValueSource = Renvaren.Controls.Keyboard.KeyDescriptor.KeyDataSource.Text
        Me.KeyDescriptor64.Name = ""
        Me.KeyDescriptor64.Text = ";"
        Me.KeyDescriptor64.TextAlignment = Renvaren.Controls.Keyboard.Alignment.MiddleCenter
        '
        'KeyDescriptor65
        '
        Me.KeyDescriptor65.BackColor = System.Drawing.Color.Black
        Me.KeyDescriptor65.Bounds = New System.Drawing.Rectangle(28, 81, 26, 25)
        Me.KeyDescriptor65.Enabled = True
        Me.KeyDescriptor65.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
        Me.KeyDescriptor65.ForeColor = System.Drawing.Color.White
        Me.KeyDescriptor65.KeyText = ":"
        Me.KeyDescriptor65.KeyValueSource = Renvaren.Controls.Keyboard.KeyDescriptor.KeyDataSource.Text
        Me.KeyDescriptor65.Name = Nothing
        Me.KeyDescriptor65.Text = ":"
        Me.KeyDescriptor65.TextAlignment = Renvaren.Controls.Keyboard.Alignment.MiddleCenter
        '
        'KeyDescriptor66
        '
        Me.KeyDescriptor66.BackColor = System.Drawing.Color.Black
        Me.KeyDescriptor66.Bounds = New System.Drawing.Rectangle(82, 27, 26, 25)
        Me.KeyDescriptor66.Enabled = True
        Me.KeyDescriptor66.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
        Me.KeyDescriptor66.ForeColor = System.Drawing.Color.White
        Me.KeyDescriptor66.KeyText = "<"
        Me.KeyDescriptor66.KeyValueSource = Renvaren.Controls.Keyboard.KeyDescriptor.KeyDataSource.Text
        Me.KeyDescriptor66.Name = Nothing
        Me.KeyDescriptor66.Text = "<"
        Me.KeyDescriptor66.TextAlignment = Renvaren.Controls.Keyboard.Alignment.MiddleCenter
        '
        'KeyDescriptor67
        '
        Me.KeyDescriptor67.BackColor = System.Drawing.Color.Black
        Me.KeyDescriptor67.Bounds = New System.Drawing.Rectangle(109, 27, 26, 25)
        Me.KeyDescriptor67.Enabled = True
        Me.KeyDescriptor67.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
        Me.KeyDescriptor67.ForeColor = System.Drawing.Color.White
        Me.KeyDescriptor67.KeyText = ">"
        Me.KeyDescriptor67.KeyValueSource = Renvaren.Controls.Keyboard.KeyDescriptor.KeyDataSource.Text
        Me.KeyDescriptor67.Name = Nothing
        Me.KeyDescriptor67.Text = ">"
        Me.KeyDescriptor67.TextAlignment = Renvaren.Controls.Keyboard.Alignment.MiddleCenter
        '
        'KeyDescriptor68
        '
        Me.KeyDescriptor68.BackColor = System.Drawing.Color.Black
        Me.KeyDescriptor68.Bounds = New System.Drawing.Rectangle(109, 54, 26, 25)
        Me.KeyDescriptor68.Enabled = True
        Me.KeyDescriptor68.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
        Me.KeyDescriptor68.ForeColor = System.Drawing.Color.White
        Me.KeyDescriptor68.KeyText = "="
        Me.KeyDescriptor68.KeyValueSource = Renvaren.Controls.Keyboard.KeyDescriptor.KeyDataSource.Text
        Me.KeyDescriptor68.Name = Nothing
        Me.KeyDescriptor68.Text = "="
        Me.KeyDescriptor68.TextAlignment = Renvaren.Controls.Keyboard.Alignment.MiddleCenter
        '
        'KeyDescriptor69
        '
        Me.KeyDescriptor69.BackColor = System.Drawing.Color.Black
        Me.KeyDescriptor69.Bounds = New System.Drawing.Rectangle(93, 1, 42, 25)
        Me.KeyDescriptor69.Enabled = True
        Me.KeyDescriptor69.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.KeyDescriptor69.ForeColor = System.Drawing.Color.White
        Me.KeyDescriptor69.KeyText = ""
        Me.KeyDescriptor69.KeyValueSource = Renvaren.Controls.Keyboard.KeyDescriptor.KeyDataSource.KeysValue
        Me.KeyDescriptor69.Name = ""
        Me.KeyDescriptor69.Text = "←"
        Me.KeyDescriptor69.TextAlignment = Renvaren.Controls.Keyboard.Alignment.MiddleCenter
        '
        'KeyDescriptor70
        '
        Me.KeyDescriptor70.BackColor = System.Drawing.Color.Black
        Me.KeyDescriptor70.Bounds = New System.Drawing.Rectangle(1, 189, 89, 25)
        Me.KeyDescriptor70.Enabled = True
        Me.KeyDescriptor70.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.KeyDescriptor70.ForeColor = System.Drawing.Color.White
        Me.KeyDescriptor70.Keys = System.Windows.Forms.Keys.F6
        Me.KeyDescriptor70.KeyText = "F6"
        Me.KeyDescriptor70.KeyValueSource = Renvaren.Controls.Keyboard.KeyDescriptor.KeyDataSource.KeysValue
        Me.KeyDescriptor70.Name = Nothing
        Me.KeyDescriptor70.Text = "Telemetrie (F6)"
        Me.KeyDescriptor70.TextAlignment = Renvaren.Controls.Keyboard.Alignment.MiddleCenter
        '
        'KeyDescriptor71
        '
        Me.KeyDescriptor71.BackColor = System.Drawing.Color.Black
        Me.KeyDescriptor71.Bounds = New System.Drawing.Rectangle(93, 162, 42, 52)
        Me.KeyDescriptor71.Enabled = True
        Me.KeyDescriptor71.Font = New System.Drawing.Font("Symbol", 18.0!, System.Drawing.FontStyle.Bold)
        Me.KeyDescriptor71.ForeColor = System.Drawing.Color.White
        Me.KeyDescriptor71.KeyText = ""
        Me.KeyDescriptor71.KeyValueSource = Renvaren.Controls.Keyboard.KeyDescriptor.KeyDataSource.Text
        Me.KeyDescriptor71.Name = Nothing
        Me.KeyDescriptor71.Text = "¿"
        Me.KeyDescriptor71.TextAlignment = Renvaren.Controls.Keyboard.Alignment.MiddleCenter
        '
        'KeyDescriptor72
        '
        Me.KeyDescriptor72.Bounds = New System.Drawing.Rectangle(1, 216, 42, 25)
        Me.KeyDescriptor72.Enabled = True
        Me.KeyDescriptor72.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.KeyDescriptor72.KeyText = ""
        Me.KeyDescriptor72.KeyValueSource = Renvaren.Controls.Keyboard.KeyDescriptor.KeyDataSource.Text
        Me.KeyDescriptor72.Name = Nothing
        Me.KeyDescriptor72.Text = "ABC"
        Me.KeyDescriptor72.TextAlignment = Renvaren.Controls.Keyboard.Alignment.MiddleCenter
        '
        'KeyDescriptor73
        '
        Me.KeyDescriptor73.Bounds = New System.Drawing.Rectangle(48, 216, 42, 25)
        Me.KeyDescriptor73.Enabled = True
        Me.KeyDescriptor73.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.KeyDescriptor73.KeyText = ""
        Me.KeyDescriptor73.KeyValueSource = Renvaren.Controls.Keyboard.KeyDescriptor.KeyDataSource.Text
        Me.KeyDescriptor73.Name = ""
        Me.KeyDescriptor73.Text = "123"
        Me.KeyDescriptor73.TextAlignment = Renvaren.Controls.Keyboard.Alignment.MiddleCenter
        '
        'KeyDescriptor74
        '
        Me.KeyDescriptor74.Bounds = New System.Drawing.Rectangle(93, 216, 42, 25)
        Me.KeyDescriptor74.Enabled = False
        Me.KeyDescriptor74.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.KeyDescriptor74.KeyText = ""
        Me.KeyDescriptor74.KeyValueSource = Renvaren.Controls.Keyboard.KeyDescriptor.KeyDataSource.Text
        Me.KeyDescriptor74.Name = Nothing
        Me.KeyDescriptor74.Text = "spez."
        Me.KeyDescriptor74.TextAlignment = Renvaren.Controls.Keyboard.Alignment.MiddleCenter
        '
        'KeyDescriptor75
        '
        Me.KeyDescriptor75.BackColor = System.Drawing.Color.Black
        Me.KeyDescriptor75.Bounds = New System.Drawing.Rectangle(1, 162, 89, 25)
        Me.KeyDescriptor75.Enabled = True
        Me.KeyDescriptor75.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.KeyDescriptor75.ForeColor = System.Drawing.Color.White
        Me.KeyDescriptor75.Keys = System.Windows.Forms.Keys.F1
        Me.KeyDescriptor75.KeyText = "F1"
        Me.KeyDescriptor75.KeyValueSource = Renvaren.Controls.Keyboard.KeyDescriptor.KeyDataSource.KeysValue
        Me.KeyDescriptor75.Name = Nothing
        Me.KeyDescriptor75.Text = "Hilfe (F1)"
        Me.KeyDescriptor75.TextAlignment = Renvaren.Controls.Keyboard.Alignment.MiddleCenter
        '
        'KeyDescriptor76
        '
        Me.KeyDescriptor76.BackColor = System.Drawing.Color.Black
        Me.KeyDescriptor76.Bounds = New System.Drawing.Rectangle(1, 1, 88, 25)
        Me.KeyDescriptor76.Enabled = True
        Me.KeyDescriptor76.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
        Me.KeyDescriptor76.ForeColor = System.Drawing.Color.White
        Me.KeyDescriptor76.KeyText = "Escape"
        Me.KeyDescriptor76.KeyValueSource = Renvaren.Controls.Keyboard.KeyDescriptor.KeyDataSource.KeysValue
        Me.KeyDescriptor76.Name = Nothing
        Me.KeyDescriptor76.Text = "Escape"
        Me.KeyDescriptor76.TextAlignment = Renvaren.Controls.Keyboard.Alignment.MiddleCenter
        '
        'KeyDescriptor77
        '
        Me.KeyDescriptor77.BackColor = System.Drawing.Color.Black
        Me.KeyDescriptor77.Bounds = New System.Drawing.Rectangle(55, 108, 26, 25)
        Me.KeyDescriptor77.Enabled = True
        Me.KeyDescriptor77.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.KeyDescriptor77.ForeColor = System.Drawing.Color.White
        Me.KeyDescriptor77.Keys = System.Windows.Forms.Keys.Up
        Me.KeyDescriptor77.KeyText = "Up"
        Me.KeyDescriptor77.KeyValueSource = Renvaren.Controls.Keyboard.KeyDescriptor.KeyDataSource.KeysValue
        Me.KeyDescriptor77.Name = Nothing
        Me.KeyDescriptor77.Text = "↑"
        Me.KeyDescriptor77.TextAlignment = Renvaren.Controls.Keyboard.Alignment.MiddleCenter
        '
        'KeyDescriptor78
        '
        Me.KeyDescriptor78.BackColor = System.Drawing.Color.Black
        Me.KeyDescriptor78.Bounds = New System.Drawing.Rectangle(28, 135, 26, 25)
        Me.KeyDescriptor78.Enabled = True
        Me.KeyDescriptor78.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.KeyDescriptor78.ForeColor = System.Drawing.Color.White
        Me.KeyDescriptor78.Keys = System.Windows.Forms.Keys.Left
        Me.KeyDescriptor78.KeyText = "Left"
        Me.KeyDescriptor78.KeyValueSource = Renvaren.Controls.Keyboard.KeyDescriptor.KeyDataSource.KeysValue
        Me.KeyDescriptor78.Name = Nothing
        Me.KeyDescriptor78.Text = "←"
        Me.KeyDescriptor78.TextAlignment = Renvaren.Controls.Keyboard.Alignment.MiddleCenter
        '
        'KeyDescriptor79
        '
        Me.KeyDescriptor79.BackColor = System.Drawing.Color.Black
        Me.KeyDescriptor79.Bounds = New System.Drawing.Rectangle(55, 135, 26, 25)
        Me.KeyDescriptor79.Enabled = True
        Me.KeyDescriptor79.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.KeyDescriptor79.ForeColor = System.Drawing.Color.White
        Me.KeyDescriptor79.Keys = System.Windows.Forms.Keys.Down
        Me.KeyDescriptor79.KeyText = "Down"
        Me.KeyDescriptor79.KeyValueSource = Renvaren.Controls.Keyboard.KeyDescriptor.KeyDataSource.KeysValue
        Me.KeyDescriptor79.Name = Nothing
        Me.KeyDescriptor79.Text = "↓"
        Me.KeyDescriptor79.TextAlignment = Renvaren.Controls.Keyboard.Alignment.MiddleCenter
        '
        'KeyDescriptor80
        '
        Me.KeyDescriptor80.BackColor = System.Drawing.Color.Black
        Me.KeyDescriptor80.Bounds = New System.Drawing.Rectangle(82, 135, 26, 25)
        Me.KeyDescriptor80.Enabled = True
        Me.KeyDescriptor80.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.KeyDescriptor80.ForeColor = System.Drawing.Color.White
        Me.KeyDescriptor80.Keys = System.Windows.Forms.Keys.Right
        Me.KeyDescriptor80.KeyText = "Right"
        Me.KeyDescriptor80.KeyValueSource = Renvaren.Controls.Keyboard.KeyDescriptor.KeyDataSource.KeysValue
        Me.KeyDescriptor80.Name = ""
        Me.KeyDescriptor80.Text = "→"
        Me.KeyDescriptor80.TextAlignment = Renvaren.Controls.Keyboard.Alignment.MiddleCenter
        '
        'KeyDescriptor81
        '
        Me.KeyDescriptor81.BackColor = System.Drawing.Color.Black
        Me.KeyDescriptor81.Bounds = New System.Drawing.Rectangle(55, 81, 26, 25)
        Me.KeyDescriptor81.Enabled = True
        Me.KeyDescriptor81.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
        Me.KeyDescriptor81.ForeColor = System.Drawing.Color.White
        Me.KeyDescriptor81.KeyText = "%"
        Me.KeyDescriptor81.KeyValueSource = Renvaren.Controls.Keyboard.KeyDescriptor.KeyDataSource.Text
        Me.KeyDescriptor81.Name = Nothing
        Me.KeyDescriptor81.Text = "%"
        Me.KeyDescriptor81.TextAlignment = Renvaren.Controls.Keyboard.Alignment.MiddleCenter
        '
        'KeyDescriptor82
        '
        Me.KeyDescriptor82.BackColor = System.Drawing.Color.Black
        Me.KeyDescriptor82.Bounds = New System.Drawing.Rectangle(82, 81, 26, 25)
        Me.KeyDescriptor82.Enabled = True
        Me.KeyDescriptor82.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
        Me.KeyDescriptor82.ForeColor = System.Drawing.Color.White
        Me.KeyDescriptor82.KeyText = "("
        Me.KeyDescriptor82.KeyValueSource = Renvaren.Controls.Keyboard.KeyDescriptor.KeyDataSource.Text
        Me.KeyDescriptor82.Name = Nothing
        Me.KeyDescriptor82.Text = "("
        Me.KeyDescriptor82.TextAlignment = Renvaren.Controls.Keyboard.Alignment.MiddleCenter
        '
        'KeyDescriptor83
        '
        Me.KeyDescriptor83.BackColor = System.Drawing.Color.Black
        Me.KeyDescriptor83.Bounds = New System.Drawing.Rectangle(109, 81, 26, 25)
        Me.KeyDescriptor83.Enabled = True
        Me.KeyDescriptor83.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
        Me.KeyDescriptor83.ForeColor = System.Drawing.Color.White
        Me.KeyDescriptor83.KeyText = ")"
        Me.KeyDescriptor83.KeyValueSource = Renvaren.Controls.Keyboard.KeyDescriptor.KeyDataSource.Text
        Me.KeyDescriptor83.Name = ""
        Me.KeyDescriptor83.Text = ")"
        Me.KeyDescriptor83.TextAlignment = Renvaren.Controls.Keyboard.Alignment.MiddleCenter
        '
        'KeyDescriptor84
        '
        Me.KeyDescriptor84.BackColor = System.Drawing.Color.Black
        Me.KeyDescriptor84.Bounds = New System.Drawing.Rectangle(28, 108, 26, 25)
        Me.KeyDescriptor84.Enabled = True
        Me.KeyDescriptor84.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyDescriptor84.ForeColor = System.Drawing.Color.White
        Me.KeyDescriptor84.Keys = System.Windows.Forms.Keys.Home
        Me.KeyDescriptor84.KeyText = "Home"
        Me.KeyDescriptor84.KeyValueSource = Renvaren.Controls.Keyboard.KeyDescriptor.KeyDataSource.KeysValue
        Me.KeyDescriptor84.Name = ""
        Me.KeyDescriptor84.Text = "Pos1"
        Me.KeyDescriptor84.TextAlignment = Renvaren.Controls.Keyboard.Alignment.MiddleCenter
        '
        'KeyDescriptor85
        '
        Me.KeyDescriptor85.BackColor = System.Drawing.Color.Black
        Me.KeyDescriptor85.Bounds = New System.Drawing.Rectangle(82, 108, 26, 25)
        Me.KeyDescriptor85.Enabled = True
        Me.KeyDescriptor85.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyDescriptor85.ForeColor = System.Drawing.Color.White
        Me.KeyDescriptor85.Keys = System.Windows.Forms.Keys.End
        Me.KeyDescriptor85.KeyText = "End"
        Me.KeyDescriptor85.KeyValueSource = Renvaren.Controls.Keyboard.KeyDescriptor.KeyDataSource.KeysValue
        Me.KeyDescriptor85.Name = ""
        Me.KeyDescriptor85.Text = "Ende"
        Me.KeyDescriptor85.TextAlignment = Renvaren.Controls.Keyboard.Alignment.MiddleCenter
        '
        'KeyDescriptor86
        '
        Me.KeyDescriptor86.BackColor = System.Drawing.Color.Black
        Me.KeyDescriptor86.Bounds = New System.Drawing.Rectangle(1, 135, 26, 25)
        Me.KeyDescriptor86.Enabled = True
        Me.KeyDescriptor86.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyDescriptor86.ForeColor = System.Drawing.Color.White
        Me.KeyDescriptor86.KeyText = "#"
        Me.KeyDescriptor86.KeyValueSource = Renvaren.Controls.Keyboard.KeyDescriptor.KeyDataSource.Text
        Me.KeyDescriptor86.Name = ""
        Me.KeyDescriptor86.Text = "#"
        Me.KeyDescriptor86.TextAlignment = Renvaren.Controls.Keyboard.Alignment.MiddleCenter
        '
        'KeyDescriptor87
        '
        Me.KeyDescriptor87.BackColor = System.Drawing.Color.Black
        Me.KeyDescriptor87.Bounds = New System.Drawing.Rectangle(109, 135, 26, 25)
        Me.KeyDescriptor87.Enabled = True
        Me.KeyDescriptor87.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyDescriptor87.ForeColor = System.Drawing.Color.White
        Me.KeyDescriptor87.KeyText = "*"
        Me.KeyDescriptor87.KeyValueSource = Renvaren.Controls.Keyboard.KeyDescriptor.KeyDataSource.Text
        Me.KeyDescriptor87.Name = ""
        Me.KeyDescriptor87.Text = "*"
        Me.KeyDescriptor87.TextAlignment = Renvaren.Controls.Keyboard.Alignment.MiddleCenter
        '
        'KeyDescriptor88
        '
        Me.KeyDescriptor88.BackColor = System.Drawing.Color.Black
        Me.KeyDescriptor88.Bounds = New System.Drawing.Rectangle(109, 108, 26, 25)
        Me.KeyDescriptor88.Enabled = True
        Me.KeyDescriptor88.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyDescriptor88.ForeColor = System.Drawing.Color.White
        Me.KeyDescriptor88.Keys = CType(((((System.Windows.Forms.Keys.RButton Or System.Windows.Forms.Keys.MButton) _
                        Or System.Windows.Forms.Keys.ShiftKey) _
                        Or System.Windows.Forms.Keys.Space) _
                        Or System.Windows.Forms.Keys.Shift), System.Windows.Forms.Keys)
        Me.KeyDescriptor88.KeyText = "&"
        Me.KeyDescriptor88.KeyValueSource = Renvaren.Controls.Keyboard.KeyDescriptor.KeyDataSource.Text
        Me.KeyDescriptor88.Name = ""
        Me.KeyDescriptor88.Text = "&"
        Me.KeyDescriptor88.TextAlignment = Renvaren.Controls.Keyboard.Alignment.MiddleCenter
        '
        'KeyDescriptor89
        '
        Me.KeyDescriptor89.BackColor = System.Drawing.Color.Black
        Me.KeyDescriptor89.Bounds = New System.Drawing.Rectangle(1, 108, 26, 25)
        Me.KeyDescriptor89.Enabled = True
        Me.KeyDescriptor89.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyDescriptor89.ForeColor = System.Drawing.Color.White
        Me.KeyDescriptor89.KeyText = "_"
        Me.KeyDescriptor89.KeyValueSource = Renvaren.Controls.Keyboard.KeyDescriptor.KeyDataSource.Text
        Me.KeyDescriptor89.Name = ""
        Me.KeyDescriptor89.Text = "_"
        Me.KeyDescriptor89.TextAlignment = Renvaren.Controls.Keyboard.Alignment.MiddleCenter
        '
        'OfficeFormAdorner1
        '
        Me.OfficeFormAdorner1.DocumentName = "NorbeTia"
        Me.OfficeFormAdorner1.EnableGlassEffect = False
        Me.OfficeFormAdorner1.Form = Me
        Me.OfficeFormAdorner1.OfficeColorScheme = Janus.Windows.Ribbon.OfficeColorScheme.Black
        Me.OfficeFormAdorner1.VisualStyle = Janus.Windows.Ribbon.VisualStyle.Office2007
        '
        'CustomKeyboard1
        '
        Me.CustomKeyboard1.ActiveLayoutIndex = 0
        Me.CustomKeyboard1.AutoCorrectForVgaDevice = False
        Me.CustomKeyboard1.BackColor = System.Drawing.Color.DarkGray
        Me.CustomKeyboard1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CustomKeyboard1.DebugMode = False
        Me.CustomKeyboard1.Dock = System.Windows.Forms.DockStyle.Right
        Layout3.Height = 561
        Layout3.KeyDescriptors.Add(Me.KeyDescriptor1)
        Layout3.KeyDescriptors.Add(Me.KeyDescriptor2)
        Layout3.KeyDescriptors.Add(Me.KeyDescriptor3)
        Layout3.KeyDescriptors.Add(Me.KeyDescriptor4)
        Layout3.KeyDescriptors.Add(Me.KeyDescriptor5)
        Layout3.KeyDescriptors.Add(Me.KeyDescriptor6)
        Layout3.KeyDescriptors.Add(Me.KeyDescriptor7)
        Layout3.KeyDescriptors.Add(Me.KeyDescriptor8)
        Layout3.KeyDescriptors.Add(Me.KeyDescriptor9)
        Layout3.KeyDescriptors.Add(Me.KeyDescriptor10)
        Layout3.KeyDescriptors.Add(Me.KeyDescriptor11)
        Layout3.KeyDescriptors.Add(Me.KeyDescriptor12)
        Layout3.KeyDescriptors.Add(Me.KeyDescriptor13)
        Layout3.KeyDescriptors.Add(Me.KeyDescriptor14)
        Layout3.KeyDescriptors.Add(Me.KeyDescriptor15)
        Layout3.KeyDescriptors.Add(Me.KeyDescriptor16)
        Layout3.KeyDescriptors.Add(Me.KeyDescriptor17)
        Layout3.KeyDescriptors.Add(Me.KeyDescriptor18)
        Layout3.KeyDescriptors.Add(Me.KeyDescriptor19)
        Layout3.KeyDescriptors.Add(Me.KeyDescriptor20)
        Layout3.KeyDescriptors.Add(Me.KeyDescriptor21)
        Layout3.KeyDescriptors.Add(Me.KeyDescriptor22)
        Layout3.KeyDescriptors.Add(Me.KeyDescriptor23)
        Layout3.KeyDescriptors.Add(Me.KeyDescriptor24)
        Layout3.KeyDescriptors.Add(Me.KeyDescriptor25)
        Layout3.KeyDescriptors.Add(Me.KeyDescriptor26)
        Layout3.KeyDescriptors.Add(Me.KeyDescriptor27)
        Layout3.KeyDescriptors.Add(Me.KeyDescriptor28)
        Layout3.KeyDescriptors.Add(Me.KeyDescriptor29)
        Layout3.KeyDescriptors.Add(Me.KeyDescriptor30)
        Layout3.KeyDescriptors.Add(Me.KeyDescriptor31)
        Layout3.KeyDescriptors.Add(Me.KeyDescriptor32)
        Layout3.KeyDescriptors.Add(Me.KeyDescriptor33)
        Layout3.KeyDescriptors.Add(Me.KeyDescriptor34)
        Layout3.KeyDescriptors.Add(Me.KeyDescriptor35)
        Layout3.Name = "Layout1"
        Layout3.Skin = Nothing
        Layout3.SkinDisabled = Nothing
        Layout3.SkinSelected = Nothing
        Layout3.UseSkin = Renvaren.Controls.Keyboard.SkinType.Default
        Layout3.Width = 136
        Layout1.Height = 322
        Layout1.KeyDescriptors.Add(Me.KeyDescriptor36)
        Layout1.KeyDescriptors.Add(Me.KeyDescriptor37)
        Layout1.KeyDescriptors.Add(Me.KeyDescriptor38)
        Layout1.KeyDescriptors.Add(Me.KeyDescriptor39)
        Layout1.KeyDescriptors.Add(Me.KeyDescriptor40)
        Layout1.KeyDescriptors.Add(Me.KeyDescriptor41)
        Layout1.KeyDescriptors.Add(Me.KeyDescriptor42)
        Layout1.KeyDescriptors.Add(Me.KeyDescriptor43)
        Layout1.KeyDescriptors.Add(Me.KeyDescriptor44)
        Layout1.KeyDescriptors.Add(Me.KeyDescriptor45)
        Layout1.KeyDescriptors.Add(Me.KeyDescriptor46)
        Layout1.KeyDescriptors.Add(Me.KeyDescriptor47)
        Layout1.KeyDescriptors.Add(Me.KeyDescriptor48)
        Layout1.KeyDescriptors.Add(Me.KeyDescriptor49)
        Layout1.KeyDescriptors.Add(Me.KeyDescriptor50)
        Layout1.KeyDescriptors.Add(Me.KeyDescriptor51)
        Layout1.KeyDescriptors.Add(Me.KeyDescriptor52)
        Layout1.KeyDescriptors.Add(Me.KeyDescriptor53)
        Layout1.KeyDescriptors.Add(Me.KeyDescriptor54)
        Layout1.KeyDescriptors.Add(Me.KeyDescriptor55)
        Layout1.KeyDescriptors.Add(Me.KeyDescriptor56)
        Layout1.Name = "Layout2"
        Layout1.Skin = Nothing
        Layout1.SkinDisabled = Nothing
        Layout1.SkinSelected = Nothing
        Layout1.UseSkin = Renvaren.Controls.Keyboard.SkinType.Default
        Layout1.Width = 136
        Layout2.Height = 322
        Layout2.KeyDescriptors.Add(Me.KeyDescriptor57)
        Layout2.KeyDescriptors.Add(Me.KeyDescriptor58)
        Layout2.KeyDescriptors.Add(Me.KeyDescriptor59)
        Layout2.KeyDescriptors.Add(Me.KeyDescriptor60)
        Layout2.KeyDescriptors.Add(Me.KeyDescriptor61)
        Layout2.KeyDescriptors.Add(Me.KeyDescriptor62)
        Layout2.KeyDescriptors.Add(Me.KeyDescriptor63)
        Layout2.KeyDescriptors.Add(Me.KeyDescriptor64)
        Layout2.KeyDescriptors.Add(Me.KeyDescriptor65)
        Layout2.KeyDescriptors.Add(Me.KeyDescriptor66)
        Layout2.KeyDescriptors.Add(Me.KeyDescriptor67)
        Layout2.KeyDescriptors.Add(Me.KeyDescriptor68)
        Layout2.KeyDescriptors.Add(Me.KeyDescriptor69)
        Layout2.KeyDescriptors.Add(Me.KeyDescriptor70)
        Layout2.KeyDescriptors.Add(Me.KeyDescriptor71)
        Layout2.KeyDescriptors.Add(Me.KeyDescriptor72)
        Layout2.KeyDescriptors.Add(Me.KeyDescriptor73)
        Layout2.KeyDescriptors.Add(Me.KeyDescriptor74)
        Layout2.KeyDescriptors.Add(Me.KeyDescriptor75)
        Layout2.KeyDescriptors.Add(Me.KeyDescriptor76)
        Layout2.KeyDescriptors.Add(Me.KeyDescriptor77)
        Layout2.KeyDescriptors.Add(Me.KeyDescriptor78)
        Layout2.KeyDescriptors.Add(Me.KeyDescriptor79)
        Layout2.KeyDescriptors.Add(Me.KeyDescriptor80)
        Layout2.KeyDescriptors.Add(Me.KeyDescriptor81)
        Layout2.KeyDescriptors.Add(Me.KeyDescriptor82)
        Layout2.KeyDescriptors.Add(Me.KeyDescriptor83)
        Layout2.KeyDescriptors.Add(Me.KeyDescriptor84)
        Layout2.KeyDescriptors.Add(Me.KeyDescriptor85)
        Layout2.KeyDescriptors.Add(Me.KeyDescriptor86)
        Layout2.KeyDescriptors.Add(Me.KeyDescriptor87)
        Layout2.KeyDescriptors.Add(Me.KeyDescriptor88)
        Layout2.KeyDescriptors.Add(Me.KeyDescriptor89)
        Layout2.Name = "Layout3"
        Layout2.Skin = Nothing
        Layout2.SkinDisabled = Nothing
        Layout2.SkinSelected = Nothing
        Layout2.UseSkin = Renvaren.Controls.Keyboard.SkinType.Default
        Layout2.Width = 136
        Me.CustomKeyboard1.KeyboardLayouts.Add(Layout3)
        Me.CustomKeyboard1.KeyboardLayouts.Add(Layout1)
        Me.CustomKeyboard1.KeyboardLayouts.Add(Layout2)
        Me.CustomKeyboard1.Location = New System.Drawing.Point(631, 0)
        Me.CustomKeyboard1.Name = "CustomKeyboard1"
        Me.CustomKeyboard1.Size = New System.Drawing.Size(136, 581)
        Me.CustomKeyboard1.StretchImage = True
        Me.CustomKeyboard1.TabIndex = 10
        Me.CustomKeyboard1.TabStop = False
        '
        'tmrBroadcast
        '
        Me.tmrBroadcast.Interval = 6000
        '
        'RibbonStatusBar1
        '
        Me.RibbonStatusBar1.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RibbonStatusBar1.LeftPanelCommands.AddRange(New Janus.Windows.Ribbon.CommandBase() {Me.lbVersion})
        Me.RibbonStatusBar1.Location = New System.Drawing.Point(0, 581)
        Me.RibbonStatusBar1.Name = "RibbonStatusBar1"
        Me.RibbonStatusBar1.OfficeColorScheme = Janus.Windows.Ribbon.OfficeColorScheme.Black
        Me.RibbonStatusBar1.RightPanelCommands.AddRange(New Janus.Windows.Ribbon.CommandBase() {Me.LabelCommand1})
        Me.RibbonStatusBar1.ShowSizeGrip = False
        Me.RibbonStatusBar1.ShowToolTips = False
        Me.RibbonStatusBar1.Size = New System.Drawing.Size(767, 24)
        Me.RibbonStatusBar1.SuperTipComponent.AutoPopDelay = 2000
        Me.RibbonStatusBar1.SuperTipComponent.ImageList = Nothing
        Me.RibbonStatusBar1.TabIndex = 12
        Me.RibbonStatusBar1.Text = "RibbonStatusBar1"
        Me.RibbonStatusBar1.VisualStyle = Janus.Windows.Ribbon.VisualStyle.Office2007
        '
        'lbVersion
        '
        Me.lbVersion.AllowAddToQuickAccessBar = False
        Me.lbVersion.Key = "LabelCommand1"
        Me.lbVersion.Name = "lbVersion"
        Me.lbVersion.Text = "Version x.x.x.x"
        '
        'LabelCommand1
        '
        Me.LabelCommand1.AllowAddToQuickAccessBar = False
        Me.LabelCommand1.Image = CType(resources.GetObject("LabelCommand1.Image"), System.Drawing.Image)
        Me.LabelCommand1.Key = "LabelCommand1"
        Me.LabelCommand1.Name = "LabelCommand1"
        Me.LabelCommand1.Text = "Beispielfirma AG"
        '
        'MDIParentform
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(767, 605)
        Me.Controls.Add(Me.CustomKeyboard1)
        Me.Controls.Add(Me.RibbonStatusBar1)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.MaximizeBox = False
        Me.Name = "MDIParentform"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "NorbeTia"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.OfficeFormAdorner1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents OfficeFormAdorner1 As Janus.Windows.Ribbon.OfficeFormAdorner
    Friend WithEvents CustomKeyboard1 As MideVo_Controls.CustomKeyboard
    Friend WithEvents KeyDescriptor1 As Renvaren.Controls.Keyboard.KeyDescriptor
    Friend WithEvents KeyDescriptor2 As Renvaren.Controls.Keyboard.KeyDescriptor
    Friend WithEvents KeyDescriptor3 As Renvaren.Controls.Keyboard.KeyDescriptor
    Friend WithEvents KeyDescriptor4 As Renvaren.Controls.Keyboard.KeyDescriptor
    Friend WithEvents KeyDescriptor5 As Renvaren.Controls.Keyboard.KeyDescriptor
    Friend WithEvents KeyDescriptor6 As Renvaren.Controls.Keyboard.KeyDescriptor
    Friend WithEvents KeyDescriptor7 As Renvaren.Controls.Keyboard.KeyDescriptor
    Friend WithEvents KeyDescriptor8 As Renvaren.Controls.Keyboard.KeyDescriptor
    Friend WithEvents KeyDescriptor9 As Renvaren.Controls.Keyboard.KeyDescriptor
    Friend WithEvents KeyDescriptor10 As Renvaren.Controls.Keyboard.KeyDescriptor
    Friend WithEvents KeyDescriptor11 As Renvaren.Controls.Keyboard.KeyDescriptor
    Friend WithEvents KeyDescriptor12 As Renvaren.Controls.Keyboard.KeyDescriptor
    Friend WithEvents KeyDescriptor13 As Renvaren.Controls.Keyboard.KeyDescriptor
    Friend WithEvents KeyDescriptor14 As Renvaren.Controls.Keyboard.KeyDescriptor
    Friend WithEvents KeyDescriptor15 As Renvaren.Controls.Keyboard.KeyDescriptor
    Friend WithEvents KeyDescriptor16 As Renvaren.Controls.Keyboard.KeyDescriptor
    Friend WithEvents KeyDescriptor17 As Renvaren.Controls.Keyboard.KeyDescriptor
    Friend WithEvents KeyDescriptor18 As Renvaren.Controls.Keyboard.KeyDescriptor
    Friend WithEvents KeyDescriptor19 As Renvaren.Controls.Keyboard.KeyDescriptor
    Friend WithEvents KeyDescriptor20 As Renvaren.Controls.Keyboard.KeyDescriptor
    Friend WithEvents KeyDescriptor21 As Renvaren.Controls.Keyboard.KeyDescriptor
    Friend WithEvents KeyDescriptor22 As Renvaren.Controls.Keyboard.KeyDescriptor
    Friend WithEvents KeyDescriptor23 As Renvaren.Controls.Keyboard.KeyDescriptor
    Friend WithEvents KeyDescriptor24 As Renvaren.Controls.Keyboard.KeyDescriptor
    Friend WithEvents KeyDescriptor25 As Renvaren.Controls.Keyboard.KeyDescriptor
    Friend WithEvents KeyDescriptor26 As Renvaren.Controls.Keyboard.KeyDescriptor
    Friend WithEvents KeyDescriptor27 As Renvaren.Controls.Keyboard.KeyDescriptor
    Friend WithEvents KeyDescriptor28 As Renvaren.Controls.Keyboard.KeyDescriptor
    Friend WithEvents KeyDescriptor29 As Renvaren.Controls.Keyboard.KeyDescriptor
    Friend WithEvents KeyDescriptor30 As Renvaren.Controls.Keyboard.KeyDescriptor
    Friend WithEvents KeyDescriptor31 As Renvaren.Controls.Keyboard.KeyDescriptor
    Friend WithEvents KeyDescriptor32 As Renvaren.Controls.Keyboard.KeyDescriptor
    Friend WithEvents KeyDescriptor33 As Renvaren.Controls.Keyboard.KeyDescriptor
    Friend WithEvents KeyDescriptor34 As Renvaren.Controls.Keyboard.KeyDescriptor
    Friend WithEvents KeyDescriptor35 As Renvaren.Controls.Keyboard.KeyDescriptor
    Friend WithEvents KeyDescriptor36 As Renvaren.Controls.Keyboard.KeyDescriptor
    Friend WithEvents KeyDescriptor37 As Renvaren.Controls.Keyboard.KeyDescriptor
    Friend WithEvents KeyDescriptor38 As Renvaren.Controls.Keyboard.KeyDescriptor
    Friend WithEvents KeyDescriptor39 As Renvaren.Controls.Keyboard.KeyDescriptor
    Friend WithEvents KeyDescriptor40 As Renvaren.Controls.Keyboard.KeyDescriptor
    Friend WithEvents KeyDescriptor41 As Renvaren.Controls.Keyboard.KeyDescriptor
    Friend WithEvents KeyDescriptor42 As Renvaren.Controls.Keyboard.KeyDescriptor
    Friend WithEvents KeyDescriptor43 As Renvaren.Controls.Keyboard.KeyDescriptor
    Friend WithEvents KeyDescriptor44 As Renvaren.Controls.Keyboard.KeyDescriptor
    Friend WithEvents KeyDescriptor45 As Renvaren.Controls.Keyboard.KeyDescriptor
    Friend WithEvents KeyDescriptor46 As Renvaren.Controls.Keyboard.KeyDescriptor
    Friend WithEvents KeyDescriptor47 As Renvaren.Controls.Keyboard.KeyDescriptor
    Friend WithEvents KeyDescriptor48 As Renvaren.Controls.Keyboard.KeyDescriptor
    Friend WithEvents KeyDescriptor49 As Renvaren.Controls.Keyboard.KeyDescriptor
    Friend WithEvents KeyDescriptor50 As Renvaren.Controls.Keyboard.KeyDescriptor
    Friend WithEvents KeyDescriptor51 As Renvaren.Controls.Keyboard.KeyDescriptor
    Friend WithEvents KeyDescriptor52 As Renvaren.Controls.Keyboard.KeyDescriptor
    Friend WithEvents KeyDescriptor53 As Renvaren.Controls.Keyboard.KeyDescriptor
    Friend WithEvents KeyDescriptor54 As Renvaren.Controls.Keyboard.KeyDescriptor
    Friend WithEvents KeyDescriptor55 As Renvaren.Controls.Keyboard.KeyDescriptor
    Friend WithEvents KeyDescriptor56 As Renvaren.Controls.Keyboard.KeyDescriptor
    Friend WithEvents KeyDescriptor57 As Renvaren.Controls.Keyboard.KeyDescriptor
    Friend WithEvents KeyDescriptor58 As Renvaren.Controls.Keyboard.KeyDescriptor
    Friend WithEvents KeyDescriptor59 As Renvaren.Controls.Keyboard.KeyDescriptor
    Friend WithEvents KeyDescriptor60 As Renvaren.Controls.Keyboard.KeyDescriptor
    Friend WithEvents KeyDescriptor61 As Renvaren.Controls.Keyboard.KeyDescriptor
    Friend WithEvents KeyDescriptor62 As Renvaren.Controls.Keyboard.KeyDescriptor
    Friend WithEvents KeyDescriptor63 As Renvaren.Controls.Keyboard.KeyDescriptor
    Friend WithEvents KeyDescriptor64 As Renvaren.Controls.Keyboard.KeyDescriptor
    Friend WithEvents KeyDescriptor65 As Renvaren.Controls.Keyboard.KeyDescriptor
    Friend WithEvents KeyDescriptor66 As Renvaren.Controls.Keyboard.KeyDescriptor
    Friend WithEvents KeyDescriptor67 As Renvaren.Controls.Keyboard.KeyDescriptor
    Friend WithEvents KeyDescriptor68 As Renvaren.Controls.Keyboard.KeyDescriptor
    Friend WithEvents KeyDescriptor69 As Renvaren.Controls.Keyboard.KeyDescriptor
    Friend WithEvents KeyDescriptor70 As Renvaren.Controls.Keyboard.KeyDescriptor
    Friend WithEvents KeyDescriptor71 As Renvaren.Controls.Keyboard.KeyDescriptor
    Friend WithEvents KeyDescriptor72 As Renvaren.Controls.Keyboard.KeyDescriptor
    Friend WithEvents KeyDescriptor73 As Renvaren.Controls.Keyboard.KeyDescriptor
    Friend WithEvents KeyDescriptor74 As Renvaren.Controls.Keyboard.KeyDescriptor
    Friend WithEvents KeyDescriptor75 As Renvaren.Controls.Keyboard.KeyDescriptor
    Friend WithEvents KeyDescriptor76 As Renvaren.Controls.Keyboard.KeyDescriptor
    Friend WithEvents KeyDescriptor77 As Renvaren.Controls.Keyboard.KeyDescriptor
    Friend WithEvents KeyDescriptor78 As Renvaren.Controls.Keyboard.KeyDescriptor
    Friend WithEvents KeyDescriptor79 As Renvaren.Controls.Keyboard.KeyDescriptor
    Friend WithEvents KeyDescriptor80 As Renvaren.Controls.Keyboard.KeyDescriptor
    Friend WithEvents KeyDescriptor81 As Renvaren.Controls.Keyboard.KeyDescriptor
    Friend WithEvents KeyDescriptor82 As Renvaren.Controls.Keyboard.KeyDescriptor
    Friend WithEvents KeyDescriptor83 As Renvaren.Controls.Keyboard.KeyDescriptor
    Friend WithEvents tmrBroadcast As System.Windows.Forms.Timer
    Friend WithEvents KeyDescriptor84 As Renvaren.Controls.Keyboard.KeyDescriptor
    Friend WithEvents KeyDescriptor85 As Renvaren.Controls.Keyboard.KeyDescriptor
    Friend WithEvents KeyDescriptor86 As Renvaren.Controls.Keyboard.KeyDescriptor
    Friend WithEvents KeyDescriptor87 As Renvaren.Controls.Keyboard.KeyDescriptor
    Friend WithEvents RibbonStatusBar1 As Janus.Windows.Ribbon.RibbonStatusBar
    Friend WithEvents lbVersion As Janus.Windows.Ribbon.LabelCommand
    Friend WithEvents LabelCommand1 As Janus.Windows.Ribbon.LabelCommand
    Friend WithEvents KeyDescriptor88 As Renvaren.Controls.Keyboard.KeyDescriptor
    Friend WithEvents KeyDescriptor89 As Renvaren.Controls.Keyboard.KeyDescriptor
End Class
