<?xml version="1.0" encoding="utf-8"?>
<!-- The unit test report attached to the generation mail: one row per test, styled by the "css"
     parameter. -->
<xsl:stylesheet version="1.0" xmlns:xsl="http://www.w3.org/1999/XSL/Transform">
  <xsl:output method="html" indent="yes" />
  <xsl:param name="css" />
  <xsl:template match="/root">
    <html>
      <head>
        <style type="text/css"><xsl:value-of select="$css" /></style>
      </head>
      <body>
        <table>
          <tr><th>Test</th><th>Class</th><th>Outcome</th><th>Time</th><th>Message</th></tr>
          <xsl:for-each select="testresultCollection/testresult/result">
            <tr class="{Outcome}">
              <td><xsl:value-of select="TestName" /></td>
              <td><xsl:value-of select="FullClassName" /></td>
              <td><xsl:value-of select="Outcome" /></td>
              <td><xsl:value-of select="ExecutionTime" /></td>
              <td><xsl:value-of select="Output/Message" /></td>
            </tr>
          </xsl:for-each>
        </table>
      </body>
    </html>
  </xsl:template>
</xsl:stylesheet>
