<?xml version="1.0" encoding="utf-8"?>
<!-- Upgrades a version-1 file (a top-level Genes element) to version 2: a Rest root holding
     the file version, the genes and the default (logarithmic) scale mode. -->
<xsl:stylesheet version="1.0" xmlns:xsl="http://www.w3.org/1999/XSL/Transform"
    xmlns:meta="http://www.zenvetixresearch.com/html" exclude-result-prefixes="meta">
  <meta:applies-to-version>1.0</meta:applies-to-version>
  <xsl:template match="/Genes">
    <Rest>
      <FileVersion>2</FileVersion>
      <xsl:copy-of select="."/>
      <ScaleMode>1</ScaleMode>
    </Rest>
  </xsl:template>
</xsl:stylesheet>
