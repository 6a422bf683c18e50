' Imports electronic invoice files as sales documents and builds prima nota registration models
' from stored templates and document rows. InsertXML_Vendita parses a signed .p7m or plain .xml
' file into an invoice object, then handles each invoice body in turn: it gets a new general-data
' id, reads totals and customer identifiers through GetDatiByFE, resolves the customer, and writes
' the document and XML records through ocldHhBusF, deleting what it inserted if any step fails.
' PrimaNota_CompilaModelloRegistrazione fills a FAEP_ModelloRegistrazionePrimaNota with competence
' period, partita, due dates, VAT codes and contra-accounts, and records problems in the model's
' ErrorList. The public methods all work through ocldHhBusF with the company code
' strDittaCorrente, and msgError is passed ByRef so that messages from nested calls reach the
' caller.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports Microsoft.VisualBasic
Imports System.Collections.Generic

Partial Public Class CLEHHBUSF
    Inherits CLE__BASN

    '------------------------------------------------------
    Public Overridable Function InsertXML_Vendita(ByVal pathFile As String, ByVal idBusinessFile As Integer, ByVal tipOrk As String,
                                         ByVal dataFattura As Date, ByVal codFiscale As String, ByVal partitaIva As String,
                                         ByVal numFattElettr As String, ByVal ragSociale As String, ByVal serie As String,
                                         ByVal numDoc As Integer, ByRef idDatiGenerali As Integer, ByRef msgError As String) As Boolean


        ' Returns True only when every invoice body was inserted. The only exception is a bad file
        ' extension: that branch overwrites msgError, while every other branch appends to it.
        ' idDatiGenerali is overwritten once per body, so after a successful run it holds the id
        ' of the last body.
        Dim xmlBytes As Byte()
        Dim objFattElettr As Object = Nothing
        Dim fileFirmato As String = ""
        Dim versione As Utility.ClsVersione.VersioneFatturaElettronica
        ' Each entry is {idDatiGenerali, idBusinessFile}, added in insertion order; the list is
        ' read only by the rollback loop after the body loop.
        Dim arrIdDatiGenFB As New List(Of Integer())
        Dim i As Integer = 0
        Dim bRtn As Boolean = True
        Dim msgErrorTmp As String = ""
        Dim strModo As String = "V"
        Dim importoDoc As Decimal = 0

        Dim codiceCliente As Integer
        Dim strDescrMsgDocFE As String = "Archiviazione OK"
        Dim strPartitaIva As String = ""
        Dim strCodiceFiscale As String = ""
        Dim isClienteEstero As Boolean = False
        Dim strStatoIso As String = ""

        Dim strExt As String = ""
        Try
            ' GetExtension returns the extension with its leading dot, and lower-casing it accepts
            ' ".P7M" or ".XML" too. A path with no extension gives an empty string and falls to
            ' the Else branch.
            strExt = System.IO.Path.GetExtension(pathFile)
            If strExt.ToLower = ".p7m" Then

                '*******************************************************
                If Not FattElettr_GetFattElettrFromP7m(pathFile, objFattElettr, xmlBytes, versione, fileFirmato) Then
                    ' The signed-file helper extracts the invoice object, the raw XML bytes, the
                    ' format version and the signed-file name in a single call.
                    msgError &= msgErrorTmp & vbCrLf
                    Return False
                End If

                '*******************************************************
            ElseIf strExt.ToLower = ".xml" Then


                '*******************************************************
                If Not Utility.ClsVersione.GetVersioneXmlFatturaElettr(pathFile, versione) Then
                    ' This path returns False without adding anything to msgError, so the caller
                    ' gets an unchanged message.
                    Return False
                End If
                ' The file is read as text and re-encoded to UTF-8 bytes before the
                ' version-specific parser turns it into the invoice object.
                xmlBytes = GetUTF8ByteArray(System.IO.File.ReadAllText(pathFile))
                If Not FattElettr_GetObjFattElettrStreamXml(versione, xmlBytes, objFattElettr, fileFirmato) Then
                    msgError &= msgErrorTmp & vbCrLf
                    Return False
                End If
                '*******************************************************
            Else
                msgError = "Estensione " & strExt & " non valida"
                Return False
            End If

            'INSERIMENTO IN TABELLA E IN BUSINESS
            For i = 0 To (objFattElettr.FatturaElettronicaBody.Length - 1)

                ' Each body gets its own fresh id. A file holding three bodies therefore creates
                ' three documents, all sharing the same idBusinessFile.
                If Not ocldHhBusF.Get_IDDatiGenerali(idDatiGenerali, msgErrorTmp) Then
                    msgError &= msgErrorTmp & vbCrLf
                    bRtn = False
                    Exit For
                End If

                ' The amount and customer identifiers are taken for the body at index i. The
                ' customer data comes from the file header, so it is the same for every index.
                If Not GetDatiByFE(objFattElettr, i, importoDoc, strPartitaIva, strCodiceFiscale, strStatoIso, isClienteEstero, msgErrorTmp) Then
                    msgError &= msgErrorTmp & vbCrLf
                    bRtn = False
                    Exit For
                End If


                ' Looks up the customer code within the current company using VAT number, fiscal
                ' code, country and the foreign flag set by GetDatiByFE.
                If Not ocldHhBusF.GetClienteByPartitaIva(strDittaCorrente, strPartitaIva, strCodiceFiscale, isClienteEstero, strStatoIso, codiceCliente, msgErrorTmp) Then
                    msgError &= msgErrorTmp & vbCrLf
                    bRtn = False
                    Exit For
                End If

                ' The caller's header values (date, number, series, company data) are passed
                ' unchanged for every body. Only idDatiGenerali, importoDoc and codiceCliente vary
                ' per body.
                If Not ocldHhBusF.ImportManualeDocumento(idDatiGenerali, idBusinessFile, strDittaCorrente, tipOrk, dataFattura, codFiscale,
                                        partitaIva, ragSociale, numFattElettr, serie, numDoc, importoDoc, codiceCliente,
                                        strDescrMsgDocFE, msgErrorTmp) Then
                    msgError &= msgErrorTmp & vbCrLf
                    bRtn = False
                    Exit For
                End If
                ' The pair is recorded only after ImportManualeDocumento succeeds. A failure in
                ' Insert_FE_XML therefore still removes this body's document, while a failure
                ' earlier in the loop leaves nothing to undo for that body.
                arrIdDatiGenFB.Add(New Integer() {idDatiGenerali, idBusinessFile})

                '*********Inserimento su DOC_Fattelettr************
                If Not ocldHhBusF.Insert_FE_XML(objFattElettr, idDatiGenerali, strModo, i, msgErrorTmp) Then
                    msgError &= msgErrorTmp & vbCrLf
                    bRtn = False
                    Exit For
                End If

            Next
            ' Rollback runs for every recorded pair. Each deletion failure is appended to msgError
            ' but does not stop the loop, and the method returns False whatever the deletions
            ' report.
            If Not bRtn Then

                For i = 0 To arrIdDatiGenFB.Count - 1
                    ' The second element is always the idBusinessFile parameter, so the
                    ' Doc_fattElettr deletion is repeated with the same id for each recorded body.
                    Dim idFB As Integer = arrIdDatiGenFB.Item(i)(1)
                    Dim idDG As Integer = arrIdDatiGenFB.Item(i)(0)
                    'cancella da Doc_fattElettr
                    If Not FattElettr_FatturaElettronicaCancella(strDittaCorrente, idFB, msgErrorTmp) Then
                        msgError &= msgErrorTmp & vbCrLf
                    End If
                    'Cancella da Tab_FattVenB
                    If Not ocldHhBusF.CancellazioneFatturaInBusiness(idDG, msgErrorTmp) Then
                        msgError &= msgErrorTmp & vbCrLf
                    End If
                Next
                Return False
            End If

            Return True
        Catch ex As Exception
            ' Exceptions, such as a null invoice object or body array, are appended to msgError
            ' and the method returns False.
            msgError &= ex.Message & vbCrLf
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Reads the amount and customer identifiers for one body from a FattElettr_1_2 invoice. It
    ''' returns False with the exception message appended if any access fails. strPartitaIva and
    ''' strCodiceFiscale are not cleared first, so a missing node leaves the caller's previous value
    ''' in place.
    ''' </summary>
    Private Function GetDatiByFE(ByVal objFattElettr As Object, ByVal indexBody As Integer, ByRef importoDoc As Decimal,
                                  ByRef strPartitaIva As String, ByRef strCodiceFiscale As String, ByRef strStatoIso As String,
                                 ByRef isClienteEstero As Boolean, ByRef msgError As String) As Boolean
        Dim fatt As FattElettr_1_2.FatturaElettronicaType = Nothing
        Dim sommaRiepilogo As Decimal = 0
        isClienteEstero = False
        strStatoIso = ""

        Try

            ' Under Option Strict Off this is a late-bound conversion; an object of another type
            ' raises an exception that is handled by the Catch.
            fatt = objFattElettr

            ' The declared document total is used when present. Otherwise the total is built from
            ' the summary lines: for example, lines of 100+22 and 50+0 plus accessory charges of 5
            ' give 177.
            If (fatt.FatturaElettronicaBody(indexBody).DatiGenerali.DatiGeneraliDocumento.ImportoTotaleDocumentoSpecified) Then
                importoDoc = CLN__STD.NTSCDec(fatt.FatturaElettronicaBody(indexBody).DatiGenerali.DatiGeneraliDocumento.ImportoTotaleDocumento)
            Else
                For Each datiRiepilogo As FattElettr_1_2.DatiRiepilogoType In fatt.FatturaElettronicaBody(indexBody).DatiBeniServizi.DatiRiepilogo
                    sommaRiepilogo += datiRiepilogo.ImponibileImporto + datiRiepilogo.Imposta
                    If datiRiepilogo.SpeseAccessorieSpecified Then
                        sommaRiepilogo += datiRiepilogo.SpeseAccessorie
                    End If
                Next
                importoDoc = sommaRiepilogo

            End If
            ' The VAT number and its ISO country code come from the customer's IdFiscaleIVA, and
            ' both are read only when that node exists.
            If fatt.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.IdFiscaleIVA IsNot Nothing Then
                strPartitaIva = CLN__STD.NTSCStr(fatt.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.IdFiscaleIVA.IdCodice)
                strStatoIso = CLN__STD.NTSCStr(fatt.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.IdFiscaleIVA.IdPaese)
            End If
            If fatt.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.CodiceFiscale IsNot Nothing Then
                strCodiceFiscale = CLN__STD.NTSCStr(fatt.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.CodiceFiscale)
            End If
            ' A recipient code of seven X characters marks the customer as foreign; the ToUpper
            ' call makes a lower-case code match too. A missing CodiceDestinatario throws, so the
            ' method returns False.
            If fatt.FatturaElettronicaHeader.DatiTrasmissione.CodiceDestinatario.ToUpper = "XXXXXXX" Then
                isClienteEstero = True
            End If


            Return True

        Catch ex As Exception
            msgError &= ex.Message & vbCrLf
            Return False
        End Try
    End Function

    '------------------------------------------------------
    Public Overridable Function PrimaNota_CompilaModelloRegistrazione(ByVal codModello As Integer, ByVal dtDataReg As Date, ByVal bDataPartitaDaDataDoc As Boolean,
                                                          ByRef dtrDoc As DataRow, ByRef oModello As FAEP_ModelloRegistrazionePrimaNota,
                                                          ByRef msgError As String) As Boolean
        ' Builds the registration model for one received document. bRet is True only when the
        ' stored model was found, and errors found while filling the model are added to
        ' oModello.ErrorList without changing that result. Callers therefore have to check
        ' ErrorList as well as the return value. The account from ie_contoBus chooses which model
        ' data is loaded.
        Dim bRet As Boolean = False

        Dim dtModello As DataTable = Nothing
        Dim dtContropartite As DataTable = Nothing
        Dim dtCodiciIVA As DataTable = Nothing
        Dim dtrModello As DataRow = Nothing
        Dim dtScadenze As DataTable = Nothing
        Dim dtDatiRiepilogoIva As DataTable = Nothing
        Dim dtPeriodiCompetenza As DataTable = Nothing

        Try

            ' Fills three tables in one call: the model header, its contra-account rows and its
            ' VAT code rows. Later sections read dtContropartite and dtCodiciIVA without a null
            ' check, so they depend on this call having filled them.
            bRet = ocldHhBusF.PrimaNota_GetModelloRegistrazione( _
                strDittaCorrente, _
                codModello, CLN__STD.NTSCInt(dtrDoc("ie_contoBus")), _
                dtModello, dtContropartite, dtCodiciIVA, _
                msgError)

            If bRet Then
                ' Only the first model row is used. An empty table throws, and the Catch below
                ' then records the error.
                dtrModello = dtModello.Rows(0)

                oModello = New FAEP_ModelloRegistrazionePrimaNota
                With oModello
                    .Codice = CLN__STD.NTSCInt(dtrModello("tb_codmodello"))
                    .Descrizione = dtrModello("tb_descrmodello").ToString
                    .Causale = CLN__STD.NTSCInt(dtrModello("tb_causale"))
                    .TipoDocFE = dtrModello("tb_tipodocumento").ToString
                    ' Only the exact value "S" enables automatic registration; any other value,
                    ' including an empty one, gives False.
                    .AutoReg = IIf(dtrModello("tb_regauto").ToString = "S", True, False)
                    .Operatore = dtrModello("tb_operat").ToString
                    .TipoContropartita = CLN__STD.NTSCInt(dtrModello("tb_tipocontrop"))
                    .DataUltimAggiornamento = CLN__STD.NTSCDate(dtrModello("tb_ultagg"))
                    .DataInizioValidita = CLN__STD.NTSCDate(dtrModello("tb_dtinival"))
                    .DataFineValidita = CLN__STD.NTSCDate(dtrModello("tb_dtfinval"))
                    ' The value is trimmed so that a blank field becomes "", which selects Case
                    ' Else below and later stops the period dates from overriding contra-account
                    ' dates.
                    .PeriodoCompetenza = CLN__STD.NTSCStr(dtrModello("tb_periodocomp")).Trim

                    .NomeFattura = CLN__STD.NTSCStr(dtrDoc("ie_nome_fattura"))
                    .IDSdI = CLN__STD.NTSCStr(dtrDoc("ie_id_sdi"))
                    .Conto = CLN__STD.NTSCInt(dtrDoc("ie_contoBus"))
                    .TotaleDocumento = CLN__STD.NTSCDec(dtrDoc("ie_totale"))
                    .NumeroDocEsteso = dtrDoc("ie_numDoc").ToString
                    ' PadRight(1) turns an empty series into a single space and leaves longer
                    ' values unchanged.
                    .SerieDocumento = dtrDoc("ie_serieBus").ToString.PadRight(1) 'padRight x serie vuota
                    .DataDocumento = CLN__STD.NTSCDate(dtrDoc("ie_dataDoc"))
                    .TipoDocBus = dtrDoc("ie_tipoDocBus").ToString
                    .NumeroDocBus = CLN__STD.NTSCInt(dtrDoc("ie_numDocBus"))

                    ' Values other than 0 and 1 leave the additional description at its existing
                    ' value.
                    Select Case nDescrRegPNAuto
                        Case 0
                            .DescrizioneAggiuntivaReg = " "
                        Case 1
                            .DescrizioneAggiuntivaReg = .NumeroDocEsteso
                    End Select

                    ' Each case sets the first day of a month. For example, with a document on day
                    ' 15 of month 3 and code "B", AddMonths(-1) gives day 15 of month 2, which
                    ' becomes day 1 of month 2.
                    Select Case .PeriodoCompetenza
                        Case "A" 'Mese doc fe
                            .DataInizioPeriodo = New Date(.DataDocumento.Year, .DataDocumento.Month, 1)
                        Case "B" 'Mese precedente doc fe
                            .DataInizioPeriodo = .DataDocumento.AddMonths(-1)
                            .DataInizioPeriodo = New Date(.DataInizioPeriodo.Year, .DataInizioPeriodo.Month, 1)
                        Case "C" 'Mese data reg
                            .DataInizioPeriodo = New Date(dtDataReg.Year, dtDataReg.Month, 1)
                        Case "D" 'Meso precedente data reg
                            .DataInizioPeriodo = dtDataReg.AddMonths(-1)
                            .DataInizioPeriodo = New Date(.DataInizioPeriodo.Year, .DataInizioPeriodo.Month, 1)
                        Case Else 'Mese data reg
                            .DataInizioPeriodo = New Date(dtDataReg.Year, dtDataReg.Month, 1)
                    End Select
                    ' The period ends one day before the start of the following month, so it
                    ' covers the last day whatever the month length.
                    .DataFinePeriodo = .DataInizioPeriodo.AddMonths(1).AddDays(-1)

                    ' Both branches pick the partita date the same way; they differ only in where
                    ' the partita number and series come from.
                    Select Case .TipoDocBus
                        Case "N" 'utente
                            .NumeroPartita = dtrDoc("ie_numParBus").ToString
                            ' Falls back to the business document number when the partita number
                            ' is empty or NTSCInt reads it as 0. Or is not short-circuiting, so
                            ' both tests are evaluated.
                            If String.IsNullOrEmpty(.NumeroPartita) Or CLN__STD.NTSCInt(.NumeroPartita) = 0 Then
                                .NumeroPartita = dtrDoc("ie_numDocBus").ToString
                            End If
                            .SeriePartita = dtrDoc("ie_serieParBus").ToString.PadRight(1)
                            If bDataPartitaDaDataDoc Then
                                .DataPartita = .DataDocumento
                            Else
                                .DataPartita = dtDataReg
                            End If
                        Case Else 'Non utente
                            .NumeroPartita = dtrDoc("ie_numDocBus").ToString
                            .SeriePartita = dtrDoc("ie_serieBus").ToString.PadRight(1)
                            If bDataPartitaDaDataDoc Then
                                .DataPartita = .DataDocumento
                            Else
                                .DataPartita = dtDataReg
                            End If

                    End Select

#Region "Scadenze"
                    ' Each payment detail row becomes a due date. A row without a due date uses
                    ' the document date instead.
                    If ocldHhBusF.PrimaNota_GetDettPagamento(strDittaCorrente, .Conto, CLN__STD.NTSCInt(dtrDoc("ie_id_DatiGenerali")), dtScadenze, msgError) Then
                        For Each r As DataRow In dtScadenze.Rows
                            Dim oScadenza As New FAEP_Scadenza
                            With oScadenza
                                If Not String.IsNullOrEmpty(r("DataScadenzaPagamento").ToString) Then
                                    .Data = CLN__STD.NTSCDate(r("DataScadenzaPagamento"))
                                Else
                                    .Data = oModello.DataDocumento
                                End If
                                .Importo = CLN__STD.NTSCDec(r("ImportoPagamento"))
                                .Iban_Pref = r("PrefIban").ToString
                                .Iban_Cin = r("Cin").ToString
                                .Iban_Abi = r("Abi").ToString
                                .Iban_Cab = r("Cab").ToString
                                .Iban_Conto = r("ContoCorrente").ToString
                                .BancaDescr1 = r("Banc1").ToString
                                .BancaDescr2 = r("Banc2").ToString
                                .ModPagamento = r("ModalitaPagamento").ToString
                                .CodicePagamento = r("CodicePagamentoBus")
                                .TipoPagamento = r("TipoPagamento")
                                .SottotipoPagamento = r("SottotipoPagamento")

                                'qui warning se è diverso il tipo pagamento del doc rispetto all'anagrafica fornitore...
                                If CLN__STD.NTSCInt(r("TipoPagamento")) <> CLN__STD.NTSCInt(r("TipoPagDefault")) Then
                                    'Warning flag
                                    oModello.ErrorList.Add(New FAEP_ErrorMessage(FAEP_ErrorType.WARNING_MSG, String.Format(
                                        "Tipo pagamento del documento (Tipo: {0}) non corrisponde a quello impostato in anagrafica fornitore (Codice: {1}, Tipo: {2}) per la scadenza {3} - {4}.",
                                        CLN__STD.NTSCInt(r("TipoPagDefault")),
                                        .CodicePagamento,
                                        .TipoPagamento,
                                        .ModPagamento,
                                        .Data.ToString("dd/MM/yyyy"))))
                                End If

                            End With
                            oModello.Scadenze.Add(oScadenza)
                            ' The scadenza is already in the list when this error is recorded, so
                            ' invalid entries stay visible to CheckDoc and to the caller.
                            If oScadenza.TipoPagamento = 0 Then
                                'Errore
                                oModello.ErrorList.Add(New FAEP_ErrorMessage(FAEP_ErrorType.ERROR_MSG, String.Format("Tipo pagamento non impostato per la scadenza {0} - {1}.", _
                                    oScadenza.ModPagamento, _
                                    oScadenza.Data.ToString("dd/MM/yyyy"))))
                            End If
                        Next
                    Else
                        ' When the lookup fails with an empty msgError, no error is recorded and
                        ' the model has no due dates.
                        If Not String.IsNullOrEmpty(msgError) Then
                            oModello.ErrorList.Add(New FAEP_ErrorMessage(FAEP_ErrorType.ERROR_MSG, "Mancano i dettagli relativi a pagamenti/scadenze del documento."))
                        End If
                    End If
#End Region

#Region "Codici Iva"
                    ' VAT codes come from the model's own rows. The lookup below finds an entry
                    ' only when oIVA.Key uses the same aliquota+natura+riferimento format built
                    ' there.
                    For Each r As DataRow In dtCodiciIVA.Rows
                        Dim oIVA As New FAEP_ModelloIva
                        oIVA.Codice = CLN__STD.NTSCInt(r("mi_codiva"))
                        oIVA.Aliquota = CLN__STD.NTSCDec(r("mi_aliqiva"))
                        oIVA.TipAcq = r("mi_tipacq").ToString
                        oIVA.FlCee = r("mi_flcee").ToString
                        oIVA.Natura = r("mi_natura").ToString
                        oIVA.RiferimentoNormativo = r("mi_rifnormativo").ToString
                        oModello.CodiciIva.Add(oIVA.Key, oIVA)
                    Next
#End Region

#Region "Importi IVA da DatiRiepilogo"
                    'Si utilizza la tabella elaborata (deve essere unica per codice iva)
                    'e non l'XML/MINISTERIALE perché se prendiamo dall'XML potrebbe trovare 2 iva
                    'con stessa aliquota e natura, ma poi non riuscirebbe a decidere qual è quella da
                    'prendere in modello
                    If ocldHhBusF.PrimaNota_GetDatiRiepilogoIva(strDittaCorrente, CLN__STD.NTSCInt(dtrDoc("ie_id_DatiGenerali")), dtDatiRiepilogoIva, msgError) Then
                        Dim sCodiceComposto As String 'aliquota+natura+riferimentonormativo
                        For Each r As DataRow In dtDatiRiepilogoIva.Rows
                            ' Example: rate 10, nature "N", reference "X" gives "010.00N X". Trim
                            ' removes only outer spaces, so the padding inside the key is kept.
                            ' The decimal separator follows the current culture.
                            sCodiceComposto = (CLN__STD.NTSCDec(r("AliquotaIva")).ToString("000.00") &
                                                r("Natura").ToString.PadRight(2) &
                                                r("RiferimentoNormativo").ToString).ToUpper.Trim
                            If Not oModello.CodiciIva.ContainsKey(sCodiceComposto) Then
                                'Warning flag
                                'Non può capitare che non trova la combinazione aliquota/natura perchè il Modello
                                'è nato (in teoria) proprio per gestire questo caso. Ma magari sono cambiate le regole
                                'nel frattempo: avviso che non esiste più la combinazione.
                                oModello.ErrorList.Add(New FAEP_ErrorMessage(FAEP_ErrorType.WARNING_MSG, String.Format(
                                    "La combinazione 'Aliquota iva/Natura/Rif. normativo' non è prevista nel modello di registrazione contabile ('{0}%' / '{1}' / '{2}').",
                                    CLN__STD.NTSCDec(r("AliquotaIva")),
                                    r("Natura").ToString,
                                    r("RiferimentoNormativo").ToString)))
                            Else
                                ' The matched entry is updated in place and its taxable amount is
                                ' added to TotaleImponibile; unmatched rows only raise a warning
                                ' and add nothing to the total.
                                Dim oIVA As FAEP_ModelloIva = oModello.CodiciIva(sCodiceComposto)
                                oIVA.Imponibile = CLN__STD.NTSCDec(r("ImponibileImporto"))
                                oIVA.Importo = CLN__STD.NTSCDec(r("Imposta"))
                                oIVA.Esigibilita = r("EsigibilitaIVA").ToString
                                oModello.TotaleImponibile += oIVA.Imponibile
                            End If
                        Next
                    End If
#End Region


#Region "Contropartite"

                    ' One contropartita is created for each pair of model row and period row: two
                    ' contra rows and three periods give six entries. Importo is the period amount
                    ' times the percentage over 100, so 1000 at 60 gives 600.
                    If ocldHhBusF.PrimaNota_GetDettPeriodiCompetenza(strDittaCorrente, CLN__STD.NTSCInt(dtrDoc("ie_id_DatiGenerali")), dtPeriodiCompetenza, msgError) Then
                        For Each r As DataRow In dtContropartite.Rows
                            For Each riga In dtPeriodiCompetenza.Rows
                                Dim oContrPart As New FAEP_ModelloContropartita
                                With oContrPart
                                    .Codice = CLN__STD.NTSCInt(r("mc_codcontocontr"))
                                    .Commessa = CLN__STD.NTSCInt(r("mc_commessa"))
                                    .ContoCA = CLN__STD.NTSCInt(r("mc_contoana"))
                                    .CentroDiCosto = CLN__STD.NTSCInt(r("mc_codcena"))
                                    .Famiglia = CLN__STD.NTSCStr(r("mc_codcfam"))
                                    .Percentuale = CLN__STD.NTSCDec(r("mc_percentuale"))
                                    .RichiestaDate = r("pc_accperi").ToString
                                    .TipoAcquisto = r("pc_tipacq").ToString

                                    .InizioPeriodo = CLN__STD.NTSCDate(riga("DataInizioPeriodo"))
                                    .FinePeriodo = CLN__STD.NTSCDate(riga("DataFinePeriodo"))
                                    .Importo = (CLN__STD.NTSCDec(riga("ImportoPeriodo")) * .Percentuale / 100)


                                    .FlagCA = CLN__STD.NTSCInt(r("pc_flci"))
                                    ' "N" puts both dates on the registration date. Otherwise a
                                    ' set model competence period replaces the dates taken from
                                    ' the period row, and an empty one keeps them.
                                    If .RichiestaDate = "N" Then
                                        .InizioPeriodo = dtDataReg
                                        .FinePeriodo = dtDataReg
                                    Else
                                        If Not String.IsNullOrEmpty(oModello.PeriodoCompetenza) Then
                                            .InizioPeriodo = oModello.DataInizioPeriodo
                                            .FinePeriodo = oModello.DataFinePeriodo
                                        End If
                                    End If

                                    ' Asset contra-accounts are reported as errors but are still
                                    ' added to the model.
                                    If .TipoAcquisto = "S" Then
                                        oModello.ErrorList.Add(New FAEP_ErrorMessage(FAEP_ErrorType.ERROR_MSG, String.Format(
                                                        "Contropartita {0} non utilizzabile in un modello di registrazione automatica (contropartita per cespiti).",
                                                        oContrPart.Codice
                                                        )))
                                    End If

                                    If .Codice = 0 Then
                                        oModello.ErrorList.Add(New FAEP_ErrorMessage(FAEP_ErrorType.ERROR_MSG, String.Format(
                                            "Contropartita non valorizzata! (Modello: {0}, Fornitore: {1}).",
                                            oModello.Codice,
                                            oModello.Conto)))
                                    End If

                                    Dim listaCA As New List(Of RigaCA)

                                    ' A successful check fills listaCA, and each row becomes an
                                    ' analytic line whose amount is the contropartita amount times
                                    ' Perc over 100, so 600 at 25 gives 150. Inside the
                                    ' initializer, .Perc refers to the new line and has already
                                    ' been set from rigaCA.
                                    If ocldHhBusF.PrimaNota_CheckContropartita(strDittaCorrente,
                                                                                oContrPart.Codice, .FlagCA, .RichiestaDate, .ContoCA, .Commessa, .CentroDiCosto, .Famiglia,
                                                                                listaCA,
                                                                                msgError) Then

                                        For Each rigaCA As RigaCA In listaCA
                                            .RigheCA.Add(New FAEP_RigaCA(oModello.PeriodoCompetenza, oContrPart.InizioPeriodo, oContrPart.FinePeriodo, rigaCA.RichiestaDate, oModello.DataDocumento, dtDataReg) With {
                                                .ContoCA = rigaCA.ContoCA,
                                                .DescrContoCA = rigaCA.DescrContoCA,
                                                .CodCena = rigaCA.CodCena,
                                                .DescrCena = rigaCA.DescrCena,
                                                .Commessa = rigaCA.Commessa,
                                                .DescrCommessa = rigaCA.DescrCommessa,
                                                .CodFamiglia = rigaCA.CodFamiglia,
                                                .DescrFamiglia = rigaCA.DescrFamiglia,
                                                .Perc = rigaCA.Perc,
                                                .Importo = (oContrPart.Importo * .Perc / 100)
                                            })
                                        Next
                                    Else
                                        ' The failing check's message is recorded as an error, and
                                        ' the contropartita is still added to the model without
                                        ' analytic lines.
                                        oModello.ErrorList.Add(New FAEP_ErrorMessage(FAEP_ErrorType.ERROR_MSG, msgError))
                                    End If

                                End With
                                ' Every contropartita is added, including ones that recorded
                                ' errors above.
                                oModello.CodiciControp.Add(oContrPart)
                            Next
                        Next
                    Else
                        ' When the periods cannot be read, no contropartita is built, so the count
                        ' check below also records an error.
                        oModello.ErrorList.Add(New FAEP_ErrorMessage(FAEP_ErrorType.ERROR_MSG, msgError))
                    End If


                    ' A model with no contra rows or no competence periods reaches this point with
                    ' an empty list.
                    If oModello.CodiciControp.Count = 0 Then
                        oModello.ErrorList.Add(New FAEP_ErrorMessage(FAEP_ErrorType.ERROR_MSG,
                                                                        String.Format("Nessuna contropartita impostata! (Modello: {0}, Fornitore: {1}).",
                                                                                        oModello.Codice, oModello.Conto)))
                    End If

#End Region

                    ' CheckDoc runs last, after all collections and totals have been filled.
                    .CheckDoc()
                End With
            Else
                ' Rethrowing sends the lookup message to the Catch, which copies it to oModello's
                ' ErrorList when the caller passed a model in.
                Throw New Exception(msgError)
            End If
        Catch ex As Exception
            ' msgError is overwritten here, so messages collected earlier in this call are
            ' replaced by the exception text.
            msgError = ex.Message
            If oModello IsNot Nothing Then
                oModello.ErrorList.Add(New FAEP_ErrorMessage(FAEP_ErrorType.ERROR_MSG, msgError))
            End If
            Return False
        End Try

        ' Reached only after the model was retrieved, so the value here is True even when
        ' ErrorList holds errors.
        Return bRet
    End Function

    Public Overridable Function PrimaNota_GetDataReg(ByVal strDataRicezione As String, ByVal nCodModello As Integer, ByRef msgError As String) As Date
        Try
            ' On an exception msgError is set and the function ends without Return, so it yields
            ' the default Date value.
            Return ocldHhBusF.PrimaNota_GetDataReg(strDittaCorrente, strDataRicezione, nCodModello, msgError)
        Catch ex As Exception
            msgError = ex.Message
        End Try
    End Function

    ''' <summary>
    ''' An exception is passed on to the caller.
    ''' </summary>
    Public Overridable Function PrimaNota_NuovoProgCA(ByVal nProgr As Integer) As Integer
        Try
            Return ocldHhBusF.PrimaNota_NuovoProgCA(strDittaCorrente, nProgr)
        Catch ex As Exception
            ' A bare Throw passes the exception on with its original stack trace, which gives the
            ' same result as having no Try block.
            Throw
        End Try

    End Function

    Public Enum RegistryRights As Integer
        ReadKey = 131097
        WriteKey = 131078
    End Enum

    ''' <summary>
    ''' NON_TESTATO is 0, which is the value an uninitialised variable of this type holds.
    ''' </summary>
    Public Enum enumBusinessFileAttivo As Integer
        NON_TESTATO = 0
        ATTIVO = 1
        NON_ATTIVO = 2
    End Enum

    ''' <summary>
    ''' The numbering starts at 1, so a variable left at its default value of 0 matches no named
    ''' format.
    ''' </summary>
    Public Enum enumFattElettFormatoVisualizzazione As Integer
        FEFV_XML = 1
        FEFV_Ministeriale = 2
        FEFV_XSLTFormato2 = 3
    End Enum

    ''' <summary>
    ''' Values run from 1 to 9, so 0, the default, matches no named source.
    ''' </summary>
    Public Enum enumFattElettrPassZoomFrom As Integer
        FROM_PN = 1
        FROM_DOCMAG = 2
        FROM_FATDIFFINT = 3
        cleA_Contabilizzazione = 4
        cleA_ZoomFePassive = 5
        cleA_FePassive_ScollegaDocumento = 6
        PassAFiltrati = 7
        Condominio = 8
        TrovaModello = 9
    End Enum

    ''' <summary>
    ''' LEAD is 0, which is the value an uninitialised variable of this type holds.
    ''' </summary>
    Public Enum enumOggettoConsoleCRM As Integer
        LEAD = 0
        ATTIVITA = 1
        OPPORTUNITA = 2
        OFFERTE = 3
    End Enum

    ''' <summary>
    ''' ORDINI is 0, which is the value an uninitialised variable of this type holds.
    ''' </summary>
    Public Enum enumProvenienzaGetDtMappature As Integer
        ORDINI = 0
        DOC_MAG = 1
        OFFERTE_CRM = 2
    End Enum

End Class

#Region "ControlliIva"
''' <summary>
''' Holds a VAT rate with two taxable amounts, one from the electronic invoice and one from the
''' business side, for comparison. The empty constructor leaves all three at 0.
''' </summary>
Public Class ControlliIva

    Public aliquota As Decimal
    Public imponibileFattElettr As Decimal
    Public imponibileBus As Decimal

    Public Sub New()

    End Sub
End Class
#End Region
