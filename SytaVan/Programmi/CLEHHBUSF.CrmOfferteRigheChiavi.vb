' Links CRM offers and their lines to a document archive. It builds the key sets
' (ClsBusSalvataggio) that identify an offer or one of its lines, compares the lines already
' archived with the lines the offer has now, and deletes or updates archive entries to match.
' CRM_OfferteRighe_GetRigheConDocAssociati is the shared step: the deletion and update methods
' call it first and act on its two output tables. Most methods read the offer head from
' Tables("TESTA").Rows(0) of the entity's dsShared, so that row must be loaded first. Each
' function returns False when a check fails or when an exception is passed to GestException.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports SytaVan.CLN__STD
Imports SytaVan.CLN_SQL
Imports SytaVan.CLA__DB
Imports System.Collections.Generic
Imports SytaVan.CLS__LOGIN
Imports System.IO
Imports SytaVan.CLA__MENU.CLAOGMNU
Imports Microsoft.VisualBasic
Imports SytaVan.ClsUtility
Imports Utility

Partial Public Class CLEHHBUSF
    Inherits CLE__BASN


#Region "Offerte"

#Region "Righe doc elettroniche"

    ''' <summary>
    ''' Splits the archived lines of one offer version into two tables. dtRighePresenti gets the
    ''' current CRM rows that still match an archived line, and dtRigheEliminate gets the archived
    ''' lines with no current match. Both outputs stay Nothing when the function returns early, and
    ''' callers test for Nothing before looping.
    ''' </summary>
    Public Overridable Function CRM_OfferteRighe_GetRigheConDocAssociati(ByVal numOfferta As Integer, ByVal versOfferta As Integer, ByRef dtRighePresenti As DataTable, ByRef dtRigheEliminate As DataTable) As Boolean
        Dim oSalvataggioRighe As Utility.ClsBusSalvataggio = Nothing
        Dim ocoCRM_OfferteRighe As CLECRGSOF = Nothing
        Dim tabellaGestRig As New DataTable
        Dim colonneDistinct() As String = Nothing
        Dim dtRigheNotDistinct As New DataTable
        Dim dwTabellaGestRig() As DataRow = Nothing
        Dim dtRigheCRM As DataTable = Nothing

        Try
            ' Reset first so that an early return, or the empty-archive return below, never leaves
            ' the caller with tables from an earlier call.
            dtRighePresenti = Nothing
            dtRigheEliminate = Nothing

            ocoCRM_OfferteRighe = Me.Entity

            ' Both module checks are evaluated, since Or does not short-circuit; either one being
            ' off stops the comparison.
            If Not IsModuloIntegrazioneAbilitato Or Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then
                Return False
            End If

            ' With bAllRighe True and no row table, the keys describe every line of this offer
            ' number and version, not a single line.
            If Not CRM_OfferteRighe_CreaArrayValoriChiavi(True, False, False, numOfferta, versOfferta, Nothing, oSalvataggioRighe) Then
                Return False
            End If

            ' Looks up everything archived under those keys; tabellaGestRig receives one row per
            ' archived entry, so the same line can appear more than once.
            If Not Me.RicercaBusSalvataggioDoc(True, "CRM_OFFERTE_RIG", oSalvataggioRighe, tabellaGestRig) Then
                Return False
            End If

            ' Nothing archived means nothing to delete or update, so this counts as success with
            ' both outputs still Nothing.
            If tabellaGestRig Is Nothing OrElse tabellaGestRig.Rows.Count = 0 Then
                Return True
            End If

            dtRigheCRM = Me.ocldHhBusF.CRM_Offerte_GetRighe(NTSCStr(ocoCRM_OfferteRighe.dsShared.Tables("TESTA").Rows(0)("codditt")), NTSCStr(ocoCRM_OfferteRighe.dsShared.Tables("TESTA").Rows(0)("et_tipork")), NTSCInt(ocoCRM_OfferteRighe.dsShared.Tables("TESTA").Rows(0)("et_anno")), NTSCStr(ocoCRM_OfferteRighe.dsShared.Tables("TESTA").Rows(0)("et_serie")), numOfferta, versOfferta)

            ' If the offer has no lines left, every archived line is treated as deleted.
            If dtRigheCRM Is Nothing Then
                ' The clone keeps the archive's columns, including mo_riga, so the Select below
                ' stays a valid filter that simply matches nothing.
                dtRigheCRM = tabellaGestRig.Clone
            End If

            ' ReDim with upper bound 5 gives six slots, one for each key column of an offer line.
            ReDim colonneDistinct(5)
            colonneDistinct(0) = "mo_tipork"
            colonneDistinct(1) = "mo_anno"
            colonneDistinct(2) = "mo_serie"
            colonneDistinct(3) = "mo_numord"
            colonneDistinct(4) = "mo_riga"
            colonneDistinct(5) = "mo_vers"

            'prende le righe distinct per eseguire l'archiviazione
            dtRigheNotDistinct = GetDistinctDataTable(tabellaGestRig, colonneDistinct)

            dtRighePresenti = New DataTable
            dtRigheEliminate = New DataTable

            ' Clones copy only the schema. Present rows come from the CRM table and deleted rows
            ' from the archive table, so the two outputs have different columns.
            dtRighePresenti = dtRigheCRM.Clone
            dtRigheEliminate = dtRigheNotDistinct.Clone

            For Each dw As DataRow In dtRigheNotDistinct.Rows
                dwTabellaGestRig = dtRigheCRM.Select("mo_riga=" & NTSCInt(dw.Item("mo_riga")))
                If (dwTabellaGestRig Is Nothing OrElse dwTabellaGestRig.Length = 0) Then
                    dtRigheEliminate.ImportRow(dw)
                Else
                    dtRighePresenti.ImportRow(dwTabellaGestRig(0))
                End If
            Next

            Return True

        Catch ex As Exception
            Me.GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Loads the current lines of the given offer number and version, using the company, type, year
    ''' and series from the entity head. It skips the module checks and returns True even when the
    ''' query yields Nothing.
    ''' </summary>
    Public Overridable Function CRM_OfferteRighe(ByVal numOfferta As Integer, ByVal versOfferta As Integer, ByRef dtRighePresenti As DataTable) As Boolean
        Dim ocoCRM_OfferteRighe As CLECRGSOF = Nothing
        Try
            dtRighePresenti = Nothing
            ocoCRM_OfferteRighe = Me.Entity
            dtRighePresenti = Me.ocldHhBusF.CRM_Offerte_GetRighe(NTSCStr(ocoCRM_OfferteRighe.dsShared.Tables("TESTA").Rows(0)("codditt")), NTSCStr(ocoCRM_OfferteRighe.dsShared.Tables("TESTA").Rows(0)("et_tipork")), NTSCInt(ocoCRM_OfferteRighe.dsShared.Tables("TESTA").Rows(0)("et_anno")), NTSCStr(ocoCRM_OfferteRighe.dsShared.Tables("TESTA").Rows(0)("et_serie")), numOfferta, versOfferta)
            Return True
        Catch ex As Exception
            Me.GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Removes from the archive every line that is archived but no longer in the offer. It issues
    ''' one CancellaDati call per line.
    ''' </summary>
    Public Overridable Function CRM_OfferteRighe_CancellazioneRigheRimosse(ByVal numOfferta As Integer, ByVal revOfferta As Integer) As Boolean
        Dim objSalvData As Utility.ClsBusSalvataggio = Nothing
        Dim objInfoSalv As Utility.ClsInfoSalvataggio = Nothing
        Dim dtRigheEliminate As DataTable = Nothing
        Dim dtRighePresenti As DataTable = Nothing

        Try
            If Not IsModuloIntegrazioneAbilitato Or Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then
                Return False
            End If

            If Not CRM_OfferteRighe_GetRigheConDocAssociati(numOfferta, revOfferta, dtRighePresenti, dtRigheEliminate) Then
                Return False
            End If

            If Not dtRigheEliminate Is Nothing Then
                For Each dwRigheGestRif As DataRow In dtRigheEliminate.Rows
                    ' New objects are built on each pass, so every delete request carries exactly
                    ' one key set and the lists never accumulate across rows.
                    objSalvData = New Utility.ClsBusSalvataggio
                    objSalvData.ListaInfoSalvataggio = New List(Of Utility.ClsInfoSalvataggio)
                    objInfoSalv = New Utility.ClsInfoSalvataggio
                    objInfoSalv.bPrincipale = True
                    objInfoSalv.TabellaGestionale = "movoff"
                    objInfoSalv.ListCampiValore = New Dictionary(Of String, String)
                    ' The key uses the current database name together with the company and the six
                    ' line fields taken from the archived row itself.
                    objInfoSalv.ListCampiValore.Add("AziendaBusiness", oApp.Db.Nome)
                    objInfoSalv.ListCampiValore.Add("codditt", NTSCStr(dwRigheGestRif("codditt")))
                    objInfoSalv.ListCampiValore.Add("mo_tipork", NTSCStr(dwRigheGestRif("mo_tipork")))
                    objInfoSalv.ListCampiValore.Add("mo_anno", NTSCStr(dwRigheGestRif("mo_anno")))
                    objInfoSalv.ListCampiValore.Add("mo_serie", NTSCStr(dwRigheGestRif("mo_serie")))
                    objInfoSalv.ListCampiValore.Add("mo_numord", NTSCStr(dwRigheGestRif("mo_numord")))
                    objInfoSalv.ListCampiValore.Add("mo_riga", NTSCStr(dwRigheGestRif("mo_riga")))
                    objInfoSalv.ListCampiValore.Add("mo_vers", NTSCStr(dwRigheGestRif("mo_vers")))
                    objSalvData.ListaInfoSalvataggio.Add(objInfoSalv)

                    CancellaDati("CRM_OFFERTE_RIG", objSalvData)
                Next
            End If
            Return True
        Catch ex As Exception
            Me.GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Refreshes the archive entry and its mapping for each line that is both archived and still
    ''' present in the offer.
    ''' </summary>
    Public Overridable Function CRM_OfferteRighe_AggiornamentoDati(ByVal numOfferta As Integer, ByVal versOfferta As Integer) As Boolean
        Dim objSalvData As Utility.ClsBusSalvataggio = Nothing
        Dim dtRigheEliminate As DataTable = Nothing
        Dim dtRighePresenti As DataTable = Nothing
        Dim dtRigDaElab As DataTable = Nothing
        Dim ocoCRM_OfferteRighe As CLECRGSOF = Nothing

        ' The setting is read case-insensitively and trimmed. "N" skips the update, "C" asks the
        ' user first, and any other value updates without asking. Skipping still returns True.
        If sAggiornaRigheOfferte.ToString().ToUpper().Trim() = "N" Then
            Return True
        End If

        If sAggiornaRigheOfferte.ToString().ToUpper().Trim() = "C" Then
            If Me.GestMessaggi("MSG_YESNO", False, "Si desidera aggiornare le informazioni contenute nelle righe dell'offerta in Business File?").RetValue = "NO" Then
                Return True
            End If
        End If
        Try
            ocoCRM_OfferteRighe = Me.Entity
            If Not IsModuloIntegrazioneAbilitato Or Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then
                Return False
            End If

            If Not CRM_OfferteRighe_GetRigheConDocAssociati(numOfferta, versOfferta, dtRighePresenti, dtRigheEliminate) Then
                Return False
            End If

            If Not dtRighePresenti Is Nothing Then
                dtRigDaElab = New DataTable
                ' A one-row working table with the CRM schema is needed because
                ' CRM_OfferteRighe_CreaArrayValoriChiavi reads only Rows(0) when bAllRighe is
                ' False.
                dtRigDaElab = dtRighePresenti.Clone
                For Each dwRigheGestRif As DataRow In dtRighePresenti.Rows
                    objSalvData = New Utility.ClsBusSalvataggio
                    ' Cleared before each import so that Rows(0) is always the current line and
                    ' never an earlier one.
                    dtRigDaElab.Clear()
                    dtRigDaElab.ImportRow(dwRigheGestRif)
                    CRM_OfferteRighe_CreaArrayValoriChiavi(False, False, False, numOfferta, versOfferta, dtRigDaElab, objSalvData)
                    AggiornaDati("CRM_OFFERTE_RIG", objSalvData)
                    ' The key builder assigns a fresh ClsBusSalvataggio to its ByRef argument, so
                    ' this second call gives the mapping update a new key set built from the same
                    ' row.
                    CRM_OfferteRighe_CreaArrayValoriChiavi(False, False, False, numOfferta, versOfferta, dtRigDaElab, objSalvData)
                    ' The mapping is chosen by type and series of the offer head, with "*" as the
                    ' fourth selector.
                    AggiornamentoMappatura("CRM_OFFERTE_RIG", NTSCStr(ocoCRM_OfferteRighe.dsShared.Tables("TESTA").Rows(0)("et_tipork")), NTSCStr(ocoCRM_OfferteRighe.dsShared.Tables("TESTA").Rows(0)("et_serie")), "*", objSalvData)
                Next
            End If
            Return True
        Catch ex As Exception
            Me.GestException(ex)
        End Try
    End Function

#End Region

#Region "Arch."

    ''' <summary>
    ''' Builds the archive keys for a whole offer from its head table and body table. Both come from
    ''' the caller and not from the entity, and dtTesta must have at least one row.
    ''' </summary>
    Public Overridable Function CRM_Offerte_CreaArrayValoriChiavi(ByVal bVisualizzazione As Boolean, ByVal dtTesta As DataTable, ByVal dtCorpo As DataTable, ByRef informazioniSalvataggio As Utility.ClsBusSalvataggio) As Boolean
        Dim dtCorpoSenzaRipet As DataTable = Nothing
        Dim arrCampiChiaveDistinct() As String = Nothing
        Dim iCodClie As Integer = Nothing
        Dim VisualizzaPrezzoArt As Boolean = Nothing
        Dim AreaEvasione As Boolean = Nothing
        Dim RigheCommentoInFondo As Boolean = Nothing
        Dim ChiaviTestata As Boolean = Nothing
        Dim ChiaviCorpo As Boolean = Nothing

        Try
            'controlli iniziali
            If Not Me.Test_BusinessFile Then
                Return False
            End If
            ' Prices are shown only when the all-versions setting is on and the call is for
            ' viewing.
            VisualizzaPrezzoArt = Me.bVisualizzaDocTutteVersioniOfferteCRM And bVisualizzazione

            informazioniSalvataggio = New Utility.ClsBusSalvataggio()
            ' Resolves the customer linked to the offer's lead. A failed lookup aborts the whole
            ' key build.
            If Not ocldHhBusF.Lead_GetClienteAssociato(NTSCStr(dtTesta.Rows(0)("codditt")), NTSCInt(dtTesta.Rows(0)("et_codlead")), iCodClie) Then
                Return False
            End If
            ' The body is reduced to one row per ec_codart, so an article repeated on several
            ' lines adds its keys only once.
            ReDim arrCampiChiaveDistinct(0)
            arrCampiChiaveDistinct(0) = "ec_codart"
            'prende le righe distinct
            dtCorpoSenzaRipet = GetDistinctDataTable(dtCorpo, arrCampiChiaveDistinct)

            If bVisualizzazione Then
                If Not VisualizzazioneForzataDocAltriElementi("BSCRGSOF", AreaEvasione, RigheCommentoInFondo, ChiaviTestata, ChiaviCorpo, ChiaviTestata, ChiaviTestata) Then
                    Return False
                End If
            End If

            If Not CLEHHCRAR.CRM_Offerte_CreazioneChiaviSalvataggio(oApp.Db.Nome, NTSCStr(dtTesta.Rows(0)("codditt")), NTSCStr(dtTesta.Rows(0)("et_tipork")), NTSCInt(dtTesta.Rows(0)("et_anno")), NTSCStr(dtTesta.Rows(0)("et_serie")), NTSCInt(dtTesta.Rows(0)("et_numdoc")), NTSCInt(dtTesta.Rows(0)("et_vers")), NTSCInt(dtTesta.Rows(0)("et_codlead")), iCodClie, dtCorpoSenzaRipet, VisualizzaPrezzoArt, ChiaviCorpo, AreaEvasione, RigheCommentoInFondo, informazioniSalvataggio.ListaInfoSalvataggio) Then
                Return False
            End If


            Return True
        Catch ex As Exception
            Me.GestException(ex)
        End Try

    End Function

    ''' <summary>
    ''' Builds the archive keys for one offer line (bAllRighe False, using Rows(0) of dtRiga) or for
    ''' all lines of an offer (bAllRighe True). bNew switches the document number to the id reserved
    ''' for lines of unsaved documents.
    ''' </summary>
    Public Overridable Function CRM_OfferteRighe_CreaArrayValoriChiavi(ByVal bAllRighe As Boolean, ByVal bNew As Boolean, ByVal bVisualizzazione As Boolean, ByVal numOffertaInEsame As Integer, ByVal versOffertaInEsame As Integer, ByVal dtRiga As DataTable, ByRef informazioniSalvataggio As Utility.ClsBusSalvataggio) As Boolean
        Dim codArt As String = ""
        Dim ocoCRM_OfferteRighe As CLECRGSOF = Nothing
        Dim numOfferta As Integer = 0
        Dim versOfferta As Integer = 0
        Dim collegaTestateRighe As Boolean = True
        Dim iCodClie As Integer = Nothing
        Dim VisualizzazioneTutteVersioni As Boolean = Nothing
        Dim AreaEvasione As Boolean = Nothing
        Dim RigheCommentoInFondo As Boolean = Nothing

        Try
            'controlli iniziali
            If Not Me.Test_BusinessFile Then
                Return False
            End If

            ' Head-to-line linking is kept only for existing documents. A new document always gets
            ' False here.
            collegaTestateRighe = Me.bCollegaTestateConRighe And Not bNew
            ' The all-versions view applies only to single-line keys built for viewing.
            VisualizzazioneTutteVersioni = Me.bVisualizzaDocTutteVersioniOfferteCRM And Not bAllRighe And bVisualizzazione

            informazioniSalvataggio = New Utility.ClsBusSalvataggio()
            ocoCRM_OfferteRighe = Me.Entity
            ' The entity head must be loaded, because every key below takes company, type, year
            ' and series from its first row.
            If ocoCRM_OfferteRighe.dsShared Is Nothing OrElse ocoCRM_OfferteRighe.dsShared.Tables.Count = 0 OrElse ocoCRM_OfferteRighe.dsShared.Tables("TESTA").Rows.Count = 0 Then
                Return False
            End If

            If Not bAllRighe Then
                If dtRiga Is Nothing OrElse dtRiga.Rows.Count = 0 Then
                    Return False
                End If
            End If

            If Not bNew Then
                numOfferta = numOffertaInEsame
                versOfferta = versOffertaInEsame
            Else
                ' The id for new documents is fetched lazily, only when it is still 0, and then
                ' reused on later calls. The version still comes from the head's et_vers.
                If Me.IdArchRighePerDocNuovi = 0 Then
                    If Not Me.GetIdArchRighePerDocNuovi Then
                        Return False
                    End If
                End If
                numOfferta = Me.IdArchRighePerDocNuovi
                versOfferta = NTSCInt(ocoCRM_OfferteRighe.dsShared.Tables("TESTA").Rows(0)("et_vers"))
            End If

            If bVisualizzazione Then
                If Not VisualizzazioneForzataDocAltriElementi("BSCRGSOF", RigheCommentoInFondo, AreaEvasione, RigheCommentoInFondo, RigheCommentoInFondo, RigheCommentoInFondo, RigheCommentoInFondo) Then
                    Return False
                End If
            End If


            If Not bAllRighe Then
                'only one row
                codArt = NTSCStr(dtRiga.Rows(0)("mo_codart"))
                If Not ocldHhBusF.Lead_GetClienteAssociato(NTSCStr(ocoCRM_OfferteRighe.dsShared.Tables("TESTA").Rows(0)("codditt")), NTSCInt(ocoCRM_OfferteRighe.dsShared.Tables("TESTA").Rows(0)("et_codlead")), iCodClie) Then
                    Return False
                End If
                If Not CLEHHCRAR.CRM_OfferteRiga_CreazioneChiaviSalvataggio(oApp.Db.Nome, NTSCStr(ocoCRM_OfferteRighe.dsShared.Tables("TESTA").Rows(0)("codditt")), NTSCStr(ocoCRM_OfferteRighe.dsShared.Tables("TESTA").Rows(0)("et_tipork")), NTSCInt(ocoCRM_OfferteRighe.dsShared.Tables("TESTA").Rows(0)("et_anno")), NTSCStr(ocoCRM_OfferteRighe.dsShared.Tables("TESTA").Rows(0)("et_serie")), numOfferta, versOfferta, NTSCInt(dtRiga.Rows(0)("mo_riga")), NTSCInt(ocoCRM_OfferteRighe.dsShared.Tables("TESTA").Rows(0)("et_codlead")), iCodClie, codArt, collegaTestateRighe, VisualizzazioneTutteVersioni, AreaEvasione, informazioniSalvataggio.ListaInfoSalvataggio) Then
                    Return False
                End If
            Else
                ' The all-lines keys need only the head fields plus number and version. Lead,
                ' customer and article are not used.
                If Not CLEHHCRAR.CRM_OfferteRigaAll_CreazioneChiaviSalvataggio(oApp.Db.Nome, NTSCStr(ocoCRM_OfferteRighe.dsShared.Tables("TESTA").Rows(0)("codditt")), NTSCStr(ocoCRM_OfferteRighe.dsShared.Tables("TESTA").Rows(0)("et_tipork")), NTSCInt(ocoCRM_OfferteRighe.dsShared.Tables("TESTA").Rows(0)("et_anno")), NTSCStr(ocoCRM_OfferteRighe.dsShared.Tables("TESTA").Rows(0)("et_serie")), numOfferta, versOfferta, informazioniSalvataggio.ListaInfoSalvataggio) Then
                    Return False
                End If
            End If
            Return True
        Catch ex As Exception
            Me.GestException(ex)
        End Try

    End Function

    ''' <summary>
    ''' Builds filing keys for one offer line. All values come from the line row's own mo_ fields,
    ''' so the entity head is not needed.
    ''' </summary>
    Public Overridable Function CRM_OfferteRighe_CreaArrayValoriChiavi_Fascicolo(ByVal dtRiga As DataTable, ByRef informazioniSalvataggio As Utility.ClsBusSalvataggio) As Boolean

        Try
            'controlli iniziali
            If Not Me.Test_BusinessFile Then
                Return False
            End If

            If dtRiga Is Nothing OrElse dtRiga.Rows.Count = 0 Then
                Return False
            End If

            informazioniSalvataggio = New Utility.ClsBusSalvataggio()

            ' Only the first row of dtRiga is used, and the line version mo_vers is not part of
            ' these keys.
            If Not CLEHHCRAR.CRM_OfferteRiga_CreazioneChiaviFascicolazione(oApp.Db.Nome,
                                                        NTSCStr(dtRiga.Rows(0)("codditt")),
                                                        NTSCStr(dtRiga.Rows(0)("mo_tipork")),
                                                        NTSCInt(dtRiga.Rows(0)("mo_anno")),
                                                        NTSCStr(dtRiga.Rows(0)("mo_serie")),
                                                        NTSCInt(dtRiga.Rows(0)("mo_numord")),
                                                        NTSCInt(dtRiga.Rows(0)("mo_riga")),
                                                        informazioniSalvataggio.ListaInfoSalvataggio) Then
                Return False
            End If

            Return True
        Catch ex As Exception
            Me.GestException(ex)
        End Try

    End Function

#End Region

#Region "Archiviazione automatica"

    ''' <summary>
    ''' Archives the current offer automatically. It first checks that an automatic archiving setup
    ''' exists for the head's type and series, then generates the PDF attachments, then hands both
    ''' to the archiving routine.
    ''' </summary>
    Public Overridable Function CRM_Offerte_ArchiviazioneAutomatica(ByVal informazioniSalvataggio As Utility.ClsBusSalvataggio, ByVal bArchiviazioneMassiva As Boolean, ByRef strErrore As String) As Boolean
        Dim idParametroArch As Integer = 0
        Dim arrAllegati() As String = Nothing
        Dim oCRM_OfferteTesta As CLECRGSOF = Nothing

        Try

            If Not Test_BusinessFile() Then
                Return False
            End If

            oCRM_OfferteTesta = Me.Entity

            'controllo se esiste un'archiviazione automatica definita per questo documento
            If Not ArchiviazioneAutomaticaPossibile("CRM_OFFERTE", NTSCStr(oCRM_OfferteTesta.dsShared.Tables("TESTA").Rows(0)("et_tipork")), NTSCStr(oCRM_OfferteTesta.dsShared.Tables("TESTA").Rows(0)("et_serie")), "*", idParametroArch, bArchiviazioneMassiva) Then
                ' This is the only error text set here; later failures rely on
                ' EseguiArchiviazioneAutomatica or on GestException.
                strErrore = "Archiviazione automatica non impostata per il tipo documento in esame"
                Return False
            End If

            ' The generated PDF files come back in arrAllegati and are archived as attachments of
            ' the offer.
            If Not CRM_Offerte_GeneraPDF(arrAllegati) Then
                Return False
            End If
            If Not EseguiArchiviazioneAutomatica("CRM_OFFERTE", NTSCStr(oCRM_OfferteTesta.dsShared.Tables("TESTA").Rows(0)("et_tipork")), NTSCStr(oCRM_OfferteTesta.dsShared.Tables("TESTA").Rows(0)("et_serie")), "*", informazioniSalvataggio, idParametroArch, arrAllegati, bArchiviazioneMassiva, strErrore) Then
                Return False
            End If

            Return True
        Catch ex As Exception
            Me.GestException(ex)
        End Try
    End Function

#End Region

#End Region

End Class
