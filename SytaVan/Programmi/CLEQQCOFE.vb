' Business-layer partial class behind an electronic-invoice console. It reads its options, checks
' that the console can open, searches for invoices to import, and loads the console's head table
' by joining database rows with rows taken from the ObjBusf object. Init must run first: it
' selects the data layer, binds oCldCofe, creates the ObjBusf interface and then calls
' LeggiDatiIniziali, whose flags steer the later queries. ApriConsole clears the old head table
' from dsShared, calls LoadDati to build a new DataSet, makes that DataSet the shared one and
' attaches the column-change handlers. Each method handles exceptions the same way: it either
' throws an NTSException or raises a remote event, and in the second case a Boolean function
' returns False.
Imports System.Data.SqlClient

Imports SytaVan.CLN__STD
Imports SytaVan.CLDQQCOFE
Imports SytaVan.NTSStringUtils
Imports SytaVan.NTSFileUtils

Partial Public Class CLEQQCOFE
    Inherits CLE__BASE

    ''' <summary>
    ''' The same object as ocldBase, cast to CLDQQCOFE in Init; every database call in this class
    ''' goes through it, so no method works before Init has set it.
    ''' </summary>
    Public oCldCofe As CLDQQCOFE
    'tabelline
    Public Const TESTA As String = "HHNTSPJ_FE_TestMag"
    Public Const TABELLA_DATI_ORDINE As String = "HHNTSPJ_FE_DatiOrdineAcq"
    Public Const TABELLA_DATI_NOTIFICHE As String = "NOTIFICHE"
    Public Const IMPORT_RICERCA = "IMPORT_RICERCA"
    Public Const IMPORT_SCARTI = "IMPORT_SCARTI"
    Public Const CHECK_FE = "CHECK_FE"
    Public bInUnload As Boolean = False
    Public bNonValidare As Boolean = False


    Public bEndEditET As Boolean = True

    ' Riferimento all'oggetto Business File
    '--------------------------------------
    Public _ocleBusF As CLEHHBUSF = Nothing
    ''' <summary>
    ''' Set in Init from an argument declared As Object, so the assignment relies on a runtime
    ''' conversion to CLELBMENU.
    ''' </summary>
    Public _oCleLbmenu As CLELBMENU = Nothing
    Public idBusRifPerInsCig As Integer = 0
    Public dsDatiOrdine As DataSet = Nothing
    Public bInOnAddNewRowOrdi As Boolean = False

    'centro di gestione elettronico
    Public bCambioStatoAutomatico As Boolean = False
    ''' <summary>
    ''' When True, RicercaFattureDaInserire builds an extra filter from docContabDaProceduraAut and
    ''' passes the flag on to the data layer.
    ''' </summary>
    Public bFatturazioneSemplificata As Boolean = False
    ''' <summary>
    ''' Only the values are used. Each one is a string array read by index 0 to 3 as tipork, anno,
    ''' serie and numdoc, and anno and numdoc go into the SQL without quotes, so they must be
    ''' numeric text. Nothing or an empty dictionary means no extra filter.
    ''' </summary>
    Public docContabDaProceduraAut As Dictionary(Of Integer, String()) = Nothing


    '(max) grandezza Us.tx_decimaliprzu 
    Public Const DEC_2 As Integer = 2
    Public Const DEC_8 As Integer = 8

    ''' <summary>
    ''' This flag and the two below start out False; LeggiDatiIniziali sets each one from its own
    ''' setting, and only the value "S" in any letter case turns a flag on.
    ''' </summary>
    Public bPopolAutomaticoBeneficiario As Boolean = False
    Public bAddNoteADescrRiga As Boolean = False
    Public bEditBollo As Boolean = False

    ''' <summary>
    ''' Read with "S" as its last argument, unlike the other flags, which use "N".
    ''' </summary>
    Public bForzaScadSaldate As Boolean = False

    Public bGestioneSdiDocEasyCongiunta As Boolean = False

    'segnalano un file business non trovato
    Public bBusinessFileNonTrovato As Boolean = False

    ''' <summary>
    ''' Read by LeggiDatiIniziali like the flags above; only "S" makes attachments mandatory.
    ''' </summary>
    Public bPresenzaAllegatiObbligatoria As Boolean = False
    ''' <summary>
    ''' Set from a setting with three outcomes in LeggiDatiIniziali and passed to both data-layer
    ''' queries in this class.
    ''' </summary>
    Public bModuloCOGEAttivo As Boolean = False
    Public bModuloCONAIAttivo As Boolean = False

    ''' <summary>
    ''' Stored trimmed, so a setting made only of spaces becomes an empty string.
    ''' </summary>
    Public sStringaDescrRigaVuota As String = ""
    Public l_idDatiGenerali As New List(Of Integer)
    ''' <summary>
    ''' Set in LeggiDatiIniziali when the mass state update setting reads "S";
    ''' SetAggiornamentoEseguito clears it in memory and writes "N" to the setting.
    ''' </summary>
    Public bEffettuaRiletturaStatiDocEasy As Boolean = False

    ''' <summary>
    ''' Filled by reference in Init_BusinessFile with the states that ObjBusf returns for the
    ''' current company.
    ''' </summary>
    Public dttStati As DataTable = Nothing
    ' NB anche le fatture segnalate come "errore importazione" hanno uno stato, a volte senza code correlato
    Public Const STATO_IMPORTATO_COD As String = "IMP"
    Public Const STATO_IMPORTATO_DESCR As String = "Importato"
    Public Const STATO_ARCHIVIATO_COD As String = "ARC"
    Public Const STATO_ARCHIVIATO_DESCR As String = "Fatt. generata e archiviata"
    Public Const STATO_FIRMATO_COD As String = "FIR"
    Public Const STATO_FIRMATO_DESCR As String = "Firmato"
    Public Const STATO_TUTTI_COD As String = "$$$"
    Public Const STATO_TUTTI_DESCR As String = "(tutti)"

    Public Const AZIONE_SIMULA_GENERAZIONE As String = "SIMUL"
    Public Const AZIONE_GENERAZIONE_ARCH As String = "ARCHI"
    Public Const AZIONE_RIGENERAZIONE_ARCH As String = "RIGEN"
    Public Const AZIONE_AGGIORNA_DATI As String = "AGGIO"
    Public Const AZIONE_CANCELLA_DOC As String = "CANC"
    Public Const AZIONE_FIRMA As String = "FIRMA"
    Public Const AZIONE_INVIO_DOCEASY As String = "INDEA"
    Public Const AZIONE_INVIO_PROVIDER As String = "INPRO"
    Public Const AZIONE_INVIO_SDI As String = "INSDI"
    Public Const AZIONE_LEGGI_STATO_DOCEASY As String = "STDEA"

    Public Const TIPOLOGIA_CLIENTE_TUTTI_COD As String = "%%%%"
    Public Const TIPOLOGIA_CLIENTE_TUTTI_DESCR As String = "(tutti)"
    'tipologie cliente
    Public Const TIPOLOGIA_CLIENTE_PUBBLICO_COD As String = "PA"
    Public Const TIPOLOGIA_CLIENTE_PUBBLICO_DESCR As String = "Pubblico"
    Public Const TIPOLOGIA_CLIENTE_PRIVATO_COD As String = "PR"
    Public Const TIPOLOGIA_CLIENTE_PRIVATO_DESCR As String = "Privato"

    ' Eventi associati ad uno script
    Public Const EVENTO_APERTURA_FILE_SBC As String = "hhntsp_apri_file_sbc"
    Public bVisualizzaLog As Boolean = True

    '-------------------------------------------------------------------------------
    Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
        Try
            ' Only the default data-layer name is replaced, so a subclass that has already chosen
            ' its own name keeps it; this has to happen before MyBase.Init so that the base
            ' initialisation sees the name.
            If strNomeDal = "BD__BASE" Then strNomeDal = "BDQQCOFE"

            MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)

            ' If the base data layer is not a CLDQQCOFE, this cast throws and the Catch below
            ' handles it.
            oCldCofe = ocldBase
            oCldCofe.Init(oApp)

            _oCleLbmenu = oCleLbmenu

            ' When the interface object can't be created, Init stops here, before any setting is
            ' read.
            If Not IstanziaObjInterfacciaBF() Then Return False

            ' Runs last because several of the settings it reads call into oCldCofe and ObjBusf,
            ' which are only ready at this point.
            LeggiDatiIniziali()

            Return True
        Catch Err As Exception
            ' Either rethrows the error as an NTSException or raises it as a remote event; in the
            ' second case the function ends without a Return and so yields False.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function
    '-------------------------------------------------------------------------------
    Public Overridable Sub LeggiDatiIniziali()
        Dim strValore As String = ""
        Try
            ' Each option is read as a string and compared in upper case with "S". Any other
            ' value, including an empty one, leaves the flag False; for example "s" gives True and
            ' "N" gives False.
            strValore = NTSCStr(oCldCofe.GetSettingBus("BNQQCOFE", "OPZIONI", ".", "PopolAutoBeneficiario", "0", " ", "N"))
            bPopolAutomaticoBeneficiario = IIf(strValore.ToUpper = "S", True, False)

            strValore = NTSCStr(oCldCofe.GetSettingBus("BNQQCOFE", "OPZIONI", ".", "AddNoteADescrRiga", "0", " ", "N"))
            bAddNoteADescrRiga = IIf(strValore.ToUpper = "S", True, False)

            strValore = NTSCStr(oCldCofe.GetSettingBus("BNQQCOFE", "OPZIONI", ".", "ConsentiEditBollo", "0", " ", "N"))
            bEditBollo = IIf(strValore.ToUpper = "S", True, False)

            strValore = NTSCStr(oCldCofe.GetSettingBus("BNQQCOFE", "OPZIONI", ".", "ForzaScadSaldate", "0", " ", "S"))
            bForzaScadSaldate = IIf(strValore.ToUpper = "S", True, False)

            strValore = NTSCStr(oCldCofe.GetSettingBus("BNQQCOFE", "OPZIONI", ".", "GestioneSdiDocEasyCongiunta", "0", " ", "N"))
            bGestioneSdiDocEasyCongiunta = IIf(strValore.ToUpper = "S", True, False)

            strValore = NTSCStr(oCldCofe.GetSettingBus("BNQQCOFE", "OPZIONI", ".", "PresenzaAllegatiObbligatoria", "N", " ", "N"))
            bPresenzaAllegatiObbligatoria = IIf(strValore.ToUpper = "S", True, False)

            strValore = NTSCStr(oCldCofe.GetSettingBus("BNQQCOFE", "OPZIONI", ".", "VELTADEX_StringaDescrRigaVuota", "", " ", ""))
            ' Unlike the flags, this value is kept as text, only trimmed.
            sStringaDescrRigaVuota = strValore.Trim

            strValore = NTSCStr(oCldCofe.GetSettingBus("BNQQCOFE", "OPZIONI", ".", "VELTADEX_AttivazioneModuloCOGE", "D", " ", "D"))
            ' After trimming and upper-casing, "S" forces the module on and "M" forces it off. Any
            ' other value, such as the "D" passed here, asks the data layer; for example " m "
            ' becomes "M" and gives False.
            If strValore.Trim.ToUpper = "S" Then
                bModuloCOGEAttivo = True
            ElseIf strValore.Trim.ToUpper = "M" Then
                bModuloCOGEAttivo = False
            Else
                bModuloCOGEAttivo = oCldCofe.IsModuloCOGEAttivo()
            End If

            bModuloCONAIAttivo = oCldCofe.IsModuloCONAIAttivo()
            ' The mass update setting is read only when GestioneDocEasy reports the module
            ' enabled. Here the comparison is exact, with no trimming or case change, so only an
            ' upper-case "S" sets the flag.
            If GestioneDocEasy() Then
                strValore = NTSCStr(oCldCofe.GetSettingBus("BNQQCOFE", "OPZIONI", ".", "VELTADEX_EseguiAggiornamentoMassivoStatiDocEasy", "", " ", "S"))
                If strValore = "S" Then
                    ' se il valore previsto nella tabella SCRITTURA_SETTAGGI_BUSINESS per la chiave in oggetto è S, allora 
                    ' alla successiva esecuzione di FT > stampa si provvederà ad effettuare l'aggiornamento degli stati DocEasy al momento ancora non gestito
                    bEffettuaRiletturaStatiDocEasy = True
                End If
            End If
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub
    '-------------------------------------------------------------------------------
    Public Overridable Sub SetAggiornamentoEseguito()
        Try
            ' Writing "N" keeps the next LeggiDatiIniziali from setting the flag again. The
            ' in-memory flag is cleared only after this save returns, so if the save throws, the
            ' flag stays True.
            oCldCofe.SaveSettingBus("BNQQCOFE", "OPZIONI", ".", "VELTADEX_EseguiAggiornamentoMassivoStatiDocEasy", "N", " ", _
                                    "...", "...", "...")
            bEffettuaRiletturaStatiDocEasy = False
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub
    '-------------------------------------------------------------------------------
    Public Overridable Function Init_BusinessFile() As Boolean
        Try
            ' If ObjBusf reports it is not up to date, the states are not loaded and dttStati
            ' keeps its previous contents.
            If Not ObjBusf.IsBusinessFileAggiornato Then
                Return False
            End If

            ' Fills dttStati by reference for the company in strDittaCorrente.
            ObjBusf.FattElettr_Console_GetStati(strDittaCorrente, dttStati)

            Return True
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function
    '-------------------------------------------------------------------------------
    Public Overridable Function AggiornaDatabaseBusiness(ByRef lProgRelease As Integer, _
                                                         ByRef lProgReleaseDll As Integer) As Boolean
        ' A direct delegation with no Try block; if ObjBusf yields Nothing, the resulting
        ' NullReferenceException reaches the caller unhandled. The same holds for
        ' VerificaVersioneDll below.
        Return ObjBusf.AggiornaDatabaseBusiness(lProgRelease, lProgReleaseDll)
    End Function
    '-------------------------------------------------------------------------------
    Public Overridable Function VerificaVersioneDll(ByVal strNomeDll As String, _
                                                    ByVal strVersioneDll As String, _
                                                    ByRef strNuovaVersioneDll As String, _
                                                    ByRef bEseguiRiavvio As Boolean) As Boolean
        Return ObjBusf.VerificaVersioneDll(strNomeDll, strVersioneDll, strNuovaVersioneDll, bEseguiRiavvio)
    End Function
    '-------------------------------------------------------------------------------
    Public Overridable ReadOnly Property ObjBusf() As CLEHHBUSF
        Get
            'Istanzio l'oggetto Business File
            '--------------------------------
            If Not IstanziaObjInterfacciaBF() Then Return Nothing

            ' IstanziaObjInterfacciaBF is called on every read of this property, and when it fails
            ' the property returns Nothing, so every member reached through ObjBusf depends on it
            ' succeeding.
            Return _ocleBusF
        End Get
    End Property
    '-------------------------------------------------------------------------------
    Public Overridable Function GestioneDocEasy() As Boolean
        Try
            ' LeggiDatiIniziali relies on this answer to decide whether to read the mass state
            ' update setting.
            Return ObjBusf.IsModuloDocEasyAbilitato
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function
    ''' <summary>
    ''' The checks run in a fixed order and the first one that fails returns False. The first two
    ''' put their own text in strMsg; the third lets ObjBusf fill strMsg through the ByRef argument.
    ''' </summary>
    Public Overridable Function VerificheAperturaMaschera(ByRef strMsg As String) As Boolean
        Try
            ' verifico esistenza tabelle estesa
            If Not oCldCofe.IsTabellaConsoleEsistente() Then
                strMsg = "Attenzione!" & vbCrLf & _
                         "Impossibile procedere: strutture dati inesistenti." & vbCrLf & _
                         "E' necessario creare le strutture dati con l'apposita procedura da Business File"
                Return False
            End If

            ' verifico versione compatibile
            If Not oCldCofe.IsVersioneDBCompatibile Then
                strMsg = "Attenzione!" & vbCrLf & _
                         "Livello compatibilità database non Supportato." & vbCrLf & _
                         "E' necessario cambiare le impostazioni del database: Proprietà Database --> Opzioni ..." & vbCrLf & _
                         "Impostare Livello Compatibilità = Sql Server 2005 (90) o superiore. " & vbCrLf
                Return False
            End If

            If Not ObjBusf.FattElettr_Console_Utilizzabile(strMsg, False) Then
                Return False
            End If

            Return True
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function
    '-------------------------------------------------------------------------------
    Public Overridable Sub IS_ShowFileOnSbcBF(ByVal formRif As Object, ByVal strFileName As String)
        ' Passes the call to a shared member of CLEHHBUSF; no instance state of this class is
        ' used.
        CLEHHBUSF.IS_ShowFileOnSbcBF(formRif, strFileName)
    End Sub
    '-------------------------------------------------------------------------------
    Public Overridable Function FiltriAggiuntiviRicercaFatturazioneSemplificata(ByVal bCampiTestmag As Boolean, _
                                                                                ByRef filtriAggiuntivi As String) As Boolean
        Dim strDivisore As String = ""
        Dim riga As KeyValuePair(Of Integer, String())
        Dim info() As String = Nothing

        ' Builds one bracketed group per entry, joined by OR and prefixed with " AND (". For
        ' example, entries {"A","2023","","15"} and {"N","2023","B","7"} with bCampiTestmag True
        ' give " AND ((F.tm_tipork = 'A' AND F.tm_anno = 2023 AND F.tm_serie = '' AND F.tm_numdoc
        ' = 15) OR (F.tm_tipork = 'N' ...) )". When there are no entries, filtriAggiuntivi is left
        ' as the caller passed it.
        Try
            If Not docContabDaProceduraAut Is Nothing Then
                If docContabDaProceduraAut.Count > 0 Then
                    filtriAggiuntivi = " AND ("
                    For Each riga In docContabDaProceduraAut
                        info = riga.Value
                        ' The flag picks the column prefix, tm_ or hh_, on the alias F;
                        ' RicercaFattureDaInserire always passes True.
                        If bCampiTestmag Then
                            filtriAggiuntivi = filtriAggiuntivi & strDivisore & _
                                String.Format("(F.tm_tipork = '{0}' AND F.tm_anno = {1} AND F.tm_serie = '{2}' AND F.tm_numdoc = {3}) ", _
                                              info(0), info(1), info(2), info(3))
                        Else
                            filtriAggiuntivi = filtriAggiuntivi & strDivisore & _
                                String.Format("(F.hh_tipork = '{0}' AND F.hh_anno = {1} AND F.hh_serie = '{2}' AND F.hh_numdoc = {3}) ", _
                                              info(0), info(1), info(2), info(3))
                        End If
                        ' strDivisore is empty before the first group and " OR " before every
                        ' later one, so the list never starts with OR.
                        strDivisore = " OR "
                    Next
                    filtriAggiuntivi = filtriAggiuntivi & ")"
                End If
            End If

            ' Always True unless an exception is raised; callers test the result only as a guard.
            Return True
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function
    '-------------------------------------------------------------------------------
    Public Overridable Function RicercaFattureDaInserire(ByVal anno As Integer, _
                                                         ByVal tipork As String, _
                                                         ByVal daSerie As String, _
                                                         ByVal aSerie As String, _
                                                         ByVal daNumero As Integer, _
                                                         ByVal aNumero As Integer, _
                                                         ByVal daConto As Integer, _
                                                         ByVal aConto As Integer, _
                                                         ByVal daData As Date, _
                                                         ByVal aData As Date, _
                                                         ByRef instid As Integer, _
                                                         ByRef ds As DataSet) As Boolean
        Dim msg As String = ""
        Dim filtriAggiuntivi As String = ""

        Try
            ' A year of 0 skips this check and is passed on unchanged; otherwise 2009 is rejected
            ' here and 2010 is accepted.
            If anno <> 0 And anno < 2010 Then
                ThrowRemoteEvent(New NTSEventArgs("", "E' possibile importare soltanto fatture attive con esercizio di competenza maggiore o uguale a 2010"))
                Return False
            End If

            ' The log opened here is closed in the Finally block on every exit, including the
            ' early returns that follow. The Finally also runs when the year check returns before
            ' any log has been opened.
            LogStart("BNQQCOFE_Ricerca", "RICERCA FATTURE DA IMPORTARE", False)

            ' The extra filter is built only in simplified invoicing mode, and for the head
            ' columns (tm_); otherwise filtriAggiuntivi stays empty.
            If bFatturazioneSemplificata AndAlso Not FiltriAggiuntiviRicercaFatturazioneSemplificata(True, filtriAggiuntivi) Then
                Return False
            End If

            ' The data layer fills ds, msg and instid by reference; a False result ends the search
            ' before due dates are computed.
            If Not oCldCofe.RicercaFattureDaInserire(bModuloCOGEAttivo, strDittaCorrente, anno, tipork, _
                                                     daSerie, aSerie, daNumero, aNumero, daConto, aConto, _
                                                     daData, aData, bFatturazioneSemplificata, filtriAggiuntivi, _
                                                     ds, msg, instid) Then
                Return False
            End If

            ' Runs only after a successful search and receives the same msg, so any text it
            ' collects is logged together with the search messages.
            If Not CalcolaScadenze(msg) Then
                Return False
            End If

            ' Messages are written to the log only when they hold something other than spaces.
            If msg.Trim <> "" Then
                LogWrite(vbCrLf & msg, True)
            End If
            Return True
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        Finally
            ChiudiFileLog()
        End Try
    End Function
    '-------------------------------------------------------------------------------
    Public Overridable Function ApriConsole(ByVal anno As Integer, _
                                            ByVal tipork As String, _
                                            ByVal daSerie As String, _
                                            ByVal aSerie As String, _
                                            ByVal daNumero As Integer, _
                                            ByVal aNumero As Integer, _
                                            ByVal daConto As Integer, _
                                            ByVal aConto As Integer, _
                                            ByVal daData As Date, _
                                            ByVal aData As Date, _
                                            ByVal statoDoc As String, _
                                            ByVal statoDocEasy As String, _
                                            ByVal statoPec As String, _
                                            ByVal filterQuery As String, _
                                            ByVal codTipologiaCliente As String, _
                                            ByRef ds As DataSet) As Boolean
        Try
            ' Removes the head table from the current shared DataSet before the reload; dsShared
            ' is then replaced by the new DataSet only if LoadDati succeeds.
            RimuoviTabelleDaDsShared()

            If Not LoadDati(anno, tipork, daSerie, aSerie, daNumero, aNumero, daConto, aConto, daData, aData, statoDoc, statoDocEasy, statoPec, filterQuery, codTipologiaCliente, ds) Then
                Return False
            Else
                dsShared = ds
                ' associo eventi sullo shared
                AssociaEventiADsShared()

                ' Called after the handlers are attached, so the loaded rows start out Unchanged
                ' and only later edits show up as changes.
                dsShared.Tables(TESTA).AcceptChanges()

                Return True
            End If
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
        ' Reached only when the Catch raises a remote event instead of throwing.
        Return False
    End Function
    '-------------------------------------------------------------------------------
    Public Overridable Function LoadDati(ByVal anno As Integer, _
                                         ByVal tipork As String, _
                                         ByVal daSerie As String, _
                                         ByVal aSerie As String, _
                                         ByVal daNumero As Integer, _
                                         ByVal aNumero As Integer, _
                                         ByVal daConto As Integer, _
                                         ByVal aConto As Integer, _
                                         ByVal daData As Date, _
                                         ByVal aData As Date, _
                                         ByVal statoDoc As String, _
                                         ByVal statoDocEasy As String, _
                                         ByVal statoPec As String, _
                                         ByVal filterQuery As String, _
                                         ByVal codTipologiaCliente As String, _
                                         ByRef ds As DataSet) As Boolean
        Dim dsEstesa As DataSet = Nothing
        Dim dtBF As DataTable = Nothing
        Dim dtJoin As DataTable = Nothing

        Try

            ' parte estratta dal BusinessFile
            If Not ObjBusf.FattElettr_Console_GetDatiConsoleBF(strDittaCorrente, Nothing, dtBF) Then
                Return False
            End If

            ' adeguo nomi colonne dal BusinessFile al BeneQuaderno
            AdeguaNomiColonneTabellaConsoleBF(dtBF)

            ' parte estratta dal BeneQuaderno
            If Not oCldCofe.ApriDatiBusiness(strDittaCorrente, anno, tipork, daSerie, _
                                             aSerie, daNumero, aNumero, daConto, aConto, daData, aData, 0, filterQuery, codTipologiaCliente, bModuloCOGEAttivo, dsEstesa) Then
                Return False
            End If

            'record principale è BQ
            If Not JoinTwoDataTablesOnOneColumn(dsEstesa.Tables(TESTA), _
                                                dtBF, _
                                                "hh_Id_BusinessFile", _
                                                "ID_Record", _
                                                CLEQQCOFE.EnumJoinType.LEFT, _
                                                statoDoc, statoDocEasy, statoPec, dtJoin) Then
                Return False
            End If

            ' The joined table takes the head table's name. The old table has to be removed before
            ' the new one is added, because a DataSet cannot hold two tables with the same name.
            dtJoin.TableName = TESTA
            dsEstesa.Tables.Remove(TESTA)
            dsEstesa.Tables.Add(dtJoin)

            ' ds is assigned only on full success; on any earlier return it keeps the value the
            ' caller passed.
            ds = dsEstesa

            Return True
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
        Return False
    End Function
    Public Overridable Sub AdeguaNomiColonneTabellaConsoleBF(ByVal dt As DataTable)
        Try
            ' A missing table is tolerated and left alone, so no column is renamed.
            If dt Is Nothing Then
                Exit Sub
            End If

            ' Every ObjBusf state and date column gets an xx_ prefix, which keeps it apart from
            ' the hh_ columns of the database table it is joined to.
            dt.Columns("StatoCodice").ColumnName = "xx_stato"
            dt.Columns("StatoSDI").ColumnName = "xx_stato_sdi"
            dt.Columns("StatoPA").ColumnName = "xx_stato_pa"
            dt.Columns("StatoDocEasy").ColumnName = "xx_stato_doceasy"
            dt.Columns("Note").ColumnName = "xx_note_bf"
            dt.Columns("NomeFileOriginale").ColumnName = "xx_nome_file_orig"
            dt.Columns("IdSdi").ColumnName = "xx_id_sdi"
            dt.Columns("DataInvioSdi").ColumnName = "xx_data_invio_sdi"
            dt.Columns("DataPresaInCaricoPA").ColumnName = "xx_data_presa_carico_pa"
            dt.Columns("U_MsgIdPec").ColumnName = "xx_u_msg_id_pec"
            dt.Columns("DataGenerazioneXML").ColumnName = "xx_data_gen_xml"
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub
    '-------------------------------------------------------------------------------
    Public Overridable Sub RimuoviTabelleDaDsShared()
        Try
            ' Makes sure a DataSet exists, so that the removal below and the later assignment in
            ' ApriConsole have an object to work on.
            If dsShared Is Nothing Then
                dsShared = New DataSet()
            End If

            ' Tables(name) returns Nothing when the table is absent, so on the first opening
            ' nothing is removed.
            If Not dsShared.Tables(TESTA) Is Nothing Then
                dsShared.Tables.Remove(TESTA)
            End If

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub
    '-------------------------------------------------------------------------------
    Public Overridable Sub AssociaEventiADsShared()
        Try
            ' Removing the handlers before adding them leaves exactly one subscription of each
            ' handler, even when this runs more than once on the same table; removing a handler
            ' that isn't attached does nothing.
            If Not dsShared Is Nothing Then
                RemoveHandler dsShared.Tables(TESTA).ColumnChanging, AddressOf BeforeColUpdate
                RemoveHandler dsShared.Tables(TESTA).ColumnChanged, AddressOf AfterColUpdate
            End If

            ' Done outside the Nothing check, so it throws if dsShared is Nothing or has no head
            ' table; ApriConsole sets both beforehand.
            AddHandler dsShared.Tables(TESTA).ColumnChanging, AddressOf BeforeColUpdate
            AddHandler dsShared.Tables(TESTA).ColumnChanged, AddressOf AfterColUpdate

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub
End Class
