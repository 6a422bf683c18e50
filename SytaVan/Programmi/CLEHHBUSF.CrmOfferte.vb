' Handles the business-file integration for the offers managed by CLECRGSOF: toolbar handlers for
' archiving and viewing files on the whole offer or on one row, automatic dossier creation,
' barcode printing, deletion, restore after cancel, and the save flow. Every entry point casts
' Me.Entity to CLECRGSOF and reads its keys from row 0 of the shared "TESTA" table, plus the
' "CORPO" table where rows matter. Each one then checks the module flags, builds a
' Utility.ClsBusSalvataggio key set through a CreaArrayValoriChiavi helper, and hands it to an
' SDK-level call tagged "CRM_OFFERTE" (header) or "CRM_OFFERTE_RIG" (rows), together with
' et_tipork, et_serie and "*". CRM_Offerte_Salvataggio chains most of the other methods in a fixed
' order, so the others are also reached during a save. Exceptions are passed to GestException, and
' the method then exits or returns False.
Option Strict Off
Option Explicit On
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.FileIO
Imports System.Net.Mail
Imports System.Net.Mime
Imports System.Net.Mime.MediaTypeNames
Imports SytaVan.CLN__STD
Imports System.Data
Imports System.IO.Stream
Imports System.Collections.Generic

Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.Utils.Menu

Partial Public Class CLEHHBUSF
    Inherits CLE__BASN


#Region "GESTIONE DOCUMENTI BUSINESS - ATTACHS AUTOMATICI - OFFERTE"

    ''' <summary>
    ''' Archives files against one selected offer row. The row is turned into a mapping table using
    ''' the "ec_"/"mo_" prefixes, row keys are built from the header's et_numdoc and et_vers, and
    ''' the result goes to InserimentoDaSdk under "CRM_OFFERTE_RIG". Passing True to the possibility
    ''' test lets this run even on an offer that has not been saved yet.
    ''' </summary>
    Public Overridable Sub CRM_OfferteRighe_ArchiviazioneDaToolbar(ByVal drRigaSelezionata As DataRow)
        Dim infoSalvataggio As Utility.ClsBusSalvataggio = Nothing
        Dim CFRM As CLECRGSOF = Nothing
        Dim dtValoriBusSalvataggioDoc As DataTable = Nothing

        Try

            ' The cast runs inside the Try, so an entity of another type ends in GestException
            ' rather than escaping to the caller.
            CFRM = DirectCast(Me.Entity, CLECRGSOF)
            ' Row archiving needs both the integration and the archiving module; row viewing below
            ' needs only integration.
            If IsModuloIntegrazioneAbilitato = False Or IsModuloArchiviazioneAbilitato = False Then Exit Sub
            If CRM_Offerte_TestEventiBusinessFilePossibili(True) = False Then Exit Sub
            If GetDatatablePerMappature(drRigaSelezionata, dtValoriBusSalvataggioDoc, "ec_", "mo_", CLEHHBUSF.enumProvenienzaGetDtMappature.OFFERTE_CRM) = False Then Exit Sub

            ' These arguments match the row-view call except the third flag, which is False here
            ' and True there.
            If CRM_OfferteRighe_CreaArrayValoriChiavi(False, CFRM.bNew, False, NTSCInt(CFRM.dsShared.Tables("TESTA").Rows(0)("et_numdoc")), NTSCInt(CFRM.dsShared.Tables("TESTA").Rows(0)("et_vers")), dtValoriBusSalvataggioDoc, infoSalvataggio) = False Then Exit Sub
            Me.InserimentoDaSdk("CRM_OFFERTE_RIG", NTSCStr(CFRM.dsShared.Tables("TESTA").Rows(0)("et_tipork")), NTSCStr(CFRM.dsShared.Tables("TESTA").Rows(0)("et_serie")), "*", dtValoriBusSalvataggioDoc.Rows(0), infoSalvataggio)

        Catch ex As Exception
            Me.GestException(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Opens the viewer for files linked to the whole offer. It stops silently when there is no
    ''' dataset or no header row, because every later step reads TESTA row 0.
    ''' </summary>
    Public Overridable Sub CRM_Offerte_VisualizzazioneDaToolbar()
        Dim infoSalvataggio As Utility.ClsBusSalvataggio = Nothing
        Dim CFRM As CLECRGSOF = Nothing

        Try

            CFRM = DirectCast(Me.Entity, CLECRGSOF)
            If CFRM.dsShared Is Nothing OrElse CFRM.dsShared.Tables.Count = 0 OrElse CFRM.dsShared.Tables("TESTA").Rows.Count = 0 Then Exit Sub
            If IsModuloIntegrazioneAbilitato = False Then Exit Sub
            ' False marks a header-level operation, so an unsaved offer gets the "save first"
            ' message and stops here.
            If CRM_Offerte_TestEventiBusinessFilePossibili(False) = False Then Exit Sub

            ' The leading True is the only argument that differs from the deletion and save calls,
            ' which pass False with the same tables.
            If CRM_Offerte_CreaArrayValoriChiavi(True, CFRM.dsShared.Tables("TESTA"), CFRM.dsShared.Tables("CORPO"), infoSalvataggio) = False Then Exit Sub
            Me.VisualizzazioneDaSdk("CRM_OFFERTE", NTSCStr(CFRM.dsShared.Tables("TESTA").Rows(0)("et_tipork")), NTSCStr(CFRM.dsShared.Tables("TESTA").Rows(0)("et_serie")), "*", infoSalvataggio)

        Catch ex As Exception
            Me.GestException(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Shows the automatic dossiers of the current offer. It first runs the dossier logic with
    ''' messages enabled, so the user learns when a dossier is not allowed.
    ''' </summary>
    Public Overridable Sub CRM_Offerte_VisualizzaFascicoloAutomaticoDaToolbar()
        Dim infoSalvataggio As Utility.ClsBusSalvataggio = Nothing

        Try

            If IsModuloIntegrazioneAbilitato = False Or IsModuloArchiviazioneAbilitato = False Then Exit Sub
            If CRM_Offerte_TestEventiBusinessFilePossibili(False) = False Then Exit Sub
            If DirectCast(Me.Entity, CLECRGSOF).bNew Then
                GestMessaggi(String.Empty, False, "Prima di effettuare l'operazione occorre salvare.")
                Exit Sub
            End If

            ' On success infoSalvataggio holds the dossier keys that VisualizzaFascicoloAutomatico
            ' needs; on failure nothing is shown.
            If CRM_Offerte_FascicolazioneAutomatica(infoSalvataggio, True) = False Then Exit Sub

            'vado a visualizzare gli eventuali fascicoli aperti
            Me.VisualizzaFascicoloAutomatico("CRM_OFFERTE", infoSalvataggio)

        Catch ex As Exception
            Me.GestException(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Builds dossier keys from the header row and runs the automatic dossier for "CRM_OFFERTE".
    ''' The order is mapping table, then keys, then the possibility check, then execution, and any
    ''' False stops the chain. The ByRef argument is always replaced with a new instance, so the
    ''' caller's previous object is discarded. It returns True only when every step succeeds.
    ''' </summary>
    Public Overridable Function CRM_Offerte_FascicolazioneAutomatica(ByRef informazioniFascicolazione As Utility.ClsBusSalvataggio, ByVal bVisMsgFascicolazioneNonAmmessa As Boolean) As Boolean
        Dim dtValoriBusSalvataggioDoc As DataTable = Nothing
        Dim CFRM As CLECRGSOF = Nothing

        Try

            ' It checks the non-interactive archiving flag because it is reached both from the
            ' toolbar and, through CRM_Offerte_FascicolazioneAutomaticaAggiornamentoVersione, from
            ' the save flow.
            If Me.IsModuloIntegrazioneAbilitato = False Or Me.IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive = False Then Return False
            CFRM = DirectCast(Me.Entity, CLECRGSOF)

            informazioniFascicolazione = New Utility.ClsBusSalvataggio()
            Dim informazioniSalvataggio As New Utility.ClsBusSalvataggio()

            If GetDatatablePerMappature(CFRM.dsShared.Tables("TESTA").Rows(0), dtValoriBusSalvataggioDoc, "et_", "td_", CLEHHBUSF.enumProvenienzaGetDtMappature.ORDINI) = False Then Return False
            If CRM_Offerte_CreaArrayValoriChiaviFascicolazione(dtValoriBusSalvataggioDoc, informazioniFascicolazione) = False Then Return False

            ' The flag chooses whether a refused dossier is reported to the user (True from the
            ' toolbar, False after a save).
            If FascicolazioneAutomaticaPossibile(informazioniFascicolazione, "CRM_OFFERTE", NTSCStr(CFRM.dsShared.Tables("TESTA").Rows(0)("et_tipork")), NTSCStr(CFRM.dsShared.Tables("TESTA").Rows(0)("et_serie")), "*", bVisMsgFascicolazioneNonAmmessa) = False Then Return False
            ' It uses the same object name, tipork, serie and "*" as the check above, so both
            ' steps judge the same document class.
            If EseguiFascicolazioneAutomatica("CRM_OFFERTE", NTSCStr(CFRM.dsShared.Tables("TESTA").Rows(0)("et_tipork")), NTSCStr(CFRM.dsShared.Tables("TESTA").Rows(0)("et_serie")), "*", True, False, informazioniFascicolazione) = False Then Return False

            Return True

        Catch ex As Exception
            Me.GestException(ex)
        End Try

        Return False

    End Function

    ''' <summary>
    ''' Runs the automatic dossier after a save, with no message when it is not allowed, and ignores
    ''' the Boolean result. Passing True to the possibility test means a freshly created offer is
    ''' not blocked, which matters because the save calls this for new offers too.
    ''' </summary>
    Public Overridable Sub CRM_Offerte_FascicolazioneAutomaticaAggiornamentoVersione()
        Dim infoSalvataggio As Utility.ClsBusSalvataggio = Nothing
        Dim CFRM As CLECRGSOF

        Try

            If IsModuloIntegrazioneAbilitato = False Or IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive = False Then Exit Sub
            If CRM_Offerte_TestEventiBusinessFilePossibili(True) = False Then Exit Sub
            CFRM = DirectCast(Me.Entity, CLECRGSOF)

            CRM_Offerte_FascicolazioneAutomatica(infoSalvataggio, False)

        Catch ex As Exception
            Me.GestException(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Fills a new ClsBusSalvataggio's ListaInfoSalvataggio through
    ''' CLEHHCRAR.CRM_Offerte_CreazioneChiaviFascicolazione. The inputs are the database name,
    ''' codditt, et_tipork, et_anno, et_serie, the number from DocMag_Ordini_Testa_GetCampoNumero
    ''' and the whole CORPO table. It returns False when Test_BusinessFile fails or the header data
    ''' is missing.
    ''' </summary>
    Public Overridable Function CRM_Offerte_CreaArrayValoriChiaviFascicolazione(ByVal dtRiga As DataTable, ByRef informazioniSalvataggio As Utility.ClsBusSalvataggio) As Boolean
        Dim CFRM As CLECRGSOF

        Try

            'creo l'array che mi contiene l'elenco dei valori delle chiavi primarie del documento
            If Test_BusinessFile() = False Then Return False

            ' The ByRef argument is reset before the header check, so the caller receives an empty
            ' key set even when the method returns False.
            informazioniSalvataggio = New Utility.ClsBusSalvataggio()

            CFRM = DirectCast(Me.Entity, CLECRGSOF)
            If CFRM.dsShared Is Nothing OrElse CFRM.dsShared.Tables.Count = 0 OrElse CFRM.dsShared.Tables("TESTA").Rows.Count = 0 Then Return False

            Dim bVisualizzaTutteLeVersioniOffertaCRM As Boolean = Me.bVisualizzaDocTutteVersioniOfferteCRM

            If CLEHHCRAR.CRM_Offerte_CreazioneChiaviFascicolazione(CType(oApp.Db, CLA__DBAS).Nome, NTSCStr(CFRM.dsShared.Tables("TESTA").Rows(0)("codditt")), _
                                                NTSCStr(CFRM.dsShared.Tables("TESTA").Rows(0)("et_tipork")), NTSCInt(CFRM.dsShared.Tables("TESTA").Rows(0)("et_anno")), NTSCStr(CFRM.dsShared.Tables("TESTA").Rows(0)("et_serie")), _
                                                DocMag_Ordini_Testa_GetCampoNumero(CFRM.dsShared.Tables("TESTA").Rows(0)), CFRM.dsShared.Tables("CORPO"), informazioniSalvataggio.ListaInfoSalvataggio) = False Then Return False

            Return True

        Catch ex As Exception
            Me.GestException(ex)
        End Try

        Return False

    End Function

    ''' <summary>
    ''' Views files linked to one offer row. It mirrors the row archiving method but needs only the
    ''' integration module, and passes the selected row's mapped values to VisualizzazioneDaSdk.
    ''' </summary>
    Public Overridable Sub CRM_OfferteRighe_VisualizzazioneDaToolbar(ByVal drRigaSelezionata As DataRow)
        Dim infoSalvataggio As Utility.ClsBusSalvataggio = Nothing
        Dim CFRM As CLECRGSOF = Nothing
        Dim dtValoriBusSalvataggioDoc As DataTable = Nothing

        Try

            CFRM = DirectCast(Me.Entity, CLECRGSOF)
            If IsModuloIntegrazioneAbilitato = False Then Exit Sub
            If CRM_Offerte_TestEventiBusinessFilePossibili(True) = False Then Exit Sub
            If GetDatatablePerMappature(drRigaSelezionata, dtValoriBusSalvataggioDoc, "ec_", "mo_", CLEHHBUSF.enumProvenienzaGetDtMappature.OFFERTE_CRM) = False Then Exit Sub

            If CRM_OfferteRighe_CreaArrayValoriChiavi(False, CFRM.bNew, True, NTSCInt(CFRM.dsShared.Tables("TESTA").Rows(0)("et_numdoc")), NTSCInt(CFRM.dsShared.Tables("TESTA").Rows(0)("et_vers")), dtValoriBusSalvataggioDoc, infoSalvataggio) = False Then Exit Sub
            Me.VisualizzazioneDaSdk("CRM_OFFERTE_RIG", NTSCStr(CFRM.dsShared.Tables("TESTA").Rows(0)("et_tipork")), NTSCStr(CFRM.dsShared.Tables("TESTA").Rows(0)("et_serie")), "*", dtValoriBusSalvataggioDoc.Rows(0), infoSalvataggio)

        Catch ex As Exception
            Me.GestException(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Prints a barcode label for the offer. It builds a readable description and an SDK barcode
    ''' string from tipork, anno, serie, numdoc and vers, then calls StampaBarcode. If the internal
    ''' object coding or the barcode string cannot be built, nothing is printed.
    ''' </summary>
    Public Overridable Sub CRM_Offerte_StampaBarcodeDaToolbar()
        Dim StringaBarcode As String = ""
        Dim descr As String = ""
        Dim NomeClasseDoc As String = ""
        Dim collInfoCodificaInternaOggetti As GestoreFramework.ClsBus_CodificaInternaOggetti.ClsBus_CodificaInternaOggetti_Collection = Nothing
        Dim strMessage As String = ""
        Dim CFRM As CLECRGSOF = Nothing

        Try

            CFRM = DirectCast(Me.Entity, CLECRGSOF)
            If IsModuloIntegrazioneAbilitato = False Then Exit Sub
            ' When no internal coding exists for "CRM_OFFERTE" and this tipork, the method stops.
            ' When the collection is empty, NomeClasseDoc stays "" and the description starts with
            ' " num.".
            If objSdk.TrovaCodInternaOggetto("CRM_OFFERTE", NTSCStr(CFRM.dsShared.Tables("TESTA").Rows(0)("et_tipork")), collInfoCodificaInternaOggetti) = False Then Exit Sub
            If TypeOf (collInfoCodificaInternaOggetti) Is GestoreFramework.ClsBus_CodificaInternaOggetti.ClsBus_CodificaInternaOggetti_Collection AndAlso collInfoCodificaInternaOggetti.Count > 0 Then
                NomeClasseDoc = collInfoCodificaInternaOggetti.Item(0).DescrizioneEstesa
            End If

            ' Example: class description X, numdoc 125, serie " A " and vers 2 give "X num. 125/A
            ' - vers. 2 del " followed by et_datdoc as dd/MM/yyyy. A blank serie drops the "/A"
            ' part entirely.
            descr = NomeClasseDoc & " num. " & NTSCInt(CFRM.dsShared.Tables("TESTA").Rows(0)("et_numdoc")) & IIf(NTSCStr(CFRM.dsShared.Tables("TESTA").Rows(0)("et_serie")).Trim = "", "", "/" & NTSCStr(CFRM.dsShared.Tables("TESTA").Rows(0)("et_serie")).Trim) & " - vers. " & NTSCInt(CFRM.dsShared.Tables("TESTA").Rows(0)("et_vers")) & " del " & Format(CFRM.dsShared.Tables("TESTA").Rows(0)("et_datdoc"), "dd/MM/yyyy")

            ' IntegraStringaBarcode can stop the print by returning False before any barcode
            ' string is built.
            If Me.IntegraStringaBarcode(CFRM, descr) = False Then Exit Sub

            If objSdk.CosruisciStringaPerBarcode_CRM_Offerte(NTSCStr(CFRM.dsShared.Tables("TESTA").Rows(0)("et_tipork")), NTSCInt(CFRM.dsShared.Tables("TESTA").Rows(0)("et_anno")), _
                                                                 NTSCStr(CFRM.dsShared.Tables("TESTA").Rows(0)("et_serie")), NTSCInt(CFRM.dsShared.Tables("TESTA").Rows(0)("et_numdoc")), _
                                                                 NTSCInt(CFRM.dsShared.Tables("TESTA").Rows(0)("et_vers")), StringaBarcode, strMessage) = False Then
                ' The True flag and the SDK's strMessage are shown to the user, and the label is
                ' not printed.
                GestMessaggi("", True, strMessage)
                Exit Sub
            End If

            Me.StampaBarcode(False, StringaBarcode, NTSCStr(CFRM.dsShared.Tables("TESTA").Rows(0)("et_tipork")), descr)

        Catch ex As Exception
            Me.GestException(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Removes the integration data of a deleted offer, header first and then rows. The same
    ''' infoSalvataggio variable is rebuilt for the row keys. Row data is removed only when the
    ''' header removal succeeded.
    ''' </summary>
    Public Overridable Sub CRM_Offerte_Cancellazione()
        Dim infoSalvataggio As Utility.ClsBusSalvataggio = Nothing
        Dim CFRM As CLECRGSOF = Nothing

        Try

            CFRM = DirectCast(Me.Entity, CLECRGSOF)
            If CFRM.dsShared Is Nothing OrElse CFRM.dsShared.Tables.Count = 0 OrElse CFRM.dsShared.Tables("TESTA").Rows.Count = 0 Then Exit Sub
            If IsModuloIntegrazioneAbilitato = False Or IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive = False Then Exit Sub
            If CRM_Offerte_CreaArrayValoriChiavi(False, CFRM.dsShared.Tables("TESTA"), CFRM.dsShared.Tables("CORPO"), infoSalvataggio) = False Then Exit Sub
            If Me.CancellaDati("CRM_OFFERTE", infoSalvataggio) = False Then Exit Sub
            ' With the first flag True and no mapping table, the row keys come only from et_numdoc
            ' and et_vers, so every row of that number and version is targeted.
            If CRM_OfferteRighe_CreaArrayValoriChiavi(True, False, False, NTSCInt(CFRM.dsShared.Tables("TESTA").Rows(0)("et_numdoc")), NTSCInt(CFRM.dsShared.Tables("TESTA").Rows(0)("et_vers")), Nothing, infoSalvataggio) = False Then Exit Sub
            Me.CancellaDati("CRM_OFFERTE_RIG", infoSalvataggio)

        Catch ex As Exception
            Me.GestException(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Called after an edit is cancelled. For a new offer it deletes every row-level record stored
    ''' under the current number and version. For an existing offer it hands the current keys to
    ''' CRM_OfferteRighe_CancellazioneRigheRimosse.
    ''' </summary>
    Public Overridable Sub CRM_Offerte_Ripristino(ByVal bNew As Boolean)
        Dim infoSalvataggio As Utility.ClsBusSalvataggio = Nothing
        Dim CFRM As CLECRGSOF = Nothing

        Try

            CFRM = DirectCast(Me.Entity, CLECRGSOF)
            If IsModuloIntegrazioneAbilitato = False Or IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive = False Then Exit Sub
            If bNew = True Then
                If CRM_OfferteRighe_CreaArrayValoriChiavi(True, bNew, False, NTSCInt(CFRM.dsShared.Tables("TESTA").Rows(0)("et_numdoc")), NTSCInt(CFRM.dsShared.Tables("TESTA").Rows(0)("et_vers")), Nothing, infoSalvataggio) = False Then Exit Sub
                If Me.CancellaDati("CRM_OFFERTE_RIG", infoSalvataggio) = False Then Exit Sub
            Else
                'ho annullato e vado a ripristinare tutte le le righe eliminate
                If Not CFRM.dsShared Is Nothing Then CRM_OfferteRighe_CancellazioneRigheRimosse(NTSCInt(CFRM.dsShared.Tables("TESTA").Rows(0)("et_numdoc")), NTSCInt(CFRM.dsShared.Tables("TESTA").Rows(0)("et_vers")))
            End If

        Catch ex As Exception
            Me.GestException(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Runs the whole integration sequence after an offer is saved. The steps are relinking the row
    ''' data to the final keys, dropping removed rows, updating header and row data, automatic
    ''' archiving, generic barcodes, row and header dossiers, and finally an optional prompt to
    ''' archive files for a new offer. It returns True when the sequence completes. strErrore is set
    ''' directly only when the modules are off; other failures may set it through the called
    ''' methods.
    ''' </summary>
    Public Overridable Function CRM_Offerte_Salvataggio(ByVal bArchiviazioneMassiva As Boolean, ByVal strBarcodeGenerico As String, ByVal bBarcordeMantieniFile As Boolean, ByRef strErrore As String) As Boolean
        Dim infoSalvataggio As Utility.ClsBusSalvataggio = Nothing
        Dim CFRM As CLECRGSOF = Nothing
        Dim numOff As Integer = 0, revOff As Integer = 0
        Dim chiaviValoriAgg As Dictionary(Of String, Object) = New Dictionary(Of String, Object)
        Dim chiaviRighe As Dictionary(Of String, Object) = New Dictionary(Of String, Object)
        Dim bRighe As Boolean = True
        Dim nomeArchCorpo As String = "bscrgsof"

        Try

            If Me.IsModuloIntegrazioneAbilitato = False Or Me.IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive = False Then
                strErrore = "Modulo integrazone con Business non attivo"
                Return False
            End If

            ' SDK checks on documents and dossiers stay disabled for the whole sequence. The
            ' Finally block switches them back on after any Return or exception.
            Me.objSdk.SetDisabilitaControlliDocFascicoli(True)

            'carico l'oggetto con i dati
            CFRM = DirectCast(Me.Entity, CLECRGSOF)
            If CFRM.dsShared Is Nothing OrElse CFRM.dsShared.Tables.Count = 0 OrElse CFRM.dsShared.Tables("TESTA").Rows.Count = 0 Then Return False

            If CFRM.bNew = True Then
                ' For a new offer the pre-save number and version come from the values stored
                ' before saving, not from TESTA, which now holds the assigned keys.
                numOff = Me.NumPreSalvataggioOffertaCRM
                revOff = Me.RevPreSalvataggioOffertaCRM

                'aggiorno la riga della dock alla quale vengono associate le righe dell'offerta 
                chiaviValoriAgg.Add("mo_numord", NTSCInt(CFRM.dsShared.Tables("TESTA").Rows(0)("et_numdoc")))
                ' Row data stored with mo_numord equal to Me.IdArchRighePerDocNuovi is moved to
                ' the real document number, for example the assigned et_numdoc 125.
                chiaviRighe.Add("mo_numord", Me.IdArchRighePerDocNuovi)
                If Not AggiornamentoMassivoValoriBusSalvataggioDoc(chiaviValoriAgg, chiaviRighe) Then Return False
            Else
                ' For an existing offer the current keys are compared with the pre-save ones;
                ' CRM_AggiornamentoDaGenerazioneNuovaOfferta moves row data only when they differ.
                numOff = NTSCInt(CFRM.dsShared.Tables("TESTA").Rows(0)("et_numdoc"))
                revOff = NTSCInt(CFRM.dsShared.Tables("TESTA").Rows(0)("et_vers"))

                'ok, c'è stata una nuova versione? se si aggiorno le righe che fanno riferimento per numeraziona alla versione precedente
                If CRM_AggiornamentoDaGenerazioneNuovaOfferta(Me.NumPreSalvataggioOffertaCRM, numOff, Me.RevPreSalvataggioOffertaCRM, revOff, strErrore) = False Then Return False
            End If

            ' This runs after the relinking above and always uses the pre-save number and version
            ' as keys.
            Me.CRM_OfferteRighe_CancellazioneRigheRimosse(Me.NumPreSalvataggioOffertaCRM, Me.RevPreSalvataggioOffertaCRM)
            If CRM_Offerte_CreaArrayValoriChiavi(False, CFRM.dsShared.Tables("TESTA"), CFRM.dsShared.Tables("CORPO"), infoSalvataggio) = False Then Return False
            ' Header data is updated only for existing offers; a new offer gets its header record
            ' only through the optional prompt at the end.
            If Not CFRM.bNew Then Me.AggiornaDati("CRM_OFFERTE", infoSalvataggio)

            ' The result for "bscrgsof" and this tipork decides whether the row update here and
            ' the row dossier step later are run at all.
            bRighe = Me.ChekArchiviazioneRighe(nomeArchCorpo, NTSCStr(CFRM.dsShared.Tables("TESTA").Rows(0)("et_tipork")))
            If bRighe Then CRM_OfferteRighe_AggiornamentoDati(NTSCInt(CFRM.dsShared.Tables("TESTA").Rows(0)("et_numdoc")), NTSCInt(CFRM.dsShared.Tables("TESTA").Rows(0)("et_vers")))

            'se è consentito vado ad archiviare il documento 
            If CRM_Offerte_ArchiviazioneAutomatica(infoSalvataggio, bArchiviazioneMassiva, strErrore) = False Then
                ' A failed automatic archiving aborts only a bulk archiving run; an interactive
                ' save continues with the remaining steps.
                If bArchiviazioneMassiva Then Return False
            End If

            ' Generic barcode archiving runs only for a non-blank barcode, and its result does not
            ' affect the return value.
            If strBarcodeGenerico.Trim <> "" Then
                ArchiviazioneTramiteBarcodeGenerici(True, bBarcordeMantieniFile, strBarcodeGenerico, "CRM_OFFERTE", NTSCStr(CFRM.dsShared.Tables("TESTA").Rows(0)("et_tipork")), NTSCStr(CFRM.dsShared.Tables("TESTA").Rows(0)("et_serie")), "*", infoSalvataggio)
            End If

            ' The old number and version passed here are the pre-save ones, so both can differ
            ' from the new keys.
            If bRighe Then CRM_OfferteRighe_FascicolazioneAutomaticaAggiornamentoVersione(NTSCInt(CFRM.dsShared.Tables("TESTA").Rows(0)("et_numdoc")), NTSCInt(CFRM.dsShared.Tables("TESTA").Rows(0)("et_vers")), Me.NumPreSalvataggioOffertaCRM, Me.RevPreSalvataggioOffertaCRM)

            'se è abilitata la fascicolazione automatica allora vado a fascicolare il documento 
            Me.CRM_Offerte_FascicolazioneAutomaticaAggiornamentoVersione()

            'se non è stato fatto nulla fino a prima vuol dire che il documento non è ARCHIVIABILE in maniera automatica 
            '  allora se consentito dalla tipologia documentale di integrazione vado ad attivare il modulo di archiviazione 
            If CFRM.bNew Then
                ' Declining the YES/NO prompt still returns True; only a failing InserimentoDaSdk
                ' turns the save into False.
                If VisualizzaMsgArchManualeDopoNuovo("BSCRGSOF", NTSCStr(CFRM.dsShared.Tables("TESTA").Rows(0)("et_tipork"))) Then
                    If GestMessaggi("MSG_YESNO", False, "Si desidera archiviare files da associare al documento appena creato?").RetValue = "YES" Then
                        If Me.InserimentoDaSdk("CRM_OFFERTE", NTSCStr(CFRM.dsShared.Tables("TESTA").Rows(0)("et_tipork")), NTSCStr(CFRM.dsShared.Tables("TESTA").Rows(0)("et_serie")), "*", infoSalvataggio) = False Then Return False
                    End If
                End If
            End If

            Return True

        Catch ex As Exception
            Me.GestException(ex)
        Finally
            If Not Me.objSdk Is Nothing Then Me.objSdk.SetDisabilitaControlliDocFascicoli(False)
        End Try

        ' This line is reached only after an exception has been passed to GestException.
        Return False

    End Function

    ''' <summary>
    ''' Moves row-level integration data from an old number/version to a new one when a save
    ''' produced a new offer version. It returns True at once when both pairs are equal. Otherwise
    ''' the rows listed by ocldHhBusF.CRM_Offerte_RigheInNuovoENonInVecchio are rekeyed one by one.
    ''' </summary>
    Public Overridable Function CRM_AggiornamentoDaGenerazioneNuovaOfferta(ByVal numOld As Integer, ByVal numNew As Integer, ByVal revOld As Integer, ByVal revNew As Integer, ByRef strErrore As String) As Boolean
        Dim CFRM As CLECRGSOF = Nothing
        Dim dt As DataTable = Nothing
        Dim chiaviValoriAgg As Dictionary(Of String, Object) = New Dictionary(Of String, Object)
        Dim chiaviRighe As Dictionary(Of String, Object) = New Dictionary(Of String, Object)

        Try

            If Me.IsModuloIntegrazioneAbilitato = False Or Me.IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive = False Then
                strErrore = "Modulo integrazone con Business non attivo"
                Return False
            End If

            'carico l'oggetto con i dati
            CFRM = DirectCast(Me.Entity, CLECRGSOF)

            'ok, c'è stata una nuova versione? se si aggiorno le righe che fanno riferimento per numeraziona alla versione precedente
            If numOld = numNew And revOld = revNew Then Return True

            ' Company, tipork, year and serie are taken from the current header, so only the
            ' number and version can differ between the old and new keys.
            If Me.ocldHhBusF.CRM_Offerte_RigheInNuovoENonInVecchio(NTSCStr(CFRM.dsShared.Tables("TESTA").Rows(0)("codditt")), _
                                                                NTSCStr(CFRM.dsShared.Tables("TESTA").Rows(0)("et_tipork")), NTSCInt(CFRM.dsShared.Tables("TESTA").Rows(0)("et_anno")), NTSCStr(CFRM.dsShared.Tables("TESTA").Rows(0)("et_serie")), _
                                                                numOld, revOld, numNew, revNew, dt) = False Then Return False

            ' These target values are the same for every row; only the selection keys in
            ' chiaviRighe change per row.
            chiaviValoriAgg.Add("mo_numord", numNew)
            chiaviValoriAgg.Add("mo_vers", revNew)

            ' A Nothing table means no row is moved, and the method still returns True.
            If Not dt Is Nothing Then
                For Each dr As DataRow In dt.Rows
                    ' Clear is required because Dictionary.Add throws on a key that already exists
                    ' from the previous row. Example: for the move 125/1 to 125/2, the row with
                    ' mo_riga 3 is selected by mo_numord 125, mo_vers 1 and mo_riga 3, then
                    ' rewritten to vers 2.
                    chiaviRighe.Clear()
                    chiaviRighe.Add("codditt", dr("codditt"))
                    chiaviRighe.Add("mo_tipork", dr("mo_tipork"))
                    chiaviRighe.Add("mo_anno", dr("mo_anno"))
                    chiaviRighe.Add("mo_serie", dr("mo_serie"))
                    chiaviRighe.Add("mo_numord", numOld)
                    chiaviRighe.Add("mo_vers", revOld)
                    chiaviRighe.Add("mo_riga", dr("mo_riga"))
                    Me.AggiornamentoMassivoValoriBusSalvataggioDoc(chiaviValoriAgg, chiaviRighe)
                Next
            End If

            Return True

        Catch ex As Exception
            Me.GestException(ex)
        End Try

        Return False

    End Function

    ''' <summary>
    ''' Tells whether an integration action may proceed. It returns False when Test_BusinessFile
    ''' fails. An unsaved offer is refused, with a message, only for header-level actions (bArchRiga
    ''' False); row-level actions pass for new offers too.
    ''' </summary>
    Public Overridable Function CRM_Offerte_TestEventiBusinessFilePossibili(ByVal bArchRiga As Boolean) As Boolean

        Try

            If Me.Test_BusinessFile = False Then Return False
            If DirectCast(Me.Entity, CLECRGSOF).bNew And bArchRiga = False Then
                GestMessaggi(String.Empty, False, "Prima di effettuare l'operazione occorre salvare il documento corrente")
                Return False
            End If

            Return True

        Catch ex As Exception
            Me.GestException(ex)
        End Try

        Return False

    End Function

#End Region

End Class
