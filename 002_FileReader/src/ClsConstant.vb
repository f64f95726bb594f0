''' <summary>
''' Holds the import settings and the current mode as shared mutable fields, plus read-only
''' properties that each take a caller's DataSet and stamp a fixed table schema onto it. Every such
''' property removes any table of its target name, adds an empty replacement with typed columns, and
''' returns the very DataSet it was given, so the call changes its argument and drops any rows
''' already in that table. Several properties share a table name: both column-definition builders
''' write "ColumnDefination", both column-data builders write "ColumnData", and all three
''' file-detail builders write "FileDetails", so whichever runs last decides the schema. The shared
''' fields live for the whole process, so values set by one caller stay visible to the next until
''' something assigns them again.
''' </summary>
Public Class ClsConstant
    ''' <summary>
    ''' Starts at 0, which is both AddNew and Editmode, so a check against either name is True until
    ''' AppMode is assigned.
    ''' </summary>
    Public Shared AppMode As eMODE = 0
    ''' <summary>
    ''' The values of AppMode: the import wizards name them AddNew, Modify and Execute, the viewer
    ''' Editmode, Xmlmode and Viewmode.
    ''' </summary>
    Public Enum eMODE
        AddNew = 0
        Modify = 1
        ''' <summary>
        ''' Xmlmode is 2 and has no second name; the enum has only four distinct values, 0 through
        ''' 3.
        ''' </summary>
        Xmlmode = 2
        Execute = 3
        ''' <summary>
        ''' Editmode and Viewmode are aliases, not new values: Editmode equals AddNew (0) and
        ''' Viewmode equals Execute (3). AppMode = Editmode is therefore True whenever AppMode =
        ''' AddNew, the two names cannot be told apart at run time, and a Select Case listing both
        ''' only ever reaches the first matching branch.
        ''' </summary>
        Editmode = AddNew
        Viewmode = Execute
    End Enum
    ''' <summary>
    ''' These shared fields serve all three import kinds and have no reset method in this class, so
    ''' a caller starting a new import must clear them or the earlier file's values carry over.
    ''' </summary>
    Public Shared FileName As String = "" 'for Excel,Text,XML
    Public Shared FilePath As String = "" 'for Excel,Text,XML (Datatable FileDetails)
    Public Shared ColName As String = "" 'for Excel,Text,XML (column XML name)
    ''' <summary>
    ''' ColSkipped is a String here, while every ColSkipped column built below is Boolean, so moving
    ''' a value between the two needs a conversion.
    ''' </summary>
    Public Shared ColSkipped As String = "" 'for Excel,Text,XML
    Public Shared colDataType As String = "" 'for Excel,Text,XML
    ''''''''''''''''''''EXCEL SPECIFIC CONSTANT ''''''''''''''''''''''''''''''
    Public Shared RowHeader As Boolean = False 'EXCEL
    ''' <summary>
    ''' SheetsCount and Filecount start at 0, and nothing in this class changes them, so their
    ''' values come only from callers.
    ''' </summary>
    Public Shared SheetsCount As Integer = 0 'EXCEL
    Public Shared SheetsAvl As String = "" 'EXCEL (List of XML Sheets Present in the Excel File
    Public Shared SheetsAdded As String = "" 'EXCEL (List of Copy of Complete Sheets from Excel To XML File)
    Public Shared SheetsRange As String = "" 'EXCEL (Range of the Selected Excel sheet in Excel)
    Public Shared Filecount As Integer = 0
    ''''''''''''''''''''TEXT SPECIFIC CONSTANT ''''''''''''''''''''''''''''''
    Public Shared DataType As String = ""
    Public Shared StartRow As Boolean = False
    ''' <summary>
    ''' ImportRow is an Integer that matches the Int32 ImportRow column of TextColDefination;
    ''' StartRow and AtLine are the Boolean flags for its StartRow and AtLine columns.
    ''' </summary>
    Public Shared ImportRow As Integer = 0
    Public Shared AtLine As Boolean = False
    Public Shared SeparateFile As Boolean = False
    Public Shared UDColumns As Boolean = False 'Txt
    Public Shared AtLineData As String = "" 'Txt
    Public Shared SeparateFileName As String = "" 'Txt
    ''' <summary>
    ''' Delimiter, Textqualifier and Fixed keep their settings as Strings, empty by default, just
    ''' like the String columns they correspond to in TextColDefination.
    ''' </summary>
    Public Shared Delimiter As String = "" 'Txt
    Public Shared Textqualifier As String = "" 'Txt
    Public Shared Fixed As String = "" 'Txt

    ''' <summary>
    ''' Rebuilds "ColumnDefination" with ID, ColName, ColSkipped, ColType, IsFormula, Expression and
    ''' DisplayFormat; TextColDefination uses the same table name with a different column set, so
    ''' calling one after the other replaces the earlier schema and its rows.
    ''' </summary>
    Public Shared ReadOnly Property ExcelColDefination(ByVal ds As DataSet) As DataSet
        Get
            ' The Catch only rethrows with a bare Throw, which keeps the original stack trace, so
            ' any failure, such as a NullReferenceException when ds is Nothing, reaches the caller
            ' unchanged.
            Try
                ' Removing first is what makes the property repeatable: DataTableCollection.Add
                ' throws DuplicateNameException for a name already present, so a second call on
                ' the same DataSet would fail without this check. Remove itself throws if the
                ' table takes part in a DataRelation.
                If ds.Tables.Contains("ColumnDefination") Then
                    ds.Tables.Remove("ColumnDefination")
                End If
                ''''''''''''''''''''''''''''' Define Column TableData''''''''''''''''''''''''''''''
                Dim dt As DataTable = ds.Tables.Add("ColumnDefination")
                ''''''''''''''''''''''''''''''''Define Columns'''''''''''''''''
                Dim dcID As New DataColumn("ID")
                ' Type.GetType with the full name gives the same type as GetType(Integer), but a
                ' misspelled string still compiles and yields Nothing instead of a type, so these
                ' names must stay exact.
                dcID.DataType = System.Type.GetType("System.Int32")
                Dim dcColname As New DataColumn("ColName")
                dcColname.DataType = System.Type.GetType("System.String")
                Dim dcColskipped As New DataColumn("ColSkipped")
                dcColskipped.DataType = System.Type.GetType("System.Boolean")
                Dim dcColtype As New DataColumn("ColType")
                dcColtype.DataType = System.Type.GetType("System.String")
                Dim dcisFormula As New DataColumn("IsFormula")
                dcisFormula.DataType = System.Type.GetType("System.Boolean")
                Dim dcexpression As New DataColumn("Expression")
                dcexpression.DataType = System.Type.GetType("System.String")
                Dim dcDisplayFormat As New DataColumn("DisplayFormat")
                dcDisplayFormat.DataType = System.Type.GetType("System.String")

                ''''''''''''''''''''''' Add Columns To DataTable''''''''''
                dt.Columns.Add(dcID)
                ' Columns are added in this order, so their ordinals run from ID at 0 to
                ' DisplayFormat at 6; any code reading these rows by index relies on this order.
                dt.Columns.Add(dcColname)
                dt.Columns.Add(dcColskipped)
                dt.Columns.Add(dcColtype)
                dt.Columns.Add(dcisFormula)
                dt.Columns.Add(dcexpression)
                dt.Columns.Add(dcDisplayFormat)
            Catch ex As Exception
                Throw
            End Try
            ' Returns the same instance that was passed in, so the result and ds are one object
            ' and the property can be used either for its side effect or inside an expression.
            Return ds
        End Get
    End Property
    ''' <summary>
    ''' Builds "InterValGrouping", a table name no other property uses, with ID, ColName and two
    ''' String columns, IntervalGrouping and ColInterval; the locals dcColTye and dcColskipped do
    ''' not match the column names they create.
    ''' </summary>
    Public Shared ReadOnly Property InterValGrouping(ByVal ds As DataSet) As DataSet
        Get
            Try
                If ds.Tables.Contains("InterValGrouping") Then
                    ds.Tables.Remove("InterValGrouping")
                End If
                ''''''''''''''''''''''''''''' Define Column TableData''''''''''''''''''''''''''''''
                Dim dt As DataTable = ds.Tables.Add("InterValGrouping")
                ''''''''''''''''''''''''''''''''Define Columns'''''''''''''''''
                Dim dcID As New DataColumn("ID")
                ' As in each table here that has one, ID is a plain Int32 column with no
                ' AutoIncrement, key or uniqueness rule, so callers must supply IDs, and
                ' duplicates or DBNull are accepted.
                dcID.DataType = System.Type.GetType("System.Int32")
                Dim dcColname As New DataColumn("ColName")
                dcColname.DataType = System.Type.GetType("System.String")
                Dim dcColTye As New DataColumn("IntervalGrouping")
                dcColTye.DataType = System.Type.GetType("System.String")
                Dim dcColskipped As New DataColumn("ColInterval")
                dcColskipped.DataType = System.Type.GetType("System.String")
                ''''''''''''''''''''''' Add Columns To DataTable''''''''''
                dt.Columns.Add(dcID)
                dt.Columns.Add(dcColname)
                dt.Columns.Add(dcColTye)
                dt.Columns.Add(dcColskipped)
            Catch ex As Exception
                Throw
            End Try
            Return ds
        End Get
    End Property
    ''' <summary>
    ''' Rebuilds "FileDetails" for Excel, adding RowHeader, SheetsAvl, SheetsAdded, SheetsRange and
    ''' SheetsNo to the ID, FileName and FilePath that TextFileDetails and XMLFileDetails also
    ''' build, so these extra columns disappear if either of those runs afterwards on the same
    ''' DataSet.
    ''' </summary>
    Public Shared ReadOnly Property ExcelFileData(ByVal ds As DataSet) As DataSet
        Get
            Try
                If ds.Tables.Contains("FileDetails") Then
                    ds.Tables.Remove("FileDetails")
                End If
                ''''''''''''''''''''''''''''' Define Column FileDetails''''''''''''''''''''''''''''''
                Dim dt As DataTable = ds.Tables.Add("FileDetails")
                ''''''''''''''''''''''''''''''''Define Columns'''''''''''''''''
                Dim dcID As New DataColumn("ID")
                dcID.DataType = System.Type.GetType("System.Int32")
                Dim dcFileName As New DataColumn("FileName")
                dcFileName.DataType = System.Type.GetType("System.String")
                Dim dcFilePath As New DataColumn("FilePath")
                dcFilePath.DataType = System.Type.GetType("System.String")
                Dim dcRowHeader As New DataColumn("RowHeader")
                dcRowHeader.DataType = System.Type.GetType("System.Boolean")
                Dim dcSheetsAvl As New DataColumn("SheetsAvl")
                dcSheetsAvl.DataType = System.Type.GetType("System.String")
                Dim dcSheetsAdded As New DataColumn("SheetsAdded")
                ' This column is Boolean while the shared SheetsAdded field is a String, so values
                ' moving between them must be converted.
                dcSheetsAdded.DataType = System.Type.GetType("System.Boolean")
                Dim dcSheetsRange As New DataColumn("SheetsRange")
                dcSheetsRange.DataType = System.Type.GetType("System.String")
                Dim dcSheetsno As New DataColumn("SheetsNo")
                ' SheetsNo is Int32, matching the Integer SheetsCount field, and as the last
                ' column added it sits at ordinal 7.
                dcSheetsno.DataType = System.Type.GetType("System.Int32")

                ''''''''''''''''''''''' Add Columns To DataTable''''''''''
                dt.Columns.Add(dcID)
                dt.Columns.Add(dcFileName)
                dt.Columns.Add(dcFilePath)
                dt.Columns.Add(dcRowHeader)
                dt.Columns.Add(dcSheetsAvl)
                dt.Columns.Add(dcSheetsAdded)
                dt.Columns.Add(dcSheetsRange)
                dt.Columns.Add(dcSheetsno)
            Catch ex As Exception
                Throw
            End Try
            Return ds
        End Get
    End Property
    ''' <summary>
    ''' Builds the text version of "ColumnDefination", which, unlike the Excel one, has no ID,
    ''' ColName, ColSkipped or ColType column; its columns mirror the text settings fields above,
    ''' followed by the same IsFormula, Expression and DisplayFormat trio.
    ''' </summary>
    Public Shared ReadOnly Property TextColDefination(ByVal ds As DataSet) As DataSet
        Get
            Try
                If ds.Tables.Contains("ColumnDefination") Then
                    ds.Tables.Remove("ColumnDefination")
                End If
                ''''''''''''''''''''''''''''' Define Column TableData''''''''''''''''''''''''''''''
                Dim dt As DataTable = ds.Tables.Add("ColumnDefination")
                ''''''''''''''''''''''''''''''''Define Columns''''''''''''''''
                Dim dcData As New DataColumn("DataType")
                dcData.DataType = System.Type.GetType("System.String")
                Dim dcStartRow As New DataColumn("StartRow")
                dcStartRow.DataType = System.Type.GetType("System.Boolean")
                Dim dcImportRow As New DataColumn("ImportRow")
                ' ImportRow is Int32 like its field, and StartRow, AtLine, SeparateFile and
                ' UDColumns are Boolean like theirs, so those values copy across without
                ' conversion.
                dcImportRow.DataType = System.Type.GetType("System.Int32")
                Dim dcAtLine As New DataColumn("AtLine")
                dcAtLine.DataType = System.Type.GetType("System.Boolean")
                Dim dcSeparateFile As New DataColumn("SeparateFile")
                dcSeparateFile.DataType = System.Type.GetType("System.Boolean")
                Dim dcUDColumns As New DataColumn("UDColumns")
                dcUDColumns.DataType = System.Type.GetType("System.Boolean")
                Dim dcAtLIneData As New DataColumn("AtLineData")
                dcAtLIneData.DataType = System.Type.GetType("System.String")
                Dim dcSeparateFileName As New DataColumn("SeparateFileName")
                dcSeparateFileName.DataType = System.Type.GetType("System.String")
                ' The columns are named Delimiters and TextQualifier while the fields are
                ' Delimiter and Textqualifier, so a lookup by name must use the column spelling,
                ' with the trailing s on Delimiters.
                Dim dcDelimiters As New DataColumn("Delimiters")
                dcDelimiters.DataType = System.Type.GetType("System.String")
                Dim dcTextQualifier As New DataColumn("TextQualifier")
                dcTextQualifier.DataType = System.Type.GetType("System.String")
                Dim dcFixed As New DataColumn("Fixed")
                dcFixed.DataType = System.Type.GetType("System.String")
                Dim dcisFormula As New DataColumn("IsFormula")
                dcisFormula.DataType = System.Type.GetType("System.Boolean")
                Dim dcexpression As New DataColumn("Expression")
                dcexpression.DataType = System.Type.GetType("System.String")
                Dim dcDisplayFormat As New DataColumn("DisplayFormat")
                dcDisplayFormat.DataType = System.Type.GetType("System.String")

                ''''''''''''''''''''''' Add Columns To DataTable''''''''''
                dt.Columns.Add(dcData)
                dt.Columns.Add(dcStartRow)
                dt.Columns.Add(dcImportRow)
                dt.Columns.Add(dcAtLine)
                dt.Columns.Add(dcSeparateFile)
                dt.Columns.Add(dcUDColumns)
                dt.Columns.Add(dcAtLIneData)
                dt.Columns.Add(dcSeparateFileName)
                dt.Columns.Add(dcDelimiters)
                dt.Columns.Add(dcTextQualifier)
                dt.Columns.Add(dcFixed)
                dt.Columns.Add(dcisFormula)
                dt.Columns.Add(dcexpression)
                dt.Columns.Add(dcDisplayFormat)
            Catch ex As Exception
                Throw
            End Try
            Return ds
        End Get
    End Property
    ''' <summary>
    ''' Rebuilds "FileDetails" with only ID, FileName and FilePath, the same three columns
    ''' XMLFileDetails creates, so either one strips the Excel sheet columns that ExcelFileData
    ''' adds.
    ''' </summary>
    Public Shared ReadOnly Property TextFileDetails(ByVal ds As DataSet) As DataSet
        Get
            Try
                If ds.Tables.Contains("FileDetails") Then
                    ds.Tables.Remove("FileDetails")
                End If
                ''''''''''''''''''''''''''''' Define Column FileDetails''''''''''''''''''''''''''''''
                Dim dt As DataTable = ds.Tables.Add("FileDetails")
                ''''''''''''''''''''''''''''''''Define Columns'''''''''''''''''
                Dim dcID As New DataColumn("ID")
                dcID.DataType = System.Type.GetType("System.Int32")
                Dim dcFileName As New DataColumn("FileName")
                dcFileName.DataType = System.Type.GetType("System.String")
                Dim dcFilePath As New DataColumn("FilePath")
                dcFilePath.DataType = System.Type.GetType("System.String")

                ''''''''''''''''''''''' Add Columns To DataTable''''''''''
                dt.Columns.Add(dcID)
                dt.Columns.Add(dcFileName)
                dt.Columns.Add(dcFilePath)

            Catch ex As Exception
                Throw
            End Try
            Return ds
        End Get
    End Property
    ''' <summary>
    ''' Builds "ColumnData" with ID, ColName, ColSkipped and ColType; XMLColData replaces it with a
    ''' superset that adds IsFormula, Expression and DisplayFormat, so the schema left in the
    ''' DataSet depends on which ran last.
    ''' </summary>
    Public Shared ReadOnly Property TextColData(ByVal ds As DataSet) As DataSet
        Get
            Try
                If ds.Tables.Contains("ColumnData") Then
                    ds.Tables.Remove("ColumnData")
                End If
                ''''''''''''''''''''''''''''' Define Column ColData''''''''''''''''''''''''''''''
                Dim dt As DataTable = ds.Tables.Add("ColumnData")
                ''''''''''''''''''''''''''''''''Define Columns'''''''''''''''''
                Dim dcID As New DataColumn("ID")
                dcID.DataType = System.Type.GetType("System.Int32")
                Dim dcColname As New DataColumn("ColName")
                dcColname.DataType = System.Type.GetType("System.String")
                Dim dcColskipped As New DataColumn("ColSkipped")
                dcColskipped.DataType = System.Type.GetType("System.Boolean")
                Dim dcColtype As New DataColumn("ColType")
                dcColtype.DataType = System.Type.GetType("System.String")

                ''''''''''''''''''''''' Add Columns To DataTable''''''''''
                dt.Columns.Add(dcID)
                dt.Columns.Add(dcColname)
                dt.Columns.Add(dcColskipped)
                dt.Columns.Add(dcColtype)

            Catch ex As Exception
                Throw
            End Try
            Return ds
        End Get
    End Property
    ''' <summary>
    ''' Rebuilds "ColumnData" with the same seven columns, in the same order, that
    ''' ExcelColDefination puts into "ColumnDefination", so a row shaped for one fits the other by
    ''' ordinal.
    ''' </summary>
    Public Shared ReadOnly Property XMLColData(ByVal ds As DataSet) As DataSet
        Get
            Try
                If ds.Tables.Contains("ColumnData") Then
                    ds.Tables.Remove("ColumnData")
                End If
                ''''''''''''''''''''''''''''' Define Column ColData''''''''''''''''''''''''''''''
                Dim dt As DataTable = ds.Tables.Add("ColumnData")
                ''''''''''''''''''''''''''''''''Define Columns'''''''''''''''''
                Dim dcID As New DataColumn("ID")
                dcID.DataType = System.Type.GetType("System.Int32")
                Dim dcColname As New DataColumn("ColName")
                dcColname.DataType = System.Type.GetType("System.String")
                Dim dcColskipped As New DataColumn("ColSkipped")
                dcColskipped.DataType = System.Type.GetType("System.Boolean")
                Dim dcColtype As New DataColumn("ColType")
                dcColtype.DataType = System.Type.GetType("System.String")
                Dim dcisFormula As New DataColumn("IsFormula")
                dcisFormula.DataType = System.Type.GetType("System.Boolean")
                Dim dcexpression As New DataColumn("Expression")
                dcexpression.DataType = System.Type.GetType("System.String")
                Dim dcDisplayFormat As New DataColumn("DisplayFormat")
                dcDisplayFormat.DataType = System.Type.GetType("System.String")
                ''''''''''''''''''''''' Add Columns To DataTable''''''''''
                dt.Columns.Add(dcID)
                dt.Columns.Add(dcColname)
                dt.Columns.Add(dcColskipped)
                dt.Columns.Add(dcColtype)
                dt.Columns.Add(dcisFormula)
                dt.Columns.Add(dcexpression)
                dt.Columns.Add(dcDisplayFormat)
            Catch ex As Exception
                Throw
            End Try
            Return ds
        End Get
    End Property
    ''' <summary>
    ''' Builds "TableData", a name no other property here uses, with ID, TableName, a Boolean
    ''' TblSkipped and a String TblCol; the locals reuse the column-style names dcColname,
    ''' dcColskipped and dcColtype.
    ''' </summary>
    Public Shared ReadOnly Property XMLTableData(ByVal ds As DataSet) As DataSet
        Get
            Try
                If ds.Tables.Contains("TableData") Then
                    ds.Tables.Remove("TableData")
                End If
                ''''''''''''''''''''''''''''' Define Column TableData''''''''''''''''''''''''''''''
                Dim dt As DataTable = ds.Tables.Add("TableData")
                ''''''''''''''''''''''''''''''''Define Columns'''''''''''''''''
                Dim dcID As New DataColumn("ID")
                dcID.DataType = System.Type.GetType("System.Int32")
                Dim dcColname As New DataColumn("TableName")
                dcColname.DataType = System.Type.GetType("System.String")
                Dim dcColskipped As New DataColumn("TblSkipped")
                dcColskipped.DataType = System.Type.GetType("System.Boolean")
                Dim dcColtype As New DataColumn("TblCol")
                dcColtype.DataType = System.Type.GetType("System.String")
                ''''''''''''''''''''''' Add Columns To DataTable''''''''''
                dt.Columns.Add(dcID)
                dt.Columns.Add(dcColname)
                dt.Columns.Add(dcColskipped)
                dt.Columns.Add(dcColtype)
            Catch ex As Exception
                Throw
            End Try
            Return ds
        End Get
    End Property
    ''' <summary>
    ''' Identical in schema to TextFileDetails, so after either one the table has ID, FileName and
    ''' FilePath at ordinals 0 to 2, and like every builder here it returns ds itself.
    ''' </summary>
    Public Shared ReadOnly Property XMLFileDetails(ByVal ds As DataSet) As DataSet
        Get
            Try
                If ds.Tables.Contains("FileDetails") Then
                    ds.Tables.Remove("FileDetails")
                End If
                ''''''''''''''''''''''''''''' Define Column FileDetails''''''''''''''''''''''''''''''
                Dim dt As DataTable = ds.Tables.Add("FileDetails")
                ''''''''''''''''''''''''''''''''Define Columns'''''''''''''''''
                Dim dcID As New DataColumn("ID")
                dcID.DataType = System.Type.GetType("System.Int32")
                Dim dcFileName As New DataColumn("FileName")
                dcFileName.DataType = System.Type.GetType("System.String")
                Dim dcFilePath As New DataColumn("FilePath")
                dcFilePath.DataType = System.Type.GetType("System.String")

                ''''''''''''''''''''''' Add Columns To DataTable''''''''''
                dt.Columns.Add(dcID)
                dt.Columns.Add(dcFileName)
                dt.Columns.Add(dcFilePath)

            Catch ex As Exception
                Throw
            End Try
            Return ds
        End Get
    End Property

End Class
