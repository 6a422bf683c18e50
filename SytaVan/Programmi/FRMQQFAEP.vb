' Declares the members of a child form that inherits FRM__CHIL: the toolbar and its dock controls,
' references to a CLE__CLDP and a CLEQQFAEP, a DataSet, a constant table name, an integer code, a
' 5000 limit and a group box.
Imports SytaVan.CLE__CLDP
Imports SytaVan.CLEQQFAEP
Imports SytaVan.CLE__STAMPA.ProgressBar
Imports SytaVan.CLENEW
Imports System.Data.SqlClient
Imports SytaVan.CLSCONVERSIONE
Imports SytaVan.CLSMAPPING
Imports NTSCore.Libreria
Imports SytaVan.LIB__FAEP
Imports SytaVan.CLSVIEWVELOCEFATTELETTR
Imports SytaVan.CLSMVC
Imports Newtonsoft.Json
Imports NTSCore.MessageBus

Partial Public Class FRMQQFAEP
    Inherits FRM__CHIL

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' These are declared WithEvents, so handlers elsewhere in this partial class can attach to
    ''' them with Handles clauses.
    ''' </summary>
    Public WithEvents NtsBarManager1 As NTSBarManager
    Public WithEvents NtsBar1 As NTSBar
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl

#End Region
    Public oCallParams As CLE__CLDP
    Public oCleFaep As CLEQQFAEP
    Public dsFaep As DataSet
    ''' <summary>
    ''' As a Public Const, the table name is fixed at compile time and readable as
    ''' FRMQQFAEP.NOME_TAB without an instance.
    ''' </summary>
    Public Const NOME_TAB As String = "HHNTSPJ_FEPA_Fatture"
    Public codCausaleContab As Integer


    Public Const MAX_LINEE_FILE_SCHED As Integer = 5000

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    Friend WithEvents gbAnteprima As SytaVan.NTSGroupBox
End Class
