Imports SytaVan
Imports Utility

''' <summary>
''' The save-key builders of CLEHHCRAR (025), as the framework and the barcode archiving call them: each gives a new list, the main
''' record first with its table and key columns, then the related records.
''' </summary>
Public Class ChiaviSalvataggioTests

    ''' <summary>
    ''' Joins the key columns as name=value pairs with semicolons, in the order ListCampiValore
    ''' enumerates them, so each assertion checks both the column order and the values.
    ''' </summary>
    Private Shared Function Campi(info As ClsInfoSalvataggio) As String
        Return String.Join(";", info.ListCampiValore.Select(Function(kv) kv.Key & "=" & kv.Value))
    End Function

    <Fact>
    Public Sub ClientiFornitori_ChiavePrincipaleEPoiILeadsPositivi()
        ' The list passed in already holds one entry, yet the result counts three, so the builder
        ' replaces the list's contents rather than appending to it.
        Dim lista As New List(Of ClsInfoSalvataggio) From {New ClsInfoSalvataggio()}

        ' Of the leads 7, 0, -3 and 9, only the positive 7 and 9 get an entry, kept in the order
        ' given.
        Assert.True(CLEHHCRAR.ClientiFornitori_CreazioneChiaviSalvataggio("AZI", "0001", 1001, New List(Of Integer) From {7, 0, -3, 9}, lista))

        Assert.Equal(3, lista.Count)
        Assert.True(lista(0).bPrincipale)
        Assert.Equal("anagra", lista(0).TabellaGestionale)
        Assert.Equal("AziendaBusiness=AZI;codditt=0001;an_conto=1001", Campi(lista(0)))
        Assert.Equal({"leads", "leads"}, lista.Skip(1).Select(Function(i) i.TabellaGestionale).ToArray())
        Assert.Equal("AziendaBusiness=AZI;codditt=0001;le_codlead=7", Campi(lista(1)))
        Assert.Equal("AziendaBusiness=AZI;codditt=0001;le_codlead=9", Campi(lista(2)))
        ' The leads are related records, so none is the main record and each forces a search.
        Assert.True(lista.Skip(1).All(Function(i) Not i.bPrincipale AndAlso i.ForzaRicerca))
    End Sub

    <Fact>
    Public Sub LottiArticoli_SoloLePartiDate()
        ' The builder creates the list itself when given Nothing.
        Dim lista As List(Of ClsInfoSalvataggio) = Nothing

        ' The empty last argument adds no column, and the main record carries the Principale=S
        ' pair after the lot and item.
        Assert.True(CLEHHCRAR.LottiArticoli_CreazioneChiaviSalvataggio("AZI", "0001", "ART1", "L07", "", lista))

        Assert.Single(lista)
        Assert.Equal("analotti", lista(0).TabellaGestionale)
        Assert.Equal("AziendaBusiness=AZI;codditt=0001;alo_lotto=L07;alo_codart=ART1;Principale=S", Campi(lista(0)))
    End Sub

    <Fact>
    Public Sub PrimaNota_RegistrazioneClientiLeadsEDocumenti()
        Dim clienti As New DataTable
        clienti.Columns.Add("an_conto", GetType(Integer))
        clienti.Rows.Add(1001)
        Dim documenti As New DataTable
        For Each c As String In {"tm_tipork", "tm_anno", "tm_serie", "tm_numdoc"}
            documenti.Columns.Add(c)
        Next
        ' The series is a single space, which stays as is in the key column.
        documenti.Rows.Add("A", "2024", " ", "15")
        Dim lista As List(Of ClsInfoSalvataggio) = Nothing

        Assert.True(CLEHHCRAR.PrimaNota_CreazioneChiaviSalvataggio("AZI", "0001", 42, New Date(2024, 3, 5), True, False, clienti, New List(Of Integer) From {3}, documenti, lista))

        ' The order is fixed: the entry first, then the clients, the leads and the documents.
        Assert.Equal({"prinot", "anagra", "leads", "testmag"}, lista.Select(Function(i) i.TabellaGestionale).ToArray())
        ' The registration date goes into the key as dd/MM/yyyy, so 5 March 2024 becomes
        ' 05/03/2024.
        Assert.Equal("AziendaBusiness=AZI;codditt=0001;pn_datreg=05/03/2024;pn_numreg=42", Campi(lista(0)))
        Assert.True(lista(1).ForzaRicerca)
        ' Here the leads do not force a search, unlike those built for clients and suppliers.
        Assert.False(lista(2).ForzaRicerca)
        Assert.Equal("AziendaBusiness=AZI;codditt=0001;tm_tipork=A;tm_anno=2024;tm_serie= ;tm_numdoc=15", Campi(lista(3)))
    End Sub

    <Fact>
    Public Sub PrimaNota_CercaInfoRegistro_UnSoloRegistroOppureQuelloDegliAcquisti()
        Dim righe As New DataTable
        righe.Columns.Add("pn_nregiva")
        righe.Columns.Add("pn_tregiva")
        righe.Columns.Add("pn_alfpro")
        righe.Rows.Add("3", "a", "b")
        righe.Rows.Add("0", "V", "x")
        Dim numero As String = "", serie As String = "", errore As String = ""

        Assert.True(CLEHHCRAR.PrimaNota_CercaInfoRegistro(righe, numero, serie, errore))
        ' Register 3 is taken from the type-a row and its series b is upper-cased to B, while the
        ' row with register 0 leaves the result unchanged.
        Assert.Equal(("3", "B"), (numero, serie))

        righe.Rows.Add("5", "V", "C")
        Assert.True(CLEHHCRAR.PrimaNota_CercaInfoRegistro(righe, numero, serie, errore))
        ' Adding a second register (5, type V) still yields the type-a row's 3/B.
        Assert.Equal(("3", "B"), (numero, serie))

        ' Without a table there are no rows to read, so the search fails.
        Assert.False(CLEHHCRAR.PrimaNota_CercaInfoRegistro(Nothing, numero, serie, errore))
    End Sub

    <Fact>
    Public Sub ConsoleEmail_LaBozzaHaLaChiaveDelMessaggioInviato()
        Dim lista As List(Of ClsInfoSalvataggio) = Nothing

        Assert.True(CLEHHCRAR.ConsoleEmail_CreazioneChiaviSalvataggio("AZI", "0001", "<123" & CLEHHCRAR.SUFFISSO_EMAIL_INVIO_BOZZA & ">", lista))

        Assert.Equal("emails", lista(0).TabellaGestionale)
        ' The draft suffix in the message id becomes the definitive one, inside the same angle
        ' brackets.
        Assert.Equal("<123" & CLEHHCRAR.SUFFISSO_EMAIL_INVIO_DEFINITIVO & ">", lista(0).ListCampiValore("em_idmsgest"))
    End Sub

End Class
