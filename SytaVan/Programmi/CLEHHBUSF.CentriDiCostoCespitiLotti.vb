#Region "Imports"

Imports System.Data.SqlClient
Imports SytaVan.CLN__STD
Imports SytaVan.CLN_GF
Imports SytaVan.CLA__DATA
Imports SytaVan.CLN__STD.Scripts
Imports SytaVan.CLE__APP
Imports SytaVan.TESTATA_DOCUMENTO
Imports SytaVan.CLA__DBAS
Imports SytaVan.CLS__DBAS
Imports SytaVan.CLA_PROD
Imports SytaVan.ART_EAN
Imports SytaVan.RAGGRUPPAMENTI_ARTICOLO
Imports SytaVan.ALIQUOTE
Imports SytaVan.UNITA_MISURA

#End Region

Partial Public Class CLEHHBUSF
    Inherits CLE__BASN

#Region "Dichiarazioni"

#End Region

#Region "Funzioni di Archiviazione"

#Region "Distinta base"

    ''' <summary>
    ''' A bill of materials is grouped under its article. The keys come from the article code, and
    ''' the group type is ANAGRAFE_MAG.
    ''' </summary>
    Public Overridable Sub DistintaBase_VisualizzaFascicoloAutomaticoDaToolbar(ByVal codditt As String, ByVal codArt As String)

        Dim informazioniFascicolazione As Utility.ClsBusSalvataggio = Nothing

        Try
            'Verifica se in generale il modulo è abilitato
            If Not IsModuloIntegrazioneAbilitato Or Not IsModuloArchiviazioneAbilitato Then Exit Sub

            'Se l'evento Business non è possibile  (Business file non instanziato, 
            ' posizione non valida, ... ) esci
            If Not DistintaBase_TestEventiBusinessFilePossibili() Then Exit Sub

            'Istanzio la classe utilizzata per mandare le informazioni sui campi chiave al server sdk
            If Not Articoli_FascicolazioneAutomatica(codditt, codArt, False, informazioniFascicolazione, True) Then Exit Sub

            If Not VisualizzaFascicoloAutomatico("ANAGRAFE_MAG", informazioniFascicolazione) Then Exit Sub
        Catch ex As Exception
            GestException(ex)
        End Try

    End Sub

    Public Overridable Function DistintaBase_TestEventiBusinessFilePossibili() As Boolean

        Try
            If Not Test_BusinessFile() Then DistintaBase_TestEventiBusinessFilePossibili = False : Exit Function

            ' The cast throws when Entity is not a CLEDBDIBA. After GestException the function
            ' returns False, so the cast also acts as a type check.
            Dim oEntity As CLEDBDIBA = CType(Entity, CLEDBDIBA)

            DistintaBase_TestEventiBusinessFilePossibili = True

        Catch ex As Exception
            GestException(ex)
        End Try

    End Function

    Public Overridable Function DistintaBase_Articolo_CreaArrayValoriChiavi(ByRef informazioniSalvataggio As Utility.ClsBusSalvataggio, ByVal codditt As String, ByVal codArticolo As String) As Boolean

        Try
            If Not Test_BusinessFile() Then DistintaBase_Articolo_CreaArrayValoriChiavi = False : Exit Function

            ' Any object the caller passed is replaced, so the ByRef argument always receives
            ' freshly built keys.
            informazioniSalvataggio = New Utility.ClsBusSalvataggio

            ' The keys are tied to the current database name as well as to company and article.
            If Not CLEHHCRAR.Articoli_CreazioneChiaviSalvataggio(CType(oApp.Db, CLA__DBAS).Nome, codditt, codArticolo, informazioniSalvataggio.ListaInfoSalvataggio) Then DistintaBase_Articolo_CreaArrayValoriChiavi = False : Exit Function

            DistintaBase_Articolo_CreaArrayValoriChiavi = True

        Catch ex As Exception
            GestException(ex)
        End Try

    End Function

#End Region

#Region "Centri di costo"

    Public Overridable Sub CentriDiCosto_ArchiviazioneDaToolbar(ByVal drCorrente As DataRow)

        Dim informazioniSalvataggio As Utility.ClsBusSalvataggio = Nothing

        Try
            'Verifica se in generale il modulo è abilitato
            If Not IsModuloIntegrazioneAbilitato Or Not IsModuloArchiviazioneAbilitato Then Exit Sub

            'Se l'evento Business non è possibile  (Business file non instanziato,
            ' posizione non valida, ... ) esci
            If Not CentriDiCosto_TestEventiBusinessFilePossibili(drCorrente) Then Exit Sub

            'Istanzio la classe utilizzata per mandare le informazioni sui campi chiave al server sdk
            If Not CentriDiCosto_CreaArrayValoriChiavi(informazioniSalvataggio, drCorrente) Then Exit Sub

            InserimentoDaSdk("CENTRO_DI_COSTO", "", "*", "*", informazioniSalvataggio)

        Catch ex As Exception
            GestException(ex)
        End Try

    End Sub

    Public Overridable Sub CentriDiCosto_VisualizzazioneDaToolbar(ByVal drCorrente As DataRow)

        Dim informazioniSalvataggio As Utility.ClsBusSalvataggio = Nothing

        Try
            'Verifica se in generale il modulo è abilitato
            If Not IsModuloIntegrazioneAbilitato Then Exit Sub

            'Se l'evento Business non è possibile  (Business file non instanziato,
            ' posizione non valida, ... ) esci
            If Not CentriDiCosto_TestEventiBusinessFilePossibili(drCorrente) Then Exit Sub

            'Istanzio la classe utilizzata per mandare le informazioni sui campi chiave al server sdk
            If Not CentriDiCosto_CreaArrayValoriChiavi(informazioniSalvataggio, drCorrente) Then Exit Sub

            VisualizzazioneDaSdk("CENTRO_DI_COSTO", "", "*", "*", informazioniSalvataggio)

        Catch ex As Exception
            GestException(ex)
        End Try

    End Sub

    Public Overridable Sub CentriDiCosto_Cancellazione(ByVal codditt As String, ByVal codCentro As Integer)

        Dim informazioniSalvataggio As Utility.ClsBusSalvataggio = Nothing

        Try
            'Verifica se in generale il modulo è abilitato
            If Not IsModuloIntegrazioneAbilitato Or Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then Exit Sub

            'Istanzio la classe utilizzata per mandare le informazioni sui campi chiave al server sdk
            If Not CentriDiCosto_CreaArrayValoriChiavi(informazioniSalvataggio, codditt, codCentro) Then Exit Sub

            CancellaDati("CENTRO_DI_COSTO", informazioniSalvataggio)

        Catch ex As Exception
            GestException(ex)
        End Try

    End Sub

    Public Overridable Sub CentriDiCosto_Salva(ByVal codditt As String, ByVal codCentro As Integer)

        Dim informazioniSalvataggio As Utility.ClsBusSalvataggio = Nothing

        Try
            'Verifica se in generale il modulo è abilitato
            If Not IsModuloIntegrazioneAbilitato Or Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then Exit Sub

            'Istanzio la classe utilizzata per mandare le informazioni sui campi chiave al server sdk
            If Not CentriDiCosto_CreaArrayValoriChiavi(informazioniSalvataggio, codditt, codCentro) Then Exit Sub

            ' Nothing makes the keys built just above be used. False keeps quiet when grouping is
            ' not permitted, so no message is shown from this path.
            CentriDiCosto_FascicolazioneAutomatica(Nothing, False, informazioniSalvataggio, False)

        Catch ex As Exception
            GestException(ex)
        End Try

    End Sub

    Public Overridable Function CentriDiCosto_FascicolazioneAutomatica(ByVal drCorrente As DataRow, ByVal bTemporaneo As Boolean, ByRef informazioniFascicolazione As Utility.ClsBusSalvataggio, ByVal bVisMsgFascicolazioneNonAmmessa As Boolean) As Boolean

        Try
            'Istanzio la classe utilizzata per mandare le informazioni sui campi chiave al server sdk
            If Not drCorrente Is Nothing Then
                informazioniFascicolazione = New Utility.ClsBusSalvataggio
                If Not CentriDiCosto_CreaArrayValoriChiavi(informazioniFascicolazione, drCorrente) Then
                    CentriDiCosto_FascicolazioneAutomatica = False
                    Exit Function
                End If
            End If

            'Controlla se il documento è fascicolabile secondo le impostazioni dell'utente
            If Not FascicolazioneAutomaticaPossibile(informazioniFascicolazione, "CENTRO_DI_COSTO", "", "*", "", bVisMsgFascicolazioneNonAmmessa) Then CentriDiCosto_FascicolazioneAutomatica = False : Exit Function

            'Esegue il salvataggio del documento
            If Not EseguiFascicolazioneAutomatica("CENTRO_DI_COSTO", "", bTemporaneo, informazioniFascicolazione) Then CentriDiCosto_FascicolazioneAutomatica = False : Exit Function

            CentriDiCosto_FascicolazioneAutomatica = True

        Catch ex As Exception
            ' An exception leaves the result False, because True is assigned only as the last
            ' step.
            GestException(ex)
        End Try

    End Function

    Public Overridable Sub CentriDiCosto_VisualizzaFascicoloAutomaticoDaToolbar(ByVal drCorrente As DataRow)

        Dim informazioniFascicolazione As Utility.ClsBusSalvataggio = Nothing

        Try
            'Verifica se in generale il modulo è abilitato
            If Not IsModuloIntegrazioneAbilitato Or Not IsModuloArchiviazioneAbilitato Then Exit Sub

            'Se l'evento Business non è possibile  (Business file non instanziato,
            ' posizione non valida, ... ) esci
            If Not CentriDiCosto_TestEventiBusinessFilePossibili(drCorrente) Then Exit Sub

            'Istanzio la classe utilizzata per mandare le informazioni sui campi chiave al server sdk
            If Not CentriDiCosto_FascicolazioneAutomatica(drCorrente, False, informazioniFascicolazione, True) Then Exit Sub

            If Not VisualizzaFascicoloAutomatico("CENTRO_DI_COSTO", informazioniFascicolazione) Then Exit Sub
        Catch ex As Exception
            GestException(ex)
        End Try

    End Sub

#End Region

#Region "Centri di costo"

    Public Overridable Sub CentriDiCosto_StampaBarcodeDaToolbar(ByVal drCorrente As DataRow)

        Dim strInfoEntità As String = ""
        Dim strInfoBarcode As String = ""
        Dim msg As String = ""

        Try
            'Verifica se in generale il modulo è abilitato
            If Not IsModuloIntegrazioneAbilitato Then Exit Sub

            'Se l'evento Business non è possibile  (Business file non instanziato,
            ' posizione non valida, ... ) esci
            If Not CentriDiCosto_TestEventiBusinessFilePossibili(drCorrente) Then Exit Sub

            ' This is the readable caption. CentriDiCosto_IntegraStringaBarcode may extend it
            ' before printing.
            strInfoBarcode = "Centro: " & NTSCStr(drCorrente("tb_descena"))

            'Permette di aggiungere al barcode informaioni specifiche dell'entità
            If Not CentriDiCosto_IntegraStringaBarcode(drCorrente, strInfoBarcode) Then Exit Sub

            'Crea la stringa da stampare e chiama la funzione base per la stampa
            If Not objSdk.CosruisciStringaPerBarcode_Centri(NTSCInt(drCorrente("tb_codcena")), strInfoEntità, msg) Then
                ' When objSdk cannot build the string, its message is shown and nothing is
                ' printed.
                GestMessaggi("", False, msg)
                Exit Sub
            End If

            ' strInfoEntità is the string objSdk built for the barcode. strInfoBarcode is only the
            ' caption printed with it.
            StampaBarcode(False, strInfoEntità, "", strInfoBarcode)

        Catch ex As Exception
            GestException(ex)
        End Try

    End Sub

    Public Overridable Function CentriDiCosto_IntegraStringaBarcode(ByVal drCorrente As DataRow, ByRef strInfoBarcode As String) As Boolean

        Try
            ' The default leaves the caption unchanged and allows printing. An override can append
            ' entity data to strInfoBarcode, and returning False cancels the print.
            CentriDiCosto_IntegraStringaBarcode = True

        Catch ex As Exception
            GestException(ex)
        End Try

    End Function

    Public Overridable Function CentriDiCosto_TestEventiBusinessFilePossibili(ByVal drCorrente As DataRow) As Boolean

        Try
            If Not Test_BusinessFile() Then CentriDiCosto_TestEventiBusinessFilePossibili = False : Exit Function

            If drCorrente Is Nothing Then
                GestMessaggi("", False, "Prima di effettuare l'operazione occorre posizionarsi in un centro già esistente")
                CentriDiCosto_TestEventiBusinessFilePossibili = False
                Exit Function
            End If

            ' Only rows with a pending insert or edit are rejected. An Unchanged row passes, so
            ' the codes read from it match what is stored.
            If drCorrente.RowState = DataRowState.Added Or drCorrente.RowState = DataRowState.Modified Then
                GestMessaggi("", False, "Prima di effettuare l'operazione occorre salvare il centro")
                CentriDiCosto_TestEventiBusinessFilePossibili = False
                Exit Function
            End If

            CentriDiCosto_TestEventiBusinessFilePossibili = True

        Catch ex As Exception
            ' An exception leaves the result False, so the operation does not continue.
            GestException(ex)
        End Try

    End Function
    ''' <summary>
    ''' Reads company and cost-centre code from the row, then delegates to the overload that builds
    ''' the keys.
    ''' </summary>
    Public Overridable Function CentriDiCosto_CreaArrayValoriChiavi(ByRef informazioniSalvataggio As Utility.ClsBusSalvataggio, ByVal drCorrente As DataRow) As Boolean

        Dim strcoddit As String = ""
        Dim intCodCentro As Integer = 0

        Try
            If Not Test_BusinessFile() Then CentriDiCosto_CreaArrayValoriChiavi = False : Exit Function
            If drCorrente Is Nothing Then CentriDiCosto_CreaArrayValoriChiavi = False : Exit Function

            strcoddit = NTSCStr(drCorrente("codditt"))
            intCodCentro = NTSCInt(drCorrente("tb_codcena"))

            If Not CentriDiCosto_CreaArrayValoriChiavi(informazioniSalvataggio, strcoddit, intCodCentro) Then CentriDiCosto_CreaArrayValoriChiavi = False : Exit Function


            CentriDiCosto_CreaArrayValoriChiavi = True

        Catch ex As Exception
            GestException(ex)
        End Try

    End Function

    Public Overridable Function CentriDiCosto_CreaArrayValoriChiavi(ByRef informazioniSalvataggio As Utility.ClsBusSalvataggio, ByVal codditt As String, ByVal codCentro As Integer) As Boolean

        Try
            If Not Test_BusinessFile() Then CentriDiCosto_CreaArrayValoriChiavi = False : Exit Function

            ' Any object the caller passed is replaced, so the ByRef argument always receives
            ' freshly built keys.
            informazioniSalvataggio = New Utility.ClsBusSalvataggio

            If Not CLEHHCRAR.CentriDiCosto_CreazioneChiaviSalvataggio(CType(oApp.Db, CLA__DBAS).Nome, codditt, codCentro, informazioniSalvataggio.ListaInfoSalvataggio) Then CentriDiCosto_CreaArrayValoriChiavi = False : Exit Function

            CentriDiCosto_CreaArrayValoriChiavi = True

        Catch ex As Exception
            GestException(ex)
        End Try

    End Function

#End Region

#Region "Cespiti"

    Public Overridable Sub Cespiti_ArchiviazioneDaToolbar(ByVal drCorrente As DataRow)

        Dim informazioniSalvataggio As Utility.ClsBusSalvataggio = Nothing

        Try
            Dim oent As CLECEANCE = Entity

            'Verifica se in generale il modulo è abilitato
            If Not IsModuloIntegrazioneAbilitato Or Not IsModuloArchiviazioneAbilitato Then Exit Sub

            'Se l'evento Business non è possibile  (Business file non instanziato,
            ' posizione non valida, ... ) esci
            If Not Cespiti_TestEventiBusinessFilePossibili() Then Exit Sub

            'Istanzio la classe utilizzata per mandare le informazioni sui campi chiave al server sdk
            If Not Cespiti_CreaArrayValoriChiavi(informazioniSalvataggio, NTSCStr(drCorrente("codditt")), NTSCInt(drCorrente("ae_codcesp"))) Then Exit Sub

            InserimentoDaSdk("ANAGRAFE_CESPITI", "", "*", "*", informazioniSalvataggio)

        Catch ex As Exception
            GestException(ex)
        End Try

    End Sub

    Public Overridable Sub Cespiti_VisualizzazioneDaToolbar(ByVal drCorrente As DataRow)

        Dim informazioniSalvataggio As Utility.ClsBusSalvataggio = Nothing

        Try
            Dim oent As CLECEANCE = Entity

            'Verifica se in generale il modulo è abilitato
            If Not IsModuloIntegrazioneAbilitato Then Exit Sub

            'Se l'evento Business non è possibile  (Business file non instanziato,
            ' posizione non valida, ... ) esci
            If Not Cespiti_TestEventiBusinessFilePossibili() Then Exit Sub

            'Istanzio la classe utilizzata per mandare le informazioni sui campi chiave al server sdk
            If Not Cespiti_CreaArrayValoriChiavi(informazioniSalvataggio, NTSCStr(drCorrente("codditt")), NTSCInt(drCorrente("ae_codcesp"))) Then Exit Sub

            VisualizzazioneDaSdk("ANAGRAFE_CESPITI", "", "*", "*", informazioniSalvataggio)

        Catch ex As Exception
            GestException(ex)
        End Try

    End Sub

    Public Overridable Sub Cespiti_Cancellazione(ByVal codditt As String, ByVal codCespite As Integer)

        Dim informazioniSalvataggio As Utility.ClsBusSalvataggio = Nothing

        Try
            'Verifica se in generale il modulo è abilitato
            If Not IsModuloIntegrazioneAbilitato Or Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then Exit Sub

            'Istanzio la classe utilizzata per mandare le informazioni sui campi chiave al server sdk
            If Not Cespiti_CreaArrayValoriChiavi(informazioniSalvataggio, codditt, codCespite) Then Exit Sub

            CancellaDati("ANAGRAFE_CESPITI", informazioniSalvataggio)

        Catch ex As Exception
            GestException(ex)
        End Try

    End Sub

    Public Overridable Sub Cespiti_Salvataggio(ByVal drCorrente As DataRow)

        Dim informazioniSalvataggio As Utility.ClsBusSalvataggio = Nothing

        Try
            'Verifica se in generale il modulo è abilitato
            If Not IsModuloIntegrazioneAbilitato Or Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then Exit Sub

            'Se l'evento Business non è possibile  (Business file non instanziato,
            ' posizione non valida, ... ) esci
            If Not Cespiti_TestEventiBusinessFilePossibili() Then Exit Sub

            'Istanzio la classe utilizzata per mandare le informazioni sui campi chiave al server sdk
            Cespiti_FascicolazioneAutomatica(False, informazioniSalvataggio, NTSCStr(drCorrente("codditt")), NTSCInt(drCorrente("ae_codcesp")), False)

        Catch ex As Exception
            GestException(ex)
        End Try

    End Sub

    Public Overridable Sub Cespiti_VisualizzaFascicoloAutomaticoDaToolbar(ByVal drCorrente As DataRow)

        Dim informazioniFascicolazione As Utility.ClsBusSalvataggio = Nothing

        Try
            'Verifica se in generale il modulo è abilitato
            If Not IsModuloIntegrazioneAbilitato Then Exit Sub

            'Se l'evento Business non è possibile  (Business file non instanziato,
            ' posizione non valida, ... ) esci
            If Not Cespiti_TestEventiBusinessFilePossibili() Then Exit Sub

            'Istanzio la classe utilizzata per mandare le informazioni sui campi chiave al server sdk
            If Not Cespiti_FascicolazioneAutomatica(False, informazioniFascicolazione, NTSCStr(drCorrente("codditt")), NTSCInt(drCorrente("ae_codcesp")), True) Then Exit Sub

            If Not VisualizzaFascicoloAutomatico("ANAGRAFE_CESPITI", informazioniFascicolazione) Then Exit Sub
        Catch ex As Exception
            GestException(ex)
        End Try

    End Sub

    Public Overridable Function Cespiti_FascicolazioneAutomatica(ByVal bTemporaneo As Boolean, ByRef informazioniFascicolazione As Utility.ClsBusSalvataggio, ByVal codditt As String, ByVal codCespite As Integer, ByVal bVisMsgFascicolazioneNonAmmessa As Boolean) As Boolean

        Try
            'Istanzio la classe utilizzata per mandare le informazioni sui campi chiave al server sdk
            informazioniFascicolazione = New Utility.ClsBusSalvataggio
            ' The keys are always rebuilt from codditt and codCespite. Whatever object the caller
            ' passed in is replaced.
            If Not Cespiti_CreaArrayValoriChiavi(informazioniFascicolazione, codditt, codCespite) Then Cespiti_FascicolazioneAutomatica = False : Exit Function

            'Controlla se il documento è fascicolabile secondo le impostazioni dell'utente
            If Not FascicolazioneAutomaticaPossibile(informazioniFascicolazione, "ANAGRAFE_CESPITI", "", "*", "", bVisMsgFascicolazioneNonAmmessa) Then Cespiti_FascicolazioneAutomatica = False : Exit Function

            'Esegue il salvataggio del documento
            If Not EseguiFascicolazioneAutomatica("ANAGRAFE_CESPITI", "", bTemporaneo, informazioniFascicolazione) Then Cespiti_FascicolazioneAutomatica = False : Exit Function

            Cespiti_FascicolazioneAutomatica = True

        Catch ex As Exception
            GestException(ex)
        End Try

    End Function

#End Region

#Region "Cespiti"

    Public Overridable Sub Cespiti_StampaBarcodeDaToolbar(ByVal drCorrente As DataRow)

        Dim strInfoEntità As String = ""
        Dim strInfoBarcode As String = ""
        Dim msg As String = ""

        Try
            'Verifica se in generale il modulo è abilitato
            If Not IsModuloIntegrazioneAbilitato Then Exit Sub

            'Se l'evento Business non è possibile  (Business file non instanziato,
            ' posizione non valida, ... ) esci
            If Not Cespiti_TestEventiBusinessFilePossibili() Then Exit Sub

            ' This is the readable caption. Cespiti_IntegraStringaBarcode may extend it before
            ' printing.
            strInfoBarcode = "Cespite: " & NTSCStr(drCorrente("ae_descr1"))

            'Permette di aggiungere al barcode informaioni specifiche dell'entità
            If Not Cespiti_IntegraStringaBarcode(drCorrente, strInfoBarcode) Then Exit Sub

            'Crea la stringa da stampare e chiama la funzione base per la stampa
            If Not objSdk.CosruisciStringaPerBarcode_Cespiti(NTSCInt(drCorrente("ae_codcesp")), strInfoEntità, msg) Then
                ' When objSdk cannot build the string, its message is shown and nothing is
                ' printed.
                GestMessaggi("", True, msg)
                Exit Sub
            End If

            StampaBarcode(False, strInfoEntità, "", strInfoBarcode)

        Catch ex As Exception
            GestException(ex)
        End Try

    End Sub

    Public Overridable Function Cespiti_IntegraStringaBarcode(ByVal drCorrente As DataRow, ByRef strInfoBarcode As String) As Boolean

        Try
            ' The default leaves the caption unchanged and allows printing. An override can append
            ' entity data to strInfoBarcode, and returning False cancels the print.
            Cespiti_IntegraStringaBarcode = True

        Catch ex As Exception
            GestException(ex)
        End Try

    End Function

    Public Overridable Function Cespiti_TestEventiBusinessFilePossibili() As Boolean

        Try
            If Not Test_BusinessFile() Then Cespiti_TestEventiBusinessFilePossibili = False : Exit Function

            ' The asset must be in Edit mode. Every other EditMode stops the operation before any
            ' key is built.
            If (CType(Entity, CLECEANCE)).nEditMode <> CLN__STD.AppConst.EditMode.Edit Then
                GestMessaggi("", False, "Prima di effettuare l'operazione occorre aprire/salvare il cespite")
                Cespiti_TestEventiBusinessFilePossibili = False
                Exit Function
            End If

            Cespiti_TestEventiBusinessFilePossibili = True

        Catch ex As Exception
            GestException(ex)
        End Try

    End Function
    Public Overridable Function Cespiti_CreaArrayValoriChiavi(ByRef informazioniSalvataggio As Utility.ClsBusSalvataggio, ByVal codditt As String, ByVal codCespite As Integer) As Boolean

        Dim oent As CLECEANCE = Nothing

        Try
            If Not Test_BusinessFile() Then Cespiti_CreaArrayValoriChiavi = False : Exit Function

            ' Any object the caller passed is replaced, even when the checks below then return
            ' False.
            informazioniSalvataggio = New Utility.ClsBusSalvataggio

            oent = Entity
            ' OrElse stops before Tables("ANACESP") is read when dsShared is missing or has no
            ' tables. The keys still come from codditt and codCespite rather than from the loaded
            ' row, but that row has to exist.
            If oent.dsShared Is Nothing OrElse oent.dsShared.Tables.Count = 0 OrElse _
                    oent.dsShared.Tables("ANACESP").Rows.Count = 0 Then
                Cespiti_CreaArrayValoriChiavi = False
                Exit Function
            End If

            If Not CLEHHCRAR.Cespiti_CreazioneChiaviSalvataggio(CType(oApp.Db, CLA__DBAS).Nome, codditt, codCespite, informazioniSalvataggio.ListaInfoSalvataggio) Then Cespiti_CreaArrayValoriChiavi = False : Exit Function

            Cespiti_CreaArrayValoriChiavi = True

        Catch ex As Exception
            GestException(ex)
        End Try

    End Function

#End Region

#Region "Lotti"

    Public Overridable Sub LottiArticoli_ArchiviazioneDaToolbar(ByVal codiceDitta As String, ByVal codLotto As Integer, _
                                                           ByVal codArticolo As String, ByVal codAlfanumerico As String)

        Dim informazioniSalvataggio As Utility.ClsBusSalvataggio = Nothing

        Try
            'Verifica se in generale il modulo è abilitato
            If Not IsModuloIntegrazioneAbilitato Or Not IsModuloArchiviazioneAbilitato Then Exit Sub

            'Se l'evento Business non è possibile  (Business file non instanziato,
            ' posizione non valida, ... ) esci
            If Not LottiArticoli_TestEventiBusinessFilePossibili() Then Exit Sub

            'Istanzio la classe utilizzata per mandare le informazioni sui campi chiave al server sdk
            informazioniSalvataggio = New Utility.ClsBusSalvataggio

            ' The numeric lot is sent as text, together with the alphanumeric code passed by the
            ' caller.
            If Not CLEHHCRAR.LottiArticoli_CreazioneChiaviSalvataggio(CType(oApp.Db, CLA__DBAS).Nome,
                                                                      codiceDitta, codArticolo, CStr(codLotto),
                                                                      codAlfanumerico, informazioniSalvataggio.ListaInfoSalvataggio) Then Exit Sub

            InserimentoDaSdk("LOTTO", "", "*", "*", informazioniSalvataggio)

        Catch ex As Exception
            GestException(ex)
        End Try

    End Sub

    Public Overridable Function LottiArticoli_VisualizzazioneDaToolbar(ByVal codiceDitta As String, ByVal codLotto As Integer, _
                                                           ByVal codArticolo As String, ByRef strErrore As String) As Boolean

        ' Toolbar viewing reads the alphanumeric search option from module BNMGANLO. Other callers
        ' pass their own module name.
        Return LottiArticoli_Visualizzazione("BNMGANLO", codiceDitta, codLotto, codArticolo, strErrore)

    End Function

    Public Overridable Function LottiArticoli_Visualizzazione(ByVal nomeModulo As String,
                                                              ByVal codiceDitta As String, ByVal codLotto As Integer, _
                                                           ByVal codArticolo As String, ByRef strErrore As String) As Boolean

        Dim informazioniVisualizzazione As Utility.ClsBusSalvataggio = Nothing
        Dim codAlfanumerico As String = ""
        Dim strCodLotto As String = ""

        Try
            'Verifica se in generale il modulo è abilitato
            If Not IsModuloIntegrazioneAbilitato Or Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then LottiArticoli_Visualizzazione = False : Exit Function

            'Se l'evento Business non è possibile  (Business file non instanziato,
            ' posizione non valida, ... ) esci
            If Not LottiArticoli_TestEventiBusinessFilePossibili() Then LottiArticoli_Visualizzazione = False : Exit Function

            strCodLotto = CStr(codLotto)
            ' When the module option TNET_RicercaLottoAlfanumerico is "S" in any letter case, the
            ' lot is looked up by its alphanumeric code only, and article and numeric lot are sent
            ' empty. Any other value, including the " " default when the option is unset, looks up
            ' by article and numeric lot with an empty alphanumeric code.
            If ocldBase.GetSettingBus(nomeModulo, "OPZIONI", ".", "TNET_RicercaLottoAlfanumerico", " ", " ", "").ToUpper = "S" Then
                codAlfanumerico = ocldHhBusF.Lotto_GetCodiceAlfanumerico(codiceDitta, codArticolo, codLotto)
                codArticolo = ""
                strCodLotto = ""
            End If

            'Istanzio la classe utilizzata per mandare le informazioni sui campi chiave al server sdk
            informazioniVisualizzazione = New Utility.ClsBusSalvataggio

            ' Exit Function here leaves the result at its default, False. strErrore is left as the
            ' caller passed it.
            If Not CLEHHCRAR.LottiArticoli_CreazioneChiaviSalvataggio(CType(oApp.Db, CLA__DBAS).Nome,
                                                                      codiceDitta, codArticolo, strCodLotto,
                                                                      codAlfanumerico, informazioniVisualizzazione.ListaInfoSalvataggio) Then Exit Function

            If Not VisualizzazioneDaSdk("LOTTO", "", "*", "*", informazioniVisualizzazione) Then LottiArticoli_Visualizzazione = False : Exit Function

            ' An exception after this point cannot occur; any earlier one leaves the result False.
            LottiArticoli_Visualizzazione = True

        Catch ex As Exception
            GestException(ex)
        End Try

    End Function

    Public Overridable Function LottiArticoli_TestEventiBusinessFilePossibili() As Boolean

        Try
            If Not Test_BusinessFile() Then LottiArticoli_TestEventiBusinessFilePossibili = False : Exit Function

            ' Unsaved changes on the lot block the operation, so the keys sent match the stored
            ' lot.
            If CType(CType(Entity, CLEMGANLO), CLE__BASE).RecordIsChanged Then
                GestMessaggi("", False, "Prima di effettuare l'operazione occorre salvare il lotto")
                LottiArticoli_TestEventiBusinessFilePossibili = False
                Exit Function
            End If

            LottiArticoli_TestEventiBusinessFilePossibili = True

        Catch ex As Exception
            GestException(ex)
        End Try

    End Function

    Public Overridable Function LottiArticoli_Salvataggio(ByVal codiceDitta As String, ByVal codLotto As Integer, _
                                                           ByVal codArticolo As String, ByVal nomeFile As String, ByRef strErrore As String) As Boolean
        Dim informazioniSalvataggio As Utility.ClsBusSalvataggio = Nothing
        Dim codAlfanumerico As String
        Dim arrFiles() As String = Nothing

        Try
            ' Each early exit sets strErrore so the caller can report why nothing was archived.
            ' This method does not call LottiArticoli_TestEventiBusinessFilePossibili, so unsaved
            ' lot changes do not block it.
            If Not Test_BusinessFile() Then strErrore = "Business File non istanziato." : LottiArticoli_Salvataggio = False : Exit Function

            'Instanzio la classe Sdk della archiviazione
            If Not IstanziaOggettoSdk() Then strErrore = "Oggetto sdk Integrazione non istanziato." : LottiArticoli_Salvataggio = False : Exit Function

            'Verifica se in generale il modulo è abilitato
            If Not IsModuloIntegrazioneAbilitato Or Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then strErrore = "Modulo integrazione non abilitato." : LottiArticoli_Salvataggio = False : Exit Function

            ' arrFiles starts with one slot and grows to two. After the existence check the file
            ' sits at index 0, and the last slot, index 1, stays Nothing.
            ReDim arrFiles(0)

            If My.Computer.FileSystem.FileExists(nomeFile) Then
                ReDim Preserve arrFiles(UBound(arrFiles) + 1)
                arrFiles(UBound(arrFiles) - 1) = nomeFile
            Else
                strErrore = "File non esistente o non raggiungibile."
                LottiArticoli_Salvataggio = False
                Exit Function
            End If

            ' The alphanumeric code is read for the stored lot and sent together with article and
            ' numeric lot. The view path sends one form or the other.
            codAlfanumerico = ocldHhBusF.Lotto_GetCodiceAlfanumerico(codiceDitta, codArticolo, codLotto)

            'Istanzio la classe utilizzata per mandare le informazioni sui campi chiave al server sdk
            informazioniSalvataggio = New Utility.ClsBusSalvataggio

            If Not CLEHHCRAR.LottiArticoli_CreazioneChiaviSalvataggio(CType(oApp.Db, CLA__DBAS).Nome,
                                                                      codiceDitta, codArticolo, CStr(codLotto),
                                                                      codAlfanumerico, informazioniSalvataggio.ListaInfoSalvataggio) Then LottiArticoli_Salvataggio = False : Exit Function

            'Archivio il documento creato (associondolo alla propria entità) 
            If Not EseguiArchiviazioneAutomatica("LOTTO", "", "*", "*",
                                                  informazioniSalvataggio, 0, arrFiles, False, strErrore) Then
                ' When archiving fails, the caller always receives this fixed text. Any message
                ' EseguiArchiviazioneAutomatica wrote into strErrore is replaced.
                strErrore = " File non esistente o non raggiungibile."
                LottiArticoli_Salvataggio = False
                Exit Function
            End If

            LottiArticoli_Salvataggio = True

        Catch ex As Exception
            ' After an exception the result is False, and strErrore keeps whatever it held at that
            ' point.
            GestException(ex)
        End Try

    End Function


#End Region

#End Region

End Class
