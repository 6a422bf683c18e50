' Helpers for the customer/supplier business class, in three groups. The first group holds general
' utilities: it copies a row into a one-row table with renamed columns, deletes files quietly,
' converts between objects and XML bytes or files, picks a folder and removes duplicate rows by
' key. The second group builds archive keys from the current ANAGRA row of the entity (company,
' account and CRM leads) and passes them to the inherited integration and archiving calls. Each
' toolbar or save action first checks the modules and then, in most cases, the business-file and
' saved-record checks. The last group re-files documents archived under a CRM lead to the customer
' created from it.
Imports System.IO
Imports System.Text
Imports System.Windows.Forms
Imports System.Xml
Imports System.Xml.Serialization
Imports SytaVan.CLN__STD


Partial Public Class CLEHHBUSF
    Inherits CLE__BASN
    '----------------------------------------------

    '-- Riferimento al DataLayer
    Public ocldHhBusF As CLDHHBUSF

    '-- Stringa da ricercare
    Public stringToFind As String


    ''' <summary>
    ''' Builds a one-row table from drIn with the same schema and renames its columns for another
    ''' document type. Returns True on success; after an exception it is handled by GestException
    ''' and the function returns the default False.
    ''' </summary>
    Overridable Function GetDatatablePerMappature(ByVal drIn As DataRow, ByRef dtOut As DataTable, _
                                                  ByVal prefissoOriginario As String, _
                                                  ByVal prefissoNuovo As String, _
                                                  ByVal provenienza As enumProvenienzaGetDtMappature) As Boolean
        Try
            Dim dt As DataTable
            dt = drIn.Table

            ' Clone copies only the columns and constraints, so ImportRow is needed to bring over
            ' the single row with its values and row state.
            dtOut = New DataTable
            dtOut = dt.Clone()
            dtOut.ImportRow(drIn)

            ' Columns are renamed only when both prefixes are non-blank; otherwise the copy keeps
            ' the original column names.
            If prefissoOriginario.Trim <> "" And prefissoNuovo.Trim <> "" Then
                'Eventuale Sostituzione prefissi..
                For Each dcColonna As DataColumn In dtOut.Columns
                    ' The special renames run before the prefix replacement, so their target names
                    ' are fixed whatever the prefixes are. Example with provenienza ORDINI, "ec_"
                    ' to "mo_": ec_numdoc becomes mo_numord directly, and ec_codart becomes
                    ' mo_codart through the Replace below.
                    If (dcColonna.ColumnName.ToLower = "ec_numdoc" Or dcColonna.ColumnName.ToLower = "ec_numcom") _
                        And (provenienza = enumProvenienzaGetDtMappature.ORDINI Or provenienza = enumProvenienzaGetDtMappature.OFFERTE_CRM) Then
                        dcColonna.ColumnName = "mo_numord"
                    End If

                    ' For DOC_MAG, ec_ricimp is mapped onto mm_flstat, a name that does not derive
                    ' from the prefix.
                    If dcColonna.ColumnName.ToLower = "ec_ricimp" And provenienza = enumProvenienzaGetDtMappature.DOC_MAG Then
                        dcColonna.ColumnName = "mm_flstat"
                    End If

                    ' String.Replace swaps every occurrence of the prefix in the name, not only a
                    ' leading one. It is case-sensitive, unlike the ToLower comparisons above.
                    dcColonna.ColumnName = dcColonna.ColumnName.Replace(prefissoOriginario, prefissoNuovo)

                Next
            End If

            Return True

        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Deletes a file and ignores every error, so callers get no sign of failure. File.Delete does
    ''' not raise an error when the file is already missing.
    ''' </summary>
    Overridable Sub CancellazioneFile(ByVal pathFile As String)
        Try

            System.IO.File.Delete(pathFile)

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Deletes the folder recursively, with all its files and subfolders, and ignores any error.
    ''' </summary>
    Overridable Sub CancellazioneCartella(ByVal pathCartella As String)
        Try
            System.IO.Directory.Delete(pathCartella, True)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Reverse of ObjectToByteArray: the bytes are read as UTF-8 XML, returned through innerXml as
    ''' loaded text, and deserialized into an instance of type. Exceptions are not caught here and
    ''' reach the caller.
    ''' </summary>
    Overridable Function ByteArrayToObject(ByVal type As Type, _
                              ByVal byteArray As Byte(), _
                              ByRef innerXml As String) As Object

        Dim document As XmlDocument = New XmlDocument
        ' With no resolver, external DTDs and entities referenced by the XML are not fetched.
        document.XmlResolver = Nothing
        ' Keeping whitespace makes innerXml reproduce the text as it was received, instead of a
        ' reformatted version.
        document.PreserveWhitespace = True
        document.LoadXml(New UTF8Encoding().GetString(byteArray))
        innerXml = document.InnerXml()

        ' The serializer reads from the root element through a node reader, so the document is not
        ' parsed a second time.
        Dim reader As XmlNodeReader = New XmlNodeReader(document.DocumentElement)
        Dim serializer As XmlSerializer = New XmlSerializer(type)

        ByteArrayToObject = serializer.Deserialize(reader)
    End Function

    ''' <summary>
    ''' Serializes oggetto as type into UTF-8 XML bytes; ByteArrayToObject turns them back into an
    ''' object.
    ''' </summary>
    Overridable Function ObjectToByteArray(ByVal type As Type, ByVal oggetto As Object) As Byte()

        ' The StreamWriter with Encoding.UTF8 writes a byte order mark. The StreamReader below
        ' detects and consumes it, and GetBytes adds none, so the returned bytes are the bare XML
        ' text.
        Dim stream As MemoryStream = New MemoryStream
        Dim writer As StreamWriter = New StreamWriter(stream, System.Text.Encoding.UTF8)
        Dim serializer As XmlSerializer = New XmlSerializer(type)
        serializer.Serialize(writer, oggetto)

        ' The stream must be rewound after writing, or ReadToEnd would start at the end and return
        ' nothing.
        stream.Seek(0, SeekOrigin.Begin)
        Dim reader As StreamReader = New StreamReader(stream)
        Dim xmlString As String = reader.ReadToEnd

        Dim retVal(xmlString.Length - 1) As Byte
        ObjectToByteArray = New UTF8Encoding().GetBytes(xmlString)

        Return ObjectToByteArray
    End Function

    ''' <summary>
    ''' Writes the serialized object to pathFinale and overwrites any existing file. Using closes
    ''' the file even when Serialize throws; the exception still reaches the caller.
    ''' </summary>
    Overridable Sub ObjectToXmlFile(ByVal type As Type, ByVal obj As Object, ByVal pathFinale As String)
        Dim serializer As XmlSerializer = New XmlSerializer(type)
        Using writer As TextWriter = New StreamWriter(pathFinale)
            serializer.Serialize(writer, obj)
        End Using
    End Sub

    ''' <summary>
    ''' Loads XML from bytes decoded with Encoding.Default, the system code page. The other helpers
    ''' here decode as UTF-8, so the input must be in the matching encoding.
    ''' </summary>
    Overridable Function GetXmlDocFromStream(ByVal stream As Byte()) As XmlDocument
        Dim XmlDoc As XmlDocument = New XmlDocument
        Dim enc As ASCIIEncoding = New ASCIIEncoding()

        XmlDoc.XmlResolver = Nothing
        XmlDoc.LoadXml(System.Text.Encoding.Default.GetString(stream))

        Return XmlDoc
    End Function

    ''' <summary>
    ''' Encoding.UTF8.GetBytes does not emit a byte order mark.
    ''' </summary>
    Overridable Function GetUTF8ByteArray(ByVal s As String) As Byte()
        Return System.Text.Encoding.UTF8.GetBytes(s)
    End Function

    ''' <summary>
    ''' Reads an XML file with the encoding that its byte order mark or XML declaration names and
    ''' gives its text back as UTF-8 bytes.
    ''' </summary>
    Overridable Function GetUTF8ByteArrayFileXml(ByVal strPathFileXml As String) As Byte()
        ' The first Read makes the XmlTextReader detect the encoding from the byte order mark or
        ' the XML declaration. The reader's Encoding is only meaningful after that call.
        Using lettoreXml As New XmlTextReader(strPathFileXml) With {.XmlResolver = Nothing}
            lettoreXml.Read()
            ' The whole file is read again as text with the detected encoding and re-encoded to
            ' UTF-8, so files in other encodings come out as UTF-8 bytes.
            Return GetUTF8ByteArray(File.ReadAllText(strPathFileXml, lettoreXml.Encoding))
        End Using
    End Function

    ''' <summary>
    ''' Shows a folder picker with strIntestazione as its caption and returns the chosen path,
    ''' trimmed. The dialog result is not checked; a new dialog starts with an empty SelectedPath,
    ''' so cancelling also returns an empty string.
    ''' </summary>
    Overridable Function BrowseForFolder(ByVal strIntestazione As String) As String
        Dim BrowsDir As New FolderBrowserDialog

        Try
            BrowsDir.ShowNewFolderButton = True
            BrowsDir.Description = strIntestazione
            BrowsDir.ShowDialog()

            BrowseForFolder = BrowsDir.SelectedPath.Trim

        Catch ex As Exception
            GestException(ex)
            BrowseForFolder = ""
        End Try
    End Function

    ''' <summary>
    ''' Riceve in ingresso un datatable originale contenente righe con lo stesso campo chiave ripetuto piu' volte..
    ''' e restituisce un datatable con le righe distinte in base ai campi dell'array di chiavi..
    ''' </summary>
    ''' <param name="dtOriginale"></param>
    ''' <param name="listaCampiChiave"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Overridable Function GetDistinctDataTable(ByVal dtOriginale As DataTable, ByVal listaCampiChiave() As String) As DataTable
        ' Returns Nothing when the input table is missing or empty, when no key fields are given,
        ' or when an exception is handled.
        Try
            Dim dtDistinto As DataTable = Nothing
            Dim strOrderBy As String = ""
            Dim drRecord As DataRow = Nothing
            Dim drRecordPrecedente As DataRow = Nothing
            Dim bChiaveVariata As Boolean = False
            Dim li As Integer

            If dtOriginale Is Nothing OrElse dtOriginale.Rows.Count = 0 Then Return Nothing
            If listaCampiChiave.Length = 0 Then Return Nothing

            ' Joins the key names into a DataTable sort expression. Example:
            ' {"an_conto","an_tipo"} gives "an_conto,an_tipo".
            For li = 0 To listaCampiChiave.Length - 1
                If strOrderBy = "" Then
                    strOrderBy = listaCampiChiave(li)
                Else
                    strOrderBy = strOrderBy & "," & listaCampiChiave(li)
                End If
            Next

            ' Select with no filter returns every row sorted by the keys, so rows with equal keys
            ' lie next to each other. That is why comparing each row with the last kept row is
            ' enough to drop duplicates.
            For Each drRecord In dtOriginale.Select(Nothing, strOrderBy)
                If dtDistinto Is Nothing Then
                    dtDistinto = New DataTable
                    dtDistinto = dtOriginale.Clone()
                End If

                ' Two nulls count as equal keys, while a null next to a non-null value counts as a
                ' change. Example with key A and sorted values 1, 1, 2: rows 1 and 3 are kept.
                If Not drRecordPrecedente Is Nothing Then
                    bChiaveVariata = False
                    For liCampi As Integer = 0 To listaCampiChiave.Length - 1
                        If (drRecord.IsNull(listaCampiChiave(liCampi)) Or drRecordPrecedente.IsNull(listaCampiChiave(liCampi))) Then
                            If Not (drRecord.IsNull(listaCampiChiave(liCampi)) And drRecordPrecedente.IsNull(listaCampiChiave(liCampi))) Then
                                bChiaveVariata = True
                                Exit For
                            End If
                        Else
                            ' The values are compared as Object with the `<>` operator, which uses
                            ' Visual Basic's late-bound comparison rules.
                            If drRecord(listaCampiChiave(liCampi)) <> drRecordPrecedente(listaCampiChiave(liCampi)) Then
                                bChiaveVariata = True
                                Exit For
                            End If
                        End If
                    Next
                End If

                ' The first sorted row is always kept, and each later row is kept when its key
                ' differs from the last kept row, which becomes the new reference.
                If drRecordPrecedente Is Nothing OrElse bChiaveVariata Then
                    dtDistinto.ImportRow(drRecord)

                    drRecordPrecedente = drRecord
                End If
            Next

            If Not dtDistinto Is Nothing AndAlso dtDistinto.Rows.Count = 0 Then Return Nothing

            Return dtDistinto

        Catch ex As System.Exception
            GestException(ex)
            Return Nothing
        End Try
    End Function


    ''' <summary>
    ''' Restituisce l'elenco dei LEADS associati al soggetto
    ''' </summary>
    ''' <param name="codditt"></param>
    ''' <param name="contoCli"></param>
    ''' <param name="bPerVisualizzazione"></param>
    ''' <param name="bViewDocLeadSpecifico"></param>
    ''' <param name="bViewDocAllLeadsCliente"></param>
    ''' <param name="ltLeads"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Overridable Function GetListaLeads(ByVal codditt As String, _
                                       ByVal contoCli As Integer, _
                                       ByVal codDest As Integer, _
                                       ByVal bPerVisualizzazione As Boolean, _
                                       ByVal bViewDocLeadSpecifico As Boolean, _
                                       ByVal bViewDocAllLeadsCliente As Boolean, _
                                       ByRef ltLeads As List(Of Integer)) As Boolean

        ' Fills ltLeads with a new list in every case. With bPerVisualizzazione and
        ' bViewDocAllLeadsCliente both set, it holds all of the account's leads. When not for
        ' display, or for display with bViewDocLeadSpecifico, it holds the single lead linked to
        ' the account and codDest. When for display with neither flag, it stays empty and the
        ' function returns True. A data-layer failure returns False; after an exception, the
        ' default False is returned.
        Dim leadCrm As Integer = 0

        Try

            ltLeads = New List(Of Integer)

            ' The data-layer object ocldHhBusF must be assigned before this method is called.
            If bPerVisualizzazione And bViewDocAllLeadsCliente Then

                If Not ocldHhBusF.ClientiFornitori_GetAllLeads(codditt, contoCli, ltLeads) Then Return False

            Else

                If Not bPerVisualizzazione Or (bPerVisualizzazione And bViewDocLeadSpecifico) Then

                    If Not ocldHhBusF.ClientiFornitori_GetLeadAssociato(codditt, contoCli, codDest, leadCrm) Then Return False

                    ltLeads.Add(leadCrm)

                End If

            End If

            Return True

        Catch ex As Exception
            GestException(ex)
        End Try

    End Function

    ''' <summary>
    ''' Case-insensitive match against the stringToFind field. Its shape fits a Predicate(Of
    ''' String), for example for List.Exists, so stringToFind must be set before such a search.
    ''' </summary>
    Overridable Function ValoreStringExists(ByVal s As String) As Boolean
        Return (String.Compare(s, stringToFind, True) = 0)
    End Function

    ''' <summary>
    ''' Extension hook for the barcode caption. Here it only returns True and leaves strInfoBarcode
    ''' unchanged; an override may append text to it, or return False to stop the barcode print.
    ''' </summary>
    Overridable Function IntegraStringaBarcode(ByVal objEntity As CLE__BASN, ByRef strInfoBarcode As String) As Boolean
        Try
            Return True

        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Delegates the database update to ObjAggiornamentoDB and passes back its release counters by
    ''' reference. Returns False when an exception is handled.
    ''' </summary>
    Overridable Function AggiornaDatabaseBusiness(ByRef lProgReleaseAzienda As Integer, _
                                                  ByRef lProgReleaseDll As Integer) As Boolean
        Try
            ' Esegue l'aggiornamento del database
            Return ObjAggiornamentoDB.AggiornaDatabase(lProgReleaseAzienda, lProgReleaseDll)

        Catch ex As Exception
            GestException(ex)
        End Try

        Return False
    End Function

    ''' <summary>
    ''' Delegates the DLL version check to ObjAggiornamentoDB. The new version and the restart flag
    ''' come back by reference. Returns False after a handled exception.
    ''' </summary>
    Overridable Function VerificaVersioneDll(ByVal strNomeDll As String, ByVal strVersioneDll As String, ByRef strNuovaVersioneDll As String, ByRef bEseguiRiavvio As Boolean) As Boolean
        Try
            ' Verifica dll
            Return ObjAggiornamentoDB.VerificaVersioneDll(strNomeDll, strVersioneDll, strNuovaVersioneDll, bEseguiRiavvio)

        Catch ex As Exception
            GestException(ex)
        End Try

        Return False
    End Function

#Region "Metodi ereditati dalla businessFile standard"


    ''' <summary>
    ''' Archives documents for the current subject from the toolbar. It needs both the integration
    ''' and the archiving modules, a valid business file and a saved subject. The keys are built
    ''' with bPerVisualizzazione False, so only the single lead linked to the account is included.
    ''' </summary>
    Overridable Sub ClientiFornitori_ArchiviazioneDaToolbar()
        Dim objSalvataggio As Utility.ClsBusSalvataggio = Nothing
        Dim objEntity As CLE__CLIE = Nothing

        Try
            'Se il modulo archiviazione non è abilitato non verranno abilitate le funzioni di archiviazione
            '(fascicolazione automatica/ arc. degli allegati generici)

            objEntity = Entity

            If Not IsModuloIntegrazioneAbilitato Or Not IsModuloArchiviazioneAbilitato Then Exit Sub

            If Not ClientiFornitori_TestEventiBusinessFilePossibili() Then Exit Sub

            If Not ClientiFornitori_CreaArrayValoriChiavi(False, objSalvataggio) Then Exit Sub


            'Se il controllo precedente e' andato bene allora le info sono state recuperate
            'pertanto richiamo l'sdk di integrazione...
            InserimentoDaSdk("ANAGRAFE_CLIENTI", NTSCStr(objEntity.dsShared.Tables("ANAGRA").Rows(objEntity.nCurRow)("an_tipo")), "*", "*", objSalvataggio)


        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Sub inserita nell'After Save
    ''' </summary>
    ''' <remarks></remarks>
    Overridable Sub ClientiFornitori_Salvataggio()
        ' Runs after the record is saved. It uses the non-interactive archiving flag and passes
        ' False for the message flag, so an automatic filing that is not allowed stays silent.
        Dim objSalvataggio As Utility.ClsBusSalvataggio = Nothing
        Try
            'Se il modulo archiviazione non è abilitato non verranno abilitate le funzioni di archiviazione
            '(fascicolazione automatica/ arc. degli allegati generici)

            If Not IsModuloIntegrazioneAbilitato Or Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then Exit Sub

            If Not ClientiFornitori_TestEventiBusinessFilePossibili() Then Exit Sub

            'Chiamo la funzione di fascicolazione automatica definita nella documentale
            ClientiFornitori_FascicolazioneAutomatica(False, objSalvataggio, False)


        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Needs only the integration module. It passes True so the user is told when automatic filing
    ''' is not allowed, then opens the folder with the keys that the filing step returns.
    ''' </summary>
    Overridable Sub ClientiFornitori_VisualizzaFascicoloAutomaticoDaToolbar()
        Dim objSalvataggio As Utility.ClsBusSalvataggio = Nothing

        Try
            Dim objEntity As CLE__CLIE = Entity

            'Se il modulo archiviazione non è abilitato non verranno abilitate le funzioni di archiviazione
            '(fascicolazione automatica/ arc. degli allegati generici)
            If Not IsModuloIntegrazioneAbilitato Then Exit Sub

            If Not ClientiFornitori_TestEventiBusinessFilePossibili() Then Exit Sub

            'Chiamo la funzione di fascicolazione automatica definita nella documentale
            If Not ClientiFornitori_FascicolazioneAutomatica(False, objSalvataggio, True) Then Exit Sub

            'Se il controllo precedente e' andato bene allora le info sono state recuperate
            VisualizzaFascicoloAutomatico("ANAGRAFE_CLIENTI", objSalvataggio)


        Catch ex As Exception
            GestException(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Funzione che controlla le informazioni necessarie per eseguire la fascicolazione automatica
    ''' </summary>
    ''' <param name="bTemporaneo"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Overridable Function ClientiFornitori_FascicolazioneAutomatica(ByVal bTemporaneo As Boolean, _
                                                                   ByRef informazioniFascicolazione As Utility.ClsBusSalvataggio, _
                                                                   ByVal bVisMsgFascicolazioneNonAmmessa As Boolean) As Boolean
        ' Runs three steps in a fixed order: build the keys, check the filing parameters for the
        ' subject type, then file. The first step that fails returns False. The object the caller
        ' receives is the one that ClientiFornitori_CreaArrayValoriChiavi creates, since that
        ' method replaces the reference passed to it. An exception also ends with the default
        ' False.
        Dim objEntity As CLE__CLIE = Nothing

        Try
            'Verifico se esiste un parametro di fascicolazione automatica per l'evento
            informazioniFascicolazione = New Utility.ClsBusSalvataggio

            'Estrazione delle chiavi
            If Not ClientiFornitori_CreaArrayValoriChiavi(True, informazioniFascicolazione) Then Return False
            objEntity = CType(Me.Entity, CLE__CLIE)

            'Controllo parametri di fascicolazione
            If Not FascicolazioneAutomaticaPossibile(informazioniFascicolazione, "ANAGRAFE_CLIENTI", _
                                                     NTSCStr(objEntity.dsShared.Tables("ANAGRA").Rows(objEntity.nCurRow)("an_tipo")), "", "", bVisMsgFascicolazioneNonAmmessa) Then Return False

            If Not EseguiFascicolazioneAutomatica("ANAGRAFE_CLIENTI", _
                                                  NTSCStr(objEntity.dsShared.Tables("ANAGRA").Rows(objEntity.nCurRow)("an_tipo")), _
                                                  bTemporaneo, _
                                                  informazioniFascicolazione) Then Return False

            Return True

        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Opens the archived documents for the current subject from the toolbar. It builds the keys
    ''' with bPerVisualizzazione True, so documents of all the account's leads are included.
    ''' </summary>
    Overridable Sub ClientiFornitori_VisualizzazioneDaToolbar()
        Dim objSalvataggio As Utility.ClsBusSalvataggio = Nothing
        Dim objEntity As CLE__CLIE = Nothing

        Try

            objEntity = Entity

            'Se il modulo integrazione non è abilitato non verranno abilitate le funzioni di archiviazione
            If Not IsModuloIntegrazioneAbilitato Then Exit Sub

            If Not ClientiFornitori_TestEventiBusinessFilePossibili() Then Exit Sub

            If Not ClientiFornitori_CreaArrayValoriChiavi(True, objSalvataggio) Then Exit Sub

            VisualizzazioneDaSdk("ANAGRAFE_CLIENTI", NTSCStr(objEntity.dsShared.Tables("ANAGRA").Rows(objEntity.nCurRow)("an_tipo")), "*", "*", objSalvataggio)


        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Prints the subject's barcode. The label is "Cliente: " when an_tipo is "C" in either case,
    ''' and "Fornitore: " otherwise, followed by an_descr1. An_tipo "c" with description X gives
    ''' "Cliente: X".
    ''' </summary>
    Overridable Sub ClientiFornitori_StampaBarcodeDaToolbar()

        Dim objEntity As CLE__CLIE = Nothing
        Dim barcode As String = ""
        Dim strInfoBarcode As String = ""
        Dim strError As String = ""


        Try

            objEntity = CType(Entity, CLE__CLIE)
            'Se il modulo integrazione non è abilitato non verranno eseguite funzioni di sdk 
            If Not IsModuloIntegrazioneAbilitato Then Exit Sub

            If Not ClientiFornitori_TestEventiBusinessFilePossibili() Then Exit Sub

            strInfoBarcode = IIf(NTSCStr(objEntity.dsShared.Tables("ANAGRA").Rows(objEntity.nCurRow)("an_tipo")).ToUpper = "C", "Cliente: ", "Fornitore: ") & _
                      NTSCStr(objEntity.dsShared.Tables("ANAGRA").Rows(objEntity.nCurRow)("an_descr1"))

            If Not IntegraStringaBarcode(objEntity, strInfoBarcode) Then Exit Sub
            ' The barcode value is built from an_conto by the SDK object. On failure its error
            ' text is shown and nothing is printed.
            If Not objSdk.CosruisciStringaPerBarcode_CliForn(NTSCInt(objEntity.dsShared.Tables("ANAGRA").Rows(objEntity.nCurRow)("an_conto")), barcode, strError) Then
                GestMessaggi("", True, strError)
                Exit Sub
            End If

            StampaBarcode(False, barcode, "", strInfoBarcode)


        Catch ex As Exception
            GestException(ex)
        End Try

    End Sub


    ''' <summary>
    ''' Removes the archived data for the subject on deletion. It builds the keys with the single
    ''' linked lead and does not run the saved-record test that the toolbar actions use.
    ''' </summary>
    Overridable Sub ClientiFornitori_Cancellazione()
        Dim objSalvataggio As Utility.ClsBusSalvataggio = Nothing
        '--
        Try

            'Se il modulo archiviazione non è abilitato non verranno abilitate le funzioni di archiviazione
            '(fascicolazione automatica/ arc. degli allegati generici)
            If Not IsModuloIntegrazioneAbilitato Or Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then Exit Sub

            If Not ClientiFornitori_CreaArrayValoriChiavi(False, objSalvataggio) Then Exit Sub

            CancellaDati("ANAGRAFE_CLIENTI", objSalvataggio)


        Catch ex As Exception
            GestException(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Shared guard for the toolbar and save actions. A new, unsaved subject is rejected with a
    ''' message because its archive keys do not exist yet.
    ''' </summary>
    Overridable Function ClientiFornitori_TestEventiBusinessFilePossibili() As Boolean
        Try

            If Not Test_BusinessFile() Then Return False

            If DirectCast(Me.Entity, CLE__CLIE).bNew Then
                GestMessaggi("", False, "Prima di effettuare l'operazione occorre salvare il soggetto")
                Return False
            End If

            Return True

        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Dal soggetto estrae lo SDKINTGR e le chiavi dei leads associati (vedi funzioni ereditate)
    ''' </summary>
    ''' <param name="informazioniSalvataggio">Valori delle chiavi in salvataggio</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Overridable Function ClientiFornitori_CreaArrayValoriChiavi(ByVal bPerVisualizzazione As Boolean, _
                                                                ByRef informazioniSalvataggio As Utility.ClsBusSalvataggio) As Boolean
        Dim objEntity As CLE__CLIE = Nothing
        Dim codditt As String = ""
        Dim contoCli As Integer = 0
        Dim ltLeads As List(Of Integer) = Nothing

        Try

            ' The ByRef argument is replaced with a new object before any other work, so whatever
            ' the caller passed in is discarded.
            If Not Test_BusinessFile() Then Return False

            informazioniSalvataggio = New Utility.ClsBusSalvataggio

            objEntity = DirectCast(Me.Entity, CLE__CLIE)

            'Se sto lavorando su cliente usa dsShared con un solo record
            If objEntity.dsShared Is Nothing OrElse _
                objEntity.dsShared.Tables.Count = 0 OrElse objEntity.dsShared.Tables("ANAGRA").Rows.Count = 0 Then Return False

            codditt = NTSCStr(objEntity.dsShared.Tables("ANAGRA").Rows(objEntity.nCurRow)("codditt"))
            contoCli = NTSCInt(objEntity.dsShared.Tables("ANAGRA").Rows(objEntity.nCurRow)("an_conto"))

            ' Passes codDest 0 with bViewDocAllLeadsCliente True. For display this yields every
            ' lead of the account; otherwise it yields only the lead linked to the account.
            If Not GetListaLeads(codditt, contoCli, 0, bPerVisualizzazione, False, True, ltLeads) Then Return False

            ' The key list is built from the database name, company, account and leads, and is
            ' written into ListaInfoSalvataggio of the new object.
            If Not CLEHHCRAR.ClientiFornitori_CreazioneChiaviSalvataggio(CType(oApp.Db, CLA__DBAS).Nome, _
                                                                         codditt, _
                                                                         contoCli, _
                                                                         ltLeads, _
                                                                         informazioniSalvataggio.ListaInfoSalvataggio) Then Return False

            Return True

        Catch ex As Exception
            GestException(ex)
        End Try

    End Function
    '******

    ''' <summary>
    ''' Inserimento dei documenti interni in corso di caricamento ed associazione degli stessi
    ''' alle chiavi del soggetto chiami sempre questa sub dalla sub "NUOVA" in BusinessFile 
    ''' </summary>
    ''' <remarks></remarks>
    Overridable Sub ClientiFornitori_NuovoClienteDaLead(ByVal codditt As String, _
                                                        ByVal codLead As Integer, _
                                                        ByVal codCliente As Integer)

        ' After a lead is converted into customer codCliente, moves the documents archived under
        ' the lead, each of its offers and each of its opportunities onto the customer. If either
        ' list fails to load, nothing is moved.
        Dim objSalvataggio As Utility.ClsBusSalvataggio = Nothing
        '--
        Dim dtOfferteAssociate As DataTable = Nothing
        Dim dtOpportAssociate As DataTable = Nothing

        Try

            'Se il modulo archiviazione non è abilitato non verranno abilitate le funzioni di archiviazione
            '(fascicolazione automatica/ arc. degli allegati generici)
            If Not IsModuloIntegrazioneAbilitato Or Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then Exit Sub


            If Not ocldHhBusF.Lead_GetOfferteAssociate(codditt, codLead, dtOfferteAssociate) Then Exit Sub
            If dtOfferteAssociate Is Nothing Then Exit Sub

            If Not ocldHhBusF.Lead_GetOpportunitaAssociate(codditt, codLead, dtOpportAssociate) Then Exit Sub
            If dtOpportAssociate Is Nothing Then Exit Sub


            'Chiamo la funzione di fascicolazione automatica definita nella documentale
            objSalvataggio = New Utility.ClsBusSalvataggio
            ' The lead itself is re-associated first, as a single principal document under
            ' "CRM_LEADS".
            If Not ClientiFornitori_CreaArrayValoriChiavi_PerAssociazioneTardiva_DaLead_Lead(objSalvataggio.ListaInfoSalvataggio, _
                                                                                             codditt, _
                                                                                             codLead, _
                                                                                             codCliente) Then Exit Sub

            'Caso documenti principali
            'la gestisco ancora in questo modo poichè il documento principale sarà solo uno
            AssociazioneTardiva("CRM_LEADS", objSalvataggio)

            'Caso documenti secondari
            'Devo gestirlo in questo modo poichè in base alla provenienza
            'dovrò cicliare su differenti dt, cui verranno riaggiornati i campi chiave di seguito..
            For Each dr As DataRow In dtOfferteAssociate.Rows
                ' A fresh container is built for each row because the key builder replaces the
                ' list. A failure on any row stops the whole method; rows already handled remain
                ' associated to the customer.
                objSalvataggio = New Utility.ClsBusSalvataggio
                If Not ClientiFornitori_CreaArrayValoriChiavi_PerAssociazioneTardiva_DaLead_Offerte(objSalvataggio.ListaInfoSalvataggio, _
                                                                                                    codditt, _
                                                                                                    dr, _
                                                                                                    codCliente) Then Exit Sub

                AssociazioneTardiva("CRM_OFFERTE", objSalvataggio)
            Next

            For Each dr As DataRow In dtOpportAssociate.Rows
                objSalvataggio = New Utility.ClsBusSalvataggio
                If Not ClientiFornitori_CreaArrayValoriChiavi_PerAssociazioneTardiva_DaLead_Opportunita(objSalvataggio.ListaInfoSalvataggio, _
                                                                                                 codditt, _
                                                                                                 dr, _
                                                                                                 codCliente) Then Exit Sub

                AssociazioneTardiva("CRM_OPPORT", objSalvataggio)
            Next

        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

#End Region


#Region "Funzioni proprie della classe derivata"

    ''' <summary>
    ''' Builds two key sets for one offer. The principal set is testoff, keyed by tipork, anno,
    ''' serie, numord and vers from the offer row. The secondary set is anagra, keyed by the new
    ''' customer account, so the offer's documents get linked to the customer.
    ''' </summary>
    Overridable Function ClientiFornitori_CreaArrayValoriChiavi_PerAssociazioneTardiva_DaLead_Offerte(ByRef listaInformazioniSalvataggio As List(Of Utility.ClsInfoSalvataggio), _
                                                                                          ByVal codditt As String, _
                                                                                          ByVal offerta As DataRow, _
                                                                                          ByVal codCliente As Integer) As Boolean
        Dim objInfoSalvataggio As Utility.ClsInfoSalvataggio = Nothing

        Try

            If Not Test_BusinessFile() Then Return False


            ' The ByRef list is replaced, so the caller must read the list back from the argument
            ' after the call.
            listaInformazioniSalvataggio = New List(Of Utility.ClsInfoSalvataggio)

            objInfoSalvataggio = New Utility.ClsInfoSalvataggio
            objInfoSalvataggio.bPrincipale = True
            objInfoSalvataggio.TabellaGestionale = "testoff"

            objInfoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            objInfoSalvataggio.ListCampiValore.Add("AziendaBusiness", CType(oApp.Db, CLA__DBAS).Nome)
            objInfoSalvataggio.ListCampiValore.Add("codditt", codditt)
            objInfoSalvataggio.ListCampiValore.Add("td_tipork", NTSCStr(offerta("td_tipork")))
            objInfoSalvataggio.ListCampiValore.Add("td_anno", NTSCStr(offerta("td_anno")))
            objInfoSalvataggio.ListCampiValore.Add("td_serie", NTSCStr(offerta("td_serie")))
            objInfoSalvataggio.ListCampiValore.Add("td_numord", NTSCStr(offerta("td_numord")))
            objInfoSalvataggio.ListCampiValore.Add("td_vers", NTSCStr(offerta("td_vers")))

            listaInformazioniSalvataggio.Add(objInfoSalvataggio)

            objInfoSalvataggio = New Utility.ClsInfoSalvataggio
            objInfoSalvataggio.bPrincipale = False
            objInfoSalvataggio.TabellaGestionale = "anagra"

            objInfoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            objInfoSalvataggio.ListCampiValore.Add("AziendaBusiness", CType(oApp.Db, CLA__DBAS).Nome)
            objInfoSalvataggio.ListCampiValore.Add("codditt", codditt)
            objInfoSalvataggio.ListCampiValore.Add("an_conto", NTSCStr(codCliente))

            listaInformazioniSalvataggio.Add(objInfoSalvataggio)

            Return True

        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Same two-set layout as the offer builder. The principal set is the lead (le_codlead), and
    ''' the secondary set is the new customer's anagra account.
    ''' </summary>
    Overridable Function ClientiFornitori_CreaArrayValoriChiavi_PerAssociazioneTardiva_DaLead_Lead(ByRef listaInformazioniSalvataggio As List(Of Utility.ClsInfoSalvataggio), _
                                                                                            ByVal codditt As String, _
                                                                                            ByVal codLead As Integer, _
                                                                                            ByVal codCliente As Integer) As Boolean
        Dim objInfoSalvataggio As Utility.ClsInfoSalvataggio = Nothing
        Try

            If Not Test_BusinessFile() Then Return False

            listaInformazioniSalvataggio = New List(Of Utility.ClsInfoSalvataggio)

            objInfoSalvataggio = New Utility.ClsInfoSalvataggio
            objInfoSalvataggio.bPrincipale = True
            objInfoSalvataggio.TabellaGestionale = "leads"

            objInfoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            objInfoSalvataggio.ListCampiValore.Add("AziendaBusiness", CType(oApp.Db, CLA__DBAS).Nome)
            objInfoSalvataggio.ListCampiValore.Add("codditt", codditt)
            objInfoSalvataggio.ListCampiValore.Add("le_codlead", NTSCStr(codLead))

            listaInformazioniSalvataggio.Add(objInfoSalvataggio)

            objInfoSalvataggio = New Utility.ClsInfoSalvataggio
            objInfoSalvataggio.bPrincipale = False
            objInfoSalvataggio.TabellaGestionale = "anagra"

            objInfoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            objInfoSalvataggio.ListCampiValore.Add("AziendaBusiness", CType(oApp.Db, CLA__DBAS).Nome)
            objInfoSalvataggio.ListCampiValore.Add("codditt", codditt)
            objInfoSalvataggio.ListCampiValore.Add("an_conto", NTSCStr(codCliente))

            listaInformazioniSalvataggio.Add(objInfoSalvataggio)

            Return True

        Catch ex As Exception
            GestException(ex)
        End Try
    End Function


#End Region

End Class
'****************************************************
