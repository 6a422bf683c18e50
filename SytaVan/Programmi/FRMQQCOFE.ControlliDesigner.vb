Partial Class FRMQQCOFE
    Inherits SytaVan.FRM__CHIL

    ''' <summary>
    ''' Declared WithEvents, so methods with Handles clauses on this field receive its events, and
    ''' assigning a new instance to the field moves those handlers to the new object.
    ''' </summary>
    Friend WithEvents tlbDeselezTutto As SytaVan.NTSBarMenuItem
    Friend WithEvents tlbPulisciFiltri As SytaVan.NTSBarMenuItem
    Friend WithEvents lbTipoCliente As SytaVan.NTSLabel
    Friend WithEvents tlbRileggiChiaviRegistro As SytaVan.NTSBarMenuItem
    Friend WithEvents tlbAddManualeDoc As SytaVan.NTSBarMenuItem
    Friend WithEvents tlbAddManualeDocPath As SytaVan.NTSBarMenuItem
    Friend WithEvents tlbAddManualeNotifica As SytaVan.NTSBarMenuItem
    ''' <summary>
    ''' The only grid column among these fields; Friend access lets code anywhere in the same
    ''' assembly reach it directly.
    ''' </summary>
    Friend WithEvents ie_Id_DatiGenerali As SytaVan.NTSGridColumn
    Friend WithEvents lblTabellaBolli As SytaVan.NTSLabel
    Friend WithEvents tlbViewAllegati As SytaVan.NTSBarMenuItem
    Friend WithEvents tlbDownloadAllegati As SytaVan.NTSBarMenuItem
    Friend WithEvents lbStatoInvioDoceasy As SytaVan.NTSLabel
    ''' <summary>
    ''' The only combo box declared here; the same WithEvents wiring applies.
    ''' </summary>
    Friend WithEvents cmbStatoInvioPEC As SytaVan.NTSComboBox
    Friend WithEvents lbStatoInvioPEC As SytaVan.NTSLabel
    Friend WithEvents tlbAggiornaStatoDocEasy As SytaVan.NTSBarMenuItem
End Class
