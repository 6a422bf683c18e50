' Keeps a warehouse document and its lines in step with the Business archive once the management
' program has saved it; the document is the entity cast to CLEVEBOLL, whose dsShared holds the
' TESTA and CORPO tables. DocMag_Salvataggio drives the flow: it builds key collections for the
' header and the lines, maps provisional line numbers of new documents to the real number, and
' purges archived lines that are no longer in the document. It then updates the header and lines
' and runs automatic archiving, barcode association, optional manual archiving and fascicolation.
' The line steps rely on DocMagRighe_GetRigheConDocAssociati, which splits archived lines into
' present and removed by comparing them with the lines returned by ocldHhBusF.DocMag_GetRighe. The
' save, restore and line-update methods return early unless both the integration module and
' non-interactive archiving are enabled.
Imports System.Data
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports SytaVan.CLN__STD
Imports SytaVan.CLN_SQLSTRIN
Imports SytaVan.CLA__DBAS
Imports Utility

Partial Public Class CLEHHBUSF
    Inherits CLE__BASN


#Region " Documenti di magazzino "


    ''' <summary>
    ''' For a new document, builds the all-lines key collection under the provisional id and deletes
    ''' the DOC_MAG_RIGHE archive entries stored under it. Otherwise it only removes archived lines
    ''' that are no longer in the document.
    ''' </summary>
    Public Overridable Sub DocMag_Ripristino(ByVal bNew As Boolean)

        ' Starts as Nothing and is replaced by DocMagRighe_CreaArrayValoriChiavi, which receives
        ' it ByRef.
        Dim ClsSalvataggio As ClsBusSalvataggio = Nothing
        Dim cle As CLEVEBOLL

        Try

            ' Or evaluates both flags; if either module is off the sub exits without doing
            ' anything.
            If Not IsModuloIntegrazioneAbilitato Or _
               Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then Exit Sub

            cle = Entity

            If bNew Then     'Nuovo.

                ' With bAllRighe True and bNew True, the key builder uses IdArchRighePerDocNuovi
                ' as the document number, so the delete targets lines archived under that
                ' provisional number.
                If Not DocMagRighe_CreaArrayValoriChiavi(False, True, bNew, Nothing, ClsSalvataggio) Then Exit Sub

                If Not CancellaDati("DOC_MAG_RIGHE", ClsSalvataggio) Then Exit Sub

            Else

                Call DocMagRighe_CancellazioneRigheRimosse()

            End If

        Catch ex As Exception
            ' Being a Sub, failures are only reported through GestException; callers cannot detect
            ' them.
            Call GestException(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Procede con l'archiviazione dei dati del documento nel Business, una volta che il gestionale ha terminato il suo salvataggio.
    ''' </summary>
    ''' <returns>TRUE se non ci sono errori</returns>
    Public Overridable Function DocMag_Salvataggio(ByVal bArchiviazioneMassiva As Boolean, _
                                                   ByVal strBarcodeGenerico As String, _
                                                   ByVal bBarcordeMantieniFile As Boolean, _
                                                   ByVal nomeFattElettrPass As String, _
                                                   ByVal idSdiFattElettrPass As String, _
                                                   ByRef strErrore As String) As Boolean
        ' The result stays False on every early Return and after an exception caught below; only
        ' reaching the end of the Try yields True.
        DocMag_Salvataggio = False

        Dim ClsSalvataggioDoc As ClsBusSalvataggio = Nothing
        Dim ClsSalvataggioFasc As ClsBusSalvataggio = Nothing
        Dim cleVeBoll As CLEVEBOLL = Nothing
        ' Both dictionaries are keyed by mm_numdoc: dctValoriNew holds the real document number
        ' and dctDatiSdk the provisional id, and they are passed together to
        ' AggiornamentoMassivoValoriBusSalvataggioDoc.
        Dim dctDatiSdk As New Generic.Dictionary(Of String, Object)
        Dim dctValoriNew As New Generic.Dictionary(Of String, Object)
        Dim bArchiviazioneRigheAbilitata As Boolean = True
        ' Serves as the caller service name for ChekArchiviazioneRighe and
        ' VisualizzaMsgArchManualeDopoNuovo.
        Dim tabCondition As String = "bsveboll"
        Dim tipoMod As String, serMod As String, annoMod As Short, numMod As Integer
        Dim servizioChiamante As String

        Try

            ' Unlike the other checks in this method, this one also fills strErrore, so callers
            ' get a message.
            If Not IsModuloIntegrazioneAbilitato OrElse _
                Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then
                strErrore = "Modulo integrazone con Business non attivo"
                Return False
            End If

            ' Controls stay disabled for the whole save; the Finally block re-enables them, so
            ' every exit path, early Returns included, restores the setting.
            objSdk.SetDisabilitaControlliDocFascicoli(True)

            cleVeBoll = Entity

            ' A missing dataset or an empty TESTA returns False with strErrore left untouched.
            If cleVeBoll.dsShared Is Nothing OrElse _
                cleVeBoll.dsShared.Tables.Count = 0 OrElse _
                cleVeBoll.dsShared.Tables("TESTA").Rows.Count = 0 Then Return False

            ' ClsSalvataggioDoc holds the header keys and is reused by AggiornaDati, automatic
            ' archiving, barcode association and InserimentoDaSdk.
            If Not DocMag_CreaArrayValoriChiavi(False, cleVeBoll.dsShared.Tables("TESTA"), cleVeBoll.dsShared.Tables("CORPO"), ClsSalvataggioDoc) Then Return False

            ' Document identity from the first TESTA row, used for the invoice link, the line
            ' check, barcodes and fascicolation.
            tipoMod = CStr(cleVeBoll.dsShared.Tables("TESTA").Rows(0)("et_tipork"))
            annoMod = CInt(cleVeBoll.dsShared.Tables("TESTA").Rows(0)("et_anno"))
            serMod = CStr(cleVeBoll.dsShared.Tables("TESTA").Rows(0)("et_serie"))
            numMod = CStr(cleVeBoll.dsShared.Tables("TESTA").Rows(0)("et_numdoc"))

            ' Lines of a new document were keyed with IdArchRighePerDocNuovi before the real
            ' number existed. This pairs that id with the number from
            ' DocMag_Ordini_Testa_GetCampoNumero. For example, provisional 5012 becomes 37.
            If cleVeBoll.bNew Then
                dctValoriNew.Add("mm_numdoc", DocMag_Ordini_Testa_GetCampoNumero(cleVeBoll.dsShared.Tables("TESTA").Rows(0)))
                dctDatiSdk.Add("mm_numdoc", IdArchRighePerDocNuovi)
                If Not AggiornamentoMassivoValoriBusSalvataggioDoc(dctValoriNew, dctDatiSdk) Then Return False
            End If

            ' Only types L and J with a non-empty invoice name update the passive electronic
            ' invoice link; on failure the callee fills strErrore through ByRef.
            If tipoMod = "L" Or tipoMod = "J" Then
                If Not String.IsNullOrEmpty(nomeFattElettrPass) Then
                    'Aggiorno legame con fattura
                    If Not ocldHhBusF.DocMag_LegameConFatturaElettrPassiva(True, tipoMod, annoMod, serMod, numMod, nomeFattElettrPass, idSdiFattElettrPass, strErrore) Then
                        Return False
                    End If
                End If
            End If

            servizioChiamante = tabCondition

            ' This result decides whether the three line-level steps below run.
            bArchiviazioneRigheAbilitata = ChekArchiviazioneRighe(servizioChiamante, tipoMod)

            If bArchiviazioneRigheAbilitata Then
                ' Removed lines are purged before the update, so they are not touched by
                ' DocMagRighe_AggiornamentoDati afterwards.
                Call DocMagRighe_CancellazioneRigheRimosse()
            End If

            ' A new document only gets line keys in ClsSalvataggioFasc and no header AggiornaDati.
            ' For an existing document, ClsSalvataggioFasc stays Nothing when it reaches
            ' fascicolation.
            If cleVeBoll.bNew Then      'Documento nuovo.

                If Not DocMagRighe_CreaArrayValoriChiavi(False, True, cleVeBoll.bNew, Nothing, ClsSalvataggioFasc) Then Return False

            Else        'Aggiornamento.

                'Effettuo il salvataggio dei dati.
                If Not AggiornaDati("DOC_MAG", ClsSalvataggioDoc) Then
                    Return False
                End If

            End If

            If bArchiviazioneRigheAbilitata Then
                Call DocMagRighe_AggiornamentoDati()
            End If


            ' A failed automatic archive aborts only in bulk mode; an interactive save continues
            ' with barcodes and fascicolation.
            If Not DocMag_ArchiviazioneAutomatica(ClsSalvataggioDoc, bArchiviazioneMassiva, strErrore) Then
                If bArchiviazioneMassiva Then
                    Return False
                End If
            End If

            'Eventualmente associo il file generico al doc. di origine
            If strBarcodeGenerico.Trim <> "" Then
                Call ArchiviazioneTramiteBarcodeGenerici(True, bBarcordeMantieniFile, strBarcodeGenerico, "DOC_MAG", tipoMod, serMod, "*", ClsSalvataggioDoc)
            End If

            ' The prompt appears only for new documents when VisualizzaMsgArchManualeDopoNuovo
            ' allows it; only a YES answer runs InserimentoDaSdk, and its failure fails the save.
            If cleVeBoll.bNew AndAlso _
                    VisualizzaMsgArchManualeDopoNuovo(tabCondition, tipoMod) Then
                If GestMessaggi("MSG_YESNO", False, "Si desidera archiviare files da associare al documento appena creato?").RetValue = "YES" Then
                    If Not InserimentoDaSdk("DOC_MAG", tipoMod, serMod, "*", ClsSalvataggioDoc) Then Return False
                End If
            End If

            'Fascicolazione.
            Call DocMag_FascicolazioneAutomatica(tipoMod, serMod, False, ClsSalvataggioFasc, False)

            If bArchiviazioneRigheAbilitata Then
                Call DocMagRighe_AggiornamentoDatiFascicolo()
            End If

            DocMag_Salvataggio = True

        Catch ex As Exception
            Call GestException(ex)
        Finally
            ' The null check lets the Finally run even when the failure happened before objSdk was
            ' usable.
            If objSdk IsNot Nothing Then objSdk.SetDisabilitaControlliDocFascicoli(False)
        End Try

    End Function

    ''' <summary>
    ''' Returns True only when Test_BusinessFile succeeds and the document state allows the
    ''' operation; after an exception it falls through and returns False.
    ''' </summary>
    Public Overridable Function DocMag_TestEventiBusinessFilePossibili(ByVal bPermettiAncheInNuovoDoc As Boolean, ByVal bArchRiga As Boolean) As Boolean

        Dim oCle As CLEVEBOLL

        Try

            If Not Test_BusinessFile() Then

                Return False

            End If

            oCle = Entity

            ' And and AndAlso share precedence, so the block happens only when all three hold: new
            ' documents are not allowed, the document is new, and it is not a line operation. For
            ' example, bArchRiga True on a new document passes.
            If Not (bPermettiAncheInNuovoDoc) AndAlso oCle.bNew And Not bArchRiga Then

                GestMessaggi("", False, "Prima di effettuare l'operazione occorre salvare il documento corrente")

                Return False

            End If

            Return True

        Catch ex As Exception

            Call GestException(ex)

        End Try

    End Function

#Region " Righe "

    ''' <summary>
    ''' Compares archived lines with the current document lines. It returns the archived lines still
    ''' present (with current line data) and those no longer present (with archive data). Document
    ''' lines with no archive records appear in neither table.
    ''' </summary>
    Public Overridable Function DocMagRighe_GetRigheConDocAssociati(ByRef dtRighePresenti As DataTable, ByRef dtRigheEliminate As DataTable) As Boolean

        Dim ClsSalvataggioBusiness As ClsBusSalvataggio = Nothing
        Dim cleVeBoll As CLEVEBOLL = Nothing
        Dim dtTmp As New DataTable
        Dim arrChiavi() As String = Nothing
        Dim dtDistincRighe As New DataTable
        Dim arrRowsRighePres() As DataRow = Nothing
        Dim dtRighePresBus As DataTable = Nothing

        Try

            ' Both outputs remain Nothing on every early return, so callers must check for Nothing
            ' before use.
            dtRighePresenti = Nothing
            dtRigheEliminate = Nothing

            cleVeBoll = Entity

            If Not IsModuloIntegrazioneAbilitato Or _
               Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then Return False

            'Creazione array valori chiavi.
            If Not DocMagRighe_CreaArrayValoriChiavi(True, True, False, Nothing, ClsSalvataggioBusiness) Then Return False

            'Effettuo la ricerca dei dati sul Business File.
            If Not RicercaBusSalvataggioDoc(True, "DOC_MAG_RIGHE", ClsSalvataggioBusiness, dtTmp) Then Return False

            'Se NON ci sono dati nel Business, termino senza errore.
            If dtTmp Is Nothing OrElse dtTmp.Rows.Count = 0 Then Return True

            dtRighePresBus = ocldHhBusF.DocMag_GetRighe(NTSCStr(cleVeBoll.dsShared.Tables("TESTA").Rows(0)("codditt")), NTSCStr(cleVeBoll.dsShared.Tables("TESTA").Rows(0)("et_tipork")), CLN__STD.NTSCInt(cleVeBoll.dsShared.Tables("TESTA").Rows(0)("et_anno")), NTSCStr(cleVeBoll.dsShared.Tables("TESTA").Rows(0)("et_serie")), DocMag_Ordini_Testa_GetCampoNumero(cleVeBoll.dsShared.Tables("TESTA").Rows(0)))

            ' When the document lines cannot be read, both output tables stay Nothing. With no
            ' lines left in the document, every archived line is treated as removed.
            If dtRighePresBus Is Nothing Then Return True

            ' ReDim(4) gives five slots. These five fields identify a line, so the distinct yields
            ' one row per archived line even when several archive records refer to it.
            ReDim arrChiavi(4)
            arrChiavi(0) = "mm_tipork"
            arrChiavi(1) = "mm_anno"
            arrChiavi(2) = "mm_serie"
            arrChiavi(3) = "mm_numdoc"
            arrChiavi(4) = "mm_riga"

            'Applico il distinct sui dati da cancellare presenti nel business.
            dtDistincRighe = GetDistinctDataTable(dtTmp, arrChiavi)

            dtRighePresenti = New DataTable
            dtRigheEliminate = New DataTable
            ' Clone copies only the schema, replacing the empty tables created just above. Removed
            ' rows keep the archive schema, whose codditt and mm_* columns
            ' DocMagRighe_CancellazioneRigheRimosse reads.
            dtRighePresenti = dtRighePresBus.Clone
            dtRigheEliminate = dtDistincRighe.Clone

            For Each rowCanc As DataRow In dtDistincRighe.Rows
                arrRowsRighePres = dtRighePresBus.Select("mm_riga=" & NTSCInt(rowCanc("mm_riga")))
                If arrRowsRighePres Is Nothing OrElse arrRowsRighePres.Length = 0 Then
                    'la riga non è presente
                    dtRigheEliminate.ImportRow(rowCanc)
                Else
                    'la riga è presente
                    dtRighePresenti.ImportRow(arrRowsRighePres(0))
                End If
            Next

            Return True

        Catch ex As Exception

            Call GestException(ex)

        End Try

    End Function

    ''' <summary>
    ''' Deletes from the archive each line that DocMagRighe_GetRigheConDocAssociati reports as
    ''' removed, one delete request per line.
    ''' </summary>
    Public Overridable Function DocMagRighe_CancellazioneRigheRimosse() As Boolean

        Dim ClsSalvataggio As ClsBusSalvataggio = Nothing
        Dim ClsInfoDaSalvare As ClsInfoSalvataggio = Nothing
        Dim dtRigheEliminate As DataTable = Nothing
        Dim dtRighePresenti As DataTable = Nothing

        Try

            If Not IsModuloIntegrazioneAbilitato Or _
               Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then Return False

            If Not DocMagRighe_GetRigheConDocAssociati(dtRighePresenti, dtRigheEliminate) Then Return False

            If Not dtRigheEliminate Is Nothing Then

                For Each rowCanc As DataRow In dtRigheEliminate.Rows

                    ' A new container for each row keeps the keys of previous rows out of the
                    ' current delete.
                    ClsSalvataggio = New ClsBusSalvataggio
                    ClsSalvataggio.ListaInfoSalvataggio = New List(Of ClsInfoSalvataggio)

                    ClsInfoDaSalvare = New ClsInfoSalvataggio
                    ClsInfoDaSalvare.bPrincipale = True
                    ClsInfoDaSalvare.TabellaGestionale = "movmag"
                    ClsInfoDaSalvare.ListCampiValore = New Dictionary(Of String, String)
                    ' The key includes the company database name plus the full line identity taken
                    ' from the archived row.
                    ClsInfoDaSalvare.ListCampiValore.Add("AziendaBusiness", oApp.Db.Nome)
                    ClsInfoDaSalvare.ListCampiValore.Add("codditt", NTSCStr(rowCanc("codditt")))
                    ClsInfoDaSalvare.ListCampiValore.Add("mm_tipork", NTSCStr(rowCanc("mm_tipork")))
                    ClsInfoDaSalvare.ListCampiValore.Add("mm_anno", NTSCStr(rowCanc("mm_anno")))
                    ClsInfoDaSalvare.ListCampiValore.Add("mm_serie", NTSCStr(rowCanc("mm_serie")))
                    ClsInfoDaSalvare.ListCampiValore.Add("mm_numdoc", NTSCStr(rowCanc("mm_numdoc")))
                    ClsInfoDaSalvare.ListCampiValore.Add("mm_riga", NTSCStr(rowCanc("mm_riga")))

                    ClsSalvataggio.ListaInfoSalvataggio.Add(ClsInfoDaSalvare)

                    ' The CancellaDati result is ignored, so one failed delete neither stops the
                    ' loop nor changes the True result.
                    Call CancellaDati("DOC_MAG_RIGHE", ClsSalvataggio)

                Next

            End If

            Return True

        Catch ex As Exception

            Call GestException(ex)

        End Try

    End Function

    ''' <summary>
    ''' Runs line fascicolation for every current document line, whether or not it was archived
    ''' before.
    ''' </summary>
    Public Overridable Function DocMagRighe_AggiornamentoDatiFascicolo() As Boolean

        Dim ClsSalvataggio As ClsBusSalvataggio = Nothing
        Dim dtRighePresBus As DataTable = Nothing
        Dim dtRiga As DataTable = Nothing
        Dim cleVeBoll As CLEVEBOLL = Nothing

        Try

            cleVeBoll = Entity

            If Not IsModuloIntegrazioneAbilitato Or _
               Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then Return False

            dtRighePresBus = ocldHhBusF.DocMag_GetRighe(NTSCStr(cleVeBoll.dsShared.Tables("TESTA").Rows(0)("codditt")), NTSCStr(cleVeBoll.dsShared.Tables("TESTA").Rows(0)("et_tipork")), CLN__STD.NTSCInt(cleVeBoll.dsShared.Tables("TESTA").Rows(0)("et_anno")), NTSCStr(cleVeBoll.dsShared.Tables("TESTA").Rows(0)("et_serie")), DocMag_Ordini_Testa_GetCampoNumero(cleVeBoll.dsShared.Tables("TESTA").Rows(0)))

            ' A document with no lines counts as success.
            If dtRighePresBus Is Nothing OrElse dtRighePresBus.Rows.Count = 0 Then Return True

            If Not dtRighePresBus Is Nothing Then

                dtRiga = New DataTable
                dtRiga = dtRighePresBus.Clone

                For Each row As DataRow In dtRighePresBus.Rows
                    ' Each line gets a fresh ClsBusSalvataggio for
                    ' DocMagRighe_FascicolazioneAutomatica, whose result is ignored.
                    ClsSalvataggio = New ClsBusSalvataggio
                    dtRiga.Clear()
                    dtRiga.ImportRow(row)
                    Call DocMagRighe_FascicolazioneAutomatica(row, False, ClsSalvataggio, False)
                Next

            End If

            Return True

        Catch ex As Exception

            Call GestException(ex)

        End Try

    End Function

    ''' <summary>
    ''' Updates archive data and mapping for each archived line still present in the document.
    ''' </summary>
    Public Overridable Function DocMagRighe_AggiornamentoDati() As Boolean

        Dim ClsSalvataggio As ClsBusSalvataggio = Nothing
        Dim dtRighePresenti As DataTable = Nothing
        Dim dtRigheEliminate As DataTable = Nothing
        Dim dtRiga As DataTable = Nothing
        Dim cleVeBoll As CLEVEBOLL = Nothing

        Try

            cleVeBoll = Entity

            If Not IsModuloIntegrazioneAbilitato Or _
               Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then Return False

            If Not DocMagRighe_GetRigheConDocAssociati(dtRighePresenti, dtRigheEliminate) Then Return False

            If Not dtRighePresenti Is Nothing Then

                dtRiga = New DataTable
                ' The one-row table has the schema of dtRighePresenti, because
                ' DocMagRighe_CreaArrayValoriChiavi reads only Rows(0) of the table it receives.
                dtRiga = dtRighePresenti.Clone

                For Each row As DataRow In dtRighePresenti.Rows
                    ClsSalvataggio = New ClsBusSalvataggio
                    dtRiga.Clear()
                    dtRiga.ImportRow(row)
                    Call DocMagRighe_CreaArrayValoriChiavi(False, False, False, dtRiga, ClsSalvataggio)
                    Call AggiornaDati("DOC_MAG_RIGHE", ClsSalvataggio)

                    ' Keys are rebuilt before the mapping update, so AggiornamentoMappatura starts
                    ' from a fresh collection instead of the one already passed to AggiornaDati.
                    Call DocMagRighe_CreaArrayValoriChiavi(False, False, False, dtRiga, ClsSalvataggio)
                    Call AggiornamentoMappatura("DOC_MAG_RIGHE", NTSCStr(cleVeBoll.dsShared.Tables("TESTA").Rows(0)("et_tipork")), NTSCStr(cleVeBoll.dsShared.Tables("TESTA").Rows(0)("et_serie")), "*", ClsSalvataggio)
                Next

            End If

            Return True

        Catch ex As Exception

            Call GestException(ex)

        End Try

    End Function

#End Region

    ''' <summary>
    ''' Builds the header key collection from the given TESTA and CORPO tables, together with
    ''' archive header data and the lead list, and passes all of it to
    ''' CLEHHCRAR.DocMag_CreazioneChiaviSalvataggio.
    ''' </summary>
    Public Overridable Function DocMag_CreaArrayValoriChiavi(ByVal bPerVisualizzazione As Boolean, _
                                                             ByVal dtTestaOrig As DataTable, _
                                                             ByVal dtCorpoOrig As DataTable, _
                                                             ByRef informazioniSalvataggio As Utility.ClsBusSalvataggio) As Boolean

        Dim dtArticoli As DataTable = Nothing
        Dim dtCommesse As DataTable = Nothing
        Dim dtCentriCosto As DataTable = Nothing
        Dim arrRagSoc() As String = Nothing
        Dim bMbrOrdEvaso As Boolean = False
        Dim bAggMagazzino As Boolean = False
        Dim bImpLotti As Boolean = False
        Dim dtRegeDoc As Date = New Date(1900, 1, 1)
        Dim nNumReg As Integer = 0
        Dim strCodane As String = ""
        Dim nAnnoDoc As Integer = 0
        Dim strSerieDoc As String = ""
        Dim nNumDoc As Integer = 0
        Dim codDitta As String = ""
        Dim dtTesta As DataTable = Nothing
        Dim bDatiRegeGiaPresenti As Boolean = False
        Dim nCodConto As Integer = 0
        Dim nCoddest As Integer = 0
        Dim bVisualizzaDocEvasi As Boolean = False
        Dim bVisualizzaDocAltreBanche As Boolean = False
        Dim bVisDocAltriEl As Boolean = False
        Dim arrIdLeads As List(Of Integer) = Nothing
        Dim nCommessa As Integer = 0
        Dim nCentroCosto As Integer = 0

        Try

            'Verifico se c'è il modulo integrazione abilitato.
            If Not Test_BusinessFile() Then Return False

            'Creo la nuova collection.
            informazioniSalvataggio = New Utility.ClsBusSalvataggio

            'Preparazione dei dati.
            arrRagSoc = New String(0) {}

            arrRagSoc(0) = "ec_codart"
            dtArticoli = GetDistinctDataTable(dtCorpoOrig, arrRagSoc)

            arrRagSoc = New String(0) {}
            arrRagSoc(0) = "ec_commeca"
            dtCommesse = GetDistinctDataTable(dtCorpoOrig, arrRagSoc)

            arrRagSoc = New String(0) {}
            arrRagSoc(0) = "ec_codcena"
            dtCentriCosto = GetDistinctDataTable(dtCorpoOrig, arrRagSoc)


            codDitta = NTSCStr(dtTestaOrig.Rows(0)("codditt"))
            strCodane = NTSCStr(dtTestaOrig.Rows(0)("et_tipork"))
            nAnnoDoc = NTSCInt(dtTestaOrig.Rows(0)("et_anno"))
            strSerieDoc = NTSCStr(dtTestaOrig.Rows(0)("et_serie"))
            nNumDoc = DocMag_Ordini_Testa_GetCampoNumero(dtTestaOrig.Rows(0))
            nCodConto = NTSCInt(dtTestaOrig.Rows(0)("et_conto"))
            nCoddest = NTSCInt(dtTestaOrig.Rows(0)("et_coddest"))

            ' The flags are set only in display mode; otherwise they stay False. Documents of
            ' other elements are shown if either visibility flag is set.
            If bPerVisualizzazione Then
                If Not VisualizzazioneForzataDocAltriElementi("BSVEBOLL", bMbrOrdEvaso, bAggMagazzino, bImpLotti, bVisDocAltriEl, bVisualizzaDocAltreBanche, bDatiRegeGiaPresenti) Then Return False
                bVisualizzaDocEvasi = bVisDocAltriEl Or bVisualizzaDocAltreBanche
            End If

            If Not GetListaLeads(codDitta, nCodConto, nCoddest, bPerVisualizzazione, bVisDocAltriEl, bVisualizzaDocAltreBanche, arrIdLeads) Then Return False

            'Query della testa del doc.
            dtTesta = ocldHhBusF.DocMag_GetTesta(codDitta, strCodane, nAnnoDoc, strSerieDoc, nNumDoc)

            ' Without a header row, the registration date stays at 1900-01-01 and the registration
            ' number, job and cost centre stay at 0.
            If Not dtTesta Is Nothing AndAlso dtTesta.Rows.Count > 0 Then
                dtRegeDoc = NTSCDate(dtTesta.Rows(0)("tm_datregef"))
                nNumReg = NTSCInt(dtTesta.Rows(0)("tm_numregef"))
                nCommessa = NTSCInt(dtTesta.Rows(0)("tm_commeca"))
                nCentroCosto = NTSCInt(dtTesta.Rows(0)("tm_codcena"))
            End If

            'Creazione della collection dei dati da salvare.
            If Not CLEHHCRAR.DocMag_CreazioneChiaviSalvataggio(oApp.Db.Nome, codDitta, strCodane, nAnnoDoc, strSerieDoc, nNumDoc, nCodConto, arrIdLeads, dtArticoli, dtCommesse, dtCentriCosto, nNumReg, dtRegeDoc, nCommessa, nCentroCosto, bMbrOrdEvaso, bAggMagazzino, bImpLotti, bDatiRegeGiaPresenti, bVisualizzaDocEvasi, informazioniSalvataggio.ListaInfoSalvataggio) Then Return False

            Return True

        Catch ex As Exception
            Call GestException(ex)
        End Try

    End Function

    ''' <summary>
    ''' Builds line keys, either for the single row in dtRiga or for all lines of the document,
    ''' under the real or the provisional document number.
    ''' </summary>
    Public Overridable Function DocMagRighe_CreaArrayValoriChiavi(ByVal bPerVisualizzazione As Boolean, _
                                                                  ByVal bAllRighe As Boolean, _
                                                                  ByVal bNew As Boolean, _
                                                                  ByVal dtRiga As DataTable, _
                                                                  ByRef informazioniSalvataggio As Utility.ClsBusSalvataggio) As Boolean

        Dim cleVeBoll As CLEVEBOLL = Nothing
        Dim strCodArt As String = ""
        Dim nCommessa As Integer = 0
        Dim nNumDocRigaNew As Integer = 0
        Dim bRicercaSingola As Boolean = True
        Dim bMbrOrdEvaso As Boolean = False
        Dim bAggMagazzino As Boolean = False
        Dim bImpLotti As Boolean = False
        Dim bDatiRegeGiaPresenti As Boolean = False
        Dim codDitta As String = ""
        Dim nCentroCosto As Integer = 0
        Dim nConto As Integer = 0
        Dim nCoddest As Integer = 0
        Dim arrIdLeads As List(Of Integer) = Nothing

        Try

            'Verifico se c'è il modulo integrazione abilitato.
            If Not Test_BusinessFile() Then Return False

            ' Single lookup applies only when headers are linked to lines and the document is not
            ' new.
            bRicercaSingola = bCollegaTestateConRighe And Not bNew

            'Creo la nuova collection.
            informazioniSalvataggio = New Utility.ClsBusSalvataggio

            cleVeBoll = Entity

            If cleVeBoll.dsShared Is Nothing OrElse _
                cleVeBoll.dsShared.Tables.Count = 0 OrElse _
                cleVeBoll.dsShared.Tables("TESTA").Rows.Count = 0 Then Return False

            If Not bAllRighe Then
                ' Single-line mode needs a non-empty dtRiga, because its first row supplies the
                ' article, job, cost centre and line number.
                If dtRiga Is Nothing OrElse dtRiga.Rows.Count = 0 Then Return False
            End If

            ' Existing documents use their real number. New ones use IdArchRighePerDocNuovi, which
            ' GetIdArchRighePerDocNuovi fetches only while it is still 0, so repeated calls reuse
            ' the same id.
            If Not bNew Then
                nNumDocRigaNew = DocMag_Ordini_Testa_GetCampoNumero(cleVeBoll.dsShared.Tables("TESTA").Rows(0))
            Else
                If IdArchRighePerDocNuovi = 0 AndAlso Not GetIdArchRighePerDocNuovi() Then Return False
                nNumDocRigaNew = IdArchRighePerDocNuovi
            End If

            If bPerVisualizzazione AndAlso Not VisualizzazioneForzataDocAltriElementi("BSVEBOLL", bMbrOrdEvaso, bAggMagazzino, bImpLotti, bMbrOrdEvaso, bMbrOrdEvaso, bDatiRegeGiaPresenti) Then Return False

            If Not bAllRighe Then

                strCodArt = NTSCStr(dtRiga.Rows(0)("mm_codart"))
                nCommessa = NTSCInt(dtRiga.Rows(0)("mm_commeca"))
                nCentroCosto = NTSCInt(dtRiga.Rows(0)("mm_codcena"))
                codDitta = NTSCStr(cleVeBoll.dsShared.Tables("TESTA").Rows(0)("codditt"))
                nConto = NTSCInt(cleVeBoll.dsShared.Tables("TESTA").Rows(0)("et_conto"))
                nCoddest = NTSCInt(cleVeBoll.dsShared.Tables("TESTA").Rows(0)("et_coddest"))

                ' Unlike the header builder, the lead lookup here always passes False for both
                ' visibility flags.
                If Not GetListaLeads(codDitta, nConto, nCoddest, bPerVisualizzazione, False, False, arrIdLeads) Then Return False

                'Creazione della collection dei dati da salvare per la singola riga.
                If Not CLEHHCRAR.DocMagRiga_CreazioneChiaviSalvataggio(oApp.Db.Nome, codDitta, NTSCStr(cleVeBoll.dsShared.Tables("TESTA").Rows(0)("et_tipork")), NTSCInt(cleVeBoll.dsShared.Tables("TESTA").Rows(0)("et_anno")), NTSCStr(cleVeBoll.dsShared.Tables("TESTA").Rows(0)("et_serie")), nNumDocRigaNew, NTSCInt(dtRiga.Rows(0)("mm_riga")), nConto, arrIdLeads, strCodArt, nCommessa, nCentroCosto, bRicercaSingola, bAggMagazzino, bImpLotti, bDatiRegeGiaPresenti, informazioniSalvataggio.ListaInfoSalvataggio) Then Return False

            Else

                'Creazione della collection dei dati da salvare per tutte le righe.
                If Not CLEHHCRAR.DocMagRigaAll_CreazioneChiaviSalvataggio(oApp.Db.Nome, NTSCStr(cleVeBoll.dsShared.Tables("TESTA").Rows(0)("codditt")), NTSCStr(cleVeBoll.dsShared.Tables("TESTA").Rows(0)("et_tipork")), NTSCInt(cleVeBoll.dsShared.Tables("TESTA").Rows(0)("et_anno")), NTSCStr(cleVeBoll.dsShared.Tables("TESTA").Rows(0)("et_serie")), nNumDocRigaNew, informazioniSalvataggio.ListaInfoSalvataggio) Then Return False

            End If

            Return True

        Catch ex As Exception
            ' Exceptions fall through to a False result.
            Call GestException(ex)
        End Try

    End Function

#End Region


End Class
