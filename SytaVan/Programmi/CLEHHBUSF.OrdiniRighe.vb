' Keeps the data tied to the lines (ORDINI_RIGHE) of the order loaded in the entity aligned with
' the integration side. The deletion, update and mapping methods get the affected lines from
' OrdiniRighe_GetRigheConDocAssociati, build one save structure per line, and pass it to
' CancellaDati, CancellaDatiNonProprietari, AggiornaDati or AggiornamentoMappatura. The offer
' methods re-read the order's lines and call AssociazioneTardiva for lines with a positive
' mo_oqnum. Key lists come from the CreaArrayValoriChiavi methods, which read the first row of the
' shared TESTA table, so that table must be loaded first. Every method sends exceptions to
' GestException; if control then leaves the Catch, the Boolean result is its default, False.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient

Imports SytaVan.CLN__STD
Imports SytaVan.CLDDOCUM
Imports SytaVan.CLN_DOCUM_STRU
Imports SytaVan.CLA__DATA
Imports SytaVan.CLEHHPROB
Imports SytaVan.CLDHHBUSF

Partial Public Class CLEHHBUSF
    Inherits CLE__BASN

#Region " Dichiarazioni "

#End Region

#Region " Aggiornamento Dati Offerta "

    ''' <summary>
    ''' Deletes the ORDINI_RIGHE data of each line in the second table from
    ''' OrdiniRighe_GetRigheConDocAssociati, making one CancellaDati call per line. It returns False
    ''' when a module check or the lookup fails, and True once the loop ends, whatever each call
    ''' returned.
    ''' </summary>
    Public Overridable Function OrdiniRighe_CancellazioneRigheRimosse() As Boolean

        Dim drTmp As DataRow
        Dim bRet As Boolean
        Dim infoSalvataggio As Utility.ClsBusSalvataggio = Nothing
        Dim listaInfoSalvataggio As Utility.ClsInfoSalvataggio = Nothing
        Dim dtRigheConDoc As DataTable = Nothing
        Dim dtRigheConDocDistinct As DataTable = Nothing

        Try
            ' Or, not OrElse, so both module properties are read every time; either one being
            ' False ends the method with False.
            If Me.IsModuloIntegrazioneAbilitato = False Or Me.IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive = False Then
                Return False
            End If

            'Reperisco le righe con documenti collegati
            If Me.OrdiniRighe_GetRigheConDocAssociati(dtRigheConDocDistinct, dtRigheConDoc) = False Then Return False

            'Ciclo sulle righe con documenti collegati ed effettuo le cancellazioni
            If dtRigheConDoc Is Nothing = False Then
                '----
                For Each drTmp In dtRigheConDoc.Rows
                    '----
                    infoSalvataggio = New Utility.ClsBusSalvataggio
                    ' A new save structure per row means each CancellaDati call carries exactly
                    ' one principal entry, keyed to a single line.
                    infoSalvataggio.ListaInfoSalvataggio = New List(Of Utility.ClsInfoSalvataggio)

                    '----
                    listaInfoSalvataggio = New Utility.ClsInfoSalvataggio
                    listaInfoSalvataggio.bPrincipale = True
                    listaInfoSalvataggio.TabellaGestionale = "movord"
                    listaInfoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
                    ' The line is identified by the company database name plus codditt, mo_tipork,
                    ' mo_anno, mo_serie, mo_numord and mo_riga, each converted with NTSCStr. The
                    ' dictionary is new for each row, so these Add calls cannot collide on a key.
                    listaInfoSalvataggio.ListCampiValore.Add("AziendaBusiness", DirectCast(oApp.Db, CLA__DBAS).Nome)
                    listaInfoSalvataggio.ListCampiValore.Add("codditt", NTSCStr(drTmp.Item("codditt")))
                    listaInfoSalvataggio.ListCampiValore.Add("mo_tipork", NTSCStr(drTmp.Item("mo_tipork")))
                    listaInfoSalvataggio.ListCampiValore.Add("mo_anno", NTSCStr(drTmp.Item("mo_anno")))
                    listaInfoSalvataggio.ListCampiValore.Add("mo_serie", NTSCStr(drTmp.Item("mo_serie")))
                    listaInfoSalvataggio.ListCampiValore.Add("mo_numord", NTSCStr(drTmp.Item("mo_numord")))
                    listaInfoSalvataggio.ListCampiValore.Add("mo_riga", NTSCStr(drTmp.Item("mo_riga")))

                    infoSalvataggio.ListaInfoSalvataggio.Add(listaInfoSalvataggio)

                    'effettuo la cancellazione della riga
                    bRet = Me.CancellaDati("ORDINI_RIGHE", infoSalvataggio)

                Next
                '----
            End If

            Return True

        Catch ex As Exception
            Me.GestException(ex)
        End Try

    End Function

    ''' <summary>
    ''' Runs the same per-row loop as the deletion above but targets CRM_OFFERTE_RIG through
    ''' CancellaDatiNonProprietari, and is gated by bCollegaRigheOffertaImpegno. Here disabled
    ''' modules or a False flag count as success (True); only a failed line lookup returns False.
    ''' </summary>
    Public Overridable Function OrdiniRigheDatiNonProprietari_CancellazioneRigheRimosse() As Boolean

        Dim drTmp As DataRow
        Dim bRet As Boolean
        Dim infoSalvataggio As Utility.ClsBusSalvataggio = Nothing
        Dim listaInfoSalvataggio As Utility.ClsInfoSalvataggio = Nothing
        Dim dtRigheConDoc As DataTable = Nothing
        Dim dtRigheConDocDistinct As DataTable = Nothing

        Try
            If Me.IsModuloIntegrazioneAbilitato = False Or Me.IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive = False Then
                Return True
            End If

            If bCollegaRigheOffertaImpegno = False Then
                Return True

            End If

            'Reperisco le righe con documenti collegati
            If Me.OrdiniRighe_GetRigheConDocAssociati(False, dtRigheConDocDistinct, dtRigheConDoc) = False Then Return False

            'Ciclo sulle righe con documenti collegati ed effettuo le cancellazioni
            If dtRigheConDoc Is Nothing = False Then
                '----
                For Each drTmp In dtRigheConDoc.Rows
                    '----
                    infoSalvataggio = New Utility.ClsBusSalvataggio
                    infoSalvataggio.ListaInfoSalvataggio = New List(Of Utility.ClsInfoSalvataggio)

                    '----
                    listaInfoSalvataggio = New Utility.ClsInfoSalvataggio
                    listaInfoSalvataggio.bPrincipale = True
                    listaInfoSalvataggio.TabellaGestionale = "movord"
                    listaInfoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
                    listaInfoSalvataggio.ListCampiValore.Add("AziendaBusiness", DirectCast(oApp.Db, CLA__DBAS).Nome)
                    listaInfoSalvataggio.ListCampiValore.Add("codditt", NTSCStr(drTmp.Item("codditt")))
                    listaInfoSalvataggio.ListCampiValore.Add("mo_tipork", NTSCStr(drTmp.Item("mo_tipork")))
                    listaInfoSalvataggio.ListCampiValore.Add("mo_anno", NTSCStr(drTmp.Item("mo_anno")))
                    listaInfoSalvataggio.ListCampiValore.Add("mo_serie", NTSCStr(drTmp.Item("mo_serie")))
                    listaInfoSalvataggio.ListCampiValore.Add("mo_numord", NTSCStr(drTmp.Item("mo_numord")))
                    listaInfoSalvataggio.ListCampiValore.Add("mo_riga", NTSCStr(drTmp.Item("mo_riga")))

                    infoSalvataggio.ListaInfoSalvataggio.Add(listaInfoSalvataggio)

                    bRet = Me.CancellaDatiNonProprietari("CRM_OFFERTE_RIG", infoSalvataggio)

                Next
                '----
            End If

            Return True

        Catch ex As Exception
            Me.GestException(ex)
        End Try

    End Function

    ''' <summary>
    ''' For each line in the first (distinct) table from OrdiniRighe_GetRigheConDocAssociati,
    ''' updates its ORDINI_RIGHE data and then refreshes its mapping, using the document type and
    ''' series from the first TESTA row.
    ''' </summary>
    Public Overridable Function OrdiniRighe_AggiornamentoDati() As Boolean

        Dim drTmp As DataRow
        Dim infoSalvataggio As Utility.ClsBusSalvataggio = Nothing
        Dim dtRigheConDoc As DataTable = Nothing
        Dim dtRigheConDocDistinct As DataTable = Nothing
        Dim dtRiga As DataTable = Nothing
        Dim cle As CLEORGSOR = Nothing

        Try
            ' DirectCast throws if Entity is not a CLEORGSOR, which sends control to the Catch
            ' before any module check runs.
            cle = DirectCast(Me.Entity, CLEORGSOR)

            If Me.IsModuloIntegrazioneAbilitato = False Or Me.IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive = False Then
                Return False
            End If

            'Reperisco le righe con documenti collegati
            If Me.OrdiniRighe_GetRigheConDocAssociati(dtRigheConDocDistinct, dtRigheConDoc) = False Then Return False

            'Ciclo sulle righe con documenti collegati ed effettuo gli aggiornamenti
            If dtRigheConDocDistinct Is Nothing = False Then
                '----
                dtRiga = New DataTable
                ' Clone copies only the column schema, so dtRiga starts empty with the same
                ' columns as the distinct table.
                dtRiga = dtRigheConDocDistinct.Clone
                '----
                For Each drTmp In dtRigheConDocDistinct.Rows

                    '----
                    infoSalvataggio = New Utility.ClsBusSalvataggio

                    ' Clear followed by ImportRow leaves exactly one row in dtRiga, which
                    ' OrdiniRighe_CreaArrayValoriChiavi reads as Rows(0). In single-line mode an
                    ' empty table would make it return False.
                    dtRiga.Clear()
                    dtRiga.ImportRow(drTmp)

                    ' The three False flags mean not for display, single-line mode and an existing
                    ' document, so the record id is the TESTA number rather than
                    ' IdArchRighePerDocNuovi.
                    Me.OrdiniRighe_CreaArrayValoriChiavi(False, False, False, dtRiga, infoSalvataggio)

                    'effettuo l'aggiornamento della riga
                    Me.AggiornaDati("ORDINI_RIGHE", infoSalvataggio)

                    ' The builder assigns a new ClsBusSalvataggio to its ByRef argument. The
                    ' mapping step therefore receives keys rebuilt from dtRiga, not the object
                    ' passed to AggiornaDati.
                    Me.OrdiniRighe_CreaArrayValoriChiavi(False, False, False, dtRiga, infoSalvataggio)

                    ' Document type and series come from the first TESTA row, with "*" as the
                    ' fourth argument, matching the calls in Ordini_ArchiviazioneAutomatica.
                    Me.AggiornamentoMappatura("ORDINI_RIGHE", NTSCStr(CType(cle, CLEMGDOCU).dsShared.Tables("TESTA").Rows(0).Item("et_tipork")), NTSCStr(CType(cle, CLEMGDOCU).dsShared.Tables("TESTA").Rows(0).Item("et_serie")), "*", infoSalvataggio)

                Next
                '----
            End If

            Return True

        Catch ex As Exception
            Me.GestException(ex)
        End Try

    End Function

    ''' <summary>
    ''' Re-reads the current order's lines through ocldHhBusF.Ordini_GetRighe. For each line with a
    ''' positive mo_oqnum, it builds keys and calls AssociazioneTardiva on CRM_OFFERTE. When
    ''' bCollegaTestaOffertaImpegno is False it returns True at once.
    ''' </summary>
    Public Overridable Function OrdiniRighe_OfferteTestateAggiornamentoDati() As Boolean

        Dim drTmp As DataRow
        Dim infoSalvataggio As Utility.ClsBusSalvataggio = Nothing
        Dim dtRigheCollegate As DataTable = Nothing
        Dim cle As CLEORGSOR = Nothing

        Try

            ' The flag is checked before the cast and the module checks. A disabled link returns
            ' True even when the modules are off, while an enabled link with disabled modules
            ' returns False.
            If bCollegaTestaOffertaImpegno = False Then
                Return True
            End If

            cle = DirectCast(Me.Entity, CLEORGSOR)

            '----
            If Me.IsModuloIntegrazioneAbilitato = False Or Me.IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive = False Then
                Return False
            End If
            '----

            'Reperisco le righe collegate con l offerta che devono essere aggiornate
            dtRigheCollegate = Me.ocldHhBusF.Ordini_GetRighe _
                   (NTSCStr(CType(cle, CLEMGDOCU).dsShared.Tables("TESTA").Rows(0).Item("codditt")),
                    NTSCStr(CType(cle, CLEMGDOCU).dsShared.Tables("TESTA").Rows(0).Item("et_tipork")),
                    NTSCInt(CType(cle, CLEMGDOCU).dsShared.Tables("TESTA").Rows(0).Item("et_anno")),
                    NTSCStr(CType(cle, CLEMGDOCU).dsShared.Tables("TESTA").Rows(0).Item("et_serie")),
                    Me.DocMag_Ordini_Testa_GetCampoNumero(CType(cle, CLEMGDOCU).dsShared.Tables("TESTA").Rows(0)))


            ' A Nothing result or zero lines leaves nothing to associate and counts as success.
            If dtRigheCollegate Is Nothing OrElse dtRigheCollegate.Rows.Count = 0 Then
                Return True
            End If
            Dim dtTestaDoc As DataTable = CType(cle, CLEMGDOCU).dsShared.Tables("TESTA")
            Dim sCodDittaDoc As String = NTSCStr(CType(cle, CLEMGDOCU).dsShared.Tables("TESTA").Rows(0).Item("codditt"))

            '----
            infoSalvataggio = New Utility.ClsBusSalvataggio
            infoSalvataggio.ListaInfoSalvataggio = New List(Of Utility.ClsInfoSalvataggio)

            If dtRigheCollegate Is Nothing = False Then
                '----
                For Each drTmp In dtRigheCollegate.Rows

                    'riporto le info da salvare
                    infoSalvataggio = New Utility.ClsBusSalvataggio
                    infoSalvataggio.ListaInfoSalvataggio = New List(Of Utility.ClsInfoSalvataggio)

                    ' Only lines with mo_oqnum above zero are processed. For example, mo_oqnum 0
                    ' makes no call, while mo_oqnum 3 goes on to the key builder.
                    If drTmp.Item("mo_oqnum") > 0 Then
                        'Determino le info per la riga offerta/impegno da aggiornare
                        If Ordini_CreaArrayValoriChiavi_PerAssociazioneTardiva_RigheOfferte(infoSalvataggio.ListaInfoSalvataggio, sCodDittaDoc, drTmp) = True Then
                            ' Called only when the builder reports True, each time with the fresh
                            ' infoSalvataggio created for this line.
                            Me.AssociazioneTardiva("CRM_OFFERTE", infoSalvataggio, True)
                        End If
                    End If

                Next
                '----
            End If

            Return True

        Catch ex As Exception
            Me.GestException(ex)
        End Try

    End Function

    ''' <summary>
    ''' Follows the same flow as the header variant above, but is gated by
    ''' bCollegaRigheOffertaImpegno. It builds keys with
    ''' OrdiniRighe_CreaArrayValoriChiavi_PerAssociazioneTardiva_RigheOfferte and associates each
    ''' qualifying line with CRM_OFFERTE_RIG.
    ''' </summary>
    Public Overridable Function OrdiniRighe_OfferteRigheAggiornamentoDati() As Boolean

        Dim drTmp As DataRow
        Dim infoSalvataggio As Utility.ClsBusSalvataggio = Nothing
        Dim dtRigheCollegate As DataTable = Nothing
        Dim cle As CLEORGSOR = Nothing

        Try

            If bCollegaRigheOffertaImpegno = False Then
                Return True
            End If

            cle = DirectCast(Me.Entity, CLEORGSOR)

            '----
            If Me.IsModuloIntegrazioneAbilitato = False Or Me.IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive = False Then
                Return False
            End If
            '----

            'Reperisco le righe collegate con l offerta che devono essere aggiornate
            dtRigheCollegate = Me.ocldHhBusF.Ordini_GetRighe _
                   (NTSCStr(CType(cle, CLEMGDOCU).dsShared.Tables("TESTA").Rows(0).Item("codditt")),
                    NTSCStr(CType(cle, CLEMGDOCU).dsShared.Tables("TESTA").Rows(0).Item("et_tipork")),
                    NTSCInt(CType(cle, CLEMGDOCU).dsShared.Tables("TESTA").Rows(0).Item("et_anno")),
                    NTSCStr(CType(cle, CLEMGDOCU).dsShared.Tables("TESTA").Rows(0).Item("et_serie")), Me.DocMag_Ordini_Testa_GetCampoNumero(CType(cle, CLEMGDOCU).dsShared.Tables("TESTA").Rows(0)))

            If dtRigheCollegate Is Nothing OrElse dtRigheCollegate.Rows.Count = 0 Then
                Return True
            End If

            If dtRigheCollegate Is Nothing = False Then

                ' codditt is read once before the loop and passed to every builder call.
                Dim sCodDittaDoc As String = NTSCStr(CType(cle, CLEMGDOCU).dsShared.Tables("TESTA").Rows(0).Item("codditt"))

                For Each drTmp In dtRigheCollegate.Rows

                    'riporto le info da salvare
                    infoSalvataggio = New Utility.ClsBusSalvataggio
                    infoSalvataggio.ListaInfoSalvataggio = New List(Of Utility.ClsInfoSalvataggio)

                    If drTmp.Item("mo_oqnum") > 0 Then

                        'Determino le info per la riga offerta/impegno da aggiornare
                        If Me.OrdiniRighe_CreaArrayValoriChiavi_PerAssociazioneTardiva_RigheOfferte(infoSalvataggio.ListaInfoSalvataggio, sCodDittaDoc, drTmp) = True Then
                            Me.AssociazioneTardiva("CRM_OFFERTE_RIG", infoSalvataggio, True)
                        End If

                    End If

                Next

            End If

            Return True

        Catch ex As Exception
            Me.GestException(ex)
        End Try

    End Function

#End Region

#Region " Impostazione Chiavi Esterne Salvataggio "

    ''' <summary>
    ''' Builds the header-level key list. It reads column tables from the body via
    ''' GetDistinctDataTable on ec_codart, ec_commeca and ec_codcena, header values from dtTesta's
    ''' first row, the display link flags and a lead list. It passes them all to
    ''' CLEHHCRAR.Ordini_CreazioneChiaviSalvataggio, which fills
    ''' informazioniSalvataggio.ListaInfoSalvataggio.
    ''' </summary>
    Public Overridable Function Ordini_CreaArrayValoriChiavi(ByVal bPerVisualizzazione As Boolean, ByVal dtTesta As DataTable, ByVal dtCorpo As DataTable, ByRef informazioniSalvataggio As Utility.ClsBusSalvataggio) As Boolean

        Dim dtTipoRigaCodiceArticolo As DataTable
        Dim dtTipoRigaCommessa As DataTable
        Dim bCollegaTestataCommessa As Boolean = False
        Dim bCollegaTestataArticoliRaggruppati As Boolean = False
        Dim bCollegaRigheAEsistenza As Boolean = False
        Dim dtTipoRigaCentroRicavo As DataTable
        Dim bCollegaRigheACentroRicavo As Boolean = False
        Dim sCodditta As String = ""
        Dim nCodConto As Integer = 0
        Dim nCodDest As Integer = 0
        Dim nTipoCommessaTesta As Integer = 0
        Dim nCodCentroRicavoTesta As Integer = 0
        Dim bCollegaDocumentoClienti As Boolean = False
        Dim bCollegaDocumentoClientieleads As Boolean = False
        Dim bCollegaDocumentoLeads As Boolean = False
        Dim lstLeads As List(Of Integer) = Nothing

        Try
            '----
            If Me.Test_BusinessFile = False Then Return False
            '----

            'Inizializzo le strutture dati
            informazioniSalvataggio = New Utility.ClsBusSalvataggio

            'Per determinare le chiavi da salvare devo considerare le seguenti tipologie di riga
            '- Articolo
            '- Articolo raggruppato
            '- commessa
            '- centro di ricavo

            'Tipologia di righe articolo/articolo raggruppato
            Dim arrstrColList As String() = New String(0) {}
            arrstrColList(0) = "ec_codart"
            ' Each call gets a one-element column array, so each result table is based on a single
            ' body column.
            dtTipoRigaCodiceArticolo = Me.GetDistinctDataTable(dtCorpo, arrstrColList)

            'Tipologia di righe commessa
            arrstrColList = New String(0) {}
            arrstrColList(0) = "ec_commeca"
            dtTipoRigaCommessa = Me.GetDistinctDataTable(dtCorpo, arrstrColList)

            'Tipologia di righe centro_ricavo
            arrstrColList = New String(0) {}
            arrstrColList(0) = "ec_codcena"
            dtTipoRigaCentroRicavo = Me.GetDistinctDataTable(dtCorpo, arrstrColList)

            ' Only the first header row is read; an empty dtTesta throws here and ends in the
            ' Catch.
            sCodditta = NTSCStr(dtTesta.Rows(0)("codditt"))
            nCodConto = NTSCInt(dtTesta.Rows(0)("et_conto"))
            nCodDest = NTSCInt(dtTesta.Rows(0)("et_coddest"))
            nTipoCommessaTesta = NTSCInt(dtTesta.Rows(0)("et_commeca"))
            nCodCentroRicavoTesta = NTSCInt(dtTesta.Rows(0)("et_codcena"))

            ' When not for display, every link flag stays False, so key creation gets no forced
            ' links and bCollegaDocumentoClientieleads stays False.
            If bPerVisualizzazione = True Then
                If Me.VisualizzazioneForzataDocAltriElementi("BSORGSOR", bCollegaTestataCommessa, bCollegaTestataArticoliRaggruppati, bCollegaRigheAEsistenza, bCollegaDocumentoClienti, bCollegaDocumentoLeads, bCollegaRigheACentroRicavo) = True Then

                    ' True if either flag is True; for example, clients True and leads False gives
                    ' True.
                    bCollegaDocumentoClientieleads = bCollegaDocumentoClienti Or bCollegaDocumentoLeads

                Else
                    Return False
                End If
            End If

            ' GetListaLeads fills lstLeads from company, account and destination; if it fails, no
            ' keys are created.
            If Me.GetListaLeads(sCodditta, nCodConto, nCodDest, bPerVisualizzazione, bCollegaDocumentoClienti, bCollegaDocumentoLeads, lstLeads) = False Then Return False

            'Determino le chiavi sulla base della possibile chiave composta in CRM
            If CLEHHCRAR.Ordini_CreazioneChiaviSalvataggio(DirectCast(oApp.Db, CLA__DBAS).Nome, sCodditta, NTSCStr(dtTesta.Rows(0)("et_tipork")), NTSCInt(dtTesta.Rows(0)("et_anno")), NTSCStr(dtTesta.Rows(0)("et_serie")), Me.DocMag_Ordini_Testa_GetCampoNumero(dtTesta.Rows(0)), nCodConto, lstLeads, nTipoCommessaTesta, nCodCentroRicavoTesta, bCollegaTestataCommessa, bCollegaTestataArticoliRaggruppati, bCollegaRigheAEsistenza, bCollegaRigheACentroRicavo, bCollegaDocumentoClientieleads, dtTipoRigaCodiceArticolo, dtTipoRigaCommessa, dtTipoRigaCentroRicavo, informazioniSalvataggio.ListaInfoSalvataggio) = False Then Return False

            Return True

        Catch ex As Exception
            Me.GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Builds line keys either for one line (bAllRighe False, from dtRiga's first row) or for all
    ''' lines of the document (bAllRighe True, from header data and record id only). In both cases
    ''' it fills informazioniSalvataggio.ListaInfoSalvataggio through CLEHHCRAR.
    ''' </summary>
    Public Overridable Function OrdiniRighe_CreaArrayValoriChiavi(ByVal bPerVisualizzazione As Boolean, _
                                                            ByVal bAllRighe As Boolean, _
                                                            ByVal bNew As Boolean, _
                                                            ByVal dtRiga As DataTable, _
                                                            ByRef informazioniSalvataggio As Utility.ClsBusSalvataggio) As Boolean
        Dim cle As CLEORGSOR
        Dim sCodArticolo As String = ""
        Dim nCodCommessa As Integer = 0
        Dim nIdRecord As Integer = 0
        Dim bAllRow As Boolean = True
        Dim bCollegaTestataCommessa As Boolean = False
        Dim bCollegaTestataArticoliRaggruppati As Boolean = False
        Dim bCollegaRigheAEsistenza As Boolean = False
        Dim bCollegaRigheACentroRicavo As Boolean = False
        Dim nCodCentroRicavoRiga As Integer = 0
        Dim sCodDitta As String = ""
        Dim nCodConto As Integer = 0
        Dim lstLeads As List(Of Integer) = Nothing
        Dim nCodDestDoc As Integer = 0

        Try
            '----
            If Me.Test_BusinessFile = False Then Return False
            '----

            bAllRow = bCollegaTestateConRighe And Not bNew

            'Inizializzo le strutture dati
            informazioniSalvataggio = New Utility.ClsBusSalvataggio

            '----
            cle = DirectCast(Me.Entity, CLEORGSOR)
            ' TESTA's first row is read below, so a missing dataset, an empty table collection or
            ' an empty TESTA returns False first.
            If CType(cle, CLEMGDOCU).dsShared Is Nothing OrElse CType(cle, CLEMGDOCU).dsShared.Tables.Count = 0 OrElse CType(cle, CLEMGDOCU).dsShared.Tables("TESTA").Rows.Count = 0 Then Return False
            '----

            If bAllRighe = False Then
                ' Single-line mode needs at least one row in dtRiga; all-lines mode never reads
                ' dtRiga.
                If dtRiga Is Nothing OrElse dtRiga.Rows.Count = 0 Then Return False
            End If

            'Determino l'id del record causato da eventuali modifiche successive che avevano distrutto le righe
            If bNew = False Then
                ' For an existing document, the record id is the number taken from the TESTA row.
                nIdRecord = Me.DocMag_Ordini_Testa_GetCampoNumero(CType(cle, CLEMGDOCU).dsShared.Tables("TESTA").Rows(0))
            Else
                'VERIFICA CHE SIA STATO INIZIALIZZATO 
                If Me.IdArchRighePerDocNuovi = 0 AndAlso Me.GetIdArchRighePerDocNuovi = False Then
                    Return False
                End If
                nIdRecord = Me.IdArchRighePerDocNuovi
            End If

            'Reperisco il collegamento da forzare alla commessa e old all'esistenza
            If bPerVisualizzazione = True Then
                ' The link flags are filled only for display; otherwise they all stay False.
                If Me.VisualizzazioneForzataDocAltriElementi("BSORGSOR", bCollegaTestataCommessa, bCollegaTestataArticoliRaggruppati, bCollegaRigheAEsistenza, bCollegaTestataCommessa, bCollegaTestataCommessa, bCollegaRigheACentroRicavo) = False Then Return False
            End If

            '----
            If bAllRighe = False Then
                ' mo_codart, mo_commeca, mo_codcena and mo_riga come from the single row, while
                ' company, account and destination come from the header.
                sCodArticolo = NTSCStr(dtRiga.Rows(0)("mo_codart"))
                nCodCommessa = NTSCInt(dtRiga.Rows(0)("mo_commeca"))
                nCodCentroRicavoRiga = NTSCInt(dtRiga.Rows(0)("mo_codcena"))
                sCodDitta = NTSCStr(CType(cle, CLEMGDOCU).dsShared.Tables("TESTA").Rows(0)("codditt"))
                nCodConto = NTSCInt(CType(cle, CLEMGDOCU).dsShared.Tables("TESTA").Rows(0)("et_conto"))
                nCodDestDoc = NTSCInt(CType(cle, CLEMGDOCU).dsShared.Tables("TESTA").Rows(0)("et_coddest"))

                ' The client and lead flags are passed as False here, whereas the header builder
                ' passes its display flags.
                If Me.GetListaLeads(sCodDitta, nCodConto, nCodDestDoc, bPerVisualizzazione, False, False, lstLeads) = False Then Return False

                'Determino le chiavi sulla base della possibile chiave composta in CRM
                If CLEHHCRAR.OrdiniRiga_CreazioneChiaviSalvataggio(DirectCast(oApp.Db, CLA__DBAS).Nome, sCodDitta, NTSCStr(CType(cle, CLEMGDOCU).dsShared.Tables("TESTA").Rows(0)("et_tipork")), NTSCInt(CType(cle, CLEMGDOCU).dsShared.Tables("TESTA").Rows(0)("et_anno")), NTSCStr(CType(cle, CLEMGDOCU).dsShared.Tables("TESTA").Rows(0)("et_serie")), nIdRecord, NTSCInt(dtRiga.Rows(0)("mo_riga")), nCodConto, lstLeads, sCodArticolo, nCodCommessa, nCodCentroRicavoRiga, bAllRow, bCollegaTestataArticoliRaggruppati, bCollegaRigheAEsistenza, bCollegaRigheACentroRicavo, informazioniSalvataggio.ListaInfoSalvataggio) = False Then Return False

            Else
                'Determino le chiavi sulla base della possibile chiave composta in CRM
                If CLEHHCRAR.OrdiniRigaAll_CreazioneChiaviSalvataggio(DirectCast(oApp.Db, CLA__DBAS).Nome, NTSCStr(CType(cle, CLEMGDOCU).dsShared.Tables("TESTA").Rows(0)("codditt")), _
                                                                      NTSCStr(CType(cle, CLEMGDOCU).dsShared.Tables("TESTA").Rows(0)("et_tipork")), _
                                                                      NTSCInt(CType(cle, CLEMGDOCU).dsShared.Tables("TESTA").Rows(0)("et_anno")), _
                                                                      NTSCStr(CType(cle, CLEMGDOCU).dsShared.Tables("TESTA").Rows(0)("et_serie")), _
                                                                      nIdRecord, informazioniSalvataggio.ListaInfoSalvataggio) = False Then Return False
            End If

            Return True

        Catch ex As Exception
            Me.GestException(ex)
        End Try

    End Function

#End Region

#Region " Archiviazione automatica dei documenti "

    ''' <summary>
    ''' First checks that automatic archiving is enabled for the document type and series of the
    ''' first TESTA row, then generates PDFs with Ordini_GeneraPDF, then hands them to
    ''' EseguiArchiviazioneAutomatica. The order matters because nTipoArchiviazione and
    ''' arrstrAllegati, filled by the first two steps, feed the third.
    ''' </summary>
    Public Overridable Function Ordini_ArchiviazioneAutomatica(ByVal informazioniSalvataggio As Utility.ClsBusSalvataggio, ByVal bArchiviazioneMassiva As Boolean, ByRef strErrore As String) As Boolean

        Dim nTipoArchiviazione As Integer = 0
        Dim arrstrAllegati() As String = Nothing
        Dim cle As CLEORGSOR = Nothing

        '----
        Try
            If Me.Test_BusinessFile = False Then Return False
            '----
            cle = DirectCast(Me.Entity, CLEORGSOR)
            '----

            'Determino se per il tipo documento in esame è attivata l'archiviazione automatica
            If Me.ArchiviazioneAutomaticaPossibile("ORDINI", NTSCStr(CType(cle, CLEMGDOCU).dsShared.Tables("TESTA").Rows(0).Item("et_tipork")), NTSCStr(CType(cle, CLEMGDOCU).dsShared.Tables("TESTA").Rows(0).Item("et_serie")), "*", nTipoArchiviazione, bArchiviazioneMassiva) = False Then
                ' Within this method, only this failure sets strErrore; a failed PDF generation
                ' returns False without touching it.
                strErrore = "Archiviazione automatica non impostata per il tipo documento in esame"
                Return False
            End If

            'Genero i PDF da archiviare
            If Me.Ordini_GeneraPDF(arrstrAllegati) = False Then Return False

            'Effettuo l'archiviazione automatica dei documenti
            If Me.EseguiArchiviazioneAutomatica("ORDINI", NTSCStr(CType(cle, CLEMGDOCU).dsShared.Tables("TESTA").Rows(0).Item("et_tipork")), NTSCStr(CType(cle, CLEMGDOCU).dsShared.Tables("TESTA").Rows(0).Item("et_serie")), "*", informazioniSalvataggio, nTipoArchiviazione, arrstrAllegati, bArchiviazioneMassiva, strErrore) = False Then Return False

            Return True

        Catch ex As Exception
            Me.GestException(ex)
        End Try
    End Function

#End Region

End Class
