Imports View

''' <summary>Rules the viewer's jobs rest on.</summary>
Public Class ViewRuleTests
    <Fact>
    Public Sub CommandLineValuesAreReadFromTheirBrackets()
        ' Each value sits in square brackets as name=value; "appmode" still finds Appmode, and a
        ' name not in the line gives "".
        Dim line = "[RptType=Text] [Appmode=2]"
        Assert.Equal("Text", FrmView.ReadCommandParameter(line, "RptType"))
        Assert.Equal("2", FrmView.ReadCommandParameter(line, "appmode"))
        Assert.Equal("", FrmView.ReadCommandParameter(line, "Query"))
    End Sub

    <Fact>
    Public Sub EachLevelIsRelatedToItsParentByAllItsKeys()
        ' Each Rptlevel row names a level, its parent level and comma-separated key lists on each
        ' side. The parent keys "Id, Year" carry a space after the comma and must still match the
        ' column Id.
        Dim levels As New DataTable("Rptlevel")
        For Each c In {"RptLevelId", "ParentLevelid", "ParentKeys", "ChildKeys", "LevelHead"}
            levels.Columns.Add(c)
        Next
        ' The top level is its own parent and has no keys.
        levels.Rows.Add("Orders", "Orders", Nothing, Nothing, "Orders")
        levels.Rows.Add("Lines", "Orders", "Id, Year", "OrderId,Year", "Order lines")
        ' CreateRelation reads the shared ds and strid, so both are set before the call.
        frmCubeOptions.ds = New DataSet
        frmCubeOptions.ds.Tables.Add(levels)
        frmCubeOptions.strid = {"Orders", "Lines"}
        Dim data As New DataSet
        data.Tables.Add("Orders").Columns.AddRange({New DataColumn("Id"), New DataColumn("Year")})
        data.Tables.Add("Lines").Columns.AddRange({New DataColumn("OrderId"), New DataColumn("Year")})

        Dim related = frmCubeOptions.CreateRelation(data)

        ' The relation is named by the child level's LevelHead, and its column pairs follow the
        ' order of the two key lists; RelationNames then holds "Lines" for the pair of levels 0
        ' and 1.
        Dim relation = related.Relations("Order lines")
        Assert.Equal({"Id", "Year"}, relation.ParentColumns.Select(Function(c) c.ColumnName))
        Assert.Equal({"OrderId", "Year"}, relation.ChildColumns.Select(Function(c) c.ColumnName))
        Assert.Equal("Lines", frmCubeOptions.RelationNames(0, 1))
    End Sub
End Class
