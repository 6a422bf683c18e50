Option Strict Off
Option Explicit On

Imports SytaVan.CLN__STD
Imports System.Xml
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.IO
Imports SytaVan.CLEHHBUSA
Imports Utility
Imports IntegrazioneSdk
Imports System.reflection

Partial Public Class CLEHHBUSF
    Inherits CLE__BASN

    ''' <summary>
    ''' Shows the archived documents of an object. The ByRef structure is filled with user, company,
    ''' firm, key, series, register and mapping row before the SDK search.
    ''' </summary>
    Public Overridable Function VisualizzazioneDaSdk(ByVal oggetto As String, ByVal tipoOggetto As String, ByVal codditt As String, ByVal serie As String, ByVal registro As String, ByVal dataRowPerMappatura As DataRow, ByRef informazioniSalvataggio As Utility.ClsBusSalvataggio) As Boolean
        Dim strErrore As String = ""

        Try
            ' Every public method returns False when the module is disabled, so callers cannot
            ' tell a disabled module from a failed operation.
            If Not IsModuloIntegrazioneAbilitato Then
                VisualizzazioneDaSdk = False
                Exit Function
            End If


            ' These fields are written into the caller's instance and remain set after the call
            ' returns.
            informazioniSalvataggio.UtenteBUS = oApp.User.Nome

            informazioniSalvataggio.AziendaBus = CType(oApp.Db, CLA__DBAS).Nome

            informazioniSalvataggio.DittaBUS = codditt

            informazioniSalvataggio.CodiceOggetto = oggetto

            informazioniSalvataggio.TipoOggetto = tipoOggetto

            informazioniSalvataggio.Serie = serie

            informazioniSalvataggio.Registro = registro

            informazioniSalvataggio.DataRowMappatura = dataRowPerMappatura


            ' Gestione modalità di passaggio informazioni in base alla valorizzazione 
            If Me.IsSBC() Then
                ' Come oggetto Dictionary (Codice dittta/documento e lista dei relativi Id_Archivi)
                Dim lstListaDocumenti As Dictionary(Of Integer, List(Of Integer)) = Nothing


                If Not objSdk.SDK_Ricerca(informazioniSalvataggio, lstListaDocumenti, strErrore) Then
                    '  Errore in fase di visualizzazione >> se non sono riuscito ad ottenere nessuno dei messaggio di errore devo ancora mostrare qualcosa all'utente
                    If String.IsNullOrEmpty(strErrore) AndAlso GetListaMessaggiErrore.Count = 0 Then
                        strErrore = "Errore in fase di visualizzazione documenti"
                    End If
                    GestMessaggi("", True, strErrore)
                    VisualizzazioneDaSdk = False
                    Exit Function
                Else
                    ' Chiamata della maschera FRMQQVIBF
                    If AperturaVisualizzatoreSbc(Me.Entity.strDittaCorrente, lstListaDocumenti) = False Then
                        VisualizzazioneDaSdk = False
                        Exit Function
                    End If
                End If
            Else
                If Not objSdk.SDKRicerca(informazioniSalvataggio, strErrore) Then
                    '  Errore in fase di visualizzazione 
                    ' >> se non sono riuscito ad ottenere nessuno dei messaggio di errore devo ancora mostrare qualcosa all'utente
                    If String.IsNullOrEmpty(strErrore) AndAlso GetListaMessaggiErrore.Count = 0 Then
                        strErrore = "Errore in fase di visualizzazione documenti"
                    End If
                    GestMessaggi("", True, strErrore)
                    VisualizzazioneDaSdk = False
                    Exit Function
                End If
            End If

            VisualizzazioneDaSdk = True

        Catch et As Exception
            ' After GestException nothing assigns the result, so the function returns the default
            ' False. The same holds for every catch block in this class.
            GestException(et)
        End Try
    End Function

    ''' <summary>
    ''' Opens the FRMQQVIBF form with the document dictionary as ctlPar1. An exception is handled by
    ''' GestException and yields False.
    ''' </summary>
    Public Overridable Function AperturaVisualizzatoreSbc(ByVal codditt As String, ByVal lstListaDocumenti As Dictionary(Of Integer, List(Of Integer))) As Boolean
        Try
            Dim PPPAutoCaricaListBox As New CLE__CLDP
            PPPAutoCaricaListBox.ctlPar1 = lstListaDocumenti
            PPPAutoCaricaListBox.ctlPar2 = True 'Il parametro abilita la valorizzazione del Breadcrumb 

            ' The form is launched as a child through the menu object. oApp.oMenu must be a
            ' CLE__MENU, or the cast throws and the function returns False.
            CType(oApp.oMenu, CLE__MENU).RunChild("SytaVan", "FRMQQVIBF", "", codditt, "", "BNQQVIBF", PPPAutoCaricaListBox, "", False, True)

            AperturaVisualizzatoreSbc = True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function
    ''' <summary>
    ''' Fetches the minimum id value for archive rows of new documents from the SDK.
    ''' </summary>
    Public Overridable Function GetIdArchRighePerDocNuovi() As Boolean
        Dim ErrMsg As String = ""
        Try
            If Not IsModuloIntegrazioneAbilitato Then
                GetIdArchRighePerDocNuovi = False
                Exit Function
            End If

            ' This is a Shared SDK call, so it works even if objSdk has not been set.
            If Not ClsIntegrazioneSdk.SDKGetMinValueBN(Me.IdArchRighePerDocNuovi, ErrMsg) Then
                Me.GestMessaggi("", True, ErrMsg)
                GetIdArchRighePerDocNuovi = False
                Exit Function
            End If

            GetIdArchRighePerDocNuovi = True

        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    '''       Infomazione con un dictionary (equivalente ai valori presenti nella clausola WHERE) 
    '''       Si va in aggiornamento massivo della tabella degli archivi per tutti i dati passati 
    '''       Update in question come dictionary di tipo colonnan-valore 
    ''' </summary>
    ''' <param name="filtriUpdate">
    '''     Dictionary che contiene il nome del campo (uguale al nome della corrispondente proprietà de, ClsBusSalvataggio)
    ''' </param>
    ''' <param name="filtriWhere">
    '''     Dictionary che contiene il nome della colonna
    ''' </param>
    ''' <returns> </returns>
    ''' <remarks> </remarks>
    Public Overridable Function AggiornamentoMassivoValoriBusSalvataggioDoc(ByVal filtriUpdate As Dictionary(Of String, Object), ByVal filtriWhere As Dictionary(Of String, Object)) As Boolean
        ' The keys of filtriUpdate name ClsBusSalvataggio properties. Both dictionaries are passed
        ' unchanged to the SDK.
        Dim strErrore As String = ""

        Try
            If Not IsModuloIntegrazioneAbilitato Then
                AggiornamentoMassivoValoriBusSalvataggioDoc = False
                Exit Function
            End If

            ' This Shared SDK call performs the bulk update and does not touch objSdk or the
            ' caller's structure.
            If Not ClsIntegrazioneSdk.SDKAggiornamentoMassivoBusSalvataggioDoc(filtriUpdate, filtriWhere, strErrore) Then
                ' Errore in fase di aggiornamento massivo documenti
                GestMessaggi("", True, strErrore)
                AggiornamentoMassivoValoriBusSalvataggioDoc = False
                Exit Function
            End If

            AggiornamentoMassivoValoriBusSalvataggioDoc = True
        Catch et As Exception
            GestException(et)
        End Try


    End Function

    ''' <summary>
    '''     Ricerca del business salvataggio doc associato all'oggetto documento principale in ingresso
    ''' </summary>
    ''' <param name="bSoloPrincipale">    
    ''' TRUE  --> Ricerca un solo business documentale: quello principale associato all'oggetto in ingresso (senza decodificare
    '''           il Business salvataggio.
    '''           
    ''' FALSE --> Effettua anche la decodifica degli XML di salvataggio: quindi ricerca anche gli altri documenti associati agli
    '''           Oggetti secondari (collegati documentalmente tramite M:M all'ogetto principale)
    '''</param>
    ''' <param name="Oggetto">    Chiave dell'oggetto principale                                   </param>
    ''' <param name="informazioniSalvataggio">
    ''' Struttura con il Business di ritorno:
    '''              - Campi degli Archivi Documentatli
    '''              - Informazioni per il recupero del documento da Sprix
    '''</param> 
    ''' <returns> 
    ''' True il recupero è avvenuto con successo.                    
    ''' </returns>
    ''' <remarks> </remarks>
    Public Overridable Function RicercaBusSalvataggioDoc(ByVal bSoloPrincipale As Boolean, ByVal oggetto As String, _
                                                         ByVal informazioniSalvataggio As ClsBusSalvataggio, ByRef dtBusSalvataggio As DataTable) As Boolean

        Dim strErrore As String = ""

        Try

            ' Se il modulo è deattivato si esce subito 
            If Not IsModuloIntegrazioneAbilitato Then
                RicercaBusSalvataggioDoc = False
                Exit Function
            End If
            informazioniSalvataggio.UtenteBUS = oApp.User.Nome
            informazioniSalvataggio.AziendaBus = CType(oApp.Db, CLA__DBAS).Nome
            informazioniSalvataggio.DittaBUS = Me.Entity.strDittaCorrente
            informazioniSalvataggio.CodiceOggetto = oggetto

            ' dtBusSalvataggio receives the result ByRef. bSoloPrincipale decides whether
            ' secondary linked documents are also decoded.
            If Not objSdk.SDKBusDocRicerca(informazioniSalvataggio, strErrore, dtBusSalvataggio, bSoloPrincipale) Then
                ' Errore in fase di ricerca documenti
                GestMessaggi("", True, strErrore)
                RicercaBusSalvataggioDoc = False
                Exit Function
            End If

            RicercaBusSalvataggioDoc = True
        Catch et As Exception
            GestException(et)
        End Try

    End Function

    ''' <summary>
    '''     Aggiornamento Dati del documento in integrazione
    ''' </summary>
    ''' <param name="Oggetto">Chiave dell'oggetto principale</param>
    ''' <param name="informazioniSalvataggio">
    ''' Business con le informazioni di archiviazione file associate all'oggetto
    ''' </param>
    ''' <returns>True  L'operazione è avvenuta correttamente
    ''' </returns>
    ''' <remarks></remarks>
    Public Overridable Function AggiornaDati(ByVal oggetto As String, _
                                             ByVal informazioniSalvataggio As ClsBusSalvataggio) As Boolean
        Dim strErrore As String = ""

        Try

            ' Se il modulo è deattivato si esce subito 
            If Not IsModuloIntegrazioneAbilitato Then
                AggiornaDati = False
                Exit Function
            End If

            informazioniSalvataggio.UtenteBUS = oApp.User.Nome
            informazioniSalvataggio.AziendaBus = CType(oApp.Db, CLA__DBAS).Nome
            informazioniSalvataggio.DittaBUS = Me.Entity.strDittaCorrente
            informazioniSalvataggio.CodiceOggetto = oggetto

            If Not objSdk.SDKAggiornaDati(informazioniSalvataggio, strErrore) Then
                ' Errore in fase di aggiornamento  documenti
                GestMessaggi("", True, strErrore)
                AggiornaDati = False
                Exit Function
            End If

            AggiornaDati = True
        Catch et As Exception
            GestException(et)
        End Try
    End Function

    ''' <summary>
    ''' Convenience overload that deletes for the current firm.
    ''' </summary>
    Public Overridable Function CancellaDati(ByVal oggetto As String, _
                                             ByVal informazioniSalvataggio As ClsBusSalvataggio) As Boolean
        Return CancellaDati(oggetto, Me.Entity.strDittaCorrente, informazioniSalvataggio)
    End Function

    ''' <summary>
    '''     Cancellazione Dati del documento in integrazione
    ''' </summary>
    ''' <param name="Oggetto">Chiave dell'oggetto principale</param>
    ''' <param name="informazioniSalvataggio">
    ''' Business con le informazioni di archiviazione file associate all'oggetto
    ''' </param>
    ''' <returns>True  L'operazione è avvenuta correttamente
    ''' </returns>
    ''' <remarks></remarks>
    Public Overridable Function CancellaDati(ByVal oggetto As String, ByVal codditt As String, ByVal informazioniSalvataggio As ClsBusSalvataggio) As Boolean
        Dim strErrore As String = ""

        Try

            ' Se il modulo è deattivato si esce subito 
            If Not IsModuloIntegrazioneAbilitato Then
                CancellaDati = False
                Exit Function
            End If

            informazioniSalvataggio.UtenteBUS = oApp.User.Nome
            informazioniSalvataggio.AziendaBus = CType(oApp.Db, CLA__DBAS).Nome
            ' Unlike the other methods, the firm comes from the argument rather than from the
            ' current firm.
            informazioniSalvataggio.DittaBUS = codditt
            informazioniSalvataggio.CodiceOggetto = oggetto

            If Not objSdk.SDKCancellaDati(informazioniSalvataggio, strErrore) Then
                ' Errore in fase di cancellazione documenti
                GestMessaggi("", True, strErrore)
                CancellaDati = False
                Exit Function
            End If

            CancellaDati = True
        Catch et As Exception
            GestException(et)
        End Try
    End Function

    ''' <summary>
    ''' Deletes the records through SDKCancellaDatiNonProprietari for the current firm and object
    ''' key.
    ''' </summary>
    Public Overridable Function CancellaDatiNonProprietari(ByVal oggetto As String, _
                                             ByVal informazioniSalvataggio As ClsBusSalvataggio) As Boolean
        Dim strErrore As String = ""

        Try

            ' Se il modulo è deattivato si esce subito 
            If Not IsModuloIntegrazioneAbilitato Then
                CancellaDatiNonProprietari = False
                Exit Function
            End If

            informazioniSalvataggio.UtenteBUS = oApp.User.Nome
            informazioniSalvataggio.AziendaBus = CType(oApp.Db, CLA__DBAS).Nome
            informazioniSalvataggio.DittaBUS = Me.Entity.strDittaCorrente
            informazioniSalvataggio.CodiceOggetto = oggetto

            If Not objSdk.SDKCancellaDatiNonProprietari(informazioniSalvataggio, strErrore) Then
                ' Errore in fase di cancellazione documenti
                GestMessaggi("", True, strErrore)
                CancellaDatiNonProprietari = False
                Exit Function
            End If

            CancellaDatiNonProprietari = True
        Catch et As Exception
            GestException(et)
        End Try
    End Function

    ''' <summary>
    ''' Asks the SDK to change the association keys for the object, using the current firm.
    ''' </summary>
    Public Overridable Function CambiaChiaviAssociazione(ByVal oggetto As String, ByVal informazioniSalvataggio As ClsBusSalvataggio) As Boolean
        Dim strErrore As String = ""

        Try

            ' Se il modulo è deattivato si esce subito 
            If Not IsModuloIntegrazioneAbilitato Then
                CambiaChiaviAssociazione = False
                Exit Function
            End If

            informazioniSalvataggio.UtenteBUS = oApp.User.Nome
            informazioniSalvataggio.AziendaBus = CType(oApp.Db, CLA__DBAS).Nome
            informazioniSalvataggio.DittaBUS = Me.Entity.strDittaCorrente
            informazioniSalvataggio.CodiceOggetto = oggetto

            If Not objSdk.SDKCambiaChiaviAssociazioni(informazioniSalvataggio, strErrore) Then
                ' Errore in fase di aggiornamento  documenti
                GestMessaggi("", True, strErrore)
                CambiaChiaviAssociazione = False
                Exit Function
            End If

            CambiaChiaviAssociazione = True
        Catch et As Exception
            GestException(et)
        End Try
    End Function

    ''' <summary>
    '''     Aggiornamento Mappatura del documento in integrazione
    ''' </summary>
    ''' <param name="Oggetto">Chiave dell'oggetto principale</param>
    ''' <param name="informazioniSalvataggio">
    ''' Business con le informazioni di archiviazione file associate all'oggetto
    ''' </param>
    ''' <returns>True  L'operazione è avvenuta correttamente
    ''' </returns>
    ''' <remarks></remarks>
    Public Overridable Function AggiornamentoMappatura(ByVal oggetto As String, ByVal tipoOggetto As String, _
                                                       ByVal serie As String, ByVal registro As String, _
                                                       ByVal informazioniSalvataggio As ClsBusSalvataggio) As Boolean
        Dim strErrore As String = ""

        Try

            ' Se il modulo è deattivato si esce subito 
            If Not IsModuloIntegrazioneAbilitato Then
                AggiornamentoMappatura = False
                Exit Function
            End If

            informazioniSalvataggio.UtenteBUS = oApp.User.Nome
            informazioniSalvataggio.AziendaBus = CType(oApp.Db, CLA__DBAS).Nome
            informazioniSalvataggio.DittaBUS = Me.Entity.strDittaCorrente
            informazioniSalvataggio.CodiceOggetto = oggetto
            informazioniSalvataggio.TipoOggetto = tipoOggetto
            informazioniSalvataggio.Serie = serie
            informazioniSalvataggio.Registro = registro

            If Not objSdk.SDKMappatura(informazioniSalvataggio, strErrore) Then
                ' Errore in fase di aggiornamento mappatura
                GestMessaggi("", True, strErrore)
                AggiornamentoMappatura = False
                Exit Function
            End If

            AggiornamentoMappatura = True
        Catch et As Exception
            GestException(et)
        End Try

    End Function

    ''' <summary>
    ''' Viene verificato se l'oggetto passato in ingresso verifica le condizioni
    ''' per l'archiviazione automatica dei documenti.
    ''' </summary>
    ''' <param name="oggetto">Chiave dell'oggetto in questione</param>
    ''' <param name="tipoOggetto">Tipo oggetto dell'oggetto in questione</param>
    ''' <param name="serie">Serie e registro per oggetti primanota</param>
    ''' <param name="registro">Serie e registro per oggetti primanota</param>
    ''' <param name="categoria">Indica la categoria alla quale deve essere associato il documento da archiviare </param>
    ''' <returns>Si restituisce true se l'oggetto può rientrare nella casistica dell'archiviazione automatica false altrimenti</returns>
    ''' <remarks></remarks>
    Public Overridable Function ArchiviazioneAutomaticaPossibile(ByVal oggetto As String, ByVal tipoOggetto As String, _
                                                                 ByVal serie As String, ByVal registro As String, _
                                                                 ByRef categoria As Integer) As Boolean
        ' The short overload always behaves as a non-massive check.
        Return ArchiviazioneAutomaticaPossibile(oggetto, tipoOggetto, serie, registro, categoria, False)
    End Function


    ''' <summary>
    ''' Viene verificato se l'oggetto passato in ingresso verifica le condizioni
    ''' per l'archiviazione automatica dei documenti.
    ''' </summary>
    ''' <param name="oggetto">Chiave dell'oggetto in questione</param>
    ''' <param name="tipoOggetto">Tipo oggetto dell'oggetto in questione</param>
    ''' <param name="serie">Serie e registro per oggetti primanota</param>
    ''' <param name="registro">Serie e registro per oggetti primanota</param>
    ''' <param name="Categoria">Categoria alla quale è associata l'opzione in sess.</param>
    ''' <param name="bArchiviazioneMassiva">Se l'archiviazione è effettuata in modo massivo</param>
    ''' <returns>Si restituisce true se l'oggetto può rientrare nella casistica dell'archiviazione automatica false altrimenti</returns>
    ''' <remarks></remarks>
    Public Overridable Function ArchiviazioneAutomaticaPossibile(ByVal oggetto As String, ByVal tipoOggetto As String, _
                                                                 ByVal serie As String, ByVal registro As String, _
                                                                 ByRef categoria As Integer, ByVal bArchiviazioneMassiva As Boolean) As Boolean
        Dim confermaArchiviazione As String = ""
        Dim informazioniSalvataggio As ClsBusSalvataggio = Nothing
        Dim strErrMsg As String = ""
        Dim lstCategoriePossibili As List(Of Integer) = Nothing
        Dim cartellaRicerca As String = ""

        Try

            ' Se il modulo è deattivato si esce subito 
            If Not IsModuloIntegrazioneAbilitato Then
                ArchiviazioneAutomaticaPossibile = False
                Exit Function
            End If

            ' Configurazioni del Business per il check preliminare 
            informazioniSalvataggio = New ClsBusSalvataggio
            informazioniSalvataggio.UtenteBUS = oApp.User.Nome
            informazioniSalvataggio.AziendaBus = CType(oApp.Db, CLA__DBAS).Nome
            informazioniSalvataggio.DittaBUS = Me.Entity.strDittaCorrente
            informazioniSalvataggio.CodiceOggetto = oggetto
            informazioniSalvataggio.TipoOggetto = tipoOggetto
            informazioniSalvataggio.Serie = serie
            informazioniSalvataggio.Registro = registro
            ' The INTEGRAZIONE origin marks this as the integration path. The console variant sets
            ' a different origin.
            informazioniSalvataggio.Provenienza = enumTipoProvenienza.INTEGRAZIONE

            If Not objSdk.SDKGetCategorieAssociate(informazioniSalvataggio, False, lstCategoriePossibili, bArchiviazioneMassiva, strErrMsg) Then
                ' When the flag is off, a failed category lookup returns False silently, so
                ' callers see the same result as "not possible".
                If bVisMsgBusFileNoMappatura Then
                    ' Errore in fase di recupero delle categorie associate
                    If String.IsNullOrEmpty(strErrMsg) AndAlso GetListaMessaggiErrore.Count = 0 Then
                        strErrMsg = "Errore in fase di verifica archiviazione automatica possibile"
                    End If
                    GestMessaggi("", True, strErrMsg)
                End If
                ArchiviazioneAutomaticaPossibile = False
                Exit Function
            End If

            ' La mappatura non prevede categorie associate all'oggetto in questione 
            If lstCategoriePossibili Is Nothing OrElse lstCategoriePossibili.Count = 0 Then
                ArchiviazioneAutomaticaPossibile = False
                Exit Function
            End If
            ' Only the first associated category is returned to the caller. Any further categories
            ' in the list are ignored.
            categoria = lstCategoriePossibili.Item(0)

            'Recupero dell'eventuale configurazione del context menu di conferma dell'archiviazione automatica
            If Not GetValoreStringaRegistroLocalMachine("SOFTWARE\" & GetNomeKeyRegistroNtsProject(), "ConfermaArchiviazioneAutomatica", cartellaRicerca, confermaArchiviazione) Then
                'Return di impostazione di default N in caso di mancata impostazione del valore di registro
                confermaArchiviazione = "N"
            End If

            ' The prompt appears only when the setting equals "S" (any case, because of ToUpper)
            ' and the application is not in batch mode. Batch runs never ask.
            If confermaArchiviazione.ToUpper = "S" AndAlso Not oApp.Batch Then
                ' A "NO" answer cancels the automatic archiving even though a category was already
                ' found and stored in the ByRef categoria.
                If GestMessaggi("MSG_YESNO", False, "Confermi l'archiviazione automatica di Business File?").RetValue = "NO" Then
                    ArchiviazioneAutomaticaPossibile = False
                    Exit Function
                End If
            End If

            ArchiviazioneAutomaticaPossibile = True

        Catch et As Exception
            GestException(et)
        End Try
    End Function

    ''' <summary>
    ''' Console variant of automatic archiving. It archives only nomeFile(0), under the category
    ''' read from the BEHHBUSF/OPZIONI setting, through SDKArchiviazioneManualeSimulata.
    ''' </summary>
    Public Overridable Function EseguiArchiviazioneAutomaticaConsolle(ByVal oggetto As String, ByVal tipoOggetto As String, _
                                                                        ByVal serie As String, ByVal registro As String, _
                                                                        ByVal informazioniSalvataggio As ClsBusSalvataggio, _
                                                                        ByVal codCategoria As Long, ByVal nomeFile As String(), _
                                                                        ByVal bArchiviazioneMassiva As Boolean, _
                                                                        ByRef strErrore As String) As Boolean
        Dim strCodCategoria As String
        Dim nomeFileUnico As String

        Try

            ' Se il modulo è deattivato si esce subito 
            If Not IsModuloIntegrazioneAbilitato Then
                EseguiArchiviazioneAutomaticaConsolle = False
                Exit Function
            End If

            ''''''''''''ATTENZIONE 'SI SALTA TUTTO IL CONTROLLO
            nomeFileUnico = nomeFile(0)


            ' Configurazioni del Business per il salvataggio 
            informazioniSalvataggio.UtenteBUS = oApp.User.Nome
            informazioniSalvataggio.AziendaBus = CType(oApp.Db, CLA__DBAS).Nome
            informazioniSalvataggio.DittaBUS = Me.Entity.strDittaCorrente
            informazioniSalvataggio.CodiceOggetto = oggetto
            informazioniSalvataggio.TipoOggetto = tipoOggetto
            informazioniSalvataggio.Serie = serie
            informazioniSalvataggio.Registro = registro
            ' The origin is set to CONSLOLLE here, while the other archiving paths use
            ' INTEGRAZIONE.
            informazioniSalvataggio.Provenienza = enumTipoProvenienza.CONSLOLLE

            ' "0" is the default returned when the setting is missing. It is treated as unset and
            ' raises NTSException, which GestException handles, and the function returns False.
            strCodCategoria = ocldBase.GetSettingBus("BEHHBUSF", "OPZIONI", ".", "TNET_CodCategoriaVerbali", " ", " ", "0")
            If strCodCategoria = "0" Then
                Throw New NTSException("chiave di registro 'BEHHBUSF', 'OPZIONI', 'TNET_CodCategoriaVerbali' non impostata")
            End If
            ' The value read from the setting replaces the codCategoria argument. A non-numeric
            ' setting makes CType throw, and the catch returns False.
            codCategoria = CType(strCodCategoria, Long)

            ' On failure no message is shown here. The error only reaches the caller through the
            ' ByRef strErrore.
            If Not objSdk.SDKArchiviazioneManualeSimulata(informazioniSalvataggio, nomeFileUnico, codCategoria, True, strErrore) Then

                ' Errore in fase di archiviazione automatica
                EseguiArchiviazioneAutomaticaConsolle = False
                Exit Function
            End If

            EseguiArchiviazioneAutomaticaConsolle = True

        Catch et As Exception
            GestException(et)
        End Try
    End Function


    ''' <summary>
    ''' Esecuzione del processo di archiviazione automatica del documento in input
    ''' </summary>
    ''' <param name="oggetto">Chiave dell'oggetto in questione</param>
    ''' <param name="tipoOggetto">Tipo oggetto dell'oggetto in questione</param>
    ''' <param name="informazioniSalvataggio">Informazioni di archiviazione dell'oggetto</param>
    ''' <param name="codCategoria">Codice categoria da utilizzare per l'archiviazione automatica</param>
    ''' <param name="nomeFile">Nome del file da archiviare automaticamente</param>
    ''' <param name="bArchiviazioneMassiva">Se l'archiviazione è effettuata in modo massivo</param>
    ''' <param name="strErrore">Messaggio di errore restituito dalla funzione in caso di problemi durante l'archiviazione</param>
    ''' <returns>Esito della funzione: True se l'archiviazione è andata a buon fine false se si è presentato qualche errore</returns>
    ''' <remarks></remarks>
    Public Overridable Function EseguiArchiviazioneAutomatica(ByVal oggetto As String, ByVal tipoOggetto As String, _
                                                              ByVal serie As String, ByVal registro As String, _
                                                              ByVal informazioniSalvataggio As ClsBusSalvataggio, _
                                                              ByVal codCategoria As Long, ByVal nomeFile As String(), _
                                                              ByVal bArchiviazioneMassiva As Boolean, _
                                                              ByRef strErrore As String) As Boolean
        Dim numCategorie As Short = 0
        Dim numArchiviazioniAutomatiche As Short = 0
        Dim lstIdArchivi As List(Of Integer) = Nothing
        Dim bFirmato As Boolean = False
        Dim bAssociatoALottiAperti As Boolean = False
        Dim bAssociatoALottiNonAperti As Boolean = False
        Dim dicIdArchivoNomeFile As Dictionary(Of Integer, String) = Nothing

        Try

            ' Se il modulo è deattivato si esce subito 
            If Not IsModuloIntegrazioneAbilitato Then
                EseguiArchiviazioneAutomatica = False
                Exit Function
            End If

            ' The callers' file arrays end with one empty slot, so UBound is the number of files.
            numCategorie = UBound(nomeFile)


            ' Configurazioni del Business per il salvataggio 
            informazioniSalvataggio.UtenteBUS = oApp.User.Nome
            informazioniSalvataggio.AziendaBus = CType(oApp.Db, CLA__DBAS).Nome
            informazioniSalvataggio.DittaBUS = Me.Entity.strDittaCorrente
            informazioniSalvataggio.CodiceOggetto = oggetto
            informazioniSalvataggio.TipoOggetto = tipoOggetto
            informazioniSalvataggio.Serie = serie
            informazioniSalvataggio.Registro = registro
            informazioniSalvataggio.Provenienza = enumTipoProvenienza.INTEGRAZIONE

            ' This call reports which automatic archives already exist for the key, together with
            ' their signature and lot flags. Every branch below depends on these outputs.
            If Not objSdk.SDKCheckVecchiFilesArchiviatiAutomaticamente(informazioniSalvataggio, codCategoria, _
                                                                       lstIdArchivi, _
                                                                       bFirmato, bAssociatoALottiAperti, bAssociatoALottiNonAperti, _
                                                                       strErrore) Then
                ' In massive mode the message is suppressed, but strErrore is still returned ByRef
                ' so the caller can report it.
                If Not bArchiviazioneMassiva Then
                    ' Errore in fase di verifica archiviazione automatica già effettuata
                    If String.IsNullOrEmpty(strErrore) AndAlso GetListaMessaggiErrore.Count = 0 Then
                        strErrore = "Errore in fase di verifica archiviazione automatica già effettuata"
                    End If
                    GestMessaggi("", True, strErrore)
                End If
                EseguiArchiviazioneAutomatica = False
                Exit Function
            End If
            ' If the SDK returns True but leaves lstIdArchivi as Nothing, .Count throws here. A
            ' count above Short.MaxValue (32767) throws OverflowException in the conversion. In
            ' both cases the catch makes the function return False.
            numArchiviazioniAutomatiche = CType(lstIdArchivi.Count, Short)

            ' Nel caso in cui il Business destination non abbia mai conservato file, si procede normalmente con l'archiviazione del file
            If numArchiviazioniAutomatiche = 0 Then

                ' Il Business non è mai stato archiviato automaticamente: si procede normalmente
                For nCategorie = 0 To numCategorie - 1
                    ' The loop stops at the first failing file. Files indexed by earlier
                    ' iterations are not rolled back here.
                    If Not objSdk.SDKIndicizzazioneAutomatica(informazioniSalvataggio, _
                                                              nomeFile(nCategorie), _
                                                              bArchiviazioneMassiva, strErrore) Then
                        If Not bArchiviazioneMassiva Then
                            ' Errore in fase di archiviazione automatica 
                            If String.IsNullOrEmpty(strErrore) AndAlso GetListaMessaggiErrore.Count = 0 Then
                                strErrore = "Errore in fase di archiviazione automatica"
                            End If
                            GestMessaggi("", True, strErrore)
                        End If
                        EseguiArchiviazioneAutomatica = False
                        Exit Function
                    End If
                Next


                ' Nel caso in cui il Business è già stato archiviato automaticamente...
            Else
                ' ... se il numero di categorie è diverso dal numero di archivi relativi al BusDoc esistenti in archdocu si 
                ' interrompe il processo di archiviazione in quanto bisognerebbe cancellare un record di archdocu per poter procedere
                ' alla rettifica 
                If numCategorie <> numArchiviazioniAutomatiche Then
                    If numArchiviazioniAutomatiche = 1 Then
                        strErrore = "Impossibile effettuare l'archiviazione automatica per l'oggetto in esame." & _
                                    vbCrLf & "Tale oggetto possedeva un solo record archiviato in modalità automatica mentre ora si sta cercando di archiviare automaticamente " & _
                                    CStr(numCategorie) & " record"
                    Else
                        strErrore = "Impossibile effettuare l'archiviazione automatica per l'oggetto in esame." & _
                                    vbCrLf & "Tale oggetto possedeva " & CStr(numArchiviazioniAutomatiche) & " record archiviati in modalità automatica mentre ora si sta cercando di archiviare automaticamente " & _
                                    CStr(numCategorie) & " record"
                    End If

                    ' Visualizzazione del messaggio di fallimento della preparazione all'archiviazione (verrà cmq visualizzato anche il messaggio di errore
                    ' se richiesto dalla pressione del pulsante dell'utente)
                    If Not bArchiviazioneMassiva Then
                        GestMessaggi("", False, strErrore)
                    End If
                    EseguiArchiviazioneAutomatica = False
                    Exit Function
                    ' ... se il numero di categorie è uguale rispetto al numero di archivi esistenti, ma uno di essi presenta la spunta
                    '     di firma digitale si va in errore e si impone la rimozione del record di archdocu per procedere all'archiviazione.
                    '
                    'NB: Viene cmq verificato se esistono file firmati, visto la chiave che si va a costruire ad inizio metodo (non le tiene conto
                    '    della serie/registro, non è detto che il file non firmato è effettivamente salvato in modo automatico sulla stessa chiave
                    '    di cui un file firmato digitalmente. In oracle la chiave può addirittura non essere valorizzata. 
                    '    Preferisco andare in errore qui piuttosto che lasciar procedere alla sostituzione creando poi delle problematiche 
                    '    legate al versionamento.
                ElseIf bFirmato Then
                    strErrore = "Impossibile effettuare l'archiviazione automatica per l'oggetto in esame." & _
                                vbCrLf & "Uno o più file già archiviati in modo automatico risultano firmati digitalmente"
                    If bVisMsgBusFileArchAutoGiaFirmata AndAlso Not bArchiviazioneMassiva Then
                        ' Visualizzazione Messaggio che un file è già stato archiviato firmato 
                        GestMessaggi("", False, strErrore)
                    End If
                    EseguiArchiviazioneAutomatica = False
                    Exit Function
                    ' Nel caso di associazione ad un lotto chiuso, non è possibile effettuare la procedura di sostituzione poichè non 
                    ' è possibile cancellare un file da un lotto chiuso
                    '   
                ElseIf numArchiviazioniAutomatiche = 1 And bAssociatoALottiNonAperti Then
                    strErrore = "Impossibile effettuare l'archiviazione automatica per l'oggetto in esame." & _
                                vbCrLf & "Uno o più file già archiviati in modo automatico risultano essere associati a lotti chiusi o firmati"
                    If bVisMsgBusFileArchAutoAssociataALotti AndAlso Not bArchiviazioneMassiva Then
                        ' Visualizzazione Messaggio che 
                        GestMessaggi("", False, strErrore)
                    End If
                    EseguiArchiviazioneAutomatica = False
                    Exit Function
                    ' Nel caso di associazione ad un lotto chiuso, non è possibile effettuare la procedura di sostituzione poichè non 
                    ' è possibile cancellare files da un lotto chiuso
                    '
                ElseIf numArchiviazioniAutomatiche > 1 And (bAssociatoALottiAperti Or bAssociatoALottiNonAperti) Then
                    strErrore = "Impossibile effettuare l'archiviazione automatica per l'oggetto in esame." & _
                                vbCrLf & "Uno o più file già archiviati in modo automatico risultano essere associati a lotti aperti, chiusi o firmati"
                    If bVisMsgBusFileArchAutoAssociataALotti AndAlso Not bArchiviazioneMassiva Then
                        ' Visualizzazione Messaggio che 
                        GestMessaggi("", False, strErrore)
                    End If
                    EseguiArchiviazioneAutomatica = False
                    Exit Function
                Else
                    ' Creazione della collection con id_Archivio e file da andare a sostituire 
                    dicIdArchivoNomeFile = New Dictionary(Of Integer, String)
                    For iBus = 0 To lstIdArchivi.Count - 1
                        dicIdArchivoNomeFile.Add(lstIdArchivi.Item(iBus), nomeFile(iBus))
                    Next
                    ' Lanciare il metodo di sostituzione 
                    If Not objSdk.SDKAggiornaPrecedenteArchiviazioneAutomatica(informazioniSalvataggio, codCategoria, dicIdArchivoNomeFile, strErrore) Then
                        If Not bArchiviazioneMassiva Then
                            ' Errore in fase di aggiornamento archiviazione automatica
                            If String.IsNullOrEmpty(strErrore) AndAlso GetListaMessaggiErrore.Count = 0 Then
                                strErrore = "Errore in fase di aggiornamento archiviazione automatica"
                            End If
                            GestMessaggi("", False, strErrore)
                        End If
                        EseguiArchiviazioneAutomatica = False
                        Exit Function
                    End If
                End If
            End If

            EseguiArchiviazioneAutomatica = True

        Catch et As Exception
            GestException(et)
        End Try
    End Function



    ''' <summary>
    ''' Late association between objects, delegated to the SDK.
    ''' </summary>
    Public Overridable Function AssociazioneTardiva(ByVal oggetto As String, _
                                                    ByVal informazioniSalvataggio As ClsBusSalvataggio) As Boolean
        ' ControllaEsistente defaults to False.
        Return AssociazioneTardiva(oggetto, informazioniSalvataggio, False)
    End Function

    Public Overridable Function AssociazioneTardiva(ByVal oggetto As String, _
                                                    ByVal informazioniSalvataggio As ClsBusSalvataggio, ByVal ControllaEsistente As Boolean) As Boolean
        Dim strErrore As String = ""

        Try

            ' Se il modulo è deattivato si esce subito 
            If Not IsModuloIntegrazioneAbilitato Then
                AssociazioneTardiva = False
                Exit Function
            End If

            informazioniSalvataggio.UtenteBUS = oApp.User.Nome
            informazioniSalvataggio.AziendaBus = CType(oApp.Db, CLA__DBAS).Nome
            informazioniSalvataggio.DittaBUS = Me.Entity.strDittaCorrente
            informazioniSalvataggio.CodiceOggetto = oggetto

            If Not objSdk.SDKAssociaTardivaTraOggetti(informazioniSalvataggio, ControllaEsistente, strErrore) Then
                ' Errore in fase di associazione tardiva
                GestMessaggi("", True, strErrore)
                AssociazioneTardiva = False
                Exit Function
            End If

            AssociazioneTardiva = True
            Exit Function
        Catch et As Exception
            GestException(et)
        End Try
    End Function


    ''' <summary>
    '''     Metodo utilizzato per l'aggiornamento delle associazioni di Business file 
    '''     al documento per gli allegati fascicolati tramite chiusura della prima nota contabile IVA vendite
    ''' </summary>
    ''' <param name="oggetto"> Chiave dell'oggetto principale </param>
    ''' <param name="informazioniSalvataggio"> informazioni di archiviazione Bus salvataggio, Categoria, Tipo oggetto documento, </param>
    ''' <returns> Cditta , chiave primaria di un documento da allineare </returns>
    ''' <remarks> </remarks>
    Public Overridable Function AggiornaRecordCategorieDaModificaRiferimentiPrimaNota(ByVal oggetto As String, _
                                                    ByVal informazioniSalvataggio As ClsBusSalvataggio, _
                                                    ByVal tipoOggetto As String, _
                                                    ByVal seriePrimaNota As String, ByVal registroPrimaNota As String) As Boolean

        Dim strErrore As String = ""
        Try
            ' Se il modulo è deattivato si esce subito 
            If Not IsModuloIntegrazioneAbilitato Then
                AggiornaRecordCategorieDaModificaRiferimentiPrimaNota = False
                Exit Function
            End If
            ' Series and register here are the prima nota ones supplied by the caller.
            informazioniSalvataggio.UtenteBUS = oApp.User.Nome
            informazioniSalvataggio.AziendaBus = CType(oApp.Db, CLA__DBAS).Nome
            informazioniSalvataggio.DittaBUS = Me.Entity.strDittaCorrente
            informazioniSalvataggio.CodiceOggetto = oggetto
            informazioniSalvataggio.TipoOggetto = tipoOggetto
            informazioniSalvataggio.Serie = seriePrimaNota
            informazioniSalvataggio.Registro = registroPrimaNota

            If Not objSdk.SDKAggiornaRecordCategorieDaModificaRiferimenti(informazioniSalvataggio, strErrore) Then
                '  Errore 
                GestMessaggi("", True, strErrore)
                AggiornaRecordCategorieDaModificaRiferimentiPrimaNota = False
                Exit Function
            End If
            AggiornaRecordCategorieDaModificaRiferimentiPrimaNota = True

        Catch et As Exception
            GestException(et)
        End Try
    End Function


    ''' <summary>
    ''' Asks the SDK whether the object can be filed automatically into a dossier. The structure is
    ''' filled with the user, company, firm and key data first.
    ''' </summary>
    Public Overridable Function FascicolazioneAutomaticaPossibile(ByVal informazioniFascicolazione As ClsBusSalvataggio, ByVal oggetto As String, ByVal tipoOggetto As String, ByVal serie As String, ByVal registro As String, ByVal bVisMsgFascicolazioneNonAmmessa As Boolean) As Boolean
        Dim strErrore As String = ""

        Try

            ' Se il modulo è deattivato si esce subito 
            If Not IsModuloIntegrazioneAbilitato Then
                FascicolazioneAutomaticaPossibile = False
                Exit Function
            End If


            informazioniFascicolazione.UtenteBUS = oApp.User.Nome

            informazioniFascicolazione.AziendaBus = CType(oApp.Db, CLA__DBAS).Nome

            informazioniFascicolazione.DittaBUS = Me.Entity.strDittaCorrente

            informazioniFascicolazione.CodiceOggetto = oggetto

            informazioniFascicolazione.TipoOggetto = tipoOggetto

            informazioniFascicolazione.Serie = serie

            informazioniFascicolazione.Registro = registro

            If Not objSdk.SDKFascicolazioneAutomaticaPossibile(informazioniFascicolazione, strErrore) Then
                ' The SDK refusal is shown only when the caller asks for it. Otherwise the
                ' function returns False silently.
                If bVisMsgFascicolazioneNonAmmessa Then
                    ' Messaggio aziendale SOLOPERDEBUG
                    GestMessaggi("", True, strErrore)
                End If
                FascicolazioneAutomaticaPossibile = False
                Exit Function
            End If


            FascicolazioneAutomaticaPossibile = True
        Catch et As Exception
            GestException(et)
        End Try
    End Function

    Public Overridable Function EseguiFascicolazioneAutomatica(ByVal oggetto As String, ByVal tipoOggetto As String, ByVal bTemporaneo As Boolean, ByRef informazioniFascicolazione As ClsBusSalvataggio) As Boolean
        ' Serie and registro are passed empty with bSerieRegistro False, so they are never applied
        ' to the structure.
        Return EseguiFascicolazioneAutomatica(oggetto, tipoOggetto, "", "", False, bTemporaneo, informazioniFascicolazione)
    End Function

    Public Overridable Function EseguiFascicolazioneAutomatica(ByVal oggetto As String, ByVal tipoOggetto As String, ByVal serie As String, ByVal registro As String, ByVal bSerieRegistro As Boolean, ByVal bTemporaneo As Boolean, ByRef informazioniFascicolazione As ClsBusSalvataggio) As Boolean
        ' Defaults bForzaCollegamentoFascicoloPrimaNota to False.
        Return EseguiFascicolazioneAutomatica(oggetto, tipoOggetto, serie, registro, bSerieRegistro, bTemporaneo, False, informazioniFascicolazione)
    End Function

    Public Overridable Function EseguiFascicolazioneAutomatica(ByVal oggetto As String, ByVal tipoOggetto As String, ByVal serie As String, ByVal registro As String, ByVal bSerieRegistro As Boolean, ByVal bTemporaneo As Boolean, ByVal bForzaCollegamentoFascicoloPrimaNota As Boolean, ByRef informazioniFascicolazione As ClsBusSalvataggio) As Boolean
        ' Passes Nothing for informazioniFascicolazioneRicerca.
        Return EseguiFascicolazioneAutomatica(oggetto, tipoOggetto, serie, registro, bSerieRegistro, bTemporaneo, bForzaCollegamentoFascicoloPrimaNota, informazioniFascicolazione, Nothing)
    End Function

    ''' <summary>
    ''' Viene eseguito il processo di fascicolazione automatica di un oggetto a partire da nuova
    ''' </summary>
    ''' <param name="oggetto">Codice dell'oggetto principale -> comprensivo di anno/serie e numero riversato/numero-registro se prima nota</param>
    ''' <param name="tipoOggetto">Tipo oggetto del documento -> ex. GECORRISPL, RIGHEFATTU etc</param>
    ''' <param name="serie">(eventuale) Serie dell'oggetto in questione solo per oggetti primanota a causa della non completezza della chiave sulla tabella ARCHRAGGR</param>
    ''' <param name="registro">(eventuale) Registro dell'oggetto in questione solo per oggetti primanota a causa della non compiletezza della chiave sulla tabella ARCHRAGGR</param>
    ''' <param name="bSerieRegistro">Se la chiave dell'oggetto da ricercare deve utilizzare l'informazione di serie e registro</param>
    ''' <param name="bTemporaneo">Se il fascicolo richiesto è a carattere temporaneo</param>
    ''' <param name="informazioniFascicolazione">Informazioni del fascicolo da associare</param>
    ''' <returns>esito della funzione</returns>
    ''' <remarks></remarks>
    Public Overridable Function EseguiFascicolazioneAutomatica(ByVal oggetto As String, ByVal tipoOggetto As String, ByVal serie As String, ByVal registro As String, ByVal bSerieRegistro As Boolean, ByVal bTemporaneo As Boolean, ByVal bForzaCollegamentoFascicoloPrimaNota As Boolean, ByRef informazioniFascicolazione As ClsBusSalvataggio, ByRef informazioniFascicolazioneRicerca As ClsBusSalvataggio) As Boolean
        Dim strErrore As String = ""

        Try

            ' Se il modulo è deattivato si esce subito 
            If Not IsModuloIntegrazioneAbilitato Then
                EseguiFascicolazioneAutomatica = False
                Exit Function
            End If


            informazioniFascicolazione.UtenteBUS = oApp.User.Nome

            informazioniFascicolazione.AziendaBus = CType(oApp.Db, CLA__DBAS).Nome

            informazioniFascicolazione.DittaBUS = Me.Entity.strDittaCorrente

            informazioniFascicolazione.CodiceOggetto = oggetto

            informazioniFascicolazione.TipoOggetto = tipoOggetto

            ' Without bSerieRegistro, Serie and Registro are not assigned, so whatever values the
            ' passed instance already holds stay in place.
            If bSerieRegistro Then
                informazioniFascicolazione.Serie = serie
                informazioniFascicolazione.Registro = registro
            End If

            ' The second argument is always Nothing. informazioniFascicolazioneRicerca is
            ' forwarded ByRef and may be Nothing when the shorter overloads are used.
            If Not objSdk.SDKFascicolazioneAutomatica(informazioniFascicolazione, Nothing, informazioniFascicolazioneRicerca, bTemporaneo, bForzaCollegamentoFascicoloPrimaNota, strErrore) Then
                ' Errore in fase di fascicolazione automatica
                If String.IsNullOrEmpty(strErrore) AndAlso GetListaMessaggiErrore.Count = 0 Then
                    strErrore = "Errore in fase di fascicolazione automatica"
                End If
                GestMessaggi("", True, strErrore)
                EseguiFascicolazioneAutomatica = False
                Exit Function
            End If


            EseguiFascicolazioneAutomatica = True
        Catch et As Exception
            GestException(et)
        End Try
    End Function

    ''' <summary>
    ''' Opens the automatic dossier linked to the object, after first checking that one is
    ''' associated.
    ''' </summary>
    Public Overridable Function VisualizzaFascicoloAutomatico(ByVal oggetto As String, ByRef informazioniFascicolazione As ClsBusSalvataggio) As Boolean
        Dim operation_id As Integer = 0
        Dim outMessage As String = ""
        Dim ErrMsg As String = ""

        Try

            ' Se il modulo è deattivato si esce subito 
            If Not IsModuloIntegrazioneAbilitato Then
                VisualizzaFascicoloAutomatico = False
                Exit Function
            End If


            informazioniFascicolazione.UtenteBUS = oApp.User.Nome

            informazioniFascicolazione.AziendaBus = CType(oApp.Db, CLA__DBAS).Nome

            informazioniFascicolazione.DittaBUS = Me.Entity.strDittaCorrente

            informazioniFascicolazione.CodiceOggetto = oggetto

            ' The check supplies the operation_id that the open call needs, so the two calls must
            ' stay in this order. A failed check stops before anything is opened.
            If Not objSdk.SDKCheckFascicoloAutomaticoAssociato(informazioniFascicolazione, operation_id, outMessage, ErrMsg) Then
                ' Errore in fase di visualizzazione fascicoli automatici
                GestMessaggi("", True, ErrMsg)
                VisualizzaFascicoloAutomatico = False
                Exit Function
            End If

            If Not objSdk.SDKApriFascicoloAutomatico(informazioniFascicolazione, operation_id, ErrMsg) Then
                ' Errore in fase di apertura del fascicolo automatico
                GestMessaggi("", True, ErrMsg)
                VisualizzaFascicoloAutomatico = False
                Exit Function
            End If


            VisualizzaFascicoloAutomatico = True
        Catch et As Exception
            GestException(et)
        End Try
    End Function

End Class
