<?xml version="1.0" encoding="utf-8"?>
<!--
  The printable summary of a workflow, as TAM_Print.xsl makes it, with a check box in front of
  each workflow and step for ticking them off on paper or on screen.
-->
<xsl:stylesheet version="1.0" xmlns:xsl="http://www.w3.org/1999/XSL/Transform">
  <xsl:output method="html" encoding="utf-8" indent="yes"/>

  <xsl:template match="/">
    <html>
      <head>
        <title>Workflow summary</title>
        <style type="text/css">
          body { font-family: Tahoma, Arial, sans-serif; font-size: 10pt; }
          h1 { font-size: 13pt; margin-bottom: 2pt; }
          ol { margin-top: 2pt; list-style-type: none; }
          li { margin-bottom: 4pt; }
          .name { font-weight: bold; }
          .description { white-space: pre-wrap; color: #333333; margin: 2pt 0 2pt 0; }
        </style>
      </head>
      <body>
        <xsl:apply-templates select="root/root_task"/>
      </body>
    </html>
  </xsl:template>

  <xsl:template match="root_task">
    <div class="workflow">
      <h1><input type="checkbox"/><xsl:text> </xsl:text><xsl:value-of select="name"/></h1>
      <xsl:apply-templates select="description"/>
      <xsl:if test="task_step">
        <ol><xsl:apply-templates select="task_step"/></ol>
      </xsl:if>
    </div>
  </xsl:template>

  <xsl:template match="task_step">
    <li>
      <input type="checkbox"/><xsl:text> </xsl:text><span class="name"><xsl:value-of select="name"/></span>
      <xsl:apply-templates select="description"/>
      <xsl:if test="task_step">
        <ol><xsl:apply-templates select="task_step"/></ol>
      </xsl:if>
    </li>
  </xsl:template>

  <xsl:template match="description">
    <xsl:if test="normalize-space(.) != ''">
      <div class="description"><xsl:value-of select="."/></div>
    </xsl:if>
  </xsl:template>

</xsl:stylesheet>
