' Extends TextFieldParser to load a delimited or fixed-width text file into a DataTable of string
' columns, reading from a configurable first line to an optional last line and naming columns from
' a line of the file or from a separate file. GetDelimitedData first scans the file at mPath with
' a separate parser to find the widest record and size the table. GetFixedLengthData sizes the
' table from FieldWidths instead. Both then read the records through this parser itself and rename
' the columns last. The extra passes copy this instance's settings and open the file by path, so
' settings must be set beforehand and a path constructor used.
Namespace Parser
Public Class TextFileParser
    Inherits Microsoft.VisualBasic.FileIO.TextFieldParser
    Private ds As DataSet
    Private tbl As DataTable
    Private mStartLine As Long = 1L
    ''' <summary>
    ''' Lines are 1-based as in LineNumber; an end of -1 means read to the end of the data.
    ''' </summary>
    Private mEndLine As Long = -1L
    Private mPath As String
    Private mColumnPath As String
    Private mStartAtRowForAllFile As Boolean
    ''' <summary>
    ''' Only used when ColumnType is WithinFile; the default UserDefined keeps the Col1, Col2 names.
    ''' </summary>
    Private mColumnLineNumber As Integer = 1
    Private mColumnType As ColumnDestination = ColumnDestination.UserDefined
    Public Sub New(ByVal path As String)
        MyBase.New(path)
        mPath = path
    End Sub
    Public Sub New(ByVal path As String, ByVal defaultEncoding As System.Text.Encoding)
        MyBase.New(path, defaultEncoding)
        mPath = path
    End Sub
    Public Sub New(ByVal path As String, ByVal defaultEncoding As System.Text.Encoding, ByVal detectEncoding As Boolean)
        MyBase.New(path, defaultEncoding, detectEncoding)
        mPath = path
    End Sub
    Public Sub New(ByVal stream As System.IO.Stream)
        MyBase.New(stream)
    End Sub
    Public Sub New(ByVal stream As System.IO.Stream, ByVal defaultEncoding As System.Text.Encoding)
        MyBase.New(stream, defaultEncoding)
    End Sub
    Public Sub New(ByVal stream As System.IO.Stream, ByVal defaultEncoding As System.Text.Encoding, ByVal detectEncoding As Boolean)
        MyBase.New(stream, defaultEncoding, detectEncoding)
    End Sub
    Public Sub New(ByVal stream As System.IO.Stream, ByVal defaultEncoding As System.Text.Encoding, ByVal detectEncoding As Boolean, ByVal leaveOpen As Boolean)
        MyBase.New(stream, defaultEncoding, detectEncoding, leaveOpen)
    End Sub
    Public Sub New(ByVal reader As System.IO.TextReader)
        MyBase.New(reader)
    End Sub
    ''' <summary>
    ''' Selects the source BuildColumnName uses for names: none, a line of the data file, or a
    ''' separate file with one name per line.
    ''' </summary>
    Public Enum ColumnDestination
        UserDefined
        WithinFile
        SeperateFile
    End Enum
    Public Property ColumnLineNumber() As Integer
        Get
            Return mColumnLineNumber
        End Get
        Set(ByVal value As Integer)
            mColumnLineNumber = value
        End Set
    End Property
    Public Property ColumnPath() As String
        Get
            Return mColumnPath
        End Get
        Set(ByVal value As String)
            mColumnPath = value
        End Set
    End Property

    Public Property ColumnType() As ColumnDestination
        Get
            Return mColumnType
        End Get
        Set(ByVal value As ColumnDestination)
            mColumnType = value
        End Set
    End Property
    Public Property Startline() As Long
        Get
            Return mStartLine
        End Get
        Set(ByVal value As Long)
            ' A value below 1 is refused with a message box and the old value kept; raising the
            ' start past the end resets the end to -1, e.g. start 10 with end 5 means read to the
            ' end.
            If value < 1 Then
                MsgBox("StartLine should be greater than 0")
            Else
                mStartLine = value
                If mStartLine > mEndLine Then
                    mEndLine = -1
                End If
            End If
        End Set
    End Property
    Public Property Endline() As Long
        Get
            Return mEndLine
        End Get
        Set(ByVal value As Long)
            ' An end before the start line is ignored without notice, so set Startline first; with
            ' start 10, setting 5 leaves the end unchanged.
            If value < mStartLine Then
            Else
                mEndLine = value
            End If
        End Set
    End Property
    Public Property StartAtRowForAllFile() As Boolean
        Get
            Return mStartAtRowForAllFile
        End Get
        Set(ByVal value As Boolean)
            mStartAtRowForAllFile = value
        End Set
    End Property
    Public Function GetDelimitedData() As DataTable
        Try
            ' BuildTable must create tbl before GetData, which sizes its row buffer from
            ' tbl.Columns.Count.
            BuildTable()
            If GetData() Then
                BuildColumnName()
                Return tbl
            End If
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Function
    Public Function GetFixedLengthData() As DataTable
        Try
            tbl = New DataTable
            ' One column per field width, so FieldWidths must be set before the call; widths 5,
            ' 10, 3 give Col1 to Col3.
            For i As Integer = 1 To MyBase.FieldWidths.Length
                tbl.Columns.Add("Col" & i.ToString, GetType(System.String))
            Next

            If GetData() Then
                BuildColumnName()
                Return tbl
            End If
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Function
    Private Sub BuildColumnName()
        Select Case mColumnType
            Case ColumnDestination.WithinFile
                ' A separate parser with the same settings reads the header line without moving
                ' this instance's position.
                Dim csv As FileIO.TextFieldParser = New FileIO.TextFieldParser(mPath)
                csv.CommentTokens = CommentTokens
                csv.Delimiters = Delimiters
                csv.FieldWidths = FieldWidths
                csv.HasFieldsEnclosedInQuotes = HasFieldsEnclosedInQuotes
                csv.TextFieldType = TextFieldType
                csv.TrimWhiteSpace = TrimWhiteSpace
                Dim currentRecord As String()
                Dim i As Integer = 0
                Try
                    While Not csv.EndOfData
                        ' LineNumber becomes -1 at the end of data, which here means the column
                        ' line lies past the end of the file.
                        While (csv.LineNumber < mColumnLineNumber) And (Not csv.LineNumber = -1)
                            csv.ReadLine()
                        End While
                        If csv.LineNumber = -1 Then
                            Throw New Exception("Column Line does not exist")
                        End If
                        ' After the header record is read, the next pass finds LineNumber beyond
                        ' the column line and stops, so only one record supplies names.
                        If csv.LineNumber > mColumnLineNumber Then
                            Exit While
                        End If
                        currentRecord = csv.ReadFields()
                        i = 0
                        For Each currentField As String In currentRecord
                            ' A name held by a different column is rejected, though re-applying a
                            ' column's own name passes; a record with more fields than columns is
                            ' rejected too.
                            If tbl.Columns.Contains(currentField) AndAlso tbl.Columns.IndexOf(currentField) <> i Then
                                Throw New Exception("Duplicate Column name exists")
                            Else
                                If i >= tbl.Columns.Count Then
                                    Throw New Exception("Number of Columns is greater than the fields")
                                End If
                                tbl.Columns(i).ColumnName = currentField
                            End If
                            i = (i + 1)
                        Next
                    End While
                Catch ex As Microsoft.VisualBasic.FileIO.MalformedLineException
                    Throw New Exception(ex.Message)
                Catch ex1 As Exception
                    Throw New Exception(ex1.Message)
                Finally
                    csv.Close()
                    csv.Dispose()
                End Try
            Case ColumnDestination.SeperateFile
                Dim i As Integer = 0
                ' Each line is taken whole as the next column name; e.g. lines Id and Name rename
                ' the first two columns and leave the rest as ColN. Any name already present, even
                ' on the same column, is rejected.
                Dim csv As FileIO.TextFieldParser = New FileIO.TextFieldParser(mColumnPath)
                Try
                    While Not csv.EndOfData
                        Dim currentRecord As String = csv.ReadLine
                        If tbl.Columns.Contains(currentRecord) Then
                            Throw New Exception("Duplicate Column name exists")
                        Else
                            If i >= tbl.Columns.Count Then
                                Throw New Exception("Number of Columns is greater than the fields")
                            End If
                            tbl.Columns(i).ColumnName = currentRecord
                        End If
                        i = (i + 1)
                    End While
                Catch ex As Microsoft.VisualBasic.FileIO.MalformedLineException
                    Throw New Exception(ex.Message & " is not valid and will be skipped.")
                Catch ex1 As Exception
                    Throw New Exception(ex1.Message & " is not valid and will be skipped.")
                Finally
                    csv.Close()
                    csv.Dispose()
                End Try
        End Select
    End Sub
    ''' <summary>
    ''' Counts the fields of the widest record from the start line to the end of the data, ignoring
    ''' Endline, so ragged rows still fit: records of 3, 5 and 4 fields give Col1 to Col5.
    ''' </summary>
    Private Sub BuildTable()
        Dim count As Integer
        Try
            Dim csv As FileIO.TextFieldParser = New FileIO.TextFieldParser(mPath)
            csv.CommentTokens = CommentTokens
            csv.Delimiters = Delimiters
            csv.FieldWidths = FieldWidths
            csv.HasFieldsEnclosedInQuotes = HasFieldsEnclosedInQuotes
            csv.TextFieldType = TextFieldType
            csv.TrimWhiteSpace = TrimWhiteSpace
            count = 0
            Try
                While Not csv.EndOfData
                    While (csv.LineNumber < mStartLine) And (Not csv.LineNumber = -1)
                        csv.ReadLine()
                    End While
                    If csv.LineNumber = -1 Then
                        ' Reached when the start line lies beyond the last line of the file.
                        Throw New Exception("Start row does not exist")
                    End If
                    Dim currentRecord As String() = csv.ReadFields
                    If currentRecord.Length > count Then
                        count = currentRecord.Length
                    End If
                End While
                tbl = New DataTable
                For i As Integer = 1 To count
                    tbl.Columns.Add("Col" & i.ToString, GetType(System.String))
                Next
            Catch ex As Microsoft.VisualBasic.FileIO.MalformedLineException
                Throw New Exception(ex.Message)
            Catch ex1 As Exception
                Throw New Exception(ex1.Message)
            Finally
                csv.Close()
                csv.Dispose()
            End Try
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try

    End Sub
    Private Function GetData() As Boolean
        ' One buffer serves every row; Rows.Add copies its values into a new row, and Array.Clear
        ' first keeps a short record from inheriting fields of the previous one.
        Dim dr(tbl.Columns.Count - 1) As String
        Try
            While Not EndOfData
                ' Skips lines only until the start line is reached; afterwards LineNumber is
                ' already past it.
                While (LineNumber < mStartLine) And (Not LineNumber = -1)
                    ReadLine()
                End While
                If LineNumber = -1 Then
                    Throw New Exception("Start row does not exist")
                End If
                Dim currentRecord As String() = ReadFields()
                ' A record whose first field is Chr(28) is not stored; with StartAtRowForAllFile
                ' the next Startline minus 1 lines are also skipped, e.g. Startline 3 skips two
                ' lines after it.
                If Not currentRecord(0) = Chr(28) Then
                    Array.Clear(dr, 0, dr.Length)
                    Dim i As Integer = 0
                    For Each currentField As String In currentRecord
                        dr(i) = currentField
                        i = (i + 1)
                    Next
                    tbl.Rows.Add(dr)
                ElseIf mStartAtRowForAllFile Then
                    For i As Integer = 1 To mStartLine - 1
                        ReadLine()
                    Next
                End If
                If mEndLine > -1 Then
                    If LineNumber > mEndLine Then
                        Exit While
                    End If
                End If
            End While
            Return True
        Catch ex As Microsoft.VisualBasic.FileIO.MalformedLineException
            ' Callers receive a plain Exception carrying only the message, so malformed lines
            ' cannot be told apart by type.
            Throw New Exception(ex.Message)
        Catch ex1 As Exception
            Throw New Exception(ex1.Message)
        End Try
    End Function
End Class
End Namespace
