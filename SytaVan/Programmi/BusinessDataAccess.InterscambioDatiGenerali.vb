' Writes data read from an electronic invoice (the FattElettr_1_2 types) into the HHNTSPJ_FE_*
' tables, keyed by the header id idDatiGenerali. It also inserts a row for a manually imported
' document and calls a stored procedure for an invoice id. Each method builds one SQL statement as
' text with the StandardConversions helpers and runs it through Execute, on the passed
' DbConnection where one is given. Child rows are numbered per header as max+1, either computed
' inside the INSERT or read first with OpenRecordset when the new key must also go into line rows
' inserted afterwards. Every method wraps its work in Try/Catch: on any exception it copies the
' message into the ByRef msg and returns False, so callers must test the Boolean result.
Imports System.IO
Imports System.Data.Common
Imports System.Xml.Serialization

Partial Public Class CLDHHBUSF
    Inherits CLD__BASE


    ''' <summary>
    ''' Inserts one HHNTSPJ_FE_TestMag row for a manually imported document, so the value list must
    ''' stay aligned one to one with the column list. tipork fills both hh_tipork and hh_tipoDoc,
    ''' and hh_anno takes the year part of dataDoc. ragSociale goes to hh_xxconto_des, numero to
    ''' hh_num_fatt_manuale and esito to hh_note. Unlike the Insert_ methods, Execute is called here
    ''' without a connection argument.
    ''' </summary>
    Public Overridable Function ImportManualeDocumento(ByVal idDatiGenerali As Integer, _
                                                       ByVal idBusinessFile As Integer, _
                                                       ByVal codditt As String, _
                                                       ByVal tipork As String, _
                                                       ByVal dataDoc As Date, _
                                                       ByVal codFiscale As String,
                                                       ByVal partitaIva As String,
                                                       ByVal ragSociale As String,
                                                       ByVal numero As String,
                                                       ByVal serie As String,
                                                       ByVal numDoc As Integer,
                                                       ByVal importoDoc As Decimal,
                                                       ByVal conto As Integer,
                                                       ByVal esito As String, _
                                                       ByRef msg As String) As Boolean

        Dim strSQL As String = ""
        Try

            ' Text goes through CStrSQL, integers through NTSCInt, the amount through CDblSQL and
            ' the date through CDataSQL. The two ids and the year are appended as bare numbers.
            strSQL = "INSERT INTO HHNTSPJ_FE_TestMag (hh_Id_DatiGenerali, hh_Id_BusinessFile, codditt, hh_tipork, hh_serie, hh_numdoc, hh_anno, hh_xxdatdoc, hh_xxcodfis, hh_xxpiva, hh_xxconto_des, hh_num_fatt_manuale, hh_xxconto, hh_note, hh_xxtotdoc, hh_tipoDoc ) VALUES ( " &
                     idDatiGenerali & "," & _
                     idBusinessFile & "," & _
                     StandardConversions.CStrSQL(codditt) & "," & _
                     StandardConversions.CStrSQL(tipork) & "," & _
                     StandardConversions.CStrSQL(serie) & "," & _
                     StandardConversions.NTSCInt(numDoc) & "," & _
                     dataDoc.Year & "," & _
                     StandardConversions.CDataSQL(dataDoc) & "," & _
                    StandardConversions.CStrSQL(codFiscale) & "," & _
                    StandardConversions.CStrSQL(partitaIva) & "," & _
                    StandardConversions.CStrSQL(ragSociale) & "," & _
                    StandardConversions.CStrSQL(numero) & "," & _
                    StandardConversions.NTSCInt(conto) & "," & _
                     StandardConversions.CStrSQL(esito) & "," & _
                     StandardConversions.CDblSQL(importoDoc) & "," & _
                     StandardConversions.CStrSQL(tipork) & ")"

            Me.Execute(strSQL)

            Return True
        Catch ex As Exception
            ' msg is written only on failure; after a success it keeps whatever the caller passed
            ' in, so read it only after a False result.
            msg = ex.Message
            Return False
        End Try

    End Function


    ''' <summary>
    ''' Passes the whole job for idDatiGenerali to the stored procedure dbo.SP_HHNTSPJ_FE_fcancella
    ''' and touches no table directly. Which rows change is decided by the procedure, not by this
    ''' code.
    ''' </summary>
    Public Overridable Function CancellazioneFatturaInBusiness(ByVal idDatiGenerali As Integer, _
                                                       ByRef msg As String) As Boolean

        Dim strSQL As String = ""
        Try

            ' The id is an Integer, so it is appended as a bare numeric argument with no quoting.
            strSQL = "EXEC dbo.SP_HHNTSPJ_FE_fcancella " & idDatiGenerali

            Me.Execute(strSQL)

            Return True
        Catch ex As Exception
            msg = ex.Message
            Return False
        End Try

    End Function


    ''' <summary>
    ''' Stores one pension-fund block for the header. It caps the two percentage fields, turns
    ''' unspecified enum values into SQL NULL, and then runs a single INSERT ... SELECT.
    ''' </summary>
    Public Overridable Function Insert_DatiCassaPrevedenziale(ByVal objDatiCassapRev As FattElettr_1_2.DatiCassaPrevidenzialeType, ByVal conn As DbConnection, ByVal idDatiGenerali As Integer, ByRef msg As String) As Boolean

        Dim strSQL As String = ""
        ' alCassaPerm and iva hold the capped copies, so the source object is left unchanged.
        Dim alCassaPerm As Decimal = 0
        Dim iva As Decimal = 0
        Dim npNatura As String = "NULL"
        Dim npRitenuta As String = "NULL"

        Try

            ' Only the upper bound is applied: an AlCassa of 150 is stored as 100, 22.5 is kept,
            ' and a negative value passes through unchanged.
            If objDatiCassapRev.AlCassa > 100 Then
                'Devo troncare il valore a 100 perchè a DB uso decm(5,2) quindi il valore massimo è 999.99
                'Ma inviando a fd33 un valore troppo alto, il problema di incapsula si ripresenta
                alCassaPerm = 100
            Else
                alCassaPerm = objDatiCassapRev.AlCassa
            End If

            ' The VAT rate gets the same upper cap: 120 becomes 100, and 22 stays 22.
            If objDatiCassapRev.AliquotaIVA > 100 Then
                'Ma inviando a fd33 un valore troppo alto, il problema di incapsula si ripresenta
                'Devo troncare il valore a 100 perchè a DB uso decm(5,2) quindi il valore massimo è 999.99
                iva = 100
            Else
                iva = objDatiCassapRev.AliquotaIVA
            End If

            ' When the enum is unspecified, npNatura keeps the unquoted literal NULL, so the
            ' column gets SQL NULL rather than empty text. Otherwise the enum is turned into text
            ' with NTSCStr and quoted.
            If objDatiCassapRev.Natura <> 0 Then ' 0 è il valore no specificato, usato in fase di parsing
                npNatura = StandardConversions.CStrSQL(StandardConversions.NTSCStr(objDatiCassapRev.Natura))
            End If

            If objDatiCassapRev.Ritenuta <> 0 Then ' 0 è il valore no specificato, usato in fase di parsing
                npRitenuta = StandardConversions.CStrSQL(StandardConversions.NTSCStr(objDatiCassapRev.Ritenuta))
            End If


            ' An aggregate SELECT without GROUP BY returns exactly one row even when the header
            ' has no fund rows yet. max is then NULL, isnull turns it into 0, and the first row
            ' gets ID 1; with IDs 1 and 2 already present, the new row gets 3. The key is numbered
            ' per ID_DatiGenerali, not across the whole table.
            strSQL = "INSERT INTO HHNTSPJ_FE_DatiCassaPrev( " +
                     "ID_DatiGenerali, " +
                     "ID_DatiCassaPrevidenziale, " +
                     "TipoCassa, " +
                     "AlCassa, " +
                     "ImportoContributoCassa, " +
                     "ImponibileCassa, " +
                              "AliquotaIVA, " +
                              "Ritenuta, " +
                     "Natura, " +
                     "RiferimentoAmministrazione " +
                     ") " +
                     "SELECT " & idDatiGenerali & ", " +
                     "isnull(max([ID_DatiCassaPrevidenziale]),0) + 1, " &
                     StandardConversions.CStrSQL(StandardConversions.NTSCStr(objDatiCassapRev.TipoCassa)) & "," &
                     StandardConversions.CDblSQL(alCassaPerm) & "," &
                     StandardConversions.CDblSQL(StandardConversions.NTSCDec(objDatiCassapRev.ImportoContributoCassa)) & "," &
                     StandardConversions.CDblSQL(StandardConversions.NTSCDec(objDatiCassapRev.ImponibileCassa)) & "," &
                     StandardConversions.CDblSQL(iva) & "," &
                     npRitenuta & "," &
                     npNatura & "," &
                     StandardConversions.CStrSQL(StandardConversions.NTSCStr(objDatiCassapRev.RiferimentoAmministrazione)) &
                     " FROM HHNTSPJ_FE_DatiCassaPrev WHERE ID_DatiGenerali = " & idDatiGenerali


            ' The second argument of Execute is left at its default, and conn runs the statement
            ' on the caller's connection.
            Me.Execute(strSQL, , conn)

            Return True
        Catch ex As Exception
            msg = ex.Message
            Return False
        End Try

    End Function


    ''' <summary>
    ''' Stores one header-level discount or surcharge using the same per-header max+1 numbering as
    ''' the fund insert. Percentuale is capped from above only (250 becomes 100), and Tipo is stored
    ''' as text through NTSCStr.
    ''' </summary>
    Public Overridable Function Insert_ScontiMaggiorazioneTesta(ByVal objScontoMaggiorazione As FattElettr_1_2.ScontoMaggiorazioneType, ByVal conn As DbConnection, ByVal idDatiGenerali As Integer, ByRef msg As String) As Boolean

        Dim strSQL As String = ""
        Dim percentualePerm As Decimal = 0
        Try

            If objScontoMaggiorazione.Percentuale > 100 Then
                'Devo troncare il valore a 100 perchè a DB uso decm(5,2) quindi il valore massimo è 999.99
                'Ma inviando a fd33 un valore troppo alto, il problema di incapsula si ripresenta
                percentualePerm = 100
            Else
                percentualePerm = objScontoMaggiorazione.Percentuale
            End If
            strSQL = "INSERT INTO HHNTSPJ_FE_ScontoMaggTesta (ID_DatiGenerali,ID_ScontoMaggiorazioneTesta,Tipo,Percentuale,Importo) " +
                     "SELECT " & idDatiGenerali & ", " +
                      "isnull(max([ID_ScontoMaggiorazioneTesta]),0) + 1, " &
                      StandardConversions.CStrSQL(StandardConversions.NTSCStr(objScontoMaggiorazione.Tipo)) & "," &
                      StandardConversions.CDblSQL(percentualePerm) & "," &
                      StandardConversions.CDblSQL(StandardConversions.NTSCDec(objScontoMaggiorazione.Importo)) & " FROM HHNTSPJ_FE_ScontoMaggTesta WHERE ID_DatiGenerali = " & idDatiGenerali

            Me.Execute(strSQL, , conn)
            Return True

        Catch ex As Exception
            msg = ex.Message
            Return False
        End Try

    End Function


    ''' <summary>
    ''' Stores one free-text causale for the header. Null, empty or blank text inserts nothing but
    ''' still returns True, so callers can pass every causale without filtering it first.
    ''' </summary>
    Public Overridable Function Insert_Causale(ByVal causale As String, ByVal conn As DbConnection, ByVal idDatiGenerali As Integer, ByRef msg As String) As Boolean
        Dim strSQL As String = ""
        Try
            If Not String.IsNullOrEmpty(causale) AndAlso causale.Trim <> "" Then
                'Per problemi di visualizzazione con BN, gestisco eventuali caratteri di A Capo nella causale con uno spazio
                causale = causale.Replace(Environment.NewLine, " ")

                ' Numbering is per header: a third causale for the same idDatiGenerali gets
                ' ID_Causali 3.
                strSQL = "INSERT INTO HHNTSPJ_FE_Causali(ID_DatiGenerali, ID_Causali, Causale) " +
                         "SELECT " & idDatiGenerali & ", " +
                               "isnull(max([ID_Causali]),0) + 1, " &
                               StandardConversions.CStrSQL(StandardConversions.NTSCStr(causale)) &
                               " FROM HHNTSPJ_FE_Causali WHERE ID_DatiGenerali = " & idDatiGenerali

                Me.Execute(strSQL, , conn)
            End If
            Return True

        Catch ex As Exception
            msg = ex.Message
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Shared by five kinds of linked document: contracts, conventions, linked invoices, purchase
    ''' orders and receipts. tabella selects the header table, its key column, the matching
    ''' line-reference table and that table's key. The header row is inserted first, then each line
    ''' reference is written under it.
    ''' </summary>
    Public Overridable Function Insert_DocumentiCollegati(ByVal objDocumentiCollegati As FattElettr_1_2.DatiDocumentiCorrelatiType, _
                                                          ByVal conn As DbConnection, _
                                                          ByVal idDatiGenerali As Integer, tabella As NomiTabelle, _
                                                          ByRef msg As String) As Boolean

        Dim strSQL As String = ""
        Dim dataDoc As String = "NULL"
        Dim nomeTabella As String = ""
        Dim nomeCampoChiave As String = ""
        Dim nomeTabellaLinea As String = ""
        Dim nomeCampoChiaveLinea As String = ""
        Dim idTabella As Integer = 0

        Try
            ' A NomiTabelle value that matches no Case leaves all four names empty. The SELECT
            ' below then names no table or column, the database call raises, and the method
            ' returns False from the Catch.
            Select Case tabella
                Case NomiTabelle.Contratti
                    nomeTabella = "HHNTSPJ_FE_DatiContratto"
                    nomeCampoChiave = "ID_DatiContratto"

                    nomeTabellaLinea = "HHNTSPJ_FE_RifNuLinContr"
                    nomeCampoChiaveLinea = "ID_RifNumeroLineaContr"

                Case NomiTabelle.Convenzioni
                    nomeTabella = "HHNTSPJ_FE_DatiConvenzione"
                    nomeCampoChiave = "ID_DatiConvenzione"

                    nomeTabellaLinea = "HHNTSPJ_FE_RifNuLinConv"
                    nomeCampoChiaveLinea = "ID_RifNumeroLineaConv"

                Case NomiTabelle.FattureCollegate
                    nomeTabella = "HHNTSPJ_FE_DatiFattureColl"
                    nomeCampoChiave = "ID_DatiFattureCollegate"

                    nomeTabellaLinea = "HHNTSPJ_FE_RifNuLinDtFtCol"
                    nomeCampoChiaveLinea = "ID_RifNumeroLineaDatiFtCol"

                Case NomiTabelle.Ordini
                    nomeTabella = "HHNTSPJ_FE_DatiOrdineAcq"
                    nomeCampoChiave = "ID_DatiOrdineAcquisto"

                    nomeTabellaLinea = "HHNTSPJ_FE_RifNuLinOrdAcq"
                    nomeCampoChiaveLinea = "ID_RifNumeroLineaOrdAcq"

                Case NomiTabelle.Ricezione
                    nomeTabella = "HHNTSPJ_FE_DatiRicezione"
                    nomeCampoChiave = "ID_DatiRicezione"

                    nomeTabellaLinea = "HHNTSPJ_FE_RifNuLinDatiRic"
                    nomeCampoChiaveLinea = "ID_RifNumeroLineaDatiRic"
            End Select


            ' The next key is read before the INSERT instead of being computed inside it, because
            ' the same idTabella must be handed to every line-reference row. For a header with no
            ' rows yet, the query returns 1.
            strSQL = "SELECT  isnull(max(" & nomeCampoChiave & "),0) + 1 as id FROM " & nomeTabella & " WHERE ID_DatiGenerali = " & idDatiGenerali
            Dim dt As DataTable = Me.OpenRecordset(strSQL, , conn)
            ' The aggregate query yields one row, so this is the normal path; idTabella stays 0
            ' only if no row comes back.
            If dt.Rows.Count > 0 Then
                idTabella = StandardConversions.NTSCInt(dt.Rows(0)("id"))
            End If

            ' An unset Data (equal to its type's default) leaves dataDoc as the unquoted NULL
            ' literal; otherwise CDataSQL formats the date.
            If objDocumentiCollegati.Data <> Nothing Then
                dataDoc = StandardConversions.CDataSQL(objDocumentiCollegati.Data)
            End If

            ' Table and key names are pasted into the statement text, and they come only from the
            ' fixed strings set in the Select Case above.
            strSQL = "INSERT INTO " & nomeTabella & "(ID_DatiGenerali, " & nomeCampoChiave & ", IdDocumento, Data, NumItem, CodiceCommessaConvenzione, CodiceCUP, CodiceCIG) " +
                     "VALUES (" & idDatiGenerali & ", " & idTabella & "," & StandardConversions.CStrSQL(StandardConversions.NTSCStr(objDocumentiCollegati.IdDocumento)) & "," &
                     dataDoc & "," &
                     StandardConversions.CStrSQL(StandardConversions.NTSCStr(objDocumentiCollegati.NumItem)) & "," &
                     StandardConversions.CStrSQL(StandardConversions.NTSCStr(objDocumentiCollegati.CodiceCommessaConvenzione)) & "," &
                     StandardConversions.CStrSQL(StandardConversions.NTSCStr(objDocumentiCollegati.CodiceCUP)) & "," &
                     StandardConversions.CStrSQL(StandardConversions.NTSCStr(objDocumentiCollegati.CodiceCIG)) &
                     ")"

            ' The header row is written before its lines, so every line row refers to an idTabella
            ' that is already stored.
            Me.Execute(strSQL, , conn)

            ' RiferimentoNumeroLinea is optional: Nothing means no line rows. Otherwise each
            ' element becomes one row, and repeated values are not removed here.
            If objDocumentiCollegati.RiferimentoNumeroLinea IsNot Nothing Then
                For i As Integer = 0 To objDocumentiCollegati.RiferimentoNumeroLinea.Length - 1
                    ' The first failing line stops the loop and returns False, with msg set by the
                    ' callee. The header row and any earlier lines written by this call stay in
                    ' place.
                    If Not Insert_DocumentiCollegati_RifLinea(objDocumentiCollegati.RiferimentoNumeroLinea(i), conn, idDatiGenerali, idTabella, nomeCampoChiave, nomeTabellaLinea, nomeCampoChiaveLinea, msg) Then
                        Return False
                    End If
                Next
            End If

            Return True
        Catch ex As Exception
            msg = ex.Message
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Writes one line reference under a linked-document header. idTabella in column chiaveTabella
    ''' identifies the parent, and the line key is numbered max+1 within that parent. For example,
    ''' if the parent already has line keys 1 and 2, the new line gets 3.
    ''' </summary>
    Public Overridable Function Insert_DocumentiCollegati_RifLinea(ByVal RiferimentoNumeroLinea As String,
                                                                   ByVal conn As DbConnection, ByVal idDatiGenerali As Integer, _
                                                                   ByVal idTabella As Integer, _
                                                                   ByVal chiaveTabella As String, _
                                                                   ByVal nomeTabellaLinea As String, _
                                                                   ByVal chiaveTabellaLinea As String, _
                                                                   ByRef msg As String) As Boolean

        Dim strSQL As String = ""

        Try


            ' Both WHERE conditions limit the numbering to one parent; without the key filter,
            ' lines would be numbered across all linked documents of the header.
            strSQL = "INSERT INTO " & nomeTabellaLinea & "(ID_DatiGenerali," & chiaveTabella & "," & chiaveTabellaLinea & ",RiferimentoNumeroLinea) " +
                     "SELECT " & idDatiGenerali & "," & idTabella & ", " +
                          "isnull(max(" & chiaveTabellaLinea & "),0) + 1, " &
                          StandardConversions.CStrSQL(StandardConversions.NTSCStr(RiferimentoNumeroLinea)) &
                          " FROM " & nomeTabellaLinea & " WHERE ID_DatiGenerali = " & idDatiGenerali & " AND " & chiaveTabella & " = " & idTabella


            Me.Execute(strSQL, , conn)

            Return True

        Catch ex As Exception
            msg = ex.Message
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Stores one SAL phase reference for the header. RiferimentoFase is converted with NTSCInt and
    ''' kept within 0..999, so 1500 becomes 999, -3 becomes 0 and 12 stays 12.
    ''' </summary>
    Public Overridable Function Insert_DatiSAL(ByVal objDatiSAL As FattElettr_1_2.DatiSALType, ByVal conn As DbConnection, ByVal idDatiGenerali As Integer, ByRef msg As String) As Boolean
        Dim strSQL As String = ""
        Dim idDatiSal As Integer = 0
        Try


            idDatiSal = StandardConversions.NTSCInt(objDatiSAL.RiferimentoFase)
            'Questo controllo è stato inserito per evitare errori di conversione su FD21
            If idDatiSal > 999 Then
                idDatiSal = 999
            ElseIf idDatiSal < 0 Then
                idDatiSal = 0
            End If

            ' The clamped phase is written as a bare number, and ID_DatiSal is numbered per
            ' header.
            strSQL = "INSERT INTO HHNTSPJ_FE_DatiSAL(ID_DatiGenerali, ID_DatiSal, RiferimentoFase) " +
                    "SELECT " & idDatiGenerali & ", " +
                          "isnull(max(ID_DatiSal),0) + 1, " &
                          idDatiSal & " FROM HHNTSPJ_FE_DatiSAL WHERE ID_DatiGenerali = " & idDatiGenerali

            Me.Execute(strSQL, , conn)
            Return True

        Catch ex As Exception
            msg = ex.Message
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Inserts a DDT row with a next id read beforehand, then one detail row for each distinct line
    ''' reference under that id.
    ''' </summary>
    Public Overridable Function Insert_DatiDDT(ByVal objDatiDTT As FattElettr_1_2.DatiDDTType, ByVal conn As DbConnection, ByVal idDatiGenerali As Integer, ByRef msg As String) As Boolean

        Dim strSQL As String = ""
        Dim idDatiDDT As Integer = 0
        Try

            ' The id is read before the INSERT because idDatiDDT is also passed to each detail
            ' row.
            strSQL = "SELECT  isnull(max(ID_DatiDDT),0) + 1 as id FROM HHNTSPJ_FE_DatiDDT WHERE ID_DatiGenerali = " & idDatiGenerali
            Dim dtDatiDDT As DataTable = Me.OpenRecordset(strSQL, , conn)
            If dtDatiDDT.Rows.Count > 0 Then
                idDatiDDT = StandardConversions.NTSCInt(dtDatiDDT.Rows(0)("id"))
            End If

            ' DataDDT always goes through NTSCDate and CDataSQL, so unlike the optional dates
            ' elsewhere it is never written as NULL here.
            strSQL = "INSERT INTO HHNTSPJ_FE_DatiDDT(ID_DatiGenerali, ID_DatiDDT, NumeroDDT, DataDDT) " +
                     "VALUES ( " & idDatiGenerali & ", " & idDatiDDT & ", " &
                     StandardConversions.CStrSQL(StandardConversions.NTSCStr(objDatiDTT.NumeroDDT)) & ", " &
                     StandardConversions.CDataSQL(StandardConversions.NTSCDate(objDatiDTT.DataDDT)) & ")"

            Me.Execute(strSQL, , conn)

            If objDatiDTT.RiferimentoNumeroLinea IsNot Nothing Then
                ' Distinct drops repeated references, so {"3","5","3"} becomes {"3","5"}. Detail
                ' rows of one DDT share ID_DatiDDT_Dett and differ only in RiferimentoNumeroLinea.
                ' The comparison is on the raw strings before conversion, so "3" and "03" are both
                ' kept.
                Dim righeDistinte As String() = objDatiDTT.RiferimentoNumeroLinea.Distinct().ToArray()
                For i As Integer = 0 To righeDistinte.Length - 1
                    ' On the first failure, the DDT row and any detail rows already written stay
                    ' in place, and False is returned.
                    If Not Insert_DatiDDTDett(righeDistinte(i), conn, idDatiGenerali, idDatiDDT, msg) Then
                        Return False
                    End If
                Next
            End If

            Return True
        Catch ex As Exception
            msg = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes one DDT detail row. ID_DatiDDT_Dett receives the parent's idDatiDtt directly rather
    ''' than a max+1 value. The line number is clamped to 0..9999, so 12000 becomes 9999 and -1
    ''' becomes 0.
    ''' </summary>
    Public Overridable Function Insert_DatiDDTDett(ByVal RiferimentoNumeroLinea As String, ByVal conn As DbConnection, ByVal idDatiGenerali As Integer, ByVal idDatiDtt As Integer, ByRef msg As String) As Boolean

        Dim strSQL As String = ""
        Dim NumeroLinea As Integer = 0
        Try

            NumeroLinea = StandardConversions.NTSCInt(RiferimentoNumeroLinea)
            If NumeroLinea > 9999 Then
                'Devo troncare il valore a 9999 perchè a FD è campo numerico lungo 4
                NumeroLinea = 9999
            ElseIf NumeroLinea < 0 Then
                NumeroLinea = 0
            End If

            strSQL = "INSERT INTO HHNTSPJ_FE_DatiDDT_Dett(ID_DatiGenerali, ID_DatiDDT_Dett, RiferimentoNumeroLinea) " +
                     "VALUES ( " & idDatiGenerali & ", " & idDatiDtt & ", " & NumeroLinea & ")"

            Me.Execute(strSQL, , conn)

            Return True
        Catch ex As Exception
            msg = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Collects transport data from optional sub-objects into locals, then writes a single row with
    ''' per-header numbering. Missing carrier or delivery-address data leaves the text locals empty,
    ''' so empty text is written. Missing dates and a missing number of packages stay as the
    ''' unquoted NULL literal.
    ''' </summary>
    Public Overridable Function Insert_DatiTrasporto(ByVal objDatiTrasporto As FattElettr_1_2.DatiTrasportoType, ByVal conn As DbConnection, ByVal idDatiGenerali As Integer, ByRef msg As String) As Boolean

        Dim strSQL As String = ""
        Dim dataOraRit As String = "NULL"
        Dim dataInzTr As String = "NULL"
        Dim dataOraCons As String = "NULL"

        Dim iPaese As String = ""
        Dim iCod As String = ""
        Dim rsName As String = ""
        Dim nome As String = ""
        Dim cognome As String = ""

        Dim numLicGuida As String = ""

        Dim titolo As String = ""
        Dim dagCod As String = ""

        Dim iFisc As String = ""

        Dim indirizzo As String = ""
        Dim numeroCivico As String = ""
        Dim cap As String = ""
        Dim comune As String = ""
        Dim provincia As String = ""
        Dim nazione As String = ""
        Dim numColliCor As String = "NULL"

        Try

            ' Each of the three dates is formatted only when it differs from its type's default;
            ' otherwise its column gets SQL NULL.
            If objDatiTrasporto.DataOraRitiro <> Nothing Then
                dataOraRit = StandardConversions.CDataSQL(objDatiTrasporto.DataOraRitiro)
            End If

            If objDatiTrasporto.DataInizioTrasporto <> Nothing Then
                dataInzTr = StandardConversions.CDataSQL(objDatiTrasporto.DataInizioTrasporto)
            End If

            If objDatiTrasporto.DataOraConsegna <> Nothing Then
                dataOraCons = StandardConversions.CDataSQL(objDatiTrasporto.DataOraConsegna)
            End If

            If objDatiTrasporto.DatiAnagraficiVettore IsNot Nothing Then
                ' The VAT identifier is optional inside the carrier block; when it is absent,
                ' iPaese and iCod stay empty.
                If objDatiTrasporto.DatiAnagraficiVettore.IdFiscaleIVA IsNot Nothing Then
                    iPaese = StandardConversions.NTSCStr(objDatiTrasporto.DatiAnagraficiVettore.IdFiscaleIVA.IdPaese)
                    iCod = StandardConversions.NTSCStr(objDatiTrasporto.DatiAnagraficiVettore.IdFiscaleIVA.IdCodice)
                End If

                iFisc = StandardConversions.NTSCStr(objDatiTrasporto.DatiAnagraficiVettore.CodiceFiscale)

                ' Items and ItemsElementName are parallel arrays: entry k of ItemsElementName says
                ' which field Items(k) holds. A company name fills rsName, a person fills nome and
                ' cognome, other kinds are ignored, and a repeated kind keeps its last value.
                For k As Integer = 0 To objDatiTrasporto.DatiAnagraficiVettore.Anagrafica.ItemsElementName.Length - 1
                    If objDatiTrasporto.DatiAnagraficiVettore.Anagrafica.ItemsElementName(k) = FattElettr_1_2.ItemsChoiceType3.Denominazione Then
                        rsName = StandardConversions.NTSCStr(objDatiTrasporto.DatiAnagraficiVettore.Anagrafica.Items(k))
                    ElseIf objDatiTrasporto.DatiAnagraficiVettore.Anagrafica.ItemsElementName(k) = FattElettr_1_2.ItemsChoiceType3.Nome Then
                        nome = StandardConversions.NTSCStr(objDatiTrasporto.DatiAnagraficiVettore.Anagrafica.Items(k))
                    ElseIf objDatiTrasporto.DatiAnagraficiVettore.Anagrafica.ItemsElementName(k) = FattElettr_1_2.ItemsChoiceType3.Cognome Then
                        cognome = StandardConversions.NTSCStr(objDatiTrasporto.DatiAnagraficiVettore.Anagrafica.Items(k))
                    End If
                Next

                titolo = StandardConversions.NTSCStr(objDatiTrasporto.DatiAnagraficiVettore.Anagrafica.Titolo)
                dagCod = StandardConversions.NTSCStr(objDatiTrasporto.DatiAnagraficiVettore.Anagrafica.CodEORI)

                numLicGuida = StandardConversions.NTSCStr(objDatiTrasporto.DatiAnagraficiVettore.NumeroLicenzaGuida)
            End If

            If objDatiTrasporto.IndirizzoResa IsNot Nothing Then
                indirizzo = StandardConversions.NTSCStr(objDatiTrasporto.IndirizzoResa.Indirizzo)
                numeroCivico = StandardConversions.NTSCStr(objDatiTrasporto.IndirizzoResa.NumeroCivico)
                cap = StandardConversions.NTSCStr(objDatiTrasporto.IndirizzoResa.CAP)
                comune = StandardConversions.NTSCStr(objDatiTrasporto.IndirizzoResa.Comune)
                provincia = StandardConversions.NTSCStr(objDatiTrasporto.IndirizzoResa.Provincia)
                nazione = StandardConversions.NTSCStr(objDatiTrasporto.IndirizzoResa.Nazione)
            End If

            ' For example, 12000 becomes "9999", -2 becomes "0" and 40 becomes "40". The result is
            ' concatenated unquoted because it holds either a number or NULL.
            If objDatiTrasporto.NumeroColli <> Nothing Then
                'Questo controllo è stato inserito perchè se numcolli ha un valore superiore a 99999, genera un'errore di conversione e non registra il file
                If StandardConversions.NTSCInt(objDatiTrasporto.NumeroColli) > 9999 Then
                    'Devo troncare il valore a 9999 perchè a FD è campo numerico lungo 4
                    numColliCor = "9999"
                ElseIf StandardConversions.NTSCInt(objDatiTrasporto.NumeroColli) < 0 Then
                    numColliCor = "0"
                Else
                    numColliCor = CStr(StandardConversions.NTSCInt(objDatiTrasporto.NumeroColli))
                End If
            End If

            ' The value list follows the column list one to one. NumeroColli and the three dates
            ' are inserted unquoted because they may hold NULL, and every text value is quoted
            ' through CStrSQL.
            strSQL = "INSERT INTO HHNTSPJ_FE_DatiTrasporto (ID_DatiGenerali, ID_DatiTrasporto, MezzoTrasporto, " + _
                    "CausaleTrasporto, NumeroColli, Descrizione, UnitaMisuraPeso, PesoLordo, PesoNetto, " + _
                    "DataOraRitiro, DataInizioTrasporto, TipoResa, DataOraConsegna, IdPaese, IdCodice, " + _
                    "Denominazione,  Nome, Cognome, Titolo, CodEORI, CodiceFiscale, NumeroLicenzaGuida, Indirizzo, NumeroCivico, CAP, Comune, Provincia, Nazione) " +
                    "SELECT " & idDatiGenerali & ", isnull(max(ID_DatiTrasporto),0) + 1, " &
                    StandardConversions.CStrSQL(StandardConversions.NTSCStr(objDatiTrasporto.MezzoTrasporto)) & ", " &
                    StandardConversions.CStrSQL(StandardConversions.NTSCStr(objDatiTrasporto.CausaleTrasporto)) & "," &
                    numColliCor & ", " &
                    StandardConversions.CStrSQL(StandardConversions.NTSCStr(objDatiTrasporto.Descrizione)) & ", " &
                    StandardConversions.CStrSQL(StandardConversions.NTSCStr(objDatiTrasporto.UnitaMisuraPeso)) & ", " &
                    StandardConversions.CDblSQL(StandardConversions.NTSCDec(objDatiTrasporto.PesoLordo)) & ", " &
                    StandardConversions.CDblSQL(StandardConversions.NTSCDec(objDatiTrasporto.PesoNetto)) & ", " &
                    dataOraRit & ", " &
                    dataInzTr & "," &
                    StandardConversions.CStrSQL(StandardConversions.NTSCStr(objDatiTrasporto.TipoResa)) & "," &
                    dataOraCons & ", " &
                    StandardConversions.CStrSQL(iPaese) & ", " &
                    StandardConversions.CStrSQL(iCod) & ", " &
                    StandardConversions.CStrSQL(rsName) & ", " &
                    StandardConversions.CStrSQL(nome) & ", " &
                    StandardConversions.CStrSQL(cognome) & ", " &
                    StandardConversions.CStrSQL(titolo) & ", " &
                    StandardConversions.CStrSQL(dagCod) & ", " &
                    StandardConversions.CStrSQL(iFisc) & ", " &
                    StandardConversions.CStrSQL(numLicGuida) & ", " &
                    StandardConversions.CStrSQL(indirizzo) & ", " &
                    StandardConversions.CStrSQL(numeroCivico) & ", " &
                    StandardConversions.CStrSQL(cap) & ", " &
                    StandardConversions.CStrSQL(comune) & ", " &
                    StandardConversions.CStrSQL(provincia) & ", " &
                    StandardConversions.CStrSQL(nazione) & " " +
                    "FROM HHNTSPJ_FE_DatiTrasporto " +
                    "WHERE ID_DatiGenerali = " & idDatiGenerali
            Me.Execute(strSQL, , conn)

            Return True
        Catch ex As Exception
            msg = ex.Message
            Return False
        End Try
    End Function

End Class
