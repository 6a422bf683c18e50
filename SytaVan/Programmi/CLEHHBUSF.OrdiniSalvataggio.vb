' Builds key/value descriptions of order headers and order rows and passes them to the archiving
' integration's save, delete, search, view and barcode routines. Ordini_Salvataggio drives the
' main flow. It turns off document/folder checks on objSdk and, for a new document, rewrites
' placeholder row keys. It then clears associations of removed rows and updates header and row
' data. After that it runs automatic archiving, offer updates, optional generic-barcode archiving,
' an optional prompt to attach files and the automatic-folder updates, and finally turns the
' checks back on. Most methods read the header from the first row of the "TESTA" table in the
' dsShared dataset of Entity, treated as CLEORGSOR, and leave early when the module checks fail.
' Exceptions go to GestException, after which Boolean functions return their default False.
Option Strict Off
Option Explicit On

Imports System.Data
Imports Microsoft.VisualBasic
Imports System.Windows.Forms
Imports SytaVan.CLN__STD
Imports SytaVan.CLN_CLI
Imports SytaVan.CLE__APP
Imports System.Math
Imports System.Collections.Generic

Partial Public Class CLEHHBUSF
    Inherits CLE__BASN


    ''' <summary>
    ''' Replaces the caller's list (ByRef) with one entry per table that identifies an order row:
    ''' the principal movoff entry, a movord entry, optional commess and tabcena entries, and an
    ''' artico entry. Returns True once the list is built, and False if Test_BusinessFile fails or
    ''' any conversion throws. For example, with mo_commeca = 0 and mo_codcena = 12 the list holds
    ''' four entries: movoff, movord, tabcena, artico.
    ''' </summary>
    Public Overridable Function OrdiniRighe_CreaArrayValoriChiavi_PerAssociazioneTardiva_RigheOfferte(ByRef listaInformazioniSalvataggio As List(Of Utility.ClsInfoSalvataggio), _
                                                                                                    ByVal codditt As String, _
                                                                                                    ByVal drOrdine As DataRow) As Boolean
        Dim c As Utility.ClsInfoSalvataggio = Nothing

        Try

            ' Checked before the list is reassigned, so on False the caller's list is left as it
            ' was.
            If Not Test_BusinessFile() Then Return False


            '-- creo array tabandkeyval per le singole righe presenti nella griglia ----------------------
            listaInformazioniSalvataggio = New List(Of Utility.ClsInfoSalvataggio)

            '*** tabella gestionale (obbligatoria) ***
            c = New Utility.ClsInfoSalvataggio
            ' Only this first entry is marked principal; every later entry sets bPrincipale to
            ' False.
            c.bPrincipale = True
            c.TabellaGestionale = "movoff"

            'info di salvataggio delle tabelle
            c.ListCampiValore = New System.Collections.Generic.Dictionary(Of String, String)
            'aggiunti campi per ricerca quando si imposta il valore della business partnerche identifica unoicamente il gestionale 
            c.ListCampiValore.Add("AziendaBusiness", oApp.Db.Nome)          'bp imposta su AziendaBusiness il nome del database 
            c.ListCampiValore.Add("codditt", codditt)
            ' The movoff keys take their values from the mo_oq* columns of drOrdine, not from the
            ' row's own mo_ columns, and only this entry carries a mo_vers key.
            c.ListCampiValore.Add("mo_tipork", NTSCStr(drOrdine("mo_oqtipo")))
            ' A plain CType to String throws InvalidCastException on DBNull, which sends control
            ' to the Catch and makes the function return False.
            c.ListCampiValore.Add("mo_anno", CType(drOrdine("mo_oqanno"), String))
            c.ListCampiValore.Add("mo_serie", CType(drOrdine("mo_oqserie"), String))
            c.ListCampiValore.Add("mo_numord", CType(drOrdine("mo_oqnum"), String))
            c.ListCampiValore.Add("mo_vers", CType(drOrdine("mo_oqvers"), String))
            c.ListCampiValore.Add("mo_riga", CType(drOrdine("mo_oqriga"), String))
            listaInformazioniSalvataggio.Add(c)

            '*** tabella gestionale (forzatura aggiunta verrà verificata in sede di salvataggio) ***
            c = New Utility.ClsInfoSalvataggio
            c.bPrincipale = False
            ' The movord entry uses the row's own order key plus mo_riga, without a version field.
            c.TabellaGestionale = "movord"
            'info di salvataggio delle tabelle
            c.ListCampiValore = New System.Collections.Generic.Dictionary(Of String, String)
            'aggiunti campi per ricerca quando si imposta il valore della business partnerche identifica unoicamente il gestionale
            c.ListCampiValore.Add("AziendaBusiness", oApp.Db.Nome)          'bp imposta su AziendaBusiness il nome del database 
            c.ListCampiValore.Add("codditt", codditt)
            c.ListCampiValore.Add("mo_tipork", NTSCStr(drOrdine("mo_tipork")))
            c.ListCampiValore.Add("mo_anno", CType(drOrdine("mo_anno"), String))
            c.ListCampiValore.Add("mo_serie", CType(drOrdine("mo_serie"), String))
            c.ListCampiValore.Add("mo_numord", CType(drOrdine("mo_numord"), String))
            c.ListCampiValore.Add("mo_riga", CType(drOrdine("mo_riga"), String))
            listaInformazioniSalvataggio.Add(c)

            '*** tabella gestionale commess(obbligatoria) ***
            Dim icodcom As Integer = NTSCInt(drOrdine("mo_commeca"))
            ' A commess entry is added only when mo_commeca converts to a non-zero integer.
            If icodcom <> 0 Then
                c = New Utility.ClsInfoSalvataggio
                c.bPrincipale = False
                c.TabellaGestionale = "commess"
                'info di salvataggio delle tabelle
                c.ListCampiValore = New System.Collections.Generic.Dictionary(Of String, String)
                'aggiunti campi per ricerca quando si imposta il valore della business partnerche identifica unoicamente il gestionale
                c.ListCampiValore.Add("AziendaBusiness", oApp.Db.Nome)          'bp imposta su AziendaBusiness il nome del database 
                c.ListCampiValore.Add("codditt", codditt)
                ' With Option Strict Off the Integer is converted implicitly to its string form
                ' for the Dictionary(Of String, String), e.g. 345 becomes "345".
                c.ListCampiValore.Add("co_comme", icodcom)
                listaInformazioniSalvataggio.Add(c)
            End If

            '*** tabella gestionale costi(obbligatoria) ***
            Dim icodcen As Integer = NTSCInt(drOrdine("mo_codcena"))
            ' Same rule as for commess: a tabcena entry is added only when mo_codcena converts to
            ' a non-zero value.
            If icodcen <> 0 Then
                c = New Utility.ClsInfoSalvataggio
                c.bPrincipale = False
                c.TabellaGestionale = "tabcena"
                'info di salvataggio delle tabelle
                c.ListCampiValore = New System.Collections.Generic.Dictionary(Of String, String)
                'aggiunti campi per ricerca quando si imposta il valore della business partnerche identifica unoicamente il gestionale
                c.ListCampiValore.Add("AziendaBusiness", oApp.Db.Nome)          'bp imposta su AziendaBusiness il nome del database 
                c.ListCampiValore.Add("codditt", codditt)
                c.ListCampiValore.Add("tb_codcena", icodcen)
                listaInformazioniSalvataggio.Add(c)
            End If

            '*** tabella gestionale artico(serve in sede di inserimento per recuperare la categoria)tabella di archiviazione articoli  ***
            c = New Utility.ClsInfoSalvataggio
            c.bPrincipale = False
            ' ForzaRicerca is set only on this entry, and the artico entry is added whatever the
            ' value of mo_codart.
            c.ForzaRicerca = True
            c.TabellaGestionale = "artico"
            'info di salvataggio delle tabelle
            c.ListCampiValore = New System.Collections.Generic.Dictionary(Of String, String)
            'aggiunti campi per ricerca quando si imposta il valore della business partnerche identifica unoicamente il gestionale
            c.ListCampiValore.Add("AziendaBusiness", oApp.Db.Nome)          'bp imposta su AziendaBusiness il nome del database 
            c.ListCampiValore.Add("codditt", codditt)
            c.ListCampiValore.Add("ar_codart", NTSCStr(drOrdine("mo_codart")))
            listaInformazioniSalvataggio.Add(c)

            Return True

        Catch ex As Exception
            GestException(ex)
        End Try

    End Function


    ''' <summary>
    ''' Header-level counterpart of the row method above. It builds a principal testoff entry keyed
    ''' by the mo_oq* values, including td_vers, and a non-principal testord entry keyed by the
    ''' order's own header fields. It has no row-number keys, so rows of the same header yield
    ''' identical entries.
    ''' </summary>
    Public Overridable Function Ordini_CreaArrayValoriChiavi_PerAssociazioneTardiva_RigheOfferte(ByRef listaInformazioniSalvataggio As List(Of Utility.ClsInfoSalvataggio), _
                                                                             ByVal codditt As String, _
                                                                             ByVal drOrdine As DataRow) As Boolean

        Dim c As Utility.ClsInfoSalvataggio = Nothing

        Try

            If Not Test_BusinessFile() Then Return False

            '-- creo array tabandkeyval per le singole righe presenti nella griglia ----------------------
            listaInformazioniSalvataggio = New List(Of Utility.ClsInfoSalvataggio)

            '****  TESTA   ******** 
            '*** tabella gestionale (obbligatoria) ***
            '	testoff
            c = New Utility.ClsInfoSalvataggio
            c.bPrincipale = True
            c.TabellaGestionale = "testoff"

            'info di salvataggio delle tabelle
            c.ListCampiValore = New System.Collections.Generic.Dictionary(Of String, String)
            'aggiunti campi per ricerca quando si imposta il valore della business partnerche identifica unoicamente il gestionale 
            c.ListCampiValore.Add("AziendaBusiness", oApp.Db.Nome)          'bp imposta su AziendaBusiness il nome del database 
            c.ListCampiValore.Add("codditt", codditt)
            ' The td_ keys are filled from mo_ columns, so the caller must pass an order row
            ' DataRow even though both entries describe header tables.
            c.ListCampiValore.Add("td_tipork", NTSCStr(drOrdine("mo_oqtipo")))
            c.ListCampiValore.Add("td_anno", CType(drOrdine("mo_oqanno"), String))
            c.ListCampiValore.Add("td_serie", CType(drOrdine("mo_oqserie"), String))
            c.ListCampiValore.Add("td_numord", CType(drOrdine("mo_oqnum"), String))
            c.ListCampiValore.Add("td_vers", CType(drOrdine("mo_oqvers"), String))
            listaInformazioniSalvataggio.Add(c)

            '*** tabella gestionale (forzatura aggiunta verrà verificata in sede di salvataggio) ***
            '	testord
            c = New Utility.ClsInfoSalvataggio
            c.bPrincipale = False
            c.TabellaGestionale = "testord"
            'info di salvataggio delle tabelle
            c.ListCampiValore = New System.Collections.Generic.Dictionary(Of String, String)
            'aggiunti campi per ricerca quando si imposta il valore della business partnerche identifica unoicamente il gestionale
            c.ListCampiValore.Add("AziendaBusiness", oApp.Db.Nome)          'bp imposta su AziendaBusiness il nome del database 
            c.ListCampiValore.Add("codditt", codditt)
            c.ListCampiValore.Add("td_tipork", NTSCStr(drOrdine("mo_tipork")))
            c.ListCampiValore.Add("td_anno", CType(drOrdine("mo_anno"), String))
            c.ListCampiValore.Add("td_serie", CType(drOrdine("mo_serie"), String))
            c.ListCampiValore.Add("td_numord", CType(drOrdine("mo_numord"), String))
            listaInformazioniSalvataggio.Add(c)

            Return True

        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Reloads every row of the current order from the database through ocldHhBusF.Ordini_GetRighe,
    ''' using the key of the first TESTA row, and runs OrdiniRighe_FascicolazioneAutomatica on each
    ''' one. Returns False when a module check fails and True when there are no rows.
    ''' </summary>
    Public Overloads Overridable Function OrdiniRighe_AggiornamentoDatiFascicolo() As Boolean
        Dim c As Utility.ClsBusSalvataggio = Nothing
        Dim dt As DataTable = Nothing

        Dim dtRighe As DataTable = Nothing

        '--
        Dim e As CLEORGSOR = Nothing

        Try
            e = Entity


            ' Or does not short-circuit, so both module properties are read; if either is False
            ' the method returns False.
            If Not IsModuloIntegrazioneAbilitato Or Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then Return False

            '-- richerca i documenti presenti nel DB 
            dt = ocldHhBusF.Ordini_GetRighe(NTSCStr(e.dsShared.Tables("TESTA").Rows(0)("codditt")), _
                                            NTSCStr(e.dsShared.Tables("TESTA").Rows(0)("et_tipork")), _
                                            NTSCInt(e.dsShared.Tables("TESTA").Rows(0)("et_anno")), _
                                            NTSCStr(e.dsShared.Tables("TESTA").Rows(0)("et_serie")), _
                                            DocMag_Ordini_Testa_GetCampoNumero(e.dsShared.Tables("TESTA").Rows(0)))
            ' A missing or empty result counts as success, since there is no row to file.
            If dt Is Nothing OrElse dt.Rows.Count = 0 Then Return True

            If Not dt Is Nothing Then

                dtRighe = New DataTable

                ' dtRighe gets only the schema of dt; inside the loop it is cleared and refilled,
                ' so it never holds more than the current row.
                dtRighe = dt.Clone

                For Each dr As DataRow In dt.Rows
                    c = New Utility.ClsBusSalvataggio
                    dtRighe.Clear()
                    dtRighe.ImportRow(dr)
                    ' Each row gets a fresh ClsBusSalvataggio, so no values carry over between
                    ' rows. The Boolean result is ignored, so a failing row does not stop the rows
                    ' after it.
                    OrdiniRighe_FascicolazioneAutomatica(dr, False, c, False)
                Next

            End If

            Return True

        Catch ex As Exception
            GestException(ex)
        End Try

    End Function


    ''' <summary>
    ''' Header counterpart of the row folder update: c starts as Nothing, is filled by
    ''' Ordini_FascicolazioneAutomatica, and a False result from that call is returned as False.
    ''' </summary>
    Public Overridable Function Ordini_AggiornamentoDatiFascicolo() As Boolean
        Dim c As Utility.ClsBusSalvataggio = Nothing

        '--
        Dim e As CLEORGSOR = Nothing

        Try

            e = Entity


            If Not IsModuloIntegrazioneAbilitato Or Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then Return False


            If Ordini_FascicolazioneAutomatica(c, False) = False Then Return False

            Return True

        Catch ex As Exception
            GestException(ex)
        End Try

    End Function


    ''' <summary>
    ''' Shows the automatic folder of the selected row. It requires both the integration and the
    ''' interactive archiving module and a saved document. It then builds c with
    ''' OrdiniRighe_FascicolazioneAutomatica, last flag True, and opens it as "ORDINI_RIGHE".
    ''' </summary>
    Public Overridable Sub OrdiniRighe_VisualizzaFascicoloAutomaticoDaToolbar(ByVal drRigaSelezionata As System.Data.DataRow)
        Dim c As Utility.ClsBusSalvataggio = Nothing
        Try
            If Not IsModuloIntegrazioneAbilitato Or Not IsModuloArchiviazioneAbilitato Then Exit Sub

            ' Passing True skips the new-document check inside
            ' Ordini_TestEventiBusinessFilePossibili, so only the explicit bNew test below stops
            ' unsaved documents here.
            If Not Ordini_TestEventiBusinessFilePossibili(True) Then Exit Sub

            If CType(Entity, CLEORGSOR).bNew Then
                GestMessaggi(, , "Prima di effettuare l'operazione occorre salvare")
                Exit Sub
            End If

            If Not OrdiniRighe_FascicolazioneAutomatica(drRigaSelezionata, False, c, True) Then Exit Sub
            VisualizzaFascicoloAutomatico("ORDINI_RIGHE", c)

        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the viewer for the selected row. The row is first mapped into dt with
    ''' GetDatatablePerMappature using the "ec_" and "mo_" prefixes. c is then built from dt, and
    ''' VisualizzazioneDaSdk receives the header tipork and serie, "*" and the first row of dt. Only
    ''' the integration module is checked, and new documents are not blocked: e.bNew is passed on to
    ''' the key builder instead.
    ''' </summary>
    Public Overridable Sub OrdiniRighe_VisualizzazioneDaToolbar(ByVal drRigaSelezionata As DataRow)
        Dim c As Utility.ClsBusSalvataggio = Nothing

        Dim e As CLEORGSOR = Nothing
        Dim dt As DataTable = Nothing

        Try
            e = Entity

            If Not IsModuloIntegrazioneAbilitato Then Exit Sub
            If Not Ordini_TestEventiBusinessFilePossibili(True) Then Exit Sub

            If Not GetDatatablePerMappature(drRigaSelezionata, dt, "ec_", "mo_", CLEHHBUSF.enumProvenienzaGetDtMappature.ORDINI) Then Exit Sub
            If Not OrdiniRighe_CreaArrayValoriChiavi(True, False, e.bNew, dt, c) Then Exit Sub

            VisualizzazioneDaSdk("ORDINI_RIGHE", NTSCStr(e.dsShared.Tables("TESTA").Rows(0)("et_tipork")), _
                          NTSCStr(e.dsShared.Tables("TESTA").Rows(0)("et_serie")), "*", _
                          dt.Rows(0), c)

        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Prints a barcode label for the current order header. It builds a readable key text and a
    ''' barcode string and passes both to StampaBarcode.
    ''' </summary>
    Public Overridable Sub Ordini_StampaBarcodeDaToolbar()
        Dim c As Utility.ClsBusSalvataggio = Nothing

        Dim e As CLEORGSOR = Nothing

        Dim strBarcodeFileChiave As String = ""
        Dim strBarcodeStringa As String = ""

        Dim strCodiceTipoOggettoSdk As String = ""
        Dim strDescrizioneTipoOggettoSdk As String = ""
        Dim collListaCodString_CodInterna As GestoreFramework.ClsBus_CodificaInternaOggetti.ClsBus_CodificaInternaOggetti_Collection = Nothing


        Dim strErrore As String = ""

        Try
            e = Entity

            If Not IsModuloIntegrazioneAbilitato Then Exit Sub

            ' If the lookup fails nothing is printed. An empty collection leaves the description
            ' blank, so the key text then starts with " num. ".
            If Not objSdk.TrovaCodInternaOggetto("ORDINI", NTSCStr(e.dsShared.Tables("TESTA").Rows(0)("et_tipork")), collListaCodString_CodInterna) Then Exit Sub

            '-- 06.06.2011 elimino costruzione dinamica stringa barcode 
            If collListaCodString_CodInterna IsNot Nothing AndAlso collListaCodString_CodInterna.Count > 0 Then strDescrizioneTipoOggettoSdk = collListaCodString_CodInterna(0).DescrizioneEstesa

            '-- creo la stringa per l'archiviazione
            strBarcodeFileChiave = strDescrizioneTipoOggettoSdk & " num. " & CStr(NTSCInt(e.dsShared.Tables("TESTA").Rows(0)("et_numdoc"))) & _
                                     IIf(NTSCStr(e.dsShared.Tables("TESTA").Rows(0)("et_serie")).Trim = "", "", "/" & NTSCStr(e.dsShared.Tables("TESTA").Rows(0)("et_serie")).Trim) & _
                                     " del " & Format(e.dsShared.Tables("TESTA").Rows(0)("et_datdoc"), "dd/MM/yyyy")


            ' At this point the key text is, e.g., "<description> num. 57/A del <date as
            ' dd/MM/yyyy>" for numdoc 57 and serie " A " (trimmed). A blank serie drops the "/"
            ' part. IntegraStringaBarcode receives the text ByRef, and False stops the print.
            If Not IntegraStringaBarcode(e, strBarcodeFileChiave) Then Exit Sub

            ' The barcode string is built separately by objSdk from tipork, anno, serie and
            ' numdoc. On failure the strErrore it returns is shown and nothing is printed.
            If Not objSdk.CosruisciStringaPerBarcode_Ordini(NTSCStr(e.dsShared.Tables("TESTA").Rows(0)("et_tipork")), _
                                                            NTSCInt(e.dsShared.Tables("TESTA").Rows(0)("et_anno")), _
                                                             NTSCStr(e.dsShared.Tables("TESTA").Rows(0)("et_serie")), _
                                                             NTSCInt(e.dsShared.Tables("TESTA").Rows(0)("et_numdoc")), _
                                                             strBarcodeStringa, strErrore) Then
                GestMessaggi(, True, strErrore)
                Exit Sub
            End If

            '-- faccio la stampa del barcode
            StampaBarcode(False, strBarcodeStringa, NTSCStr(e.dsShared.Tables("TESTA").Rows(0)("et_tipork")), strBarcodeFileChiave)

        Catch ex As Exception
            GestException(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Removes the archiving associations of the current order: header entries under "ORDINI"
    ''' first, then row entries under "ORDINI_RIGHE". Each step runs only if the one before
    ''' succeeded.
    ''' </summary>
    Public Overridable Sub Ordini_Cancellazione()
        Dim c As Utility.ClsBusSalvataggio = Nothing

        Dim e As CLEORGSOR = Nothing
        Try
            e = Entity

            ' If dsShared has tables but none named "TESTA", Tables("TESTA") returns Nothing and
            ' .Rows throws, which ends in the Catch.
            If e.dsShared Is Nothing OrElse e.dsShared.Tables.Count = 0 OrElse e.dsShared.Tables("TESTA").Rows.Count = 0 Then Exit Sub

            If Not IsModuloIntegrazioneAbilitato Or Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then Exit Sub


            If Not Ordini_CreaArrayValoriChiavi(False, _
                                                e.dsShared.Tables("TESTA"), _
                                                e.dsShared.Tables("CORPO"), _
                                                c) Then Exit Sub

            If Not CancellaDati("ORDINI", c) Then Exit Sub

            ' The row builder gets no DataTable (Nothing) and reuses the same variable c that the
            ' header deletion used.
            If Not OrdiniRighe_CreaArrayValoriChiavi(False, True, False, Nothing, c) Then Exit Sub
            If Not CancellaDati("ORDINI_RIGHE", c) Then Exit Sub


        Catch ex As Exception
            GestException(ex)
        End Try


    End Sub

    ''' <summary>
    ''' For a new document every row association is deleted; otherwise only the associations of rows
    ''' no longer in the document are removed.
    ''' </summary>
    Public Overridable Sub Ordini_Ripristino(ByVal bNew As Boolean)
        '-----------------------------------
        '   in caso di ripristino in assenza del salvataggio bus 
        '   devo eliminare tutte le associazioni 
        '-----------------------------------
        Dim c As Utility.ClsBusSalvataggio = Nothing

        Dim e As CLEORGSOR = Nothing

        Try
            e = Entity

            If Not IsModuloIntegrazioneAbilitato Or Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then Exit Sub

            If bNew Then
                '--- prima tutte le righe ---
                If Not OrdiniRighe_CreaArrayValoriChiavi(False, True, bNew, Nothing, c) Then Exit Sub
                If Not CancellaDati("ORDINI_RIGHE", c) Then Exit Sub
            Else
                OrdiniRighe_CancellazioneRigheRimosse()
            End If

        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub


    '-- archivia con chiave del bus gli ordini
    Public Overridable Function Ordini_Salvataggio(ByVal bArchiviazioneMassiva As Boolean, _
                                                 ByVal strBarcodeGenerico As String, _
                                                 ByVal bBarcordeMantieniFile As Boolean, _
                                                 ByRef strErrore As String) As Boolean
        ' Filled by the header key builder and then passed to AggiornaDati, the automatic
        ' archiving, the generic-barcode archiving and InserimentoDaSdk.
        Dim c As Utility.ClsBusSalvataggio = Nothing

        ' Both dictionaries use the single key "mo_numord", so each holds at most one pair.
        Dim chiaviSegnaposto As New Generic.Dictionary(Of String, Object)  '-- array per eventuali chiavi in arrivo di righe ancora senza salvataggio testa lato framework
        Dim valoriChiavi As New Generic.Dictionary(Of String, Object)      '-- array per eventuali chiavi reali aggiornate dopo salvataggio testa lato framework


        ' Starts as True but is reassigned from ChekArchiviazioneRighe before any use.
        Dim bArchiviato As Boolean = True
        Dim strNomeTabellaRif As String = "bsorgsor"

        Try

            ' Unlike the other methods, this one reports the module failure through strErrore
            ' before returning False.
            If Not IsModuloIntegrazioneAbilitato Or Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then
                strErrore = "Modulo integrazone con Business non attivo"
                Return False
            End If

            ' Switched off here and switched back on in Finally, which runs on every exit from the
            ' Try, including the early Return False paths and exceptions.
            objSdk.SetDisabilitaControlliDocFascicoli(True)

            Dim e As CLEORGSOR = Entity

            ' An empty or missing dataset returns False without setting strErrore.
            If e.dsShared Is Nothing OrElse e.dsShared.Tables.Count = 0 OrElse e.dsShared.Tables("TESTA").Rows.Count = 0 Then Return False

            '-- forzatura salvataggio valori de chiave business della rigai fittizio solo x nuovi 

            '-- array chiavi segnaposto (X COMODITA DEL DEVELOPER NDP_MV_NUMORD)
            If e.bNew Then
                ' For a new document, pairs the header number from
                ' DocMag_Ordini_Testa_GetCampoNumero with IdArchRighePerDocNuovi and passes both
                ' dictionaries to AggiornamentoMassivoValoriBusSalvataggioDoc. False aborts the
                ' save before any cleanup or update.
                chiaviSegnaposto.Add("mo_numord", DocMag_Ordini_Testa_GetCampoNumero(e.dsShared.Tables("TESTA").Rows(0)))

                '-- array valori chiavi lato framework
                valoriChiavi.Add("mo_numord", IdArchRighePerDocNuovi)

                If Not AggiornamentoMassivoValoriBusSalvataggioDoc(chiaviSegnaposto, valoriChiavi) Then Return False
            End If

            '-- flg_calcolo righe 
            bArchiviato = ChekArchiviazioneRighe(strNomeTabellaRif, NTSCStr(e.dsShared.Tables("TESTA").Rows(0)("et_tipork")))

            '-- faccio una cancellazione delle righe perse prima di fare il salvataggio
            OrdiniRighe_CancellazioneRigheRimosse()
            ' Removed-row cleanup runs before the header and row updates, and neither cleanup
            ' result is checked.
            OrdiniRigheDatiNonProprietari_CancellazioneRigheRimosse()

            '--------------------------
            '-- salvataggio testa 
            '--------------------------
            If Not Ordini_CreaArrayValoriChiavi(False, _
                                                e.dsShared.Tables("TESTA"), _
                                                e.dsShared.Tables("CORPO"), _
                                                c) Then Return False

            '-- mi riaggancio alle chiavi del salvataggio solo se non x record nuovi
            If Not e.bNew Then AggiornaDati("ORDINI", c)

            '-------------------------
            '-- salvataggio righe 
            '-------------------------
            If bArchiviato Then OrdiniRighe_AggiornamentoDati()

            ' An archiving failure stops the save only in mass mode. In interactive mode the flow
            ' continues and the function can still return True, with the message left in
            ' strErrore.
            If Not Ordini_ArchiviazioneAutomatica(c, bArchiviazioneMassiva, strErrore) Then
                If bArchiviazioneMassiva Then Return False
            End If

            '--- salvataggio dati offerte ---
            If bArchiviato Then
                ' Offer row data is updated before offer header data, and both updates run only
                ' when row archiving is active.
                OrdiniRighe_OfferteRigheAggiornamentoDati()
                OrdiniRighe_OfferteTestateAggiornamentoDati()
            End If

            '-------------------------------------------
            '   se è archiviato un file multiplo definendo a priori il barcode identificativo
            '   del file faccio il salvataggio delle testate e dopo delle righe
            '-------------------------------------------
            If strBarcodeGenerico.Trim <> "" Then
                ' Runs only for a non-blank generic barcode, and its result is ignored.
                ArchiviazioneTramiteBarcodeGenerici(True, bBarcordeMantieniFile, strBarcodeGenerico, _
                                                     "ORDINI", NTSCStr(e.dsShared.Tables("TESTA").Rows(0)("et_tipork")), _
                                                     NTSCStr(e.dsShared.Tables("TESTA").Rows(0)("et_serie")), "*", c)
            End If

            '-- visualizzazione messaggio archiviazion manuale 
            If e.bNew AndAlso VisualizzaMsgArchManualeDopoNuovo("BSORGSOR", NTSCStr(e.dsShared.Tables("TESTA").Rows(0)("et_tipork"))) Then
                ' The prompt appears only for a new document when
                ' VisualizzaMsgArchManualeDopoNuovo allows it. Answering no continues the save,
                ' while a failed insertion returns False and skips the folder updates.
                If GestMessaggi("MSG_YESNO", , "Si desidera archiviare files da associare al documento appena creato?").RetValue = "YES" Then
                    If Not InserimentoDaSdk("ORDINI", NTSCStr(e.dsShared.Tables("TESTA").Rows(0)("et_tipork")), NTSCStr(e.dsShared.Tables("TESTA").Rows(0)("et_serie")), "*", c) Then
                        Return False
                    End If
                End If
            End If

            ' Row folders are updated before the header folder, and both results are ignored, so
            ' folder problems never change the return value.
            If bArchiviato Then OrdiniRighe_AggiornamentoDatiFascicolo()

            '-- fascicolo automatico di testata
            Ordini_AggiornamentoDatiFascicolo()


            Return True

        Catch ex As Exception
            ' After GestException the function returns its default False, and Finally still
            ' switches the objSdk checks back on.
            GestException(ex)
        Finally
            '-- reset dopo salvataggio documento
            If Not objSdk Is Nothing Then objSdk.SetDisabilitaControlliDocFascicoli(False)
        End Try

    End Function

    ''' <summary>
    ''' Passes only if Test_BusinessFile succeeds and the document is saved, but new documents are
    ''' accepted when bArchRiga is True. For example, bNew True with bArchRiga True passes, while
    ''' bNew True with bArchRiga False shows the message and returns False.
    ''' </summary>
    Public Overridable Function Ordini_TestEventiBusinessFilePossibili(ByVal bArchRiga As Boolean) As Boolean
        Try
            If Not Test_BusinessFile() Then Return False

            If CType(Entity, CLEORGSOR).bNew And Not bArchRiga Then
                GestMessaggi(, , "Prima di effettuare l'operazione occorre salvare il documento corrente.")
                Return False
            End If

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Shortcut that searches principal associations only (bSoloPrincipale = True).
    ''' </summary>
    Public Overloads Overridable Function OrdiniRighe_GetRigheConDocAssociati(ByRef dtRighePresenti As DataTable, ByRef dtRigheEliminate As DataTable) As Boolean
        Return OrdiniRighe_GetRigheConDocAssociati(True, dtRighePresenti, dtRigheEliminate)
    End Function

    ''' <summary>
    ''' Sorts stored row associations into rows still present and rows removed. It builds row keys,
    ''' loads the matching associations with RicercaBusSalvataggioDoc, and reduces them to distinct
    ''' row keys. Each key is then matched by mo_riga against the current database rows: present
    ''' rows are copied from the database, missing ones from the association data, so the two
    ''' outputs have different schemas.
    ''' </summary>
    Public Overloads Overridable Function OrdiniRighe_GetRigheConDocAssociati(ByVal bSoloPrincipale As Boolean, ByRef dtRighePresenti As DataTable, ByRef dtRigheEliminate As DataTable) As Boolean
        Dim c As Utility.ClsBusSalvataggio = Nothing
        Dim e As CLEORGSOR = Nothing

        Dim dtDatiBus As New DataTable
        Dim arrString() As String = Nothing
        Dim dt As New DataTable
        Dim arrDrBusByRiga() As DataRow = Nothing
        Dim dt_righe_Tutte As DataTable = Nothing
        Dim dt_InserterAdd As New DataTable

        Try
            ' Both outputs are reset first, so every early return, including the True returns for
            ' no rows or no associations, leaves them as Nothing; callers must check for Nothing
            ' as well as the Boolean.
            dtRighePresenti = Nothing
            dtRigheEliminate = Nothing

            e = Entity

            If Not IsModuloIntegrazioneAbilitato Or Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then Return False

            '-- creo array tabandkeyval per le singole righe presenti nella griglia ----------------------
            If Not OrdiniRighe_CreaArrayValoriChiavi(True, True, False, Nothing, c) Then Return False

            If Not RicercaBusSalvataggioDoc(bSoloPrincipale, _
                                            "ORDINI_RIGHE", c, dtDatiBus) Then Return False

            dt_righe_Tutte = ocldHhBusF.Ordini_GetRighe(NTSCStr(e.dsShared.Tables("TESTA").Rows(0)("codditt")), _
                                                        NTSCStr(e.dsShared.Tables("TESTA").Rows(0)("et_tipork")), _
                                                        NTSCInt(e.dsShared.Tables("TESTA").Rows(0)("et_anno")), _
                                                        NTSCStr(e.dsShared.Tables("TESTA").Rows(0)("et_serie")), _
                                                        DocMag_Ordini_Testa_GetCampoNumero(e.dsShared.Tables("TESTA").Rows(0)))

            If dt_righe_Tutte Is Nothing OrElse dt_righe_Tutte.Rows.Count = 0 Then Return True

            '-- dal datatable bus ritorno solo le righe con chiave di riga distinta
            If dtDatiBus Is Nothing OrElse dtDatiBus.Rows.Count = 0 Then Return True

            ReDim arrString(4)
            arrString(0) = "mo_tipork"
            arrString(1) = "mo_anno"
            arrString(2) = "mo_serie"
            arrString(3) = "mo_numord"
            arrString(4) = "mo_riga"
            ' One row per distinct mo_tipork/mo_anno/mo_serie/mo_numord/mo_riga, so two files
            ' associated with row 3 produce a single entry for row 3.
            dt = GetDistinctDataTable(dtDatiBus, arrString)

            dtRighePresenti = New DataTable
            dtRigheEliminate = New DataTable

            dtRighePresenti = dt_righe_Tutte.Clone
            dtRigheEliminate = dt.Clone

            '-- ordini righe
            For Each dr As DataRow In dt.Rows
                ' Matching uses only mo_riga, because dt_righe_Tutte already holds just the
                ' current order's rows. For example, an association with mo_riga 5 uses the filter
                ' "mo_riga=5", and only the first match is imported.
                arrDrBusByRiga = dt_righe_Tutte.Select("mo_riga=" & NTSCInt(dr("mo_riga")))

                If arrDrBusByRiga Is Nothing OrElse arrDrBusByRiga.Length = 0 Then
                    '-- non la trovo quindi è una riga rimossa 
                    dtRigheEliminate.ImportRow(dr)
                Else
                    dtRighePresenti.ImportRow(arrDrBusByRiga(0))
                End If
            Next

            Return True

        Catch ex As Exception
            GestException(ex)
        End Try
    End Function
End Class
