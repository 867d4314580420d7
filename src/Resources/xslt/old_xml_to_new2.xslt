<?xml version="1.0" encoding="utf-8"?>
<!--
  Upgrades an old-format workflow to the current format: everything WorkflowReader.FormatIsOld
  looks for is turned into the current format, and the rest is copied unchanged.
  - task_task becomes task_step (with its contents);
  - diventryform goes;
  - the retired command items (arcmapcmditem) and geoprocessing tools (arcmapgpitem) go.
  DynamicXSLT appends templates of priority 2 that rewrite custom command ids; they win over the
  templates here.
-->
<xsl:stylesheet version="1.0" xmlns:xsl="http://www.w3.org/1999/XSL/Transform">
  <xsl:output method="xml" encoding="utf-8" omit-xml-declaration="no"/>

  <!-- Copy everything else as it is. -->
  <xsl:template match="@*|node()">
    <xsl:copy>
      <xsl:apply-templates select="@*|node()"/>
    </xsl:copy>
  </xsl:template>

  <!-- Old step element. -->
  <xsl:template match="task_task">
    <task_step>
      <xsl:apply-templates select="@*|node()"/>
    </task_step>
  </xsl:template>

  <!-- Old dialog entry form. -->
  <xsl:template match="diventryform"/>

  <!-- Commands of the old libraries. -->
  <xsl:template match="arcmapcmditem[starts-with(normalize-space(translate(.,'CS','cs')),'esricore.') or starts-with(normalize-space(translate(.,'CS','cs')),'esrisurveycore.')]"/>

  <!-- Commands that steps can no longer run. -->
  <xsl:template match="arcmapcmditem[starts-with(normalize-space(translate(.,'CS','cs')),'esriArcMapUI.MeasureTool') or starts-with(normalize-space(translate(.,'CS','cs')),'esriArcMapUI.Findcommand') or starts-with(normalize-space(translate(.,'CS','cs')),'esriArcMapUI.IdentifyTool')]"/>
  <xsl:template match="arcmapcmditem[starts-with(normalize-space(.),'TamChangeArcMapTOC.CParameterCmd')]"/>
  <xsl:template match="arcmapcmditem[starts-with(normalize-space(.),'esriArcMapUI.SelectFeaturesTool.1;Selection;Select Features') or starts-with(normalize-space(.),'esriArcMapUI.DataGraphOptionsMenuItem.5')]"/>

  <!-- Geoprocessing tools that steps can no longer run. -->
  <xsl:template match="arcmapgpitem[starts-with(normalize-space(.),'Data Management Tools;SimplifyLine_management') or starts-with(normalize-space(.),'Data Management Tools;SimplifyPolygon_management') or starts-with(normalize-space(.),'Data Management Tools;SmoothLine_management') or starts-with(normalize-space(.),'Data Management Tools;SmoothPolygon_management') or starts-with(normalize-space(.),'Data Management Tools;SimplifyBuilding_management') or starts-with(normalize-space(.),'Data Management Tools;CollapseDualLinesToCenterline_management') or starts-with(normalize-space(.),'Data Management Tools;AggregatePolygons_management') or starts-with(normalize-space(.),'Data Management Tools;ReconcileVersion_management')]"/>

</xsl:stylesheet>
