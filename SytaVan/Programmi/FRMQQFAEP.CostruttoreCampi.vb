' Declares the fields of a partial form class that inherits FRM__CHIL. These fields are an enum of
' five explicitly numbered scheduling kinds, a binding source, layout and option flags, and the
' grid, column, date box, check box, menu item and button controls. The controls are declared
' WithEvents, so handlers can attach to their events with Handles clauses. The constructor is
' empty. Dispose releases the components container before passing control to the base class.
Imports SytaVan.CLN__STD
Imports SytaVan.CFE
Imports System.Collections.Generic
Imports Newtonsoft.Json
Partial Public Class FRMQQFAEP
    Inherits FRM__CHIL
    ''' <summary>
    ''' Each member has an explicit value, so a name keeps its number even if the members are
    ''' reordered.
    ''' </summary>
    Public Enum TipoSchedulazione
        IMPORT_DA_PEC = 0
        IMPORT_DA_CARTELLA = 1
        IMPORT_DA_PROVIDER = 2
        EXPORT_CONTAB = 3
        FE_PASSIVE_PROVIDER = 4
    End Enum


    ''' <summary>
    ''' This is created together with the form, so it already exists before any control is bound to
    ''' it.
    ''' </summary>
    Public dcFaep As New BindingSource
    ''' <summary>
    ''' Width of the document preview as a fraction of its panel, kept while the preview is hidden.
    ''' </summary>
    Public sngperSplitWb As Single = 0.5
    ''' <summary>
    ''' This starts False and keeps that value until other code sets it.
    ''' </summary>
    Public bEscludiDocumentiCollegati As Boolean = False
    Private bIsSetByZoom As Boolean = False

    ''' <summary>
    ''' WithEvents lets a Handles clause bind a handler to this grid; the same holds for each column
    ''' and control below.
    ''' </summary>
    Public WithEvents grFatt As NTSGrid
    Public WithEvents ie_id_doc_provider As SytaVan.NTSGridColumn
    Public WithEvents ie_codfisc As SytaVan.NTSGridColumn
    Public WithEvents ie_piva As SytaVan.NTSGridColumn
    Public WithEvents xx_contoBus As SytaVan.NTSGridColumn
    Public WithEvents ie_tipoDoc As SytaVan.NTSGridColumn
    Public WithEvents ie_numDoc As SytaVan.NTSGridColumn
    Public WithEvents ie_numDocBus As SytaVan.NTSGridColumn
    Public WithEvents ie_serieBus As SytaVan.NTSGridColumn
    Public WithEvents ie_numPar As SytaVan.NTSGridColumn
    Public WithEvents ie_numParBus As SytaVan.NTSGridColumn
    Public WithEvents ie_serieParBus As SytaVan.NTSGridColumn
    Public WithEvents ie_dataPar As SytaVan.NTSGridColumn
    Public WithEvents ie_dataScarico As SytaVan.NTSGridColumn
    Public WithEvents ie_ragSoc As SytaVan.NTSGridColumn
    Public WithEvents ie_nome As SytaVan.NTSGridColumn
    Public WithEvents ie_cognome As SytaVan.NTSGridColumn
    Public WithEvents ie_file_name As SytaVan.NTSGridColumn
    Public WithEvents ie_versTracciato As SytaVan.NTSGridColumn
    Public WithEvents ie_note As SytaVan.NTSGridColumn
    Public WithEvents ie_msgIdComm As SytaVan.NTSGridColumn
    Public WithEvents ie_numAllegati As SytaVan.NTSGridColumn
    Public WithEvents ie_noteManuali As SytaVan.NTSGridColumn
    Public WithEvents ie_lotto_numFatt As SytaVan.NTSGridColumn
    Public WithEvents ie_lotto_annoFatt As SytaVan.NTSGridColumn
    Public WithEvents ie_anno_protocollo As SytaVan.NTSGridColumn
    Public WithEvents ie_progr_protocollo As SytaVan.NTSGridColumn
    Public WithEvents ie_esenzioneN6 As SytaVan.NTSGridColumn
    Public WithEvents tlbApriPrimaNota As SytaVan.NTSBarMenuItem
    Public WithEvents ie_tiporkDocMag As SytaVan.NTSGridColumn
    Public WithEvents ie_annoDocMag As SytaVan.NTSGridColumn
    Public WithEvents ie_serieDocMag As SytaVan.NTSGridColumn
    Public WithEvents ie_numDocDocMag As SytaVan.NTSGridColumn
    Public WithEvents edADataDoc As SytaVan.NTSTextBoxData
    Public WithEvents edDaDataDoc As SytaVan.NTSTextBoxData
    Public WithEvents edARicez As SytaVan.NTSTextBoxData
    Public WithEvents edDaRicez As SytaVan.NTSTextBoxData
    Public WithEvents NtsLabel3 As SytaVan.NTSLabel
    Public WithEvents NtsLabel2 As SytaVan.NTSLabel
    Public WithEvents ckUsaDataRicezione As SytaVan.NTSCheckBox
    Public WithEvents ckDataReg As SytaVan.NTSCheckBox
    Public WithEvents ed_DataRegistrazioneDef As SytaVan.NTSTextBoxData
    Public WithEvents ie_prog As SytaVan.NTSGridColumn
    Public WithEvents cmdReset As NTSButton

    Private Sub FRMQQFAEP_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp

    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
    End Sub

    'Component overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Only a call with disposing True releases the container. A finalizer call skips it, and
        ' so does a form whose components field is still Nothing.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Base disposal runs on both paths, after the components are released.
        MyBase.Dispose(disposing)
    End Sub
End Class
