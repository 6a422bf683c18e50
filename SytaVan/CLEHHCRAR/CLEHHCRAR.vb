Imports Utility

''' <summary>
''' Shared builders of the key lists used to save and file documents. Each builder replaces the
''' ByRef list with a new one. Where a main record is added, it goes in first with bPrincipale True.
''' Related records follow with bPrincipale False. Every entry carries AziendaBusiness and codditt
''' plus the key columns of its table. Every builder except PrimaNota_CercaInfoRegistro returns
''' True, so a failure shows up only as an exception.
''' </summary>
Public Class CLEHHCRAR
    ''' <summary>
    ''' Both suffixes are used only by ConsoleEmail_CreazioneChiaviSalvataggio. It rewrites the
    ''' draft suffix into the final one before the message-id becomes the key.
    ''' </summary>
    Public Const SUFFISSO_EMAIL_INVIO_BOZZA As String = "@draft.example"
    ''' <summary>
    ''' Both values are Public Const, so their text is copied into any other assembly that reads
    ''' them when that assembly is compiled. If either value changes, those assemblies keep the old
    ''' text until they are rebuilt, and keys built before and after the change stop matching.
    ''' </summary>
    Public Const SUFFISSO_EMAIL_INVIO_DEFINITIVO As String = "0@send.example"

#Region " Creazione delle chiavi per effettuare il salvataggio di informazioni aggiuntive "
    ''' <summary>
    ''' This overload never adds the Principale marker. It only forwards, so any change to the
    ''' artico key columns belongs in the five-argument version, and callers of both overloads pick
    ''' it up.
    ''' </summary>
    Public Shared Function Articoli_CreazioneChiaviSalvataggio(ByVal codAzienda As String, ByVal codditt As String, ByVal codArticolo As String, ByRef listaInformazioniSalvataggio As List(Of Utility.ClsInfoSalvataggio)) As Boolean
        ' Same as the five-argument overload with bSoloPrincipale False, so no Principale pair is
        ' added.
        Return Articoli_CreazioneChiaviSalvataggio(codAzienda, codditt, codArticolo, listaInformazioniSalvataggio, False)
    End Function

    ''' <summary>
    ''' Builds a list of exactly one principal artico entry. codArticolo is not checked, so an empty
    ''' code still gives an entry with ar_codart "". For example "ABC" with bSoloPrincipale True
    ''' gives four pairs: AziendaBusiness, codditt, ar_codart "ABC" and Principale "S". With False
    ''' it gives only the first three.
    ''' </summary>
    Public Shared Function Articoli_CreazioneChiaviSalvataggio(ByVal codAzienda As String, ByVal codditt As String, ByVal codArticolo As String, ByRef listaInformazioniSalvataggio As List(Of Utility.ClsInfoSalvataggio), ByVal bSoloPrincipale As Boolean) As Boolean
        ' infoSalvataggio is reused for every entry a builder creates. Each entry is a fresh
        ' object made with New, so pointing the variable at a new one never alters an entry
        ' already in the list.
        Dim infoSalvataggio As Utility.ClsInfoSalvataggio = Nothing
        ' The caller's variable now refers to this new list. The list it held before is not
        ' cleared and nothing is copied from it, so any other reference to the old list still sees
        ' its old entries.
        listaInformazioniSalvataggio = New List(Of Utility.ClsInfoSalvataggio)

        infoSalvataggio = New Utility.ClsInfoSalvataggio()
        infoSalvataggio.bPrincipale = True
        infoSalvataggio.TabellaGestionale = "artico"
        ' Every entry gets its own Dictionary. Dictionary.Add throws ArgumentException when a key
        ' is already present, so each field name can appear only once per entry. A second Add of
        ' the same name would end the method with that exception instead of a False result.
        infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
        infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        infoSalvataggio.ListCampiValore.Add("codditt", codditt)
        infoSalvataggio.ListCampiValore.Add("ar_codart", codArticolo)
        ' Principale is stored as one more field/value pair next to the real key columns, always
        ' with the literal "S".
        If bSoloPrincipale Then infoSalvataggio.ListCampiValore.Add("Principale", "S")
        ' The entry joins the list only after all its pairs are set. If an Add above throws, this
        ' entry never reaches the list.
        listaInformazioniSalvataggio.Add(infoSalvataggio)

        Return True
    End Function
    '----------------------------------------------------------------------- 
    Public Shared Function LottiArticoli_CreazioneChiaviSalvataggio(ByVal codAzienda As String, ByVal codditt As String, ByVal codArticolo As String, ByVal codLotto As String, ByVal codAlfNum As String, ByRef listaInformazioniSalvataggio As List(Of Utility.ClsInfoSalvataggio)) As Boolean
        ' Builds one analotti entry for a lot. Principale "S" is always present here, unlike in
        ' Articoli where it depends on a flag.
        Dim infoSalvataggio As Utility.ClsInfoSalvataggio = Nothing
        ' As in the artico builder, the incoming list is discarded. The result here is always a
        ' single analotti entry, whatever mix of lot, item and alphanumeric code is supplied.
        listaInformazioniSalvataggio = New List(Of Utility.ClsInfoSalvataggio)

        infoSalvataggio = New Utility.ClsInfoSalvataggio()
        infoSalvataggio.bPrincipale = True
        ' The entry is principal because the lot record itself is the subject of the save. No
        ' related entries are added, so the item behind the lot is not linked separately.
        infoSalvataggio.TabellaGestionale = "analotti"
        infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
        infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        infoSalvataggio.ListCampiValore.Add("codditt", codditt)
        ' A Nothing or empty lot, item or alphanumeric code is left out rather than stored as "".
        ' The key then narrows only on the parts supplied; with all three missing it holds only
        ' AziendaBusiness, codditt and Principale. A value made of spaces is not empty and is
        ' kept.
        If Not String.IsNullOrEmpty(codLotto) Then infoSalvataggio.ListCampiValore.Add("alo_lotto", codLotto)
        ' Worked example: codLotto "L1", codArticolo "" and codAlfNum "X" give AziendaBusiness,
        ' codditt, alo_lotto "L1", alo_codalf "X" and Principale "S". The item column is absent
        ' from the entry, not stored blank.
        If Not String.IsNullOrEmpty(codArticolo) Then infoSalvataggio.ListCampiValore.Add("alo_codart", codArticolo)
        If Not String.IsNullOrEmpty(codAlfNum) Then infoSalvataggio.ListCampiValore.Add("alo_codalf", codAlfNum)
        ' Principale is added after the optional parts and in every case, so even the smallest key
        ' described above still carries it.
        infoSalvataggio.ListCampiValore.Add("Principale", "S")
        listaInformazioniSalvataggio.Add(infoSalvataggio)

        Return True
    End Function
    '----------------------------------------------------------------------- 
    Public Shared Function ClientiFornitori_CreazioneChiaviSalvataggio(ByVal codAzienda As String, ByVal codditt As String, ByVal conto As Integer, ByVal ltLeads As List(Of Integer), ByRef listaInformazioniSalvataggio As List(Of Utility.ClsInfoSalvataggio)) As Boolean
        ' Builds the anagra entry for a customer/supplier, followed by one leads entry for each
        ' positive lead code.
        Dim infoSalvataggio As Utility.ClsInfoSalvataggio = Nothing
        ' The list always starts with the anagra entry. Lead entries, if any, follow in the order
        ' ltLeads yields them, so the customer/supplier is always at index 0.
        listaInformazioniSalvataggio = New List(Of Utility.ClsInfoSalvataggio)

        infoSalvataggio = New Utility.ClsInfoSalvataggio()
        ' Here the customer/supplier is principal. In the document builders the same anagra key
        ' appears only as a related entry with bPrincipale False.
        infoSalvataggio.bPrincipale = True
        infoSalvataggio.TabellaGestionale = "anagra"
        infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
        infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        infoSalvataggio.ListCampiValore.Add("codditt", codditt)
        ' The dictionary holds strings, so VB converts the Integer on Add (conto 1001 is stored as
        ' "1001"). The same implicit conversion applies to every Integer and DataRow value added
        ' in this class. A DBNull cell cannot be converted this way and throws.
        infoSalvataggio.ListCampiValore.Add("an_conto", conto)
        listaInformazioniSalvataggio.Add(infoSalvataggio)

        ' ltLeads may be Nothing. Codes of 0 or below are skipped. Repeated codes give repeated
        ' entries, because nothing removes duplicates.
        If Not ltLeads Is Nothing Then
            ' Example: ltLeads {5, 0, 5, -2} yields two leads entries, both with le_codlead "5"; 0
            ' and -2 add nothing. An empty list adds nothing either, and the result is then the
            ' single anagra entry.
            For Each codLead As Integer In ltLeads
                If codLead > 0 Then
                    infoSalvataggio = New Utility.ClsInfoSalvataggio()
                    infoSalvataggio.bPrincipale = False
                    ' Lead entries built here always get ForzaRicerca True; in the document
                    ' builders it comes from a caller flag instead.
                    infoSalvataggio.ForzaRicerca = True
                    infoSalvataggio.TabellaGestionale = "leads"
                    infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
                    infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
                    infoSalvataggio.ListCampiValore.Add("codditt", codditt)
                    ' The loop variable is stored as its text, so lead 5 becomes "5". Each lead
                    ' entry gets its own dictionary, so the entries do not share pairs.
                    infoSalvataggio.ListCampiValore.Add("le_codlead", codLead)
                    listaInformazioniSalvataggio.Add(infoSalvataggio)
                End If
            Next
        End If


        ' Every path that reaches this line returns True. An unusable conto or lead list is never
        ' reported as a failure, because the values are stored or skipped, not validated.
        Return True
    End Function
    '----------------------------------------------------------------------- 
    Public Shared Function Cespiti_CreazioneChiaviSalvataggio(ByVal codAzienda As String, ByVal codditt As String, ByVal codCespite As Integer, ByRef listaInformazioniSalvataggio As List(Of Utility.ClsInfoSalvataggio)) As Boolean

        ' Builds a single principal anacesp entry keyed by the asset code. No related entries are
        ' added.
        Dim infoSalvataggio As Utility.ClsInfoSalvataggio = Nothing
        listaInformazioniSalvataggio = New List(Of Utility.ClsInfoSalvataggio)

        infoSalvataggio = New Utility.ClsInfoSalvataggio()
        infoSalvataggio.bPrincipale = True
        infoSalvataggio.TabellaGestionale = "anacesp"
        infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
        infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        infoSalvataggio.ListCampiValore.Add("codditt", codditt)
        ' The Integer is converted to text on Add, so asset 42 gives ae_codcesp "42". 0 is not
        ' filtered and gives "0".
        infoSalvataggio.ListCampiValore.Add("ae_codcesp", codCespite)
        listaInformazioniSalvataggio.Add(infoSalvataggio)

        Return True
    End Function
    '----------------------------------------------------------------------- 
    Public Shared Function Ordini_CreazioneChiaviSalvataggio(ByVal codAzienda As String,
                                                             ByVal codditt As String,
                                                             ByVal tipork As String,
                                                             ByVal anno As Integer,
                                                             ByVal serie As String, ByVal numero As Integer,
                                                             ByVal contoCliForn As Integer,
                                                             ByVal ltLeads As List(Of Integer),
                                                             ByVal bForzaViewDocCliente As Boolean,
                                                             ByVal bForzaViewDocArticoli As Boolean,
                                                             ByVal bForzaViewDocCommesse As Boolean,
                                                             ByVal bForzaViewDocCentri As Boolean,
                                                             ByVal bForzaViewDocLeads As Boolean,
                                                             ByVal dtDistinctArticoli As DataTable,
                                                             ByVal dtDistinctCommesse As DataTable,
                                                             ByVal dtDistinctCentri As DataTable,
                                                             ByRef listaInformazioniSalvataggio As List(Of Utility.ClsInfoSalvataggio)) As Boolean
        ' Overload without header job and cost centre. It passes 0 for commeca and codcena, so
        ' only the jobs and centres found in the distinct tables are linked.
        Return Ordini_CreazioneChiaviSalvataggio(codAzienda, codditt, tipork, anno, serie, numero, contoCliForn, ltLeads, 0, 0, bForzaViewDocCliente, bForzaViewDocArticoli, bForzaViewDocCommesse, bForzaViewDocCentri, bForzaViewDocLeads, dtDistinctArticoli, dtDistinctCommesse, dtDistinctCentri, listaInformazioniSalvataggio)
    End Function

    ''' <summary>
    ''' Returns a new ClsBusSalvataggio holding one testord entry. The key values are read from the
    ''' row's ko_ columns and stored under testord's td_ names. drCorrente must have all four ko_
    ''' columns with non-null values.
    ''' </summary>
    Public Shared Function StampaSchedeOrdini_CreazioneChiaviSalvataggio(ByVal codAzienda As String,
                                                                         ByVal codditt As String,
                                                                         ByVal drCorrente As DataRow,
                                                                         ByVal informazioniSalvataggio As Utility.ClsBusSalvataggio) As Utility.ClsBusSalvataggio
        Dim infoSalvataggio As Utility.ClsInfoSalvataggio = Nothing

        ' informazioniSalvataggio arrives ByVal and is replaced before it is read. Whatever object
        ' the caller passes, Nothing included, is neither read nor changed, and only the returned
        ' object carries the entry.
        informazioniSalvataggio = New ClsBusSalvataggio()
        informazioniSalvataggio.ListaInfoSalvataggio = New List(Of ClsInfoSalvataggio)

        infoSalvataggio = New Utility.ClsInfoSalvataggio()
        infoSalvataggio.bPrincipale = True
        infoSalvataggio.TabellaGestionale = "testord"
        infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
        infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        infoSalvataggio.ListCampiValore.Add("codditt", codditt)
        ' Each DataRow cell is an Object converted to String on Add, so an integer ko_numord of 15
        ' is stored as "15". A row without one of the four ko_ columns makes the indexer throw
        ' before this entry reaches the list.
        infoSalvataggio.ListCampiValore.Add("td_tipork", drCorrente("ko_tipork"))
        infoSalvataggio.ListCampiValore.Add("td_anno", drCorrente("ko_anno"))
        infoSalvataggio.ListCampiValore.Add("td_serie", drCorrente("ko_serie"))
        infoSalvataggio.ListCampiValore.Add("td_numord", drCorrente("ko_numord"))
        ' ListaInfoSalvataggio was created just above, so this entry is its only element.
        informazioniSalvataggio.ListaInfoSalvataggio.Add(infoSalvataggio)

        Return informazioniSalvataggio
    End Function

    ''' <summary>
    ''' Same as StampaSchedeOrdini_CreazioneChiaviSalvataggio, but here the row already uses the td_
    ''' column names.
    ''' </summary>
    Public Shared Function BrogliaccioOrdini_CreazioneChiaviSalvataggio(ByVal codAzienda As String,
                                                                        ByVal codditt As String,
                                                                        ByVal drCorrente As DataRow,
                                                                        ByVal informazioniSalvataggio As Utility.ClsBusSalvataggio) As Utility.ClsBusSalvataggio
        Dim infoSalvataggio As Utility.ClsInfoSalvataggio = Nothing

        ' Same replacement rule as the ko_ variant: the object passed in is discarded, and a new
        ' ClsBusSalvataggio with one testord entry is returned.
        informazioniSalvataggio = New ClsBusSalvataggio()
        informazioniSalvataggio.ListaInfoSalvataggio = New List(Of ClsInfoSalvataggio)

        infoSalvataggio = New Utility.ClsInfoSalvataggio()
        infoSalvataggio.bPrincipale = True
        infoSalvataggio.TabellaGestionale = "testord"
        infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
        infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        infoSalvataggio.ListCampiValore.Add("codditt", codditt)
        ' Source and target names match here, so a row whose columns are named td_tipork, td_anno,
        ' td_serie and td_numord can be passed without renaming.
        infoSalvataggio.ListCampiValore.Add("td_tipork", drCorrente("td_tipork"))
        infoSalvataggio.ListCampiValore.Add("td_anno", drCorrente("td_anno"))
        infoSalvataggio.ListCampiValore.Add("td_serie", drCorrente("td_serie"))
        infoSalvataggio.ListCampiValore.Add("td_numord", drCorrente("td_numord"))
        informazioniSalvataggio.ListaInfoSalvataggio.Add(infoSalvataggio)

        Return informazioniSalvataggio
    End Function

    ''' <summary>
    ''' Entry order: testord header, customer/supplier, leads, items, header job, row jobs, header
    ''' centre, row centres. ltLeads and the three tables may be Nothing, and are then skipped.
    ''' </summary>
    Public Shared Function Ordini_CreazioneChiaviSalvataggio(ByVal codAzienda As String, ByVal codditt As String, ByVal tipork As String, ByVal anno As Integer, ByVal serie As String, ByVal numero As Integer, ByVal contoCliForn As Integer, ByVal ltLeads As List(Of Integer), ByVal commeca As Integer, ByVal codcena As Integer, ByVal bForzaViewDocCliente As Boolean, ByVal bForzaViewDocArticoli As Boolean, ByVal bForzaViewDocCommesse As Boolean, ByVal bForzaViewDocCentri As Boolean, ByVal bForzaViewDocLeads As Boolean, ByVal dtDistinctArticoli As DataTable, ByVal dtDistinctCommesse As DataTable, ByVal dtDistinctCentri As DataTable, ByRef listaInformazioniSalvataggio As List(Of Utility.ClsInfoSalvataggio)) As Boolean
        Dim infoSalvataggio As Utility.ClsInfoSalvataggio = Nothing
        ' drCorrente serves as the loop variable of the three For Each loops below. Each loop
        ' reassigns it, and its value after a loop is not read again.
        Dim drCorrente As DataRow = Nothing

        listaInformazioniSalvataggio = New List(Of Utility.ClsInfoSalvataggio)

        ' The testord header is always the first entry and the only principal one in this list.
        ' Every later entry is added with bPrincipale False.
        infoSalvataggio = New Utility.ClsInfoSalvataggio()
        infoSalvataggio.bPrincipale = True
        infoSalvataggio.TabellaGestionale = "testord"
        infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
        infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        infoSalvataggio.ListCampiValore.Add("codditt", codditt)
        ' tipork and serie are stored exactly as passed, with no trimming or case change. "a" and
        ' "A" therefore give different td_tipork values and different keys.
        infoSalvataggio.ListCampiValore.Add("td_tipork", tipork)
        infoSalvataggio.ListCampiValore.Add("td_anno", anno)
        infoSalvataggio.ListCampiValore.Add("td_serie", serie)
        infoSalvataggio.ListCampiValore.Add("td_numord", numero)
        listaInformazioniSalvataggio.Add(infoSalvataggio)

        infoSalvataggio = New Utility.ClsInfoSalvataggio()
        infoSalvataggio.bPrincipale = False
        ' Each related kind takes ForzaRicerca from its own flag: customer, leads, items, jobs and
        ' centres. A caller can force one kind without the others.
        infoSalvataggio.ForzaRicerca = bForzaViewDocCliente
        infoSalvataggio.TabellaGestionale = "anagra"
        infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
        infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        infoSalvataggio.ListCampiValore.Add("codditt", codditt)
        ' The customer/supplier entry is added even when contoCliForn is 0.
        infoSalvataggio.ListCampiValore.Add("an_conto", contoCliForn)
        listaInformazioniSalvataggio.Add(infoSalvataggio)

        If Not ltLeads Is Nothing Then
            ' Lead codes follow the same rule as in the customer builder: only positive codes pass
            ' and duplicates are kept. Here every lead entry takes ForzaRicerca from
            ' bForzaViewDocLeads.
            For Each codLead As Integer In ltLeads
                If codLead > 0 Then
                    infoSalvataggio = New Utility.ClsInfoSalvataggio()
                    infoSalvataggio.bPrincipale = False
                    infoSalvataggio.ForzaRicerca = bForzaViewDocLeads
                    infoSalvataggio.TabellaGestionale = "leads"
                    infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
                    infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
                    infoSalvataggio.ListCampiValore.Add("codditt", codditt)
                    infoSalvataggio.ListCampiValore.Add("le_codlead", codLead)
                    listaInformazioniSalvataggio.Add(infoSalvataggio)
                End If
            Next
        End If

        If Not dtDistinctArticoli Is Nothing Then
            ' Item codes are not filtered: every row of dtDistinctArticoli gives an entry, read
            ' from column ec_codart.
            For Each drCorrente In dtDistinctArticoli.Rows
                infoSalvataggio = New Utility.ClsInfoSalvataggio()
                infoSalvataggio.bPrincipale = False
                infoSalvataggio.ForzaRicerca = bForzaViewDocArticoli
                infoSalvataggio.TabellaGestionale = "artico"
                infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
                infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
                infoSalvataggio.ListCampiValore.Add("codditt", codditt)
                infoSalvataggio.ListCampiValore.Add("ar_codart", drCorrente("ec_codart"))
                listaInformazioniSalvataggio.Add(infoSalvataggio)
            Next
        End If

        ' The header job is linked only when positive. If the same job also appears in
        ' dtDistinctCommesse, it is added twice.
        If commeca > 0 Then
            infoSalvataggio = New Utility.ClsInfoSalvataggio()
            infoSalvataggio.bPrincipale = False
            infoSalvataggio.ForzaRicerca = bForzaViewDocCommesse
            infoSalvataggio.TabellaGestionale = "commess"
            infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            infoSalvataggio.ListCampiValore.Add("codditt", codditt)
            ' The header job is stored as its text, so commeca 12 gives co_comme "12". It is added
            ' before any job from the table.
            infoSalvataggio.ListCampiValore.Add("co_comme", commeca)
            listaInformazioniSalvataggio.Add(infoSalvataggio)
        End If

        If Not dtDistinctCommesse Is Nothing Then
            For Each drCorrente In dtDistinctCommesse.Rows
                ' Rows with job 0 are skipped. CInt on a DBNull cell throws.
                If CInt(drCorrente("ec_commeca")) <> 0 Then
                    infoSalvataggio = New Utility.ClsInfoSalvataggio()
                    infoSalvataggio.bPrincipale = False
                    infoSalvataggio.ForzaRicerca = bForzaViewDocCommesse
                    infoSalvataggio.TabellaGestionale = "commess"
                    infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
                    infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
                    infoSalvataggio.ListCampiValore.Add("codditt", codditt)
                    ' The zero test uses the CInt value, but the stored value is the cell
                    ' converted to String. The saved text therefore follows the column's own type
                    ' rather than the Integer used in the test.
                    infoSalvataggio.ListCampiValore.Add("co_comme", drCorrente("ec_commeca"))
                    listaInformazioniSalvataggio.Add(infoSalvataggio)
                End If
            Next
        End If

        ' The header centre follows the same rule as the header job: only positive codes, and no
        ' check against dtDistinctCentri.
        If codcena > 0 Then
            infoSalvataggio = New Utility.ClsInfoSalvataggio()
            infoSalvataggio.bPrincipale = False
            infoSalvataggio.ForzaRicerca = bForzaViewDocCentri
            infoSalvataggio.TabellaGestionale = "tabcena"
            infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            infoSalvataggio.ListCampiValore.Add("codditt", codditt)
            ' Example: codcena 7 with dtDistinctCentri rows 7 and 0 gives two tabcena entries with
            ' tb_codcena "7", the header one first. The 0 row is skipped.
            infoSalvataggio.ListCampiValore.Add("tb_codcena", codcena)
            listaInformazioniSalvataggio.Add(infoSalvataggio)
        End If

        If Not dtDistinctCentri Is Nothing Then
            For Each drCorrente In dtDistinctCentri.Rows
                ' Same filter as for the row jobs: CInt test and any non-zero value passes. A
                ' DBNull cell throws and ends the method.
                If CInt(drCorrente("ec_codcena")) <> 0 Then
                    infoSalvataggio = New Utility.ClsInfoSalvataggio()
                    infoSalvataggio.bPrincipale = False
                    infoSalvataggio.ForzaRicerca = bForzaViewDocCentri
                    infoSalvataggio.TabellaGestionale = "tabcena"
                    infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
                    infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
                    infoSalvataggio.ListCampiValore.Add("codditt", codditt)
                    infoSalvataggio.ListCampiValore.Add("tb_codcena", drCorrente("ec_codcena"))
                    listaInformazioniSalvataggio.Add(infoSalvataggio)
                End If
            Next
        End If

        ' Worked count: one positive lead, two item rows and no jobs or centres give five entries,
        ' in this order: testord, anagra, leads, artico, artico.
        Return True
    End Function

    ''' <summary>
    ''' dtCorpo must not be Nothing. Each body row adds one movord entry, keyed by the header values
    ''' plus that row's ec_riga. An empty dtCorpo leaves only the header entry.
    ''' </summary>
    Public Shared Function Ordini_CreazioneChiaviFascicolazione(ByVal codAzienda As String, ByVal codditt As String, ByVal tipork As String, ByVal anno As Integer, ByVal serie As String, ByVal numero As Integer, ByVal dtCorpo As DataTable, ByRef listaInformazioniFascicolazione As List(Of Utility.ClsInfoSalvataggio)) As Boolean
        Dim infoSalvataggio As Utility.ClsInfoSalvataggio = Nothing

        ' The filing list is replaced like the save lists. It holds the header and one entry per
        ' body row, and nothing else.
        listaInformazioniFascicolazione = New List(Of Utility.ClsInfoSalvataggio)

        infoSalvataggio = New Utility.ClsInfoSalvataggio()
        infoSalvataggio.bPrincipale = True
        infoSalvataggio.TabellaGestionale = "testord"
        infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
        infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        infoSalvataggio.ListCampiValore.Add("codditt", codditt)
        infoSalvataggio.ListCampiValore.Add("td_tipork", tipork)
        infoSalvataggio.ListCampiValore.Add("td_anno", anno)
        infoSalvataggio.ListCampiValore.Add("td_serie", serie)
        infoSalvataggio.ListCampiValore.Add("td_numord", numero)
        listaInformazioniFascicolazione.Add(infoSalvataggio)

        ' With Rows.Count 0 the range is 0 To -1, so the body never runs and the header stays
        ' alone. Three body rows give four entries: the header, then the movord lines in table
        ' order.
        For index As Integer = 0 To dtCorpo.Rows.Count - 1
            infoSalvataggio = New Utility.ClsInfoSalvataggio()
            infoSalvataggio.bPrincipale = False
            infoSalvataggio.TabellaGestionale = "movord"
            infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            infoSalvataggio.ListCampiValore.Add("codditt", codditt)
            ' Each movord entry repeats the method's type, year, series and number under mo_
            ' names. All lines therefore point to this one order whatever the rows hold, and only
            ' ec_riga is read from dtCorpo.
            infoSalvataggio.ListCampiValore.Add("mo_tipork", tipork)
            infoSalvataggio.ListCampiValore.Add("mo_anno", anno)
            infoSalvataggio.ListCampiValore.Add("mo_serie", serie)
            infoSalvataggio.ListCampiValore.Add("mo_numord", numero)
            ' A DBNull ec_riga throws on conversion and ends the method. Entries for earlier rows
            ' have already been added by then.
            infoSalvataggio.ListCampiValore.Add("mo_riga", dtCorpo.Rows(index)("ec_riga"))
            listaInformazioniFascicolazione.Add(infoSalvataggio)
        Next

        Return True
    End Function

    ''' <summary>
    ''' Key list for one order line. The movord line comes first, and the header is added only when
    ''' bCollegaTestata is True. Customer/supplier and item entries are added unconditionally, even
    ''' for conto 0 or a blank item code. Job and centre are added only when non-zero. Lead entries
    ''' here leave ForzaRicerca at its default.
    ''' </summary>
    Public Shared Function OrdiniRiga_CreazioneChiaviSalvataggio(ByVal codAzienda As String, ByVal codditt As String, ByVal tipork As String, ByVal anno As Integer, ByVal serie As String, ByVal numero As Integer, ByVal riga As Integer, ByVal contoCliForn As Integer, ByVal ltLeads As List(Of Integer), ByVal codArticolo As String, ByVal codCommessa As Integer, ByVal codCentro As Integer, ByVal bCollegaTestata As Boolean, ByVal bForzaViewDocArticoli As Boolean, ByVal bForzaViewDocCommesse As Boolean, ByVal bForzaViewDocCentri As Boolean, ByRef listaInformazioniSalvataggio As List(Of Utility.ClsInfoSalvataggio)) As Boolean
        Dim infoSalvataggio As Utility.ClsInfoSalvataggio = Nothing

        listaInformazioniSalvataggio = New List(Of Utility.ClsInfoSalvataggio)

        ' Here the line, not the order, is principal, and mo_riga is part of its key. Two lines of
        ' one order therefore get different principal keys.
        infoSalvataggio = New Utility.ClsInfoSalvataggio()
        infoSalvataggio.bPrincipale = True
        infoSalvataggio.TabellaGestionale = "movord"
        infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
        infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        infoSalvataggio.ListCampiValore.Add("codditt", codditt)
        infoSalvataggio.ListCampiValore.Add("mo_tipork", tipork)
        infoSalvataggio.ListCampiValore.Add("mo_anno", anno)
        infoSalvataggio.ListCampiValore.Add("mo_serie", serie)
        infoSalvataggio.ListCampiValore.Add("mo_numord", numero)
        infoSalvataggio.ListCampiValore.Add("mo_riga", riga)
        listaInformazioniSalvataggio.Add(infoSalvataggio)

        ' With bCollegaTestata False the list has no testord entry. The line is then not tied to
        ' its header in this list, while customer and item are still linked.
        If bCollegaTestata Then
            infoSalvataggio = New Utility.ClsInfoSalvataggio()
            infoSalvataggio.bPrincipale = False
            infoSalvataggio.TabellaGestionale = "testord"
            infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            infoSalvataggio.ListCampiValore.Add("codditt", codditt)
            infoSalvataggio.ListCampiValore.Add("td_tipork", tipork)
            infoSalvataggio.ListCampiValore.Add("td_anno", anno)
            infoSalvataggio.ListCampiValore.Add("td_serie", serie)
            infoSalvataggio.ListCampiValore.Add("td_numord", numero)
            listaInformazioniSalvataggio.Add(infoSalvataggio)
        End If

        ' This anagra entry never sets ForzaRicerca, and neither do the testord and leads entries
        ' of this builder, so they keep the default of ClsInfoSalvataggio. Only items, jobs and
        ' centres take caller flags.
        infoSalvataggio = New Utility.ClsInfoSalvataggio()
        infoSalvataggio.bPrincipale = False
        infoSalvataggio.TabellaGestionale = "anagra"
        infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
        infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        infoSalvataggio.ListCampiValore.Add("codditt", codditt)
        infoSalvataggio.ListCampiValore.Add("an_conto", contoCliForn)
        listaInformazioniSalvataggio.Add(infoSalvataggio)

        If Not ltLeads Is Nothing Then
            For Each codLead As Integer In ltLeads
                If codLead > 0 Then
                    infoSalvataggio = New Utility.ClsInfoSalvataggio()
                    infoSalvataggio.bPrincipale = False
                    infoSalvataggio.TabellaGestionale = "leads"
                    infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
                    infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
                    infoSalvataggio.ListCampiValore.Add("codditt", codditt)
                    infoSalvataggio.ListCampiValore.Add("le_codlead", codLead)
                    listaInformazioniSalvataggio.Add(infoSalvataggio)
                End If
            Next
        End If

        infoSalvataggio = New Utility.ClsInfoSalvataggio()
        infoSalvataggio.bPrincipale = False
        infoSalvataggio.ForzaRicerca = bForzaViewDocArticoli
        infoSalvataggio.TabellaGestionale = "artico"
        infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
        infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        infoSalvataggio.ListCampiValore.Add("codditt", codditt)
        ' A Nothing codArticolo is stored as a Nothing value. Dictionary accepts Nothing as a
        ' value, so no exception arises here.
        infoSalvataggio.ListCampiValore.Add("ar_codart", codArticolo)
        listaInformazioniSalvataggio.Add(infoSalvataggio)

        ' The test is <> 0, so a negative job such as -3 is linked here. In
        ' Ordini_CreazioneChiaviSalvataggio the header job needs > 0 instead.
        If codCommessa <> 0 Then
            infoSalvataggio = New Utility.ClsInfoSalvataggio()
            infoSalvataggio.bPrincipale = False
            infoSalvataggio.ForzaRicerca = bForzaViewDocCommesse
            infoSalvataggio.TabellaGestionale = "commess"
            infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            infoSalvataggio.ListCampiValore.Add("codditt", codditt)
            infoSalvataggio.ListCampiValore.Add("co_comme", codCommessa)
            listaInformazioniSalvataggio.Add(infoSalvataggio)
        End If

        ' Same <> 0 rule for the centre: codCentro 0 adds nothing, and -1 adds tb_codcena "-1".
        If codCentro <> 0 Then
            infoSalvataggio = New Utility.ClsInfoSalvataggio()
            infoSalvataggio.bPrincipale = False
            infoSalvataggio.ForzaRicerca = bForzaViewDocCentri
            infoSalvataggio.TabellaGestionale = "tabcena"
            infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            infoSalvataggio.ListCampiValore.Add("codditt", codditt)
            infoSalvataggio.ListCampiValore.Add("tb_codcena", codCentro)
            listaInformazioniSalvataggio.Add(infoSalvataggio)
        End If


        Return True
    End Function

    ''' <summary>
    ''' The key stops at the order number and has no mo_riga, so it is not tied to one line.
    ''' </summary>
    Public Shared Function OrdiniRigaAll_CreazioneChiaviSalvataggio(ByVal codAzienda As String, ByVal codditt As String, ByVal tipork As String, ByVal anno As Integer, ByVal serie As String, ByVal numero As Integer, ByRef listaInformazioniSalvataggio As List(Of Utility.ClsInfoSalvataggio)) As Boolean
        Dim infoSalvataggio As Utility.ClsInfoSalvataggio = Nothing

        listaInformazioniSalvataggio = New List(Of Utility.ClsInfoSalvataggio)

        ' A single principal movord entry with six pairs. No table is read and no lines are
        ' listed, so the result never depends on how many lines the order has.
        infoSalvataggio = New Utility.ClsInfoSalvataggio()
        infoSalvataggio.bPrincipale = True
        infoSalvataggio.TabellaGestionale = "movord"
        infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
        infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        infoSalvataggio.ListCampiValore.Add("codditt", codditt)
        infoSalvataggio.ListCampiValore.Add("mo_tipork", tipork)
        infoSalvataggio.ListCampiValore.Add("mo_anno", anno)
        infoSalvataggio.ListCampiValore.Add("mo_serie", serie)
        infoSalvataggio.ListCampiValore.Add("mo_numord", numero)
        listaInformazioniSalvataggio.Add(infoSalvataggio)

        Return True
    End Function

    ''' <summary>
    ''' Line entry as principal, then its order header. Both use the same codditt, type, year,
    ''' series and number.
    ''' </summary>
    Public Shared Function OrdiniRiga_CreazioneChiaviFascicolazione(ByVal codAzienda As String, ByVal codditt As String, ByVal tipork As String, ByVal anno As Integer, ByVal serie As String, ByVal numeroOrd As Integer, ByVal numeroRiga As Integer, ByRef listaInformazioniFascicolazione As List(Of Utility.ClsInfoSalvataggio)) As Boolean
        Dim infoSalvataggio As Utility.ClsInfoSalvataggio = Nothing

        listaInformazioniFascicolazione = New List(Of Utility.ClsInfoSalvataggio)

        ' The line key has seven pairs. The header entry that follows reuses numeroOrd, so both
        ' entries always refer to the same order.
        infoSalvataggio = New Utility.ClsInfoSalvataggio()
        infoSalvataggio.bPrincipale = True
        infoSalvataggio.TabellaGestionale = "movord"
        infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
        infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        infoSalvataggio.ListCampiValore.Add("codditt", codditt)
        infoSalvataggio.ListCampiValore.Add("mo_tipork", tipork)
        infoSalvataggio.ListCampiValore.Add("mo_anno", anno)
        infoSalvataggio.ListCampiValore.Add("mo_serie", serie)
        infoSalvataggio.ListCampiValore.Add("mo_numord", numeroOrd)
        infoSalvataggio.ListCampiValore.Add("mo_riga", numeroRiga)
        listaInformazioniFascicolazione.Add(infoSalvataggio)

        ' The header is added in every case here. In OrdiniRiga_CreazioneChiaviSalvataggio it
        ' depends on bCollegaTestata.
        infoSalvataggio = New Utility.ClsInfoSalvataggio()
        infoSalvataggio.bPrincipale = False
        infoSalvataggio.TabellaGestionale = "testord"
        infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
        infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        infoSalvataggio.ListCampiValore.Add("codditt", codditt)
        infoSalvataggio.ListCampiValore.Add("td_tipork", tipork)
        infoSalvataggio.ListCampiValore.Add("td_anno", anno)
        infoSalvataggio.ListCampiValore.Add("td_serie", serie)
        infoSalvataggio.ListCampiValore.Add("td_numord", numeroOrd)
        listaInformazioniFascicolazione.Add(infoSalvataggio)

        Return True
    End Function
#End Region

#Region " DOCUMENTI MAGAZZINO "
    ''' <summary>
    ''' The two zeros sit after dataRegPN because that is where the full signature takes commeca and
    ''' codcena. In the Ordini pair they come right after ltLeads, so argument positions differ
    ''' between the two families.
    ''' </summary>
    Public Shared Function DocMag_CreazioneChiaviSalvataggio(ByVal codAzienda As String, ByVal codditt As String, ByVal tipork As String, ByVal anno As Integer, ByVal serie As String, ByVal numero As Integer, ByVal contoCliForn As Integer, ByVal ltLeads As List(Of Integer), ByVal dtDistinctArticoli As DataTable, ByVal dtDistinctCommesse As DataTable, ByVal dtDistinctCentri As DataTable, ByVal numRegPN As Integer, ByVal dataRegPN As Date, ByVal bForzaViewDocCliente As Boolean, ByVal bForzaViewDocArticoli As Boolean, ByVal bForzaViewDocCommesse As Boolean, ByVal bForzaViewDocCentri As Boolean, ByVal bForzaViewDocLeads As Boolean, ByRef listaInformazioniSalvataggio As List(Of Utility.ClsInfoSalvataggio)) As Boolean
        ' Overload without header job and cost centre: passes 0 for commeca and codcena, as the
        ' Ordini overload does.
        Return DocMag_CreazioneChiaviSalvataggio(codAzienda, codditt, tipork, anno, serie, numero, contoCliForn, ltLeads, dtDistinctArticoli, dtDistinctCommesse, dtDistinctCentri, numRegPN, dataRegPN, 0, 0, bForzaViewDocCliente, bForzaViewDocArticoli, bForzaViewDocCommesse, bForzaViewDocCentri, bForzaViewDocLeads, listaInformazioniSalvataggio)
    End Function
    '----------------------------------------------------------------------- 
    '----------------------------------------------------------------------- 
    Public Shared Function DocMag_CreazioneChiaviSalvataggio(ByVal codAzienda As String, ByVal codditt As String, ByVal tipork As String, ByVal anno As Integer, ByVal serie As String, ByVal numero As Integer, ByVal contoCliForn As Integer, ByVal ltLeads As List(Of Integer), ByVal dtDistinctArticoli As DataTable, ByVal dtDistinctCommesse As DataTable, ByVal dtDistinctCentri As DataTable, ByVal numRegPN As Integer, ByVal dataRegPN As Date, ByVal commeca As Integer, ByVal codcena As Integer, ByVal bForzaViewDocCliente As Boolean, ByVal bForzaViewDocArticoli As Boolean, ByVal bForzaViewDocCommesse As Boolean, ByVal bForzaViewDocCentri As Boolean, ByVal bForzaViewDocLeads As Boolean, ByRef listaInformazioniSalvataggio As List(Of Utility.ClsInfoSalvataggio)) As Boolean
        ' Same layout as the Ordini builder, plus an optional prinot entry. Unlike the Ordini
        ' builder, the three distinct tables are read without a Nothing check. Each must therefore
        ' be a DataTable, which may be empty. Any non-zero numRegPN adds the journal link.
        Dim infoSalvataggio As Utility.ClsInfoSalvataggio = Nothing
        Dim drCorrente As DataRow = Nothing

        listaInformazioniSalvataggio = New List(Of Utility.ClsInfoSalvataggio)

        ' The header uses testmag with tm_numdoc. The same type, year, series and number therefore
        ' give a different key here than in Ordini, which uses testord and td_numord.
        infoSalvataggio = New Utility.ClsInfoSalvataggio()
        infoSalvataggio.bPrincipale = True
        infoSalvataggio.TabellaGestionale = "testmag"
        infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
        infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        infoSalvataggio.ListCampiValore.Add("codditt", codditt)
        infoSalvataggio.ListCampiValore.Add("tm_tipork", tipork)
        infoSalvataggio.ListCampiValore.Add("tm_anno", anno)
        infoSalvataggio.ListCampiValore.Add("tm_serie", serie)
        infoSalvataggio.ListCampiValore.Add("tm_numdoc", numero)
        listaInformazioniSalvataggio.Add(infoSalvataggio)

        ' As in Ordini, the anagra entry is added in every case, and contoCliForn 0 is stored as
        ' "0".
        infoSalvataggio = New Utility.ClsInfoSalvataggio()
        infoSalvataggio.bPrincipale = False
        infoSalvataggio.ForzaRicerca = bForzaViewDocCliente
        infoSalvataggio.TabellaGestionale = "anagra"
        infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
        infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        infoSalvataggio.ListCampiValore.Add("codditt", codditt)
        infoSalvataggio.ListCampiValore.Add("an_conto", contoCliForn)
        listaInformazioniSalvataggio.Add(infoSalvataggio)

        If Not ltLeads Is Nothing Then
            For Each codLead As Integer In ltLeads
                ' The lead filter and the ForzaRicerca source match the Ordini builder exactly:
                ' positive codes only, duplicates kept, flag from bForzaViewDocLeads.
                If codLead > 0 Then
                    infoSalvataggio = New Utility.ClsInfoSalvataggio()
                    infoSalvataggio.bPrincipale = False
                    infoSalvataggio.ForzaRicerca = bForzaViewDocLeads
                    infoSalvataggio.TabellaGestionale = "leads"
                    infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
                    infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
                    infoSalvataggio.ListCampiValore.Add("codditt", codditt)
                    infoSalvataggio.ListCampiValore.Add("le_codlead", codLead)
                    listaInformazioniSalvataggio.Add(infoSalvataggio)
                End If
            Next
        End If


        ' Items come from column ec_codart with no filter on blank or repeated codes. An empty
        ' table adds none.
        For Each drCorrente In dtDistinctArticoli.Rows
            infoSalvataggio = New Utility.ClsInfoSalvataggio()
            infoSalvataggio.bPrincipale = False
            infoSalvataggio.ForzaRicerca = bForzaViewDocArticoli
            infoSalvataggio.TabellaGestionale = "artico"
            infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            infoSalvataggio.ListCampiValore.Add("codditt", codditt)
            infoSalvataggio.ListCampiValore.Add("ar_codart", drCorrente("ec_codart"))
            listaInformazioniSalvataggio.Add(infoSalvataggio)
        Next

        ' The header job needs > 0, while row jobs below accept any non-zero code. This is the
        ' same split as in the Ordini builder.
        If commeca > 0 Then
            infoSalvataggio = New Utility.ClsInfoSalvataggio()
            infoSalvataggio.bPrincipale = False
            infoSalvataggio.ForzaRicerca = bForzaViewDocCommesse
            infoSalvataggio.TabellaGestionale = "commess"
            infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            infoSalvataggio.ListCampiValore.Add("codditt", codditt)
            infoSalvataggio.ListCampiValore.Add("co_comme", commeca)
            listaInformazioniSalvataggio.Add(infoSalvataggio)
        End If

        ' Example: commeca 12 and a job table with rows 12 and 0 give two commess entries with
        ' co_comme "12". The header job is not compared with the table.
        For Each drCorrente In dtDistinctCommesse.Rows
            If CInt(drCorrente("ec_commeca")) <> 0 Then
                infoSalvataggio = New Utility.ClsInfoSalvataggio()
                infoSalvataggio.bPrincipale = False
                infoSalvataggio.ForzaRicerca = bForzaViewDocCommesse

                infoSalvataggio.TabellaGestionale = "commess"
                infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
                infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
                infoSalvataggio.ListCampiValore.Add("codditt", codditt)
                infoSalvataggio.ListCampiValore.Add("co_comme", drCorrente("ec_commeca"))
                listaInformazioniSalvataggio.Add(infoSalvataggio)
            End If

        Next

        ' The header centre needs > 0 and is added before the row centres, mirroring the job
        ' handling above.
        If codcena > 0 Then
            infoSalvataggio = New Utility.ClsInfoSalvataggio()
            infoSalvataggio.bPrincipale = False
            infoSalvataggio.ForzaRicerca = bForzaViewDocCentri
            infoSalvataggio.TabellaGestionale = "tabcena"
            infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            infoSalvataggio.ListCampiValore.Add("codditt", codditt)
            infoSalvataggio.ListCampiValore.Add("tb_codcena", codcena)
            listaInformazioniSalvataggio.Add(infoSalvataggio)
        End If
        For Each drCorrente In dtDistinctCentri.Rows
            If CInt(drCorrente("ec_codcena")) <> 0 Then
                infoSalvataggio = New Utility.ClsInfoSalvataggio()
                infoSalvataggio.bPrincipale = False
                infoSalvataggio.ForzaRicerca = bForzaViewDocCentri
                infoSalvataggio.TabellaGestionale = "tabcena"
                infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
                infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
                infoSalvataggio.ListCampiValore.Add("codditt", codditt)
                infoSalvataggio.ListCampiValore.Add("tb_codcena", drCorrente("ec_codcena"))
                listaInformazioniSalvataggio.Add(infoSalvataggio)
            End If

        Next

        ' dataRegPN is read only in this branch. When numRegPN is 0 the date has no effect on the
        ' result.
        If numRegPN <> 0 Then
            infoSalvataggio = New Utility.ClsInfoSalvataggio()
            infoSalvataggio.bPrincipale = False
            infoSalvataggio.TabellaGestionale = "prinot"
            infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            infoSalvataggio.ListCampiValore.Add("codditt", codditt)
            ' The date is written as day/month/four-digit year, with day and month zero-padded
            ' (day 5 of month 3 gives "05/03/" followed by the year). In a .NET format string "/"
            ' is the current culture's date separator, so on a culture using "." the text changes
            ' accordingly. Any other key for the same prinot record must be built the same way to
            ' match.
            infoSalvataggio.ListCampiValore.Add("pn_datreg", Format(dataRegPN, "dd/MM/yyyy"))
            ' pn_numreg comes after pn_datreg. Together with codditt, the two make up the prinot
            ' key used by every builder here that links a journal entry.
            infoSalvataggio.ListCampiValore.Add("pn_numreg", numRegPN)
            listaInformazioniSalvataggio.Add(infoSalvataggio)
        End If

        Return True
    End Function

    ''' <summary>
    ''' Only the listed document types are filed. Any other tipork gives an empty list and still
    ''' returns True. The match ignores case, but the header entry stores tipork exactly as passed.
    ''' </summary>
    Public Shared Function DocMag_CreazioneChiaviFascicolazione(ByVal codAzienda As String, ByVal codditt As String, ByVal tipork As String, ByVal anno As Integer, ByVal serie As String, ByVal numero As Integer, ByVal dtCorpo As DataTable, ByVal numRegPN As Integer, ByVal dataRegPN As Date, ByVal nomeFattElettr As String, ByVal idSdi As String, ByRef listaInformazioniFascicolazione As List(Of Utility.ClsInfoSalvataggio)) As Boolean
        Dim infoSalvataggio As Utility.ClsInfoSalvataggio = Nothing

        ' When tipork is not one of the listed types, this empty list is what the caller receives.
        listaInformazioniFascicolazione = New List(Of Utility.ClsInfoSalvataggio)

        ' tipork must not be Nothing, since ToUpper runs before any case is tested. The
        ' upper-cased copy is used only for the match.
        Select Case tipork.ToUpper()
            ' These twelve codes are the only ones that reach the filing logic. Every other value,
            ' an empty string included, falls through the Select, which has no Case Else.
            Case "A", "B", "C", "E", "J", "L", "M", "N", "S", "Z", "T", "U"
                infoSalvataggio = New Utility.ClsInfoSalvataggio()
                infoSalvataggio.bPrincipale = True
                infoSalvataggio.TabellaGestionale = "testmag"
                infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
                infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
                infoSalvataggio.ListCampiValore.Add("codditt", codditt)
                infoSalvataggio.ListCampiValore.Add("tm_tipork", tipork)
                infoSalvataggio.ListCampiValore.Add("tm_anno", anno)
                infoSalvataggio.ListCampiValore.Add("tm_serie", serie)
                infoSalvataggio.ListCampiValore.Add("tm_numdoc", numero)
                listaInformazioniFascicolazione.Add(infoSalvataggio)

                ' When this loop runs, dtCorpo must not be Nothing. Each entry takes codditt,
                ' type, year and series from the first body row. Only ec_riga comes from the
                ' current row, and mm_numdoc comes from the numero argument. All rows are
                ' therefore taken to belong to one document.
                For index As Integer = 0 To dtCorpo.Rows.Count - 1
                    infoSalvataggio = New Utility.ClsInfoSalvataggio()
                    infoSalvataggio.bPrincipale = False
                    infoSalvataggio.TabellaGestionale = "movmag"
                    infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
                    infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
                    ' The movmag line takes codditt from the first body row, while the header
                    ' entry above uses the codditt argument. The two agree only when the caller
                    ' passes matching values.
                    infoSalvataggio.ListCampiValore.Add("codditt", dtCorpo.Rows(0)("codditt"))
                    infoSalvataggio.ListCampiValore.Add("mm_tipork", dtCorpo.Rows(0)("ec_tipork"))
                    infoSalvataggio.ListCampiValore.Add("mm_anno", dtCorpo.Rows(0)("ec_anno"))
                    infoSalvataggio.ListCampiValore.Add("mm_serie", dtCorpo.Rows(0)("ec_serie"))
                    ' Example: numero 15 with a first row of type "B" gives mm_tipork "B" and
                    ' mm_numdoc "15", so one entry mixes argument and table values.
                    infoSalvataggio.ListCampiValore.Add("mm_numdoc", numero)
                    ' mm_riga is the only per-row value in the entry. Two rows with the same
                    ' ec_riga give two identical movmag entries.
                    infoSalvataggio.ListCampiValore.Add("mm_riga", dtCorpo.Rows(index)("ec_riga"))
                    listaInformazioniFascicolazione.Add(infoSalvataggio)

                    ' A row with a source order (ec_ornum not 0) also links that order's header
                    ' and line, using the row's own codditt. Several rows from one order repeat
                    ' the same testord entry.
                    If CInt(dtCorpo.Rows(index)("ec_ornum")) <> 0 Then

                        ' The source order header is keyed by the current row's ec_ortipo,
                        ' ec_oranno, ec_orserie and ec_ornum, not by the document's own values.
                        infoSalvataggio = New Utility.ClsInfoSalvataggio()
                        infoSalvataggio.bPrincipale = False
                        infoSalvataggio.TabellaGestionale = "testord"
                        infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
                        infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
                        infoSalvataggio.ListCampiValore.Add("codditt", dtCorpo.Rows(index)("codditt"))
                        infoSalvataggio.ListCampiValore.Add("td_tipork", dtCorpo.Rows(index)("ec_ortipo"))
                        infoSalvataggio.ListCampiValore.Add("td_anno", dtCorpo.Rows(index)("ec_oranno"))
                        infoSalvataggio.ListCampiValore.Add("td_serie", dtCorpo.Rows(index)("ec_orserie"))
                        infoSalvataggio.ListCampiValore.Add("td_numord", dtCorpo.Rows(index)("ec_ornum"))
                        listaInformazioniFascicolazione.Add(infoSalvataggio)

                        ' The source line adds ec_orriga. Rows from one order but different lines
                        ' therefore give distinct movord entries, while their testord entries
                        ' repeat.
                        infoSalvataggio = New Utility.ClsInfoSalvataggio()
                        infoSalvataggio.bPrincipale = False
                        infoSalvataggio.TabellaGestionale = "movord"
                        infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
                        infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
                        infoSalvataggio.ListCampiValore.Add("codditt", dtCorpo.Rows(index)("codditt"))
                        infoSalvataggio.ListCampiValore.Add("mo_tipork", dtCorpo.Rows(index)("ec_ortipo"))
                        infoSalvataggio.ListCampiValore.Add("mo_anno", dtCorpo.Rows(index)("ec_oranno"))
                        infoSalvataggio.ListCampiValore.Add("mo_serie", dtCorpo.Rows(index)("ec_orserie"))
                        infoSalvataggio.ListCampiValore.Add("mo_numord", dtCorpo.Rows(index)("ec_ornum"))
                        infoSalvataggio.ListCampiValore.Add("mo_riga", dtCorpo.Rows(index)("ec_orriga"))
                        listaInformazioniFascicolazione.Add(infoSalvataggio)

                    End If
                Next

                ' Only a positive registration number is linked here, whereas
                ' DocMag_CreazioneChiaviSalvataggio links any non-zero one.
                If numRegPN > 0 Then
                    infoSalvataggio = New Utility.ClsInfoSalvataggio()
                    infoSalvataggio.bPrincipale = False
                    infoSalvataggio.TabellaGestionale = "prinot"
                    infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
                    infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
                    infoSalvataggio.ListCampiValore.Add("codditt", codditt)
                    ' The date text uses the same dd/MM/yyyy pattern as the save builder. A prinot
                    ' key built here matches one built there for the same date, number and
                    ' codditt.
                    infoSalvataggio.ListCampiValore.Add("pn_datreg", Format(dataRegPN, "dd/MM/yyyy"))
                    infoSalvataggio.ListCampiValore.Add("pn_numreg", numRegPN)
                    listaInformazioniFascicolazione.Add(infoSalvataggio)
                End If

                ' nomeFattElettr must not be Nothing. A blank or spaces-only name skips the
                ' e-invoice link. idSdi is stored as given, even when empty.
                If nomeFattElettr.Trim() <> "" Then
                    infoSalvataggio = New Utility.ClsInfoSalvataggio()
                    infoSalvataggio.bPrincipale = False
                    ' The table name is the same fixed literal used by
                    ' FattElettrPassive_CreazioneChiaviSalvataggio. There the invoice entry is
                    ' principal; here it is only a related entry.
                    infoSalvataggio.TabellaGestionale = "HHNTSPJ_FEPA_Fatture"
                    infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
                    infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
                    infoSalvataggio.ListCampiValore.Add("codditt", codditt)
                    infoSalvataggio.ListCampiValore.Add("ie_nome_fattura", nomeFattElettr)
                    infoSalvataggio.ListCampiValore.Add("ie_id_sdi", idSdi)
                    listaInformazioniFascicolazione.Add(infoSalvataggio)
                End If

        End Select
        Return True
    End Function

    ''' <summary>
    ''' Key list for one warehouse document line, in the same pattern as
    ''' OrdiniRiga_CreazioneChiaviSalvataggio but on movmag and testmag. Customer/supplier and item
    ''' are added unconditionally; job and centre only when non-zero.
    ''' </summary>
    Public Shared Function DocMagRiga_CreazioneChiaviSalvataggio(ByVal codAzienda As String,
                                                                    ByVal codditt As String,
                                                                    ByVal tipork As String,
                                                                    ByVal anno As Integer,
                                                                    ByVal serie As String,
                                                                    ByVal numero As Integer,
                                                                    ByVal riga As Integer,
                                                                    ByVal contoCliForn As Integer,
                                                                    ByVal ltLeads As List(Of Integer),
                                                                    ByVal codArticolo As String,
                                                                    ByVal codCommessa As Integer,
                                                                    ByVal codCentro As Integer,
                                                                    ByVal bCollegaTestata As Boolean,
                                                                    ByVal bForzaViewDocArticoli As Boolean,
                                                                    ByVal bForzaViewDocCommesse As Boolean,
                                                                    ByVal bForzaViewDocCentro As Boolean,
                                                                    ByRef listaInformazioniSalvataggio As List(Of Utility.ClsInfoSalvataggio)) As Boolean
        Dim infoSalvataggio As Utility.ClsInfoSalvataggio = Nothing

        listaInformazioniSalvataggio = New List(Of Utility.ClsInfoSalvataggio)

        ' The principal movmag line carries mm_riga. Its mm_ names mirror the mo_ names that
        ' OrdiniRiga_CreazioneChiaviSalvataggio uses on movord.
        infoSalvataggio = New Utility.ClsInfoSalvataggio()
        infoSalvataggio.bPrincipale = True
        infoSalvataggio.TabellaGestionale = "movmag"
        infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
        infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        infoSalvataggio.ListCampiValore.Add("codditt", codditt)
        infoSalvataggio.ListCampiValore.Add("mm_tipork", tipork)
        infoSalvataggio.ListCampiValore.Add("mm_anno", anno)
        infoSalvataggio.ListCampiValore.Add("mm_serie", serie)
        infoSalvataggio.ListCampiValore.Add("mm_numdoc", numero)
        infoSalvataggio.ListCampiValore.Add("mm_riga", riga)
        listaInformazioniSalvataggio.Add(infoSalvataggio)

        ' The header entry uses the same four values as the line, under tm_ names, so it always
        ' refers to the line's own document.
        If bCollegaTestata Then
            infoSalvataggio = New Utility.ClsInfoSalvataggio()
            infoSalvataggio.bPrincipale = False
            infoSalvataggio.TabellaGestionale = "testmag"
            infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            infoSalvataggio.ListCampiValore.Add("codditt", codditt)
            infoSalvataggio.ListCampiValore.Add("tm_tipork", tipork)
            infoSalvataggio.ListCampiValore.Add("tm_anno", anno)
            infoSalvataggio.ListCampiValore.Add("tm_serie", serie)
            infoSalvataggio.ListCampiValore.Add("tm_numdoc", numero)
            listaInformazioniSalvataggio.Add(infoSalvataggio)
        End If

        ' No ForzaRicerca is set on the anagra, leads or testmag entries of this builder, so they
        ' keep the class default. Only items, jobs and centres take caller flags.
        infoSalvataggio = New Utility.ClsInfoSalvataggio()
        infoSalvataggio.bPrincipale = False
        infoSalvataggio.TabellaGestionale = "anagra"
        infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
        infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        infoSalvataggio.ListCampiValore.Add("codditt", codditt)
        infoSalvataggio.ListCampiValore.Add("an_conto", contoCliForn)
        listaInformazioniSalvataggio.Add(infoSalvataggio)

        If Not ltLeads Is Nothing Then
            For Each codLead As Integer In ltLeads
                If codLead > 0 Then
                    infoSalvataggio = New Utility.ClsInfoSalvataggio()
                    infoSalvataggio.bPrincipale = False
                    infoSalvataggio.TabellaGestionale = "leads"
                    infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
                    infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
                    infoSalvataggio.ListCampiValore.Add("codditt", codditt)
                    infoSalvataggio.ListCampiValore.Add("le_codlead", codLead)
                    listaInformazioniSalvataggio.Add(infoSalvataggio)
                End If
            Next
        End If

        infoSalvataggio = New Utility.ClsInfoSalvataggio()
        infoSalvataggio.bPrincipale = False
        ' The item entry is added even for an empty code. Its flag, like those of the job and
        ' centre below, comes from the caller.
        infoSalvataggio.ForzaRicerca = bForzaViewDocArticoli
        infoSalvataggio.TabellaGestionale = "artico"
        infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
        infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        infoSalvataggio.ListCampiValore.Add("codditt", codditt)
        infoSalvataggio.ListCampiValore.Add("ar_codart", codArticolo)
        listaInformazioniSalvataggio.Add(infoSalvataggio)

        ' The <> 0 rule means a negative job such as -3 is linked, as in the order line builder.
        If codCommessa <> 0 Then
            infoSalvataggio = New Utility.ClsInfoSalvataggio()
            infoSalvataggio.bPrincipale = False
            infoSalvataggio.ForzaRicerca = bForzaViewDocCommesse
            infoSalvataggio.TabellaGestionale = "commess"
            infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            infoSalvataggio.ListCampiValore.Add("codditt", codditt)
            infoSalvataggio.ListCampiValore.Add("co_comme", codCommessa)
            listaInformazioniSalvataggio.Add(infoSalvataggio)
        End If

        If codCentro <> 0 Then
            infoSalvataggio = New Utility.ClsInfoSalvataggio()
            infoSalvataggio.bPrincipale = False
            ' bForzaViewDocCentro plays the same role as bForzaViewDocCentri in the other
            ' builders; only the parameter name differs.
            infoSalvataggio.ForzaRicerca = bForzaViewDocCentro
            infoSalvataggio.TabellaGestionale = "tabcena"
            infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            infoSalvataggio.ListCampiValore.Add("codditt", codditt)
            infoSalvataggio.ListCampiValore.Add("tb_codcena", codCentro)
            listaInformazioniSalvataggio.Add(infoSalvataggio)
        End If

        Return True
    End Function

    ''' <summary>
    ''' The line and its document header are always added. The source order line is linked only when
    ''' ordNumero is positive, and it uses the document's codditt.
    ''' </summary>
    Public Shared Function DocMagRiga_CreazioneChiaviFascicolazione(ByVal codAzienda As String, ByVal codditt As String, ByVal tipork As String, ByVal anno As Integer, ByVal serie As String, ByVal numeroDoc As Integer, ByVal numeroRiga As Integer, ByVal ordTipo As String, ByVal ordAnno As Integer, ByVal ordSerie As String, ByVal ordNumero As Integer, ByVal ordRiga As Integer, ByRef listaInformazioniFascicolazione As List(Of Utility.ClsInfoSalvataggio)) As Boolean
        Dim infoSalvataggio As Utility.ClsInfoSalvataggio = Nothing

        listaInformazioniFascicolazione = New List(Of Utility.ClsInfoSalvataggio)

        ' The warehouse line is principal. Its header follows in every case, as in
        ' OrdiniRiga_CreazioneChiaviFascicolazione.
        infoSalvataggio = New Utility.ClsInfoSalvataggio()
        infoSalvataggio.bPrincipale = True
        infoSalvataggio.TabellaGestionale = "movmag"
        infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
        infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        infoSalvataggio.ListCampiValore.Add("codditt", codditt)
        infoSalvataggio.ListCampiValore.Add("mm_tipork", tipork)
        infoSalvataggio.ListCampiValore.Add("mm_anno", anno)
        infoSalvataggio.ListCampiValore.Add("mm_serie", serie)
        infoSalvataggio.ListCampiValore.Add("mm_numdoc", numeroDoc)
        infoSalvataggio.ListCampiValore.Add("mm_riga", numeroRiga)
        listaInformazioniFascicolazione.Add(infoSalvataggio)

        infoSalvataggio = New Utility.ClsInfoSalvataggio()
        infoSalvataggio.bPrincipale = False
        infoSalvataggio.TabellaGestionale = "testmag"
        infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
        infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        infoSalvataggio.ListCampiValore.Add("codditt", codditt)
        infoSalvataggio.ListCampiValore.Add("tm_tipork", tipork)
        infoSalvataggio.ListCampiValore.Add("tm_anno", anno)
        infoSalvataggio.ListCampiValore.Add("tm_serie", serie)
        infoSalvataggio.ListCampiValore.Add("tm_numdoc", numeroDoc)
        listaInformazioniFascicolazione.Add(infoSalvataggio)

        ' When ordNumero is 0 or below, ordTipo, ordAnno, ordSerie and ordRiga are ignored, so
        ' ordNumero 0 with ordRiga 4 gives just two entries. ordNumero 9 with ordRiga 4 adds a
        ' third, movord entry with mo_numord "9" and mo_riga "4", and no testord entry for that
        ' order.
        If ordNumero > 0 Then
            infoSalvataggio = New Utility.ClsInfoSalvataggio()
            infoSalvataggio.bPrincipale = False
            infoSalvataggio.TabellaGestionale = "movord"
            infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            infoSalvataggio.ListCampiValore.Add("codditt", codditt)
            infoSalvataggio.ListCampiValore.Add("mo_tipork", ordTipo)
            infoSalvataggio.ListCampiValore.Add("mo_anno", ordAnno)
            infoSalvataggio.ListCampiValore.Add("mo_serie", ordSerie)
            infoSalvataggio.ListCampiValore.Add("mo_numord", ordNumero)
            infoSalvataggio.ListCampiValore.Add("mo_riga", ordRiga)
            listaInformazioniFascicolazione.Add(infoSalvataggio)
        End If

        Return True
    End Function

    ''' <summary>
    ''' The key stops at the document number and has no mm_riga, so it is not tied to one line.
    ''' </summary>
    Public Shared Function DocMagRigaAll_CreazioneChiaviSalvataggio(ByVal codAzienda As String, ByVal codditt As String, ByVal tipork As String, ByVal anno As Integer, ByVal serie As String, ByVal numero As Integer, ByRef listaInformazioniSalvataggio As List(Of Utility.ClsInfoSalvataggio)) As Boolean
        Dim infoSalvataggio As Utility.ClsInfoSalvataggio = Nothing

        listaInformazioniSalvataggio = New List(Of Utility.ClsInfoSalvataggio)

        ' A single principal movmag entry with six pairs and no line number. The key covers the
        ' document as a whole, mirroring OrdiniRigaAll_CreazioneChiaviSalvataggio on movord.
        infoSalvataggio = New Utility.ClsInfoSalvataggio()
        infoSalvataggio.bPrincipale = True
        infoSalvataggio.TabellaGestionale = "movmag"
        infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
        infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        infoSalvataggio.ListCampiValore.Add("codditt", codditt)
        infoSalvataggio.ListCampiValore.Add("mm_tipork", tipork)
        infoSalvataggio.ListCampiValore.Add("mm_anno", anno)
        infoSalvataggio.ListCampiValore.Add("mm_serie", serie)
        infoSalvataggio.ListCampiValore.Add("mm_numdoc", numero)
        listaInformazioniSalvataggio.Add(infoSalvataggio)

        Return True
    End Function

    ''' <summary>
    ''' Copies every pair of keyValue into the principal entry for strTableName. keyValue must not
    ''' be Nothing. AziendaBusiness and codditt are not added here, so the caller must include any
    ''' it needs. Since the source is a dictionary, no key can repeat.
    ''' </summary>
    Public Shared Function generic_CreazioneChiaviSalvataggio(ByVal strTableName As String,
                                                                ByVal keyValue As Dictionary(Of String, String),
                                                                ByRef listaInformazioniSalvataggio As List(Of Utility.ClsInfoSalvataggio)) As Boolean
        Dim infoSalvataggio As Utility.ClsInfoSalvataggio = Nothing

        listaInformazioniSalvataggio = New List(Of Utility.ClsInfoSalvataggio)

        infoSalvataggio = New Utility.ClsInfoSalvataggio()
        infoSalvataggio.bPrincipale = True
        ' strTableName is stored as given, with no check. An empty name still yields an entry with
        ' that table value.
        infoSalvataggio.TabellaGestionale = strTableName
        infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
        ' Each pair is copied into a new dictionary, so later changes to keyValue do not alter the
        ' entry already built.
        For Each oKeyValues As KeyValuePair(Of String, String) In keyValue
            infoSalvataggio.ListCampiValore.Add(oKeyValues.Key, oKeyValues.Value)
        Next
        listaInformazioniSalvataggio.Add(infoSalvataggio)

        Return True
    End Function

#End Region

#Region "commesse"
    Public Shared Function Commesse_CreazioneChiaviSalvataggio(ByVal codAzienda As String, ByVal codditt As String, ByVal codCommessa As Integer, ByRef listaInformazioniSalvataggio As List(Of Utility.ClsInfoSalvataggio)) As Boolean
        Dim infoSalvataggio As Utility.ClsInfoSalvataggio = Nothing

        listaInformazioniSalvataggio = New List(Of Utility.ClsInfoSalvataggio)

        ' The commess key here is principal. The document builders add the same pairs as a related
        ' entry, so equal job codes give equal pairs in both places.
        infoSalvataggio = New Utility.ClsInfoSalvataggio()
        infoSalvataggio.bPrincipale = True
        infoSalvataggio.TabellaGestionale = "commess"
        infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
        infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        infoSalvataggio.ListCampiValore.Add("codditt", codditt)
        ' codCommessa is not filtered, so 0 gives co_comme "0".
        infoSalvataggio.ListCampiValore.Add("co_comme", codCommessa)
        listaInformazioniSalvataggio.Add(infoSalvataggio)

        Return True
    End Function
    '----------------------------------------------------------------------- 
#End Region

#Region "PRIMANOTA"

    ''' <summary>
    ''' Journal entry as principal, then its customers/suppliers, leads and warehouse documents. All
    ''' three sources may be Nothing.
    ''' </summary>
    Public Shared Function PrimaNota_CreazioneChiaviSalvataggio(ByVal codAzienda As String, ByVal codditt As String, ByVal numeroReg As Integer, ByVal dataReg As Date, ByVal bForzaViewDocCliente As Boolean, ByVal bForzaViewDocLeads As Boolean, ByVal dtClientiFornitori As DataTable, ByVal ltCodLeads As List(Of Integer), ByVal dtDocMagazzino As DataTable, ByRef listaInformazioniSalvataggio As List(Of Utility.ClsInfoSalvataggio)) As Boolean
        Dim infoSalvataggio As Utility.ClsInfoSalvataggio = Nothing
        Dim drCorrentePn As DataRow
        Dim drCorrenteDoc As DataRow = Nothing

        listaInformazioniSalvataggio = New List(Of Utility.ClsInfoSalvataggio)

        infoSalvataggio = New Utility.ClsInfoSalvataggio()
        infoSalvataggio.bPrincipale = True
        ' The journal entry is principal. Its key is codditt, the formatted date and the
        ' registration number.
        infoSalvataggio.TabellaGestionale = "prinot"
        infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
        infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        infoSalvataggio.ListCampiValore.Add("codditt", codditt)
        ' The dd/MM/yyyy pattern matches the one used in the document builders. A journal keyed
        ' here and a prinot link built there agree for the same date and number.
        infoSalvataggio.ListCampiValore.Add("pn_datreg", Format(dataReg, "dd/MM/yyyy"))
        infoSalvataggio.ListCampiValore.Add("pn_numreg", numeroReg)
        listaInformazioniSalvataggio.Add(infoSalvataggio)

        If Not dtClientiFornitori Is Nothing Then
            ' One anagra entry per row, with no de-duplication. Two rows for the same account give
            ' two identical entries.
            For Each drCorrentePn In dtClientiFornitori.Rows
                infoSalvataggio = New Utility.ClsInfoSalvataggio()
                infoSalvataggio.bPrincipale = False
                infoSalvataggio.ForzaRicerca = bForzaViewDocCliente
                infoSalvataggio.TabellaGestionale = "anagra"
                infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
                infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
                infoSalvataggio.ListCampiValore.Add("codditt", codditt)
                ' The account is read from the first column of the row, whatever its name. Zero
                ' accounts are not filtered, and a DBNull cell throws on conversion.
                infoSalvataggio.ListCampiValore.Add("an_conto", drCorrentePn(0))
                listaInformazioniSalvataggio.Add(infoSalvataggio)
            Next
        End If

        If Not ltCodLeads Is Nothing Then
            For Each Lead As Integer In ltCodLeads
                ' Only positive lead codes are linked, and repeated codes give repeated entries,
                ' as in the other lead loops.
                If Lead > 0 Then
                    infoSalvataggio = New Utility.ClsInfoSalvataggio()
                    infoSalvataggio.bPrincipale = False
                    infoSalvataggio.ForzaRicerca = bForzaViewDocLeads
                    infoSalvataggio.TabellaGestionale = "leads"
                    infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
                    infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
                    infoSalvataggio.ListCampiValore.Add("codditt", codditt)
                    infoSalvataggio.ListCampiValore.Add("le_codlead", Lead)
                    listaInformazioniSalvataggio.Add(infoSalvataggio)
                End If
            Next
        End If

        If Not dtDocMagazzino Is Nothing Then

            ' Each document row adds one testmag entry. Only the four columns tm_tipork, tm_anno,
            ' tm_serie and tm_numdoc are read.
            For Each drCorrenteDoc In dtDocMagazzino.Rows
                infoSalvataggio = New Utility.ClsInfoSalvataggio()
                infoSalvataggio.bPrincipale = False
                infoSalvataggio.TabellaGestionale = "testmag"
                infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
                infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
                infoSalvataggio.ListCampiValore.Add("codditt", codditt)
                ' These cells go through ToString, so a DBNull value becomes "" instead of
                ' throwing.
                infoSalvataggio.ListCampiValore.Add("tm_tipork", drCorrenteDoc("tm_tipork").ToString())
                infoSalvataggio.ListCampiValore.Add("tm_anno", drCorrenteDoc("tm_anno").ToString())
                infoSalvataggio.ListCampiValore.Add("tm_serie", drCorrenteDoc("tm_serie").ToString())
                infoSalvataggio.ListCampiValore.Add("tm_numdoc", drCorrenteDoc("tm_numdoc").ToString())
                listaInformazioniSalvataggio.Add(infoSalvataggio)
            Next
        End If

        ' With all three sources Nothing, or all empty, the result is just the prinot entry.
        Return True
    End Function

    ''' <summary>
    ''' Fills two lists. The first holds only the prinot entry. The second holds, for each document
    ''' in dtDocMagazzino, a testmag entry and a movmag entry without line number, followed by the
    ''' e-invoice entry when a name is given. The second list is always new; it stays empty when
    ''' there are no documents and no invoice name.
    ''' </summary>
    Public Shared Function PrimaNota_CreazioneChiaviFascicolazione(ByVal codAzienda As String, ByVal codditt As String, ByVal numeroReg As Integer, ByVal dataReg As Date, ByVal dtDocMagazzino As DataTable, ByVal nomeFattElettr As String, ByVal idSdi As String, ByRef listaInformazioniSalvataggio As List(Of Utility.ClsInfoSalvataggio), ByRef listaInformazioniSalvataggioRicerca As List(Of Utility.ClsInfoSalvataggio)) As Boolean
        Dim infoSalvataggio As Utility.ClsInfoSalvataggio = Nothing
        Dim drCorrenteDoc As DataRow = Nothing


        ' Both ByRef lists are replaced at the start, so the caller always gets two fresh lists,
        ' even when no document or invoice is supplied.
        listaInformazioniSalvataggio = New List(Of Utility.ClsInfoSalvataggio)
        listaInformazioniSalvataggioRicerca = New List(Of Utility.ClsInfoSalvataggio)

        infoSalvataggio = New Utility.ClsInfoSalvataggio()
        infoSalvataggio.bPrincipale = True
        infoSalvataggio.TabellaGestionale = "prinot"
        infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
        infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        infoSalvataggio.ListCampiValore.Add("codditt", codditt)
        ' Same date pattern as the save builder, so the filing key and the save key for one
        ' journal entry agree.
        infoSalvataggio.ListCampiValore.Add("pn_datreg", Format(dataReg, "dd/MM/yyyy"))
        infoSalvataggio.ListCampiValore.Add("pn_numreg", numeroReg)
        listaInformazioniSalvataggio.Add(infoSalvataggio)

        If Not dtDocMagazzino Is Nothing Then
            ' Nothing has been added to the search list yet, so creating it again here leaves it
            ' empty, as it already was.
            listaInformazioniSalvataggioRicerca = New List(Of Utility.ClsInfoSalvataggio)

            For Each drCorrenteDoc In dtDocMagazzino.Rows
                infoSalvataggio = New Utility.ClsInfoSalvataggio()
                ' Every document header in the search list is marked principal, so that list can
                ' hold several principal entries.
                infoSalvataggio.bPrincipale = True
                infoSalvataggio.TabellaGestionale = "testmag"
                infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
                infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
                infoSalvataggio.ListCampiValore.Add("codditt", codditt)
                infoSalvataggio.ListCampiValore.Add("tm_tipork", drCorrenteDoc("tm_tipork").ToString())
                infoSalvataggio.ListCampiValore.Add("tm_anno", drCorrenteDoc("tm_anno").ToString())
                infoSalvataggio.ListCampiValore.Add("tm_serie", drCorrenteDoc("tm_serie").ToString())
                infoSalvataggio.ListCampiValore.Add("tm_numdoc", drCorrenteDoc("tm_numdoc").ToString())
                listaInformazioniSalvataggioRicerca.Add(infoSalvataggio)

                ' The movmag entry stores the tm_ cell values under mm_ names and has no mm_riga,
                ' so its key covers all lines of the document. Each document row adds two entries,
                ' so three rows give six.
                infoSalvataggio = New Utility.ClsInfoSalvataggio()
                infoSalvataggio.bPrincipale = False
                infoSalvataggio.TabellaGestionale = "movmag"
                infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
                infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
                infoSalvataggio.ListCampiValore.Add("codditt", codditt)
                infoSalvataggio.ListCampiValore.Add("mm_tipork", drCorrenteDoc("tm_tipork").ToString())
                infoSalvataggio.ListCampiValore.Add("mm_anno", drCorrenteDoc("tm_anno").ToString())
                infoSalvataggio.ListCampiValore.Add("mm_serie", drCorrenteDoc("tm_serie").ToString())
                infoSalvataggio.ListCampiValore.Add("mm_numdoc", drCorrenteDoc("tm_numdoc").ToString())
                listaInformazioniSalvataggioRicerca.Add(infoSalvataggio)

            Next
        End If

        ' The e-invoice link goes into the search list, not the main list. nomeFattElettr must not
        ' be Nothing.
        If nomeFattElettr.Trim() <> "" Then
            infoSalvataggio = New Utility.ClsInfoSalvataggio()
            infoSalvataggio.bPrincipale = False
            infoSalvataggio.TabellaGestionale = "HHNTSPJ_FEPA_Fatture"
            infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            infoSalvataggio.ListCampiValore.Add("codditt", codditt)
            infoSalvataggio.ListCampiValore.Add("ie_nome_fattura", nomeFattElettr)
            infoSalvataggio.ListCampiValore.Add("ie_id_sdi", idSdi)
            ' Whether or not documents were added, the invoice entry is the last one in the search
            ' list.
            listaInformazioniSalvataggioRicerca.Add(infoSalvataggio)
        End If

        Return True
    End Function

    ''' <summary>
    ''' Register number and series read from one journal row, both kept as text.
    ''' </summary>
    Private Structure structReg
        ''' <summary>
        ''' The register number is kept as the text read from the row, untrimmed.
        ''' </summary>
        Dim numeroRegistro As String
        ''' <summary>
        ''' The series is kept upper-cased, or as a single space when the cell is null.
        ''' </summary>
        Dim serieRegistro As String
    End Structure

    ''' <summary>
    ''' Picks the VAT register number and series for a journal entry from its rows. Returns False,
    ''' leaving both outputs untouched, when dtPrimaNota is Nothing or when an exception occurs. In
    ''' the exception case strMsgErrore receives the exception text; it is not cleared on success.
    ''' Example: rows (nregiva 3, tregiva "A", alfpro "b") and (nregiva 3, tregiva "A", alfpro "c")
    ''' give the single key "3A". The result is then number "3" with series "B", taken from the
    ''' first row, because a row whose key already exists is not stored again.
    ''' </summary>
    Public Shared Function PrimaNota_CercaInfoRegistro(ByVal dtPrimaNota As DataTable,
                                                ByRef numRegistro As String,
                                                ByRef serieRegistro As String,
                                               ByRef strMsgErrore As String) As Boolean
        ' Keyed by number plus type, so one number under two types counts as two registers.
        Dim dictReg As Dictionary(Of String, CLEHHCRAR.structReg) = New Dictionary(Of String, CLEHHCRAR.structReg)
        ' "0" and " " are the values returned for several registers when no row had type "A".
        Dim numRegTrovato As String = "0", serieRegTrovata As String = " "

        ' These three hold the current row's values and are overwritten on each pass.
        Dim numReg As String = "0", sezReg As String = " ", tipoDatoReg As String = " "
        ' reg is set in full for each row before it is stored, so no value from an earlier row
        ' carries into a new entry.
        Dim strChiaveRegistro As String = "", reg As CLEHHCRAR.structReg, strChiaveTrovata As String = ""

        Try
            ' A Nothing table returns False without touching numRegistro, serieRegistro or
            ' strMsgErrore.
            If dtPrimaNota Is Nothing Then
                PrimaNota_CercaInfoRegistro = False
                Exit Function
            End If

            'Recupero il numero registro iva identificativo del registro della cliente/fornitore
            For Each drDatiPrimaNota As DataRow In dtPrimaNota.Rows
                ' Null cells fall back to "0" for the number and to a single space for type and
                ' series. Type and series are upper-cased; the number is not.
                numReg = If(drDatiPrimaNota.IsNull("pn_nregiva"), "0", CStr(drDatiPrimaNota("pn_nregiva")))
                tipoDatoReg = If(drDatiPrimaNota.IsNull("pn_tregiva"), " ", CStr(drDatiPrimaNota("pn_tregiva")).ToUpper())
                sezReg = If(drDatiPrimaNota.IsNull("pn_alfpro"), " ", CStr(drDatiPrimaNota("pn_alfpro")).ToUpper())
                ' Number and type are joined without a separator: number 12 with type "A" gives
                ' "12A".
                strChiaveRegistro = numReg & tipoDatoReg

                ' reg is a Structure, so Add stores a copy. Reusing reg on the next row does not
                ' alter entries already in dictReg.
                reg.numeroRegistro = numReg
                reg.serieRegistro = sezReg
                ' Rows with number 0 or blank are not counted as registers, but they are still
                ' checked for type "A" below.
                If numReg.Trim() <> "" AndAlso numReg.Trim() <> "0" Then
                    If Not dictReg.ContainsKey(strChiaveRegistro) Then
                        dictReg.Add(strChiaveRegistro, reg)
                        strChiaveTrovata = strChiaveRegistro
                    End If

                End If

                ' Every type "A" row overwrites the fallback values, so the last such row wins,
                ' even one whose number is "0".
                If tipoDatoReg = "A" Then
                    ' This runs for every row, even one whose number was rejected above. A type
                    ' "A" row with number "0" still replaces the fallback values.
                    numRegTrovato = numReg
                    serieRegTrovata = sezReg
                End If
            Next

            'Se ho trovato più registri allora non visualizzo nulla, se invece ne ho trovato uno ne uso le informazioni
            If dictReg.Count > 1 Then
                ' Several distinct registers: the last type "A" row is used. If there was no such
                ' row, the result is "0" and " ". Example: keys "3A" and "5V" give number 3 with
                ' the series of the "3A" row.
                numRegistro = numRegTrovato
                serieRegistro = serieRegTrovata
            ElseIf dictReg.Count = 1 Then
                ' With exactly one key, strChiaveTrovata holds that key, since it is set only when
                ' a key is first added.
                numRegistro = dictReg(strChiaveTrovata).numeroRegistro
                serieRegistro = dictReg(strChiaveTrovata).serieRegistro
            Else
                ' No register counted: the fixed "0" and " " are returned even when a type "A" row
                ' set numRegTrovato. Example: a single row (0, "A", "b") gives "0" and " ", not
                ' series "B".
                numRegistro = "0"
                serieRegistro = " "
            End If

            ' The function value is set only here, after the selection. Any exception before this
            ' point leaves it False.
            PrimaNota_CercaInfoRegistro = True
        Catch ex As Exception
            ' The function value stays at its default False on this path.
            strMsgErrore = ex.ToString()
        End Try
    End Function
#End Region

#Region "FATTURE DIFFERITE"
    ''' <summary>
    ''' Same layout as DocMag_CreazioneChiaviSalvataggio without the header job and centre. Here the
    ''' distinct tables are read by position: column 0 must hold the item, job or centre code. Any
    ''' of the three tables may be Nothing.
    ''' </summary>
    Public Shared Function FattDiff_CreazioneChiaviSalvataggio(ByVal codAzienda As String, ByVal codditt As String, ByVal tipork As String, ByVal anno As Integer, ByVal serie As String, ByVal numero As Integer, ByVal contoCliForn As Integer, ByVal ltLeads As List(Of Integer), ByVal dtDistinctArticoli As DataTable, ByVal dtDistinctCommesse As DataTable, ByVal dtDistinctCentri As DataTable, ByVal numRegPN As Integer, ByVal dataRegPN As Date, ByVal bForzaViewDocCliente As Boolean, ByVal bForzaViewDocArticoli As Boolean, ByVal bForzaViewDocCommesse As Boolean, ByVal bForzaViewDocCentri As Boolean, ByVal bForzaViewDocLeads As Boolean, ByRef listaInformazioniSalvataggio As List(Of Utility.ClsInfoSalvataggio)) As Boolean
        Dim infoSalvataggio As Utility.ClsInfoSalvataggio = Nothing
        Dim drCorrente As DataRow = Nothing

        listaInformazioniSalvataggio = New List(Of Utility.ClsInfoSalvataggio)

        ' The testmag header is principal. Unlike DocMag, this builder has no header job or centre
        ' arguments.
        infoSalvataggio = New Utility.ClsInfoSalvataggio()
        infoSalvataggio.bPrincipale = True
        infoSalvataggio.TabellaGestionale = "testmag"
        infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
        infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        infoSalvataggio.ListCampiValore.Add("codditt", codditt)
        infoSalvataggio.ListCampiValore.Add("tm_tipork", tipork)
        infoSalvataggio.ListCampiValore.Add("tm_anno", anno)
        infoSalvataggio.ListCampiValore.Add("tm_serie", serie)
        infoSalvataggio.ListCampiValore.Add("tm_numdoc", numero)
        listaInformazioniSalvataggio.Add(infoSalvataggio)

        infoSalvataggio = New Utility.ClsInfoSalvataggio()
        infoSalvataggio.bPrincipale = False
        infoSalvataggio.ForzaRicerca = bForzaViewDocCliente
        infoSalvataggio.TabellaGestionale = "anagra"
        infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
        infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        infoSalvataggio.ListCampiValore.Add("codditt", codditt)
        infoSalvataggio.ListCampiValore.Add("an_conto", contoCliForn)
        listaInformazioniSalvataggio.Add(infoSalvataggio)

        If Not ltLeads Is Nothing Then
            For Each codLead As Integer In ltLeads
                If codLead > 0 Then
                    infoSalvataggio = New Utility.ClsInfoSalvataggio()
                    infoSalvataggio.bPrincipale = False
                    infoSalvataggio.ForzaRicerca = bForzaViewDocLeads
                    infoSalvataggio.TabellaGestionale = "leads"
                    infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
                    infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
                    infoSalvataggio.ListCampiValore.Add("codditt", codditt)
                    infoSalvataggio.ListCampiValore.Add("le_codlead", codLead)
                    listaInformazioniSalvataggio.Add(infoSalvataggio)
                End If
            Next
        End If

        If Not dtDistinctArticoli Is Nothing Then
            For Each drCorrente In dtDistinctArticoli.Rows
                infoSalvataggio = New Utility.ClsInfoSalvataggio()
                infoSalvataggio.bPrincipale = False
                infoSalvataggio.ForzaRicerca = bForzaViewDocArticoli
                infoSalvataggio.TabellaGestionale = "artico"
                infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
                infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
                infoSalvataggio.ListCampiValore.Add("codditt", codditt)
                ' The item code is read from the first column by position, whatever its name.
                ' Reordering the source query's columns changes which value is stored.
                infoSalvataggio.ListCampiValore.Add("ar_codart", drCorrente(0))
                listaInformazioniSalvataggio.Add(infoSalvataggio)
            Next
        End If

        If Not dtDistinctCommesse Is Nothing Then
            For Each drCorrente In dtDistinctCommesse.Rows
                ' Example: a job table whose first column holds 0 and 12 gives one commess entry
                ' with co_comme "12". The zero test and the stored value read the same column.
                If CInt(drCorrente(0)) <> 0 Then
                    infoSalvataggio = New Utility.ClsInfoSalvataggio()
                    infoSalvataggio.bPrincipale = False
                    infoSalvataggio.ForzaRicerca = bForzaViewDocCommesse
                    infoSalvataggio.TabellaGestionale = "commess"
                    infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
                    infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
                    infoSalvataggio.ListCampiValore.Add("codditt", codditt)
                    infoSalvataggio.ListCampiValore.Add("co_comme", drCorrente(0))
                    listaInformazioniSalvataggio.Add(infoSalvataggio)
                End If

            Next
        End If

        If Not dtDistinctCentri Is Nothing Then
            For Each drCorrente In dtDistinctCentri.Rows
                If CInt(drCorrente(0)) <> 0 Then
                    infoSalvataggio = New Utility.ClsInfoSalvataggio()
                    infoSalvataggio.bPrincipale = False
                    infoSalvataggio.ForzaRicerca = bForzaViewDocCentri
                    infoSalvataggio.TabellaGestionale = "tabcena"
                    infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
                    infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
                    infoSalvataggio.ListCampiValore.Add("codditt", codditt)
                    infoSalvataggio.ListCampiValore.Add("tb_codcena", drCorrente(0))
                    listaInformazioniSalvataggio.Add(infoSalvataggio)
                End If
            Next
        End If

        ' The journal link accepts any non-zero number, and dataRegPN is read only here.
        If numRegPN <> 0 Then
            infoSalvataggio = New Utility.ClsInfoSalvataggio()
            infoSalvataggio.bPrincipale = False
            infoSalvataggio.TabellaGestionale = "prinot"
            infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            infoSalvataggio.ListCampiValore.Add("codditt", codditt)
            infoSalvataggio.ListCampiValore.Add("pn_datreg", Format(dataRegPN, "dd/MM/yyyy"))
            infoSalvataggio.ListCampiValore.Add("pn_numreg", numRegPN)
            listaInformazioniSalvataggio.Add(infoSalvataggio)
        End If

        Return True
    End Function

    ''' <summary>
    ''' Only the deferred-invoice types are filed. Any other type leaves the list empty and still
    ''' returns True. dtDDT must not be Nothing; dtOrdini may be.
    ''' </summary>
    Public Shared Function FattDiff_CreazioneChiaviFascicolazione(ByVal codAzienda As String, ByVal codditt As String, ByVal tipork As String, ByVal anno As Integer, ByVal serie As String, ByVal numero As Integer, ByVal dtDDT As DataTable, ByVal dtOrdini As DataTable, ByVal numRegPN As Integer, ByVal dataRegPN As Date, ByVal nomeFattElettr As String, ByVal idSdi As String, ByRef listaInformazioniFascicolazione As List(Of Utility.ClsInfoSalvataggio)) As Boolean
        Dim infoSalvataggio As Utility.ClsInfoSalvataggio = Nothing

        listaInformazioniFascicolazione = New List(Of Utility.ClsInfoSalvataggio)

        ' tipork must not be Nothing, since ToUpper runs before any case is tested.
        Select Case tipork.ToUpper()
            '--- Fatture differite (spintandosi fino ai corrispettivi) 
            Case "D", "K", "P", "£", "("
                infoSalvataggio = New Utility.ClsInfoSalvataggio()
                infoSalvataggio.bPrincipale = True
                infoSalvataggio.TabellaGestionale = "testmag"
                infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
                infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
                infoSalvataggio.ListCampiValore.Add("codditt", codditt)
                ' tipork is stored as passed, while the match above used its upper-cased copy.
                infoSalvataggio.ListCampiValore.Add("tm_tipork", tipork)
                infoSalvataggio.ListCampiValore.Add("tm_anno", anno)
                infoSalvataggio.ListCampiValore.Add("tm_serie", serie)
                infoSalvataggio.ListCampiValore.Add("tm_numdoc", numero)
                listaInformazioniFascicolazione.Add(infoSalvataggio)

                ' Each transport document adds its header and a movmag entry with no mm_riga, so
                ' that key stops at the document number.
                For index As Integer = 0 To dtDDT.Rows.Count - 1
                    infoSalvataggio = New Utility.ClsInfoSalvataggio()
                    infoSalvataggio.bPrincipale = False
                    infoSalvataggio.TabellaGestionale = "testmag"
                    infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
                    infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
                    infoSalvataggio.ListCampiValore.Add("codditt", codditt)
                    ' Transport-document rows use the codditt argument, while order rows below
                    ' read codditt from each row.
                    infoSalvataggio.ListCampiValore.Add("tm_tipork", dtDDT.Rows(index)("tm_tipork"))
                    infoSalvataggio.ListCampiValore.Add("tm_anno", dtDDT.Rows(index)("tm_anno"))
                    infoSalvataggio.ListCampiValore.Add("tm_serie", dtDDT.Rows(index)("tm_serie"))
                    infoSalvataggio.ListCampiValore.Add("tm_numdoc", dtDDT.Rows(index)("tm_numdoc"))
                    listaInformazioniFascicolazione.Add(infoSalvataggio)

                    infoSalvataggio = New Utility.ClsInfoSalvataggio()
                    infoSalvataggio.bPrincipale = False
                    infoSalvataggio.TabellaGestionale = "movmag"
                    infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
                    infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
                    infoSalvataggio.ListCampiValore.Add("codditt", codditt)
                    ' The movmag entry reuses the same tm_ cells under mm_ names, so a row with
                    ' tm_numdoc 30 gives both tm_numdoc "30" and mm_numdoc "30".
                    infoSalvataggio.ListCampiValore.Add("mm_tipork", dtDDT.Rows(index)("tm_tipork"))
                    infoSalvataggio.ListCampiValore.Add("mm_anno", dtDDT.Rows(index)("tm_anno"))
                    infoSalvataggio.ListCampiValore.Add("mm_serie", dtDDT.Rows(index)("tm_serie"))
                    infoSalvataggio.ListCampiValore.Add("mm_numdoc", dtDDT.Rows(index)("tm_numdoc"))
                    listaInformazioniFascicolazione.Add(infoSalvataggio)
                Next

                ' Order rows take codditt from their own row. Duplicates are not removed: an order
                ' referenced by several rows repeats its testord entry once per row.
                If dtOrdini IsNot Nothing Then
                    For index As Integer = 0 To dtOrdini.Rows.Count - 1
                        infoSalvataggio = New Utility.ClsInfoSalvataggio()
                        infoSalvataggio.bPrincipale = False
                        infoSalvataggio.TabellaGestionale = "testord"
                        infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
                        infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
                        ' codditt comes from the order row itself, so orders from another codditt
                        ' keep their own value in the key.
                        infoSalvataggio.ListCampiValore.Add("codditt", dtOrdini.Rows(index)("codditt"))
                        infoSalvataggio.ListCampiValore.Add("td_tipork", dtOrdini.Rows(index)("mm_ortipo"))
                        infoSalvataggio.ListCampiValore.Add("td_anno", dtOrdini.Rows(index)("mm_oranno"))
                        infoSalvataggio.ListCampiValore.Add("td_serie", dtOrdini.Rows(index)("mm_orserie"))
                        infoSalvataggio.ListCampiValore.Add("td_numord", dtOrdini.Rows(index)("mm_ornum"))
                        listaInformazioniFascicolazione.Add(infoSalvataggio)

                        infoSalvataggio = New Utility.ClsInfoSalvataggio()
                        infoSalvataggio.bPrincipale = False
                        infoSalvataggio.TabellaGestionale = "movord"
                        infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
                        infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
                        infoSalvataggio.ListCampiValore.Add("codditt", dtOrdini.Rows(index)("codditt"))
                        infoSalvataggio.ListCampiValore.Add("mo_tipork", dtOrdini.Rows(index)("mm_ortipo"))
                        infoSalvataggio.ListCampiValore.Add("mo_anno", dtOrdini.Rows(index)("mm_oranno"))
                        infoSalvataggio.ListCampiValore.Add("mo_serie", dtOrdini.Rows(index)("mm_orserie"))
                        infoSalvataggio.ListCampiValore.Add("mo_numord", dtOrdini.Rows(index)("mm_ornum"))
                        ' mo_riga comes from mm_orriga, so different lines of one order stay
                        ' distinct while their testord entry repeats.
                        infoSalvataggio.ListCampiValore.Add("mo_riga", dtOrdini.Rows(index)("mm_orriga"))
                        listaInformazioniFascicolazione.Add(infoSalvataggio)
                    Next
                End If

                ' As in DocMag_CreazioneChiaviFascicolazione, only a positive registration number
                ' is linked.
                If numRegPN > 0 Then
                    infoSalvataggio = New Utility.ClsInfoSalvataggio()
                    infoSalvataggio.bPrincipale = False
                    infoSalvataggio.TabellaGestionale = "prinot"
                    infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
                    infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
                    infoSalvataggio.ListCampiValore.Add("codditt", codditt)
                    infoSalvataggio.ListCampiValore.Add("pn_datreg", Format(dataRegPN, "dd/MM/yyyy"))
                    infoSalvataggio.ListCampiValore.Add("pn_numreg", numRegPN)
                    listaInformazioniFascicolazione.Add(infoSalvataggio)
                End If

                ' nomeFattElettr must not be Nothing here either. A blank or spaces-only name
                ' skips the e-invoice link.
                If nomeFattElettr.Trim() <> "" Then
                    infoSalvataggio = New Utility.ClsInfoSalvataggio()
                    infoSalvataggio.bPrincipale = False
                    infoSalvataggio.TabellaGestionale = "HHNTSPJ_FEPA_Fatture"
                    infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
                    infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
                    infoSalvataggio.ListCampiValore.Add("codditt", codditt)
                    infoSalvataggio.ListCampiValore.Add("ie_nome_fattura", nomeFattElettr)
                    infoSalvataggio.ListCampiValore.Add("ie_id_sdi", idSdi)
                    listaInformazioniFascicolazione.Add(infoSalvataggio)
                End If

        End Select

        Return True
    End Function
#End Region

#Region "Agenti"
    Public Shared Function Agenti_CreazioneChiaviSalvataggio(ByVal codAzienda As String, ByVal codditt As String, ByVal codAgente As Integer, ByRef listaInformazioniSalvataggio As List(Of Utility.ClsInfoSalvataggio)) As Boolean
        Dim infoSalvataggio As Utility.ClsInfoSalvataggio = Nothing

        listaInformazioniSalvataggio = New List(Of Utility.ClsInfoSalvataggio)

        infoSalvataggio = New Utility.ClsInfoSalvataggio()
        ' A single principal tabcage entry keyed by tb_codcage. No related entries are added.
        infoSalvataggio.bPrincipale = True
        infoSalvataggio.TabellaGestionale = "tabcage"
        infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
        infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        infoSalvataggio.ListCampiValore.Add("codditt", codditt)
        infoSalvataggio.ListCampiValore.Add("tb_codcage", codAgente)
        listaInformazioniSalvataggio.Add(infoSalvataggio)

        Return True
    End Function
#End Region

#Region "RDA"
    ''' <summary>
    ''' The number is stored under td_numrda, not td_numord as in the order and offer builders.
    ''' </summary>
    Public Shared Function RDA_CreazioneChiaviSalvataggio(ByVal codAzienda As String, ByVal codditt As String, ByVal tipork As String, ByVal anno As Integer, ByVal serie As String, ByVal numero As Integer, ByRef listaInformazioniSalvataggio As List(Of Utility.ClsInfoSalvataggio)) As Boolean
        Dim infoSalvataggio As Utility.ClsInfoSalvataggio = Nothing

        listaInformazioniSalvataggio = New List(Of Utility.ClsInfoSalvataggio)

        infoSalvataggio = New Utility.ClsInfoSalvataggio()
        infoSalvataggio.bPrincipale = True
        ' A single principal testrda entry. No customers, items or jobs are linked for the
        ' request.
        infoSalvataggio.TabellaGestionale = "testrda"
        infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
        infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        infoSalvataggio.ListCampiValore.Add("codditt", codditt)
        infoSalvataggio.ListCampiValore.Add("td_tipork", tipork)
        infoSalvataggio.ListCampiValore.Add("td_anno", anno)
        infoSalvataggio.ListCampiValore.Add("td_serie", serie)
        infoSalvataggio.ListCampiValore.Add("td_numrda", numero)
        listaInformazioniSalvataggio.Add(infoSalvataggio)

        Return True
    End Function
#End Region

#Region "Richiesta d'offerta"
    Public Shared Function RDO_CreazioneChiaviSalvataggio(ByVal codAzienda As String, ByVal codditt As String, ByVal tipork As String, ByVal anno As Integer, ByVal serie As String, ByVal numero As Integer, ByRef listaInformazioniSalvataggio As List(Of Utility.ClsInfoSalvataggio)) As Boolean
        Dim infoSalvataggio As Utility.ClsInfoSalvataggio = Nothing

        listaInformazioniSalvataggio = New List(Of Utility.ClsInfoSalvataggio)

        infoSalvataggio = New Utility.ClsInfoSalvataggio()
        infoSalvataggio.bPrincipale = True
        ' The four key columns all carry the to_rdo prefix. It is one principal entry with no
        ' related ones.
        infoSalvataggio.TabellaGestionale = "testrdo"
        infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
        infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        infoSalvataggio.ListCampiValore.Add("codditt", codditt)
        infoSalvataggio.ListCampiValore.Add("to_rdotipork", tipork)
        infoSalvataggio.ListCampiValore.Add("to_rdoanno", anno)
        infoSalvataggio.ListCampiValore.Add("to_rdoserie", serie)
        infoSalvataggio.ListCampiValore.Add("to_rdonum", numero)
        listaInformazioniSalvataggio.Add(infoSalvataggio)

        Return True
    End Function
#End Region

#Region "CRM_OFFERTE"
    ''' <summary>
    ''' With bQualsiasiRevisione True, td_vers is left out, so the key is not bound to one revision.
    ''' Lead and customer/supplier are linked only when positive. dtDistinctArticoli must not be
    ''' Nothing, and each of its rows supplies its own codditt and ec_codart.
    ''' </summary>
    Public Shared Function CRM_Offerte_CreazioneChiaviSalvataggio(ByVal codAzienda As String, ByVal codditt As String, ByVal tipork As String, ByVal anno As Integer, ByVal serie As String, ByVal numero As Integer, ByVal versione As Integer, ByVal codLead As Integer, ByVal contoCliForn As Integer, ByVal dtDistinctArticoli As DataTable, ByVal bQualsiasiRevisione As Boolean, ByVal bForzaViewDocLead As Boolean, ByVal bForzaViewDocCliente As Boolean, ByVal bForzaViewDocArticoli As Boolean, ByRef listaInformazioniSalvataggio As List(Of Utility.ClsInfoSalvataggio)) As Boolean
        Dim infoSalvataggio As Utility.ClsInfoSalvataggio = Nothing
        Dim drCorrente As DataRow = Nothing

        listaInformazioniSalvataggio = New List(Of Utility.ClsInfoSalvataggio)

        infoSalvataggio = New Utility.ClsInfoSalvataggio()
        infoSalvataggio.bPrincipale = True
        ' The offer header uses td_numord like testord, so an offer key and an order key with
        ' equal values differ only in table name and, when present, td_vers.
        infoSalvataggio.TabellaGestionale = "testoff"
        infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
        infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        infoSalvataggio.ListCampiValore.Add("codditt", codditt)
        infoSalvataggio.ListCampiValore.Add("td_tipork", tipork)
        infoSalvataggio.ListCampiValore.Add("td_anno", anno)
        infoSalvataggio.ListCampiValore.Add("td_serie", serie)
        infoSalvataggio.ListCampiValore.Add("td_numord", numero)
        ' Example: versione 2 with bQualsiasiRevisione False adds td_vers "2", giving seven pairs.
        ' With True the entry has six pairs and no version.
        If Not bQualsiasiRevisione Then infoSalvataggio.ListCampiValore.Add("td_vers", versione)
        listaInformazioniSalvataggio.Add(infoSalvataggio)

        ' A single lead code, not a list; only a positive code is linked.
        If codLead > 0 Then
            infoSalvataggio = New Utility.ClsInfoSalvataggio()
            infoSalvataggio.bPrincipale = False
            infoSalvataggio.ForzaRicerca = bForzaViewDocLead
            infoSalvataggio.TabellaGestionale = "leads"
            infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            infoSalvataggio.ListCampiValore.Add("codditt", codditt)
            infoSalvataggio.ListCampiValore.Add("le_codlead", codLead)
            listaInformazioniSalvataggio.Add(infoSalvataggio)
        End If

        ' The customer/supplier is linked only when positive, while the Ordini and DocMag builders
        ' always add it.
        If contoCliForn > 0 Then
            infoSalvataggio = New Utility.ClsInfoSalvataggio()
            infoSalvataggio.bPrincipale = False
            infoSalvataggio.ForzaRicerca = bForzaViewDocCliente
            infoSalvataggio.TabellaGestionale = "anagra"
            infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            infoSalvataggio.ListCampiValore.Add("codditt", codditt)
            infoSalvataggio.ListCampiValore.Add("an_conto", contoCliForn)
            listaInformazioniSalvataggio.Add(infoSalvataggio)
        End If

        For Each drCorrente In dtDistinctArticoli.Rows
            infoSalvataggio = New Utility.ClsInfoSalvataggio()
            infoSalvataggio.bPrincipale = False
            infoSalvataggio.ForzaRicerca = bForzaViewDocArticoli
            infoSalvataggio.TabellaGestionale = "artico"
            infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            ' Each item entry takes codditt from its own row. A DBNull in codditt or ec_codart
            ' throws on conversion.
            infoSalvataggio.ListCampiValore.Add("codditt", drCorrente("codditt"))
            infoSalvataggio.ListCampiValore.Add("ar_codart", drCorrente("ec_codart"))
            listaInformazioniSalvataggio.Add(infoSalvataggio)
        Next
        Return True
    End Function

    ''' <summary>
    ''' Neither key carries a version field. dtCorpo must not be Nothing, and each of its rows adds
    ''' one movoff entry keyed by its ec_riga.
    ''' </summary>
    Public Shared Function CRM_Offerte_CreazioneChiaviFascicolazione(ByVal codAzienda As String, ByVal codditt As String, ByVal tipork As String, ByVal anno As Integer, ByVal serie As String, ByVal numero As Integer, ByVal dtCorpo As DataTable, ByRef listaInformazioniFascicolazione As List(Of Utility.ClsInfoSalvataggio)) As Boolean
        Dim infoSalvataggio As Utility.ClsInfoSalvataggio = Nothing

        listaInformazioniFascicolazione = New List(Of Utility.ClsInfoSalvataggio)

        infoSalvataggio = New Utility.ClsInfoSalvataggio()
        infoSalvataggio.bPrincipale = True
        infoSalvataggio.TabellaGestionale = "testoff"
        infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
        infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        infoSalvataggio.ListCampiValore.Add("codditt", codditt)
        infoSalvataggio.ListCampiValore.Add("td_tipork", tipork)
        infoSalvataggio.ListCampiValore.Add("td_anno", anno)
        infoSalvataggio.ListCampiValore.Add("td_serie", serie)
        infoSalvataggio.ListCampiValore.Add("td_numord", numero)
        listaInformazioniFascicolazione.Add(infoSalvataggio)
        ' Example: two body rows give three entries, the testoff header and then two movoff lines.
        ' This method takes no version parameter.
        For index As Integer = 0 To dtCorpo.Rows.Count - 1
            infoSalvataggio = New Utility.ClsInfoSalvataggio()
            infoSalvataggio.bPrincipale = False
            infoSalvataggio.TabellaGestionale = "movoff"
            infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            infoSalvataggio.ListCampiValore.Add("codditt", codditt)
            ' The movoff line uses the same mo_ field names as movord; only the table name tells
            ' the two apart.
            infoSalvataggio.ListCampiValore.Add("mo_tipork", tipork)
            infoSalvataggio.ListCampiValore.Add("mo_anno", anno)
            infoSalvataggio.ListCampiValore.Add("mo_serie", serie)
            infoSalvataggio.ListCampiValore.Add("mo_numord", numero)
            infoSalvataggio.ListCampiValore.Add("mo_riga", dtCorpo.Rows(index)("ec_riga"))
            listaInformazioniFascicolazione.Add(infoSalvataggio)
        Next

        Return True
    End Function

    ''' <summary>
    ''' Offer line as principal. bQualsiasiRevisione drops the version from both the line key and
    ''' the header key. The item entry is added even for a blank code, and lead and
    ''' customer/supplier only when positive.
    ''' </summary>
    Public Shared Function CRM_OfferteRiga_CreazioneChiaviSalvataggio(ByVal codAzienda As String, ByVal codditt As String, ByVal tipork As String, ByVal anno As Integer, ByVal serie As String, ByVal numero As Integer, ByVal versione As Integer, ByVal riga As Integer, ByVal codLead As Integer, ByVal contoCliForn As Integer, ByVal codArticolo As String, ByVal bCollegaTestata As Boolean, ByVal bQualsiasiRevisione As Boolean, ByVal bForzaViewDocArticoli As Boolean, ByRef listaInformazioniSalvataggio As List(Of Utility.ClsInfoSalvataggio)) As Boolean
        Dim infoSalvataggio As Utility.ClsInfoSalvataggio = Nothing

        listaInformazioniSalvataggio = New List(Of Utility.ClsInfoSalvataggio)

        infoSalvataggio = New Utility.ClsInfoSalvataggio()
        infoSalvataggio.bPrincipale = True
        ' The offer line is principal, keyed down to mo_riga.
        infoSalvataggio.TabellaGestionale = "movoff"
        infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
        infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        infoSalvataggio.ListCampiValore.Add("codditt", codditt)
        infoSalvataggio.ListCampiValore.Add("mo_tipork", tipork)
        infoSalvataggio.ListCampiValore.Add("mo_anno", anno)
        infoSalvataggio.ListCampiValore.Add("mo_serie", serie)
        infoSalvataggio.ListCampiValore.Add("mo_numord", numero)
        ' mo_vers goes between mo_numord and mo_riga, and only when bQualsiasiRevisione is False.
        If Not bQualsiasiRevisione Then infoSalvataggio.ListCampiValore.Add("mo_vers", versione)
        infoSalvataggio.ListCampiValore.Add("mo_riga", riga)
        listaInformazioniSalvataggio.Add(infoSalvataggio)

        If bCollegaTestata Then
            infoSalvataggio = New Utility.ClsInfoSalvataggio()
            infoSalvataggio.bPrincipale = False
            infoSalvataggio.TabellaGestionale = "testoff"
            infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            infoSalvataggio.ListCampiValore.Add("codditt", codditt)
            infoSalvataggio.ListCampiValore.Add("td_tipork", tipork)
            infoSalvataggio.ListCampiValore.Add("td_anno", anno)
            infoSalvataggio.ListCampiValore.Add("td_serie", serie)
            ' Here td_vers is added before td_numord, the reverse of
            ' CRM_Offerte_CreazioneChiaviSalvataggio. The set of pairs is the same.
            If Not bQualsiasiRevisione Then infoSalvataggio.ListCampiValore.Add("td_vers", versione)
            infoSalvataggio.ListCampiValore.Add("td_numord", numero)
            listaInformazioniSalvataggio.Add(infoSalvataggio)
        End If

        ' The lead and customer/supplier entries here set no ForzaRicerca. Only the item entry
        ' takes a caller flag.
        If codLead > 0 Then
            infoSalvataggio = New Utility.ClsInfoSalvataggio()
            infoSalvataggio.bPrincipale = False
            infoSalvataggio.TabellaGestionale = "leads"
            infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            infoSalvataggio.ListCampiValore.Add("codditt", codditt)
            infoSalvataggio.ListCampiValore.Add("le_codlead", codLead)
            listaInformazioniSalvataggio.Add(infoSalvataggio)
        End If

        If contoCliForn > 0 Then
            infoSalvataggio = New Utility.ClsInfoSalvataggio()
            infoSalvataggio.bPrincipale = False
            infoSalvataggio.TabellaGestionale = "anagra"
            infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            infoSalvataggio.ListCampiValore.Add("codditt", codditt)
            infoSalvataggio.ListCampiValore.Add("an_conto", contoCliForn)
            listaInformazioniSalvataggio.Add(infoSalvataggio)
        End If

        ' The item entry is added for any codArticolo, an empty one included.
        infoSalvataggio = New Utility.ClsInfoSalvataggio()
        infoSalvataggio.bPrincipale = False
        infoSalvataggio.ForzaRicerca = bForzaViewDocArticoli
        infoSalvataggio.TabellaGestionale = "artico"
        infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
        infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        infoSalvataggio.ListCampiValore.Add("codditt", codditt)
        infoSalvataggio.ListCampiValore.Add("ar_codart", codArticolo)
        listaInformazioniSalvataggio.Add(infoSalvataggio)

        Return True
    End Function

    ''' <summary>
    ''' Filing key for one offer line: the line is principal and the header follows. Both entries
    ''' are always added, and neither carries a version.
    ''' </summary>
    Public Shared Function CRM_OfferteRiga_CreazioneChiaviFascicolazione(ByVal codAzienda As String, ByVal codditt As String, ByVal tipork As String, ByVal anno As Integer, ByVal serie As String, ByVal numero As Integer, ByVal riga As Integer, ByRef listaInformazioniFascicolazione As List(Of Utility.ClsInfoSalvataggio)) As Boolean
        Dim infoSalvataggio As Utility.ClsInfoSalvataggio = Nothing

        listaInformazioniFascicolazione = New List(Of Utility.ClsInfoSalvataggio)

        infoSalvataggio = New Utility.ClsInfoSalvataggio()
        infoSalvataggio.bPrincipale = True
        infoSalvataggio.TabellaGestionale = "movoff"
        infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
        infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        infoSalvataggio.ListCampiValore.Add("codditt", codditt)
        infoSalvataggio.ListCampiValore.Add("mo_tipork", tipork)
        infoSalvataggio.ListCampiValore.Add("mo_anno", anno)
        infoSalvataggio.ListCampiValore.Add("mo_serie", serie)
        infoSalvataggio.ListCampiValore.Add("mo_numord", numero)
        infoSalvataggio.ListCampiValore.Add("mo_riga", riga)
        listaInformazioniFascicolazione.Add(infoSalvataggio)

        infoSalvataggio = New Utility.ClsInfoSalvataggio()
        infoSalvataggio.bPrincipale = False
        infoSalvataggio.TabellaGestionale = "testoff"
        infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
        infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        infoSalvataggio.ListCampiValore.Add("codditt", codditt)
        infoSalvataggio.ListCampiValore.Add("td_tipork", tipork)
        infoSalvataggio.ListCampiValore.Add("td_anno", anno)
        infoSalvataggio.ListCampiValore.Add("td_serie", serie)
        infoSalvataggio.ListCampiValore.Add("td_numord", numero)
        listaInformazioniFascicolazione.Add(infoSalvataggio)

        Return True
    End Function

    ''' <summary>
    ''' The key stops at the version and carries no mo_riga. mo_vers is always included here.
    ''' </summary>
    Public Shared Function CRM_OfferteRigaAll_CreazioneChiaviSalvataggio(ByVal codAzienda As String, ByVal codditt As String, ByVal tipork As String, ByVal anno As Integer, ByVal serie As String, ByVal numero As Integer, ByVal versione As Integer, ByRef listaInformazioniSalvataggio As List(Of Utility.ClsInfoSalvataggio)) As Boolean
        Dim infoSalvataggio As Utility.ClsInfoSalvataggio = Nothing

        listaInformazioniSalvataggio = New List(Of Utility.ClsInfoSalvataggio)

        infoSalvataggio = New Utility.ClsInfoSalvataggio()
        infoSalvataggio.bPrincipale = True
        infoSalvataggio.TabellaGestionale = "movoff"
        infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
        infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        infoSalvataggio.ListCampiValore.Add("codditt", codditt)
        infoSalvataggio.ListCampiValore.Add("mo_tipork", tipork)
        infoSalvataggio.ListCampiValore.Add("mo_anno", anno)
        infoSalvataggio.ListCampiValore.Add("mo_serie", serie)
        infoSalvataggio.ListCampiValore.Add("mo_numord", numero)
        ' mo_vers is always present here, so versione 0 gives mo_vers "0".
        infoSalvataggio.ListCampiValore.Add("mo_vers", versione)
        listaInformazioniSalvataggio.Add(infoSalvataggio)

        Return True
    End Function
#End Region

#Region "CRM_LEADS"

    ''' <summary>
    ''' The customer/supplier of the lead is linked only when positive, and always with ForzaRicerca
    ''' True.
    ''' </summary>
    Public Shared Function CRM_Leads_CreazioneChiaviSalvataggio(ByVal codAzienda As String, ByVal codditt As String, ByVal codLead As Integer, ByVal contoCliForn As Integer, ByRef listaInformazioniSalvataggio As List(Of Utility.ClsInfoSalvataggio)) As Boolean
        Dim infoSalvataggio As Utility.ClsInfoSalvataggio = Nothing

        listaInformazioniSalvataggio = New List(Of Utility.ClsInfoSalvataggio)

        infoSalvataggio = New Utility.ClsInfoSalvataggio()
        infoSalvataggio.bPrincipale = True
        ' The lead is principal. Its code is not range-checked, so 0 gives le_codlead "0".
        infoSalvataggio.TabellaGestionale = "leads"
        infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
        infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        infoSalvataggio.ListCampiValore.Add("codditt", codditt)
        infoSalvataggio.ListCampiValore.Add("le_codlead", codLead)
        listaInformazioniSalvataggio.Add(infoSalvataggio)

        If contoCliForn > 0 Then
            infoSalvataggio = New Utility.ClsInfoSalvataggio()
            infoSalvataggio.bPrincipale = False
            ' ForzaRicerca is fixed to True, not taken from a caller flag.
            infoSalvataggio.ForzaRicerca = True
            infoSalvataggio.TabellaGestionale = "anagra"
            infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            infoSalvataggio.ListCampiValore.Add("codditt", codditt)
            infoSalvataggio.ListCampiValore.Add("an_conto", contoCliForn)
            listaInformazioniSalvataggio.Add(infoSalvataggio)

        End If

        Return True
    End Function

#End Region

#Region "CRM_Opportunità"
    ''' <summary>
    ''' The lead entry is added even when codLead is 0 or below. codArticolo must not be Nothing; a
    ''' blank or spaces-only code skips the item link.
    ''' </summary>
    Public Shared Function CRM_Opportunita_CreazioneChiaviSalvataggio(ByVal codAzienda As String, ByVal codditt As String, ByVal codOpportunita As Integer, ByVal codLead As Integer, ByVal codArticolo As String, ByVal contoCliForn As Integer, ByRef listaInformazioniSalvataggio As List(Of Utility.ClsInfoSalvataggio)) As Boolean
        Dim infoSalvataggio As Utility.ClsInfoSalvataggio = Nothing

        listaInformazioniSalvataggio = New List(Of Utility.ClsInfoSalvataggio)

        ' New without parentheses calls the same parameterless constructor as New with ().
        infoSalvataggio = New Utility.ClsInfoSalvataggio
        infoSalvataggio.bPrincipale = True
        infoSalvataggio.TabellaGestionale = "opportun"
        infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
        infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        infoSalvataggio.ListCampiValore.Add("codditt", codditt)
        infoSalvataggio.ListCampiValore.Add("op_codoppo", codOpportunita)
        listaInformazioniSalvataggio.Add(infoSalvataggio)

        infoSalvataggio = New Utility.ClsInfoSalvataggio
        infoSalvataggio.bPrincipale = False
        infoSalvataggio.TabellaGestionale = "leads"
        infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
        infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        infoSalvataggio.ListCampiValore.Add("codditt", codditt)
        ' codLead 0 still gives an entry with le_codlead "0".
        infoSalvataggio.ListCampiValore.Add("le_codlead", codLead)
        listaInformazioniSalvataggio.Add(infoSalvataggio)

        If codArticolo.Trim() <> "" Then
            infoSalvataggio = New Utility.ClsInfoSalvataggio
            infoSalvataggio.bPrincipale = False
            infoSalvataggio.TabellaGestionale = "artico"
            infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            infoSalvataggio.ListCampiValore.Add("codditt", codditt)
            infoSalvataggio.ListCampiValore.Add("ar_codart", codArticolo)
            listaInformazioniSalvataggio.Add(infoSalvataggio)
        End If

        ' The customer/supplier is added last and only for a positive account.
        If contoCliForn > 0 Then
            infoSalvataggio = New Utility.ClsInfoSalvataggio
            infoSalvataggio.bPrincipale = False
            infoSalvataggio.TabellaGestionale = "anagra"
            infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            infoSalvataggio.ListCampiValore.Add("codditt", codditt)
            infoSalvataggio.ListCampiValore.Add("an_conto", contoCliForn)
            listaInformazioniSalvataggio.Add(infoSalvataggio)
        End If

        Return True
    End Function
#End Region

#Region "CRM_Attività"
    ''' <summary>
    ''' As in the opportunity builder, the lead entry is unconditional and the customer/supplier is
    ''' linked only when positive.
    ''' </summary>
    Public Shared Function CRM_Attivita_CreazioneChiaviSalvataggio(ByVal codAzienda As String, ByVal codditt As String, ByVal codAttivita As Integer, ByVal codLead As Integer, ByVal contoCliForn As Integer, ByRef listaInformazioniSalvataggio As List(Of Utility.ClsInfoSalvataggio)) As Boolean
        Dim infoSalvataggio As Utility.ClsInfoSalvataggio = Nothing

        listaInformazioniSalvataggio = New List(Of Utility.ClsInfoSalvataggio)

        infoSalvataggio = New Utility.ClsInfoSalvataggio()
        infoSalvataggio.bPrincipale = True
        ' A principal cract entry keyed by ca_codcrac.
        infoSalvataggio.TabellaGestionale = "cract"
        infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
        infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        infoSalvataggio.ListCampiValore.Add("codditt", codditt)
        infoSalvataggio.ListCampiValore.Add("ca_codcrac", codAttivita)
        listaInformazioniSalvataggio.Add(infoSalvataggio)

        infoSalvataggio = New Utility.ClsInfoSalvataggio
        infoSalvataggio.bPrincipale = False
        infoSalvataggio.TabellaGestionale = "leads"
        infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
        infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        infoSalvataggio.ListCampiValore.Add("codditt", codditt)
        ' The lead entry is added in every case, so codLead 0 gives le_codlead "0".
        infoSalvataggio.ListCampiValore.Add("le_codlead", codLead)
        listaInformazioniSalvataggio.Add(infoSalvataggio)

        If contoCliForn > 0 Then
            infoSalvataggio = New Utility.ClsInfoSalvataggio
            infoSalvataggio.bPrincipale = False
            infoSalvataggio.TabellaGestionale = "anagra"
            infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            infoSalvataggio.ListCampiValore.Add("codditt", codditt)
            infoSalvataggio.ListCampiValore.Add("an_conto", contoCliForn)
            listaInformazioniSalvataggio.Add(infoSalvataggio)
        End If

        Return True
    End Function
#End Region

#Region "CENTRI DI COSTO CRM"
    Public Shared Function CentriDiCosto_CreazioneChiaviSalvataggio(ByVal codAzienda As String, ByVal codditt As String, ByVal codCentro As Integer, ByRef listaInformazioniSalvataggio As List(Of Utility.ClsInfoSalvataggio)) As Boolean
        Dim infoSalvataggio As Utility.ClsInfoSalvataggio = Nothing

        listaInformazioniSalvataggio = New List(Of Utility.ClsInfoSalvataggio)

        infoSalvataggio = New Utility.ClsInfoSalvataggio()
        infoSalvataggio.bPrincipale = True
        ' The principal tabcena entry has the same pairs the document builders use for a related
        ' centre, so equal codes give equal pairs.
        infoSalvataggio.TabellaGestionale = "tabcena"
        infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
        infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        infoSalvataggio.ListCampiValore.Add("codditt", codditt)
        infoSalvataggio.ListCampiValore.Add("tb_codcena", codCentro)
        listaInformazioniSalvataggio.Add(infoSalvataggio)

        Return True
    End Function
#End Region

#Region "Reclami"
    ''' <summary>
    ''' The principal key always carries all eleven claim fields, zeros and empty strings included.
    ''' The side entries set ForzaRicerca False explicitly. codArticolo must not be Nothing.
    ''' </summary>
    Public Shared Function Reclami_CreazioneChiaviSalvataggio(ByVal codAzienda As String, ByVal codditt As String, ByVal numero As Integer, ByVal tipork As String, ByVal anno As Integer, ByVal serie As String, ByVal numdoc As Integer, ByVal riga As Integer, ByVal causale As Integer, ByVal numero_interno As String, ByVal codiceRNC As Integer, ByVal conto As Integer, ByVal codArticolo As String, ByVal codCommessa As Integer, ByRef listaInformazioniSalvataggio As List(Of Utility.ClsInfoSalvataggio)) As Boolean
        Dim infoSalvataggio As Utility.ClsInfoSalvataggio = Nothing

        listaInformazioniSalvataggio = New List(Of Utility.ClsInfoSalvataggio)

        infoSalvataggio = New Utility.ClsInfoSalvataggio()
        infoSalvataggio.bPrincipale = True
        infoSalvataggio.TabellaGestionale = "reclami"
        infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
        infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        infoSalvataggio.ListCampiValore.Add("codditt", codditt)
        ' Every claim field goes in unchecked. For example, numero_interno "" gives
        ' rf_numero_interno "".
        infoSalvataggio.ListCampiValore.Add("rf_numero", numero)
        infoSalvataggio.ListCampiValore.Add("rf_tipork", tipork)
        infoSalvataggio.ListCampiValore.Add("rf_anno", anno)
        infoSalvataggio.ListCampiValore.Add("rf_serie", serie)
        infoSalvataggio.ListCampiValore.Add("rf_numdoc", numdoc)
        infoSalvataggio.ListCampiValore.Add("rf_riga", riga)
        infoSalvataggio.ListCampiValore.Add("rf_causale", causale)
        infoSalvataggio.ListCampiValore.Add("rf_numero_interno", numero_interno)
        infoSalvataggio.ListCampiValore.Add("rf_codiceRNC", codiceRNC)
        listaInformazioniSalvataggio.Add(infoSalvataggio)

        ' The test is <> 0, so a negative account is linked.
        If conto <> 0 Then
            infoSalvataggio = New Utility.ClsInfoSalvataggio()
            infoSalvataggio.bPrincipale = False
            infoSalvataggio.ForzaRicerca = False
            infoSalvataggio.TabellaGestionale = "anagra"
            infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            infoSalvataggio.ListCampiValore.Add("codditt", codditt)
            infoSalvataggio.ListCampiValore.Add("an_conto", conto)
            listaInformazioniSalvataggio.Add(infoSalvataggio)
        End If

        ' Trim makes a spaces-only code count as blank, so no item entry is added for it.
        If codArticolo.Trim() <> "" Then
            infoSalvataggio = New Utility.ClsInfoSalvataggio()
            infoSalvataggio.bPrincipale = False
            infoSalvataggio.TabellaGestionale = "artico"
            infoSalvataggio.ForzaRicerca = False
            infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            infoSalvataggio.ListCampiValore.Add("codditt", codditt)
            infoSalvataggio.ListCampiValore.Add("ar_codart", codArticolo)
            listaInformazioniSalvataggio.Add(infoSalvataggio)
        End If

        ' Same <> 0 rule for the job.
        If codCommessa <> 0 Then
            infoSalvataggio = New Utility.ClsInfoSalvataggio()
            infoSalvataggio.bPrincipale = False
            infoSalvataggio.ForzaRicerca = False
            infoSalvataggio.TabellaGestionale = "commess"
            infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            infoSalvataggio.ListCampiValore.Add("codditt", codditt)
            infoSalvataggio.ListCampiValore.Add("co_comme", codCommessa)
            listaInformazioniSalvataggio.Add(infoSalvataggio)
        End If

        Return True
    End Function


#End Region

#Region "Visita ispettiva"

    Public Shared Function VisitaIspettiva_CreazioneChiaviSalvataggio(ByVal codAzienda As String, ByVal codditt As String, ByVal conto As Integer, ByVal anno As Integer, ByVal progressivo As Integer, ByRef listaInformazioniSalvataggio As List(Of Utility.ClsInfoSalvataggio)) As Boolean
        Dim infoSalvataggio As Utility.ClsInfoSalvataggio = Nothing

        listaInformazioniSalvataggio = New List(Of Utility.ClsInfoSalvataggio)

        infoSalvataggio = New Utility.ClsInfoSalvataggio()
        infoSalvataggio.bPrincipale = True
        ' The key is account, year and progressive number plus Principale "S", the marker also
        ' used by the lot, certification and supplier-rating builders.
        infoSalvataggio.TabellaGestionale = "hh_visite_ispettive"
        infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
        infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        infoSalvataggio.ListCampiValore.Add("codditt", codditt)
        infoSalvataggio.ListCampiValore.Add("hh_conto", conto)
        infoSalvataggio.ListCampiValore.Add("hh_anno", anno)
        infoSalvataggio.ListCampiValore.Add("hh_progr", progressivo)
        infoSalvataggio.ListCampiValore.Add("Principale", "S")
        listaInformazioniSalvataggio.Add(infoSalvataggio)

        Return True

    End Function

#End Region

#Region "Certificazioni"
    ''' <summary>
    ''' Keys the view veltadex_vw_hh_certif. tb_datda uses the same dd/MM/yyyy text as the journal
    ''' dates, so it follows the current culture's date separator.
    ''' </summary>
    Public Shared Function Certificazione_CreazioneChiaviSalvataggio(ByVal codAzienda As String, ByVal codditt As String, ByVal anno As Integer, ByVal fornitore As Integer, ByVal codhhct As String, datda As Date, ByRef listaInformazioniSalvataggio As List(Of Utility.ClsInfoSalvataggio)) As Boolean
        Dim infoSalvataggio As Utility.ClsInfoSalvataggio = Nothing

        listaInformazioniSalvataggio = New List(Of Utility.ClsInfoSalvataggio)

        infoSalvataggio = New Utility.ClsInfoSalvataggio()
        infoSalvataggio.bPrincipale = True
        infoSalvataggio.TabellaGestionale = "veltadex_vw_hh_certif"
        infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
        infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        infoSalvataggio.ListCampiValore.Add("codditt", codditt)
        ' Supplier is added before year, the reverse of the parameter order; the pairs are the
        ' same whatever order they go in.
        infoSalvataggio.ListCampiValore.Add("tb_fornitore", fornitore)
        infoSalvataggio.ListCampiValore.Add("tb_anno", anno)
        ' codhhct is stored as given, with no trim or blank check.
        infoSalvataggio.ListCampiValore.Add("tb_codhhct", codhhct)
        infoSalvataggio.ListCampiValore.Add("tb_datda", Format(datda, "dd/MM/yyyy"))
        infoSalvataggio.ListCampiValore.Add("Principale", "S")
        listaInformazioniSalvataggio.Add(infoSalvataggio)

        Return True
    End Function

#End Region

#Region "Valutazione Fornitore"
    Public Shared Function ValutazioneFornitore_CreazioneChiaviSalvataggio(ByVal codAzienda As String, ByVal codditt As String, ByVal anno As Integer, ByVal conto As Integer, ByRef listaInformazioniSalvataggio As List(Of Utility.ClsInfoSalvataggio)) As Boolean
        Dim infoSalvataggio As Utility.ClsInfoSalvataggio = Nothing

        listaInformazioniSalvataggio = New List(Of Utility.ClsInfoSalvataggio)

        infoSalvataggio = New Utility.ClsInfoSalvataggio()
        infoSalvataggio.bPrincipale = True
        ' A single principal entry keyed by va_conto and va_anno with Principale "S".
        infoSalvataggio.TabellaGestionale = "veltadex_vw_valutaz"
        infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
        infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        infoSalvataggio.ListCampiValore.Add("codditt", codditt)
        infoSalvataggio.ListCampiValore.Add("va_conto", conto)
        infoSalvataggio.ListCampiValore.Add("va_anno", anno)
        infoSalvataggio.ListCampiValore.Add("Principale", "S")
        listaInformazioniSalvataggio.Add(infoSalvataggio)

        Return True
    End Function
#End Region

#Region "Fattura Elettronica"
    Public Shared Function FattElettrPassive_CreazioneChiaviSalvataggio(ByVal codAzienda As String, ByVal codditt As String, ByVal nomeFattura As String, ByVal idSdi As String, ByRef listaInformazioniSalvataggio As List(Of Utility.ClsInfoSalvataggio)) As Boolean
        Dim infoSalvataggio As Utility.ClsInfoSalvataggio = Nothing

        listaInformazioniSalvataggio = New List(Of Utility.ClsInfoSalvataggio)

        infoSalvataggio = New Utility.ClsInfoSalvataggio()
        infoSalvataggio.bPrincipale = True
        ' The invoice is principal here. nomeFattura and idSdi are stored without the blank-name
        ' check that the document builders apply.
        infoSalvataggio.TabellaGestionale = "HHNTSPJ_FEPA_Fatture"
        infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
        infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        infoSalvataggio.ListCampiValore.Add("codditt", codditt)
        infoSalvataggio.ListCampiValore.Add("ie_nome_fattura", nomeFattura)
        infoSalvataggio.ListCampiValore.Add("ie_id_sdi", idSdi)
        listaInformazioniSalvataggio.Add(infoSalvataggio)

        Return True
    End Function

#End Region

#Region "Camp Service "
    '----------------------------------------------------------------------- 
    Public Shared Function CS_AnagMatricole_CreazioneChiaviSalvataggio(ByVal codAzienda As String, ByVal codditt As String, ByVal codMatric As String, ByVal codLead As Integer, ByVal codArticolo As String, ByVal contoCliForn As Integer, ByRef listaInformazioniSalvataggio As List(Of Utility.ClsInfoSalvataggio)) As Boolean
        ' The serial-number record is principal only when both the serial and the item are given.
        ' Otherwise the list starts with a non-principal entry, or is empty. In a VB string
        ' comparison Nothing equals "", so a Nothing codMatric counts as empty.
        Dim infoSalvataggio As Utility.ClsInfoSalvataggio = Nothing

        listaInformazioniSalvataggio = New List(Of Utility.ClsInfoSalvataggio)

        ' `And` evaluates both sides, so codArticolo.Trim() runs, and codArticolo must not be
        ' Nothing, even when codMatric is empty.
        If codMatric <> "" And codArticolo.Trim() <> "" Then
            ' Example: codMatric "M1", codArticolo "A1", contoCliForn 10 and codLead 0 give three
            ' entries: nnmatrics (principal), artico and anagra. With codMatric "", only artico
            ' and anagra remain and no entry is principal.
            infoSalvataggio = New Utility.ClsInfoSalvataggio()
            infoSalvataggio.bPrincipale = True
            infoSalvataggio.TabellaGestionale = "nnmatrics"
            infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            infoSalvataggio.ListCampiValore.Add("codditt", codditt)
            infoSalvataggio.ListCampiValore.Add("rl_matric", codMatric)
            infoSalvataggio.ListCampiValore.Add("rl_codart", codArticolo)
            listaInformazioniSalvataggio.Add(infoSalvataggio)
        End If

        ' The item entry requires a non-blank trimmed code.
        If codArticolo.Trim() <> "" Then
            infoSalvataggio = New Utility.ClsInfoSalvataggio()
            infoSalvataggio.bPrincipale = False
            infoSalvataggio.TabellaGestionale = "artico"
            infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            infoSalvataggio.ListCampiValore.Add("codditt", codditt)
            infoSalvataggio.ListCampiValore.Add("ar_codart", codArticolo)
            listaInformazioniSalvataggio.Add(infoSalvataggio)
        End If

        If contoCliForn > 0 Then
            infoSalvataggio = New Utility.ClsInfoSalvataggio()
            infoSalvataggio.bPrincipale = False
            infoSalvataggio.TabellaGestionale = "anagra"
            infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            infoSalvataggio.ListCampiValore.Add("codditt", codditt)
            infoSalvataggio.ListCampiValore.Add("an_conto", contoCliForn)
            listaInformazioniSalvataggio.Add(infoSalvataggio)
        End If

        ' The lead comes after the customer/supplier here, the reverse of the document builders.
        If codLead > 0 Then
            infoSalvataggio = New Utility.ClsInfoSalvataggio()
            infoSalvataggio.bPrincipale = False
            infoSalvataggio.TabellaGestionale = "leads"
            infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            infoSalvataggio.ListCampiValore.Add("codditt", codditt)
            infoSalvataggio.ListCampiValore.Add("le_codlead", codLead)
            listaInformazioniSalvataggio.Add(infoSalvataggio)
        End If

        Return True
    End Function
    '----------------------------------------------------------------------- 
    Public Shared Function CS_AnagMatricole_CreazioneChiaviFascicolazione(ByVal codAzienda As String, ByVal codditt As String, ByVal codMatric As String, ByVal codArticolo As String, ByRef listaInformazioniSalvataggio As List(Of Utility.ClsInfoSalvataggio)) As Boolean
        Dim infoSalvataggio As Utility.ClsInfoSalvataggio = Nothing

        listaInformazioniSalvataggio = New List(Of Utility.ClsInfoSalvataggio)

        ' codArticolo is not trimmed here, so an item code made only of spaces still gives an
        ' entry, unlike in the save builder.
        If codMatric <> "" And codArticolo <> "" Then
            ' The plain comparison also means a Nothing codArticolo equals "" and gives no entry,
            ' with no exception.
            infoSalvataggio = New Utility.ClsInfoSalvataggio()
            infoSalvataggio.bPrincipale = True
            infoSalvataggio.TabellaGestionale = "nnmatrics"
            infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            infoSalvataggio.ListCampiValore.Add("codditt", codditt)
            infoSalvataggio.ListCampiValore.Add("rl_matric", codMatric)
            infoSalvataggio.ListCampiValore.Add("rl_codart", codArticolo)
            listaInformazioniSalvataggio.Add(infoSalvataggio)

        End If
        Return True
    End Function
    '----------------------------------------------------------------------- 
    Public Shared Function CS_GestChiamate_CreazioneChiaviSalvataggio(ByVal codAzienda As String, ByVal codditt As String, ByVal codChia As Integer, ByVal codLead As Integer, ByVal codArticolo As String, ByVal codCliFor As Integer, ByVal codMatric As String, ByVal codComme As Integer, ByRef listaInformazioniSalvataggio As List(Of Utility.ClsInfoSalvataggio)) As Boolean
        ' The call is principal only when codChia is positive. With codChia 0 the list holds only
        ' side entries, or nothing. codArticolo and codMatric must not be Nothing.
        Dim infoSalvataggio As Utility.ClsInfoSalvataggio = Nothing

        listaInformazioniSalvataggio = New List(Of Utility.ClsInfoSalvataggio)
        ' codChia 0 or negative adds no principal entry.
        If codChia > 0 Then
            infoSalvataggio = New Utility.ClsInfoSalvataggio()
            infoSalvataggio.bPrincipale = True
            infoSalvataggio.TabellaGestionale = "nnchiam"
            infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            infoSalvataggio.ListCampiValore.Add("codditt", codditt)
            infoSalvataggio.ListCampiValore.Add("op_codchia", codChia)
            listaInformazioniSalvataggio.Add(infoSalvataggio)
        End If

        ' codArticolo must not be Nothing, since Trim runs on it.
        If codArticolo.Trim() <> "" Then
            infoSalvataggio = New Utility.ClsInfoSalvataggio()
            infoSalvataggio.bPrincipale = False
            infoSalvataggio.TabellaGestionale = "artico"
            infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            infoSalvataggio.ListCampiValore.Add("codditt", codditt)
            infoSalvataggio.ListCampiValore.Add("ar_codart", codArticolo)
            listaInformazioniSalvataggio.Add(infoSalvataggio)
        End If

        If codCliFor > 0 Then
            infoSalvataggio = New Utility.ClsInfoSalvataggio()
            infoSalvataggio.bPrincipale = False
            infoSalvataggio.TabellaGestionale = "anagra"
            infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            infoSalvataggio.ListCampiValore.Add("codditt", codditt)
            infoSalvataggio.ListCampiValore.Add("an_conto", codCliFor)
            listaInformazioniSalvataggio.Add(infoSalvataggio)
        End If

        If codLead > 0 Then
            infoSalvataggio = New Utility.ClsInfoSalvataggio()
            infoSalvataggio.bPrincipale = False
            infoSalvataggio.TabellaGestionale = "leads"
            infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            infoSalvataggio.ListCampiValore.Add("codditt", codditt)
            infoSalvataggio.ListCampiValore.Add("le_codlead", codLead)
            listaInformazioniSalvataggio.Add(infoSalvataggio)
        End If

        ' Only a positive job is linked here, while Reclami and CS_GestContratti accept any
        ' non-zero job.
        If codComme > 0 Then
            infoSalvataggio = New Utility.ClsInfoSalvataggio()
            infoSalvataggio.bPrincipale = False
            infoSalvataggio.TabellaGestionale = "commess"
            infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            infoSalvataggio.ListCampiValore.Add("codditt", codditt)
            infoSalvataggio.ListCampiValore.Add("co_comme", codComme)
            listaInformazioniSalvataggio.Add(infoSalvataggio)
        End If

        ' Both trimmed values must be non-blank. `And` runs both Trim calls whatever the first
        ' result is.
        If codMatric.Trim() <> "" And codArticolo.Trim() <> "" Then
            infoSalvataggio = New Utility.ClsInfoSalvataggio()
            infoSalvataggio.bPrincipale = False
            ' The serial-number record is only a related entry here; in the serial-number builder
            ' it is principal.
            infoSalvataggio.TabellaGestionale = "nnmatrics"
            infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            infoSalvataggio.ListCampiValore.Add("codditt", codditt)
            infoSalvataggio.ListCampiValore.Add("rl_matric", codMatric)
            infoSalvataggio.ListCampiValore.Add("rl_codart", codArticolo)
            listaInformazioniSalvataggio.Add(infoSalvataggio)
        End If


        Return True
    End Function

    Public Shared Function CS_GestChiamate_CreazioneChiaviFascicolazione(ByVal codAzienda As String, ByVal codditt As String, ByVal codChia As Integer, ByRef listaInformazioniSalvataggio As List(Of Utility.ClsInfoSalvataggio)) As Boolean
        Dim infoSalvataggio As Utility.ClsInfoSalvataggio = Nothing

        listaInformazioniSalvataggio = New List(Of Utility.ClsInfoSalvataggio)
        ' This is the only entry this method can add, so codChia 0 gives an empty list and True.
        If codChia > 0 Then
            infoSalvataggio = New Utility.ClsInfoSalvataggio()
            infoSalvataggio.bPrincipale = True
            infoSalvataggio.TabellaGestionale = "nnchiam"
            infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            infoSalvataggio.ListCampiValore.Add("codditt", codditt)
            infoSalvataggio.ListCampiValore.Add("op_codchia", codChia)
            listaInformazioniSalvataggio.Add(infoSalvataggio)
        End If

        Return True
    End Function

    ''' <summary>
    ''' The activity is principal only when codAttp is positive. The call and the lead follow as
    ''' side entries only when positive.
    ''' </summary>
    Public Shared Function CS_GestChiamate_Att_CreazioneChiaviSalvataggio(ByVal codAzienda As String, ByVal codditt As String, ByVal codAttp As Integer, ByVal codChia As Integer, ByVal codLead As Integer, ByRef listaInformazioniSalvataggio As List(Of Utility.ClsInfoSalvataggio)) As Boolean
        Dim infoSalvataggio As Utility.ClsInfoSalvataggio = Nothing

        listaInformazioniSalvataggio = New List(Of Utility.ClsInfoSalvataggio)

        ' The activity is the only principal entry this builder can add.
        If codAttp > 0 Then
            infoSalvataggio = New Utility.ClsInfoSalvataggio()
            infoSalvataggio.bPrincipale = True
            infoSalvataggio.TabellaGestionale = "attprevc"
            infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            infoSalvataggio.ListCampiValore.Add("codditt", codditt)
            infoSalvataggio.ListCampiValore.Add("ap_codattp", codAttp)
            listaInformazioniSalvataggio.Add(infoSalvataggio)
        End If

        ' The call is linked as a related entry, with the same pairs used when it is principal in
        ' CS_GestChiamate_CreazioneChiaviSalvataggio.
        If codChia > 0 Then
            infoSalvataggio = New Utility.ClsInfoSalvataggio()
            infoSalvataggio.bPrincipale = False
            infoSalvataggio.TabellaGestionale = "nnchiam"
            infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            infoSalvataggio.ListCampiValore.Add("codditt", codditt)
            infoSalvataggio.ListCampiValore.Add("op_codchia", codChia)
            listaInformazioniSalvataggio.Add(infoSalvataggio)
        End If

        If codLead > 0 Then
            infoSalvataggio = New Utility.ClsInfoSalvataggio()
            infoSalvataggio.bPrincipale = False
            infoSalvataggio.TabellaGestionale = "leads"
            infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            infoSalvataggio.ListCampiValore.Add("codditt", codditt)
            infoSalvataggio.ListCampiValore.Add("le_codlead", codLead)
            listaInformazioniSalvataggio.Add(infoSalvataggio)
        End If

        Return True
    End Function
    '----------------------------------------------------------------------- 
    Public Shared Function CS_ProblemiSoluzioni_CreazioneChiaviSalvataggio(ByVal codAzienda As String, ByVal codditt As String, ByVal codProb As Integer, ByRef listaInformazioniSalvataggio As List(Of Utility.ClsInfoSalvataggio)) As Boolean
        Dim infoSalvataggio As Utility.ClsInfoSalvataggio = Nothing

        listaInformazioniSalvataggio = New List(Of Utility.ClsInfoSalvataggio)
        ' A problem code of 0 or below gives an empty list.
        If codProb > 0 Then
            infoSalvataggio = New Utility.ClsInfoSalvataggio()
            infoSalvataggio.bPrincipale = True
            infoSalvataggio.TabellaGestionale = "tabprob"
            infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            infoSalvataggio.ListCampiValore.Add("codditt", codditt)
            infoSalvataggio.ListCampiValore.Add("tb_codprob", codProb)
            listaInformazioniSalvataggio.Add(infoSalvataggio)
        End If

        Return True
    End Function
    '----------------------------------------------------------------------- 
    Public Shared Function CS_GestContratti_CreazioneChiaviSalvataggio(ByVal codAzienda As String, ByVal codditt As String, ByVal numContr As Integer, ByVal codCliFor As Integer, ByVal dtDistinctArticoli As DataTable, ByVal codComme As Integer, ByRef listaInformazioniSalvataggio As List(Of Utility.ClsInfoSalvataggio)) As Boolean
        ' The contract is principal only when numContr is positive. Item rows supply their own
        ' codditt and nnr_codart, with no filter on blank codes. dtDistinctArticoli may be
        ' Nothing.
        Dim infoSalvataggio As Utility.ClsInfoSalvataggio = Nothing

        listaInformazioniSalvataggio = New List(Of Utility.ClsInfoSalvataggio)
        If numContr > 0 Then
            infoSalvataggio = New Utility.ClsInfoSalvataggio()
            infoSalvataggio.bPrincipale = True
            infoSalvataggio.TabellaGestionale = "nncontras"
            infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            infoSalvataggio.ListCampiValore.Add("codditt", codditt)
            infoSalvataggio.ListCampiValore.Add("nnc_numcontr", numContr)
            listaInformazioniSalvataggio.Add(infoSalvataggio)
        End If

        ' The customer/supplier needs a positive code.
        If codCliFor > 0 Then
            infoSalvataggio = New Utility.ClsInfoSalvataggio()
            infoSalvataggio.bPrincipale = False
            infoSalvataggio.TabellaGestionale = "anagra"
            infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            infoSalvataggio.ListCampiValore.Add("codditt", codditt)
            infoSalvataggio.ListCampiValore.Add("an_conto", codCliFor)
            listaInformazioniSalvataggio.Add(infoSalvataggio)
        End If

        If Not dtDistinctArticoli Is Nothing Then
            ' Each row adds one artico entry from its own codditt and nnr_codart, with no
            ' de-duplication.
            For Each drCorrente As DataRow In dtDistinctArticoli.Rows
                infoSalvataggio = New Utility.ClsInfoSalvataggio()
                infoSalvataggio.bPrincipale = False
                infoSalvataggio.TabellaGestionale = "artico"
                infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
                infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
                infoSalvataggio.ListCampiValore.Add("codditt", drCorrente("codditt"))
                infoSalvataggio.ListCampiValore.Add("ar_codart", drCorrente("nnr_codart"))
                listaInformazioniSalvataggio.Add(infoSalvataggio)
            Next
        End If

        ' Here the job test is <> 0, so a negative job is linked.
        If codComme <> 0 Then
            infoSalvataggio = New Utility.ClsInfoSalvataggio()
            infoSalvataggio.bPrincipale = False
            infoSalvataggio.TabellaGestionale = "commess"
            infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            infoSalvataggio.ListCampiValore.Add("codditt", codditt)
            infoSalvataggio.ListCampiValore.Add("co_comme", codComme)
            listaInformazioniSalvataggio.Add(infoSalvataggio)
        End If

        Return True
    End Function
    '----------------------------------------------------------------------- 
    Public Shared Function CS_GestContratti_CreazioneChiaviFascicolazione(ByVal codAzienda As String, ByVal codditt As String, ByVal numContr As Integer, ByRef listaInformazioniSalvataggio As List(Of Utility.ClsInfoSalvataggio)) As Boolean
        Dim infoSalvataggio As Utility.ClsInfoSalvataggio = Nothing

        listaInformazioniSalvataggio = New List(Of Utility.ClsInfoSalvataggio)
        ' Filing covers only the contract itself; numContr 0 gives an empty list.
        If numContr > 0 Then
            infoSalvataggio = New Utility.ClsInfoSalvataggio()
            infoSalvataggio.bPrincipale = True
            infoSalvataggio.TabellaGestionale = "nncontras"
            infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            infoSalvataggio.ListCampiValore.Add("codditt", codditt)
            infoSalvataggio.ListCampiValore.Add("nnc_numcontr", numContr)
            listaInformazioniSalvataggio.Add(infoSalvataggio)
        End If

        Return True
    End Function
#End Region

#Region "Azioni"

    Public Shared Function Azioni_CreazioneChiaviSalvataggio(ByVal codAzienda As String, ByVal codditt As String, ByVal CodAzione As Integer, ByVal CodAnagra As Integer, ByRef listaInformazioniSalvataggio As List(Of Utility.ClsInfoSalvataggio)) As Boolean
        Dim infoSalvataggio As Utility.ClsInfoSalvataggio = Nothing

        listaInformazioniSalvataggio = New List(Of Utility.ClsInfoSalvataggio)

        ' A single principal tabcage entry keyed by CodAzione and an_conto. It shares the table
        ' name with Agenti_CreazioneChiaviSalvataggio but uses different field names. CodAnagra 0
        ' is stored as "0".
        infoSalvataggio = New Utility.ClsInfoSalvataggio()
        infoSalvataggio.bPrincipale = True
        infoSalvataggio.TabellaGestionale = "tabcage"
        infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
        infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        infoSalvataggio.ListCampiValore.Add("codditt", codditt)
        infoSalvataggio.ListCampiValore.Add("CodAzione", CodAzione)
        infoSalvataggio.ListCampiValore.Add("an_conto", CodAnagra)
        listaInformazioniSalvataggio.Add(infoSalvataggio)

        Return True
    End Function


#End Region

#Region "DEFINIZIONE VETTORI"

    Public Shared Function Vettori_CreazioneChiaviSalvataggio(ByVal codAzienda As String, ByVal codditt As String,
                                                              ByVal codVettore As Integer, ByVal codFornitore As Integer,
                                                              ByRef listaInformazioniSalvataggio As List(Of Utility.ClsInfoSalvataggio)) As Boolean
        Dim infoSalvataggio As Utility.ClsInfoSalvataggio = Nothing

        listaInformazioniSalvataggio = New List(Of Utility.ClsInfoSalvataggio)

        infoSalvataggio = New Utility.ClsInfoSalvataggio()
        infoSalvataggio.bPrincipale = True
        ' The carrier is principal, keyed by tb_codvett.
        infoSalvataggio.TabellaGestionale = "tabvett"
        infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
        infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        infoSalvataggio.ListCampiValore.Add("codditt", codditt)
        infoSalvataggio.ListCampiValore.Add("tb_codvett", codVettore)
        listaInformazioniSalvataggio.Add(infoSalvataggio)

        ' The supplier behind the carrier is linked only when non-zero.
        If codFornitore <> 0 Then
            infoSalvataggio = New Utility.ClsInfoSalvataggio()
            infoSalvataggio.bPrincipale = False
            infoSalvataggio.TabellaGestionale = "anagra"
            infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
            infoSalvataggio.ListCampiValore.Add("codditt", codditt)
            infoSalvataggio.ListCampiValore.Add("an_conto", codFornitore)
            listaInformazioniSalvataggio.Add(infoSalvataggio)
        End If

        Return True
    End Function
#End Region

#Region "LINK_COCO - Console Email"

    Public Shared Function ConsoleEmail_CreazioneChiaviSalvataggio(ByVal codAzienda As String, ByVal codditt As String, ByVal messageId As String, ByRef listaInformazioniSalvataggio As List(Of Utility.ClsInfoSalvataggio)) As Boolean
        ' messageId must not be Nothing. It is ByVal, so the replacement below changes only the
        ' local copy used for the key.
        Dim infoSalvataggio As Utility.ClsInfoSalvataggio = Nothing

        ' Replace is ordinal and case-sensitive, and it rewrites every occurrence of the draft
        ' suffix, not only a trailing one. A message-id without that suffix is used unchanged.
        messageId = messageId.Replace(SUFFISSO_EMAIL_INVIO_BOZZA, SUFFISSO_EMAIL_INVIO_DEFINITIVO) 'Il message-id di una email in arrivo può riferirsi anche ad una bozza (stesso inviante e destinatario ma message-id differenti)


        listaInformazioniSalvataggio = New List(Of Utility.ClsInfoSalvataggio)

        infoSalvataggio = New Utility.ClsInfoSalvataggio()
        infoSalvataggio.bPrincipale = True
        infoSalvataggio.TabellaGestionale = "emails"
        infoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
        infoSalvataggio.ListCampiValore.Add("AziendaBusiness", codAzienda)
        infoSalvataggio.ListCampiValore.Add("codditt", codditt)
        ' The key stores the rewritten id. An id ending in the draft suffix and the same id ending
        ' in the final suffix therefore give the same key.
        infoSalvataggio.ListCampiValore.Add("em_idmsgest", messageId)
        listaInformazioniSalvataggio.Add(infoSalvataggio)

        Return True
    End Function

#End Region

End Class
