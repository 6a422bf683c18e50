' Decides whether this computer and company may use the document-archiving, email-archiving,
' visualization, barcode and DocEasy modules, reads company-level option keys into public flags,
' resolves registry values and configures toolbar buttons for these features. Every licence check
' first calls IstanziaOggettoSdk and returns False when it fails, and only then asks objSdk about
' a module from Utility.ClsStrutture.enumModuli. LeggiChiaviRegistroBusiness fills the option
' flags from the current company's settings. Inizializzazione caches the barcode results that the
' VisualizzazioneTasto* properties later read without asking the SDK again, so it must run before
' those properties are used. The shared registry helpers read HKEY_LOCAL_MACHINE first through the
' process's own view and then through the forced 32-bit view.
Imports SytaVan.CLN__STD
Partial Public Class CLEHHBUSF
    Inherits CLE__BASN

    'Messaggio di avviso per file non accodato a causa dell'assenza di mappatura archivio



    Public bDisabilitaArchMailInviate As Boolean

    ''' <summary>
    ''' Set by LeggiChiaviRegistroBusiness from TNET_CollegaRigheOfferteImpegni and
    ''' TNET_CollegaTestataOfferteImpegni; each is True only when its option is "S" in any case, and
    ''' the empty default gives False.
    ''' </summary>
    Public bCollegaRigheOffertaImpegno As Boolean
    Public bCollegaTestaOffertaImpegno As Boolean


    ''' <summary>
    ''' Set by Inizializzazione; the generic barcode flag is the barcode licence ANDed with the
    ''' SDK's GestisciBarcodeGenerici, while the zoom flag stays False until Inizializzazione sets
    ''' it True.
    ''' </summary>
    Public bVisualizzaTastoBarcodeGenerici As Boolean
    Public bVisualizzaTastoZoomFattElettrPass As Boolean

    ''' <summary>
    ''' Integer read from HHNTSPJ_DescrizioneRegPNAuto through NTSCInt, with "0" passed as the
    ''' setting's default.
    ''' </summary>
    Public nDescrRegPNAuto As Integer


    ''' <summary>
    ''' Dereferenced by every module check, but only after IstanziaOggettoSdk has returned True.
    ''' </summary>
    Public objSdk As IntegrazioneSdk.ClsIntegrazioneSdk

#Region "Gestione variabili pubbliche costanti"


#End Region

#Region "Variabili di gestione del Log della Verifica "
    ''' <summary>
    ''' Shared by all instances; when it is null or empty, IsModuloVisualizzazioneAbilitato writes
    ''' no trace, otherwise each call appends its check lines to this file.
    ''' </summary>
    Public Shared pathLogCheckIntegrazione As String
#End Region

    ''' <summary>
    ''' Shared cache for GetNomeKeyRegistroNtsProject; once it holds a non-empty name, the file is
    ''' never read again for the process lifetime.
    ''' </summary>
    Public Shared _NomeKeyNTS_PROJECT As String

#Region "Methods"

    ''' <summary>
    ''' Modulo di archiviazione abilitato
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable ReadOnly Property IsModuloArchiviazioneAbilitato() As Boolean
        Get
            Try
                If Not (IstanziaOggettoSdk()) Then
                    Return False
                End If
                ' True only when the archiving module is licensed and IsSBC is False; if anything
                ' throws, GestException runs and the getter ends without a Return, giving the
                ' Boolean default False.
                Return objSdk.IsComputerAbilitatoModulo(Utility.ClsStrutture.enumModuli.ModuloArchiviazione) AndAlso Not IsSBC()
            Catch ex As Exception
                GestException(ex)
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Ritorna true se l'integrazione è attiva
    ''' </summary>
    ''' <returns></returns>
    Public Function IsIntegrazioneAttiva() As Boolean
        ' Three gates in order: SDK available, computer licensed for business integration, company
        ' mapped in the SDK under the database name and company code; an exception also yields
        ' False but, unlike the properties, skips GestException.
        Try
            If Not (IstanziaOggettoSdk()) Then
                Return False
            End If
            If Not objSdk.IsComputerAbilitatoModuloPerIntegrazioneBusiness(Utility.ClsStrutture.enumModuli.IntegrazioneBusiness) Then
                Return False
            End If
            ' DirectCast throws if oApp.Db is not a CLA__DBAS, which lands in the Catch and makes
            ' the integration count as inactive.
            If Not objSdk.IsDittaMappataInBF(DirectCast(oApp.Db, CLA__DBAS).Nome, oApp.Db.Ditta) Then
                Return False
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Modulo di archiviazione abilitato
    ''' </summary>
    ''' <remarks>Avendo utilizzato in precedenza la precedente proprietà ModuloArchiviazioneAbilitato sui batch automatici aggiungiamo
    ''' un nome più chiaro e adatto alla sorgente di tutti gli artefatti legati alle modifiche che hanno portato alla verifica
    ''' della licenze nei punti di batch automatici, il comportamento standard della verifica deve avvenire ugualmente per tutti i punti
    ''' del programma, se una personalizzazione necessita di una differente risposta deve riscrivere la funzione nella personalizzazione
    ''' del singolo cliente.
    ''' </remarks>
    Public Overridable ReadOnly Property IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive() As Boolean
        Get
            Try
                If Not (IstanziaOggettoSdk()) Then
                    Return False
                End If
                ' Same licence query as IsModuloArchiviazioneAbilitato without the IsSBC
                ' exclusion, so for an SBC installation this can be True while the interactive
                ' property is False.
                Return objSdk.IsComputerAbilitatoModulo(Utility.ClsStrutture.enumModuli.ModuloArchiviazione)
            Catch ex As Exception
                GestException(ex)
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Modulo di archiviazione Email abilitato
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable ReadOnly Property IsModuloArchiviazioneEmailAbilitato() As Boolean
        Get
            Try
                If Not (IstanziaOggettoSdk()) Then
                    Return False
                Else
                    Return objSdk.IsComputerAbilitatoModulo(Utility.ClsStrutture.enumModuli.ArchiviazioneMail)
                End If
            Catch ex As Exception
                GestException(ex)
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Modulo di visualizzazione abilitato
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable ReadOnly Property IsModuloVisualizzazioneAbilitato() As Boolean
        Get
            ' Computed before the Try so the Finally block can use it; the trailer separator is
            ' written on every exit, even when IstanziaOggettoSdk fails and no header was written.
            Dim bVerificaLogCheckEnabled4Ditta As Boolean
            bVerificaLogCheckEnabled4Ditta = Not String.IsNullOrEmpty(pathLogCheckIntegrazione)
            Try
                If Not (IstanziaOggettoSdk()) Then
                    Return False
                End If

                If bVerificaLogCheckEnabled4Ditta Then System.IO.File.AppendAllText(pathLogCheckIntegrazione,
                                                                                     "---------------------------------------------------------------------------" & vbCrLf &
                                                                                     "CHECK MODULO VISUALIZZAZIONE" & vbCrLf
                                                                                    )

                ' The log gets a header, then exactly one of "non trovato" or "valido", then the
                ' closing separator from Finally; after an exception the getter returns the
                ' default False.
                If Not objSdk.IsComputerAbilitatoModulo(Utility.ClsStrutture.enumModuli.Visualizzazione) Then
                    If bVerificaLogCheckEnabled4Ditta Then System.IO.File.AppendAllText(pathLogCheckIntegrazione,
                                                                                         "Modulo visualizzazione non trovato" & vbCrLf
                                                                                        )
                    Return False

                End If

                If bVerificaLogCheckEnabled4Ditta Then System.IO.File.AppendAllText(pathLogCheckIntegrazione,
                                                                                     "Modulo visualizzazione valido" & vbCrLf
                                                                                    )

                Return True

            Catch ex As Exception
                GestException(ex)
            Finally
                If bVerificaLogCheckEnabled4Ditta Then System.IO.File.AppendAllText(pathLogCheckIntegrazione,
                                                                                     "---------------------------------------------------------------------------" & vbCrLf & vbCrLf
                                                                                    )
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Modulo barcode abilitato
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable ReadOnly Property IsModuloBarcodeAbilitato() As Boolean
        Get
            Try
                If Not (IstanziaOggettoSdk()) Then
                    Return False
                End If
                Return objSdk.IsComputerAbilitatoModulo(Utility.ClsStrutture.enumModuli.BarCode)
            Catch ex As Exception
                GestException(ex)
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Modulo DocEasy abilitato
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable ReadOnly Property IsModuloDocEasyAbilitato() As Boolean
        Get
            ' No Try here, so an exception from IstanziaOggettoSdk or the SDK query reaches the
            ' caller instead of GestException.
            If Not (IstanziaOggettoSdk()) Then
                Return False
            End If
            Return objSdk.IsComputerAbilitatoModulo(Utility.ClsStrutture.enumModuli.ModuloDocEasy)
        End Get
    End Property

    ''' <summary>
    ''' Verifica se è possibile archiviare la generica riga di tecnologia o prodotto su una tabella specifica (natura, tipologia, stato ecc)
    ''' </summary>
    ''' <param name="nomeModuloBus">Nome modulo di riferimento (es.: PP2l)</param>
    ''' <param name="tipoOggetto">Nome dell'archivio di tecnologia o prodotto specifico (es.: pp2_tipologia)</param>
    ''' <returns>True se l'archiviazione è consentita, False altrimenti (i file in tal caso non verranno archiviati)</returns>
    ''' <remarks></remarks>
    Public Overridable Function ChekArchiviazioneRighe(ByVal nomeModuloBus As String, ByVal tipoOggetto As String) As Boolean
        ' sintassi del file delle opzioni:
        '
        ' Chiave:	Valore:
        '
        ' TNET_BF_Escludi_Righe	pp2_natura;pp2_tipologia;pp2_statoordine

        Dim retVal As Boolean = False
        Dim arrOpzione() As String = Nothing
        Dim arrSeparatori(0) As Char
        Dim archivioEscluso As Boolean = False

        Try

            arrSeparatori(0) = ";"c

            ' The option is a ";"-separated list; pieces are not trimmed, so in "pp2_natura;
            ' pp2_tipologia" the second entry is " pp2_tipologia" and will not match
            ' "pp2_tipologia".
            arrOpzione = ocldBase.GetSettingBus(nomeModuloBus, "OPZIONI", ".", "TNET_BF_Escludi_Righe", " ", " ", "").Split(arrSeparatori)

            ' An empty setting splits into one empty element, which this test skips, so nothing is
            ' excluded and the method returns True.
            If arrOpzione IsNot Nothing AndAlso arrOpzione.Length > 0 AndAlso arrOpzione(0).Trim <> "" Then
                For Each opz As String In arrOpzione
                    ' Case-insensitive match: with "pp2_natura;pp2_tipologia" and tipoOggetto
                    ' "PP2_Tipologia", the second entry matches, the object is excluded and the
                    ' method returns False.
                    If opz.ToLower = tipoOggetto.ToLower Then
                        archivioEscluso = True
                        Exit For
                    End If
                Next
            End If

            ' retVal starts False, so any exception, including one while reading or splitting the
            ' setting, makes archiving appear disallowed.
            retVal = Not archivioEscluso

        Catch ex As Exception
            GestException(ex)
        End Try

        Return retVal
    End Function

    ''' <summary>
    ''' Verifica se visualizzare il form multireport di default o no (visualizzazione della sola stampa)
    ''' </summary>
    ''' <param name="nomeModuloBus">Nome modulo di riferimento (es.: PP2l)</param>
    ''' <param name="tipoOggetto">Nome dell'archivio di tecnologia o prodotto specifico (es.: pp2_tipologia)</param>
    ''' <returns>True se il form multireport va visualizzato, False altrimenti</returns>
    ''' <remarks></remarks>
    Public Overridable Function VisualizzaFormMultireport(ByVal nomeModuloBus As String, ByVal tipoOggetto As String) As Boolean
        ' sintassi del file delle opzioni:
        '
        ' Chiave:	Valore:
        '
        ' TNET_VisualizzaFormMultireport	pp2_natura;pp2_tipologia;pp2_statoordine

        Dim retVal As Boolean = False
        Dim arrOpzione() As String = Nothing
        Dim arrSeparatori(0) As Char
        Dim archivioEscluso As Boolean = False

        Try

            arrSeparatori(0) = ";"c

            ' Same parsing as ChekArchiviazioneRighe but the meaning is inverted: a listed object
            ' shows the multireport form.
            arrOpzione = ocldBase.GetSettingBus(nomeModuloBus, "OPZIONI", ".", "TNET_VisualizzaFormMultireport", " ", " ", "").Split(arrSeparatori)

            If arrOpzione IsNot Nothing AndAlso arrOpzione.Length > 0 AndAlso arrOpzione(0).Trim <> "" Then
                For Each opz As String In arrOpzione
                    If opz.ToLower = tipoOggetto.ToLower Then
                        archivioEscluso = True
                        Exit For
                    End If
                Next
            End If

            ' Here archivioEscluso means "listed", so the result is True only on a
            ' case-insensitive match; an empty option or an exception gives False.
            retVal = archivioEscluso

        Catch ex As Exception
            GestException(ex)
        End Try

        Return retVal
    End Function

    ''' <summary>
    ''' Clears the menu print engine's NTSPROJECT_bForceNoViewFormMultireport; any failure, such as
    ''' oApp.oMenu not being a CLE__MENU, is silently ignored.
    ''' </summary>
    Public Overridable Sub RestoreDefaultForceNoViewFormMultireport()
        Try
            CType(oApp.oMenu, CLE__MENU).oCrpe.NTSPROJECT_bForceNoViewFormMultireport = False
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Legge le chiavi di registro impostate da business file
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub LeggiChiaviRegistroBusiness()
        Dim ris As String = ""

        Try

            ' The three message flags that follow default to True: they become False only when the
            ' value is non-blank and its uppercase is not exactly "S".
            ris = ocldBase.GetSettingBusDitt(strDittaCorrente, "OPZIONI", ".", ".", "TNET_VisMsgBusFileAutoNoMappatura", " ", " ", "")
            ' Trace: "" gives True, "s" gives True, "N" gives False, and " S " gives False,
            ' because the comparison with "S" is made without trimming.
            If ris.ToUpper <> "S" And ris.Trim <> "" Then
                'Nessun messaggio a video
                bVisMsgBusFileNoMappatura = False
            Else
                'Di default messaggio a video
                bVisMsgBusFileNoMappatura = True
            End If

            ris = ocldBase.GetSettingBusDitt(strDittaCorrente, "OPZIONI", ".", ".", "TNET_VisMsgBusFileArchAutoGiaFirmata", " ", " ", "")
            If ris.ToUpper <> "S" And ris.Trim <> "" Then
                'Nessun messaggio a video
                bVisMsgBusFileArchAutoGiaFirmata = False
            Else
                'Di default messaggio a video
                bVisMsgBusFileArchAutoGiaFirmata = True
            End If

            ris = ocldBase.GetSettingBusDitt(strDittaCorrente, "OPZIONI", ".", ".", "TNET_VisMsgBusFileArchAutoGiaAssociataALotti", " ", " ", "")
            If ris.ToUpper <> "S" And ris.Trim <> "" Then
                'Nessun messaggio a video
                bVisMsgBusFileArchAutoAssociataALotti = False
            Else
                'Di default messaggio a video
                bVisMsgBusFileArchAutoAssociataALotti = True
            End If

            ' From here on a flag is True only for "S" in any case; anything else, including the
            ' blank default, gives False.
            ris = ocldBase.GetSettingBusDitt(strDittaCorrente, "OPZIONI", ".", ".", "TNET_StampaBarcodeDirettamenteSuCarta", " ", " ", "")
            If ris.ToUpper = "S" Then
                bStampaBarcodeDirettamenteSuCarta = True
            Else
                bStampaBarcodeDirettamenteSuCarta = False
            End If

            ' This key and TNET_VisualizzaDocTutteVersioniOfferteCRM pass "S" as their default, so
            ' they stay enabled unless the company sets another value.
            ris = ocldBase.GetSettingBusDitt(strDittaCorrente, "OPZIONI", ".", ".", "TNET_CollegaTestateConRighe", " ", " ", "S")
            If ris.ToUpper = "S" Then
                bCollegaTestateConRighe = True
            Else
                bCollegaTestateConRighe = False
            End If

            ris = ocldBase.GetSettingBusDitt(strDittaCorrente, "OPZIONI", ".", ".", "TNET_VisualizzaDocTutteVersioniOfferteCRM", " ", " ", "S")
            If ris.ToUpper = "S" Then
                bVisualizzaDocTutteVersioniOfferteCRM = True
            Else
                bVisualizzaDocTutteVersioniOfferteCRM = False
            End If

            ris = ocldBase.GetSettingBusDitt(strDittaCorrente, "OPZIONI", ".", ".", "TNET_ArchEmailSalvataggioAutomatico", " ", " ", "")
            If ris.ToUpper = "S" Then
                bArchEmailSalvataggioAutomatico = True
            Else
                bArchEmailSalvataggioAutomatico = False
            End If
            ' Hiding the archive form is read only when automatic email saving is on; otherwise it
            ' is forced False, so the form can never be hidden without automatic saving.
            If bArchEmailSalvataggioAutomatico Then
                ris = ocldBase.GetSettingBusDitt(strDittaCorrente, "OPZIONI", ".", ".", "TNET_ArchEmailNascondiFormArchiviazione", " ", " ", "")
                If ris.ToUpper = "S" Then
                    bArchEmailNascondiFormArchiviazione = True
                Else
                    bArchEmailNascondiFormArchiviazione = False
                End If
            Else
                bArchEmailNascondiFormArchiviazione = False
            End If

            ris = ocldBase.GetSettingBusDitt(strDittaCorrente, "OPZIONI", ".", ".", "TNET_DisabilitaArchEmailInviate", " ", " ", "")
            If ris.ToUpper = "S" Then
                bDisabilitaArchMailInviate = True
            Else
                bDisabilitaArchMailInviate = False
            End If

            ris = ocldBase.GetSettingBusDitt(strDittaCorrente, "OPZIONI", ".", ".", "TNET_CollegaRigheOfferteImpegni", " ", " ", "")
            If ris.ToUpper = "S" Then
                bCollegaRigheOffertaImpegno = True
            Else
                bCollegaRigheOffertaImpegno = False
            End If

            ris = ocldBase.GetSettingBusDitt(strDittaCorrente, "OPZIONI", ".", ".", "TNET_CollegaTestataOfferteImpegni", " ", " ", "")
            If ris.ToUpper = "S" Then
                bCollegaTestaOffertaImpegno = True
            Else
                bCollegaTestaOffertaImpegno = False
            End If

            ' Stored raw; no splitting or case folding happens here.
            sAggiornaRigheOfferte = ocldBase.GetSettingBusDitt(strDittaCorrente, "OPZIONI", ".", ".", "TNET_AggiornaRigheBF", " ", " ", "")
            ' restituisce una stringa, gli oggetti da aggiornare andranno separati dal carattere ";"

            ris = ocldBase.GetSettingBusDitt(strDittaCorrente, "OPZIONI", ".", ".", "TNET_BusinessFileAttivoAll", " ", " ", "S")
            ' Default "S", so business-file handling counts as active for every object unless the
            ' option says otherwise.
            If ris.ToUpper = "S" Then
                bBusinessFileAttivoAll = True
            Else
                bBusinessFileAttivoAll = False
            End If

            ' Passes the section and key arguments in a different layout from the other reads,
            ' with "BNQQFAEP" in second position.
            nDescrRegPNAuto = NTSCInt(ocldBase.GetSettingBusDitt(strDittaCorrente, "BNQQFAEP", "OPZIONI", ".", "HHNTSPJ_DescrizioneRegPNAuto", " ", " ", "0"))
        Catch ex As Exception
            ' An exception stops the reading, so every flag after the failing key keeps its
            ' previous value.
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Tries the process's own registry view first and the forced 32-bit view only if that fails;
    ''' False means both failed, and in that case cartellaRicerca holds the WOW6432Node path set by
    ''' the second attempt.
    ''' </summary>
    Public Shared Function GetValoreStringaRegistroLocalMachine(ByVal subKey As String, ByVal nomeStringa As String, ByRef cartellaRicerca As String, ByRef valore As String) As Boolean
        If Not GetValoreStringaRegistroLocalMachine_PathMacchina(subKey, nomeStringa, cartellaRicerca, valore) AndAlso
            Not GetValoreStringaRegistroLocalMachine_x86Forced(subKey, nomeStringa, cartellaRicerca, valore) Then
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Returns False only when the subkey cannot be opened; a missing value still returns True with
    ''' the "" default converted by NTSCStr, and exceptions from OpenSubKey are not caught here.
    ''' </summary>
    Public Shared Function GetValoreStringaRegistroLocalMachine_PathMacchina(ByVal subKey As String, ByVal nomeStringa As String, ByRef cartellaRicerca As String, ByRef valore As String) As Boolean
        Dim regKey As Microsoft.Win32.RegistryKey = Nothing
        Dim val As Object = ""
        Dim defaultValore As Object = ""

        regKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(subKey, False)

        If regKey Is Nothing Then Return False
        ' An 8-byte IntPtr means a 64-bit process, so the real key name is reported; a 32-bit
        ' process is redirected to WOW6432Node, so that fixed path is reported instead of the
        ' subKey passed in.
        If System.Runtime.InteropServices.Marshal.SizeOf(GetType(IntPtr)) = 8 Then
            cartellaRicerca = regKey.Name
        Else
            cartellaRicerca = "HKEY_LOCAL_MACHINE\SOFTWARE\WOW6432Node\NTS_PROJECT"
        End If

        val = regKey.GetValue(nomeStringa, defaultValore)
        regKey.Close()

        valore = NTSCStr(val)
        Return True
    End Function

    ''' <summary>
    ''' Reads through the native API with KEY_WOW64_32KEY so the 32-bit view is used even from a
    ''' 64-bit process; any nonzero API result or exception returns False.
    ''' </summary>
    Public Shared Function GetValoreStringaRegistroLocalMachine_x86Forced(ByVal subKey As String, ByVal nomeStringa As String, ByRef cartellaRicerca As String, ByRef valore As String) As Boolean
        Dim hKEY As IntPtr
        Dim ret As Int32
        Dim valType As Int32 = 0
        Dim stringValue As System.Text.StringBuilder = Nothing
        Dim bytesLen As Int32

        Try

            cartellaRicerca = "HKEY_LOCAL_MACHINE\SOFTWARE\WOW6432Node\NTS_PROJECT"

            ret = RegOpenKeyEx(HKEY_LOCAL_MACHINE, subKey, 0, RegistryRights.ReadKey Or KEY_WOW64_32KEY, hKEY)
            If ret <> 0 Then
                Return False
            End If
            ' First query passes no buffer to get the data size in bytesLen; the second call fills
            ' a StringBuilder created with that capacity.
            ret = RegQueryValueEx(hKEY, nomeStringa, 0, valType, Nothing, bytesLen)
            If ret <> 0 Then
                Return False
            End If
            stringValue = New System.Text.StringBuilder(bytesLen)
            ret = RegQueryValueEx(hKEY, nomeStringa, 0, valType, stringValue, bytesLen)
            If ret <> 0 Then
                Return False
            End If

            valore = stringValue.ToString()
            Return True

        Catch
            Return False
        Finally
            ' The inner Try keeps a failure while closing the handle from replacing the result
            ' already chosen.
            Try
                RegCloseKey(hKEY)
            Catch
            End Try
        End Try
    End Function

    Public Shared Function GetNomeKeyRegistroNtsProject() As String
        ' An uncached Nothing also compares equal to "" in VB, so it triggers a fresh lookup.
        If _NomeKeyNTS_PROJECT <> "" Then Return _NomeKeyNTS_PROJECT

        Dim nomeKey As String = "NTS_PROJECT"

        Dim pathApplicazione As String = My.Application.Info.DirectoryPath
        Dim nomeFile As String = System.IO.Path.Combine(pathApplicazione, "BF_Key_NtsProject.txt")

        ' With no BF_Key_NtsProject.txt in the application directory, the key name is
        ' "NTS_PROJECT".
        If System.IO.File.Exists(nomeFile) = False Then
            _NomeKeyNTS_PROJECT = nomeKey
            Return _NomeKeyNTS_PROJECT
        End If

        Dim letto As String = ""
        Dim sr As New System.IO.StreamReader(nomeFile)
        ' All lines are joined with no separator and then trimmed: lines "AB" and "CD" give
        ' "ABCD", and "  KEY1  " gives "KEY1"; a blank file falls back to "NTS_PROJECT".
        While sr.Peek <> -1
            letto &= sr.ReadLine()
        End While
        sr.Close()

        If letto.Trim <> "" Then
            nomeKey = letto.Trim
        End If

        _NomeKeyNTS_PROJECT = nomeKey
        Return _NomeKeyNTS_PROJECT
    End Function

    ''' <summary>
    ''' Inizializza la struttura delle opzioni legate all'integrazione business/cliente
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Function Inizializzazione() As Boolean
        ' Returns False when the SDK is unavailable or anything throws, leaving the cached button
        ' flags at their previous values.
        Try
            If Not (IstanziaOggettoSdk()) Then
                Return False
            End If


            ' And does not short-circuit, so the SDK's barcode settings are read even when the
            ' licence is off; IsModuloBarcodeAbilitato is also evaluated twice, each time querying
            ' the SDK again.
            bVisualizzaTastoBarcodeSpecifici = IsModuloBarcodeAbilitato And Me.objSdk.GestisciBarcodeSpecifici
            bVisualizzaTastoBarcodeGenerici = IsModuloBarcodeAbilitato And Me.objSdk.GestisciBarcodeGenerici
            'Visualizzazione sempre abilitata, è la stampa che viene abilitata dalla visualizzazione stessa
            bVisualizzaTastoZoomFattElettrPass = True
            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Both barcode button properties read the flags cached by Inizializzazione and also hide the
    ''' buttons when IsSBC is True.
    ''' </summary>
    Public Overridable ReadOnly Property VisualizzazioneTastoBarcodeSpecifico() As Boolean
        Get
            Return bVisualizzaTastoBarcodeSpecifici AndAlso Not IsSBC()
        End Get
    End Property

    Public Overridable ReadOnly Property VisualizzazioneTastoBarcodeGenerico() As Boolean
        Get
            Return bVisualizzaTastoBarcodeGenerici AndAlso Not IsSBC()
        End Get
    End Property

    Public Overridable ReadOnly Property VisualizzazioneTastoZoomFattElettrPass() As Boolean
        Get
            ' Unlike the barcode buttons, this has no IsSBC check; it is False only until
            ' Inizializzazione runs.
            Return bVisualizzaTastoZoomFattElettrPass
        End Get
    End Property

    ''' <summary>
    ''' Imposta il tasto archivia di visualizzazione documenti
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub ImpostaTastoArchivia(ByRef tasto As NTSBarButtonItem)
        ' Image.FromFile throws when the gif is missing under oApp.ChildImageDir; GestException
        ' handles it, but the caption, name and visibility set above remain applied.
        Try
            With tasto
                .Caption = "Archiviazione BusinessFile"
                .Enabled = True
                .Name = "tlbArchivia"
                .Visible = True
                ._Glyph = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\NTSP_Archivia.gif")
            End With
        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Imposta il tasto archivia di visualizzazione documenti
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub ImpostaTastoVisualizza(ByRef tasto As NTSBarButtonItem)
        Try
            With tasto
                .Caption = "Visualizzazione BusinessFile"
                .Enabled = True
                .Name = "tlbVisualizza"
                .Visible = True
                ._Glyph = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\NTSP_View.gif")
            End With
        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Imposta il tasto archivia di visualizzazione documenti
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub ImpostaTastoVisualizzaFascicoloAutomatico(ByRef tasto As NTSBarButtonItem)
        Try
            With tasto
                .Caption = "Fasc. Automatico BusinessFile"
                .Enabled = True
                .Name = "tlbVisFascicoloAutomatico"
                ' Here the glyph is loaded before Visible, so a missing image leaves the button's
                ' visibility unchanged.
                ._Glyph = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\NTSP_FascView.gif")
                .Visible = True
            End With
        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Imposta il tasto archivia di visualizzazione documenti
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub ImpostaTastoStampaBarcode(ByRef tasto As NTSBarButtonItem)
        Try
            With tasto
                .Caption = "Stampa Barcode"
                .Enabled = True
                .Name = "tlbStampaBarcode"
                .Visible = True
                ._Glyph = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\NTSP_Barcode.gif")
            End With
        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Imposta il tasto associa barcode generico
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub ImpostaTastoAssociazioneBarcodeGenerico(ByRef tasto As NTSBarButtonItem)
        Try
            With tasto
                .Caption = "Associazione Barcode Generico"
                .Enabled = True
                .Name = "tlbAssociaBarcodeGenerico"
                .Visible = True
                ' Ctrl+B triggers the generic barcode association from the keyboard.
                .ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Shortcut.CtrlB)
                ._Glyph = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\NTSP_AssociaBarcodeGen.gif")

            End With
        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Imposta il tasto Zoom fattura elettronica passiva correlata
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub ImpostaTastoZoomFattElettrPass(ByRef tasto As NTSBarButtonItem)
        ' Shares the name "tlbZoomFattElettrPass" and Ctrl+Shift+F with
        ' ImpostaTastoZoomFattElettrPass_Spunta, so the two are alternative setups of one button
        ' that differ only in caption, hint and glyph.
        Try
            With tasto
                .Caption = "Zoom Fatture Elettroniche Passive Da Associare"
                .Hint = "Zoom Fatture Elettroniche Passive Da Associare"
                .Enabled = True
                .Name = "tlbZoomFattElettrPass"
                .Visible = True
                .ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Shortcut.CtrlShiftF)
                ._Glyph = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\NTSP_ZoomFattElettrPass.gif")

            End With
        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Imposta il tasto Zoom fattura elettronica passiva correlata
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub ImpostaTastoZoomFattElettrPass_Spunta(ByRef tasto As NTSBarButtonItem)
        Try
            With tasto
                .Caption = "Visualizza Fattura elettronica collegata"
                .Hint = "Visualizza Fattura elettronica collegata"
                .Enabled = True
                .Name = "tlbZoomFattElettrPass"
                .Visible = True
                .ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Shortcut.CtrlShiftF)
                ._Glyph = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\Doc_eva.gif")
            End With
        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Imposta il menu item View
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub ImpostaMenuViewFattElettrPass(ByRef menu As NTSBarMenuItem)
        ' Sets no glyph; Ctrl+Shift+V is the shortcut.
        Try
            With menu
                .Caption = "Visualizz. veloce fatt. pass. elettr. associata"
                .Enabled = True
                .Name = "tlbViewFattElettrPass"
                .Visible = True
                .ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Shortcut.CtrlShiftV)
            End With
        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Esegue associazione barcode generico
    ''' </summary>
    ''' <param name="codditt"></param>
    ''' <param name="bBarcodeInserito"></param>
    ''' <param name="strBarcode"></param>
    ''' <param name="bBarcodeMantieniFile"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function ImpostaBarcodeGenerico(ByVal codditt As String, ByRef bBarcodeInserito As Boolean, ByRef strBarcode As String, ByRef bBarcodeMantieniFile As Boolean) As Boolean
        ' Flds.bPar2 carries bBarcodeInserito into the form, while on return bPar1 becomes
        ' bBarcodeInserito and bPar2 becomes bBarcodeMantieniFile.
        Try
            Dim objForm As New FRMHHBARCODE()
            Dim Flds As New CLE__CLDP
            Flds.bPar2 = bBarcodeInserito
            Flds.strPar1 = strBarcode
            objForm.Init(CType(oApp.oMenu, CLE__MENU), Flds, codditt)
            objForm.ShowDialog()
            objForm.Dispose()
            bBarcodeInserito = Flds.bPar1
            bBarcodeMantieniFile = Flds.bPar2
            ' strBarcode is overwritten only when the form reports a barcode inserted; otherwise
            ' the caller keeps its value. On an exception the function returns False.
            If bBarcodeInserito = True Then
                strBarcode = Flds.strPar1
            End If
            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

#End Region

End Class
