' Copies one parsed electronic invoice (FatturaElettronicaType) into the staging tables
' HHNTSPJ_FE_DatiGenerali and HHNTSPJ_FE_Header, and looks up a customer account in anagra by VAT
' number or tax code. Both insert methods read optional XML sections into local strings, then
' concatenate every value into a single INSERT that runs through the inherited Execute on the
' caller's connection. The shared key idDatiGenerali is written into both tables so that the
' general-data row and the header row can be joined. Neither insert method throws from inside its
' Try: failures come back as False with the exception text in the ByRef msg, so callers must check
' the result.
Imports System.Data.Common
Imports FattElettr_1_2
Imports SytaVan.StandardConversions
Imports SytaVan.CLE__APP

Partial Public Class CLDHHBUSF
    Inherits CLD__BASE

    ''' <summary>
    ''' Builds one HHNTSPJ_FE_DatiGenerali row for the body at bodyIndex. It mixes document-level
    ''' data from that body with data that comes from the shared header: the customer
    ''' (CessionarioCommittente), CodiceDestinatario, FormatoTrasmissione, PECDestinatario and the
    ''' supplier's RiferimentoAmministrazione. docAcquistoVendita is stored unchanged in the last
    ''' column and also decides whether Causale is filled. It returns True only after Execute
    ''' completes; any exception inside the Try becomes False with ex.Message in msg.
    ''' </summary>
    Public Overridable Function Insert_DatiGenerali(ByVal objFattElettr As FatturaElettronicaType,
                                                    ByVal conn As DbConnection,
                                                    ByVal idDatiGenerali As Integer,
                                                    ByVal bodyIndex As Integer,
                                                    ByVal docAcquistoVendita As String,
                                                    ByRef msg As String) As Boolean
        Dim sSQLDat As String = ""

        Dim objFattBody As FatturaElettronicaBodyType = Nothing
        Dim objCessionarioCommittente As CessionarioCommittenteType = Nothing

        ' The defaults keep the concatenated INSERT valid when an XML section is absent. Empty
        ' strings still pass through CStrSQL. "0" and "NULL" are placed into the statement
        ' unquoted, as the value of numeric and date columns, so they must stay SQL literals and
        ' not become text values.
        Dim causale As String = ""
        Dim tipoRitenuta As String = ""
        Dim importoRitenuta As String = "0"
        Dim aliquotaRitenuta As String = "0"
        Dim causalePagamento As String = ""

        Dim bollo As String = ""
        Dim numBollo As String = "0"
        ' Stays the bare word NULL unless DatiVeicoli carries a real date, so the DataImmVeicolo
        ' column receives a SQL NULL and not a string.
        Dim dataImmVeicolo As String = "NULL"
        Dim totPercorso As String = ""

        Dim clienteDenominazione As String = ""
        Dim clienteNome As String = ""
        Dim clienteCognome As String = ""

        Dim transmittenteIdFiscIVAPaese As String = ""
        Dim transmittenteIdFiscIVACodice As String = ""

        Try

            ' The customer block belongs to the header and is shared by every body. Each body row
            ' written from the same file therefore repeats the same customer columns, and only the
            ' document-level columns differ between them.
            objCessionarioCommittente = objFattElettr.FatturaElettronicaHeader.CessionarioCommittente

            If objFattElettr.FatturaElettronicaBody.Length < bodyIndex AndAlso objFattElettr.FatturaElettronicaBody(bodyIndex) Is Nothing Then Return False
            ' bodyIndex indexes the array directly, so it is zero-based. Every document-level
            ' column below (type, currency, date, number, totals, withholding, stamp, vehicle,
            ' main invoice) is read from this one body.
            objFattBody = objFattElettr.FatturaElettronicaBody(bodyIndex)

            ' The Causale text is gathered only for "V". Any other value, for example "A", leaves
            ' causale empty, and the column receives an empty string.
            If docAcquistoVendita = "V" Then

                If objFattBody.DatiGenerali.DatiGeneraliDocumento.Causale IsNot Nothing Then
                    ' Each causal line is appended followed by a space, so the stored text keeps a
                    ' trailing blank. For example, "Servizi" and "Gennaio" become "Servizi Gennaio
                    ' ".
                    For Each causaleString As String In objFattBody.DatiGenerali.DatiGeneraliDocumento.Causale
                        causale = causale & causaleString & " "
                    Next
                End If

                ' The check uses the joined length, trailing space included. A 1200-character text
                ' keeps its first 997 characters and gains "...", giving exactly 1000 characters.
                ' Text of up to 1000 characters is stored untouched.
                If causale.Length > 1000 Then

                    '08/04/2022 visto che nell'XML posso scodare i documenti anche a 5000 caratteri lo tronco a 1000 che e' la dimensione del campo causale 
                    causale = causale.Substring(0, 997) & "..."

                End If

            End If

            'ritenuta
            If objFattBody.DatiGenerali.DatiGeneraliDocumento.DatiRitenuta IsNot Nothing Then
                ' TipoRitenuta is an enum, so ToString stores its member name. The amount and the
                ' rate go through CDblSQL and replace the "0" defaults, so the INSERT later places
                ' them unquoted.
                tipoRitenuta = (objFattBody.DatiGenerali.DatiGeneraliDocumento.DatiRitenuta.TipoRitenuta.ToString)
                importoRitenuta = CDblSQL(objFattBody.DatiGenerali.DatiGeneraliDocumento.DatiRitenuta.ImportoRitenuta)
                aliquotaRitenuta = CDblSQL(objFattBody.DatiGenerali.DatiGeneraliDocumento.DatiRitenuta.AliquotaRitenuta)
                causalePagamento = NTSCStr(objFattBody.DatiGenerali.DatiGeneraliDocumento.DatiRitenuta.CausalePagamento)
            End If

            'bollo
            If objFattBody.DatiGenerali.DatiGeneraliDocumento.DatiBollo IsNot Nothing Then
                ' BolloVirtuale is kept as text for the NumeroBollo column. ImportoBollo replaces
                ' the "0" default and is placed unquoted into the ImportoBollo column.
                bollo = NTSCStr(objFattBody.DatiGenerali.DatiGeneraliDocumento.DatiBollo.BolloVirtuale)
                numBollo = CDblSQL(objFattBody.DatiGenerali.DatiGeneraliDocumento.DatiBollo.ImportoBollo)
            End If

            'fattura principale
            Dim numeroFatturaPrinc As String = ""
            Dim dataFatturaPrinc As String = "NULL"
            If objFattBody.DatiGenerali.FatturaPrincipale IsNot Nothing Then
                numeroFatturaPrinc = NTSCStr(objFattBody.DatiGenerali.FatturaPrincipale.NumeroFatturaPrincipale)
                ' DateTime.MinValue is taken to mean that no date was supplied. In that case
                ' dataFatturaPrinc keeps the unquoted NULL, and only a real date is converted by
                ' CDataSQL.
                If objFattBody.DatiGenerali.FatturaPrincipale.DataFatturaPrincipale <> DateTime.MinValue Then
                    dataFatturaPrinc = CDataSQL(objFattBody.DatiGenerali.FatturaPrincipale.DataFatturaPrincipale)
                End If
            End If

            ' data immatricolazione veicolo
            If objFattBody.DatiVeicoli IsNot Nothing Then
                ' The same MinValue rule applies to the registration date. TotalePercorso is read
                ' whenever DatiVeicoli exists, whether or not a date was present.
                If objFattBody.DatiVeicoli.Data <> DateTime.MinValue Then
                    dataImmVeicolo = CDataSQL(objFattBody.DatiVeicoli.Data)
                End If
                totPercorso = NTSCStr(objFattBody.DatiVeicoli.TotalePercorso)
            End If

            'recupero info ClientePrivato
            If objCessionarioCommittente.DatiAnagrafici.Anagrafica IsNot Nothing Then
                ' Anagrafica holds two parallel arrays: ItemsElementName(j) names the element
                ' whose value sits in Items(j). A company normally supplies Denominazione, and a
                ' person supplies Nome and Cognome. Names that are absent stay empty. If the same
                ' element name appears twice, the later index overwrites the earlier one.
                For j As Integer = 0 To objFattElettr.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.Anagrafica.ItemsElementName.Length - 1
                    If objFattElettr.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.Anagrafica.ItemsElementName(j) = ItemsChoiceType3.Denominazione Then
                        clienteDenominazione = NTSCStr(objFattElettr.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.Anagrafica.Items(j))

                    ElseIf objFattElettr.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.Anagrafica.ItemsElementName(j) = ItemsChoiceType3.Nome Then
                        clienteNome = NTSCStr(objFattElettr.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.Anagrafica.Items(j))


                    ElseIf objFattElettr.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.Anagrafica.ItemsElementName(j) = ItemsChoiceType3.Cognome Then
                        clienteCognome = NTSCStr(objFattElettr.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.Anagrafica.Items(j))

                    End If
                Next

            End If

            Dim riferimentoAmministrazione As String = ""
            ' This value is read from CedentePrestatore, the supplier, although the row it goes
            ' into otherwise describes the customer.
            If objFattElettr.FatturaElettronicaHeader.CedentePrestatore.RiferimentoAmministrazione IsNot Nothing Then
                riferimentoAmministrazione = NTSCStr(objFattElettr.FatturaElettronicaHeader.CedentePrestatore.RiferimentoAmministrazione)
            End If

            'recupero info formato trasmissione
            Dim formatoTrasmissione As String = ""
            ' The transmission format is reduced to one letter for the ClientePrivato column:
            ' FPA12 gives "N", and every other format value gives "S".
            If objFattElettr.FatturaElettronicaHeader.DatiTrasmissione.FormatoTrasmissione = FormatoTrasmissioneType.FPA12 Then
                formatoTrasmissione = "N"
            Else
                formatoTrasmissione = "S"
            End If

            'recupero info PecDestinatario 10/08/2023
            Dim PecDestinatario As String = ""
            ' The recipient PEC from DatiTrasmissione is written to the IndirizzoPecCliPriv
            ' column.
            If objFattElettr.FatturaElettronicaHeader.DatiTrasmissione.PECDestinatario IsNot Nothing Then
                PecDestinatario = NTSCStr(objFattElettr.FatturaElettronicaHeader.DatiTrasmissione.PECDestinatario)
            End If

            'recupero info stabile organizzazione
            Dim ClienteStabOrgIndirizzo As String = ""
            Dim ClienteStabOrgNumeroCivico As String = ""
            Dim ClienteStabOrgCAP As String = ""
            Dim ClienteStabOrgComune As String = ""
            Dim ClienteStabOrgProvincia As String = ""
            Dim ClienteStabOrgNazione As String = ""
            ' The customer's StabileOrganizzazione is optional. Without it, all six StabOrg
            ' columns receive empty strings.
            If objCessionarioCommittente.StabileOrganizzazione IsNot Nothing Then
                ClienteStabOrgIndirizzo = NTSCStr(objCessionarioCommittente.StabileOrganizzazione.Indirizzo)
                ClienteStabOrgNumeroCivico = NTSCStr(objCessionarioCommittente.StabileOrganizzazione.NumeroCivico)
                ClienteStabOrgCAP = NTSCStr(objCessionarioCommittente.StabileOrganizzazione.CAP)
                ClienteStabOrgComune = NTSCStr(objCessionarioCommittente.StabileOrganizzazione.Comune)
                ClienteStabOrgProvincia = NTSCStr(objCessionarioCommittente.StabileOrganizzazione.Provincia)
                ClienteStabOrgNazione = NTSCStr(objCessionarioCommittente.StabileOrganizzazione.Nazione)
            End If

            'recupero info rappresentante fiscale
            Dim ClienteRappFiscIdPaese As String = ""
            Dim ClienteRappFiscIdCodice As String = ""
            Dim ClienteRappFiscDenominazione As String = ""
            Dim ClienteRappFiscNome As String = ""
            Dim ClienteRappFiscCognome As String = ""


            ' The customer's fiscal representative keeps its name parts directly in
            ' Items/ItemsElementName and uses the ItemsChoiceType4 enum, not the ItemsChoiceType3
            ' used by Anagrafica. The comparisons must use the matching enum.
            If objCessionarioCommittente.RappresentanteFiscale IsNot Nothing Then
                ClienteRappFiscIdPaese = NTSCStr(objCessionarioCommittente.RappresentanteFiscale.IdFiscaleIVA.IdPaese)
                ClienteRappFiscIdCodice = NTSCStr(objCessionarioCommittente.RappresentanteFiscale.IdFiscaleIVA.IdCodice)

                'recupero info rappresentante fiscale denominazione, nome, cognome
                For j As Integer = 0 To objCessionarioCommittente.RappresentanteFiscale.ItemsElementName.Length - 1
                    ' This is the same parallel-array scan as for the customer name: the last
                    ' matching element wins, and absent parts stay empty.
                    If objCessionarioCommittente.RappresentanteFiscale.ItemsElementName(j) = ItemsChoiceType4.Denominazione Then
                        ClienteRappFiscDenominazione = NTSCStr(objCessionarioCommittente.RappresentanteFiscale.Items(j))

                    ElseIf objCessionarioCommittente.RappresentanteFiscale.ItemsElementName(j) = ItemsChoiceType4.Nome Then
                        ClienteRappFiscNome = NTSCStr(objCessionarioCommittente.RappresentanteFiscale.Items(j))


                    ElseIf objCessionarioCommittente.RappresentanteFiscale.ItemsElementName(j) = ItemsChoiceType4.Cognome Then
                        ClienteRappFiscCognome = NTSCStr(objCessionarioCommittente.RappresentanteFiscale.Items(j))

                    End If
                Next

            End If

            ' Despite the transmittente prefix, these two values come from the customer's own
            ' IdFiscaleIVA. They are written to ClienteStatoPartitaIVA and
            ' ClienteNumeroPartitaIva.
            If objCessionarioCommittente.DatiAnagrafici.IdFiscaleIVA IsNot Nothing Then
                transmittenteIdFiscIVAPaese = NTSCStr(objCessionarioCommittente.DatiAnagrafici.IdFiscaleIVA.IdPaese)
                transmittenteIdFiscIVACodice = NTSCStr(objCessionarioCommittente.DatiAnagrafici.IdFiscaleIVA.IdCodice)

            End If


            ' The column list and the VALUES list match by position only. A new column needs its
            ' value inserted at exactly the same position, or every following value shifts into
            ' the wrong column. NormaDiRiferimento always receives an empty string literal.
            ' importoRitenuta, aliquotaRitenuta, numBollo, dataFatturaPrinc and dataImmVeicolo are
            ' already SQL literals, so they are concatenated without CStrSQL.
            sSQLDat = "INSERT INTO HHNTSPJ_FE_DatiGenerali ( " &
                            "ID_DatiGenerali," &
                            "TipoDocumento," &
                            "Divisa," &
                            "DataDocumento," &
                            "NumeroDocumento ," &
                            "ImportoTotaleDocumento, " &
                            "Arrotondamento, " &
                            "Causale, " &
                            "Art73, " &
                            "NormaDiRiferimento ," &
                            "TipoRitenuta, " &
                            "ImportoRitenuta, " &
                            "AliquotaRitenuta, " &
                            "CausalePagamento, " &
                            "NumeroBollo ," &
                            "ImportoBollo, " &
                            "NumeroFatturaPrincipale, " &
                            "DataFatturaPrincipale, " &
                            "DataImmVeicolo ," &
                            "TotalePercorso, " &
                            "ClienteCodiceDestinatario, " &
                            "ClienteStatoPartitaIVA, " &
                            "ClienteNumeroPartitaIva ," &
                            "ClienteCodiceFiscale, " &
                            "ClienteDenominazione, " &
                            "ClienteNome, " &
                            "ClienteCognome, " &
                            "ClienteTitolo ," &
                            "ClienteCodEORI, " &
                            "SedeIndirizzo, " &
                            "SedeNumeroCivico, " &
                            "SedeCAP, " &
                            "SedeComune, " &
                            "SedeProvincia ," &
                            "SedeNazione, " &
                            "RiferimentoAmministrazione, " &
                            "ClientePrivato, " &
                            "IndirizzoPecCliPriv ," &
                            "StabOrgIndirizzo, " &
                            "StabOrgNumeroCivico, " &
                            "StabOrgCAP, " &
                            "StabOrgComune, " &
                            "StabOrgProvincia ," &
                            "StabOrgNazione, " &
                            "RapprFiscStatoPartitaIVA, " &
                            "RapprFiscNumeroPartitaIva, " &
                            "RapprFiscDenominazione ," &
                            "RapprFiscNome, " &
                            "RapprFiscCognome, " &
                            "DocAcquistoVendita " &
                            " ) " &
                            "VALUES (" &
                            idDatiGenerali & ", " &
                            CStrSQL(NTSCStr(objFattBody.DatiGenerali.DatiGeneraliDocumento.TipoDocumento)) & ", " &
                            CStrSQL(NTSCStr(objFattBody.DatiGenerali.DatiGeneraliDocumento.Divisa)) & "," &
                            CDataSQL(objFattBody.DatiGenerali.DatiGeneraliDocumento.Data) & "," &
                             CStrSQL(objFattBody.DatiGenerali.DatiGeneraliDocumento.Numero) & ", " &
                            CDblSQL(objFattBody.DatiGenerali.DatiGeneraliDocumento.ImportoTotaleDocumento) & "," &
                            CDblSQL(objFattBody.DatiGenerali.DatiGeneraliDocumento.Arrotondamento) & ", " &
                            CStrSQL(causale) & ", " &
                            CStrSQL(NTSCStr(objFattBody.DatiGenerali.DatiGeneraliDocumento.Art73)) & ", " &
                            "''," &
                            CStrSQL(tipoRitenuta) & ", " &
                            importoRitenuta & ", " &
                            aliquotaRitenuta & ", " &
                            CStrSQL(causalePagamento) & ", " &
                            CStrSQL(bollo) & "," &
                             numBollo.ToString & ", " &
                            CStrSQL(numeroFatturaPrinc) & ", " &
                            dataFatturaPrinc & "," &
                             dataImmVeicolo & "," &
                            CStrSQL(totPercorso) & ", " &
                            CStrSQL(NTSCStr(objFattElettr.FatturaElettronicaHeader.DatiTrasmissione.CodiceDestinatario)) & ", " &
                            CStrSQL(NTSCStr(transmittenteIdFiscIVAPaese)) & ", " &
                            CStrSQL(NTSCStr(transmittenteIdFiscIVACodice)) & ", " &
                            CStrSQL(NTSCStr(objCessionarioCommittente.DatiAnagrafici.CodiceFiscale)) & ", " &
                            CStrSQL(clienteDenominazione) & ", " &
                            CStrSQL(clienteNome) & ", " &
                            CStrSQL(clienteCognome) & ", " &
                            CStrSQL(NTSCStr(objCessionarioCommittente.DatiAnagrafici.Anagrafica.Titolo)) & "," &
                            CStrSQL(NTSCStr(objCessionarioCommittente.DatiAnagrafici.Anagrafica.CodEORI)) & ", " &
                            CStrSQL(NTSCStr(objCessionarioCommittente.Sede.Indirizzo)) & ", " &
                            CStrSQL(NTSCStr(objCessionarioCommittente.Sede.NumeroCivico)) & ", " &
                            CStrSQL(NTSCStr(objCessionarioCommittente.Sede.CAP)) & ", " &
                            CStrSQL(NTSCStr(objCessionarioCommittente.Sede.Comune)) & ", " &
                            CStrSQL(NTSCStr(objCessionarioCommittente.Sede.Provincia)) & ", " &
                            CStrSQL(NTSCStr(objCessionarioCommittente.Sede.Nazione)) & ", " &
                            CStrSQL(riferimentoAmministrazione) & ", " &
                            CStrSQL(formatoTrasmissione) & ", " &
                            CStrSQL(PecDestinatario) & ", " &
                            CStrSQL(ClienteStabOrgIndirizzo) & ", " &
                            CStrSQL(ClienteStabOrgNumeroCivico) & ", " &
                            CStrSQL(ClienteStabOrgCAP) & ", " &
                            CStrSQL(ClienteStabOrgComune) & ", " &
                            CStrSQL(ClienteStabOrgProvincia) & ", " &
                            CStrSQL(ClienteStabOrgNazione) & ", " &
                            CStrSQL(ClienteRappFiscIdPaese) & ", " &
                            CStrSQL(ClienteRappFiscIdCodice) & ", " &
                            CStrSQL(ClienteRappFiscDenominazione) & ", " &
                            CStrSQL(ClienteRappFiscNome) & ", " &
                            CStrSQL(ClienteRappFiscCognome) & ", " &
                            CStrSQL(docAcquistoVendita) & ")"

            ' The statement runs through the inherited Execute against the DBAZI database, using
            ' the connection supplied by the caller. An exception raised here is caught below, and
            ' the method then returns False.
            Execute(sSQLDat, CLE__APP.DBTIPO.DBAZI, conn)

            Return True

        Catch ex As Exception
            ' Only the exception Message is kept here. GetClienteByPartitaIva, by contrast,
            ' returns the full ex.ToString.
            msg = ex.Message
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Builds one HHNTSPJ_FE_Header row from the header data: the transmission block, the supplier
    ''' (CedentePrestatore), the optional header-level fiscal representative and the optional third
    ''' intermediary. The row is keyed by the same idDatiGenerali used for the general-data row. As
    ''' in Insert_DatiGenerali, failures inside the Try come back as False with ex.Message in msg.
    ''' </summary>
    Public Overridable Function Insert_FE_Header(ByVal objFattElettr As FatturaElettronicaType, ByVal conn As DbConnection, ByVal idDatiGenerali As Integer, ByVal bodyIndex As Integer, ByRef msg As String) As Boolean

        Dim sSQLHead As String = ""

        ' These two reads sit before the Try. An exception raised while reading them reaches the
        ' caller directly, and msg and the Boolean result are not set.
        Dim objFatHead As DatiTrasmissioneType = objFattElettr.FatturaElettronicaHeader.DatiTrasmissione
        Dim objCedPrest As CedentePrestatoreType = objFattElettr.FatturaElettronicaHeader.CedentePrestatore

        ' Both stay Nothing unless the header carries the matching optional section. The related
        ' columns then receive empty strings.
        Dim objRappFiscal As RappresentanteFiscaleType = Nothing
        Dim objTzIntermSoggEmitt As TerzoIntermediarioSoggettoEmittenteType = Nothing

        Dim emailTrasmittente As String = ""
        Dim telefonoTrasmittente As String = ""

        Dim cedPrestDenominazione As String = ""
        Dim cedPrestNome As String = ""
        Dim cedPrestCognome As String = ""

        '// campi tabella stabile organizzazione (sede)
        Dim cedPrestSediIndirizzo As String = ""
        Dim cedPrestSedeNumeroCivico As String = ""
        Dim cedPrestSedeCAP As String = ""
        Dim cedPrestSedeComune As String = ""
        Dim cedPrestSedeProvincia As String = ""
        Dim cedPrestSedeNazione As String = ""

        '// campi tabella  iscrizione al REA
        Dim cedPrestREAUfficio As String = ""
        Dim cedPrestREANumeroREA As String = ""
        Dim cedPrestREACapitaleSociale As String = ""
        Dim cedPrestREASocioUnico As String = ""
        Dim cedPrestREAStatoLiquidazione As String = ""

        Dim cedPrestTelefono As String = ""
        Dim cedPrestFax As String = ""
        Dim cedPrestEmail As String = ""

        Dim cedPrestRappFiscIdPaese As String = ""
        Dim cedPrestRappFiscIdCodice As String = ""
        Dim cedPrestRappFiscCodiceFiscale As String = ""
        Dim cedPrestRappFiscDenominazione As String = ""
        Dim cedPrestRappFiscNome As String = ""
        Dim cedPrestRappFiscCognome As String = ""
        Dim cedPrestRappFiscTitolo As String = ""
        Dim cedPrestRappFiscCodEORI As String = ""

        Dim terzoIntIdPaese As String = ""
        Dim terzoIntIdCodice As String = ""
        Dim terzoIntCodiceFiscale As String = ""
        Dim terzoIntDenominazione As String = ""
        Dim terzoIntNome As String = ""
        Dim terzoIntCognome As String = ""
        Dim terzoIntTitolo As String = ""
        Dim terzoIntCodEORI As String = ""

        ' Like the date defaults in Insert_DatiGenerali, this is the unquoted SQL NULL. It is
        ' replaced only when DataIscrizioneAlbo holds a real date.
        Dim datadiscrizexcel As String = "NULL"
        '// introduzione popolamento tabella testata HHNTSPJ_FE_Header
        '// 29-03-2022 modificato da non in COPY per non generare file errore in import
        Try

            'popolo variabili, intermediario
            '------------------------------------------------
            If objFatHead.ContattiTrasmittente IsNot Nothing Then
                ' The transmitter contacts are optional. When they are absent,
                ' Trasmittente_Telefono and Trasmittente_Email receive empty strings.
                telefonoTrasmittente = NTSCStr(objFatHead.ContattiTrasmittente.Telefono)
                emailTrasmittente = NTSCStr(objFatHead.ContattiTrasmittente.Email)
            End If
            '----------------------------------------------------------

            'popolo variabili
            '------------------------------------------------

            ' loop per recuperare gli oggetti al interno dell'array
            For j As Integer = 0 To objCedPrest.DatiAnagrafici.Anagrafica.ItemsElementName.Length - 1
                ' This is the same parallel-array lookup used for the customer. The supplier's
                ' company name or personal name is picked from Items by the element name at the
                ' same index, and a repeated name keeps the last value.
                If objCedPrest.DatiAnagrafici.Anagrafica.ItemsElementName(j) = ItemsChoiceType3.Denominazione Then
                    cedPrestDenominazione = NTSCStr(objCedPrest.DatiAnagrafici.Anagrafica.Items(j))

                ElseIf objCedPrest.DatiAnagrafici.Anagrafica.ItemsElementName(j) = ItemsChoiceType3.Nome Then
                    cedPrestNome = NTSCStr(objCedPrest.DatiAnagrafici.Anagrafica.Items(j))


                ElseIf objCedPrest.DatiAnagrafici.Anagrafica.ItemsElementName(j) = ItemsChoiceType3.Cognome Then
                    cedPrestCognome = NTSCStr(objCedPrest.DatiAnagrafici.Anagrafica.Items(j))

                End If

            Next

            ' The supplier's permanent establishment fills the StabOrg columns. The Sede columns
            ' are filled later, directly from objCedPrest.Sede.
            If objCedPrest.StabileOrganizzazione IsNot Nothing Then
                cedPrestSediIndirizzo = NTSCStr(objCedPrest.StabileOrganizzazione.Indirizzo)
                cedPrestSedeNumeroCivico = NTSCStr(objCedPrest.StabileOrganizzazione.NumeroCivico)
                cedPrestSedeCAP = NTSCStr(objCedPrest.StabileOrganizzazione.CAP)
                cedPrestSedeComune = NTSCStr(objCedPrest.StabileOrganizzazione.Comune)
                cedPrestSedeProvincia = NTSCStr(objCedPrest.StabileOrganizzazione.Provincia)
                cedPrestSedeNazione = NTSCStr(objCedPrest.StabileOrganizzazione.Nazione)
            End If

            ' The REA registration fields are all optional together. Without IscrizioneREA, the
            ' five REA columns are empty.
            If objCedPrest.IscrizioneREA IsNot Nothing Then
                cedPrestREAUfficio = NTSCStr(objCedPrest.IscrizioneREA.Ufficio)
                cedPrestREANumeroREA = NTSCStr(objCedPrest.IscrizioneREA.NumeroREA)
                cedPrestREACapitaleSociale = NTSCStr(objCedPrest.IscrizioneREA.CapitaleSociale)
                cedPrestREASocioUnico = NTSCStr(objCedPrest.IscrizioneREA.SocioUnico)
                cedPrestREAStatoLiquidazione = NTSCStr(objCedPrest.IscrizioneREA.StatoLiquidazione)
            End If

            ' The variables are read in the order telephone, e-mail, fax. The INSERT writes them
            ' as Telefono, FAX, Email, and that order must stay aligned with the column list.
            If objCedPrest.Contatti IsNot Nothing Then
                cedPrestTelefono = NTSCStr(objCedPrest.Contatti.Telefono)
                cedPrestEmail = NTSCStr(objCedPrest.Contatti.Email)
                cedPrestFax = NTSCStr(objCedPrest.Contatti.Fax)
            End If

            'estrazione dati rappresentante fiscale
            '------------------------------------------------------------------

            If objFattElettr.FatturaElettronicaHeader.RappresentanteFiscale IsNot Nothing Then
                ' The header-level representative belongs to the supplier. Its name parts sit
                ' under DatiAnagrafici.Anagrafica and are matched with ItemsChoiceType3, unlike
                ' the customer's representative in Insert_DatiGenerali, which uses
                ' ItemsChoiceType4 on the representative itself.
                objRappFiscal = objFattElettr.FatturaElettronicaHeader.RappresentanteFiscale

                cedPrestRappFiscIdPaese = NTSCStr(objRappFiscal.DatiAnagrafici.IdFiscaleIVA.IdPaese)
                cedPrestRappFiscIdCodice = NTSCStr(objRappFiscal.DatiAnagrafici.IdFiscaleIVA.IdCodice)

                cedPrestRappFiscCodiceFiscale = NTSCStr(objRappFiscal.DatiAnagrafici.CodiceFiscale)

                cedPrestRappFiscTitolo = NTSCStr(objRappFiscal.DatiAnagrafici.Anagrafica.Titolo)
                cedPrestRappFiscCodEORI = NTSCStr(objRappFiscal.DatiAnagrafici.Anagrafica.CodEORI)

                For j As Integer = 0 To objRappFiscal.DatiAnagrafici.Anagrafica.ItemsElementName.Length - 1
                    If objRappFiscal.DatiAnagrafici.Anagrafica.ItemsElementName(j) = ItemsChoiceType3.Denominazione Then
                        cedPrestRappFiscDenominazione = NTSCStr(objRappFiscal.DatiAnagrafici.Anagrafica.Items(j))

                    ElseIf objRappFiscal.DatiAnagrafici.Anagrafica.ItemsElementName(j) = ItemsChoiceType3.Nome Then
                        cedPrestRappFiscNome = NTSCStr(objRappFiscal.DatiAnagrafici.Anagrafica.Items(j))


                    ElseIf objRappFiscal.DatiAnagrafici.Anagrafica.ItemsElementName(j) = ItemsChoiceType3.Cognome Then
                        cedPrestRappFiscCognome = NTSCStr(objRappFiscal.DatiAnagrafici.Anagrafica.Items(j))

                    End If

                Next
            End If

            'estrazione dati terzo intermediario soggetto emittente
            '-----------------------------------------------------------------------
            If objFattElettr.FatturaElettronicaHeader.TerzoIntermediarioOSoggettoEmittente IsNot Nothing Then
                ' The third intermediary or issuing party is optional. When it is absent, all
                ' eight TerzoInt columns receive empty strings.
                objTzIntermSoggEmitt = objFattElettr.FatturaElettronicaHeader.TerzoIntermediarioOSoggettoEmittente

                If NTSCStr(objTzIntermSoggEmitt.DatiAnagrafici.IdFiscaleIVA) <> "" Then
                    terzoIntIdPaese = NTSCStr(objTzIntermSoggEmitt.DatiAnagrafici.IdFiscaleIVA.IdPaese)
                    terzoIntIdCodice = NTSCStr(objTzIntermSoggEmitt.DatiAnagrafici.IdFiscaleIVA.IdCodice)
                End If

                ' The tax code, the title and the EORI code are read whatever the outcome of the
                ' VAT-identifier test above.
                terzoIntCodiceFiscale = NTSCStr(objTzIntermSoggEmitt.DatiAnagrafici.CodiceFiscale)
                terzoIntTitolo = NTSCStr(objTzIntermSoggEmitt.DatiAnagrafici.Anagrafica.Titolo)
                terzoIntCodEORI = NTSCStr(objTzIntermSoggEmitt.DatiAnagrafici.Anagrafica.CodEORI)

                For j As Integer = 0 To objTzIntermSoggEmitt.DatiAnagrafici.Anagrafica.ItemsElementName.Length - 1
                    If objTzIntermSoggEmitt.DatiAnagrafici.Anagrafica.ItemsElementName(j) = ItemsChoiceType3.Denominazione Then
                        terzoIntDenominazione = NTSCStr(objTzIntermSoggEmitt.DatiAnagrafici.Anagrafica.Items(j))

                    ElseIf objTzIntermSoggEmitt.DatiAnagrafici.Anagrafica.ItemsElementName(j) = ItemsChoiceType3.Nome Then
                        terzoIntNome = NTSCStr(objTzIntermSoggEmitt.DatiAnagrafici.Anagrafica.Items(j))

                    ElseIf objTzIntermSoggEmitt.DatiAnagrafici.Anagrafica.ItemsElementName(j) = ItemsChoiceType3.Cognome Then
                        terzoIntCognome = NTSCStr(objTzIntermSoggEmitt.DatiAnagrafici.Anagrafica.Items(j))

                    End If
                Next

            End If
            '-----------------------------------------------------------------------

            If objCedPrest.DatiAnagrafici.DataIscrizioneAlbo <> DateTime.MinValue Then
                ' A DataIscrizioneAlbo equal to DateTime.MinValue is treated as "no date", so the
                ' column keeps the unquoted NULL.
                datadiscrizexcel = CDataSQL(objCedPrest.DatiAnagrafici.DataIscrizioneAlbo)
            End If

            ' As in Insert_DatiGenerali, the values match the columns by position only. The column
            ' name CedPresCodEORI must be kept exactly as written because the text is sent to the
            ' database as is. Trasmittente_IdPaese and Trasmittente_IdCodice come from
            ' IdTrasmittente. RiferimentoAmministrazione is read here without the Nothing test
            ' used in Insert_DatiGenerali.
            sSQLHead = "INSERT INTO HHNTSPJ_FE_Header(" &
                            "ID_DatiGenerali, " &
                            "Trasmittente_IdPaese, " &
                            "Trasmittente_IdCodice, " &
                            "ProgressivoInvio ," &
                            "FormatoTrasmissione, " &
                            "CodiceDestinatario, " &
                            "Trasmittente_Telefono, " &
                            "Trasmittente_Email, " &
                            "PecDestinatario ," &
                            "CedPrestIdPaese, " &
                            "CedPrestIdCodice, " &
                            "CedPrestCodiceFiscale, " &
                            "CedPrestDenominazione, " &
                            "CedPrestNome ," &
                            "CedPrestCognome, " &
                            "CedPrestTitolo, " &
                            "CedPresCodEORI," &
                            "AlboProfessionale, " &
                            "ProvinciaAlbo, " &
                            "NumeroIscrizioneAlbo ," &
                            "DataIscrizioneAlbo, " &
                            "RegimeFiscale, " &
                            "SedeIndirizzo, " &
                            "SedeNumeroCivico, " &
                            "SedeCAP, " &
                            "SedeComune, " &
                            "SedeProvincia ," &
                            "SedeNazione, " &
                            "StabOrgIndirizzo, " &
                            "StabOrgNumeroCivico, " &
                            "StabOrgCAP, " &
                            "StabOrgComune, " &
                            "StabOrgProvincia, " &
                            "StabOrgNazione ," &
                            "Ufficio, " &
                            "NumeroREA, " &
                            "CapitaleSociale, " &
                            "SocioUnico, " &
                            "StatoLiquidazione, " &
                            "Telefono, " &
                            "FAX, " &
                            "Email, " &
                            "RiferimentoAmministrazione ," &
                            "RapFiscIdPaese, " &
                            "RapFiscIdCodice, " &
                            "RapFiscCodiceFiscale, " &
                            "RapFiscDenominazione, " &
                            "RapFiscNome, " &
                            "RapFiscCognome ," &
                            "RapFiscTitolo, " &
                            "RapFiscCodEORI, " &
                            "TerzoIntIdPaese, " &
                            "TerzoIntIdCodice, " &
                            "TerzoIntCodiceFiscale, " &
                            "TerzoIntDenominazione ," &
                            "TerzoIntNome, " &
                            "TerzoIntCognome, " &
                            "TerzoIntTitolo," &
                            "TerzoIntCodEORI " &
                         ") VALUES (" &
                            idDatiGenerali & "," &
                            CStrSQL(NTSCStr(objFatHead.IdTrasmittente.IdPaese)) & "," &
                            CStrSQL(NTSCStr(objFatHead.IdTrasmittente.IdCodice)) & "," &
                            CStrSQL(NTSCStr(objFatHead.ProgressivoInvio)) & "," &
                            CStrSQL(NTSCStr(objFatHead.FormatoTrasmissione)) & "," &
                            CStrSQL(NTSCStr(objFatHead.CodiceDestinatario)) & "," &
                            CStrSQL(telefonoTrasmittente) & "," &
                            CStrSQL(emailTrasmittente) & "," &
                            CStrSQL(NTSCStr(objFatHead.PECDestinatario)) & "," &
                            CStrSQL(NTSCStr(objCedPrest.DatiAnagrafici.IdFiscaleIVA.IdPaese)) & "," &
                            CStrSQL(NTSCStr(objCedPrest.DatiAnagrafici.IdFiscaleIVA.IdCodice)) & "," &
                            CStrSQL(NTSCStr(objCedPrest.DatiAnagrafici.CodiceFiscale)) & "," &
                            CStrSQL(cedPrestDenominazione) & "," &
                            CStrSQL(cedPrestNome) & "," &
                            CStrSQL(cedPrestCognome) & "," &
                            CStrSQL(NTSCStr(objCedPrest.DatiAnagrafici.Anagrafica.Titolo)) & "," &
                            CStrSQL(NTSCStr(objCedPrest.DatiAnagrafici.Anagrafica.CodEORI)) & "," &
                            CStrSQL(NTSCStr(objCedPrest.DatiAnagrafici.AlboProfessionale)) & "," &
                            CStrSQL(NTSCStr(objCedPrest.DatiAnagrafici.ProvinciaAlbo)) & "," &
                            CStrSQL(NTSCStr(objCedPrest.DatiAnagrafici.NumeroIscrizioneAlbo)) & "," &
                            datadiscrizexcel & "," &
                            CStrSQL(NTSCStr(objCedPrest.DatiAnagrafici.RegimeFiscale)) & "," &
                            CStrSQL(NTSCStr(objCedPrest.Sede.Indirizzo)) & "," &
                            CStrSQL(NTSCStr(objCedPrest.Sede.NumeroCivico)) & "," &
                            CStrSQL(NTSCStr(objCedPrest.Sede.CAP)) & "," &
                            CStrSQL(NTSCStr(objCedPrest.Sede.Comune)) & "," &
                            CStrSQL(NTSCStr(objCedPrest.Sede.Provincia)) & "," &
                            CStrSQL(NTSCStr(objCedPrest.Sede.Nazione)) & "," &
                             CStrSQL(cedPrestSediIndirizzo) & "," &
                            CStrSQL(cedPrestSedeNumeroCivico) & "," &
                             CStrSQL(cedPrestSedeCAP) & "," &
                             CStrSQL(cedPrestSedeComune) & "," &
                             CStrSQL(cedPrestSedeProvincia) & "," &
                             CStrSQL(cedPrestSedeNazione) & "," &
                            CStrSQL(cedPrestREAUfficio) & "," &
                             CStrSQL(cedPrestREANumeroREA) & "," &
                             CStrSQL(cedPrestREACapitaleSociale) & "," &
                             CStrSQL(cedPrestREASocioUnico) & "," &
                             CStrSQL(cedPrestREAStatoLiquidazione) & "," &
                             CStrSQL(cedPrestTelefono) & "," &
                             CStrSQL(cedPrestFax) & "," &
                             CStrSQL(cedPrestEmail) & "," &
                             CStrSQL(NTSCStr(objCedPrest.RiferimentoAmministrazione)) & "," &
                             CStrSQL(cedPrestRappFiscIdPaese) & "," &
                             CStrSQL(cedPrestRappFiscIdCodice) & "," &
                             CStrSQL(cedPrestRappFiscCodiceFiscale) & "," &
                             CStrSQL(cedPrestRappFiscDenominazione) & "," &
                             CStrSQL(cedPrestRappFiscNome) & "," &
                             CStrSQL(cedPrestRappFiscCognome) & "," &
                             CStrSQL(cedPrestRappFiscTitolo) & "," &
                             CStrSQL(cedPrestRappFiscCodEORI) & "," &
                             CStrSQL(terzoIntIdPaese) & "," &
                             CStrSQL(terzoIntIdCodice) & "," &
                             CStrSQL(terzoIntCodiceFiscale) & "," &
                             CStrSQL(terzoIntDenominazione) & "," &
                             CStrSQL(terzoIntNome) & "," &
                             CStrSQL(terzoIntCognome) & "," &
                         CStrSQL(terzoIntTitolo) & "," &
                         CStrSQL(terzoIntCodEORI) & ")"

            ' The INSERT runs on the caller's connection against DBAZI. A failure here is caught
            ' below and reported through msg.
            Execute(sSQLHead, CLE__APP.DBTIPO.DBAZI, conn)
            Return True
        Catch ex As Exception
            ' Only the exception Message goes back to the caller, and the method returns False.
            msg = ex.Message
            Return False
        End Try

    End Function


    ''' <summary>
    ''' Looks for an active customer (an_tipo 'C', an_status 'A') of company strDitta in anagra and
    ''' returns its an_conto through conto. The result is True whenever both queries ran, even when
    ''' nothing matched, so callers must test conto for 0. The queries pass Nothing as the
    ''' connection instead of using one supplied by the caller.
    ''' </summary>
    Public Overridable Function GetClienteByPartitaIva(ByVal strDitta As String, ByVal partitaIva As String, ByVal codiceFiscale As String, ByVal isClienteEstero As Boolean, ByVal strStatoIso As String, ByRef conto As Integer, ByRef strErrore As String) As Boolean
        Dim sSQL As String = ""
        Dim dt1 As New DataTable
        Dim dt2 As New DataTable

        Try

            ' conto is reset first, so a value left in the caller's variable is never returned
            ' when no single match is found.
            conto = 0

            If Not isClienteEstero Then

                ' For a domestic customer, dt1 matches the VAT number against an_pariva and dt2
                ' matches the tax code against an_codfis. Both the stored values and the inputs
                ' are trimmed before the comparison.
                sSQL = "SELECT an_conto, an_descr1 FROM anagra WHERE codditt = " & CStrSQL(strDitta) & " AND an_tipo = 'C' and an_status = 'A' AND rtrim(ltrim(an_pariva)) = " & CStrSQL(partitaIva.Trim)
                dt1 = OpenRecordset(sSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

                sSQL = "SELECT  an_conto, an_descr1 FROM anagra WHERE codditt = " & CStrSQL(strDitta) & " AND an_tipo = 'C' and an_status = 'A' AND rtrim(ltrim(an_codfis)) = " & CStrSQL(codiceFiscale.Trim)
                dt2 = OpenRecordset(sSQL, CLE__APP.DBTIPO.DBAZI, Nothing)


            Else

                ' For a foreign customer, both queries compare against an_codfis, and
                ' codiceFiscale is not used. dt1 uses the bare number, and dt2 uses the ISO
                ' country code prefixed to it. For example, strStatoIso "FR" and partitaIva "
                ' 12345678901 " give "FR12345678901".
                sSQL = "SELECT an_conto, an_descr1 FROM anagra WHERE codditt = " & CStrSQL(strDitta) _
                & " AND an_tipo = 'C' and an_status = 'A' AND rtrim(ltrim(an_codfis)) = " & CStrSQL(partitaIva.Trim)
                dt1 = OpenRecordset(sSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

                sSQL = "SELECT an_conto, an_descr1 FROM anagra WHERE codditt = " & CStrSQL(strDitta) _
                       & " AND an_tipo = 'C' and an_status = 'A' AND rtrim(ltrim(an_codfis)) = " & CStrSQL(strStatoIso.Trim & partitaIva.Trim)
                dt2 = OpenRecordset(sSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            End If

            ' dt1 takes priority, but only with exactly one row. If dt1 returns two rows and dt2
            ' returns one, dt2's account is used. If neither query returns exactly one row,
            ' because of no match or of duplicates, conto stays 0.
            If dt1.Rows.Count = 1 Then
                conto = NTSCInt(dt1.Rows(0).Item("an_conto"))
            Else
                If dt2.Rows.Count = 1 Then
                    conto = NTSCInt(dt2.Rows(0).Item("an_conto"))
                End If
            End If

            Return True

        Catch ex As Exception
            ' ToString includes the exception type and the stack trace, not just the message text.
            strErrore = ex.ToString
            Return False
        End Try

    End Function

    ''' <summary>
    ''' This convenience overload forwards every argument to the longer ImportManualeDocumento
    ''' overload, passing 0D, 0 and an empty string for its three extra parameters. The Boolean
    ''' result and msg are exactly those returned by that overload.
    ''' </summary>
    Public Overridable Function ImportManualeDocumento(ByVal idDatiGenerali As Integer,
                                                   ByVal idBusinessFile As Integer,
                                                   ByVal codditt As String,
                                                   ByVal tipork As String,
                                                   ByVal dataDoc As DateTime,
                                                   ByVal codFiscale As String,
                                                   ByVal partitaIva As String,
                                                   ByVal ragSociale As String,
                                                   ByVal numero As String,
                                                   ByVal serie As String,
                                                   ByVal numDoc As Integer,
                                                   ByRef msg As String) As Boolean


        Return ImportManualeDocumento(idDatiGenerali, idBusinessFile, codditt, tipork, dataDoc, codFiscale, partitaIva, ragSociale, numero, serie, numDoc, 0D, 0, "", msg)

    End Function


End Class
