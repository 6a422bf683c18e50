' Links accounting entries (prima nota) and stock documents to archived passive electronic
' invoices and to the archiving SDK. The zoom and check routines work on the entity cast to
' CLEVEBOLL: one opens a selection form and reads the chosen invoice row back, and the other
' compares the document's VAT breakdown, supplier account and total against the archived XML. The
' prima nota routines cast Entity to CLECGPRIN. They first check which modules are enabled, then
' build save keys from its company, registration date and number, and pass those keys to inherited
' SDK helpers that archive, view, delete, file into dossiers, fetch a protocol or print a barcode.
' The three PrimaNota_Salvataggio overloads all forward to a four-argument version, supplying
' False and an empty string for the arguments they lack.
Imports SytaVan.CLN__STD
Imports SytaVan.CLN_SQL
Partial Public Class CLEHHBUSF
  Inherits CLE__BASN

  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' Esegue lo zoom sulle fatture elettroniche passive collegabili
  ''' </summary>
  ''' <param name="conto">Conto di cui cercare le fatture elettroniche archiviate</param>
  ''' <param name="nomeFattura">Nome della fattura scelto</param>
  ''' <param name="idSdi">IdSdi della fattura scelta: potrebbe essere uno dei tanti capi fila dell'xml</param>
  ''' <param name="dataXML">Data dell'XML</param>
  ''' <param name="numeroDocXML">Numero documento dell'XML</param>
  ''' <param name="serieXML">Serie dell'XML</param>
  ''' <param name="numDocXML">Numero documento di Business dell'XML</param>
  ''' <param name="contoXML">Conto di Business dell'XML</param>
  ''' <param name="strErrore">Errore</param>
  ''' -----------------------------------------------------------------------------
  Overridable Function DocMag_ZoomFattElettrPass(ByVal conto As Integer, ByRef nomeFattura As String, ByRef idSdi As String, ByRef dataXML As Date, ByRef numeroDocXML As String _
                                              , ByRef serieXML As String, ByRef numDocXML As Integer, ByRef contoXML As Integer, ByRef strErrore As String) As Boolean
    ' bRet becomes True only after every output field has been copied from the selected row.
    Dim bRet As Boolean
    Dim clsPar As New CLE__CLDP
    Dim row As DataRow = Nothing
    ' Cleared first, so the caller gets an empty message on the silent False returns: a failed
    ' business-file test, no calling form, or a cancelled selection.
    strErrore = ""
    Try
      'Evento Bus.file
      If Not Test_BusinessFile() Then Return False

      ' The selection form is launched through the calling form's menu, so there is nothing to
      ' open without one.
      If FormChiamante Is Nothing Then
        Return False
      End If

      ' If Entity is not a CLEVEBOLL, the cast throws, and the Catch below turns that into False
      ' with the exception message.
      With CType(Me.Entity, CLEVEBOLL)

        'Invocazione della maschera da zommare
        clsPar.strParam = enumFattElettrPassZoomFrom.FROM_DOCMAG.ToString
        clsPar.ctlPar2 = conto                                     'Passo il parametro di zoom

        ' The same parameter object is read back after the form closes: bPar1 is the confirmation
        ' flag and ctlPar1 holds the chosen DataRow.
        FormChiamante.oMenu.RunChild("SytaVan", "FRMQQFAEP", "", strDittaCorrente, "", "BNQQFAEP", clsPar, "", True, True)
        ' On cancel the ByRef outputs keep whatever values the caller passed in.
        If Not clsPar.bPar1 Then Return False
        row = clsPar.ctlPar1
        ' Each column passes through the NTSC conversion helpers before it is assigned to its
        ' typed ByRef output.
        nomeFattura = NTSCStr(row("ie_nome_fattura"))
        idSdi = NTSCStr(row("ie_id_sdi"))
        dataXML = NTSCDate(row("ie_dataDoc"))
        numeroDocXML = NTSCStr(row("ie_numDoc"))
        serieXML = NTSCStr(row("ie_serieBus"))
        numDocXML = NTSCInt(row("ie_numDocBus"))
        contoXML = NTSCInt(row("ie_contoBus"))
        bRet = True
      End With
    Catch ex As Exception
      ' A missing column or a failed conversion also lands here and yields False with the message.
      strErrore = ex.Message
      Return False
    End Try
    ' Reached only through the With block, so on this path bRet is True.
    Return bRet
  End Function

  ''' <summary>
  ''' Esegue i controlli fra la fattura elettronica archiviata e il documento elettronico
  ''' </summary>
  ''' <param name="dtTestMag">Datatable con dati attuali documento</param>
  ''' <param name="nomeFattElettrPass">Nome del file XML di cui leggere il collegamento</param>
  ''' <param name="idSdi">Chiave dell'XML: di fatto può essere il capo fila del RiferimentoNumeroLinea</param>
  ''' <returns>True se i controlli sono andati a buon fine, altrimenti false</returns>    
  Overridable Function DocMag_ControlliFattElettrPass(dtTestMag As System.Data.DataTable, nomeFattElettrPass As String, idSdi As String, ByRef strErrori As String) As Boolean

    ' Returns True when the document has no linked e-invoice. Returns False with a message in
    ' strErrori on any mismatch, and also on an exception, because the Catch does not return and a
    ' Boolean function then yields False.
    Dim bHoTrovatoCollegam As Boolean = False
    Dim ivaFattEletrr As ClsControlliIvaFattElettr = Nothing
    Dim FattElettr As Object = Nothing
    ' Assigning Nothing to a Decimal gives 0, so the fallback sum below starts from zero.
    Dim totFatturaXML As Decimal = Nothing
    Dim arrByte As Byte() = Nothing
    ' Starting value for the ByRef version argument of the archive getter.
    Dim versione As Utility.ClsVersione.VersioneFatturaElettronica = Utility.ClsVersione.VersioneFatturaElettronica.FPR12
    Dim BolloXML As Decimal = Nothing
    Dim dtTestIVAXML As New DataTable
    Dim totDocMag As Decimal = Nothing
    Dim nConto As Integer
    Try
      Dim i As Object
      Dim rowTestDocMag As System.Data.DataRow

      ' Only the first row of dtTestMag is read. An empty table throws, and the method then
      ' returns False with the exception text.
      rowTestDocMag = dtTestMag.Rows(0)
      Dim strDitta As String = NTSCStr(rowTestDocMag("codditt"))
      Dim nAnno As Short = NTSCInt(rowTestDocMag("et_anno"))
      Dim strTipork As String = NTSCStr(rowTestDocMag("et_tipork"))
      Dim strSerie As String = NTSCStr(rowTestDocMag("et_serie"))
      Dim nNumDoc As Integer = NTSCInt(rowTestDocMag("et_numdoc"))
      ' Both a failed link lookup and a lookup that finds no link count as passing: the document
      ' is accepted unchecked.
      If Not DocMag_IsLegataConFattElettrPassiva(strDitta, nAnno, strTipork, strSerie, nNumDoc, nomeFattElettrPass, idSdi, bHoTrovatoCollegam) Then Return True
      If Not bHoTrovatoCollegam Then Return True

      With CType(Me.Entity, CLEVEBOLL)

        ' FattElettr is typed Object, so every member access on the invoice below is late bound
        ' and is resolved at run time.
        If Not FattElettrPassive_GetFatturaArchiviata(nomeFattElettrPass, idSdi, FattElettr, arrByte, versione, strErrori) Then Return False


        'Creo l'oggetto per effettuare i controlli
        ivaFattEletrr = New ClsControlliIvaFattElettr

        'Ricavo il totale del DocMag
        totDocMag = NTSCDec(rowTestDocMag("Et_totdoc"))

        ' Receives the TABCIVA row for each VAT code that ValCodiceDb validates.
        Dim dtCIVA As DataTable = New DataTable
        ' Despite its name, this table holds the stock document's VAT lines, not the XML's.
        dtTestIVAXML.Columns.Add(New DataColumn("codiceIva", GetType(Short)))
        dtTestIVAXML.Columns.Add(New DataColumn("aliquota", GetType(Decimal)))
        dtTestIVAXML.Columns.Add(New DataColumn("imponibile", GetType(Decimal)))

        'Estrapolo i dati del documento da DocMag
        For i = 1 To 8

          'Dato che il documento vada ad influire nei controlli faccio un cliclo for per andare a prendermi le aliquote dei 8 possibili codici IVA
          Dim codiceIva_doc As Short = NTSCInt(rowTestDocMag("et_codiva_" & i.ToString))
          ' The loop reads column pairs et_codiva_1..8 and et_imponib_1..8. A code of 0 marks an
          ' unused slot and is skipped.
          Dim strErr As String = ""
          If codiceIva_doc <> 0 Then
            'Se lo trovo lo aggiungo al dtType "dtTestIVA" altrimenti vado avanti
            Dim row As DataRow = dtTestIVAXML.NewRow
            row("codiceIva") = codiceIva_doc
            row("imponibile") = rowTestDocMag("et_imponib_" & i.ToString)
            ' A row is added only when the code validates and TABCIVA returns a row, so a code
            ' without a table row is left out of the comparison.
            If CType(Me.oApp.oMenu, CLE__MENU).ValCodiceDb(NTSCStr(codiceIva_doc), strDitta, "TABCIVA", "N", strErr, dtCIVA, "", "", "") Then
              If Not dtCIVA Is Nothing AndAlso dtCIVA.Rows.Count > 0 Then
                row("aliquota") = NTSCDec(dtCIVA.Rows(0)("tb_aliq"))
                dtTestIVAXML.Rows.Add(row)
              End If
            End If
          End If
        Next

        'Carico l'oggetto Controlli iva
        For Each row_Iva As DataRow In dtTestIVAXML.Rows
          ' Document amounts go in the third argument, while the XML loop below fills the second,
          ' so the checker receives both sides for each rate.
          ivaFattEletrr.AddImponibile(NTSCDec(row_Iva("aliquota")), 0, NTSCDec(row_Iva("imponibile")))
        Next

        'Estrapolo i dati dall'XML  
        'Uniformazione del codice

        If Not FattElettr.FatturaElettronicaBody(0).DatiGenerali.DatiGeneraliDocumento Is Nothing AndAlso _
           Not FattElettr.FatturaElettronicaBody(0).DatiGenerali.DatiGeneraliDocumento.DatiBollo Is Nothing Then BolloXML = NTSCDec(FattElettr.FatturaElettronicaBody(0).DatiGenerali.DatiGeneraliDocumento.DatiBollo.ImportoBollo)

        'Carico aliquote iva
        For Each ivaSing As Object In FattElettr.FatturaElettronicaBody(0).DatiBeniServizi.DatiRiepilogo
          ' Only the first invoice body is read, here and in the stamp duty and total steps.
          ivaFattEletrr.AddImponibile(ivaSing.AliquotaIVA, ivaSing.ImponibileImporto, 0)
        Next

        ' A False result ends the check. A True result may still leave discrepancy text in
        ' strErrori, which is tested next.
        If Not ivaFattEletrr.CheckCoerenzaAliquote(BolloXML, strErrori) Then
          Return False
        End If

        ' Any discrepancy text gets a header prepended and fails the check.
        If strErrori.Trim <> "" Then
          'NON ammissibile la coerenza non è raggiunta
          strErrori = "ATTENZIONE: il documento risulta avere una fattura elettronica collegata" & vbCrLf & _
                    "Risultano le seguenti discrepanze tra il castello iva del documento Business e della fattura elettronica" & vbCrLf & vbCrLf & strErrori
          Return False
        End If

        ' The declared total is used when the XML specifies one. Otherwise it is rebuilt from the
        ' summary lines: for 100 + 22 and 50 + 5, the total is 177, plus any specified ancillary
        ' charges.
        If FattElettr.FatturaElettronicaBody(0).DatiGenerali.DatiGeneraliDocumento.ImportoTotaleDocumentoSpecified Then
          totFatturaXML = FattElettr.FatturaElettronicaBody(0).DatiGenerali.DatiGeneraliDocumento.ImportoTotaleDocumento
        Else

          For Each rowix As Object In FattElettr.FatturaElettronicaBody(0).DatiBeniServizi.DatiRiepilogo
            totFatturaXML = totFatturaXML + (rowix.ImponibileImporto + rowix.Imposta)
            'controlli spese accessorie posizione temporanea
            If rowix.SpeseAccessorieSpecified Then
              totFatturaXML = totFatturaXML + rowix.SpeseAccessorie

            End If
          Next

        End If

        'Controllo che mi ritorni il conto XML
        If Not FattElettrPassive_GetConto(nomeFattElettrPass, idSdi, nConto) OrElse nConto = 0 Then
          ' A failed account lookup and an account of 0 fail the same way.
          strErrori = "ATTENZIONE: la registrazione risulta avere una fattura elettronica collegata" & vbCrLf & _
                      "Non è possibile recuperare il conto fornitore associato al documento XML"
          Return False
        End If

        ' It is enough to match either account. With nConto 1001, et_conto 2000 and et_contfatt
        ' 1001, the check passes.
        If Not nConto = NTSCInt(rowTestDocMag("et_conto")) And Not nConto = NTSCInt(rowTestDocMag("et_contfatt")) Then
          strErrori = "ATTENZIONE: la registrazione risulta avere una fattura elettronica collegata" & vbCrLf & _
                      "Il conto fornitore associato al documento XML non è congruo con il conto fornitore di questo documento (" & nConto.ToString & ")"
          Return False
        End If

        'Ritorna false se il totale non è congruo
        If Not totDocMag = totFatturaXML Then
          ' Decimal equality has no tolerance here, so 122.00 against 122.01 is rejected.
          strErrori = "ATTENZIONE: la registrazione risulta avere una fattura elettronica collegata" & vbCrLf & _
                      "L'importo della registrazione: " & totDocMag & "€ differisce da quello della fattura eletronica che è di: " & totFatturaXML & "€"
          Return False
        End If

      End With

      Return True

    Catch ex As Exception
      ' ToString includes the stack trace. No Return follows, so the function yields False.
      strErrori = ex.ToString
    End Try
  End Function
  ''' <summary>
  ''' Archives the current accounting entry. It needs both the integration and the archiving
  ''' modules.
  ''' </summary>
  Overridable Sub PrimaNota_ArchiviazioneDaToolbar()

    Dim objSdkBusSal As Utility.ClsBusSalvataggio = Nothing

    Dim clecgprin As CLECGPRIN

    ' Starting values handed to the register lookup. The lookup supplies the register number and
    ' series actually sent to the SDK.
    Dim strNumRegistro As String = "0"
    Dim strSerieRegistro As String = " "
    Try
      ' Or evaluates both flags, and either disabled module ends the action silently.
      If Not Me.IsModuloIntegrazioneAbilitato Or Not Me.IsModuloArchiviazioneAbilitato Then Exit Sub
      clecgprin = Me.Entity

      If Not Me.PrimaNota_TestEventiBusinessFilePossibili() Then Exit Sub

      ' The first argument is False here and True in the view action, so the same key builder
      ' serves both.
      If Not PrimaNota_CreaArrayValoriChiavi(False, _
                                             NTSCStr(clecgprin.strDittaCorrente), _
                                             NTSCDate(clecgprin.strDatreg), _
                                             NTSCInt(clecgprin.lNumeroReg), _
                                             objSdkBusSal) Then Exit Sub

      If Not Me.PrimaNota_CercaInfoRegistro(NTSCStr(clecgprin.strDittaCorrente), _
                                            NTSCDate(clecgprin.strDatreg), _
                                            NTSCInt(clecgprin.lNumeroReg), _
                                            strNumRegistro, _
                                            strSerieRegistro) Then Exit Sub

      ' The object type passed is the causal code from the first row of dttTabcauc. An empty table
      ' throws and is handled below.
      Me.InserimentoDaSdk("PRIMA_NOTA", _
                          NTSCStr(clecgprin.dttTabcauc.Rows(0)("tb_codcauc")), _
                          strSerieRegistro, _
                          strNumRegistro, _
                           objSdkBusSal)

    Catch ex As Exception
      ' Every failure in this action is reported through GestException and nothing is returned.
      Me.GestException(ex)
    End Try
  End Sub
  ''' <summary>
  ''' Shows the automatic dossier of the current entry. Only the integration module is required.
  ''' </summary>
  Overridable Sub PrimaNota_VisualizzaFascicoloAutomaticoDaToolbar()
    Dim InfoFascicolazione As Utility.ClsBusSalvataggio = Nothing
    Dim InfoFascicolazioneDocMag As Utility.ClsBusSalvataggio = Nothing
    Dim clecgprin As CLECGPRIN = Nothing

    Try
      If Not Me.IsModuloIntegrazioneAbilitato Then Exit Sub

      clecgprin = Entity

      ' bFromContabilizzazione is False, so the keys are built inside the call. bSalvataggio is
      ' False, so the business-file events are tested. The dossier link is forced and the "not
      ' allowed" message is shown.
      If Not Me.PrimaNota_FascicolazioneAutomatica(InfoFascicolazione, InfoFascicolazioneDocMag, _
                                                   False, NTSCStr(clecgprin.dttTabcauc.Rows(0)("tb_codcauc")), _
                                                   "", "", False, True, True) Then
        Exit Sub
      End If

      ' Reached only when dossier filing succeeded and filled InfoFascicolazione.
      Me.VisualizzaFascicoloAutomatico("PRIMA_NOTA", InfoFascicolazione)

    Catch ex As Exception
      Me.GestException(ex)
    End Try

  End Sub

  ''' <summary>
  ''' Runs in a fixed order: event test, key building, feasibility check, then execution. When
  ''' bFromContabilizzazione is True, the caller must pass both info objects already filled.
  ''' </summary>
  Overridable Function PrimaNota_FascicolazioneAutomatica(ByRef informazioniFascicolazione As Utility.ClsBusSalvataggio, _
                                                          ByRef informazioniFascicolazioneDocMag As Utility.ClsBusSalvataggio, _
                                                          ByRef bFromContabilizzazione As Boolean, _
                                                          ByRef Tipo As String, _
                                                          ByVal serie As String, _
                                                          ByVal registro As String, _
                                                          ByVal bSalvataggio As Boolean, _
                                                          ByVal bForzaCollegamentoFascicoloPrimaNota As Boolean, _
                                                          ByVal bVisMsgFascicolazioneNonAmmessa As Boolean) As Boolean

    Try
      If Not bFromContabilizzazione Then
        If Not bSalvataggio Then
          ' The event test is skipped during a save, because the save path is expected to have
          ' tested it already.
          If Not Me.PrimaNota_TestEventiBusinessFilePossibili() Then Return False
        End If
        If Not Me.PrimaNota_CreaArrayValoriChiaviFascicolazione(informazioniFascicolazione, informazioniFascicolazioneDocMag) Then Return False
      End If

      ' The series and register arguments are passed through unchanged.
      ' bVisMsgFascicolazioneNonAmmessa decides whether a refusal is shown to the user.
      If Not Me.FascicolazioneAutomaticaPossibile(informazioniFascicolazione, "PRIMA_NOTA", Tipo, serie, registro, bVisMsgFascicolazioneNonAmmessa) Then Return False

      ' The stock-document info is passed with the entry info so that both can be filed together.
      ' An exception here returns False after GestException.
      If Not Me.EseguiFascicolazioneAutomatica("PRIMA_NOTA", Tipo, serie, registro, True, False, bForzaCollegamentoFascicoloPrimaNota, _
                                               informazioniFascicolazione, informazioniFascicolazioneDocMag) Then Return False

      Return True
    Catch ex As Exception
      Me.GestException(ex)
    End Try
  End Function

  ''' <summary>
  ''' Opens the archived entry in the SDK viewer. It needs only the integration module.
  ''' </summary>
  Overridable Sub PrimaNota_VisualizzazioneDaToolbar()

    Dim objSdkBusSal As Utility.ClsBusSalvataggio = Nothing

    Dim clecgprin As CLECGPRIN

    Try
      If Not Me.IsModuloIntegrazioneAbilitato Then Exit Sub
      clecgprin = Me.Entity

      If Not Me.PrimaNota_TestEventiBusinessFilePossibili() Then Exit Sub

      If Not PrimaNota_CreaArrayValoriChiavi(True, _
                                             NTSCStr(clecgprin.strDittaCorrente), _
                                             NTSCDate(clecgprin.strDatreg), _
                                             NTSCInt(clecgprin.lNumeroReg), _
                                             objSdkBusSal) Then Exit Sub

      ' The "*" series and register act as wildcards, so the entry is found whatever register it
      ' was saved under.
      Me.VisualizzazioneDaSdk("PRIMA_NOTA", _
                              NTSCStr(clecgprin.dttTabcauc.Rows(0)("tb_codcauc")), "*", "*", objSdkBusSal)

    Catch ex As Exception
      Me.GestException(ex)
    End Try
  End Sub
  ''' <summary>
  ''' Builds a save descriptor for one entry and asks the SDK for its protocol. It returns False if
  ''' the module is off, if key creation fails, or on an exception, and strProtocollo is then left
  ''' unchanged.
  ''' </summary>
  Overridable Function PrimaNota_GetProtocollo(ByVal strDittaCorrente As String, _
                                               ByVal strDatreg As Date, _
                                               ByVal lNumeroReg As Integer, _
                                               ByVal strCodCauc As String, _
                                               ByRef strProtocollo As String, _
                                               ByRef strErrori As String) As Boolean

    Dim objSdkBusSal As Utility.ClsBusSalvataggio

    Try
      If Not Me.IsModuloIntegrazioneAbilitato Then Return False

      ' A fresh descriptor is built on each call, so no state is kept between requests.
      objSdkBusSal = New Utility.ClsBusSalvataggio
      With objSdkBusSal

        ' The keys are created from the database name, the company and the registration number and
        ' date. The two False flags and the three Nothing arguments are passed as they stand.
        If Not CLEHHCRAR.PrimaNota_CreazioneChiaviSalvataggio(CType(oApp.Db, CLA__DBAS).Nome, _
                                                              strDittaCorrente, _
                                                              lNumeroReg, _
                                                              strDatreg, _
                                                              False, False, _
                                                              Nothing, Nothing, Nothing, .ListaInfoSalvataggio) Then
          Return False
        End If

        ' User, database and company identify who archived the entry on the SDK side.
        .UtenteBUS = oApp.User.Nome
        .AziendaBus = CType(oApp.Db, CLA__DBAS).Nome
        .DittaBUS = strDittaCorrente

        .CodiceOggetto = "PRIMA_NOTA"
        ' The causal code passed in is used as the object type, matching what the toolbar actions
        ' send.
        .TipoOggetto = strCodCauc
        .Serie = "*"
        .Registro = "*"

        ' No mapping row is needed for a protocol lookup.
        .DataRowMappatura = Nothing

        Return Me.objSdk.SDK_GetProtocolloPrimaNota(objSdkBusSal, strProtocollo, strErrori)

      End With

    Catch ex As Exception
      Me.GestException(ex)
    End Try

  End Function
  ''' <summary>
  ''' Prints the barcode of the current entry. The entity is read before the module check, but
  ''' nothing uses it until the check passes.
  ''' </summary>
  Overridable Sub PrimaNota_StampaBarcodeDaToolbar()
    Dim strbarcode As String = ""
    Dim clecgprin As CLECGPRIN = Nothing
    Dim strBarcodeDaVisualizzare As String = ""
    Dim dataFirmaCalcolata As String = ""

    Try
      clecgprin = Me.Entity
      If Not Me.IsModuloIntegrazioneAbilitato Then Exit Sub

      ' The GARDENIA customization takes its own barcode routine, and none of the steps below run.
      If Me.objSdk.IsPersonalizzazioneGardenia() Then
        Me.PrimaNota_StampaBarcodeDaToolbar_GARDENIA()
        Exit Sub
      End If

      'ricavo dalla tabella associata al documento le informazioni per la visualizzazione del barcode e della data di firma
      If Not Me.ocldHhBusF.PrimaNota_GetInfoPerBarcode(False, _
                                                        NTSCStr(clecgprin.strDittaCorrente), _
                                                        NTSCInt(clecgprin.lNumeroReg), _
                                                        NTSCDate(clecgprin.strDatreg), _
                                                        clecgprin.nNumpro1, _
                                                        clecgprin.strAlfpro1, _
                                                        clecgprin.nNumpro2, _
                                                        clecgprin.strAlfpro2, _
                                                        strBarcodeDaVisualizzare) Then Exit Sub

      'eventi buisness.file
      If Not Me.IntegraStringaBarcode(clecgprin, strBarcodeDaVisualizzare) Then Exit Sub

      'costruisco la stringa da visualizzare e stampare sul barcode
      If Not Me.objSdk.CosruisciStringaPerBarcode_PrimaNota(NTSCDate(clecgprin.strDatreg), _
                                                            NTSCInt(clecgprin.lNumeroReg), _
                                                             strbarcode, _
                                                             dataFirmaCalcolata) Then

        ' On failure, the computed signature date is shown to the user as the message.
        Me.GestMessaggi("", True, dataFirmaCalcolata)
        Exit Sub
      End If

      ' strbarcode is the encoded value and strBarcodeDaVisualizzare is the human-readable text
      ' printed with it.
      Me.StampaBarcode(False, strbarcode, "", strBarcodeDaVisualizzare)


    Catch ex As Exception
      Me.GestException(ex)
    End Try

  End Sub
  ''' <summary>
  ''' Empty by default, so when the customization check is true, no barcode is printed unless a
  ''' derived class overrides this.
  ''' </summary>
  Overridable Sub PrimaNota_StampaBarcodeDaToolbar_GARDENIA()

  End Sub
  ''' <summary>
  ''' Removes the link to the passive e-invoice, then deletes the entry's archived data. It exits if
  ''' integration or non-interactive archiving is disabled.
  ''' </summary>
  Overridable Sub PrimaNota_Cancellazione(ByVal nomeFattElettrPass As String, ByVal idSdiFattElettrPass As String)

    Dim objSdkBusSal As Utility.ClsBusSalvataggio = Nothing
    Dim stErrore As String = ""
    Dim clecgprin As CLECGPRIN
    Try

      ' The non-interactive archiving flag is used, so deletion can run without user interaction.
      If Not Me.IsModuloIntegrazioneAbilitato Or Not Me.IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then Exit Sub
      clecgprin = Me.Entity

      'eseguo la cancellazione del legame della primanota con la fattura elettronica passiva
      If Not Me.ocldHhBusF.PrimaNota_LegameConFatturaElettrPassiva(False, _
                                                                   NTSCStr(clecgprin.strDittaCorrente), _
                                                                   NTSCDate(clecgprin.strDatreg), _
                                                                   NTSCInt(clecgprin.lNumeroReg), _
                                                                   nomeFattElettrPass, _
                                                                   idSdiFattElettrPass, _
                                                                   stErrore) Then
        ' A failed unlink shows a message only when there is error text, and deletion of the
        ' archived data still goes ahead.
        If (stErrore.Trim()) <> "" Then Me.GestMessaggi("MSG_INFO", False, stErrore)
      End If

      ' Keys are built with False, the same mode used when archiving, so the delete targets the
      ' data that archiving saved.
      If Not PrimaNota_CreaArrayValoriChiavi(False, _
                                             NTSCStr(clecgprin.strDittaCorrente), _
                                             NTSCDate(clecgprin.strDatreg), _
                                             NTSCInt(clecgprin.lNumeroReg), _
                                             objSdkBusSal) Then Exit Sub

      Me.CancellaDati("PRIMA_NOTA", _
                       objSdkBusSal)

    Catch ex As Exception
      Me.GestException(ex)
    End Try
  End Sub
  ''' <summary>
  ''' Clears the entry's e-invoice link by passing an empty name and id. The helper's result is
  ''' returned, and an exception yields False.
  ''' </summary>
  Public Overridable Function PrimaNota_CancellaLegamiErratiFattEletr(ByVal sDitta As String, ByVal dDatreg As DateTime, lNumeroReg As Integer, ByRef sErrore As String) As Boolean

    Try
      PrimaNota_CancellaLegamiErratiFattEletr = Me.ocldHhBusF.PrimaNota_LegameConFatturaElettrPassiva(False, _
                                                                                       sDitta, _
                                                                                       dDatreg,
                                                                                       lNumeroReg, _
                                                                                       "", "", sErrore)

    Catch ex As Exception
      Me.GestException(ex)
    End Try
  End Function
  Overridable Sub PrimaNota_Salvataggio(ByVal strBarcodeGenerico As String, ByVal nomeFattElettrPass As String)
    ' Defaults to not keeping the barcode file and to an empty SDI id.
    PrimaNota_Salvataggio(strBarcodeGenerico, False, nomeFattElettrPass, "")
  End Sub
  Overridable Sub PrimaNota_Salvataggio(ByVal strBarcodeGenerico As String, ByVal bBarcordeMantieniFile As Boolean, ByVal nomeFattElettrPass As String)
    ' Passes an empty SDI id to the four-argument version.
    PrimaNota_Salvataggio(strBarcodeGenerico, bBarcordeMantieniFile, nomeFattElettrPass, "")
  End Sub
  Overridable Sub PrimaNota_Salvataggio(ByVal strBarcodeGenerico As String, ByVal nomeFattElettrPass As String, ByVal idSdi As String)
    ' Defaults to not keeping the barcode file.
    PrimaNota_Salvataggio(strBarcodeGenerico, False, nomeFattElettrPass, idSdi)
  End Sub
End Class
