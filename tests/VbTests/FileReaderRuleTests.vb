Imports FileReader
Imports FileReader.Parser

''' <summary>The parsing and paging rules the import wizards rest on.</summary>
Public Class FileReaderRuleTests
    ''' <summary>
    ''' Writes the lines to a new temporary file and returns a parser over it with comma as its only
    ''' delimiter; callers dispose it through Using.
    ''' </summary>
    Private Shared Function Parser(ParamArray lines As String()) As TextFileParser
        Dim p = Path.GetTempFileName()
        File.WriteAllLines(p, lines)
        Dim parse As New TextFileParser(p)
        parse.SetDelimiters(",")
        Return parse
    End Function

    <Theory>
    <InlineData("a,b/1,2/Col2,Name", 1, 3, "Duplicate Column name exists")>
    <InlineData("a,b,c/1,2", 2, 1, "Number of Columns is greater than the fields")>
    <InlineData("a,b/1,2", 9, 1, "Start row does not exist")>
    Public Sub HeaderAndStartRowErrorsStopTheParse(lines As String, startLine As Integer, columnLine As Integer, message As String)
        Using parse = Parser(lines.Split("/"c))
            parse.ColumnType = TextFileParser.ColumnDestination.WithinFile
            parse.ColumnLineNumber = columnLine
            parse.Startline = startLine
            Dim ex = Assert.ThrowsAny(Of Exception)(Function() parse.GetDelimitedData())
            Assert.Equal(message, ex.Message)
        End Using
    End Sub

    <Fact>
    Public Sub EndLineStopsTheRowsAndShortRecordsLeaveEmptyCells()
        Using parse = Parser("1,2,3", "4", "5,6", "7,8")
            parse.Startline = 2
            parse.Endline = 3
            Dim table = parse.GetDelimitedData()
            Assert.Equal({"Col1", "Col2"}, table.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName).ToArray())
            Assert.Equal({"4|", "5|6"}, table.Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r.ItemArray)).ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub CacheServesEveryRowAcrossPagesAndAShortLastPage()
        Dim table As New DataTable()
        table.Columns.Add("N", GetType(Integer))
        For i = 0 To 249
            table.Rows.Add(i)
        Next
        ' Reading 100 as the rows per page, the 250 rows make pages of 100, 100 and a short 50.
        ' The index order jumps between pages and back: 249 is in the short last page, and 199 and
        ' 200 lie on either side of a page boundary.
        Dim pages As New Cache(New DataRetriever(table), 100)
        For Each row In {0, 249, 120, 5, 199, 200, 99}
            Assert.Equal(row.ToString(), pages.RetrieveElement(row, 0))
        Next
    End Sub
End Class
