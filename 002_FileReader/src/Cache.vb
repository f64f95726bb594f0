''' <summary>
''' Holds two pages of rows from an IDataPageRetriever for the virtual-mode preview grid. A cell
''' outside both pages loads its page in place of the page that is not nearest to it.
''' </summary>
Public Class Cache
    Private Structure DataPage
        Public Table As DataTable
        Public LowestIndex As Integer
        Public HighestIndex As Integer
        Public Sub New(ByVal table As DataTable, ByVal rowIndex As Integer, ByVal rowsPerPage As Integer)
            Me.Table = table
            LowestIndex = (rowIndex \ rowsPerPage) * rowsPerPage
            HighestIndex = LowestIndex + rowsPerPage - 1
        End Sub
        Public Function Holds(ByVal rowIndex As Integer) As Boolean
            Return rowIndex >= LowestIndex AndAlso rowIndex <= HighestIndex
        End Function
    End Structure

    Private cachePages(1) As DataPage
    Private dataSupply As IDataPageRetriever
    Private rowsPerPage As Integer

    Public Sub New(ByVal dataSupplier As IDataPageRetriever, ByVal rowsPerPage As Integer)
        dataSupply = dataSupplier
        Me.rowsPerPage = rowsPerPage
        cachePages(0) = LoadPage(0)
        cachePages(1) = LoadPage(rowsPerPage)
    End Sub

    Private Function LoadPage(ByVal rowIndex As Integer) As DataPage
        Dim lowest As Integer = (rowIndex \ rowsPerPage) * rowsPerPage
        Return New DataPage(dataSupply.SupplyPageOfData(lowest, rowsPerPage), rowIndex, rowsPerPage)
    End Function

    Public Function RetrieveElement(ByVal rowIndex As Integer, ByVal columnIndex As Integer) As String
        For Each page As DataPage In cachePages
            If page.Holds(rowIndex) Then Return ElementOf(page, rowIndex, columnIndex)
        Next
        ' The page farther from the wanted row is the one replaced.
        Dim replace As Integer = If(Math.Abs(rowIndex - cachePages(0).LowestIndex) > Math.Abs(rowIndex - cachePages(1).LowestIndex), 0, 1)
        cachePages(replace) = LoadPage(rowIndex)
        Return ElementOf(cachePages(replace), rowIndex, columnIndex)
    End Function

    Private Function ElementOf(ByVal page As DataPage, ByVal rowIndex As Integer, ByVal columnIndex As Integer) As String
        Dim pageRow As Integer = rowIndex - page.LowestIndex
        If pageRow >= page.Table.Rows.Count Then Return ""
        Return page.Table.Rows(pageRow)(columnIndex).ToString()
    End Function
End Class
