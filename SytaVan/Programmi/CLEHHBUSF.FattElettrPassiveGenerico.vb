' Extends the CLEHHBUSF partial class with the passive electronic invoice operations against the
' document archive, plus some generic archive helpers. An invoice is found by its name and idSdi
' in the FATT_ELETTR_PASS category. It is loaded from a .p7m or .xml copy into a late-bound
' invoice object and its UTF-8 XML bytes, and those two values then feed rendering and attachment
' extraction. Accounting-entry (prinot) and inspection-visit operations build lists of
' Utility.ClsInfoSalvataggio whose field/value dictionaries serve as archive keys, then pass them
' to CancellaDati or InserimentoDaSdk. Most public methods first check module flags or
' Test_BusinessFile, report failures through a ByRef error string, GestMessaggi or GestException,
' and return False.
Imports System.IO
Imports Business
Imports System.Collections.Generic
Imports System.EventArgs
Imports System.Object
Imports System.Windows.Forms
Imports System.Xml
Imports System.Security.Cryptography
Imports System.Security.Cryptography.Xml
Imports System.Security.Cryptography.Pkcs
Imports System.Security.Cryptography.X509Certificates
Imports SytaVan.CLN__STD

Partial Public Class CLEHHBUSF
    Inherits CLE__BASN

#Region "FATTURE ELETTRONICHE PASSIVE"

#Region "FATTURE ELETTRONICHE PASSIVE - FattElettrPassive_GetFatturaArchiviata"
    ''' <summary>
    ''' Ritorna il formato della fattura archiviata associata ai campi chiave che ho passato in ingresso.
    ''' La fattura ritornata cerca nelle categorie di Businness file di tipo Fattura Elettr Passiva, FE - Ordini, FE - DdT
    ''' </summary>
    ''' <param name="nomeFattura"></param>
    ''' <param name="idSdi"></param>
    ''' <param name="objFattElettr"></param>
    ''' <param name="versione"></param>
    ''' <param name="strErrore"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function FattElettrPassive_GetFatturaArchiviata(ByVal nomeFattura As String, ByVal idSdi As String, _
                                   ByRef objFattElettr As Object, ByRef streamXml As Byte(), ByRef versione As Utility.ClsVersione.VersioneFatturaElettronica, _
                                    ByRef strErrore As String) As Boolean

        ' Builds the key from the current company (Entity.strDittaCorrente), nomeFattura and
        ' idSdi, and requires exactly one matching archived file. Its content fills objFattElettr,
        ' streamXml and versione. On an exception strErrore gets the full exception text, and the
        ' function falls through to return False, the Boolean default.
        Dim objBus As Utility.ClsBusSalvataggio = Nothing
        ' Receives from GetFileCollegati the local folder the file was copied into. The Finally
        ' block passes it to CancellazioneCartella on every exit path, including each early Return
        ' False.
        Dim folder As String = ""

        Dim lstFileTrovati As List(Of String) = Nothing
        Dim strFileTrovato As String = ""
        Dim strEstensione As String = ""

        Try

            'Creo le info di salvataggio per cercare un file in Bus
            If Not FattElettrPassive_CreaArrayValoriChiavi(Entity.strDittaCorrente, nomeFattura, idSdi, objBus) Then Return False

            'Cerco il file del sdi in Business
            If Not Me.GetFileCollegati("FATT_ELETTR_PASS", "", "*", "*", True, True, False, objBus, folder, lstFileTrovati) Then Return False

            'Se non ho trovato file esco
            If lstFileTrovati Is Nothing OrElse Not lstFileTrovati.Count > 0 Then
                ' A Nothing list and an empty list are treated alike and produce the same message.
                strErrore = "La fattura elettronica da renderizzare " & nomeFattura & " non è stata trovata tra i file di BusinessFile archiviati in modalità automatica oppure l'utente corrente non ha i diritti per visualizzare i file della categoria associata alle fatture passive elettroniche"
                Return False
            End If

            'Se ho più file trovati la segnalo come errore
            If lstFileTrovati.Count > 1 Then
                ' More than one match is refused rather than picking one, so the caller never gets
                ' an arbitrary copy.
                strErrore = "Per la fattura elettronica da renderizzare " & nomeFattura & " è stato trovato più dii un file archiviato in BusinessFile in modalità automatica"
                Return False
            End If

            'Se qui sono è perchè ho trovato un file tra quei gestiti in busines file (fatt pass, fe - ddt fe - ordini)
            strFileTrovato = lstFileTrovati(0)

            ' The extension selects the loading path. It is compared lower-cased, so .P7M or .Xml
            ' also match, and every other extension goes to the error branch.
            strEstensione = IO.Path.GetExtension(strFileTrovato)

            'Devo gestire anche le fatture firmate perche da IntegrazioneSdk mi arrivano anche quelle
            '  anche se poi negli allegati da associare ai documenti NON ci vanno
            If strEstensione.ToLower = ".p7m" Then
                ' The signed file is handed over by path. The Finally removes its folder
                ' afterwards, so everything the caller needs must come back in objFattElettr,
                ' streamXml and versione.
                If Not FattElettr_GetFattElettrFromP7m(strFileTrovato, objFattElettr, streamXml, versione, strErrore) Then Return False
            ElseIf strEstensione.ToLower = ".xml" Then

                ' The version is read from the file first, because it is passed to
                ' FattElettr_GetObjFattElettrStreamXml together with the bytes.
                If Not Utility.ClsVersione.GetVersioneXmlFatturaElettr(strFileTrovato, versione) Then
                    strErrore = "Impossibile determinare la versione della fattura elettronica " & nomeFattura
                    Return False
                End If

                ' The file is read fully into memory here because the Finally below removes its
                ' folder before the caller can use it. It is decoded with the encoding that its
                ' byte order mark or XML declaration names, then passed on as UTF-8.
                streamXml = GetUTF8ByteArrayFileXml(strFileTrovato)
                ' The invoice object is built from the in-memory bytes, not from the file path.
                If Not FattElettr_GetObjFattElettrStreamXml(versione, streamXml, objFattElettr, strErrore) Then Return False

            Else
                ' Path.GetExtension returns an empty string for a name with no extension, so that
                ' case also ends here.
                strErrore = "Estensione " & strEstensione & " non valida"
                Return False
            End If

            Return True

        Catch ex As Exception
            ' ex.ToString keeps the stack trace in the text returned to the caller. No Return
            ' follows, so the result is False.
            strErrore = ex.ToString
        Finally
            '----------------------------------------------------------------------------------------------
            'Se avevo copiato il file sdi in locale, lo cancello
            CancellazioneCartella(folder)
            '----------------------------------------------------------------------------------------------
        End Try
    End Function

#End Region

#Region "FATTURE ELETTRONICHE PASSIVE - FattElettrPassive_RenderizzaFattura"
    ''' <summary>
    ''' Short overload that behaves like passing conAllegati True, so attachments are always
    ''' offered.
    ''' </summary>
    Public Overridable Function FattElettrPassive_RenderizzaFattura(ByVal nomeFattura As String, ByVal objFattElettr As Object, ByVal streamXml As Byte(), ByRef strErrore As String) As Boolean
        Return FattElettrPassive_RenderizzaFattura(nomeFattura, objFattElettr, streamXml, True, strErrore)
    End Function

    ''' <summary>
    ''' Renders the invoice from its XML bytes. When conAllegati is True and the first body has
    ''' attachments, it can also write them to a folder the user picks. Only
    ''' FatturaElettronicaBody(0) is inspected.
    ''' </summary>
    Public Overridable Function FattElettrPassive_RenderizzaFattura(ByVal nomeFattura As String, ByVal objFattElettr As Object, ByVal streamXml As Byte(), ByVal conAllegati As Boolean, ByRef strErrore As String) As Boolean

        Dim bSalvaAllegati As Boolean = False
        Dim strCartella As String = ""
        Dim nAllegato As Integer = 0
        Dim strEstensione As String = ""

        Try
            'Se la fattura contiene allegati chiedo se salvarli
            If conAllegati AndAlso objFattElettr.FatturaElettronicaBody(0).Allegati IsNot Nothing Then
                ' On an SBC client the user is only informed, bSalvaAllegati stays False, and
                ' nothing is written.
                If Not IsSBC() Then
                    If GestMessaggi("MSG_YESNO", False, "La fattura contiene allegati, si desidera salvarli in una cartella locale?").RetValue = "YES" Then
                        bSalvaAllegati = True
                    End If
                Else
                    GestMessaggi("MSG_INFO", False, "La fattura contiene allegati ma non è possibile estrarli quando si usa un client SBC")
                End If
            End If

            ' Rendering happens before the folder prompt. If rendering fails, no attachment is
            ' saved and False is returned.
            If Not FattElettr_RenderizzaFatturaElettronica(streamXml) Then Return False

            ' IsSBC is tested again here, so no attachment is written on an SBC client whatever
            ' bSalvaAllegati holds.
            If bSalvaAllegati And Not IsSBC() Then
                strCartella = BrowseForFolder("Scegli cartella dove copiare gli allegati della fattura")
                ' A blank folder path skips saving entirely, and the method still returns True.
                If strCartella.Trim <> "" Then
                    For Each allegato As Object In objFattElettr.FatturaElettronicaBody(0).Allegati
                        ' The counter starts at 1 and names files by position (nomeFattura_1,
                        ' nomeFattura_2, ...), ignoring each attachment's own name.
                        nAllegato += 1
                        If allegato.FormatoAttachment Is Nothing Then
                            strEstensione = ""
                        Else
                            ' Normalizes the extension: a FormatoAttachment of "PDF" becomes
                            ' ".PDF", ".pdf" stays as it is, and characters invalid in file names
                            ' are stripped.
                            strEstensione = ValidaNomeFile(NTSCStr(IIf(allegato.FormatoAttachment.StartsWith("."), allegato.FormatoAttachment, "." & allegato.FormatoAttachment).ToString))
                        End If
                        ' Example: nomeFattura "IT01_abc" with a second attachment of format "PDF"
                        ' gives IT01_abc_2.PDF. File.WriteAllBytes overwrites an existing file
                        ' with that name.
                        File.WriteAllBytes(Path.Combine(strCartella, nomeFattura & "_" & nAllegato & strEstensione), allegato.Attachment)
                    Next
                    ' Opens the folder in the shell once every attachment has been written.
                    Process.Start(strCartella)
                End If
            End If

            Return True

        Catch ex As Exception
            strErrore = ex.ToString
        End Try

    End Function
#End Region

#Region "FATTURE ELETTRONICHE PASSIVE - ScaricaAllegati"
    ''' <summary>
    ''' Kept for older callers. The empty folder forces the folder prompt, and True opens the folder
    ''' afterwards.
    ''' </summary>
    <Obsolete()>
    Public Overridable Function ScaricaAllegati(ByVal nomeFattura As String, ByVal objFattElettr As Object, ByRef strErrore As String) As Boolean
        Return ScaricaAllegati(nomeFattura, objFattElettr, strErrore, "", True)
    End Function

    ''' <summary>
    ''' Writes every attachment of the first body into a subfolder named after nomeFattura under
    ''' folder. Because folder is ByRef, a path chosen through the prompt is handed back to the
    ''' caller for reuse.
    ''' </summary>
    Public Overridable Function ScaricaAllegati(ByVal nomeFattura As String, ByVal objFattElettr As Object, ByRef strErrore As String, ByRef folder As String, ByVal bApriCartella As Boolean) As Boolean
        Try
            ' Checked before any late-bound access, so a missing invoice gets a readable message
            ' instead of an exception.
            If objFattElettr Is Nothing Then
                strErrore = "Il documento non è stato letto correttamente."
                Return False
            End If

            ' Here a Nothing attachment list is an error, whereas
            ' FattElettrPassive_RenderizzaFattura simply skips saving in that case.
            If objFattElettr.FatturaElettronicaBody(0).Allegati Is Nothing Then
                strErrore = "Il documento non ha allegati."
                Return False
            End If

            ' Only an exactly empty string triggers the prompt. A value such as "  " skips the
            ' prompt and then fails the Trim test below, so nothing is saved, yet True is
            ' returned.
            If folder = "" Then
                folder = BrowseForFolder("Scegli cartella dove copiare gli allegati della fattura")
            End If

            If folder.Trim <> "" Then
                ' Example: folder D:\Out and nomeFattura IT01_abc give D:\Out\IT01_abc.
                Dim strCartellaFattura As String = Path.Combine(folder, nomeFattura)
                'Se la cartella esiste già ne svuoto il contenuto
                If Not Directory.Exists(strCartellaFattura) Then
                    Directory.CreateDirectory(strCartellaFattura)
                Else
                    ' Only files directly inside the folder are deleted and subfolders are left
                    ' alone. A file that cannot be deleted throws, and the whole download ends
                    ' with False.
                    Dim dirInfo As New DirectoryInfo(strCartellaFattura)
                    For Each fileEsistente As FileInfo In dirInfo.GetFiles()
                        fileEsistente.Delete()
                    Next
                End If

                For Each allegato As Object In objFattElettr.FatturaElettronicaBody(0).Allegati
                    Dim strFile As String = Path.Combine(strCartellaFattura, ValidaNomeFile(CStr(allegato.NomeAttachment)))
                    ' The folder was emptied above, so a name clash can only come from two
                    ' attachments of this invoice with the same cleaned name; the later ones get a
                    ' "_yyyyMMddhhmmss" suffix, plus a counter when that name is taken too.
                    If File.Exists(strFile) Then
                        ' hh is the 12-hour clock with no AM/PM marker, so 15:04:05 and 03:04:05
                        ' produce the same stamp. The counter loop below separates any remaining
                        ' clash. Example: a second doc.pdf becomes doc_<stamp>.pdf.
                        Dim strNomeFile As String = Path.GetFileNameWithoutExtension(strFile) & "_" & String.Format("{0:yyyyMMddhhmmss}", Date.Now) & Path.GetExtension(strFile)
                        strFile = Path.Combine(strCartellaFattura, strNomeFile)
                        ' The counter starts at 1 and is incremented before use, so the first
                        ' counter suffix is _2: doc_<stamp>_2.pdf, then doc_<stamp>_3.pdf.
                        Dim nProgressivo As Integer = 1
                        While File.Exists(strFile)
                            nProgressivo += 1
                            strFile = Path.Combine(strCartellaFattura, Path.GetFileNameWithoutExtension(strNomeFile) & "_" & nProgressivo & Path.GetExtension(strNomeFile))
                        End While
                    End If
                    File.WriteAllBytes(strFile, allegato.Attachment)
                Next

                ' With bApriCartella False the caller receives the folder through the ByRef
                ' argument and no window opens.
                If bApriCartella Then
                    Process.Start(strCartellaFattura)
                End If
            End If

            Return True

        Catch ex As Exception
            ' Unlike most methods here, this catch returns False explicitly after storing the
            ' exception text.
            strErrore = ex.ToString
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Removes every character listed by Path.GetInvalidFileNameChars, for example turning
    ''' "a:b?.pdf" into "ab.pdf". A name made only of such characters comes back empty, and any
    ''' exception also yields an empty string.
    ''' </summary>
    Public Overridable Function ValidaNomeFile(ByVal nomeFile As String) As String
        Try
            For Each carattere As Char In Path.GetInvalidFileNameChars()
                If InStr(nomeFile, CStr(carattere)) > 0 Then
                    nomeFile = nomeFile.Replace(CStr(carattere), "")
                End If
            Next
            Return nomeFile
        Catch ex As Exception
            Return ""
        End Try
    End Function
#End Region

#Region "FATTURE ELETTRONICHE PASSIVE - FattElettrPassive_GetParametri"
    ''' <summary>
    ''' Short overload for callers that do not need the API user, password and URL. Those values go
    ''' into locals and are discarded.
    ''' </summary>
    Public Overridable Function FattElettrPassive_GetParametri(ByVal strDittaBus As String, ByRef codDest As String, ByRef nomeXmlCert As String, _
                              ByRef imapAddress As String, ByRef imapPort As Integer, ByRef userPec As String, ByRef pwdPec As String, ByRef mailbox As String, _
                              ByRef indirizzoPec As String, ByRef indirizzoSdi As String, _
                              ByRef strPreavvisoNonConsegna As String, ByRef maxDimInBytes As Integer, _
                              ByRef smtpAddress As String, ByRef smtpPort As Integer, ByRef smtpProtocol As Integer) As Boolean

        Dim userApiDocEasy As String = ""
        Dim pwdApiDocEasy As String = ""
        Dim urlApiDocEasy As String = ""
        Return FattElettrPassive_GetParametri(strDittaBus, codDest, nomeXmlCert, _
                                              imapAddress, imapPort, userPec, pwdPec, mailbox, _
                                              indirizzoPec, indirizzoSdi, _
                                              strPreavvisoNonConsegna, maxDimInBytes, _
                                              smtpAddress, smtpPort, smtpProtocol, _
                                              userApiDocEasy, pwdApiDocEasy, urlApiDocEasy)

    End Function

    ''' <summary>
    ''' Fills the passive-invoice settings for one company from two SDK calls. SDK_FE_GetParametri
    ''' supplies the mailbox, SMTP and API credential fields, and SDK_FE_RecuperoUrlProvider
    ''' supplies the API URL. A disabled module returns False silently, while a failing SDK call
    ''' shows its message.
    ''' </summary>
    Public Overridable Function FattElettrPassive_GetParametri(ByVal strDittaBus As String, ByRef codDest As String, ByRef nomeXmlCert As String, _
                               ByRef imapAddress As String, ByRef imapPort As Integer, ByRef userPec As String, ByRef pwdPec As String, ByRef mailbox As String, _
                               ByRef indirizzoPec As String, ByRef indirizzoSdi As String, _
                               ByRef strPreavvisoNonConsegna As String, ByRef maxDimInBytes As Integer, _
                               ByRef smtpAddress As String, ByRef smtpPort As Integer, ByRef smtpProtocol As Integer, _
                               ByRef userApiDocEasy As String, ByRef pwdApiDocEasy As String, ByRef urlApiDocEasy As String) As Boolean

        Dim objParam As GestoreFramework.ClsFE_Parametri = Nothing
        Dim strMsgErrore As String = ""
        Dim codCliente As String = ""
        Dim urlApiDocEasy_CodCliente As String = ""

        Try
            'Verifico se è presente il modulo di integrazione con Business
            If Not Me.IsModuloIntegrazioneAbilitato Or Not Me.IsModuloFatturazioneElettronicaAbilitato Then Return False

            'Recupero codice destinatario e Nome file certificato
            If Not objSdk.SDK_FE_GetParametri(oApp.Db.Nome, strDittaBus, oApp.User.Nome, objParam, strMsgErrore) Then
                GestMessaggi("", True, strMsgErrore)
                Return False
            End If
            If Not objSdk.SDK_FE_RecuperoUrlProvider(oApp.Db.Nome, strDittaBus, oApp.User.Nome, codCliente, urlApiDocEasy_CodCliente, strMsgErrore) Then
                GestMessaggi("", True, strMsgErrore)
                Return False
            End If

            ' When no parameter object comes back, every ByRef output keeps the value the caller
            ' passed in, and the method still returns True.
            If Not objParam Is Nothing Then
                codDest = NTSCStr(objParam.Passive_CodDest)
                nomeXmlCert = NTSCStr(objParam.Passive_NomeAllegatoCert)
                imapAddress = NTSCStr(objParam.Passive_ImapAddress)
                imapPort = NTSCInt(objParam.Passive_ImapPort)
                userPec = NTSCStr(objParam.Passive_UsernamePec)
                pwdPec = NTSCStr(objParam.Passive_PasswordPec)
                mailbox = NTSCStr(objParam.Passive_Mailbox)
                indirizzoPec = NTSCStr(objParam.Passive_IndirizzoPec)
                indirizzoSdi = NTSCStr(objParam.Passive_IndirizzoPecSdi)
                strPreavvisoNonConsegna = NTSCStr(objParam.Passive_PreavvisoIsNonConsegna)
                maxDimInBytes = NTSCInt(objParam.Passive_MaxDimFattInBytes)
                smtpProtocol = NTSCInt(objParam.Passive_ProtocolloSmtp)
                smtpAddress = NTSCStr(objParam.Passive_SmtpPec)
                smtpPort = NTSCInt(objParam.Passive_PortaPec)
                userApiDocEasy = NTSCStr(objParam.UtenteDocEasyApi)
                pwdApiDocEasy = NTSCStr(objParam.PasswordDocEasyApi)

                ' The URL comes from the second SDK call rather than from objParam, yet it is
                ' assigned only inside this block.
                urlApiDocEasy = NTSCStr(urlApiDocEasy_CodCliente)

            End If

            Return True

        Catch ex As Exception
            ' GestException reports the error. No Return follows, so the result is False.
            GestException(ex)
        End Try

    End Function

#End Region

#Region "FATTURE ELETTRONICHE PASSIVE - FattElettrPassive_VerificaFatturaArchiviata"

    ''' <summary>
    ''' Dato un nome fattura e il suo ID Sdi verifica se la trova archiviata in Business
    ''' </summary>
    ''' <param name="nomeFattura"></param>
    ''' <param name="idSdi"></param>
    ''' <param name="bTrovato"></param>
    ''' <param name="idCategoria"></param>
    ''' <param name="strErrore"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function FattElettrPassive_VerificaFatturaArchiviata(ByVal codditt As String, _
                            ByVal nomeFattura As String, ByVal idSdi As String, _
                            ByRef bTrovato As Boolean, ByRef idCategoria As Integer, _
                            ByRef strErrore As String) As Boolean

        ' Delegates the lookup to the SDK, which receives bTrovato and idCategoria ByRef. Only the
        ' integration module is required here, and a disabled module is reported to the user.
        Try
            'Verifico se è presente il modulo di integrazione con Business
            If Not Me.IsModuloIntegrazioneAbilitato Then
                GestMessaggi("", True, "Modulo integrazione con Business non presente in BusinessFile")
                Return False
            End If

            ' The SDK result decides the return value directly, and strErrore is passed through to
            ' the SDK ByRef.
            If Not objSdk.SDK_FE_Chek_fatturaInBus(oApp.Db.Nome, codditt, nomeFattura, idSdi, bTrovato, idCategoria, strErrore) Then
                Return False
            Else
                Return True
            End If

        Catch ex As Exception
            ' The exception text goes to strErrore, and the function returns False by default.
            strErrore = ex.ToString
        End Try

    End Function
#End Region

#Region "FATTURE ELETTRONICHE PASSIVE - FattElettrPassive_Cancella"
    ''' <summary>
    ''' Dati i campi chiave della fattura passiva elettronica, la cancella e, se prevista, cancella anche la prima nota.
    ''' </summary>
    ''' <param name="codditt"></param>
    ''' <param name="nomeFattura"></param>
    ''' <param name="idSdi"></param>
    ''' <param name="strErrore"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function FattElettrPassive_Cancella(ByVal codditt As String, ByVal nomeFattura As String, ByVal idSdi As String, ByRef strErrore As String) As Boolean
        ' Deletes the archive entries in category FATT_ELETTR_PASS keyed by codditt, nomeFattura
        ' and idSdi. Unlike FattElettrPassive_GetFatturaArchiviata, the company comes from the
        ' codditt argument and not from the current entity.
        Dim objBus As Utility.ClsBusSalvataggio = Nothing
        Try

            ' If Test_BusinessFile or either step below fails, strErrore is left unchanged and
            ' False is returned.
            If Not Test_BusinessFile() Then Return False

            'Creo le info di salvataggio per controllare se la fattura era archiviata. Cerco se il bp risulta archiviato in bus
            If Not FattElettrPassive_CreaArrayValoriChiavi(codditt, nomeFattura, idSdi, objBus) Then Return False

            If Not CancellaDati("FATT_ELETTR_PASS", objBus) Then Return False

            Return True

        Catch ex As Exception
            strErrore = ex.ToString
        End Try

    End Function
#End Region

#Region "FATTURE ELETTRONICHE PASSIVE - FattElettrPassive_NumeroGiorniRecuperoEmailFattElettrPassive"
    ''' <summary>
    ''' Ritorna il numero di giorni di recupero delle email delle fatture elettroniche passive per la ditta indicata
    ''' </summary>
    ''' <param name="strDittaBus"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function FattElettrPassive_NumeroGiorniRecuperoEmail(ByVal strDittaBus As String, ByRef numGiorniRecupero As Integer) As Boolean

        ' The SDK call's return value is discarded, so a non-empty message in this buffer is the
        ' only failure signal.
        Dim strErrore As String = ""

        Try
            'Verifico se è presente il modulo di integrazione con Business
            If Not Me.IsModuloIntegrazioneAbilitato Or Not Me.IsModuloFatturazioneElettronicaAbilitato Then Return False

            'Recupero il numero di giorni di recupero email
            Call objSdk.SDK_FE_GetNumeroGiorniRecuperoEmailFePassive(oApp.Db.Nome, strDittaBus, oApp.User.Nome, numGiorniRecupero, strErrore)
            ' A whitespace-only message counts as success, and numGiorniRecupero keeps whatever
            ' the SDK wrote into it.
            If strErrore.Trim <> "" Then
                GestMessaggi("", True, strErrore)
                Return False
            End If

            Return True

        Catch ex As Exception
            GestException(ex)
        End Try

    End Function

#End Region

#Region "FATTURE ELETTRONICHE PASSIVE - FattElettrPassive_GetConto"
    ''' <summary>
    ''' Thin wrapper over ocldHhBusF. Any exception becomes False with no message, and conto keeps
    ''' whatever the lower layer had written.
    ''' </summary>
    Public Overridable Function FattElettrPassive_GetConto(ByVal nomeFattura As String, ByVal idSdi As String, ByRef conto As Integer) As Boolean
        Try
            Return ocldHhBusF.FattElettrPassive_GetConto(nomeFattura, idSdi, conto)
        Catch ex As Exception
            Return False
        End Try
    End Function
#End Region

#End Region 'FATTURE ELETTRONICHE PASSIVE

#Region "FUNZIONI GENERICHE"

    ''' <summary>
    ''' Removes the archive entries linked to one accounting entry, identified by company,
    ''' registration date and number. It needs the integration module and the module flag that
    ''' allows archive operations without user interaction.
    ''' </summary>
    Public Overridable Function Generico_CancellazioneRegPrimaNota(ByVal codditt As String, ByVal dataReg As Date, ByVal numReg As Integer) As Boolean

        Dim objBus As Utility.ClsBusSalvataggio = Nothing
        Try

            'Verifico se è presente il modulo di integrazione con Business
            If Not Me.IsModuloIntegrazioneAbilitato Or Not Me.IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then Return False

            'Creo le info di salvataggio per cercare un file in Bus
            objBus = New Utility.ClsBusSalvataggio

            ' The callee creates the key list, and it ends up in objBus.ListaInfoSalvataggio
            ' through the ByRef argument.
            If Not Generico_CancellazioneRegPrimaNota_CreaArrayValoriChiavi(codditt, dataReg, numReg, objBus.ListaInfoSalvataggio) Then Return False

            ' PRIMA_NOTA is the archive category whose entries are deleted with the key built
            ' above.
            If Not CancellaDati("PRIMA_NOTA", objBus) Then Return False

            Return True

        Catch ex As Exception
            GestException(ex)
        End Try

    End Function

    ''' <summary>
    ''' Builds a one-entry key list for an accounting entry: a principal ClsInfoSalvataggio on table
    ''' prinot with AziendaBusiness, codditt, pn_datreg and pn_numreg. Any list the caller passed in
    ''' is replaced, not appended to.
    ''' </summary>
    Public Overridable Function Generico_CancellazioneRegPrimaNota_CreaArrayValoriChiavi(ByVal codditt As String, _
                                                ByVal dataReg As Date, ByVal numReg As Integer, ByRef listaInformazioniSalvataggio As List(Of Utility.ClsInfoSalvataggio)) As Boolean
        Dim objInfo As Utility.ClsInfoSalvataggio = Nothing

        Try
            If Not Test_BusinessFile() Then Return False

            listaInformazioniSalvataggio = New List(Of Utility.ClsInfoSalvataggio)
            objInfo = New Utility.ClsInfoSalvataggio()
            objInfo.bPrincipale = True
            objInfo.TabellaGestionale = "prinot"
            objInfo.ListCampiValore = New Dictionary(Of String, String)
            objInfo.ListCampiValore.Add("AziendaBusiness", oApp.Db.Nome)
            objInfo.ListCampiValore.Add("codditt", codditt)
            ' The date is stored as dd/MM/yyyy text. The / is the current culture's date
            ' separator, so keys built under different culture settings can differ.
            objInfo.ListCampiValore.Add("pn_datreg", NTSCStr(Format(dataReg, "dd/MM/yyyy")))
            ' The number is stored as plain text, so 125 becomes "125".
            objInfo.ListCampiValore.Add("pn_numreg", NTSCStr(numReg))
            listaInformazioniSalvataggio.Add(objInfo)

            Return True

        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Builds a two-entry key list for changing an entry's references: the old date and number as
    ''' the principal entry, then the new date and number as a secondary one. In the signature the
    ''' new values come before the old ones, while the list puts the old key first.
    ''' </summary>
    Public Overridable Function Generico_CambioRiferimentiPrimaNota_CreaArrayValoriChiavi(ByRef listaInformazioniSalvataggio As List(Of Utility.ClsInfoSalvataggio), ByVal codditt As String, _
                                                ByVal nuovaDataReg As Date, ByVal nuovaNumReg As Integer, ByVal oldNumReg As Integer, ByVal oldDataReg As Date) As Boolean
        Dim objInfo As Utility.ClsInfoSalvataggio = Nothing

        Try
            If Not Test_BusinessFile() Then Return False

            listaInformazioniSalvataggio = New List(Of Utility.ClsInfoSalvataggio)
            objInfo = New Utility.ClsInfoSalvataggio()
            objInfo.bPrincipale = True
            objInfo.TabellaGestionale = "prinot"
            objInfo.ListCampiValore = New Dictionary(Of String, String)
            objInfo.ListCampiValore.Add("AziendaBusiness", oApp.Db.Nome)
            objInfo.ListCampiValore.Add("codditt", codditt)
            ' The old date and number identify the entries that are already archived.
            objInfo.ListCampiValore.Add("pn_datreg", NTSCStr(Format(oldDataReg, "dd/MM/yyyy")))
            objInfo.ListCampiValore.Add("pn_numreg", NTSCStr(oldNumReg))
            listaInformazioniSalvataggio.Add(objInfo)

            objInfo = New Utility.ClsInfoSalvataggio()
            ' The second entry has the same table and fields but carries the new date and number,
            ' marked with bPrincipale False.
            objInfo.bPrincipale = False
            objInfo.TabellaGestionale = "prinot"
            objInfo.ListCampiValore = New Dictionary(Of String, String)
            objInfo.ListCampiValore.Add("AziendaBusiness", oApp.Db.Nome)
            objInfo.ListCampiValore.Add("codditt", codditt)
            objInfo.ListCampiValore.Add("pn_datreg", NTSCStr(Format(nuovaDataReg, "dd/MM/yyyy")))
            objInfo.ListCampiValore.Add("pn_numreg", NTSCStr(nuovaNumReg))
            listaInformazioniSalvataggio.Add(objInfo)

            Return True

        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Builds the same one-entry key shape as
    ''' Generico_CancellazioneRegPrimaNota_CreaArrayValoriChiavi, but takes the list as the first
    ''' parameter, like the reference-change builder.
    ''' </summary>
    Public Overridable Function Generico_AggiornamentoRecordDaModificaRiferimentiPrimaNota_CreaArrayValoriChiavi(ByRef listaInformazioniSalvataggio As List(Of Utility.ClsInfoSalvataggio), ByVal codditt As String, _
                                         ByVal dataReg As Date, ByVal numReg As Integer) As Boolean
        Dim objInfo As Utility.ClsInfoSalvataggio = Nothing

        Try
            If Not Test_BusinessFile() Then Return False

            listaInformazioniSalvataggio = New List(Of Utility.ClsInfoSalvataggio)
            objInfo = New Utility.ClsInfoSalvataggio()
            objInfo.bPrincipale = True
            objInfo.TabellaGestionale = "prinot"
            objInfo.ListCampiValore = New Dictionary(Of String, String)
            objInfo.ListCampiValore.Add("AziendaBusiness", oApp.Db.Nome)
            objInfo.ListCampiValore.Add("codditt", codditt)
            objInfo.ListCampiValore.Add("pn_datreg", NTSCStr(Format(dataReg, "dd/MM/yyyy")))
            objInfo.ListCampiValore.Add("pn_numreg", NTSCStr(numReg))
            listaInformazioniSalvataggio.Add(objInfo)

            Return True

        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

#Region "DOCUMENTI DI MAGAZZINO - BARCODE GENERICI"

    ''' <summary>
    ''' Prints numeroBarcodeDaStampare generic barcodes, requesting each string from the SDK in a
    ''' separate call. A count of zero or less prints nothing.
    ''' </summary>
    Overridable Sub Generico_StampaBarcodeGenerico(numeroBarcodeDaStampare As Integer)

        Dim barcodeDaStampare As String = ""
        Dim errore As String = ""

        Try

            ' The SDK object must exist before the loop calls objSdk.
            If Not IstanziaOggettoSdk() Then Exit Sub

            For i As Integer = 0 To numeroBarcodeDaStampare - 1
                ' A fresh string is requested for every label. On the first SDK error the message
                ' is shown and the remaining labels are skipped.
                If Not objSdk.CosruisciStringaPerBarcode_Generica(barcodeDaStampare, errore) Then
                    GestMessaggi("", True, errore)
                    Exit Sub
                End If

                ' A failed print also stops the loop, and this method shows no message for it.
                If Not StampaBarcode(True, barcodeDaStampare, "", "") Then Exit Sub

            Next

        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

#End Region

#End Region

#Region "VISITE ISPETTIVE"
    ''' <summary>
    ''' Thin pass-through to ocldHhBusF, which sets bEsistente.
    ''' </summary>
    Public Overridable Function VisitaIspettiva_Esistenza(ByVal codditt As String, ByVal conto As Integer, ByVal anno As Integer, ByVal progressivo As Integer, ByRef bEsistente As Boolean) As Boolean
        Return ocldHhBusF.VisitaIspettiva_Esistenza(codditt, conto, anno, progressivo, bEsistente)
    End Function

    ''' <summary>
    ''' Archives the inspection visit identified by company, account, year and progressive number
    ''' under category VISITA_ISPETTIVA. The steps run in order: module checks, a check that the
    ''' visit is saved, key construction by CLEHHCRAR.VisitaIspettiva_CreazioneChiaviSalvataggio,
    ''' then InserimentoDaSdk, whose result is ignored.
    ''' </summary>
    Public Overridable Sub VisitaIspettiva_ArchiviazioneDaToolbar(ByVal codditt As String, ByVal conto As Integer, ByVal anno As Integer, ByVal progressivo As Integer)
        Dim objBus As Utility.ClsBusSalvataggio = Nothing
        Try
            Dim obj As CLESQVAFO = Entity
            'Verifico se è presente il modulo di integrazione con Business
            If Not Me.IsModuloIntegrazioneAbilitato Or Not Me.IsModuloArchiviazioneAbilitato Then Exit Sub

            ' Stops when the visit record does not exist yet. The check has already asked the user
            ' to save first.
            If Not VisitaIspettiva_TestEventiBusinessFilePossibili(codditt, conto, anno, progressivo) Then Exit Sub

            objBus = New Utility.ClsBusSalvataggio
            ' The keys go into objBus.ListaInfoSalvataggio through the ByRef argument.
            If Not CLEHHCRAR.VisitaIspettiva_CreazioneChiaviSalvataggio(oApp.Db.Nome, codditt, conto, anno, progressivo, objBus.ListaInfoSalvataggio) Then Exit Sub

            '------------------------------------------------------------------------------
            '               -- VISITA_ISPETTIVA - SALVATAGGIO

            Call InserimentoDaSdk("VISITA_ISPETTIVA", "", "*", "*", objBus)

        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when Test_BusinessFile passes and the visit record exists. A missing
    ''' record shows a message asking the user to save first.
    ''' </summary>
    Public Overridable Function VisitaIspettiva_TestEventiBusinessFilePossibili(ByVal codditt As String, ByVal conto As Integer, ByVal anno As Integer, ByVal progressivo As Integer) As Boolean
        Dim bEsistente As Boolean

        Try
            If Not Test_BusinessFile() Then Return False
            Dim obj As CLESQVAFO = Entity


            If Not VisitaIspettiva_Esistenza(codditt, conto, anno, progressivo, bEsistente) Then Return False
            If Not bEsistente Then
                GestMessaggi("", False, "Prima di effettuare l'operazione occorre salvare")
                Return False
            End If

            Return True

        Catch ex As Exception
            ' Exceptions are reported, and the result is False by default.
            GestException(ex)
        End Try

    End Function

#End Region

End Class
