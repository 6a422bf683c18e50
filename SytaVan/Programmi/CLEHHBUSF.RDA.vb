' Links RDA documents to the document-management integration: toolbar archive and view, deletion,
' save with automatic and optional manual archiving, and an existence check. These routines take
' no row. Every value comes from row 0 of the TESTRDA table in the Entity's shared dataset.
' RDA_CreaArrayValoriChiavi is the step that verifies that row exists, so it runs before the other
' routines read td_tipork and td_serie. Document type and series are passed as filters to the base
' archive, view and automatic-archive routines.
Imports SytaVan.CLN__STD
Imports SytaVan.CLS__STD.CLN__STD
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.Compatibility

Partial Public Class CLEHHBUSF
    Inherits CLE__BASN

#Region " Definizioni eventi di business (da richiamare nell'evento che scatta prima di fare la propria operazione)"
    ''' <summary>
    ''' Needs both the integration and interactive archiving modules. The area is "RDA", the filters
    ''' are the header's td_tipork and td_serie, and the last filter is "*".
    ''' </summary>
    Public Overridable Sub RDA_ArchiviazioneDaToolbar()
        Dim informazioniSalvataggio As Utility.ClsBusSalvataggio = Nothing
        Dim cliente As CLERAGRDA = Nothing

        Try

            cliente = Me.Entity
            If Not Me.IsModuloIntegrazioneAbilitato Or Not Me.IsModuloArchiviazioneAbilitato Then Exit Sub
            If Not Me.RDA_CreaArrayValoriChiavi(informazioniSalvataggio) Then Exit Sub

            Call Me.InserimentoDaSdk("RDA", NTSCStr(cliente.dsShared.Tables.Item("TESTRDA").Rows(0).Item("td_tipork")), NTSCStr(cliente.dsShared.Tables.Item("TESTRDA").Rows(0).Item("td_serie")), "*", informazioniSalvataggio)
        Catch ex As Exception
            Me.GestException(ex)
        End Try

    End Sub

    Public Overridable Sub RDA_VisualizzazioneDaToolbar()
        Dim informazioniSalvataggio As Utility.ClsBusSalvataggio = Nothing
        Dim cliente As CLERAGRDA = Nothing

        Try

            cliente = Me.Entity

            If Not Me.IsModuloIntegrazioneAbilitato Then Exit Sub
            If Not Me.RDA_CreaArrayValoriChiavi(informazioniSalvataggio) Then Exit Sub

            Call Me.VisualizzazioneDaSdk("RDA", NTSCStr(cliente.dsShared.Tables.Item("TESTRDA").Rows(0).Item("td_tipork")), NTSCStr(cliente.dsShared.Tables.Item("TESTRDA").Rows(0).Item("td_serie")), "*", informazioniSalvataggio)
        Catch ex As Exception
            Me.GestException(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Keys are built from the header loaded in the Entity, so deletion has to run while TESTRDA
    ''' still holds the document's row.
    ''' </summary>
    Public Overridable Sub RDA_Cancellazione()
        Dim informazioniSalvataggio As Utility.ClsBusSalvataggio = Nothing

        Try

            'Se non è attivo BF o archiviazione esco
            If Not Me.IsModuloIntegrazioneAbilitato Or Not Me.IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then
                Exit Sub
            End If

            If Not Me.RDA_CreaArrayValoriChiavi(informazioniSalvataggio) Then
                Exit Sub
            End If

            Call Me.CancellaDati("RDA", informazioniSalvataggio)

        Catch ex As Exception
            Me.GestException(ex)
        End Try
    End Sub

#End Region

#Region " Definizione funzioni di interfaccia (da richiamare nell'evento che scatta dopo l'operazione fatta personalmente)"
    ''' <summary>
    ''' Save hook. For an existing document (bNew False), stored data are updated with the rebuilt
    ''' keys before automatic archiving. A failed automatic archive aborts only in massive mode;
    ''' interactively the method goes on. For a new document, when VisualizzaMsgArchManualeDopoNuovo
    ''' allows it for "BSRAGRDA" and this type, the user is asked about manual archiving, and a
    ''' failed manual insert returns False.
    ''' </summary>
    Public Overridable Function RDA_Salvataggio(ByVal bNew As Boolean, ByVal bArchiviazioneMassiva As Boolean, ByRef strErrore As String) As Boolean
        Dim informazioniSalvataggio As Utility.ClsBusSalvataggio = Nothing
        Dim cliente As CLERAGRDA = Nothing

        Try

            If Not Me.IsModuloIntegrazioneAbilitato Or Not Me.IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then
                strErrore = "Modulo integrazone con Business non attivo"
                Return False
            End If

            ' SDK document/folder controls stay disabled for the whole save. The Finally block
            ' turns them back on for every exit from the Try, as long as objSdk exists.
            Me.objSdk.SetDisabilitaControlliDocFascicoli(True)

            cliente = Me.Entity

            If Not Me.RDA_CreaArrayValoriChiavi(informazioniSalvataggio) Then Return False

            If Not bNew Then
                Call Me.AggiornaDati("RDA", informazioniSalvataggio)
            End If

            'eseguo l'archiviazione automatica
            If Not Me.RDA_ArchiviazioneAutomatica(informazioniSalvataggio, bArchiviazioneMassiva, strErrore) Then

                If bArchiviazioneMassiva Then Return False

            End If

            If bNew AndAlso _
                Me.VisualizzaMsgArchManualeDopoNuovo("BSRAGRDA", NTSCStr(cliente.dsShared.Tables.Item("TESTRDA").Rows(0).Item("td_tipork"))) Then
                'se utente vuole archiviare o almeno provarci
                If Me.GestMessaggi("MSG_YESNO", False, "Si desidera archiviare files da associare al documento appena creato?").RetValue = "YES" Then
                    If Me.InserimentoDaSdk("RDA", NTSCStr(cliente.dsShared.Tables.Item("TESTRDA").Rows(0).Item("td_tipork")), NTSCStr(cliente.dsShared.Tables.Item("TESTRDA").Rows(0).Item("td_serie")), "*", informazioniSalvataggio) = False Then Return False
                End If
            End If

            Return True

        Catch ex As Exception
            Me.GestException(ex)
        Finally
            If Not objSdk Is Nothing Then
                Me.objSdk.SetDisabilitaControlliDocFascicoli(False)
            End If
        End Try

    End Function

    ''' <summary>
    ''' Pass-through to the data layer ocldHhBusF; both bEsistente and the return value come from
    ''' that call.
    ''' </summary>
    Public Overridable Function RDA_Esistenza(ByVal codditt As String, _
    ByVal tipork As String, _
    ByVal anno As Integer, _
    ByVal serie As String, _
    ByVal numero As Integer, _
    ByRef bEsistente As Boolean) As Boolean

        Return Me.ocldHhBusF.RDA_Esistenza(codditt, tipork, anno, serie, numero, bEsistente)
    End Function

    ''' <summary>
    ''' Reads company, type, year, series and number from row 0 of TESTRDA, and CLEHHCRAR builds the
    ''' key list for the current database. It returns False when the dataset is missing, has no
    ''' tables, or TESTRDA is empty, which makes it the guard the other routines rely on before
    ''' touching row 0.
    ''' </summary>
    Public Overridable Function RDA_CreaArrayValoriChiavi(ByRef informazioniSalvataggio As Utility.ClsBusSalvataggio) As Boolean
        Dim cliente As CLERAGRDA = Nothing

        Try

            'Se non è attivo BF esco
            If Not Me.Test_BusinessFile() Then Return False

            informazioniSalvataggio = New Utility.ClsBusSalvataggio
            cliente = Me.Entity
            If cliente.dsShared Is Nothing OrElse cliente.dsShared.Tables.Count = 0 OrElse cliente.dsShared.Tables.Item("TESTRDA").Rows.Count = 0 Then Return False

            If Not CLEHHCRAR.RDA_CreazioneChiaviSalvataggio(oApp.Db.Nome, _
                                            NTSCStr(cliente.dsShared.Tables.Item("TESTRDA").Rows(0).Item("codditt")), _
                                            NTSCStr(cliente.dsShared.Tables.Item("TESTRDA").Rows(0).Item("td_tipork")), _
                                            NTSCInt(cliente.dsShared.Tables.Item("TESTRDA").Rows(0).Item("td_anno")), _
                                            NTSCStr(cliente.dsShared.Tables.Item("TESTRDA").Rows(0).Item("td_serie")), _
                                            NTSCInt(cliente.dsShared.Tables.Item("TESTRDA").Rows(0).Item("td_numrda")), _
                                            informazioniSalvataggio.ListaInfoSalvataggio) Then
                Return False
            End If

            Return True

        Catch ex As Exception
            Me.GestException(ex)
        End Try

    End Function

    ''' <summary>
    ''' Looks up the automatic-archive configuration for the type and series, which yields its id in
    ''' lngIdArchAut. It then generates the files through RDA_GeneraPDF and passes both to
    ''' EseguiArchiviazioneAutomatica. When no configuration exists it sets strErrore and leaves
    ''' through Exit Function, which returns False.
    ''' </summary>
    Public Overridable Function RDA_ArchiviazioneAutomatica(ByVal informazioniSalvataggio As Utility.ClsBusSalvataggio, _
                                                            ByVal bArchiviazioneMassiva As Boolean, _
                                                            ByRef strErrore As String) As Boolean

        Dim lngIdArchAut As Integer = 0
        Dim inputFilesToConvert() As String = Nothing
        Dim cliente As CLERAGRDA = Nothing

        Try

            'Se non è attivo BF esco
            If Not Me.Test_BusinessFile() Then
                Return False
            End If

            cliente = Me.Entity

            'verifica eventuali stampe archiviazione automatica non attive
            If Not Me.ArchiviazioneAutomaticaPossibile("RDA", NTSCStr(cliente.dsShared.Tables.Item("TESTRDA").Rows(0).Item("td_tipork")), NTSCStr(cliente.dsShared.Tables.Item("TESTRDA").Rows(0).Item("td_serie")), "*", lngIdArchAut) Then
                strErrore = "Archiviazione automatica non impostata per il tipo documento in esame"
                Exit Function
            End If


            'vado a generarmi il pdf ....naturalmente per le bolle non mi genera file temporanei; quindi non devo fare reset
            If Not Me.RDA_GeneraPDF(inputFilesToConvert) Then
                Return False
            End If

            If Not Me.EseguiArchiviazioneAutomatica("RDA", _
                                                     NTSCStr(cliente.dsShared.Tables.Item("TESTRDA").Rows(0).Item("td_tipork")), _
                                                     NTSCStr(cliente.dsShared.Tables.Item("TESTRDA").Rows(0).Item("td_serie")), "*", _
                                                     informazioniSalvataggio, lngIdArchAut, _
                                                     inputFilesToConvert, bArchiviazioneMassiva, strErrore) Then

                Return False
            End If

            Return True

        Catch ex As Exception
            Me.GestException(ex)
        End Try

    End Function
#End Region

End Class
