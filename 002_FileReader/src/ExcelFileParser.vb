' Reads worksheets of a workbook into one DataTable through Excel automation. The constructor
' starts a hidden Excel instance, opens the file and records the Excel process id. GetSheet lists
' each sheet with its used range. ParseExcelSheet walks the SelectedSheets items of the list box
' assigned through Selectedsheet, which must be set first, and appends the values of each
' requested range as rows of string columns. CloseSheet saves the workbook and quits Excel, while
' DisposeExcelObject releases the COM objects and quits without calling Save.
Option Strict Off
Imports DevExpress.XtraEditors
Imports System.Runtime.InteropServices

Class SelectedSheets
    Private mSheetName As String
    Private mOrder As Integer
    ''' <summary>
    ''' Range starts empty and the constructor fills only ActualRange, so until Range is set
    ''' ParseExcelSheet reads the sheet's whole used range.
    ''' </summary>
    Private mRange As String = ""
    Private mActualRange As String
    Sub New(ByVal sheet As String, ByVal range As String)
        mSheetName = sheet
        mActualRange = range
    End Sub
    Public Property ActualRange() As String
        Get
            Return mActualRange
        End Get
        Set(ByVal value As String)
            mActualRange = value
        End Set
    End Property
    Public Property SheetName() As String
        Get
            Return mSheetName
        End Get
        Set(ByVal Value As String)
            mSheetName = Value
        End Set
    End Property
    Public Property Range() As String
        Get
            Return mRange
        End Get
        Set(ByVal Value As String)
            mRange = Value
        End Set
    End Property
    Public Overrides Function ToString() As String
        Return mSheetName
    End Function
End Class

Public Class ExcelFileParser
    Private mSelectedSheet As ListBoxControl
    Private mExcelFile As String
    Private mFirstRowHeader As Boolean = False
    Private mGeneratedTable As DataTable
    Private oAppln As Microsoft.Office.Interop.Excel.Application
    Private oWorkBook As Microsoft.Office.Interop.Excel.Workbook
    Private oWorkSheet As Microsoft.Office.Interop.Excel.Worksheet
    ''' <summary>
    ''' Filled through GetWindowThreadProcessId in the constructor; it stays 0 if opening fails
    ''' before that call.
    ''' </summary>
    Private mProcIdXL As Integer = 0
    Public Property ExcelFile() As String
        Get
            Return mExcelFile
        End Get
        Set(ByVal value As String)
            mExcelFile = value
        End Set
    End Property
    Public Property ProcIdXL() As Integer
        Get
            Return mProcIdXL
        End Get
        Set(ByVal value As Integer)
            mProcIdXL = value
        End Set
    End Property
    Public WriteOnly Property Selectedsheet() As ListBoxControl
        Set(ByVal value As ListBoxControl)
            mSelectedSheet = value
        End Set
    End Property
    Public ReadOnly Property GeneratedTable() As DataTable
        Get
            Return mGeneratedTable
        End Get
    End Property
    Public Property FirstRowHeader() As Boolean
        Get
            Return mFirstRowHeader
        End Get
        Set(ByVal value As Boolean)
            mFirstRowHeader = value
        End Set
    End Property
    Public Sub New(ByVal myFile As String)
        Dim proc As Process
        mExcelFile = myFile
        Dim hwnd As Integer
        Try
            oAppln = New Microsoft.Office.Interop.Excel.Application
            oAppln.Visible = False
            oAppln.ScreenUpdating = False
            oWorkBook = oAppln.Workbooks.Open(myFile)
            ' The Excel window handle is mapped to its owning process id, which is exposed through
            ' ProcIdXL.
            hwnd = oAppln.Hwnd
            GetWindowThreadProcessId(hwnd, ProcIdXL)
            proc = Process.GetProcessById(ProcIdXL)

        Catch ex As Exception
            ' A failure is shown in a message box instead of being thrown, and the Excel objects
            ' created so far are released, so the caller still gets an instance but with its
            ' workbook field cleared.
            MsgBox(ex.Message, , "Excel Reader")
            DisposeExcelObject()
        End Try
    End Sub
    Public Function GetSheet() As String()
        ' Each entry is the sheet name with its used range in brackets, e.g. a sheet Data using A1
        ' to C10 gives Data[A1:C10].
        Dim sheetCollection(oWorkBook.Sheets.Count - 1) As String
        Dim c As Integer
        Try
            Dim arrList As New ArrayList
            c = 0
            For Each s As Microsoft.Office.Interop.Excel.Worksheet In oWorkBook.Sheets
                Dim RangeUsed As String = s.UsedRange.Address(, , Microsoft.Office.Interop.Excel.XlReferenceStyle.xlA1).Replace("$", "")
                ' A single-cell used range has no colon, so it is doubled: B2 becomes B2:B2,
                ' keeping every entry in start:end form.
                If RangeUsed.IndexOf(":") = -1 Then
                    RangeUsed &= ":" & RangeUsed
                End If
                sheetCollection(c) = s.Name & "[" & RangeUsed & "]"
                If Not s Is Nothing Then
                    ReleaseComObject(s)
                End If
                c += 1
            Next
        Catch ex As Exception
            ' On error Excel is released and the error is passed on to the caller.
            DisposeExcelObject()
            Throw
        End Try
        Return sheetCollection
    End Function
    Public Sub ParseExcelSheet()
        Dim cellRange As Microsoft.Office.Interop.Excel.Range
        Dim cellCount As Boolean = False
        Dim row As DataRow
        Try
            mGeneratedTable = New DataTable
            ' The previous sheet's COM reference is released before the next sheet is fetched, so
            ' only one worksheet is held at a time.
            For Each s As SelectedSheets In mSelectedSheet.Items
                If Not oWorkSheet Is Nothing Then
                    ReleaseComObject(oWorkSheet)
                End If
                oWorkSheet = CType(oWorkBook.Sheets(s.SheetName), Microsoft.Office.Interop.Excel.Worksheet)
                ' A Range of comma-separated addresses is read area by area; a trailing comma is
                ' rejected, while a null or empty Range falls back to the used range.
                Dim rangeArray() As String = {""}
                If Not s.Range Is Nothing Then
                    If s.Range.EndsWith(",") Then
                        Throw New Exception("Range of " & oWorkSheet.Name & " is not Valid")
                    Else
                        rangeArray = s.Range.Split(",")
                    End If
                End If
                For i As Integer = 0 To rangeArray.Length - 1
                    If rangeArray(i) = "" Then
                        cellRange = oWorkSheet.UsedRange
                    Else
                        cellRange = oWorkSheet.Range(rangeArray(i))
                    End If

                    ' Columns only grow to the widest range seen so far; a narrower later range
                    ' leaves its trailing cells DBNull.
                    If mGeneratedTable.Columns.Count < cellRange.Columns.Count Then
                        BuildColumn(cellRange.Columns.Count)
                    End If
                    Dim j As Integer = 1
                    'If First Row is header then set the column properties on First Row
                    If mFirstRowHeader Then
                        ' Header names come only from the first range processed; blank header
                        ' cells keep their ColN name, and later ranges and sheets keep their own
                        ' first row as data.
                        If Not cellCount Then
                            For c As Integer = 1 To mGeneratedTable.Columns.Count
                                If Not cellRange.Cells(1, c).text.ToString.Trim = "" Then
                                    mGeneratedTable.Columns(c - 1).ColumnName = cellRange.Cells(1, c).text
                                End If
                            Next
                            cellCount = True
                            j = 2
                        End If
                    End If
                    ' Value gives a 1-based two-dimensional array for a multi-cell range but a
                    ' scalar for a single cell, so the scalar is wrapped in a 1-by-1 array with
                    ' lower bounds of 1 to share the loop below; an empty single cell gives
                    ' Nothing and adds no row.
                    Dim cellValue As Object = cellRange.Value
                    Dim cinfo(,) As Object = Nothing
                    If TypeOf cellValue Is Object(,) Then
                        cinfo = CType(cellValue, Object(,))
                    ElseIf Not cellValue Is Nothing Then
                        cinfo = CType(Array.CreateInstance(GetType(Object), New Integer() {1, 1}, New Integer() {1, 1}), Object(,))
                        cinfo(1, 1) = cellValue
                    End If
                    If Not cinfo Is Nothing Then
                        ' j starts at 2 when the header was consumed, so a 5-row range with a
                        ' header adds rows 2 to 5, four rows.
                        While (j <= cinfo.GetUpperBound(0))
                            row = mGeneratedTable.NewRow
                            For k As Integer = 1 To cinfo.GetUpperBound(1)
                                row(k - 1) = cinfo.GetValue(j, k)
                            Next
                            mGeneratedTable.Rows.Add(row)
                            j = j + 1
                        End While
                    End If
                    If Not cellRange Is Nothing Then
                        ReleaseComObject(cellRange)
                    End If
                Next
            Next

        Catch ex As Exception
            ' Errors raised by Excel are reported as an invalid range on the current sheet; others
            ' are rethrown with only their message.
            If ex.Source = "Microsoft.Office.Interop.Excel" Then
                Throw New Exception("Range of " & oWorkSheet.Name & " is not Valid")
            Else
                Throw New Exception(ex.Message)
            End If
        Finally
            If Not cellRange Is Nothing Then
                ReleaseComObject(cellRange)
            End If

        End Try
    End Sub
    ''' <summary>
    ''' Saves the workbook before closing, so the file on disk is written back, then quits Excel,
    ''' releases each reference once and forces a garbage collection.
    ''' </summary>
    Public Sub CloseSheet()
        oWorkBook.Save()
        oWorkBook.Close()
        oAppln.Quit()
        releaseObject(oWorkSheet)
        releaseObject(oWorkBook)
        releaseObject(oAppln)
    End Sub
    Private Sub releaseObject(ByVal obj As Object)
        Try
            System.Runtime.InteropServices.Marshal.ReleaseComObject(obj)
            obj = Nothing
        Catch ex As Exception
            obj = Nothing
        Finally
            GC.Collect()
        End Try
    End Sub
    ''' <summary>
    ''' Appends string columns named by position until the count is reached, e.g. growing from 2 to
    ''' 4 columns adds Col3 and Col4.
    ''' </summary>
    Private Sub BuildColumn(ByVal ColumnCount As Integer)
        Try
            While (mGeneratedTable.Columns.Count < ColumnCount)
                mGeneratedTable.Columns.Add("Col" & (mGeneratedTable.Columns.Count + 1), GetType(System.String))
            End While
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub
    Public Sub DisposeExcelObject()
        If Not oWorkSheet Is Nothing Then
            ReleaseComObject(oWorkSheet)
        End If
        If Not oWorkBook Is Nothing Then
            ReleaseComObject(oWorkBook)
        End If
        If Not oAppln Is Nothing Then
            oAppln.Quit()
            ReleaseComObject(oAppln)
        End If
    End Sub
    ''' <summary>
    ''' Releases until Marshal.ReleaseComObject reports no remaining references, ignores release
    ''' errors, and, because Reference is ByRef, clears the caller's variable.
    ''' </summary>
    Private Sub ReleaseComObject(ByRef Reference As Object)
        Try
            While System.Runtime.InteropServices.Marshal.ReleaseComObject(Reference) > 0
            End While
        Catch
        Finally
            Reference = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Win32 call that writes the id of the process owning the given window into lpdwProcessId.
    ''' </summary>
    Private Declare Auto Function _
  GetWindowThreadProcessId Lib "user32.dll" _
  (ByVal hwnd As IntPtr, ByRef lpdwProcessId As _
  Integer) As Integer

End Class
