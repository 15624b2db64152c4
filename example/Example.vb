' Prints the report of a DCDR35 file of Item groups: dotnet run --project example -- FILE
Public Module Example
    Public Sub writeReport(input As TextReader, output As TextWriter)
        ' Each Replace pastes literal text into the template, so the XSLT fragments must stay
        ' well-formed XML. Their select paths work from the node where the template places them:
        ' @Name is the group's attribute, and sum(Item/Qty) totals the group's items (1+2+4 gives
        ' 7 for group A in the tests).
        Dim xsl As String = New SourceXSLT().getXSLT() _
            .Replace("$DIRECTION$", "ltr").Replace("$STYLE$", "report.css") _
            .Replace("$TITLE$", "Stock").Replace("$HEADER$", "Each group's items and total") _
            .Replace("$FOOTER$", "End of report").Replace("$GROUPCAPTION$", "Group") _
            .Replace("$GROUP2$", "<xsl:value-of select=""@Name""/>").Replace("$GROUP$", "Item") _
            .Replace("$TABLE_HEADER$", "<th>Name</th><th>Qty</th>").Replace("$ALLTERNATEROW$", "class=""alt""") _
            .Replace("$FIELDS$", "<td><xsl:value-of select=""Name""/></td><td><xsl:value-of select=""Qty""/></td>") _
            .Replace("$SUBSUM$", "<td>Total</td><td><xsl:value-of select=""sum(Item/Qty)""/></td>")
        Dim transform As New XslCompiledTransform()
        ' Load parses the filled string and fails if any replacement broke the XML.
        transform.Load(XmlReader.Create(New StringReader(xsl)))
        transform.Transform(XmlReader.Create(input), Nothing, output)
    End Sub

    Sub Main(args As String())
        ' The file path comes from args(0), so running without an argument throws.
        writeReport(File.OpenText(args(0)), Console.Out)
    End Sub
End Module
