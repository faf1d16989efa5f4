' Example host: does the Windows Mobile Today screen's part for a Today-screen plug-in (006's item).
' It loads the plug-in assembly (first argument, else NorbeTia_TodayScreen.dll beside this program),
' puts every UserControl marked with TodayScreenItemAttribute on a form, and the item gets the tap as
' its own Click. Start: xvfb-run -a mono bin/TodayScreenHost.exe
Imports ChrisTec.WindowsMobile.TodayScreen

Module TodayScreenHost

    <STAThread>
    Sub Main(args As String())
        Dim Pfad As String = If(args.Length > 0, args(0), IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "NorbeTia_TodayScreen.dll"))
        Application.EnableVisualStyles()
        Dim Heute As New Form With {.Text = "Heute", .ClientSize = New Size(320, 240), .BackColor = Color.White}
        For Each Typ As Type In Reflection.Assembly.LoadFrom(Pfad).GetTypes()
            Dim Eintrag = CType(Attribute.GetCustomAttribute(Typ, GetType(TodayScreenItemAttribute)), TodayScreenItemAttribute)
            If Eintrag Is Nothing Then Continue For
            Dim Item = CType(Activator.CreateInstance(Typ), Control)
            Item.Dock = DockStyle.Top
            Heute.Controls.Add(Item)
            Heute.Text &= " - " & Eintrag.Name
        Next
        Application.Run(Heute)
    End Sub

End Module
