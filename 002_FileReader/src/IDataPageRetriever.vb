Public Interface IDataPageRetriever
    'Interface to abstract one method that is needed the data page retrieval
    'Don't make a warable just a simple method (This interface is just so that
    'we can easily swap in different Page retrieval functions)
    Function SupplyPageOfData(ByVal lowerPageBoundary As Integer, ByVal rowsPerPage As Integer) As DataTable
End Interface
