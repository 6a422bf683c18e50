Partial Public Class FRMQQCOFE
    Inherits FRM__CHIL
#Region " WIN Designer "

#Region " xx_tipork "
#End Region
#Region " hh_anno "
#End Region
#Region " hh_serie "
#End Region
#Region " hh_numdoc "
#End Region
#Region " hh_xxconto "
#End Region
#Region " hh_xxconto_des "
#End Region
#Region " hh_xxpiva "
#End Region
#Region " hh_xxcodfis "
#End Region
#Region " hh_xxtipobf_des "
#End Region
#Region " hh_xxtotdoc "
#End Region
#Region " hh_xxtipobf "
#End Region
#Region " hh_id_datigenerali "
#End Region
#Region " hh_obbl_Cig "
#End Region
#Region " xx_righe_Cig "
#End Region
#Region " tlbRipristina "
#End Region
#Region " tlbGuida "
#End Region
#Region " tlbEsci "
#End Region
#Region " hh_note "
#End Region
#Region " hh_id_BusinessFile "
#End Region
#Region " tlbInfo "
#End Region
#Region " tlbMenuRecord "
    ''' <summary>
    ''' Declared WithEvents, so any method whose Handles clause names this field is wired to
    ''' whatever object the field holds; assigning a new instance moves those handlers to it, and
    ''' while the field is Nothing none of them run. Unlike the other bar items declared here, its
    ''' type is NTSBarButtonItem rather than NTSBarMenuItem.
    ''' </summary>
    Public WithEvents tlbMenuRecord As SytaVan.NTSBarButtonItem
#End Region
#Region " tlbDatiCig "
    ''' <summary>
    ''' Public as well as WithEvents, so code outside the form can replace this instance and thereby
    ''' change which object raises the handled events.
    ''' </summary>
    Public WithEvents tlbDatiCig As SytaVan.NTSBarMenuItem
#End Region
#Region " hh_xxbollo "
#End Region
#Region " hh_xxdest "
#End Region
#Region " hh_xxdest_des "
#End Region
#Region " tlbZoom "
#End Region
#Region " hh_beneficiario "
#End Region
#Region " hh_causale "
#End Region
#Region " tlbNavigazioneDoc "
    ''' <summary>
    ''' The same WithEvents rebinding applies to this item.
    ''' </summary>
    Public WithEvents tlbNavigazioneDoc As SytaVan.NTSBarMenuItem
#End Region
#Region " tlbApriDoc "
    Public WithEvents tlbApriDoc As SytaVan.NTSBarMenuItem
#End Region
#Region " tlbApriAnagraficaCli "
    Public WithEvents tlbApriAnagraficaCli As SytaVan.NTSBarMenuItem
#End Region
#Region " xx_stato "
#End Region
#Region " xx_stato_sdi "
#End Region
#Region " xx_stato_pa "
#End Region
#Region " xx_stato_doceasy "
#End Region
#Region " xx_nome_file_orig "
#End Region
#Region " xx_id_sdi "
#End Region
#Region " xx_data_invio_sdi "
#End Region
#Region " xx_data_presa_carico_pa "
#End Region
#Region " xx_u_msg_id_pec "
#End Region
#Region " xx_data_gen_xml "
#End Region
#Region " xx_tipo_arch "
#End Region
#Region " hh_note_descr "
#End Region
#Region " xx_tipo "
#End Region
#Region " hh_tipoDoc "
#End Region
#Region " gbFiltri "
    ''' <summary>
    ''' The only field here that is not a bar item; its type is NTSGroupBox.
    ''' </summary>
    Public WithEvents gbFiltri As SytaVan.NTSGroupBox
#End Region
#Region " tlbStrumenti "
#End Region
#Region " tlbImporta "
#End Region
#Region " tlbViewXml "
    ''' <summary>
    ''' Each of the five viewing items declared from here on is its own NTSBarMenuItem field, so
    ''' each must be assigned separately before its handlers can run.
    ''' </summary>
    Public WithEvents tlbViewXml As SytaVan.NTSBarMenuItem
#End Region
#Region " tlbViewConXslt "
    Public WithEvents tlbViewConXslt As SytaVan.NTSBarMenuItem
#End Region
#Region " tlbViewConXsltDoc "
    Public WithEvents tlbViewConXsltDoc As SytaVan.NTSBarMenuItem
#End Region
#Region " tlbViewNotifiche "
    Public WithEvents tlbViewNotifiche As SytaVan.NTSBarMenuItem
#End Region
#Region " tlbViewConVisualizzatore "
    Public WithEvents tlbViewConVisualizzatore As SytaVan.NTSBarMenuItem
#End Region
#Region " tlbAzioniDoc "
#End Region
#Region " tlbSelezTutto "
    ''' <summary>
    ''' Last field declared in the class, following the same WithEvents pattern as the other items.
    ''' </summary>
    Public WithEvents tlbSelezTutto As SytaVan.NTSBarMenuItem
#End Region
#End Region
End Class
