<?xml version="1.0" encoding="utf-8"?>
<!-- Visor mínimo: muestra cualquier documento XML como HTML, un elemento por bloque con sus atributos y su texto. -->
<xsl:stylesheet version="1.0" xmlns:xsl="http://www.w3.org/1999/XSL/Transform">
  <xsl:output method="html" encoding="utf-8" indent="yes" />
  <xsl:template match="/">
    <html>
      <head><title><xsl:value-of select="local-name(*)" /></title></head>
      <body style="font-family: sans-serif; font-size: 10pt">
        <xsl:apply-templates select="*" />
      </body>
    </html>
  </xsl:template>
  <xsl:template match="*">
    <div style="margin-left: 1em">
      <b><xsl:value-of select="local-name()" /></b>
      <xsl:for-each select="@*">
        <xsl:text> </xsl:text><i><xsl:value-of select="local-name()" /></i>="<xsl:value-of select="." />"
      </xsl:for-each>
      <xsl:if test="text()[normalize-space()]">: <xsl:value-of select="normalize-space(text())" /></xsl:if>
      <xsl:apply-templates select="*" />
    </div>
  </xsl:template>
</xsl:stylesheet>
