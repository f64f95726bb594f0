' Serves pages of rows from an in-memory DataTable through IDataPageRetriever, so a caller can
' load one slice of a larger table at a time. The row count and column collection are read once
' and cached. SupplyPageOfData copies the schema, then only the rows inside the requested window.
Option Strict Off
Imports System.Data
Imports System.Text

Public Class DataRetriever : Implements IDataPageRetriever
#Region "Member Variables"
  Private tableName As DataTable
  Private command As SqlClient.SqlCommand
  ''' <summary>
  ''' -1 means not read yet; RowCount fills it once and never refreshes it, so rows added to the
  ''' table afterwards are not counted.
  ''' </summary>
  Private rowCountValue As Integer = -1
  Private columnsValue As DataColumnCollection
  Private commaSeparatedListOfColumnNamesValue As String = Nothing
  Private columnToSortBy As String
#End Region
  Private adapter As New SqlClient.SqlDataAdapter()
  Public Sub New(ByVal tableName As DataTable)
    Me.tableName = tableName
  End Sub
#Region "Public Properties"
  Public ReadOnly Property RowCount() As Integer
    Get
      If rowCountValue <> -1 Then Return rowCountValue
      rowCountValue = tableName.Rows.Count
      Return rowCountValue
    End Get
  End Property
  Public ReadOnly Property Columns() As DataColumnCollection
    Get
      If columnsValue IsNot Nothing Then Return columnsValue
      columnsValue = tableName.Columns
      Return columnsValue
    End Get
  End Property
#End Region
  Private ReadOnly Property CommaSeparatedListOfColumnNames() As String
    Get
      If commaSeparatedListOfColumnNamesValue IsNot Nothing Then Return commaSeparatedListOfColumnNamesValue
      Dim retValue As New StringBuilder()
      ' The flag is True only before the first name, so a separator goes before every later name:
      ' columns A, B, C give "A, B, C".
      Dim addComma As Boolean = True
      For Each column As DataColumn In Columns
        If Not addComma Then retValue.Append(", ")
        retValue.Append(column.ColumnName)
        addComma = False
      Next column
      commaSeparatedListOfColumnNamesValue = retValue.ToString()
      Return commaSeparatedListOfColumnNamesValue
    End Get
  End Property
  Public Function SupplyPageOfData(ByVal lowerPageBoundary As Integer, ByVal rowsPerPage As Integer) As DataTable _
  Implements IDataPageRetriever.SupplyPageOfData
    ' The window is inclusive: lowerPageBoundary 20 with rowsPerPage 10 covers rows 20 to 29.
    Dim upperPageBoundary As Long = lowerPageBoundary + (rowsPerPage - 1)
    Dim i As Integer
    If columnToSortBy Is Nothing Then columnToSortBy = Columns(0).ColumnName
    Dim dt As New DataTable
    dt = tableName.Clone
    For i = lowerPageBoundary To upperPageBoundary
      ' Indices past the end are skipped, so the last page can be short: with 25 rows, lower 20
      ' and size 10 it holds rows 20 to 24.
      If i < tableName.Rows.Count Then
        dt.ImportRow(tableName.Rows(i))
      End If
    Next

    dt.Locale = System.Globalization.CultureInfo.InvariantCulture
    Return dt
  End Function
End Class
