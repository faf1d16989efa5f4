Imports System.Threading
Imports System.Windows.Forms
Imports GEO_mobile

Namespace GEOmobile
    <Collection("GEO mobile")>
    Public Class WarteanzeigeTests
        ''' <summary>The wait overlay with its running bar (as the file dialog shows it while it
        ''' lists the folders) is redrawn only on its window thread, while that thread works on.</summary>
        <Fact>
        Public Sub Laufbalken_wird_nur_auf_dem_Fensterthread_gezeichnet()
            Dim Fremde As Integer
            Geo.UI(Sub()
                       Using f As New ctrlBitteWarten
                           Dim Fensterthread = Thread.CurrentThread
                           AddHandler f.Invalidated, Sub() If Thread.CurrentThread IsNot Fensterthread Then Interlocked.Increment(Fremde)
                           f.Starten(Globale_Objekte.myfrmMain, Nothing, "Bitte warten", "lese Verzeichnisse", True, False)
                           Dim Uhr = Stopwatch.StartNew
                           Do While Uhr.ElapsedMilliseconds < 1000
                               Application.DoEvents()
                               Thread.Sleep(20)
                           Loop
                           f.Stoppen()
                       End Using
                   End Sub)
            Assert.Equal(0, Fremde)
        End Sub
    End Class
End Namespace
