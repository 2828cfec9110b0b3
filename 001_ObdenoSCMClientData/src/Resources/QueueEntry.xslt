<?xml version="1.0" encoding="utf-8"?>
<!-- Turns a queue entry, whatever the case of its element names, into the <xml> entry the client
     reads: the upload fields and the BankLink columns, dates in XML dateTime form (a date that
     does not parse is left out). -->
<xsl:stylesheet version="1.0" xmlns:xsl="http://www.w3.org/1999/XSL/Transform"
                xmlns:tools="urn:obdeno-xslt-tools" exclude-result-prefixes="tools">
  <xsl:output method="xml" omit-xml-declaration="yes" indent="no"/>
  <xsl:variable name="upper" select="'ABCDEFGHIJKLMNOPQRSTUVWXYZ'"/>
  <xsl:variable name="lower" select="'abcdefghijklmnopqrstuvwxyz'"/>
  <xsl:variable name="fields" select="'|masterfilename|title|description|webspaceid|categoryid|accounts|managersname|managersemail|banklinkclientname|trancount|'"/>
  <xsl:variable name="dates" select="'|validstartdate|validenddate|startdate|enddate|'"/>

  <xsl:template match="/*">
    <xml>
      <xsl:for-each select="*">
        <xsl:variable name="name" select="translate(local-name(), $upper, $lower)"/>
        <xsl:choose>
          <xsl:when test="contains($fields, concat('|', $name, '|'))">
            <xsl:element name="{$name}">
              <xsl:value-of select="."/>
            </xsl:element>
          </xsl:when>
          <xsl:when test="contains($dates, concat('|', $name, '|'))">
            <xsl:variable name="date" select="tools:ToXmlDateTime(normalize-space(.))"/>
            <xsl:if test="$date != ''">
              <xsl:element name="{$name}">
                <xsl:value-of select="$date"/>
              </xsl:element>
            </xsl:if>
          </xsl:when>
        </xsl:choose>
      </xsl:for-each>
    </xml>
  </xsl:template>
</xsl:stylesheet>
