Imports System.Data.OleDb
Imports SytaVan.CLN__STD
Imports System.Net.Mail
Imports SytaVan.CLEHHBUSF
Imports System.Reflection

Public Class CLEQQCLIU
    Inherits CLE__BASE

    Public oCldCliU As CLDQQCLIU
	Public ocleBusF As CLEHHBUSF = Nothing
	Public bDaConsoleImportazione As Boolean

	Public Const EVENTO_APERTURA_FILE_SBC As String = "hhntsp_apri_file_sbc"

    'routine standard chiamata dopo il New, utile per valorizzare variabili che devo settare prima di altre proprietà
    '************************************************************************************************
    Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
        Try
            ' The data-layer name is replaced before MyBase.Init so that the base creates
            ' BDQQCLIU. The next line relies on ocldBase being a CLDQQCLIU.
            If strNomeDal = "BD__BASE" Then strNomeDal = "BDQQCLIU"
            MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)
            oCldCliU = ocldBase
            oCldCliU.Init(oApp)

            Return True
        Catch ex As Exception
            ' When GestErrorCallThrow is False, the error becomes a remote event and the function
            ' falls through to its default return of False. The same pattern applies to every
            ' handler in this class.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
            End If
        End Try
    End Function

    Public Overridable Function Init_BusinessFile() As Boolean
        Try
            If Not ObjBusf.IsBusinessFileAggiornato() Then Return False
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
            End If
        End Try
    End Function

    ''' <summary>Aggiorna il database nella versione Business Data "lngVersioneData" 
    ''' corrispondente business entity "lngVersioneEntity".
    ''' </summary>
    Public Overridable Function AggiornaDatabaseBusiness(ByRef lProgRelease As Integer, ByRef lProgReleaseDll As Integer) As Boolean
        Return ObjBusf.AggiornaDatabaseBusiness(lProgRelease, lProgReleaseDll)
    End Function

    ''' <summary>Verifica se un altra dll è da aggiornare e in caso positivo restituisce il pash della nuova versione.</summary>
    Public Overridable Function VerificaVersioneDll(ByVal strNomeDll As String, ByVal strVersioneDll As String, ByRef strNuovaVersioneDll As String, ByRef bEseguiRiavvio As Boolean) As Boolean
        Return ObjBusf.VerificaVersioneDll(strNomeDll, strVersioneDll, strNuovaVersioneDll, bEseguiRiavvio)
    End Function

#Region "Istanzia Object Business File"
    Public Overridable ReadOnly Property ObjBusf() As CLEHHBUSF
        Get
            ' Each read of the property creates and initialises a new CLEHHBUSF. A creation
            ' failure throws instead of returning Nothing.
            If Not IstanziaObjBusf() Then Return Nothing Else Return ocleBusF
        End Get
    End Property

    Public Overridable Function IstanziaObjBusf() As Boolean
        Dim strErr As String = ""
        Dim obj As Object = Nothing

        If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "***", "BEHHBUSF", obj, strErr) Then
            Throw New NTSException(oApp.Tr(Me, 128607611686875000, "ERRORE in fase di creazione Entity BEHHBUSF:" & vbCrLf & _
                                                                               "|" & strErr & "|"))
        Else
            ocleBusF = CType(obj, CLEHHBUSF)
            '*** gestione errori
            RemoveHandler ocleBusF.RemoteEvent, AddressOf GestioneEccezioniBF
            AddHandler ocleBusF.RemoteEvent, AddressOf GestioneEccezioniBF
            '*** inizializzazione oggetto
            Call ocleBusF.Init(oApp, oScript, oCleComm)
            '*** aggancio le due entity, così ci potranno parlare
            ocleBusF.Entity = Me
            Return True
        End If
    End Function

    Public Overridable Sub GestioneEccezioniBF(ByVal sender As Object, ByRef e As NTSEventArgs)
        Select Case e.TipoEvento
            ' Events of type "IstanziaIntegrBF|" are swallowed. Every other event is forwarded to
            ' this entity's listeners.
            Case "IstanziaIntegrBF|"
            Case Else
                Call ThrowRemoteEvent(e)
        End Select
    End Sub

#End Region

#Region "METODI CUSTOM"
    ''' <summary> Legge dati dalla vista nella ditta e periodi richiesti </summary>
    Public Overridable Function LoadDati(ByVal strDitta As String, ByVal iDaConto As Integer, ByVal iAConto As Integer, ByVal strTipoCliente As String, ByVal strStato As String, ByRef ds As DataSet) As Boolean
        Dim bRes As Boolean = False
        Try
            'Leggo i dati prendendo solo la ditta corrente (ad ogni giro di contabilità)
            strDittaCorrente = strDitta
            If Not bDaConsoleImportazione Then
                bRes = oCldCliU.GetData(strDittaCorrente, iDaConto, iAConto, strTipoCliente, strStato, ds)
            Else
                ' The console-import source ignores the company, conto range, type and state
                ' filters.
                bRes = oCldCliU.GetDataDaImportatiInConsole(ds)
            End If

            If Not bRes Then Return False

            'Dopo aver letto i dati dal DB imposto anche i valori di default che prendo dal database
            oCldCliU.SetTableDefaultValueFromDB(strNomeTabella, ds)
            'Imposto i valori di default specifici lato client
            SetDefaultValue(ds)

            dsShared = ds
            'genericamente già da classe base, qui specificati per omogeneità ma potrebbero essere specializzati
            RemoveHandler dsShared.Tables(strNomeTabella).ColumnChanging, AddressOf Me.BeforeColUpdate
            RemoveHandler dsShared.Tables(strNomeTabella).ColumnChanged, AddressOf Me.AfterColUpdate
            AddHandler dsShared.Tables(strNomeTabella).ColumnChanging, AddressOf Me.BeforeColUpdate
            AddHandler dsShared.Tables(strNomeTabella).ColumnChanged, AddressOf Me.AfterColUpdate

            'ripristino la varibile che ha traccia dei cambiamenti
            bHasChanges = False

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
            End If
        End Try
    End Function
    'SoW pag 41
    Public Overrides Sub SetDefaultValue(ByRef ds As System.Data.DataSet)
        Try
            'impostazione default valori campi di testata 
            ds.Tables("HHNTSPJ_FE_AnagraExt").Columns("codditt").DefaultValue = strDittaCorrente
            '--------------------------------------
            'impostazione default valori campi di linea
            ds.Tables("HHNTSPJ_FE_AnagraExt").Columns("hh_conto").DefaultValue = 0
            ds.Tables("HHNTSPJ_FE_AnagraExt").Columns("xx_conto").DefaultValue = " "
            ds.Tables("HHNTSPJ_FE_AnagraExt").Columns("hh_destdiv").DefaultValue = 0
            ds.Tables("HHNTSPJ_FE_AnagraExt").Columns("xx_destdiv").DefaultValue = " "
            ds.Tables("HHNTSPJ_FE_AnagraExt").Columns("hh_coddest").DefaultValue = " "
            ds.Tables("HHNTSPJ_FE_AnagraExt").Columns("hh_tipo").DefaultValue = ""
            ' DateTime.Now is read once, when SetDefaultValue runs. Every row added afterwards
            ' gets the load time as its default, not its own creation time.
            ds.Tables("HHNTSPJ_FE_AnagraExt").Columns("hh_dataultimamodifica").DefaultValue = System.DateTime.Now

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
            End If
        End Try
    End Sub

    Public Overrides Sub BeforeColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim Res As String = ""
        Try
            ' An unchanged value is noted here so that AfterColUpdate skips it and does not set
            ' bHasChanges. Each column name is stored in upper case with a trailing ";", for
            ' example "HH_TIPO;".
            If ValoriUguali(e.ProposedValue.ToString, e.Row(e.Column.ColumnName).ToString) Then
                strPrevCelValue += e.Column.ColumnName.ToUpper & ";"
            Else
                'controlli base comuni a tutte le colonne, come lunghezza max della stringa, patch nomi tabelle ecc.
                If Not CheckCellaShort(e, Res) Then Throw New NTSException(Res)
                Dim nomeMetodo As String = "BeforeColUpdate_" & e.Column.ColumnName.ToLower
                'cerco nome impostato dall'utilizzatore
                Dim meth As MethodInfo = Me.GetType.GetMethod(nomeMetodo)
                If meth IsNot Nothing Then
                    'Poi viene lanciata la specializzazione se esiste
                    meth.Invoke(Me, New Object() {sender, e})
                End If
            End If

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
            End If
        End Try
    End Sub

    Public Overridable Sub BeforeColUpdate_hh_conto(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Dim strCliFor As String = "" : Dim dt As New DataTable
        Try
            If NTSCInt(e.ProposedValue) = 0 Then
                e.Row("xx_conto") = ""
            Else
                If Not ocldBase.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "Anagra", "N", strCliFor, dt) Or dt.Rows.Count = 0 Then
                    ' When the lookup fails or finds nothing, the conto is reset to 0 and the
                    ' proposed value is replaced with the stored one. The edit therefore ends at
                    ' 0, and the message is raised as an event, not thrown.
                    e.Row("hh_conto") = 0
                    e.ProposedValue = e.Row(e.Column.ColumnName)
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 0, "Codice conto non corretto.")))
                    Exit Sub
                End If

                'controllo tipo conto coerente style cliente o fornitore
                If dt.Rows(0)("an_tipo").ToString.ToUpper.Trim <> "C" And dt.Rows(0)("an_tipo").ToString.ToUpper.Trim <> "F" Then
                    e.ProposedValue = e.Row(e.Column.ColumnName)
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 0, "Il tipo di Conto NON VALIDO!" & vbCrLf & "Valori accettati: C, F")))
                    Exit Sub
                End If

                ' xx_codfis and xx_pariva are copied from the account here. TestPreSalva decides
                ' on them, so a row whose conto was never set through this handler has both empty
                ' and is rejected at save.
                e.Row("xx_conto") = strCliFor
                e.Row("xx_codfis") = NTSCStr(dt.Rows(0)("an_codfis")).Trim
                e.Row("xx_pariva") = NTSCStr(dt.Rows(0)("an_pariva")).Trim

            End If
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
            End If
        End Try
    End Sub
    Public Overridable Sub BeforeColUpdate_hh_destdiv(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Dim ss As String = "" : Dim dt As New DataTable
        Try
            If NTSCInt(e.ProposedValue) = 0 Then
                e.Row("xx_destdiv") = ""
            Else
                ' The destination lookup is scoped to the row's current hh_conto. Set the conto
                ' before the destination, otherwise valid destinations are refused.
                If Not ocldBase.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "DESTDIV", "N", ss, dt, NTSCStr(e.Row("hh_conto"))) Or dt.Rows.Count = 0 Then
                    e.Row("hh_destdiv") = 0
                    e.ProposedValue = e.Row(e.Column.ColumnName)
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 0, "Codice non corretto.")))
                    Exit Sub
                End If

                e.Row("xx_destdiv") = ss

            End If
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
            End If
        End Try
    End Sub
    Public Overridable Sub BeforeColUpdate_hh_pec_privato(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Try
            ' An empty or blank PEC is accepted without a format check, so the address can be
            ' cleared.
            If NTSCStr(e.ProposedValue).Trim <> "" Then
                If Not IsEmailValida(NTSCStr(e.ProposedValue)) Then
                    e.ProposedValue = e.Row("hh_pec_privato")
                    ThrowRemoteEvent(New NTSEventArgs("", "Indirizzo PEC in formato non valido"))
                End If
            End If

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
            End If
        End Try
    End Sub
    Public Overridable Sub BeforeColUpdate_hh_stato(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Try
            ' "C" cannot be entered by hand. At save, TestPreSalva also replaces a "C" state with
            ' xx_stato.
            If NTSCStr(e.ProposedValue).Trim = "C" Then
                e.ProposedValue = e.Row("hh_stato")
                ThrowRemoteEvent(New NTSEventArgs("", "Lo stato 'Non congruo' non è assegnabile!"))
            End If

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
            End If
        End Try
    End Sub
    Public Overridable Sub BeforeColUpdate_hh_tipo(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Try
            ' New rows start with hh_tipo = "" from SetDefaultValue. They cannot be set back to
            ' empty here, and TestPreSalva refuses to save them until P or A is chosen.
            If NTSCStr(e.ProposedValue).Trim = "" Then
                e.ProposedValue = e.Row("hh_tipo")
                ThrowRemoteEvent(New NTSEventArgs("", "Il tipo cliente 'Non definito' non è assegnabile!"))
            End If

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
            End If
        End Try
    End Sub

    Public Overridable Sub IS_ShowFileOnSbcBF(ByVal formRif As Object, ByVal strFileName As String)
        CLEHHBUSF.IS_ShowFileOnSbcBF(formRif, strFileName)
    End Sub

    Public Overridable Function IsEmailValida(ByVal email As String) As Boolean
        Try
            ' The MailAddress constructor throws on malformed or empty input. Any exception is
            ' turned into False, so this checks syntax only.
            Dim m As MailAddress = New MailAddress(email)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Overrides Sub AfterColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            'se ho notato che i valori tra DB e dataset sono uguali
            'esco senza fare niente ed imposto a true la varibile in questione

            'se ho notato che invece i valori sono diversi
            'continuo con il mio codice

            If strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
                ' This removes exactly one "NAME;" entry (name length + 1 for the semicolon),
                ' which is the entry BeforeColUpdate added for this same change. The flag is
                ' consumed, so the next real change to the column is treated as a change.
                strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.ToUpper.Length + 1)
            Else
                bHasChanges = True
                ' The GRIAGG argument is the table name and column name joined by "§", for example
                ' "HHNTSPJ_FE_AnagraExt§hh_tipo".
                ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName))
                e.Row.EndEdit()
                e.Row.EndEdit()
                Dim nomeMetodo As String = "AfterColUpdate_" & e.Column.ColumnName.ToLower
                'cerco nome impostato dall'utilizzatore 
                Dim meth As MethodInfo = Me.GetType.GetMethod(nomeMetodo)
                If meth IsNot Nothing Then
                    'Poi viene lanciata la specializzazione se esiste
                    meth.Invoke(Me, New Object() {sender, e})
                End If
            End If
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
            End If
        End Try
    End Sub

    'SoW pag 42

    Public Overrides Function TestPreSalva() As Boolean
        Dim i As Integer = 0
        Try
            ' Only added rows and the current version of modified rows are checked. Unchanged and
            ' deleted rows are not validated again.
            Dim rows() As DataRow = dsShared.Tables("HHNTSPJ_FE_AnagraExt").Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)

            ' The loop stops at the first failing row and returns False. Rows before it may
            ' already have had hh_coddest, hh_norecapiti or hh_pec_privato rewritten, even though
            ' nothing is saved.
            For i = 0 To rows.Length - 1
                If NTSCInt(rows(i)("hh_conto")) = 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 0, "Inserire un Conto cliente diverso da 0")))
                    Return False
                End If

                'Modifico le condizioni per la gestione dell'indicazione ESTERO:
                '"Verificare che l’utente non inserisca un Codice Dest. XXXXXXX per un Cliente senza partita IVA:
                'infatti se il Cliente non ha P.Iva è per forza italiano e quindi non può essere assegnato l’Estero.
                '(Eliminare quindi questo controllo; è previsto invece il controllo inverso cioè verificare che un
                'Cliente con P.Iva non Abbia un Cod.Dest.XXXXXXX) "
                If NTSCStr(rows(i).Item("hh_coddest")).Trim.ToUpper = "XXXXXXX" Then
                    'NOTA: Codice destinatario Estero non ammesso per soggetti italiani

                    'Controllo n° 13 (SOW)
                    rows(i)("hh_coddest") = rows(i)("hh_coddest").ToString.Trim.ToUpper

                    'Se un Cliente è Italiano, deve avere, alternativamente PIVA o CODFIS.
                    If NTSCStr(rows(i).Item("xx_codfis")).Trim.Length = 0 And _
                        NTSCStr(rows(i).Item("xx_pariva")).Trim.Length = 0 Then
                        ThrowRemoteEvent(New NTSEventArgs("", "Il Cliente deve avere il Codice Fiscale valorizzato"))
                        Return False
                    End If
                    'Modifica richiesta del 14/3/2012: verificare che esista almeno una delle due partite IVA
                ElseIf NTSCStr(rows(i).Item("xx_codfis")).Trim.Length = 0 And _
              NTSCStr(rows(i).Item("xx_pariva")).Trim.Length = 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", "Il Cliente deve avere valorizzato almeno uno tra Codice Fiscale e Partita Iva"))
                    Return False
                End If

                'SE IL CLIENTE E' PRIVATO...
                If NTSCStr(rows(i).Item("hh_tipo")) = "P" Then
                    '2) il campo Fatt.privati è una spunta: se non viene selezionata e il codice destinatario
                    '   non è di sette caratteri, impiegare come default il codice 0000000.
                    '   Se il Codice destinatario è invece valorizzato su 7 caratteri non nullo, è permesso che la 
                    '   spunta di Pubblica Amministrazione sia SELEZIONATA indipendentemente da COD. Fisc.
                    '   o PARTITA IVA. Se è valorizzato con meno di 7 caratteri segnalare l’errore e rifiutare il dato.

                    'Modifica n°9 richiesta via mail il 17/11/2011: Se il cliente è privato, impedire di selezionare Fatt.privati
                    'senza inserire il codice dest. (a meno che?): in questo modo il codice destinatario sarà obbligatorio in caso di PA;

                    'Modifica richiesta via mail del 14/03/2012:
                    'Verificare se si seleziona Fatt.Privati siano valorizzati: 
                    '1. Codice Dest. ; oppure
                    '2. Indirizzo Pec privati; oppure 
                    '3. No Recapiti
                    'Alla partenza tutti i Clienti Privati con Fatturazione ai Privati indicata devono avere
                    'una delle tre opzioni sopra indicate e quindi se non sono tutte e tre vuote è possibile salvare direttamente.

                    If NTSCStr(rows(i).Item("hh_coddest")).Trim = "" AndAlso _
                        NTSCStr(rows(i).Item("hh_pec_privato")) = "" AndAlso _
                        NTSCStr(rows(i).Item("hh_norecapiti")) = "N" Then
                        ThrowRemoteEvent(New NTSEventArgs("", "Indicare una delle seguneti opzioni: codice destinatario, indirizzo PEC o No recapiti"))
                        Return False

                    ElseIf NTSCStr(rows(i).Item("hh_coddest")).Trim.Length <> 7 And _
                     NTSCStr(rows(i).Item("hh_coddest")).Trim.Length > 0 Then
                        ThrowRemoteEvent(New NTSEventArgs("", "Non è possibile selezionare il campo Fatt.privati con un Codice Destinatario diverso da 7 caratteri."))
                        Return False

                        'Se pec è valorizzata, forzare automaticamente il cod. destinatario a 0000000 e 
                        'controllare che cod. desti. sia valorizzato e diverso da 0000000 quando pec è cancellato perché
                        'significherebbe che deve essere rifatto l'export degli xml.
                    ElseIf NTSCStr(rows(i).Item("hh_pec_privato")).Trim <> "" Then

                        If Not Me.IsEmailValida(NTSCStr(rows(i).Item("hh_pec_privato"))) Then
                            ThrowRemoteEvent(New NTSEventArgs("", "Il formato dell'indirizzo PEC non è valido."))
                            Return False
                        ElseIf NTSCStr(rows(i).Item("hh_coddest")).Trim.Length > 0 And _
                             NTSCStr(rows(i).Item("hh_coddest")).Trim <> "0000000" Then
                            ThrowRemoteEvent(New NTSEventArgs("", "Non è possibile impostare l'indirizzo PEC con un Codice Destinatario valorizzato e diverso da 0000000."))
                            Return False
                        Else

                            ' The code becomes "0000000" and No recapiti is cleared, so a PEC and
                            ' No recapiti never coexist on a saved private row.
                            rows(i).Item("hh_coddest") = "0000000"
                            '19) If pec_privato valorizzato, allora sbianco automaticamente il campo no recapiti
                            rows(i).Item("hh_norecapiti") = "N"
                        End If


                        'Gestione n°12 (vedi SOW):
                        'Verificare che se un Cliente è Privato e senza C.Fiscale non può selezionare la spunta di Non Ha Recapiti.
                        'Verificare che se un Cliente è Privato selezionando la spunta del No Recapiti non può indicare un Cod. Dest. diverso
                        'da 0000000.
                    ElseIf NTSCStr(rows(i).Item("hh_norecapiti")) = "S" Then
                        If NTSCStr(rows(i).Item("hh_coddest")).Trim.Length > 0 And _
                             NTSCStr(rows(i).Item("hh_coddest")).Trim <> "0000000" Then
                            ThrowRemoteEvent(New NTSEventArgs("", "Non è possibile selezionare No recapiti con un Codice Destinatario valorizzato e diverso da 0000000"))
                            Return False
                        ElseIf NTSCStr(rows(i).Item("xx_codfis")).Trim.Length = 0 And _
                        NTSCStr(rows(i).Item("xx_pariva")).Trim.Length = 0 Then
                            ThrowRemoteEvent(New NTSEventArgs("", "E' possibile selezionare No recapiti solo se almeno uno tra Codice Fiscale e Partita Iva sono valorizzati"))
                            Return False
                        Else
                            rows(i).Item("hh_coddest") = "0000000"
                        End If
                    ElseIf NTSCStr(rows(i).Item("hh_coddest")).Trim.Length <> 7 Or NTSCStr(rows(i).Item("hh_coddest")).Trim = "0000000" Then
                        ThrowRemoteEvent(New NTSEventArgs("", "Il Codice Destinatario deve essere composto da 7 caratteri e diverso da 0000000."))
                        Return False
                    End If

                    'SE IL CLIENTE E' AMMINISTRAZIONE PUBBLICA...
                ElseIf NTSCStr(rows(i).Item("hh_tipo")) = "A" Then

                    'Se Amm. Pubb. Codice Dest obbligatorio e di lunghezza 6 caratteri (non permesso 000000)
                    If NTSCStr(rows(i).Item("hh_coddest")).Trim.Length <> 6 Or NTSCStr(rows(i).Item("hh_coddest")).Trim = "000000" Then
                        ThrowRemoteEvent(New NTSEventArgs("", "Il Codice Destinatario deve essere composto da 6 caratteri e diverso da 000000."))
                        Return False
                    Else
                        'Se però la Fatturazione viene impostata ad Ammin Pubb i campi Non ha recapiti e andrebbero sbiancati
                        rows(i).Item("hh_norecapiti") = "N"
                        rows(i).Item("hh_pec_privato") = ""
                    End If

                Else
                    ThrowRemoteEvent(New NTSEventArgs("", "Selezionare il tipo cliente!"))
                    Return False
                End If


                'Codice Conto - Destinazione
                If dsShared.Tables("HHNTSPJ_FE_AnagraExt").Select("hh_conto = " & NTSCInt(rows(i).Item("hh_conto")).ToString & _
                     "  AND hh_destdiv = " & NTSCStr(rows(i).Item("hh_destdiv"))).Length > 1 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 0, "Codice Conto - Destinazione: già utilizzato")))
                    Return False
                End If

                'Se stato è C
                If NTSCStr(rows(i).Item("hh_stato")) = "C" Then
                    rows(i).Item("hh_stato") = rows(i).Item("xx_stato")
                End If
            Next

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
            End If
        End Try
    End Function

    Public Overrides Function Salva(ByVal bDelete As Boolean) As Boolean
        Dim bRes As Boolean = False
        Try
            If Not bDelete Then
                ' Validation runs only when bDelete is False. With bDelete True, the whole table
                ' is written unchecked, including pending added or modified rows.
                If Not TestPreSalva() Then
                    Salva = False : Exit Function
                End If
            End If


            ' A strActLog of "-1" selects the overload that also writes the activity log with its
            ' progressive number, object name and description.
            If strActLog <> "-1" Then
                bRes = ocldBase.ScriviTabellaSemplice(strDittaCorrente, strNomeTabella, dsShared.Tables(strNomeTabella))
            Else
                bRes = ocldBase.ScriviTabellaSemplice(strDittaCorrente, strNomeTabella, dsShared.Tables(strNomeTabella), strActLogProg, strActLogNomOggLog, strActLogDesLog)
            End If

            ' bHasChanges is cleared only when the write succeeded, so a failed save still counts
            ' as having pending changes.
            If bRes Then bHasChanges = False

            Salva = bRes
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
            End If

        End Try

    End Function

    Public Overridable Function Test_TableExist(ByVal sTab As String, ByVal bArcproc As Boolean) As Boolean
        Try
            Return oCldCliU.Test_TableExist(sTab, bArcproc)
        Catch ex As Exception
            ' Unlike the handlers above, these wrappers always rethrow, whatever
            ' GestErrorCallThrow returns.
            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError))
        End Try
    End Function
    Public Overridable Function EseguiImportDaAnagrafica() As Boolean
        Try
            Return oCldCliU.EseguiImportDaAnagrafica()
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError))
        End Try
    End Function
    Public Overridable Function AttivaDisattivaPrivati(ByVal strDitta As String, ByVal strAzione As String, ByVal strTipoCli As String) As Boolean
        Try
            Return oCldCliU.AttivaDisattivaPrivati(strDitta, strAzione, strTipoCli)
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError))
        End Try
    End Function
    Public Overridable Function SetNoRecapForAllNoCong(ByVal strDitta As String, ByVal strAzione As String, ByVal strTipoCli As String) As Boolean
        Try
            Return oCldCliU.SetNoRecapForAllNoCong(strDitta, strAzione, strTipoCli)
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError))
        End Try
    End Function
    Public Overridable Function GetCodiceDestNonValidi(ByVal strDitta As String, ByRef dttCodiciNonValidi As DataTable) As Boolean
        ' There is no error handling here, so exceptions from the data layer pass straight to the
        ' caller.
        Return oCldCliU.GetCodiceDestNonValidi(strDitta, dttCodiciNonValidi)
    End Function

#End Region

End Class
