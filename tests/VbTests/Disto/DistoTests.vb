Imports NorbeTia.Disto

Namespace DistoTests

    Public Class DistoTests

        <Fact>
        Public Sub Disto_ohne_Gerät()
            ' The driver GEO mobile loads for the configured Disto type. The SDK refuses the placeholder
            ' licence key and finds no device of that name here, so after its 10 s search the connection
            ' attempt fails, no reading arrives and the status ends as disconnected.
            Dim Disto As Disto_Basis = Disto_Basis.getDistotreiber(Disto_Basis.getDistoname(Disto_Basis.eDistotypen.Alrinor_United_SDK))
            Dim Stati As New List(Of Disto_Basis.eVerbindungsstatus)
            Dim Messwerte As New List(Of Double)
            Dim Messwert_Handler As Disto_Basis.Messwert_erhaltenEventHandler = Sub(Strecke As Double) Messwerte.Add(Strecke)
            AddHandler Disto.Verbindungsstatus_geändert, Sub(Status As Disto_Basis.eVerbindungsstatus) Stati.Add(Status)
            AddHandler Disto_Basis.Messwert_erhalten, Messwert_Handler
            Try
                Assert.False(Disto.InitialisiereVerbindung("DISTO X4 1234").Result)
                Assert.False(Disto.Verbunden())
                Assert.Contains(Disto_Basis.eVerbindungsstatus.Suche, Stati)
                Assert.Equal(Disto_Basis.eVerbindungsstatus.Getrennt, Stati.Last())
                Assert.Empty(Messwerte)
            Finally
                RemoveHandler Disto_Basis.Messwert_erhalten, Messwert_Handler
                Disto.SchließeVerbindung().Wait()
            End Try
        End Sub

    End Class

End Namespace
