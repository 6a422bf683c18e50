<?xml version="1.0" encoding="utf-8"?>
<!-- The invoice as a plain HTML page, for Cls_FE_GestioneNotifiche.StampaHtml: number, date, type, supplier and customer, lines and totals
     of each body. It serves every name GetNomeFileXSL and GetNomeFileXSLLayoutDoc give (the project copies it under each): the versions
     differ in the root's namespace only, whose children are unqualified and named alike. -->
<xsl:stylesheet version="1.0" xmlns:xsl="http://www.w3.org/1999/XSL/Transform">
  <xsl:output method="html" encoding="utf-8"/>

  <xsl:template match="/*">
    <html>
      <head><title>Fattura elettronica</title></head>
      <body>
        <xsl:apply-templates select="FatturaElettronicaHeader/CedentePrestatore | FatturaElettronicaHeader/CessionarioCommittente"/>
        <xsl:for-each select="FatturaElettronicaBody">
          <xsl:variable name="doc" select="DatiGenerali/DatiGeneraliDocumento"/>
          <h2><xsl:value-of select="concat('Documento ', $doc/TipoDocumento, ' n. ', $doc/Numero, ' del ', $doc/Data)"/></h2>
          <table border="1" cellpadding="3">
            <tr><th>N.</th><th>Descrizione</th><th>Quantità</th><th>Prezzo unitario</th><th>Prezzo totale</th><th>IVA %</th></tr>
            <xsl:for-each select="DatiBeniServizi/DettaglioLinee">
              <tr>
                <td><xsl:value-of select="NumeroLinea"/></td>
                <td><xsl:value-of select="Descrizione"/></td>
                <td><xsl:value-of select="concat(Quantita, ' ', UnitaMisura)"/></td>
                <td><xsl:value-of select="PrezzoUnitario"/></td>
                <td><xsl:value-of select="PrezzoTotale"/></td>
                <td><xsl:value-of select="concat(AliquotaIVA, ' ', Natura)"/></td>
              </tr>
            </xsl:for-each>
          </table>
          <br/>
          <table border="1" cellpadding="3">
            <tr><th>IVA %</th><th>Imponibile</th><th>Imposta</th></tr>
            <xsl:for-each select="DatiBeniServizi/DatiRiepilogo">
              <tr><td><xsl:value-of select="concat(AliquotaIVA, ' ', Natura)"/></td><td><xsl:value-of select="ImponibileImporto"/></td><td><xsl:value-of select="Imposta"/></td></tr>
            </xsl:for-each>
          </table>
          <h3>
            <xsl:text>Totale documento: </xsl:text>
            <xsl:choose>
              <xsl:when test="$doc/ImportoTotaleDocumento"><xsl:value-of select="$doc/ImportoTotaleDocumento"/></xsl:when>
              <xsl:otherwise><xsl:value-of select="format-number(sum(DatiBeniServizi/DatiRiepilogo/ImponibileImporto) + sum(DatiBeniServizi/DatiRiepilogo/Imposta), '0.00')"/></xsl:otherwise>
            </xsl:choose>
            <xsl:value-of select="concat(' ', $doc/Divisa)"/>
          </h3>
        </xsl:for-each>
      </body>
    </html>
  </xsl:template>

  <xsl:template match="CedentePrestatore | CessionarioCommittente">
    <xsl:variable name="dati" select="DatiAnagrafici"/>
    <p>
      <b><xsl:choose><xsl:when test="self::CedentePrestatore">Cedente/prestatore</xsl:when><xsl:otherwise>Cessionario/committente</xsl:otherwise></xsl:choose></b>
      <br/><xsl:value-of select="concat($dati/Anagrafica/Denominazione, $dati/Anagrafica/Nome, ' ', $dati/Anagrafica/Cognome)"/>
      <xsl:if test="$dati/IdFiscaleIVA"><br/><xsl:value-of select="concat('Partita IVA: ', $dati/IdFiscaleIVA/IdPaese, $dati/IdFiscaleIVA/IdCodice)"/></xsl:if>
      <xsl:if test="$dati/CodiceFiscale"><br/><xsl:value-of select="concat('Codice fiscale: ', $dati/CodiceFiscale)"/></xsl:if>
      <br/><xsl:value-of select="concat(Sede/Indirizzo, ' ', Sede/NumeroCivico, ', ', Sede/CAP, ' ', Sede/Comune, ' ', Sede/Provincia, ' ', Sede/Nazione)"/>
    </p>
  </xsl:template>
</xsl:stylesheet>
