<?xml version="1.0" encoding="utf-8"?>
<!-- Body of the generation report mail: the run summary, the build of each project and the test
     outcomes. The chart of the run is linked as the image "cid:imageId". -->
<xsl:stylesheet version="1.0" xmlns:xsl="http://www.w3.org/1999/XSL/Transform">
  <xsl:output method="html" indent="yes" />
  <xsl:param name="build-name" />
  <xsl:param name="build-result" />
  <xsl:param name="build-elapsed" />
  <xsl:param name="build-endtime" />
  <xsl:param name="build-warnings" />
  <xsl:param name="build-errors" />
  <xsl:param name="test-succeded" />
  <xsl:param name="test-failed" />
  <xsl:param name="test-inconclusive" />
  <xsl:param name="test-notexecuted" />
  <xsl:param name="test-notrunnable" />
  <xsl:template match="/root">
    <html>
      <body>
        <h2><xsl:value-of select="$build-name" /> - <xsl:value-of select="$build-result" /></h2>
        <table>
          <tr><td>Elapsed</td><td><xsl:value-of select="$build-elapsed" /></td></tr>
          <tr><td>Completed</td><td><xsl:value-of select="$build-endtime" /></td></tr>
          <tr><td>Warnings</td><td><xsl:value-of select="$build-warnings" /></td></tr>
          <tr><td>Errors</td><td><xsl:value-of select="$build-errors" /></td></tr>
          <tr><td>Tests succeeded</td><td><xsl:value-of select="$test-succeded" /></td></tr>
          <tr><td>Tests failed</td><td><xsl:value-of select="$test-failed" /></td></tr>
          <tr><td>Tests inconclusive</td><td><xsl:value-of select="$test-inconclusive" /></td></tr>
          <tr><td>Tests not executed</td><td><xsl:value-of select="$test-notexecuted" /></td></tr>
          <tr><td>Tests not runnable</td><td><xsl:value-of select="$test-notrunnable" /></td></tr>
        </table>
        <img src="cid:imageId" />
        <h3>Projects</h3>
        <table>
          <tr><th>Project</th><th>Errors</th><th>Warnings</th></tr>
          <xsl:for-each select="projects/project">
            <tr><td><xsl:value-of select="@name" /></td><td><xsl:value-of select="@errors" /></td><td><xsl:value-of select="@warnings" /></td></tr>
          </xsl:for-each>
        </table>
        <h3>Tests</h3>
        <table>
          <tr><th>Test</th><th>Outcome</th></tr>
          <xsl:for-each select="tests/test">
            <tr><td><xsl:value-of select="@name" /></td><td><xsl:value-of select="@outcome" /></td></tr>
          </xsl:for-each>
        </table>
      </body>
    </html>
  </xsl:template>
</xsl:stylesheet>
