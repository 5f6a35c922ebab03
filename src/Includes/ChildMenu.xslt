<?xml version="1.0" encoding="utf-8"?>
<!-- The child menu of a screen (control Xml2): menubars/menus/items from OM_MainPage.FnGetChildMnuDetl.
     An item puts its address in HDNCommon and posts btnChildMnu, which opens it with FnOpenWindow. -->
<xsl:stylesheet version="1.0" xmlns:xsl="http://www.w3.org/1999/XSL/Transform">
  <xsl:output method="html" omit-xml-declaration="yes"/>

  <xsl:template match="/menubars">
    <xsl:for-each select="menus">
      <div>
        <xsl:value-of select="Caption"/>
        <ul><xsl:apply-templates select="items"/></ul>
      </div>
    </xsl:for-each>
  </xsl:template>

  <xsl:template match="items">
    <li>
      <a href="#" onclick="document.getElementById('HDNCommon').value='{Url}';__doPostBack('btnChildMnu','');return false;">
        <xsl:value-of select="Caption"/>
      </a>
      <xsl:if test="items"><ul><xsl:apply-templates select="items"/></ul></xsl:if>
    </li>
  </xsl:template>
</xsl:stylesheet>
