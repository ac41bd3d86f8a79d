<?xml version="1.0" encoding="utf-8"?>
<!-- Shows a UBL-TR e-dispatch (DespatchAdvice) as an HTML page. -->
<xsl:stylesheet version="1.0" xmlns:xsl="http://www.w3.org/1999/XSL/Transform"
    xmlns:cac="urn:oasis:names:specification:ubl:schema:xsd:CommonAggregateComponents-2"
    xmlns:cbc="urn:oasis:names:specification:ubl:schema:xsd:CommonBasicComponents-2"
    exclude-result-prefixes="cac cbc">
  <xsl:output method="html" encoding="utf-8" indent="yes"/>

  <xsl:template match="/*">
    <html>
      <head>
        <meta charset="utf-8"/>
        <title>e-İrsaliye <xsl:value-of select="cbc:ID"/></title>
        <style>
          body { font-family: Arial, sans-serif; font-size: 12px; }
          table { border-collapse: collapse; margin-bottom: 12px; }
          td, th { border: 1px solid #999; padding: 3px 6px; text-align: left; vertical-align: top; }
        </style>
      </head>
      <body>
        <table>
          <tr>
            <td><xsl:apply-templates select="cac:DespatchSupplierParty/cac:Party"/></td>
            <td>
              <h2>e-İrsaliye</h2>
              <xsl:for-each select="cac:AdditionalDocumentReference[cbc:DocumentType = 'BARCODE']">
                <img alt="{cbc:ID}" src="data:{cac:Attachment/cbc:EmbeddedDocumentBinaryObject/@mimeCode};base64,{cac:Attachment/cbc:EmbeddedDocumentBinaryObject}"/>
              </xsl:for-each>
            </td>
          </tr>
          <tr>
            <td><xsl:apply-templates select="cac:DeliveryCustomerParty/cac:Party"/></td>
            <td>
              <table>
                <tr><th>İrsaliye No</th><td><xsl:value-of select="cbc:ID"/></td></tr>
                <tr><th>ETTN</th><td><xsl:value-of select="cbc:UUID"/></td></tr>
                <tr><th>Senaryo</th><td><xsl:value-of select="cbc:ProfileID"/></td></tr>
                <tr><th>Tip</th><td><xsl:value-of select="cbc:DespatchAdviceTypeCode"/></td></tr>
                <tr><th>Tarih</th><td><xsl:value-of select="cbc:IssueDate"/><xsl:text> </xsl:text><xsl:value-of select="cbc:IssueTime"/></td></tr>
                <tr><th>Sevk Tarihi</th><td><xsl:value-of select="cac:Shipment/cac:Delivery/cac:Despatch/cbc:ActualDespatchDate"/><xsl:text> </xsl:text><xsl:value-of select="cac:Shipment/cac:Delivery/cac:Despatch/cbc:ActualDespatchTime"/></td></tr>
              </table>
            </td>
          </tr>
        </table>

        <table>
          <tr><th>Sevk Yeri</th><td><xsl:value-of select="cac:AdditionalDocumentReference[cbc:DocumentType = 'ADRES']/cbc:ID"/></td></tr>
          <tr><th>Sevk Adresi</th><td><xsl:apply-templates select="cac:Shipment/cac:Delivery/cac:DeliveryAddress"/></td></tr>
          <tr><th>Taşıyıcı</th><td><xsl:value-of select="cac:Shipment/cac:Delivery/cac:CarrierParty/cac:PartyIdentification/cbc:ID"/></td></tr>
          <xsl:for-each select="cac:Shipment/cac:ShipmentStage/cac:DriverPerson">
            <tr><th>Şoför</th><td><xsl:value-of select="cbc:FirstName"/><xsl:text> </xsl:text><xsl:value-of select="cbc:FamilyName"/> (<xsl:value-of select="cbc:NationalityID"/>)</td></tr>
          </xsl:for-each>
          <xsl:for-each select="cac:Shipment/cac:ShipmentStage/cac:TransportMeans/cac:RoadTransport/cbc:LicensePlateID">
            <tr><th>Plaka</th><td><xsl:value-of select="."/></td></tr>
          </xsl:for-each>
        </table>

        <table>
          <tr><th>Sıra</th><th>Mal Kodu</th><th>Mal Adı</th><th>Miktar</th><th>Birim</th></tr>
          <xsl:for-each select="cac:DespatchLine">
            <tr>
              <td><xsl:value-of select="cbc:ID"/></td>
              <td><xsl:value-of select="cac:Item/cac:SellersItemIdentification/cbc:ID"/></td>
              <td><xsl:value-of select="cac:Item/cbc:Name"/></td>
              <td><xsl:value-of select="cbc:DeliveredQuantity"/></td>
              <td><xsl:value-of select="cbc:DeliveredQuantity/@unitCode"/></td>
            </tr>
          </xsl:for-each>
        </table>

        <xsl:if test="cac:KarekodBilgileri">
          <table>
            <xsl:for-each select="cac:KarekodBilgileri/cac:Bilgi">
              <tr><th><xsl:value-of select="cbc:Name"/></th><td><xsl:value-of select="cbc:Value"/></td></tr>
            </xsl:for-each>
          </table>
        </xsl:if>

        <xsl:for-each select="cbc:Note">
          <p><xsl:value-of select="."/></p>
        </xsl:for-each>
      </body>
    </html>
  </xsl:template>

  <xsl:template match="cac:Party">
    <b><xsl:value-of select="cac:PartyName/cbc:Name"/></b>
    <br/><xsl:apply-templates select="cac:PostalAddress"/>
    <br/>Vergi Dairesi: <xsl:value-of select="cac:PartyTaxScheme/cac:TaxScheme/cbc:Name"/>
    <xsl:for-each select="cac:PartyIdentification/cbc:ID">
      <br/><xsl:value-of select="@schemeID"/>: <xsl:value-of select="."/>
    </xsl:for-each>
  </xsl:template>

  <xsl:template match="cac:PostalAddress | cac:DeliveryAddress">
    <xsl:value-of select="cbc:StreetName"/><xsl:text> </xsl:text>
    <xsl:value-of select="cbc:CitySubdivisionName"/><xsl:text> / </xsl:text>
    <xsl:value-of select="cbc:CityName"/><xsl:text> </xsl:text>
    <xsl:value-of select="cbc:PostalZone"/><xsl:text> </xsl:text>
    <xsl:value-of select="cac:Country/cbc:Name"/>
  </xsl:template>
</xsl:stylesheet>
