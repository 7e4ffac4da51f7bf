<?xml version="1.0" encoding="UTF-8"?>
<!-- Plantillas comunes de la cadena original (Anexo 20 de la RMF): cada dato va precedido de "|" y con sus espacios
     normalizados (sin espacios al principio ni al final, y una secuencia de espacios queda en uno). Un dato requerido
     se escribe siempre; uno opcional solo cuando el atributo existe y no esta vacio. -->
<xsl:stylesheet version="1.0" xmlns:xsl="http://www.w3.org/1999/XSL/Transform">
  <xsl:template name="Requerido">
    <xsl:param name="valor"/>
    <xsl:text>|</xsl:text>
    <xsl:value-of select="normalize-space(string($valor))"/>
  </xsl:template>
  <xsl:template name="Opcional">
    <xsl:param name="valor"/>
    <xsl:if test="normalize-space(string($valor)) != ''">
      <xsl:text>|</xsl:text>
      <xsl:value-of select="normalize-space(string($valor))"/>
    </xsl:if>
  </xsl:template>
</xsl:stylesheet>
