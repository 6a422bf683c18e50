Imports System.Data.SqlClient
Imports Microsoft.SqlServer.Server
Imports System.Data

Imports SytaVan.CLN__STD
Imports SytaVan.CLN_OPERAZIONI
Imports SytaVan.CLN__DIZ
Imports SytaVan.CLN_INTEROPERABILITA.INTEROPERABILITA_STD
Imports SytaVan.CLN_STAMPE_LAYOUT.STAMPE_STD

Partial Public Class CLEQQCOFE
    Inherits CLE__BASE


#Region " Fatturazione Elettronica "

    ''' <summary>
    ''' Builds the full electronic invoice for the document idBusiness into oFattura. Returns True
    ''' when every section was filled. Returns False when loading fails, when a VAT nature or
    ''' payment mapping is missing, or when an exception occurs. In each of those cases strErrore
    ''' explains why.
    ''' </summary>
    Public Overridable Function CreazioneStrutturaDatiFattElettr(ByVal idBusiness As Integer, _
                                                ByRef oFattura As FattElettrScambio.FatturaElettronicaType, _
                                                ByRef strErrore As String) As Boolean

        Dim rowDatiTrasmissione As DataRow = Nothing
        ' rowTestataDoc is the document header returned by GetTabelleFatturazione. It feeds the
        ' recipient code, the customer and fiscal representative blocks, the general document
        ' data, the main-invoice reference and the vehicle data. It is dereferenced everywhere
        ' without a Nothing check, so a successful load has to supply it.
        Dim rowTestataDoc As DataRow = Nothing
        ' Reused cursor row. It first holds the single transport row taken from tbDatiTrasporto,
        ' and later each attachment row in turn. The attachment loop reassigns it on every pass,
        ' so nothing from the transport section carries into the attachments.
        Dim rowDatiGenerali As DataRow = Nothing
        ' rowDatiLinee serves as a cursor over several different tables: line references first,
        ' then the document lines themselves.
        Dim rowDatiLinee As DataRow = Nothing
        ' Current row of tbDatiRiepDoc while the VAT summary is built. Each summary row becomes
        ' its own DatiRiepilogo, in table order.
        Dim rowDatiRiepilogo As DataRow = Nothing

        ' These tables are all filled by the single GetTabelleFatturazione call, together with the
        ' line, summary, payment, attachment and causale tables below. tbDatiTrasporto yields one
        ' block from its first row. Every other non-empty table produces an output array sized to
        ' its row count, with row i placed in slot i, so the invoice keeps the stored order.
        Dim tbDatiCassa As DataTable = Nothing
        Dim tbDatiScontoMaggiorazione As DataTable = Nothing
        Dim tbDatiOrdineAcquisto As DataTable = Nothing
        Dim tbDatiContratto As DataTable = Nothing
        Dim tbDatiConvenzione As DataTable = Nothing
        Dim tbDatiRicezione As DataTable = Nothing
        Dim tbDatiFattDiColl As DataTable = Nothing
        Dim tbDatiSal As DataTable = Nothing
        Dim tbDatiDDT As DataTable = Nothing
        Dim tbDatiTrasporto As DataTable = Nothing
        ' The tbRifLinee tables and the per-line and per-payment tables below are not filled by
        ' the first load. Each one is handed to a loader inside a loop, keyed by the id of the
        ' parent row. It is read right after that call as the rows belonging to that parent.
        Dim tbRifLineeOrdAcq As DataTable = Nothing
        Dim tbRifLineeContratto As DataTable = Nothing
        Dim tbRifLineeConvenzione As DataTable = Nothing
        Dim tbRifLineeRicezione As DataTable = Nothing
        Dim tbRifLineeFattColl As DataTable = Nothing
        Dim tbRifLineeDdt As DataTable = Nothing
        ' One DettaglioLinee per row. Every row must carry Id_DettaglioLinee, because that id keys
        ' three further loads per line: article codes, line discounts and other management data.
        Dim tbDatiLineeDoc As DataTable = Nothing
        ' Refilled by GetCodiciArticolo for each line. When it comes back with no rows, that
        ' line's CodiceArticolo array is never created and stays Nothing instead of becoming an
        ' empty array. Line discounts and other management data behave the same way.
        Dim tbDatiCodArt As DataTable = Nothing
        Dim tbDatiScontiPreRiga As DataTable = Nothing
        Dim tbDatiAltri As DataTable = Nothing
        ' VAT summary rows. They are copied and rounded but not derived from the lines. Their
        ' totals agree with DettaglioLinee only as far as the stored data does.
        Dim tbDatiRiepDoc As DataTable = Nothing
        ' One DatiPagamento block per row. Each row's Id_DatiPagamento keys the load of its
        ' installments into tbDatiDettPagamento.
        Dim tbDatiPagamento As DataTable = Nothing
        Dim tbDatiDettPagamento As DataTable = Nothing
        ' Attachment rows. The binary content comes from the Attachment column, and name,
        ' compression, format and description come from their own columns.
        Dim tbDatiAttach As DataTable = Nothing
        Dim tbCausale As DataTable = Nothing

        Dim rowTipoFattura As DataRow = Nothing
        Dim rowPartecipanti As DataRow = Nothing

        ' Supplier and third-party issuer data. It is read only inside the self-billing or
        ' autofattura branch of the header, so for an ordinary invoice it is never dereferenced.
        Dim rowRigheDettaglio As DataRow = Nothing
        ' Current payment row. Only CondizioniPagamento and Id_DatiPagamento are read from it.
        ' Everything else in a payment comes from the installment rows loaded for that id.
        Dim rowDatiPagamento As DataRow = Nothing

        ' i and j are reused by every section's outer and inner loops. Each For resets them, so
        ' their values are not carried from one section to the next.
        Dim i As Integer = 0
        Dim j As Integer = 0
        Dim idxCausale As Integer = 0

        ' The two flags shape the header only. No section of the body reads them, so a
        ' self-billing invoice has the same body layout as any other document.
        Dim bIsSelfBilling As Boolean = False
        Dim bIsAutofattura As Boolean = False

        ' The whole build runs inside this Try, from the first load to the last attachment.
        ' Reading a DataRow column that the loaded table lacks throws, so a schema mismatch ends
        ' in the Catch and does not reach the caller as an exception.
        Try

            ' If the main tables cannot be loaded, the method returns at once and oFattura is left
            ' as the caller passed it. Any message comes back through strErrore.
            If Not oCldCofe.GetTabelleFatturazione(idBusiness, _
                                                rowDatiTrasmissione, _
                                                rowTestataDoc, _
                                                tbDatiLineeDoc, _
                                                tbDatiRiepDoc, _
                                                tbDatiCassa, _
                                                tbDatiScontoMaggiorazione, _
                                                tbDatiOrdineAcquisto, _
                                                tbDatiContratto, _
                                                tbDatiConvenzione, _
                                                tbDatiRicezione, _
                                                tbDatiFattDiColl, _
                                                tbDatiSal, _
                                                tbDatiDDT, _
                                                tbDatiTrasporto, _
                                                tbDatiPagamento, _
                                                tbDatiAttach, _
                                                tbCausale, _
                                                rowTipoFattura, _
                                                rowRigheDettaglio, _
                                               strErrore) Then
                Return False
            End If

            ' rowTipoFattura is the only loaded row checked for Nothing. When it is absent, both
            ' flags stay False and the document is built as an ordinary invoice, with no
            ' CedentePrestatore and no issuer block.
            If Not rowTipoFattura Is Nothing Then
                ' Self-billing is tested first and wins. If both flags are "S", only
                ' bIsSelfBilling is set, so the two flags are never true together. The comparison
                ' ignores case, so "s" counts as well.
                If NTSCStr(rowTipoFattura("hh_isSelfBilling")).ToUpper = "S" Then
                    bIsSelfBilling = True
                ElseIf NTSCStr(rowTipoFattura("hh_isAutofattura")).ToUpper = "S" Then
                    bIsAutofattura = True
                End If
            End If

            ' oFattura is replaced only after loading succeeded, so a failed load never clears the
            ' caller's object.
            oFattura = New FattElettrScambio.FatturaElettronicaType()

            ' The header is always created. Inside it, CessionarioCommittente with its
            ' DatiAnagrafici, Anagrafica and Sede is always built as well. CedentePrestatore, the
            ' issuer, StabileOrganizzazione and RappresentanteFiscale depend on the flags and on
            ' the data.
            oFattura.FatturaElettronicaHeader = New FattElettrScambio.FatturaElettronicaHeaderType()

            With oFattura.FatturaElettronicaHeader

                ' ClientePrivato is True only for "S", case ignored. Any other value, including
                ' empty, gives False.
                .ClientePrivato = (NTSCStr(rowTestataDoc("ClientePrivato")).ToUpper = "S")

                ' The recipient code is trimmed, so padding from a fixed-width column is not
                ' carried into the invoice.
                If Not IsStringaNulla(rowTestataDoc, "ClienteCodiceDestinatario") Then
                    .CodiceDestinatario = NTSCStr(rowTestataDoc("ClienteCodiceDestinatario")).Trim()
                End If

                ' Nothing here makes the recipient code and the PEC address exclusive. When both
                ' columns are filled, both are written to the header.
                If Not IsStringaNulla(rowTestataDoc, "IndirizzoPecCliPriv") Then
                    .PECClientePrivato = NTSCStr(rowTestataDoc("IndirizzoPecCliPriv")).Trim()
                End If

                ' The supplier block (CedentePrestatore) is written here only for self-billing or
                ' autofattura documents. Its data comes from rowRigheDettaglio, not from
                ' rowTestataDoc. In every other case this method leaves CedentePrestatore unset.
                If bIsAutofattura Or bIsSelfBilling Then

                    ' In this branch CedentePrestatore, its DatiAnagrafici, Anagrafica and Sede
                    ' are created unconditionally. The supplier block is therefore present even
                    ' when every CedPrest and Sede column in rowRigheDettaglio is empty.
                    .CedentePrestatore = New FattElettrScambio.CedentePrestatoreType()

                    .CedentePrestatore.DatiAnagrafici = New FattElettrScambio.DatiAnagraficiCedenteType()

                    ' The supplier VAT identifier depends on CedPrestIdCodice alone. IdPaese is
                    ' added afterwards only when it is also present, so the result can be an
                    ' IdFiscaleIVA with a code but no country.
                    If Not IsStringaNulla(rowRigheDettaglio, "CedPrestIdCodice") Then
                        .CedentePrestatore.DatiAnagrafici.IdFiscaleIVA = New FattElettrScambio.IdFiscaleType()
                        .CedentePrestatore.DatiAnagrafici.IdFiscaleIVA.IdCodice = NTSCStr(rowRigheDettaglio("CedPrestIdCodice"))
                        If Not IsStringaNulla(rowRigheDettaglio, "CedPrestIdPaese") Then
                            .CedentePrestatore.DatiAnagrafici.IdFiscaleIVA.IdPaese = NTSCStr(rowRigheDettaglio("CedPrestIdPaese"))
                        End If
                    End If

                    ' The supplier codice fiscale does not depend on the VAT identifier, so
                    ' either, both or neither may be written.
                    If Not IsStringaNulla(rowRigheDettaglio, "CedPrestCodiceFiscale") Then
                        .CedentePrestatore.DatiAnagrafici.CodiceFiscale = NTSCStr(rowRigheDettaglio("CedPrestCodiceFiscale"))
                    End If

                    ' Anagrafica must exist before the name, title and EORI assignments that
                    ' follow, because all three write into it.
                    If .CedentePrestatore.DatiAnagrafici.Anagrafica Is Nothing Then
                        .CedentePrestatore.DatiAnagrafici.Anagrafica = New FattElettrScambio.AnagraficaType()
                    End If

                    If Not IsStringaNulla(rowRigheDettaglio, "CedPrestDenominazione") Then
                        ' Items and ItemsElementName are parallel arrays, and the element name at
                        ' each index tells which field Items at the same index holds. Both must
                        ' always have the same length. Denominazione takes priority: Nome and
                        ' Cognome are used only when it is blank.
                        .CedentePrestatore.DatiAnagrafici.Anagrafica.Items = New String(0) {}
                        .CedentePrestatore.DatiAnagrafici.Anagrafica.ItemsElementName = New FattElettrScambio.ItemsChoiceType(0) {}
                        .CedentePrestatore.DatiAnagrafici.Anagrafica.ItemsElementName(0) = FattElettrScambio.ItemsChoiceType.Denominazione
                        .CedentePrestatore.DatiAnagrafici.Anagrafica.Items(0) = NTSCStr(rowRigheDettaglio("CedPrestDenominazione"))
                    ElseIf Not IsStringaNulla(rowRigheDettaglio, "CedPrestNome") Or Not IsStringaNulla(rowRigheDettaglio, "CedPrestCognome") Then
                        ' When only one of Nome or Cognome has a value, both slots are still
                        ' filled, each with whatever NTSCStr gives for its column. The two arrays
                        ' then keep two entries each.
                        .CedentePrestatore.DatiAnagrafici.Anagrafica.Items = New String(1) {}
                        .CedentePrestatore.DatiAnagrafici.Anagrafica.ItemsElementName = New FattElettrScambio.ItemsChoiceType(1) {}
                        .CedentePrestatore.DatiAnagrafici.Anagrafica.ItemsElementName(0) = FattElettrScambio.ItemsChoiceType.Nome
                        .CedentePrestatore.DatiAnagrafici.Anagrafica.Items(0) = NTSCStr(rowRigheDettaglio("CedPrestNome"))
                        .CedentePrestatore.DatiAnagrafici.Anagrafica.ItemsElementName(1) = FattElettrScambio.ItemsChoiceType.Cognome
                        .CedentePrestatore.DatiAnagrafici.Anagrafica.Items(1) = NTSCStr(rowRigheDettaglio("CedPrestCognome"))
                    End If

                    ' Title and EORI are set whichever name form was chosen above. They are set
                    ' even when neither Denominazione nor Nome or Cognome was filled.
                    If Not IsStringaNulla(rowRigheDettaglio, "CedPrestTitolo") Then
                        .CedentePrestatore.DatiAnagrafici.Anagrafica.Titolo = NTSCStr(rowRigheDettaglio("CedPrestTitolo"))
                    End If

                    If Not IsStringaNulla(rowRigheDettaglio, "CedPresCodEORI") Then
                        ' The column is read as CedPresCodEORI, spelled differently from the other
                        ' CedPrest columns, so the source table must expose exactly that name.
                        .CedentePrestatore.DatiAnagrafici.Anagrafica.CodEORI = NTSCStr(rowRigheDettaglio("CedPresCodEORI"))
                    End If

                    ' Receives the converted regime code. Assigning Nothing to an enum variable
                    ' gives its default value. That default is never written, because the
                    ' assignment below waits for the conversion to report success.
                    Dim CedRegimeFiscaleType As FattElettrScambio.RegimeFiscaleType
                    CedRegimeFiscaleType = Nothing

                    ' RegimeFiscale is assigned only when the stored code converts to a known enum
                    ' value. An unrecognised code leaves it unset and raises no error.
                    If ConvertStringToFormatoRegimeFiscaleType(NTSCStr(rowRigheDettaglio("RegimeFiscale")), CedRegimeFiscaleType) Then
                        .CedentePrestatore.DatiAnagrafici.RegimeFiscale = CedRegimeFiscaleType
                    End If

                    ' Every part of the supplier address is optional here, including CAP, Comune
                    ' and Nazione. The customer address further down assigns those three without a
                    ' check.
                    .CedentePrestatore.Sede = New FattElettrScambio.IndirizzoType()

                    If Not IsStringaNulla(rowRigheDettaglio, "SedeIndirizzo") Then
                        .CedentePrestatore.Sede.Indirizzo = NTSCStr(rowRigheDettaglio("SedeIndirizzo"))
                    End If

                    If Not IsStringaNulla(rowRigheDettaglio, "SedeNumeroCivico") Then
                        .CedentePrestatore.Sede.NumeroCivico = NTSCStr(rowRigheDettaglio("SedeNumeroCivico"))
                    End If

                    If Not IsStringaNulla(rowRigheDettaglio, "SedeCAP") Then
                        .CedentePrestatore.Sede.CAP = NTSCStr(rowRigheDettaglio("SedeCAP"))
                    End If

                    If Not IsStringaNulla(rowRigheDettaglio, "SedeComune") Then
                        .CedentePrestatore.Sede.Comune = NTSCStr(rowRigheDettaglio("SedeComune"))
                    End If

                    If Not IsStringaNulla(rowRigheDettaglio, "SedeProvincia") Then
                        .CedentePrestatore.Sede.Provincia = NTSCStr(rowRigheDettaglio("SedeProvincia"))
                    End If

                    If Not IsStringaNulla(rowRigheDettaglio, "SedeNazione") Then
                        .CedentePrestatore.Sede.Nazione = NTSCStr(rowRigheDettaglio("SedeNazione"))
                    End If

                    ' Only self-billing adds the third-party issuer block and marks the issuer as
                    ' CC. Autofattura gets the supplier block but no issuer.
                    If bIsSelfBilling Then

                        ' The issuer object and its DatiAnagrafici are created for every
                        ' self-billing document, even when all TerzoInt columns are empty.
                        .TerzoIntermediarioOSoggettoEmittente = New FattElettrScambio.TerzoIntermediarioSoggettoEmittenteType()

                        .TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici = New FattElettrScambio.DatiAnagraficiTerzoIntermediarioType()

                        ' Only the issuer's IdCodice decides whether its VAT identifier is
                        ' written. IdPaese is read alongside it without a check.
                        If Not IsStringaNulla(rowRigheDettaglio, "TerzoIntIdCodice") Then
                            .TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici.IdFiscaleIVA = New FattElettrScambio.IdFiscaleType()
                            .TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici.IdFiscaleIVA.IdPaese = NTSCStr(rowRigheDettaglio("TerzoIntIdPaese"))
                            .TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici.IdFiscaleIVA.IdCodice = NTSCStr(rowRigheDettaglio("TerzoIntIdCodice"))
                        End If
                        ' The issuer codice fiscale does not depend on its VAT identifier, so
                        ' either, both or neither may appear.
                        If Not IsStringaNulla(rowRigheDettaglio, "TerzoIntCodiceFiscale") Then
                            .TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici.CodiceFiscale = NTSCStr(rowRigheDettaglio("TerzoIntCodiceFiscale"))
                        End If

                        ' The issuer accepts only a Denominazione, and no name or surname columns
                        ' are read for it. Its Anagrafica is created only in this branch, so
                        ' without a Denominazione it stays Nothing.
                        If Not IsStringaNulla(rowRigheDettaglio, "TerzoIntDenominazione") Then
                            If .TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici.Anagrafica Is Nothing Then
                                .TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici.Anagrafica = New FattElettrScambio.AnagraficaType()
                            End If
                            .TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici.Anagrafica.Items = New String(0) {}
                            .TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici.Anagrafica.ItemsElementName = New FattElettrScambio.ItemsChoiceType(0) {}
                            .TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici.Anagrafica.ItemsElementName(0) = FattElettrScambio.ItemsChoiceType.Denominazione
                            .TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici.Anagrafica.Items(0) = NTSCStr(rowRigheDettaglio("TerzoIntDenominazione"))
                        End If

                        .SoggettoEmittenteSpecified = True
                        ' SoggettoEmittente is assigned together with its Specified flag. That
                        ' flag is the convention these generated types use for optional value
                        ' fields, and assigning the value alone would not mark it as present.
                        .SoggettoEmittente = FattElettrScambio.SoggettoEmittenteType.CC

                    End If

                End If

                ' Header-level reference. Fund rows and detail lines read their own
                ' RiferimentoAmministrazione columns separately, so each level can carry a
                ' different value.
                If Not IsStringaNulla(rowTestataDoc, "RiferimentoAmministrazione") Then
                    .RiferimentoAmministrazione = NTSCStr(rowTestataDoc("RiferimentoAmministrazione"))
                End If

                ' The customer block is built for every document, self-billing included. Its data
                ' always comes from rowTestataDoc, never from rowRigheDettaglio.
                .CessionarioCommittente = New FattElettrScambio.CessionarioCommittenteType()

                .CessionarioCommittente.DatiAnagrafici = New FattElettrScambio.DatiAnagraficiCessionarioType()

                ' The fiscal identifier is built only when both country and number are present and
                ' non-blank after Trim. A value made only of spaces therefore produces no
                ' IdFiscaleIVA.
                If Not IsStringaNulla(rowTestataDoc, "ClienteStatoPartitaIva") And Not IsStringaNulla(rowTestataDoc, "ClienteNumeroPartitaIva") _
                    AndAlso (NTSCStr(rowTestataDoc("ClienteStatoPartitaIva")).Trim() <> "" _
                    And NTSCStr(rowTestataDoc("ClienteNumeroPartitaIva")).Trim() <> "") Then
                    .CessionarioCommittente.DatiAnagrafici.IdFiscaleIVA = New FattElettrScambio.IdFiscaleType()
                    .CessionarioCommittente.DatiAnagrafici.IdFiscaleIVA.IdPaese = NTSCStr(rowTestataDoc("ClienteStatoPartitaIva"))
                    .CessionarioCommittente.DatiAnagrafici.IdFiscaleIVA.IdCodice = NTSCStr(rowTestataDoc("ClienteNumeroPartitaIva"))
                End If

                ' As with the VAT identifier, a codice fiscale made only of spaces is not written.
                If Not IsStringaNulla(rowTestataDoc, "ClienteCodiceFiscale") AndAlso NTSCStr(rowTestataDoc("ClienteCodiceFiscale")).Trim() <> "" Then
                    .CessionarioCommittente.DatiAnagrafici.CodiceFiscale = NTSCStr(rowTestataDoc("ClienteCodiceFiscale"))
                End If

                ' Anagrafica is always created for the customer. When neither Denominazione nor
                ' Nome or Cognome is present, it has no Items and holds at most Titolo and
                ' CodEORI.
                .CessionarioCommittente.DatiAnagrafici.Anagrafica = New FattElettrScambio.AnagraficaType()

                If Not IsStringaNulla(rowTestataDoc, "ClienteDenominazione") Then
                    .CessionarioCommittente.DatiAnagrafici.Anagrafica.Items = New String(0) {}
                    .CessionarioCommittente.DatiAnagrafici.Anagrafica.ItemsElementName = New FattElettrScambio.ItemsChoiceType(0) {}
                    .CessionarioCommittente.DatiAnagrafici.Anagrafica.ItemsElementName(0) = FattElettrScambio.ItemsChoiceType.Denominazione
                    .CessionarioCommittente.DatiAnagrafici.Anagrafica.Items(0) = NTSCStr(rowTestataDoc("ClienteDenominazione"))
                ElseIf Not IsStringaNulla(rowTestataDoc, "ClienteNome") Or Not IsStringaNulla(rowTestataDoc, "ClienteCognome") Then
                    .CessionarioCommittente.DatiAnagrafici.Anagrafica.Items = New String(1) {}
                    .CessionarioCommittente.DatiAnagrafici.Anagrafica.ItemsElementName = New FattElettrScambio.ItemsChoiceType(1) {}
                    .CessionarioCommittente.DatiAnagrafici.Anagrafica.ItemsElementName(0) = FattElettrScambio.ItemsChoiceType.Nome
                    .CessionarioCommittente.DatiAnagrafici.Anagrafica.Items(0) = NTSCStr(rowTestataDoc("ClienteNome"))
                    .CessionarioCommittente.DatiAnagrafici.Anagrafica.ItemsElementName(1) = FattElettrScambio.ItemsChoiceType.Cognome
                    .CessionarioCommittente.DatiAnagrafici.Anagrafica.Items(1) = NTSCStr(rowTestataDoc("ClienteCognome"))
                End If

                If Not IsStringaNulla(rowTestataDoc, "ClienteTitolo") Then
                    .CessionarioCommittente.DatiAnagrafici.Anagrafica.Titolo = NTSCStr(rowTestataDoc("ClienteTitolo"))
                End If

                If Not IsStringaNulla(rowTestataDoc, "ClienteCodEORI") Then
                    .CessionarioCommittente.DatiAnagrafici.Anagrafica.CodEORI = NTSCStr(rowTestataDoc("ClienteCodEORI"))
                End If

                .CessionarioCommittente.Sede = New FattElettrScambio.IndirizzoType()

                If Not IsStringaNulla(rowTestataDoc, "SedeIndirizzo") Then
                    .CessionarioCommittente.Sede.Indirizzo = NTSCStr(rowTestataDoc("SedeIndirizzo"))
                End If

                If Not IsStringaNulla(rowTestataDoc, "SedeNumeroCivico") Then
                    .CessionarioCommittente.Sede.NumeroCivico = NTSCStr(rowTestataDoc("SedeNumeroCivico"))
                End If

                ' Unlike the other address fields, CAP, Comune and Nazione of the customer address
                ' are always assigned, even from empty or null columns.
                .CessionarioCommittente.Sede.CAP = NTSCStr(rowTestataDoc("SedeCap"))
                .CessionarioCommittente.Sede.Comune = NTSCStr(rowTestataDoc("SedeComune"))

                If Not IsStringaNulla(rowTestataDoc, "SedeProvincia") Then
                    .CessionarioCommittente.Sede.Provincia = NTSCStr(rowTestataDoc("SedeProvincia"))
                End If

                .CessionarioCommittente.Sede.Nazione = NTSCStr(rowTestataDoc("SedeNazione"))

                ' The permanent establishment is written only when its street is present. CAP,
                ' Comune and Nazione are then read unconditionally, so they must be filled
                ' whenever StabOrgIndirizzo is.
                If Not IsStringaNulla(rowTestataDoc, "StabOrgIndirizzo") Then
                    .CessionarioCommittente.StabileOrganizzazione = New FattElettrScambio.IndirizzoType()
                    .CessionarioCommittente.StabileOrganizzazione.Indirizzo = NTSCStr(rowTestataDoc("StabOrgIndirizzo"))
                    If Not IsStringaNulla(rowTestataDoc, "StabOrgNumeroCivico") Then
                        .CessionarioCommittente.StabileOrganizzazione.NumeroCivico = NTSCStr(rowTestataDoc("StabOrgNumeroCivico"))
                    End If
                    .CessionarioCommittente.StabileOrganizzazione.CAP = NTSCStr(rowTestataDoc("StabOrgCAP"))
                    .CessionarioCommittente.StabileOrganizzazione.Comune = NTSCStr(rowTestataDoc("StabOrgComune"))
                    If Not IsStringaNulla(rowTestataDoc, "StabOrgProvincia") Then
                        .CessionarioCommittente.StabileOrganizzazione.Provincia = NTSCStr(rowTestataDoc("StabOrgProvincia"))
                    End If
                    .CessionarioCommittente.StabileOrganizzazione.Nazione = NTSCStr(rowTestataDoc("StabOrgNazione"))
                End If

                ' The fiscal representative is created as soon as its country is present. The VAT
                ' number is read without a check, so the two columns are expected to be filled
                ' together.
                If Not IsStringaNulla(rowTestataDoc, "RapprFiscStatoPartitaIVA") Then
                    .CessionarioCommittente.RappresentanteFiscale = New FattElettrScambio.RappresentanteFiscaleCessionarioType()
                    .CessionarioCommittente.RappresentanteFiscale.IdFiscaleIVA = New FattElettrScambio.IdFiscaleType()
                    .CessionarioCommittente.RappresentanteFiscale.IdFiscaleIVA.IdPaese = NTSCStr(rowTestataDoc("RapprFiscStatoPartitaIVA"))
                    .CessionarioCommittente.RappresentanteFiscale.IdFiscaleIVA.IdCodice = NTSCStr(rowTestataDoc("RapprFiscNumeroPartitaIva"))

                    ' The representative's name arrays use ItemsChoiceType1, a different enum from
                    ' the ItemsChoiceType used for the customer, supplier and carrier. Its Items
                    ' must therefore be paired with ItemsChoiceType1 values, and the two arrays
                    ' must keep the same length.
                    If Not IsStringaNulla(rowTestataDoc, "RapprFiscDenominazione") Then
                        .CessionarioCommittente.RappresentanteFiscale.Items = New String(0) {}
                        .CessionarioCommittente.RappresentanteFiscale.ItemsElementName = New FattElettrScambio.ItemsChoiceType1(0) {}
                        .CessionarioCommittente.RappresentanteFiscale.ItemsElementName(0) = FattElettrScambio.ItemsChoiceType1.Denominazione
                        .CessionarioCommittente.RappresentanteFiscale.Items(0) = NTSCStr(rowTestataDoc("RapprFiscDenominazione"))
                    ElseIf Not IsStringaNulla(rowTestataDoc, "RapprFiscNome") Or Not IsStringaNulla(rowTestataDoc, "RapprFiscCognome") Then
                        .CessionarioCommittente.RappresentanteFiscale.Items = New String(1) {}
                        .CessionarioCommittente.RappresentanteFiscale.ItemsElementName = New FattElettrScambio.ItemsChoiceType1(1) {}
                        .CessionarioCommittente.RappresentanteFiscale.ItemsElementName(0) = FattElettrScambio.ItemsChoiceType1.Nome
                        .CessionarioCommittente.RappresentanteFiscale.Items(0) = NTSCStr(rowTestataDoc("RapprFiscNome"))
                        .CessionarioCommittente.RappresentanteFiscale.ItemsElementName(1) = FattElettrScambio.ItemsChoiceType1.Cognome
                        .CessionarioCommittente.RappresentanteFiscale.Items(1) = NTSCStr(rowTestataDoc("RapprFiscCognome"))
                    End If

                End If

            End With

            ' The invoice always carries exactly one body.
            oFattura.FatturaElettronicaBody = New FattElettrScambio.FatturaElettronicaBodyType(0) {}

            ' fatturaSingola first refers to the body array's only slot, which is still Nothing,
            ' and the next line replaces it with a new body. The slot itself stays Nothing until
            ' fatturaSingola is stored near the end. Any Return False before that point leaves
            ' oFattura with a header and an empty body slot.
            Dim fatturaSingola As FattElettrScambio.FatturaElettronicaBodyType = oFattura.FatturaElettronicaBody(0)

            fatturaSingola = New FattElettrScambio.FatturaElettronicaBodyType()
            ' DatiGenerali and DatiGeneraliDocumento are always created. TipoDocumento, Divisa,
            ' DataDocumento and NumeroDocumento are then copied with no presence check, so every
            ' header row is expected to fill all four.
            fatturaSingola.DatiGenerali = New FattElettrScambio.DatiGeneraliType()
            fatturaSingola.DatiGenerali.DatiGeneraliDocumento = New FattElettrScambio.DatiGeneraliDocumentoType()
            ' TipoDocumento is copied as plain text and is not matched against any enum here.
            ' Whatever code the header holds reaches the invoice unchanged.
            fatturaSingola.DatiGenerali.DatiGeneraliDocumento.TipoDocumento = NTSCStr(rowTestataDoc("TipoDocumento"))
            fatturaSingola.DatiGenerali.DatiGeneraliDocumento.Divisa = NTSCStr(rowTestataDoc("Divisa"))
            fatturaSingola.DatiGenerali.DatiGeneraliDocumento.Data = NTSCDate(rowTestataDoc("DataDocumento"))
            ' The document number is copied as text, so a number such as 12/A keeps its separator.
            fatturaSingola.DatiGenerali.DatiGeneraliDocumento.Numero = NTSCStr(rowTestataDoc("NumeroDocumento"))

            ' The withholding block is added only when all four of type, amount, rate and payment
            ' reason are present. If any one is missing, the whole block is left out.
            If Not IsStringaNulla(rowTestataDoc, "TipoRitenuta") And Not rowTestataDoc.IsNull("ImportoRitenuta") And Not rowTestataDoc.IsNull("AliquotaRitenuta") And Not IsStringaNulla(rowTestataDoc, "CausalePagamento") Then
                fatturaSingola.DatiGenerali.DatiGeneraliDocumento.DatiRitenuta = New FattElettrScambio.DatiRitenutaType()
                ' TipoRitenuta and CausalePagamento are copied as text, while the amount and rate
                ' are rounded to 2 decimals. For example, a rate of 4.1234 is written as 4.12.
                fatturaSingola.DatiGenerali.DatiGeneraliDocumento.DatiRitenuta.TipoRitenuta = NTSCStr(rowTestataDoc("TipoRitenuta"))
                ' Amounts are rounded to 2 decimals by formatting them as text with FormatNumber
                ' and converting back with NTSCDec. FormatNumber uses the current regional
                ' settings and adds group separators, so 1234.567 becomes "1,234.57" or "1.234,57"
                ' before conversion. The round trip therefore depends on NTSCDec reading the same
                ' culture that produced the text. Every FormatNumber call in this method follows
                ' the same pattern.
                fatturaSingola.DatiGenerali.DatiGeneraliDocumento.DatiRitenuta.ImportoRitenuta = NTSCDec(FormatNumber((NTSCDec(rowTestataDoc("ImportoRitenuta"))), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                fatturaSingola.DatiGenerali.DatiGeneraliDocumento.DatiRitenuta.AliquotaRitenuta = NTSCDec(FormatNumber((NTSCDec(rowTestataDoc("AliquotaRitenuta"))), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                fatturaSingola.DatiGenerali.DatiGeneraliDocumento.DatiRitenuta.CausalePagamento = NTSCStr(rowTestataDoc("CausalePagamento"))
            End If

            ' The stamp duty block depends only on ImportoBollo not being null. A stored zero
            ' still produces a DatiBollo with ImportoBollo 0.00.
            If Not rowTestataDoc.IsNull("ImportoBollo") Then
                fatturaSingola.DatiGenerali.DatiGeneraliDocumento.DatiBollo = New FattElettrScambio.DatiBolloType()
                fatturaSingola.DatiGenerali.DatiGeneraliDocumento.DatiBollo.ImportoBollo = NTSCDec(FormatNumber((NTSCDec(rowTestataDoc("ImportoBollo"))), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
            End If

            ' Every table loaded above is dereferenced without a Nothing check, except tbCausale.
            ' GetTabelleFatturazione must therefore return each of them as a table, empty if need
            ' be.
            If tbDatiCassa.Rows.Count > 0 Then

                ' Visual Basic array bounds are upper indexes, hence Count - 1. Three fund rows
                ' give a bound of 2 and slots 0 to 2. Every array in this method is sized the same
                ' way.
                fatturaSingola.DatiGenerali.DatiGeneraliDocumento.DatiCassaPrevidenziale = New FattElettrScambio.DatiCassaPrevidenzialeType(tbDatiCassa.Rows.Count - 1) {}

                ' The same i indexes the source row and the output slot, so fund contributions
                ' appear in the same order as in tbDatiCassa.
                For i = 0 To tbDatiCassa.Rows.Count - 1

                    Dim datiCassa As FattElettrScambio.DatiCassaPrevidenzialeType = New FattElettrScambio.DatiCassaPrevidenzialeType()

                    ' TipoCassa, AlCassa, ImportoContributoCassa and AliquotaIVA are assigned for
                    ' every fund row with no null check. ImponibileCassa, Ritenuta, Natura and
                    ' RiferimentoAmministrazione are written only when present.
                    datiCassa.TipoCassa = NTSCStr(tbDatiCassa.Rows(i)("TipoCassa"))
                    ' The fund rate and contribution amount go through the 2-decimal rounding, so
                    ' an AlCassa of 4.001 is written as 4.00.
                    datiCassa.AlCassa = NTSCDec(FormatNumber((NTSCDec(tbDatiCassa.Rows(i)("AlCassa"))), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                    datiCassa.ImportoContributoCassa = NTSCDec(FormatNumber((NTSCDec(tbDatiCassa.Rows(i)("ImportoContributoCassa"))), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))

                    If Not tbDatiCassa.Rows(i).IsNull("ImponibileCassa") Then
                        datiCassa.ImponibileCassa = NTSCDec(FormatNumber((NTSCDec(tbDatiCassa.Rows(i)("ImponibileCassa"))), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                        datiCassa.ImponibileCassaSpecified = True
                    End If

                    datiCassa.AliquotaIVA = NTSCDec(FormatNumber((NTSCDec(tbDatiCassa.Rows(i)("AliquotaIVA"))), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))

                    ' Any non-null value in the Ritenuta column marks the fund contribution as
                    ' subject to withholding. The content of the column is never inspected.
                    If Not tbDatiCassa.Rows(i).IsNull("Ritenuta") Then
                        datiCassa.Ritenuta = FattElettrScambio.RitenutaType.SI
                        datiCassa.RitenutaSpecified = True
                    End If

                    ' Natura is tested with IsNull, not IsStringaNulla. A non-null empty value is
                    ' therefore still copied into the fund row.
                    If Not tbDatiCassa.Rows(i).IsNull("Natura") Then
                        datiCassa.Natura = NTSCStr(tbDatiCassa.Rows(i)("Natura"))
                    End If

                    If Not IsStringaNulla(tbDatiCassa.Rows(i), "RiferimentoAmministrazione") Then
                        datiCassa.RiferimentoAmministrazione = NTSCStr(tbDatiCassa.Rows(i)("RiferimentoAmministrazione"))
                    End If

                    fatturaSingola.DatiGenerali.DatiGeneraliDocumento.DatiCassaPrevidenziale(i) = datiCassa
                Next

            End If

            ' Document-level discounts and surcharges are built only when the table has rows.
            ' Otherwise ScontoMaggiorazione stays Nothing.
            If tbDatiScontoMaggiorazione.Rows.Count > 0 Then

                fatturaSingola.DatiGenerali.DatiGeneraliDocumento.ScontoMaggiorazione = New FattElettrScambio.ScontoMaggiorazioneType(tbDatiScontoMaggiorazione.Rows.Count - 1) {}

                For i = 0 To tbDatiScontoMaggiorazione.Rows.Count - 1

                    ' A new object per row, so optional fields left unset on one discount never
                    ' inherit values from the previous one.
                    Dim scontoMaggiorazione As FattElettrScambio.ScontoMaggiorazioneType = New FattElettrScambio.ScontoMaggiorazioneType()

                    ' Only "SC" and "MG", case ignored, set the type of a discount or surcharge.
                    ' Any other code leaves Tipo at its enum default. The same rule applies to the
                    ' per-line discounts further down.
                    If NTSCStr(tbDatiScontoMaggiorazione.Rows(i)("Tipo")).ToUpper = "SC" Then
                        scontoMaggiorazione.Tipo = FattElettrScambio.TipoScontoMaggiorazioneType.SC
                    ElseIf NTSCStr(tbDatiScontoMaggiorazione.Rows(i)("Tipo")).ToUpper = "MG" Then
                        scontoMaggiorazione.Tipo = FattElettrScambio.TipoScontoMaggiorazioneType.MG
                    End If

                    ' Percentuale and Importo are independent. A row may carry either, both or
                    ' neither, each marked by its own Specified flag.
                    If Not tbDatiScontoMaggiorazione.Rows(i).IsNull("Percentuale") Then
                        scontoMaggiorazione.Percentuale = NTSCDec(FormatNumber((NTSCDec(tbDatiScontoMaggiorazione.Rows(i)("Percentuale"))), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                        scontoMaggiorazione.PercentualeSpecified = True
                    End If

                    If Not tbDatiScontoMaggiorazione.Rows(i).IsNull("Importo") Then
                        scontoMaggiorazione.Importo = NTSCDec(FormatNumber((NTSCDec(tbDatiScontoMaggiorazione.Rows(i)("Importo"))), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                        scontoMaggiorazione.ImportoSpecified = True
                    End If

                    fatturaSingola.DatiGenerali.DatiGeneraliDocumento.ScontoMaggiorazione(i) = scontoMaggiorazione

                Next
            End If

            ' The document total is copied as stored and rounded to 2 decimals. It is not
            ' recomputed here from the lines, summaries or fund rows.
            If Not rowTestataDoc.IsNull("ImportoTotaleDocumento") Then
                fatturaSingola.DatiGenerali.DatiGeneraliDocumento.ImportoTotaleDocumento = NTSCDec(FormatNumber((NTSCDec(rowTestataDoc("ImportoTotaleDocumento"))), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                fatturaSingola.DatiGenerali.DatiGeneraliDocumento.ImportoTotaleDocumentoSpecified = True
            End If

            If Not rowTestataDoc.IsNull("Arrotondamento") Then
                fatturaSingola.DatiGenerali.DatiGeneraliDocumento.Arrotondamento = NTSCDec(FormatNumber((NTSCDec(rowTestataDoc("Arrotondamento"))), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                fatturaSingola.DatiGenerali.DatiGeneraliDocumento.ArrotondamentoSpecified = True
            End If

            ' idxCausale always points at the next free slot in Causale. Table causali fill the
            ' slots first, then header causali follow in their stored order.
            idxCausale = 0

            ' tbCausale is the one loaded table allowed to be Nothing; that case is treated like
            ' an empty table.
            If Not tbCausale Is Nothing AndAlso tbCausale.Rows.Count > 0 Then
                ' Each table causale is trimmed on copy, so "  ABC " becomes "ABC".
                fatturaSingola.DatiGenerali.DatiGeneraliDocumento.Causale = New String(tbCausale.Rows.Count - 1) {}
                For i = 0 To tbCausale.Rows.Count - 1
                    fatturaSingola.DatiGenerali.DatiGeneraliDocumento.Causale(i) = NTSCStr(tbCausale.Rows(i)("Causale")).Trim

                Next
                ' Equals the number of table causali just copied, so header causali start in the
                ' first slot after them.
                idxCausale = fatturaSingola.DatiGenerali.DatiGeneraliDocumento.Causale.Length
            End If


            If Not IsStringaNulla(rowTestataDoc, "Causale") Then
                ' The header Causale field can hold several reasons separated by "|", and each
                ' becomes its own Causale entry. Split keeps empty pieces, so "A||B" yields three
                ' entries, the middle one an empty string after Trim.
                Dim causali() As String = NTSCStr(rowTestataDoc("Causale")).Split(CChar("|"))
                ' ReDim Preserve keeps the causali already copied from tbCausale and grows the
                ' array to make room for the header ones. When tbCausale gave no rows, idxCausale
                ' is 0 and the array starts from nothing. For example, 2 table rows plus a header
                ' value "A|B" gives an array of 4. A and B go into slots 2 and 3.
                ReDim Preserve fatturaSingola.DatiGenerali.DatiGeneraliDocumento.Causale(idxCausale + causali.Length - 1)

                For iCausale As Integer = 0 To causali.Length - 1
                    fatturaSingola.DatiGenerali.DatiGeneraliDocumento.Causale(idxCausale) = NTSCStr(causali(iCausale)).Trim
                    idxCausale += 1
                Next
            End If

            ' Art73 is marked only for "SI", case ignored. Any other value leaves it unspecified.
            If NTSCStr(rowTestataDoc("Art73")).ToUpper = "SI" Then
                fatturaSingola.DatiGenerali.DatiGeneraliDocumento.Art73 = FattElettrScambio.Art73Type.SI
                fatturaSingola.DatiGenerali.DatiGeneraliDocumento.Art73Specified = True
            End If

            ' Purchase orders, contracts, conventions, receipts and linked invoices share
            ' DatiDocumentiCorrelatiType and the same steps per row. The line references are
            ' loaded first, then IdDocumento, the optional Data, NumItem,
            ' CodiceCommessaConvenzione, CodiceCUP and CodiceCIG are filled. A change to one
            ' section usually has to be mirrored in the other four.
            If tbDatiOrdineAcquisto.Rows.Count > 0 Then

                fatturaSingola.DatiGenerali.DatiOrdineAcquisto = New FattElettrScambio.DatiDocumentiCorrelatiType(tbDatiOrdineAcquisto.Rows.Count - 1) {}

                For i = 0 To tbDatiOrdineAcquisto.Rows.Count - 1

                    ' A new object per order row, so optional fields left unset on one order never
                    ' carry values from the previous one.
                    Dim datiCorrelatiAcquisto As FattElettrScambio.DatiDocumentiCorrelatiType = New FattElettrScambio.DatiDocumentiCorrelatiType()

                    ' tbRifLineeOrdAcq is reloaded for each purchase order row, so it only ever
                    ' holds the line references of the current order. A failed load aborts the
                    ' whole build, keeping the error in strErrore.
                    If Not oCldCofe.GetRifNumLineaOrdAcq(idBusiness, NTSCInt(tbDatiOrdineAcquisto.Rows(i)("Id_DatiOrdineAcquisto")), tbRifLineeOrdAcq, strErrore) Then Return False

                    If tbRifLineeOrdAcq.Rows.Count > 0 Then
                        ' RiferimentoNumeroLinea is sized to the number of reference rows. A row
                        ' with a blank line number leaves its slot as Nothing instead of shrinking
                        ' the array. The same holds for contracts, conventions, receipts, linked
                        ' invoices and delivery notes below.
                        datiCorrelatiAcquisto.RiferimentoNumeroLinea = New String(tbRifLineeOrdAcq.Rows.Count - 1) {}
                        For j = 0 To tbRifLineeOrdAcq.Rows.Count - 1
                            ' j keeps each reference aligned with its row. Reference row 2 always
                            ' lands in slot 2, even when row 1 was blank and its slot stayed
                            ' Nothing.
                            rowDatiLinee = tbRifLineeOrdAcq.Rows(j)
                            If Not IsStringaNulla(rowDatiLinee, "RiferimentoNumeroLinea") Then
                                datiCorrelatiAcquisto.RiferimentoNumeroLinea(j) = NTSCStr(rowDatiLinee("RiferimentoNumeroLinea"))
                            End If
                        Next
                    End If
                    ' IdDocumento is assigned with no presence check. Data is written only
                    ' together with its DataSpecified flag, and the remaining identifiers only
                    ' when present.
                    datiCorrelatiAcquisto.IdDocumento = NTSCStr(tbDatiOrdineAcquisto.Rows(i)("IdDocumento"))
                    If Not tbDatiOrdineAcquisto.Rows(i).IsNull("Data") Then
                        datiCorrelatiAcquisto.Data = NTSCDate(tbDatiOrdineAcquisto.Rows(i)("Data"))
                        datiCorrelatiAcquisto.DataSpecified = True
                    End If
                    If Not IsStringaNulla(tbDatiOrdineAcquisto.Rows(i), "NumItem") Then
                        datiCorrelatiAcquisto.NumItem = NTSCStr(tbDatiOrdineAcquisto.Rows(i)("NumItem"))
                    End If
                    If Not IsStringaNulla(tbDatiOrdineAcquisto.Rows(i), "CodiceCommessaConvenzione") Then
                        datiCorrelatiAcquisto.CodiceCommessaConvenzione = NTSCStr(tbDatiOrdineAcquisto.Rows(i)("CodiceCommessaConvenzione"))
                    End If
                    If Not IsStringaNulla(tbDatiOrdineAcquisto.Rows(i), "CodiceCUP") Then
                        datiCorrelatiAcquisto.CodiceCUP = NTSCStr(tbDatiOrdineAcquisto.Rows(i)("CodiceCUP"))
                    End If
                    If Not IsStringaNulla(tbDatiOrdineAcquisto.Rows(i), "CodiceCIG") Then
                        datiCorrelatiAcquisto.CodiceCIG = NTSCStr(tbDatiOrdineAcquisto.Rows(i)("CodiceCIG"))
                    End If
                    fatturaSingola.DatiGenerali.DatiOrdineAcquisto(i) = datiCorrelatiAcquisto

                Next
            End If

            If tbDatiContratto.Rows.Count > 0 Then

                fatturaSingola.DatiGenerali.DatiContratto = New FattElettrScambio.DatiDocumentiCorrelatiType(tbDatiContratto.Rows.Count - 1) {}

                ' A failure loading any contract's references returns False at once. Later
                ' contracts and every later section of the invoice are then not built.
                For i = 0 To tbDatiContratto.Rows.Count - 1

                    Dim datiCorrelatiContratto As FattElettrScambio.DatiDocumentiCorrelatiType = New FattElettrScambio.DatiDocumentiCorrelatiType()

                    ' The contract line references are loaded per contract id and replace the
                    ' previous contents of tbRifLineeContratto.
                    If Not oCldCofe.GetRifNumLineaContr(idBusiness, NTSCInt(tbDatiContratto.Rows(i)("Id_DatiContratto")), tbRifLineeContratto, strErrore) Then Return False

                    If tbRifLineeContratto.Rows.Count > 0 Then
                        datiCorrelatiContratto.RiferimentoNumeroLinea = New String(tbRifLineeContratto.Rows.Count - 1) {}
                        For j = 0 To tbRifLineeContratto.Rows.Count - 1
                            rowDatiLinee = tbRifLineeContratto.Rows(j)
                            If Not IsStringaNulla(rowDatiLinee, "RiferimentoNumeroLinea") Then
                                datiCorrelatiContratto.RiferimentoNumeroLinea(j) = NTSCStr(rowDatiLinee("RiferimentoNumeroLinea"))
                            End If
                        Next
                    End If
                    datiCorrelatiContratto.IdDocumento = NTSCStr(tbDatiContratto.Rows(i)("IdDocumento"))
                    If Not tbDatiContratto.Rows(i).IsNull("Data") Then
                        datiCorrelatiContratto.Data = NTSCDate(tbDatiContratto.Rows(i)("Data"))
                        datiCorrelatiContratto.DataSpecified = True
                    End If
                    If Not IsStringaNulla(tbDatiContratto.Rows(i), "NumItem") Then
                        datiCorrelatiContratto.NumItem = NTSCStr(tbDatiContratto.Rows(i)("NumItem"))
                    End If
                    If Not IsStringaNulla(tbDatiContratto.Rows(i), "CodiceCommessaConvenzione") Then
                        datiCorrelatiContratto.CodiceCommessaConvenzione = NTSCStr(tbDatiContratto.Rows(i)("CodiceCommessaConvenzione"))
                    End If
                    If Not IsStringaNulla(tbDatiContratto.Rows(i), "CodiceCUP") Then
                        datiCorrelatiContratto.CodiceCUP = NTSCStr(tbDatiContratto.Rows(i)("CodiceCUP"))
                    End If
                    If Not IsStringaNulla(tbDatiContratto.Rows(i), "CodiceCIG") Then
                        datiCorrelatiContratto.CodiceCIG = NTSCStr(tbDatiContratto.Rows(i)("CodiceCIG"))
                    End If
                    fatturaSingola.DatiGenerali.DatiContratto(i) = datiCorrelatiContratto
                Next
            End If

            If tbDatiConvenzione.Rows.Count > 0 Then

                fatturaSingola.DatiGenerali.DatiConvenzione = New FattElettrScambio.DatiDocumentiCorrelatiType(tbDatiConvenzione.Rows.Count - 1) {}

                For i = 0 To tbDatiConvenzione.Rows.Count - 1

                    Dim datiCorrelatiConvenzione As FattElettrScambio.DatiDocumentiCorrelatiType = New FattElettrScambio.DatiDocumentiCorrelatiType()
                    ' The convention line references are loaded per convention id. Any failure
                    ' ends the build with False.
                    If Not oCldCofe.GetRifNumLineaConvenzione(idBusiness, NTSCInt(tbDatiConvenzione.Rows(i)("Id_DatiConvenzione")), tbRifLineeConvenzione, strErrore) Then Return False

                    If tbRifLineeConvenzione.Rows.Count > 0 Then
                        datiCorrelatiConvenzione.RiferimentoNumeroLinea = New String(tbRifLineeConvenzione.Rows.Count - 1) {}
                        For j = 0 To tbRifLineeConvenzione.Rows.Count - 1
                            rowDatiLinee = tbRifLineeConvenzione.Rows(j)
                            If Not IsStringaNulla(rowDatiLinee, "RiferimentoNumeroLinea") Then
                                datiCorrelatiConvenzione.RiferimentoNumeroLinea(j) = NTSCStr(rowDatiLinee("RiferimentoNumeroLinea"))
                            End If
                        Next
                    End If
                    datiCorrelatiConvenzione.IdDocumento = NTSCStr(tbDatiConvenzione.Rows(i)("IdDocumento"))
                    If Not tbDatiConvenzione.Rows(i).IsNull("Data") Then
                        datiCorrelatiConvenzione.Data = NTSCDate(tbDatiConvenzione.Rows(i)("Data"))
                        datiCorrelatiConvenzione.DataSpecified = True
                    End If
                    If Not IsStringaNulla(tbDatiConvenzione.Rows(i), "NumItem") Then
                        datiCorrelatiConvenzione.NumItem = NTSCStr(tbDatiConvenzione.Rows(i)("NumItem"))
                    End If
                    If Not IsStringaNulla(tbDatiConvenzione.Rows(i), "CodiceCommessaConvenzione") Then
                        datiCorrelatiConvenzione.CodiceCommessaConvenzione = NTSCStr(tbDatiConvenzione.Rows(i)("CodiceCommessaConvenzione"))
                    End If
                    If Not IsStringaNulla(tbDatiConvenzione.Rows(i), "CodiceCUP") Then
                        datiCorrelatiConvenzione.CodiceCUP = NTSCStr(tbDatiConvenzione.Rows(i)("CodiceCUP"))
                    End If
                    If Not IsStringaNulla(tbDatiConvenzione.Rows(i), "CodiceCIG") Then
                        datiCorrelatiConvenzione.CodiceCIG = NTSCStr(tbDatiConvenzione.Rows(i)("CodiceCIG"))
                    End If
                    fatturaSingola.DatiGenerali.DatiConvenzione(i) = datiCorrelatiConvenzione
                Next

            End If

            If tbDatiRicezione.Rows.Count > 0 Then

                fatturaSingola.DatiGenerali.DatiRicezione = New FattElettrScambio.DatiDocumentiCorrelatiType(tbDatiRicezione.Rows.Count - 1) {}

                For i = 0 To tbDatiRicezione.Rows.Count - 1

                    Dim datiDocumentiRicezione As FattElettrScambio.DatiDocumentiCorrelatiType = New FattElettrScambio.DatiDocumentiCorrelatiType()
                    ' The receipt line references are loaded per receipt id. Any failure ends the
                    ' build with False.
                    If Not oCldCofe.GetRifNumLineaRicezione(idBusiness, NTSCInt(tbDatiRicezione.Rows(i)("Id_DatiRicezione")), tbRifLineeRicezione, strErrore) Then Return False

                    If tbRifLineeRicezione.Rows.Count > 0 Then
                        datiDocumentiRicezione.RiferimentoNumeroLinea = New String(tbRifLineeRicezione.Rows.Count - 1) {}
                        For j = 0 To tbRifLineeRicezione.Rows.Count - 1
                            rowDatiLinee = tbRifLineeRicezione.Rows(j)
                            If Not IsStringaNulla(rowDatiLinee, "RiferimentoNumeroLinea") Then
                                datiDocumentiRicezione.RiferimentoNumeroLinea(j) = NTSCStr(rowDatiLinee("RiferimentoNumeroLinea"))
                            End If
                        Next
                    End If
                    datiDocumentiRicezione.IdDocumento = NTSCStr(tbDatiRicezione.Rows(i)("IdDocumento"))
                    If Not tbDatiRicezione.Rows(i).IsNull("Data") Then
                        datiDocumentiRicezione.Data = NTSCDate(tbDatiRicezione.Rows(i)("Data"))
                        datiDocumentiRicezione.DataSpecified = True
                    End If
                    If Not IsStringaNulla(tbDatiRicezione.Rows(i), "NumItem") Then
                        datiDocumentiRicezione.NumItem = NTSCStr(tbDatiRicezione.Rows(i)("NumItem"))
                    End If
                    If Not IsStringaNulla(tbDatiRicezione.Rows(i), "CodiceCommessaConvenzione") Then
                        datiDocumentiRicezione.CodiceCommessaConvenzione = NTSCStr(tbDatiRicezione.Rows(i)("CodiceCommessaConvenzione"))
                    End If
                    If Not IsStringaNulla(tbDatiRicezione.Rows(i), "CodiceCUP") Then
                        datiDocumentiRicezione.CodiceCUP = NTSCStr(tbDatiRicezione.Rows(i)("CodiceCUP"))
                    End If
                    If Not IsStringaNulla(tbDatiRicezione.Rows(i), "CodiceCIG") Then
                        datiDocumentiRicezione.CodiceCIG = NTSCStr(tbDatiRicezione.Rows(i)("CodiceCIG"))
                    End If
                    fatturaSingola.DatiGenerali.DatiRicezione(i) = datiDocumentiRicezione
                Next
            End If

            If tbDatiFattDiColl.Rows.Count > 0 Then

                fatturaSingola.DatiGenerali.DatiFattureCollegate = New FattElettrScambio.DatiDocumentiCorrelatiType(tbDatiFattDiColl.Rows.Count - 1) {}

                For i = 0 To tbDatiFattDiColl.Rows.Count - 1

                    Dim datiDocumentiCollegati As FattElettrScambio.DatiDocumentiCorrelatiType = New FattElettrScambio.DatiDocumentiCorrelatiType()

                    ' The linked-invoice line references are loaded per linked-invoice id. Any
                    ' failure ends the build with False.
                    If Not oCldCofe.GetRifNumLineaFattColl(idBusiness, NTSCInt(tbDatiFattDiColl.Rows(i)("Id_DatiFattureCollegate")), tbRifLineeFattColl, strErrore) Then Return False

                    If tbRifLineeFattColl.Rows.Count > 0 Then

                        datiDocumentiCollegati.RiferimentoNumeroLinea = New String(tbRifLineeFattColl.Rows.Count - 1) {}

                        For j = 0 To tbRifLineeFattColl.Rows.Count - 1
                            rowDatiLinee = tbRifLineeFattColl.Rows(j)
                            If Not IsStringaNulla(rowDatiLinee, "RiferimentoNumeroLinea") Then
                                datiDocumentiCollegati.RiferimentoNumeroLinea(j) = NTSCStr(rowDatiLinee("RiferimentoNumeroLinea"))
                            End If
                        Next
                    End If

                    datiDocumentiCollegati.IdDocumento = NTSCStr(tbDatiFattDiColl.Rows(i)("IdDocumento"))

                    If Not tbDatiFattDiColl.Rows(i).IsNull("Data") Then
                        datiDocumentiCollegati.Data = NTSCDate(tbDatiFattDiColl.Rows(i)("Data"))
                        datiDocumentiCollegati.DataSpecified = True
                    End If

                    If Not IsStringaNulla(tbDatiFattDiColl.Rows(i), "NumItem") Then
                        datiDocumentiCollegati.NumItem = NTSCStr(tbDatiFattDiColl.Rows(i)("NumItem"))
                    End If

                    If Not IsStringaNulla(tbDatiFattDiColl.Rows(i), "CodiceCommessaConvenzione") Then
                        datiDocumentiCollegati.CodiceCommessaConvenzione = NTSCStr(tbDatiFattDiColl.Rows(i)("CodiceCommessaConvenzione"))
                    End If

                    If Not IsStringaNulla(tbDatiFattDiColl.Rows(i), "CodiceCUP") Then
                        datiDocumentiCollegati.CodiceCUP = NTSCStr(tbDatiFattDiColl.Rows(i)("CodiceCUP"))
                    End If

                    If Not IsStringaNulla(tbDatiFattDiColl.Rows(i), "CodiceCIG") Then
                        datiDocumentiCollegati.CodiceCIG = NTSCStr(tbDatiFattDiColl.Rows(i)("CodiceCIG"))
                    End If

                    fatturaSingola.DatiGenerali.DatiFattureCollegate(i) = datiDocumentiCollegati

                Next

            End If

            ' Each SAL row contributes only RiferimentoFase, copied as text with no presence
            ' check. No line references are loaded for SAL.
            If tbDatiSal.Rows.Count > 0 Then

                fatturaSingola.DatiGenerali.DatiSAL = New FattElettrScambio.DatiSALType(tbDatiSal.Rows.Count - 1) {}

                For i = 0 To tbDatiSal.Rows.Count - 1
                    Dim SAL As FattElettrScambio.DatiSALType = New FattElettrScambio.DatiSALType()
                    SAL.RiferimentoFase = NTSCStr(tbDatiSal.Rows(i)("RiferimentoFase"))
                    fatturaSingola.DatiGenerali.DatiSAL(i) = SAL
                Next

            End If

            If tbDatiDDT.Rows.Count > 0 Then
                ' Delivery notes use their own DatiDDTType instead of the shared
                ' correlated-document shape. Only the number, the date and the line references are
                ' filled.
                fatturaSingola.DatiGenerali.DatiDDT = New FattElettrScambio.DatiDDTType(tbDatiDDT.Rows.Count - 1) {}
                For i = 0 To tbDatiDDT.Rows.Count - 1
                    Dim datiDDT As FattElettrScambio.DatiDDTType = New FattElettrScambio.DatiDDTType()

                    datiDDT.NumeroDDT = NTSCStr(tbDatiDDT.Rows(i)("NumeroDDT"))
                    datiDDT.DataDDT = NTSCDate(tbDatiDDT.Rows(i)("DataDDT"))

                    ' The delivery note number and date are read unconditionally, and the note's
                    ' line references are loaded by Id_DatiDdt.
                    If Not oCldCofe.GetDettaglioDdt(idBusiness, NTSCInt(tbDatiDDT.Rows(i)("Id_DatiDdt")), tbRifLineeDdt, strErrore) Then Return False

                    If tbRifLineeDdt.Rows.Count > 0 Then
                        datiDDT.RiferimentoNumeroLinea = New String(tbRifLineeDdt.Rows.Count - 1) {}
                        For j = 0 To tbRifLineeDdt.Rows.Count - 1
                            rowDatiLinee = tbRifLineeDdt.Rows(j)
                            If Not IsStringaNulla(rowDatiLinee, "RiferimentoNumeroLinea") Then
                                datiDDT.RiferimentoNumeroLinea(j) = NTSCStr(rowDatiLinee("RiferimentoNumeroLinea"))
                            End If
                        Next
                    End If
                    fatturaSingola.DatiGenerali.DatiDDT(i) = datiDDT
                Next
            End If

            If tbDatiTrasporto.Rows.Count > 0 Then

                ' DatiTrasporto is created as soon as the table has any row, even when every
                ' column of that first row is empty.
                fatturaSingola.DatiGenerali.DatiTrasporto = New FattElettrScambio.DatiTrasportoType()

                ' Only the first transport row is used. Any further rows in tbDatiTrasporto are
                ' ignored.
                rowDatiGenerali = tbDatiTrasporto.Rows(0)

                ' Carrier data is written only when both IdPaese and IdCodice are present. Without
                ' them, name, title, EORI and licence are not written either, even if filled.
                If Not IsStringaNulla(rowDatiGenerali, "IdPaese") And Not IsStringaNulla(rowDatiGenerali, "IdCodice") Then
                    fatturaSingola.DatiGenerali.DatiTrasporto.DatiAnagraficiVettore = New FattElettrScambio.DatiAnagraficiVettoreType()
                    fatturaSingola.DatiGenerali.DatiTrasporto.DatiAnagraficiVettore.IdFiscaleIVA = New FattElettrScambio.IdFiscaleType()
                    fatturaSingola.DatiGenerali.DatiTrasporto.DatiAnagraficiVettore.IdFiscaleIVA.IdCodice = NTSCStr(rowDatiGenerali("IdCodice"))
                    fatturaSingola.DatiGenerali.DatiTrasporto.DatiAnagraficiVettore.IdFiscaleIVA.IdPaese = NTSCStr(rowDatiGenerali("IdPaese"))
                    If Not IsStringaNulla(rowDatiGenerali, "CodiceFiscale") Then
                        fatturaSingola.DatiGenerali.DatiTrasporto.DatiAnagraficiVettore.CodiceFiscale = NTSCStr(rowDatiGenerali("CodiceFiscale"))
                    End If
                    ' The carrier Anagrafica is created whenever the carrier block is. It follows
                    ' the same order as the other parties: Denominazione first, otherwise Nome and
                    ' Cognome.
                    fatturaSingola.DatiGenerali.DatiTrasporto.DatiAnagraficiVettore.Anagrafica = New FattElettrScambio.AnagraficaType()
                    If Not IsStringaNulla(rowDatiGenerali, "Denominazione") Then
                        fatturaSingola.DatiGenerali.DatiTrasporto.DatiAnagraficiVettore.Anagrafica.Items = New String(0) {}
                        fatturaSingola.DatiGenerali.DatiTrasporto.DatiAnagraficiVettore.Anagrafica.ItemsElementName = New FattElettrScambio.ItemsChoiceType(0) {}
                        fatturaSingola.DatiGenerali.DatiTrasporto.DatiAnagraficiVettore.Anagrafica.ItemsElementName(0) = FattElettrScambio.ItemsChoiceType.Denominazione
                        fatturaSingola.DatiGenerali.DatiTrasporto.DatiAnagraficiVettore.Anagrafica.Items(0) = NTSCStr(rowDatiGenerali("Denominazione"))
                    ElseIf Not IsStringaNulla(rowDatiGenerali, "Nome") Or Not IsStringaNulla(rowDatiGenerali, "Cognome") Then
                        fatturaSingola.DatiGenerali.DatiTrasporto.DatiAnagraficiVettore.Anagrafica.Items = New String(1) {}
                        fatturaSingola.DatiGenerali.DatiTrasporto.DatiAnagraficiVettore.Anagrafica.ItemsElementName = New FattElettrScambio.ItemsChoiceType(1) {}
                        fatturaSingola.DatiGenerali.DatiTrasporto.DatiAnagraficiVettore.Anagrafica.ItemsElementName(0) = FattElettrScambio.ItemsChoiceType.Nome
                        fatturaSingola.DatiGenerali.DatiTrasporto.DatiAnagraficiVettore.Anagrafica.Items(0) = NTSCStr(rowDatiGenerali("Nome"))
                        fatturaSingola.DatiGenerali.DatiTrasporto.DatiAnagraficiVettore.Anagrafica.ItemsElementName(1) = FattElettrScambio.ItemsChoiceType.Cognome
                        fatturaSingola.DatiGenerali.DatiTrasporto.DatiAnagraficiVettore.Anagrafica.Items(1) = NTSCStr(rowDatiGenerali("Cognome"))
                    End If
                    If Not IsStringaNulla(rowDatiGenerali, "Titolo") Then
                        fatturaSingola.DatiGenerali.DatiTrasporto.DatiAnagraficiVettore.Anagrafica.Titolo = NTSCStr(rowDatiGenerali("Titolo"))
                    End If
                    If Not IsStringaNulla(rowDatiGenerali, "CodEORI") Then
                        fatturaSingola.DatiGenerali.DatiTrasporto.DatiAnagraficiVettore.Anagrafica.CodEORI = NTSCStr(rowDatiGenerali("CodEORI"))
                    End If
                    If Not IsStringaNulla(rowDatiGenerali, "NumeroLicenzaGuida") Then
                        fatturaSingola.DatiGenerali.DatiTrasporto.DatiAnagraficiVettore.NumeroLicenzaGuida = NTSCStr(rowDatiGenerali("NumeroLicenzaGuida"))
                    End If
                End If

                ' From here on the fields belong to the transport block itself. They are written
                ' whether or not the carrier data above was present.
                If Not IsStringaNulla(rowDatiGenerali, "MezzoTrasporto") Then
                    fatturaSingola.DatiGenerali.DatiTrasporto.MezzoTrasporto = NTSCStr(rowDatiGenerali("MezzoTrasporto"))
                End If
                If Not IsStringaNulla(rowDatiGenerali, "CausaleTrasporto") Then
                    fatturaSingola.DatiGenerali.DatiTrasporto.CausaleTrasporto = NTSCStr(rowDatiGenerali("CausaleTrasporto"))
                End If
                ' The number of packages is written as text. It is only set when the column is not
                ' null.
                If Not rowDatiGenerali.IsNull("NumeroColli") Then
                    fatturaSingola.DatiGenerali.DatiTrasporto.NumeroColli = NTSCStr(rowDatiGenerali("NumeroColli"))
                End If
                If Not IsStringaNulla(rowDatiGenerali, "Descrizione") Then
                    fatturaSingola.DatiGenerali.DatiTrasporto.Descrizione = NTSCStr(rowDatiGenerali("Descrizione"))
                End If
                If Not IsStringaNulla(rowDatiGenerali, "UnitaMisuraPeso") Then
                    fatturaSingola.DatiGenerali.DatiTrasporto.UnitaMisuraPeso = NTSCStr(rowDatiGenerali("UnitaMisuraPeso"))
                End If
                ' Weights use 2 decimals, so a PesoLordo of 12.3456 is written as 12.35.
                If Not rowDatiGenerali.IsNull("PesoLordo") Then
                    fatturaSingola.DatiGenerali.DatiTrasporto.PesoLordo = NTSCDec(FormatNumber((NTSCDec(rowDatiGenerali("PesoLordo"))), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                    fatturaSingola.DatiGenerali.DatiTrasporto.PesoLordoSpecified = True
                End If
                If Not rowDatiGenerali.IsNull("PesoNetto") Then
                    fatturaSingola.DatiGenerali.DatiTrasporto.PesoNetto = NTSCDec(FormatNumber((NTSCDec(rowDatiGenerali("PesoNetto"))), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                    fatturaSingola.DatiGenerali.DatiTrasporto.PesoNettoSpecified = True
                End If
                ' Each transport date is written only when not null and always together with its
                ' Specified flag. A null date therefore leaves the flag False.
                If Not rowDatiGenerali.IsNull("DataOraRitiro") Then
                    fatturaSingola.DatiGenerali.DatiTrasporto.DataOraRitiro = NTSCDate(rowDatiGenerali("DataOraRitiro"))
                    fatturaSingola.DatiGenerali.DatiTrasporto.DataOraRitiroSpecified = True
                End If
                If Not rowDatiGenerali.IsNull("DataInizioTrasporto") Then
                    fatturaSingola.DatiGenerali.DatiTrasporto.DataInizioTrasporto = NTSCDate(rowDatiGenerali("DataInizioTrasporto"))
                    fatturaSingola.DatiGenerali.DatiTrasporto.DataInizioTrasportoSpecified = True
                End If
                If Not IsStringaNulla(rowDatiGenerali, "TipoResa") Then
                    ' TipoResa is copied as text. The delivery address below does not depend on it
                    ' and is built only from its own street column.
                    fatturaSingola.DatiGenerali.DatiTrasporto.TipoResa = NTSCStr(rowDatiGenerali("TipoResa"))
                End If
                ' The delivery address is created only when its street is present. Its other parts
                ' are then each optional.
                If Not IsStringaNulla(rowDatiGenerali, "Indirizzo") Then
                    fatturaSingola.DatiGenerali.DatiTrasporto.IndirizzoResa = New FattElettrScambio.IndirizzoType()
                    If Not IsStringaNulla(rowDatiGenerali, "Indirizzo") Then
                        fatturaSingola.DatiGenerali.DatiTrasporto.IndirizzoResa.Indirizzo = NTSCStr(rowDatiGenerali("Indirizzo"))
                    End If
                    If Not IsStringaNulla(rowDatiGenerali, "NumeroCivico") Then
                        fatturaSingola.DatiGenerali.DatiTrasporto.IndirizzoResa.NumeroCivico = NTSCStr(rowDatiGenerali("NumeroCivico"))
                    End If
                    ' Cap is tested with IsNull rather than IsStringaNulla. A non-null empty
                    ' postcode is therefore still assigned to the delivery address.
                    If Not rowDatiGenerali.IsNull("Cap") Then
                        fatturaSingola.DatiGenerali.DatiTrasporto.IndirizzoResa.CAP = NTSCStr(rowDatiGenerali("Cap"))
                    End If
                    If Not IsStringaNulla(rowDatiGenerali, "Comune") Then
                        fatturaSingola.DatiGenerali.DatiTrasporto.IndirizzoResa.Comune = NTSCStr(rowDatiGenerali("Comune"))
                    End If
                    If Not IsStringaNulla(rowDatiGenerali, "Provincia") Then
                        fatturaSingola.DatiGenerali.DatiTrasporto.IndirizzoResa.Provincia = NTSCStr(rowDatiGenerali("Provincia"))
                    End If
                    If Not IsStringaNulla(rowDatiGenerali, "Nazione") Then
                        fatturaSingola.DatiGenerali.DatiTrasporto.IndirizzoResa.Nazione = NTSCStr(rowDatiGenerali("Nazione"))
                    End If
                End If

                If Not rowDatiGenerali.IsNull("DataOraConsegna") Then
                    fatturaSingola.DatiGenerali.DatiTrasporto.DataOraConsegna = NTSCDate(rowDatiGenerali("DataOraConsegna"))
                    fatturaSingola.DatiGenerali.DatiTrasporto.DataOraConsegnaSpecified = True
                End If

            End If

            If Not IsStringaNulla(rowTestataDoc, "NumeroFatturaPrincipale") Then
                ' The main-invoice reference is created only from its number. Its date is added
                ' separately, and only when not null.
                fatturaSingola.DatiGenerali.FatturaPrincipale = New FattElettrScambio.FatturaPrincipaleType()
                If Not IsStringaNulla(rowTestataDoc, "NumeroFatturaPrincipale") Then
                    fatturaSingola.DatiGenerali.FatturaPrincipale.NumeroFatturaPrincipale = NTSCStr(rowTestataDoc("NumeroFatturaPrincipale"))
                End If
                If Not rowTestataDoc.IsNull("DataFatturaPrincipale") Then
                    fatturaSingola.DatiGenerali.FatturaPrincipale.DataFatturaPrincipale = NTSCDate(rowTestataDoc("DataFatturaPrincipale"))
                End If

            End If

            ' DatiBeniServizi is always created. A document with no lines and no summary rows
            ' still carries an empty goods and services block.
            fatturaSingola.DatiBeniServizi = New FattElettrScambio.DatiBeniServiziType()

            ' A document without line rows skips the whole line section, and with it the Natura
            ' check. Such a document can never fail for a missing Natura mapping.
            If tbDatiLineeDoc.Rows.Count > 0 Then

                fatturaSingola.DatiBeniServizi.DettaglioLinee = New FattElettrScambio.DettaglioLineeType(tbDatiLineeDoc.Rows.Count - 1) {}

                For i = 0 To tbDatiLineeDoc.Rows.Count - 1

                    rowDatiLinee = tbDatiLineeDoc.Rows(i)

                    ' Each line object is created before its fields are set, and slot i matches
                    ' row i of tbDatiLineeDoc.
                    fatturaSingola.DatiBeniServizi.DettaglioLinee(i) = New FattElettrScambio.DettaglioLineeType()

                    ' NumeroLinea comes from the row, not from i, so line numbering follows the
                    ' stored data even when it is not consecutive.
                    If Not IsStringaNulla(rowDatiLinee, "NumeroLinea") Then
                        fatturaSingola.DatiBeniServizi.DettaglioLinee(i).NumeroLinea = NTSCStr(rowDatiLinee("NumeroLinea"))
                    End If

                    ' TipoCessionePrestazione is set only by SC, AB, AC and the value of
                    ' TIPOLOGIA_CLIENTE_PRIVATO_COD, each compared after ToUpper. Any other code
                    ' leaves TipoCessionePrestazioneSpecified False.
                    If Not IsStringaNulla(rowDatiLinee, "TipoCessionePrestazione") Then
                        If NTSCStr(rowDatiLinee("TipoCessionePrestazione")).ToUpper = "SC" Then
                            fatturaSingola.DatiBeniServizi.DettaglioLinee(i).TipoCessionePrestazione = FattElettrScambio.TipoCessionePrestazioneType.SC
                            fatturaSingola.DatiBeniServizi.DettaglioLinee(i).TipoCessionePrestazioneSpecified = True
                        ElseIf NTSCStr(rowDatiLinee("TipoCessionePrestazione")).ToUpper = TIPOLOGIA_CLIENTE_PRIVATO_COD Then
                            fatturaSingola.DatiBeniServizi.DettaglioLinee(i).TipoCessionePrestazione = FattElettrScambio.TipoCessionePrestazioneType.PR
                            fatturaSingola.DatiBeniServizi.DettaglioLinee(i).TipoCessionePrestazioneSpecified = True
                        ElseIf NTSCStr(rowDatiLinee("TipoCessionePrestazione")).ToUpper = "AB" Then
                            fatturaSingola.DatiBeniServizi.DettaglioLinee(i).TipoCessionePrestazione = FattElettrScambio.TipoCessionePrestazioneType.AB
                            fatturaSingola.DatiBeniServizi.DettaglioLinee(i).TipoCessionePrestazioneSpecified = True
                        ElseIf NTSCStr(rowDatiLinee("TipoCessionePrestazione")).ToUpper = "AC" Then
                            fatturaSingola.DatiBeniServizi.DettaglioLinee(i).TipoCessionePrestazione = FattElettrScambio.TipoCessionePrestazioneType.AC
                            fatturaSingola.DatiBeniServizi.DettaglioLinee(i).TipoCessionePrestazioneSpecified = True
                        End If
                    End If

                    ' Article codes, line discounts and other management data are each loaded per
                    ' line by Id_DettaglioLinee. That id must be present on every line row.
                    If Not oCldCofe.GetCodiciArticolo(idBusiness, NTSCInt(rowDatiLinee("Id_DettaglioLinee")), tbDatiCodArt, strErrore) Then
                        Return False
                    End If

                    ' Article codes keep the order of tbDatiCodArt. Each CodiceArticolo is created
                    ' even when both of its columns are empty.
                    If tbDatiCodArt.Rows.Count > 0 Then
                        fatturaSingola.DatiBeniServizi.DettaglioLinee(i).CodiceArticolo = New FattElettrScambio.CodiceArticoloType(tbDatiCodArt.Rows.Count - 1) {}
                        For j = 0 To tbDatiCodArt.Rows.Count - 1
                            ' rowPartecipanti is a scratch row reused for article codes, line
                            ' discounts, other data and payment details. It never refers to
                            ' participants.
                            rowPartecipanti = tbDatiCodArt.Rows(j)
                            fatturaSingola.DatiBeniServizi.DettaglioLinee(i).CodiceArticolo(j) = New FattElettrScambio.CodiceArticoloType()
                            If Not IsStringaNulla(rowPartecipanti, "CodiceTipo") Then
                                fatturaSingola.DatiBeniServizi.DettaglioLinee(i).CodiceArticolo(j).CodiceTipo = NTSCStr(rowPartecipanti("CodiceTipo"))
                            End If
                            If Not IsStringaNulla(rowPartecipanti, "CodiceValore") Then
                                fatturaSingola.DatiBeniServizi.DettaglioLinee(i).CodiceArticolo(j).CodiceValore = NTSCStr(rowPartecipanti("CodiceValore"))
                            End If
                        Next
                    End If

                    If Not IsStringaNulla(rowDatiLinee, "Descrizione") Then
                        fatturaSingola.DatiBeniServizi.DettaglioLinee(i).Descrizione = NTSCStr(rowDatiLinee("Descrizione"))
                    End If

                    If Not rowDatiLinee.IsNull("Quantita") Then
                        ' Quantities, unit prices, line totals and other numeric references keep 8
                        ' decimals instead of 2. For example, 1.123456789 becomes 1.12345679.
                        fatturaSingola.DatiBeniServizi.DettaglioLinee(i).Quantita = NTSCDec(FormatNumber((NTSCDec(rowDatiLinee("Quantita"))), 8, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                        fatturaSingola.DatiBeniServizi.DettaglioLinee(i).QuantitaSpecified = True
                    End If

                    If Not IsStringaNulla(rowDatiLinee, "UnitaMisura") Then
                        fatturaSingola.DatiBeniServizi.DettaglioLinee(i).UnitaMisura = NTSCStr(rowDatiLinee("UnitaMisura"))
                    End If

                    If Not rowDatiLinee.IsNull("DataInizioPeriodo") Then
                        fatturaSingola.DatiBeniServizi.DettaglioLinee(i).DataInizioPeriodo = NTSCDate(rowDatiLinee("DataInizioPeriodo"))
                        fatturaSingola.DatiBeniServizi.DettaglioLinee(i).DataInizioPeriodoSpecified = True
                    End If

                    If Not rowDatiLinee.IsNull("DataFinePeriodo") Then
                        fatturaSingola.DatiBeniServizi.DettaglioLinee(i).DataFinePeriodo = NTSCDate(rowDatiLinee("DataFinePeriodo"))
                        fatturaSingola.DatiBeniServizi.DettaglioLinee(i).DataFinePeriodoSpecified = True
                    End If

                    ' PrezzoUnitario has no Specified flag in this code. It is assigned only when
                    ' not null and otherwise keeps the line object's initial value.
                    If Not rowDatiLinee.IsNull("PrezzoUnitario") Then
                        fatturaSingola.DatiBeniServizi.DettaglioLinee(i).PrezzoUnitario = NTSCDec(FormatNumber((NTSCDec(rowDatiLinee("PrezzoUnitario"))), 8, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                    End If


                    ' Per-line discounts follow the same SC/MG rule and 2-decimal rounding as the
                    ' document-level ones.
                    If Not oCldCofe.GetScontiRiga(idBusiness, NTSCInt(rowDatiLinee("Id_DettaglioLinee")), tbDatiScontiPreRiga, strErrore) Then Return False

                    If tbDatiScontiPreRiga.Rows.Count > 0 Then
                        fatturaSingola.DatiBeniServizi.DettaglioLinee(i).ScontoMaggiorazione = New FattElettrScambio.ScontoMaggiorazioneType(tbDatiScontiPreRiga.Rows.Count - 1) {}

                        For j = 0 To tbDatiScontiPreRiga.Rows.Count - 1
                            rowPartecipanti = tbDatiScontiPreRiga.Rows(j)

                            fatturaSingola.DatiBeniServizi.DettaglioLinee(i).ScontoMaggiorazione(j) = New FattElettrScambio.ScontoMaggiorazioneType()

                            ' The discount type is read straight from the Tipo column with no
                            ' presence check, so that column must exist in the line-discount
                            ' table.
                            If NTSCStr(rowPartecipanti("Tipo")).ToUpper = "SC" Then
                                fatturaSingola.DatiBeniServizi.DettaglioLinee(i).ScontoMaggiorazione(j).Tipo = FattElettrScambio.TipoScontoMaggiorazioneType.SC
                            ElseIf NTSCStr(rowPartecipanti("Tipo")).ToUpper = "MG" Then
                                fatturaSingola.DatiBeniServizi.DettaglioLinee(i).ScontoMaggiorazione(j).Tipo = FattElettrScambio.TipoScontoMaggiorazioneType.MG
                            End If

                            If Not rowPartecipanti.IsNull("Percentuale") Then
                                ' Line discount percentages and amounts use 2 decimals, while the
                                ' prices around them use 8. A Percentuale of 10.456, for example,
                                ' becomes 10.46.
                                fatturaSingola.DatiBeniServizi.DettaglioLinee(i).ScontoMaggiorazione(j).Percentuale = NTSCDec(FormatNumber((NTSCDec(rowPartecipanti("Percentuale"))), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                                fatturaSingola.DatiBeniServizi.DettaglioLinee(i).ScontoMaggiorazione(j).PercentualeSpecified = True
                            End If

                            If Not rowPartecipanti.IsNull("Importo") Then
                                fatturaSingola.DatiBeniServizi.DettaglioLinee(i).ScontoMaggiorazione(j).Importo = NTSCDec(FormatNumber((NTSCDec(rowPartecipanti("Importo"))), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                                fatturaSingola.DatiBeniServizi.DettaglioLinee(i).ScontoMaggiorazione(j).ImportoSpecified = True
                            End If

                        Next
                    End If

                    ' PrezzoTotale is copied as stored, with 8 decimals. It is not computed here
                    ' from Quantita, PrezzoUnitario and the discounts.
                    If Not rowDatiLinee.IsNull("PrezzoTotale") Then
                        fatturaSingola.DatiBeniServizi.DettaglioLinee(i).PrezzoTotale = NTSCDec(FormatNumber((NTSCDec(rowDatiLinee("PrezzoTotale"))), 8, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                    End If

                    ' A null VAT rate on a line is written as 0.00 instead of being left out. The
                    ' Natura check that follows relies on that zero.
                    If Not rowDatiLinee.IsNull("AliquotaIva") Then
                        fatturaSingola.DatiBeniServizi.DettaglioLinee(i).AliquotaIVA = NTSCDec(FormatNumber((NTSCDec(rowDatiLinee("AliquotaIva"))), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                    Else
                        fatturaSingola.DatiBeniServizi.DettaglioLinee(i).AliquotaIVA = NTSCDec(FormatNumber((NTSCDec(0)), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                    End If

                    ' Line Ritenuta requires the text SI after ToUpper. On fund rows any non-null
                    ' value counts, but here a value such as S does not mark the line.
                    If NTSCStr(rowDatiLinee("Ritenuta")).ToUpper = "SI" Then
                        fatturaSingola.DatiBeniServizi.DettaglioLinee(i).Ritenuta = FattElettrScambio.RitenutaType.SI
                        fatturaSingola.DatiBeniServizi.DettaglioLinee(i).RitenutaSpecified = True
                    End If

                    ' A line with a zero VAT rate must carry a Natura code. This includes a line
                    ' whose rate was null and defaulted to 0 just above. If Natura is empty, the
                    ' whole build stops with a mapping error and returns False, so one unmapped
                    ' line blocks the entire invoice. The check reads the column directly, so
                    ' Natura must exist in the line table even when every rate is non-zero.
                    If fatturaSingola.DatiBeniServizi.DettaglioLinee(i).AliquotaIVA = 0 AndAlso NTSCStr(rowDatiLinee("Natura")) = "" Then
                        strErrore = "Non è stata trovata la mappatura con la Natura. Inserirla nell'apposita gestione e ripetere l'elaborazione"
                        Return False
                    End If

                    ' Natura is written whenever it is present, including on lines with a non-zero
                    ' rate. Nothing here checks that the rate and Natura agree.
                    If Not IsStringaNulla(rowDatiLinee, "Natura") Then
                        fatturaSingola.DatiBeniServizi.DettaglioLinee(i).Natura = NTSCStr(rowDatiLinee("Natura"))
                    End If

                    If Not IsStringaNulla(rowDatiLinee, "RiferimentoAmministrazione") Then
                        fatturaSingola.DatiBeniServizi.DettaglioLinee(i).RiferimentoAmministrazione = NTSCStr(rowDatiLinee("RiferimentoAmministrazione"))
                    End If

                    ' This is the third load for the line, after article codes and discounts. A
                    ' failure here, as with the other two, returns False and abandons the body
                    ' built so far.
                    If Not oCldCofe.GetAltriDati(idBusiness, NTSCInt(rowDatiLinee("Id_DettaglioLinee")), tbDatiAltri, strErrore) Then Return False

                    If tbDatiAltri.Rows.Count > 0 Then

                        ' Other management data keep the order of tbDatiAltri, one
                        ' AltriDatiGestionali per row, and each of their fields is optional.
                        fatturaSingola.DatiBeniServizi.DettaglioLinee(i).AltriDatiGestionali = New FattElettrScambio.AltriDatiGestionaliType(tbDatiAltri.Rows.Count - 1) {}

                        For j = 0 To tbDatiAltri.Rows.Count - 1

                            rowPartecipanti = tbDatiAltri.Rows(j)

                            fatturaSingola.DatiBeniServizi.DettaglioLinee(i).AltriDatiGestionali(j) = New FattElettrScambio.AltriDatiGestionaliType()

                            If Not IsStringaNulla(rowPartecipanti, "TipoDato") Then
                                fatturaSingola.DatiBeniServizi.DettaglioLinee(i).AltriDatiGestionali(j).TipoDato = NTSCStr(rowPartecipanti("TipoDato"))
                            End If

                            If Not IsStringaNulla(rowPartecipanti, "RiferimentoTesto") Then
                                fatturaSingola.DatiBeniServizi.DettaglioLinee(i).AltriDatiGestionali(j).RiferimentoTesto = NTSCStr(rowPartecipanti("RiferimentoTesto"))
                            End If

                            If Not rowPartecipanti.IsNull("RiferimentoNumero") Then
                                fatturaSingola.DatiBeniServizi.DettaglioLinee(i).AltriDatiGestionali(j).RiferimentoNumero = NTSCDec(FormatNumber((NTSCDec(rowPartecipanti("RiferimentoNumero"))), 8, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                                fatturaSingola.DatiBeniServizi.DettaglioLinee(i).AltriDatiGestionali(j).RiferimentoNumeroSpecified = True
                            End If

                            If Not rowPartecipanti.IsNull("RiferimentoData") Then
                                fatturaSingola.DatiBeniServizi.DettaglioLinee(i).AltriDatiGestionali(j).RiferimentoData = NTSCDate(rowPartecipanti("RiferimentoData"))
                                fatturaSingola.DatiBeniServizi.DettaglioLinee(i).AltriDatiGestionali(j).RiferimentoDataSpecified = True
                            End If

                        Next

                    End If
                Next

            End If

            ' The summary is built only when summary rows exist. A document with lines but no
            ' summary rows gets DettaglioLinee without DatiRiepilogo, and nothing here rejects
            ' that.
            If tbDatiRiepDoc.Rows.Count > 0 Then

                fatturaSingola.DatiBeniServizi.DatiRiepilogo = New FattElettrScambio.DatiRiepilogoType(tbDatiRiepDoc.Rows.Count - 1) {}

                For i = 0 To tbDatiRiepDoc.Rows.Count - 1

                    rowDatiRiepilogo = tbDatiRiepDoc.Rows(i)

                    ' One DatiRiepilogo per summary row. Two rows with the same rate stay separate
                    ' entries and are not merged.
                    fatturaSingola.DatiBeniServizi.DatiRiepilogo(i) = New FattElettrScambio.DatiRiepilogoType()

                    ' A null rate in a summary row is written as 0.00. Unlike a detail line, a
                    ' summary row with rate 0 and no Natura is not rejected here.
                    If Not rowDatiRiepilogo.IsNull("AliquotaIva") Then
                        fatturaSingola.DatiBeniServizi.DatiRiepilogo(i).AliquotaIVA = NTSCDec(FormatNumber((NTSCDec(rowDatiRiepilogo("AliquotaIva"))), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                    Else
                        fatturaSingola.DatiBeniServizi.DatiRiepilogo(i).AliquotaIVA = NTSCDec(FormatNumber((NTSCDec(0)), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                    End If
                    If Not IsStringaNulla(rowDatiRiepilogo, "Natura") Then
                        fatturaSingola.DatiBeniServizi.DatiRiepilogo(i).Natura = NTSCStr(rowDatiRiepilogo("Natura"))
                    End If
                    If Not rowDatiRiepilogo.IsNull("SpeseAccessorie") Then
                        fatturaSingola.DatiBeniServizi.DatiRiepilogo(i).SpeseAccessorie = NTSCDec(FormatNumber((NTSCDec(rowDatiRiepilogo("SpeseAccessorie"))), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                        fatturaSingola.DatiBeniServizi.DatiRiepilogo(i).SpeseAccessorieSpecified = True
                    End If
                    If Not rowDatiRiepilogo.IsNull("Arrotondamento") Then
                        ' In the VAT summary, rounding keeps 8 decimals, whereas the
                        ' document-level Arrotondamento is cut to 2.
                        fatturaSingola.DatiBeniServizi.DatiRiepilogo(i).Arrotondamento = NTSCDec(FormatNumber((NTSCDec(rowDatiRiepilogo("Arrotondamento"))), 8, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                        fatturaSingola.DatiBeniServizi.DatiRiepilogo(i).ArrotondamentoSpecified = True
                    End If
                    ' ImponibileImporto and Imposta are rounded to 2 decimals. They are not
                    ' checked against the line totals or against each other.
                    If Not rowDatiRiepilogo.IsNull("ImponibileImporto") Then
                        fatturaSingola.DatiBeniServizi.DatiRiepilogo(i).ImponibileImporto = NTSCDec(FormatNumber((NTSCDec(rowDatiRiepilogo("ImponibileImporto"))), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                    End If
                    If Not rowDatiRiepilogo.IsNull("Imposta") Then
                        fatturaSingola.DatiBeniServizi.DatiRiepilogo(i).Imposta = NTSCDec(FormatNumber((NTSCDec(rowDatiRiepilogo("Imposta"))), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                    End If
                    ' Only I, D and S, case ignored, set VAT chargeability. Any other value leaves
                    ' it unspecified, and the column is read directly, so it must exist in the
                    ' summary table.
                    If NTSCStr(rowDatiRiepilogo("EsigibilitaIVA")).ToUpper = "I" Then
                        fatturaSingola.DatiBeniServizi.DatiRiepilogo(i).EsigibilitaIVA = FattElettrScambio.EsigibilitaIVAType.I
                        fatturaSingola.DatiBeniServizi.DatiRiepilogo(i).EsigibilitaIVASpecified = True
                    ElseIf NTSCStr(rowDatiRiepilogo("EsigibilitaIVA")).ToUpper = "D" Then
                        fatturaSingola.DatiBeniServizi.DatiRiepilogo(i).EsigibilitaIVA = FattElettrScambio.EsigibilitaIVAType.D
                        fatturaSingola.DatiBeniServizi.DatiRiepilogo(i).EsigibilitaIVASpecified = True
                    ElseIf NTSCStr(rowDatiRiepilogo("EsigibilitaIVA")).ToUpper = "S" Then
                        fatturaSingola.DatiBeniServizi.DatiRiepilogo(i).EsigibilitaIVA = FattElettrScambio.EsigibilitaIVAType.S
                        fatturaSingola.DatiBeniServizi.DatiRiepilogo(i).EsigibilitaIVASpecified = True
                    End If

                    ' The regulatory reference is copied as free text, and only when present.
                    If Not IsStringaNulla(rowDatiRiepilogo, "RiferimentoNormativo") Then
                        fatturaSingola.DatiBeniServizi.DatiRiepilogo(i).RiferimentoNormativo = NTSCStr(rowDatiRiepilogo("RiferimentoNormativo"))
                    End If
                Next
            End If

            ' Vehicle data is written only when both the registration date and the distance
            ' travelled are present.
            If Not rowTestataDoc.IsNull("DataImmVeicolo") And Not rowTestataDoc.IsNull("TotalePercorso") Then
                ' Both vehicle values come from the header row. TotalePercorso is written as text,
                ' exactly as NTSCStr renders it.
                fatturaSingola.DatiVeicoli = New FattElettrScambio.DatiVeicoliType()
                fatturaSingola.DatiVeicoli.Data = NTSCDate(rowTestataDoc("DataImmVeicolo"))
                fatturaSingola.DatiVeicoli.TotalePercorso = NTSCStr(rowTestataDoc("TotalePercorso"))
            End If

            ' Without payment rows, DatiPagamento stays Nothing and the invoice has no payment
            ' section at all. The ModalitaPagamento check below is then never reached.
            If tbDatiPagamento.Rows.Count > 0 Then

                fatturaSingola.DatiPagamento = New FattElettrScambio.DatiPagamentoType(tbDatiPagamento.Rows.Count - 1) {}

                For i = 0 To tbDatiPagamento.Rows.Count - 1

                    ' Payment blocks follow tbDatiPagamento order, and the installments inside
                    ' each block follow tbDatiDettPagamento order.
                    fatturaSingola.DatiPagamento(i) = New FattElettrScambio.DatiPagamentoType()
                    rowDatiPagamento = tbDatiPagamento.Rows(i)

                    If Not IsStringaNulla(rowDatiPagamento, "CondizioniPagamento") Then
                        ' CondizioniPagamento is copied only when present. The installments below
                        ' are loaded whether or not it is set.
                        fatturaSingola.DatiPagamento(i).CondizioniPagamento = NTSCStr(rowDatiPagamento("CondizioniPagamento"))
                    End If

                    ' The payment details are loaded per payment row by Id_DatiPagamento,
                    ' replacing the previous contents of tbDatiDettPagamento.
                    If Not oCldCofe.GetDettaglioPagamento(idBusiness, NTSCInt(rowDatiPagamento("Id_DatiPagamento")), tbDatiDettPagamento, strErrore) Then Return False

                    If tbDatiDettPagamento.Rows.Count > 0 Then
                        fatturaSingola.DatiPagamento(i).DettaglioPagamento = New FattElettrScambio.DettaglioPagamentoType(tbDatiDettPagamento.Rows.Count - 1) {}

                        For j = 0 To tbDatiDettPagamento.Rows.Count - 1

                            fatturaSingola.DatiPagamento(i).DettaglioPagamento(j) = New FattElettrScambio.DettaglioPagamentoType()

                            ' The ModalitaPagamento check runs before any field is set. When it
                            ' fails, the current installment object stays empty in its slot.
                            rowPartecipanti = tbDatiDettPagamento.Rows(j)

                            ' Every payment detail row needs a mapped ModalitaPagamento. An empty
                            ' value aborts the whole build with a mapping error and returns False.
                            ' Details already filled for earlier installments are left in
                            ' oFattura.
                            If NTSCStr(rowPartecipanti("ModalitaPagamento")) = "" Then
                                strErrore = "Non è stata trovata la mappatura di un codice pagamento. Inserirla nell'apposita gestione e ripetere l'elaborazione"
                                Return False
                            End If

                            If Not IsStringaNulla(rowPartecipanti, "Beneficiario") Then
                                fatturaSingola.DatiPagamento(i).DettaglioPagamento(j).Beneficiario = NTSCStr(rowPartecipanti("Beneficiario"))
                            End If

                            If Not IsStringaNulla(rowPartecipanti, "ModalitaPagamento") Then
                                fatturaSingola.DatiPagamento(i).DettaglioPagamento(j).ModalitaPagamento = NTSCStr(rowPartecipanti("ModalitaPagamento"))
                            End If

                            ' Each installment date is set together with its Specified flag.
                            ' GiorniTerminiPagamento, ImportoPagamento and the bank fields have no
                            ' such flag here, so only their values are assigned.
                            If Not rowPartecipanti.IsNull("DataRiferimentoTerminiPagamento") Then
                                fatturaSingola.DatiPagamento(i).DettaglioPagamento(j).DataRiferimentoTerminiPagamento = NTSCDate(rowPartecipanti("DataRiferimentoTerminiPagamento"))
                                fatturaSingola.DatiPagamento(i).DettaglioPagamento(j).DataRiferimentoTerminiPagamentoSpecified = True
                            End If

                            ' Payment term days are written as text, exactly as stored.
                            If Not rowPartecipanti.IsNull("GiorniTerminiPagamento") Then
                                fatturaSingola.DatiPagamento(i).DettaglioPagamento(j).GiorniTerminiPagamento = NTSCStr(rowPartecipanti("GiorniTerminiPagamento"))
                            End If

                            If Not rowPartecipanti.IsNull("DataScadenzaPagamento") Then
                                fatturaSingola.DatiPagamento(i).DettaglioPagamento(j).DataScadenzaPagamento = NTSCDate(rowPartecipanti("DataScadenzaPagamento"))
                                fatturaSingola.DatiPagamento(i).DettaglioPagamento(j).DataScadenzaPagamentoSpecified = True
                            End If

                            ' Rounded to 2 decimals like the other amounts, so an installment of
                            ' 100.456 is written as 100.46.
                            If Not rowPartecipanti.IsNull("ImportoPagamento") Then
                                fatturaSingola.DatiPagamento(i).DettaglioPagamento(j).ImportoPagamento = NTSCDec(FormatNumber((NTSCDec(rowPartecipanti("ImportoPagamento"))), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                            End If

                            If Not IsStringaNulla(rowPartecipanti, "CodUfficioPostale") Then
                                fatturaSingola.DatiPagamento(i).DettaglioPagamento(j).CodUfficioPostale = NTSCStr(rowPartecipanti("CodUfficioPostale"))
                            End If

                            If Not IsStringaNulla(rowPartecipanti, "CognomeQuietanzante") Then
                                fatturaSingola.DatiPagamento(i).DettaglioPagamento(j).CognomeQuietanzante = NTSCStr(rowPartecipanti("CognomeQuietanzante"))
                            End If

                            If Not IsStringaNulla(rowPartecipanti, "NomeQuietanzante") Then
                                fatturaSingola.DatiPagamento(i).DettaglioPagamento(j).NomeQuietanzante = NTSCStr(rowPartecipanti("NomeQuietanzante"))
                            End If

                            If Not IsStringaNulla(rowPartecipanti, "CFQuietanzante") Then
                                fatturaSingola.DatiPagamento(i).DettaglioPagamento(j).CFQuietanzante = NTSCStr(rowPartecipanti("CFQuietanzante"))
                            End If

                            If Not IsStringaNulla(rowPartecipanti, "TitoloQuietanzante") Then
                                fatturaSingola.DatiPagamento(i).DettaglioPagamento(j).TitoloQuietanzante = NTSCStr(rowPartecipanti("TitoloQuietanzante"))
                            End If

                            If Not IsStringaNulla(rowPartecipanti, "IstitutoFinanziario") Then
                                fatturaSingola.DatiPagamento(i).DettaglioPagamento(j).IstitutoFinanziario = NTSCStr(rowPartecipanti("IstitutoFinanziario"))
                            End If

                            ' IBAN, ABI, CAB and BIC are copied independently. Nothing here
                            ' requires them to be present together or to match each other.
                            If Not IsStringaNulla(rowPartecipanti, "IBAN") Then
                                fatturaSingola.DatiPagamento(i).DettaglioPagamento(j).IBAN = NTSCStr(rowPartecipanti("IBAN"))
                            End If

                            If Not IsStringaNulla(rowPartecipanti, "ABI") Then
                                fatturaSingola.DatiPagamento(i).DettaglioPagamento(j).ABI = NTSCStr(rowPartecipanti("ABI"))
                            End If

                            If Not IsStringaNulla(rowPartecipanti, "CAB") Then
                                fatturaSingola.DatiPagamento(i).DettaglioPagamento(j).CAB = NTSCStr(rowPartecipanti("CAB"))
                            End If

                            If Not IsStringaNulla(rowPartecipanti, "BIC") Then
                                fatturaSingola.DatiPagamento(i).DettaglioPagamento(j).BIC = NTSCStr(rowPartecipanti("BIC"))
                            End If

                            ' The early-payment discount and the late-payment penalty are rounded
                            ' to 2 decimals, each with its own Specified flag. Their dates follow
                            ' the same pattern.
                            If Not rowPartecipanti.IsNull("ScontoPagamentoAnticipato") Then
                                fatturaSingola.DatiPagamento(i).DettaglioPagamento(j).ScontoPagamentoAnticipato = NTSCDec(FormatNumber((NTSCDec(rowPartecipanti("ScontoPagamentoAnticipato"))), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                                fatturaSingola.DatiPagamento(i).DettaglioPagamento(j).ScontoPagamentoAnticipatoSpecified = True
                            End If

                            If Not rowPartecipanti.IsNull("DataLimitePagamentoAnticipato") Then
                                fatturaSingola.DatiPagamento(i).DettaglioPagamento(j).DataLimitePagamentoAnticipato = NTSCDate(rowPartecipanti("DataLimitePagamentoAnticipato"))
                                fatturaSingola.DatiPagamento(i).DettaglioPagamento(j).DataLimitePagamentoAnticipatoSpecified = True
                            End If

                            If Not rowPartecipanti.IsNull("PenalitaPagamentiRitardati") Then
                                fatturaSingola.DatiPagamento(i).DettaglioPagamento(j).PenalitaPagamentiRitardati = NTSCDec(FormatNumber((NTSCDec(rowPartecipanti("PenalitaPagamentiRitardati"))), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                                fatturaSingola.DatiPagamento(i).DettaglioPagamento(j).PenalitaPagamentiRitardatiSpecified = True
                            End If

                            If Not rowPartecipanti.IsNull("DataDecorrenzaPenale") Then
                                fatturaSingola.DatiPagamento(i).DettaglioPagamento(j).DataDecorrenzaPenale = NTSCDate(rowPartecipanti("DataDecorrenzaPenale"))
                                fatturaSingola.DatiPagamento(i).DettaglioPagamento(j).DataDecorrenzaPenaleSpecified = True
                            End If

                            If Not IsStringaNulla(rowPartecipanti, "CodicePagamento") Then
                                fatturaSingola.DatiPagamento(i).DettaglioPagamento(j).CodicePagamento = NTSCStr(rowPartecipanti("CodicePagamento"))
                            End If

                        Next
                    End If

                Next
            End If

            ' The single body is placed in the body array at this point. Allegati is assigned to
            ' fatturaSingola after this line.
            oFattura.FatturaElettronicaBody(0) = fatturaSingola

            ' Attachments are added only when rows exist. Otherwise Allegati stays Nothing.
            If tbDatiAttach.Rows.Count > 0 Then
                GC.Collect()
                fatturaSingola.Allegati = New FattElettrScambio.AllegatiType(tbDatiAttach.Rows.Count - 1) {}

                ' Attachments keep the order of tbDatiAttach, one AllegatiType per row.
                For i = 0 To tbDatiAttach.Rows.Count - 1

                    fatturaSingola.Allegati(i) = New FattElettrScambio.AllegatiType()

                    rowDatiGenerali = tbDatiAttach.Rows(i)

                    ' Every attachment field is optional in this code, the content included. An
                    ' AllegatiType may therefore be written with some or all of its fields unset.
                    If Not IsStringaNulla(rowDatiGenerali, "NomeAttachment") Then
                        fatturaSingola.Allegati(i).NomeAttachment = NTSCStr(rowDatiGenerali("NomeAttachment"))
                    End If

                    If Not IsStringaNulla(rowDatiGenerali, "AlgoritmoCompressione") Then
                        fatturaSingola.Allegati(i).AlgoritmoCompressione = NTSCStr(rowDatiGenerali("AlgoritmoCompressione"))
                    End If

                    If Not IsStringaNulla(rowDatiGenerali, "FormatoAttachment") Then
                        fatturaSingola.Allegati(i).FormatoAttachment = NTSCStr(rowDatiGenerali("FormatoAttachment"))
                    End If

                    If Not IsStringaNulla(rowDatiGenerali, "DescrizioneAttachment") Then
                        fatturaSingola.Allegati(i).DescrizioneAttachment = NTSCStr(rowDatiGenerali("DescrizioneAttachment"))
                    End If

                    If Not rowDatiGenerali.IsNull("Attachment") Then
                        ' The attachment column must hold a byte array. Any other type makes CType
                        ' throw, which ends the build through the Catch below.
                        fatturaSingola.Allegati(i).Attachment = CType(rowDatiGenerali("Attachment"), Byte())
                    End If

                Next

            End If

            ' Reached only when every section has completed. False comes either from an explicit
            ' Return False or from the Catch below. The explicit returns follow a loader failure,
            ' a missing Natura or a missing ModalitaPagamento.
            Return True

        Catch ex As Exception
            ' Any exception raised while building ends here with its full text, stack trace
            ' included, in strErrore. Control then falls off the end of the Function, so Visual
            ' Basic returns the Boolean default, False. oFattura may already hold a partly built
            ' invoice at that point, so callers must check the return value before using it.
            strErrore = ex.ToString
        End Try

    End Function

#End Region


End Class
