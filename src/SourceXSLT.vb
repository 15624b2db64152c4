''' <summary>
''' Builds the text of an XSLT stylesheet that renders grouped XML records as HTML tables, one table
''' per group, and returns it with its $NAME$ placeholders still in place. The html root carries
''' xsl:version, so the whole document is itself the stylesheet.
''' </summary>
Public Class SourceXSLT
    Public Function getXSLT() As String

        Dim xslContent As String = ""
        xslContent &= "<?xml version='1.0' encoding='ISO-8859-1'?>" & vbCrLf
        xslContent &= "<html dir='$DIRECTION$' xsl:version='1.0' xmlns:xsl='http://www.w3.org/1999/XSL/Transform' xmlns='http://www.w3.org/1999/xhtml'>" & vbCrLf
        xslContent &= "<link type='text/css' rel='stylesheet' href='$STYLE$' />" & vbCrLf
        xslContent &= "" & vbCrLf
        xslContent &= "<p align='center'> <h1> $TITLE$ </h1></p>" & vbCrLf
        xslContent &= "<p dir='$DIRECTION$'>  $HEADER$ </p>" & vbCrLf
        xslContent &= "" & vbCrLf
        ' Each DCDR35/$GROUP$_Group element yields a caption and a table; the inner loop then
        ' selects $GROUP$ children relative to that group.
        xslContent &= "<xsl:for-each select='DCDR35/$GROUP$_Group'>" & vbCrLf
        xslContent &= "<div dir='$DIRECTION$'><b> $GROUPCAPTION$  $GROUP2$</b>   </div>" & vbCrLf
        xslContent &= "" & vbCrLf
        xslContent &= "<div class='datagrid'><table>" & vbCrLf
        xslContent &= "<thead><tr>$TABLE_HEADER$</tr></thead>" & vbCrLf
        xslContent &= "" & vbCrLf
        xslContent &= "<xsl:for-each select='$GROUP$'>" & vbCrLf
        xslContent &= "" & vbCrLf
        xslContent &= "<xsl:choose>" & vbCrLf
        ' Even positions (2, 4, ...) get the $ALLTERNATEROW$ text inside their tr, and odd ones
        ' don't; both branches carry $FIELDS$, so every row shows the same cells.
        xslContent &= "<xsl:when test='position() mod 2 = 0'>" & vbCrLf
        xslContent &= "<tbody><tr $ALLTERNATEROW$>" & vbCrLf
        xslContent &= "$FIELDS$" & vbCrLf
        xslContent &= "</tr></tbody>" & vbCrLf
        xslContent &= "</xsl:when>" & vbCrLf
        xslContent &= "" & vbCrLf
        xslContent &= "<xsl:otherwise>" & vbCrLf
        xslContent &= "<tbody><tr>" & vbCrLf
        xslContent &= "$FIELDS$" & vbCrLf
        xslContent &= "</tr></tbody>" & vbCrLf
        xslContent &= "</xsl:otherwise>" & vbCrLf
        xslContent &= "</xsl:choose>" & vbCrLf
        xslContent &= "" & vbCrLf
        xslContent &= "</xsl:for-each>" & vbCrLf
        xslContent &= "" & vbCrLf
        ' The $SUBSUM$ row is placed after all data rows, in a thead within the same table.
        xslContent &= "<thead><tr>$SUBSUM$</tr></thead>" & vbCrLf
        xslContent &= "</table></div>" & vbCrLf
        ' White text on a white background leaves an invisible bold period, which spaces one
        ' group's table from the next.
        xslContent &= "<div style='background-color:white;color:white;padding:0px'> <span style='font-weight:bold'>.</span></div>" & vbCrLf
        xslContent &= "" & vbCrLf
        xslContent &= "</xsl:for-each>" & vbCrLf
        xslContent &= "" & vbCrLf
        xslContent &= "<p dir='$DIRECTION$' > $FOOTER$ </p>" & vbCrLf
        xslContent &= "" & vbCrLf
        xslContent &= "</html>" & vbCrLf
        ' Every apostrophe becomes a double quote, so attributes can be written with apostrophes
        ' here instead of doubled quotes in the VB literals.
        Return xslContent.Replace("'", """")

    End Function

End Class
