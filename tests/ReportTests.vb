' The report as a caller makes it: the example fills the template and transforms the document.
Public Class ReportTests
    ''' <summary>
    ''' Runs the whole path, from template filling through the transform, and captures the HTML the
    ''' writer received.
    ''' </summary>
    Private Function report(xml As String) As String
        Dim html As New StringWriter()
        Example.writeReport(New StringReader(xml), html)
        Return html.ToString()
    End Function

    <Fact>
    Public Sub givesATablePerGroupWithItsRowsAndSubtotal()
        Dim html = report("<DCDR35><Item_Group Name='A'><Item><Name>a1</Name><Qty>1</Qty></Item>" &
            "<Item><Name>a2</Name><Qty>2</Qty></Item><Item><Name>a3</Name><Qty>4</Qty></Item></Item_Group>" &
            "<Item_Group Name='B'><Item><Name>b1</Name><Qty>5</Qty></Item></Item_Group></DCDR35>")
        ' The pattern pins the order: header, caption with group name, rows, subtotal, footer.
        Assert.Matches("<h1> Stock </h1>.*Each group's items and total.*<b> Group  A</b>.*<table>.*<tr><td>a1</td>.*" &
            "<tr class=""alt""><td>a2</td>.*<tr><td>a3</td>.*<td>Total</td><td>7</td>.*</table>.*<b> Group  B</b>.*" &
            "<table>.*<tr><td>b1</td>.*<td>Total</td><td>5</td>.*</table>.*End of report", html)
        ' Splitting on the tag gives one more piece than there are tables, so 3 means two groups.
        Assert.Equal(3, html.Split("<table>").Length)
        ' Equal first and last positions with a match above means "alt" occurs once, on a2 only,
        ' so b1 starts unmarked.
        Assert.Equal(html.IndexOf("""alt"""), html.LastIndexOf("""alt"""))
    End Sub

    <Fact>
    Public Sub givesNoTableWithoutGroups()
        ' Other_Group is not an Item_Group, so only header and footer remain.
        Dim html = report("<DCDR35><Other_Group/></DCDR35>")
        Assert.Matches("<h1> Stock </h1>.*Each group's items and total.*End of report", html)
        Assert.DoesNotContain("<table", html)
    End Sub
End Class
