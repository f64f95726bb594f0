''' <summary>
''' Rebuilds an empty "Styleconditions" table inside a caller's DataSet and hands the same DataSet
''' back, giving callers a fixed fourteen-column shape to fill with style-condition rows. Any
''' existing table of that name is dropped together with its rows, so every call starts from zero
''' rows. The class keeps no state, and its one method is Shared.
''' </summary>
Public Class cls_Table

    Public Shared Function get_StyleCondition(ByVal ds As DataSet) As DataSet
        Try
            ' Removing first stops Tables.Add from failing on a duplicate table name, and it
            ' discards rows left from an earlier call.
            If ds.Tables.Contains("Styleconditions") Then
                ds.Tables.Remove("Styleconditions")
            End If

            ' Tables.Add returns a table that is already attached to ds, so the columns added
            ' below appear in the DataSet the method returns.
            Dim table As DataTable = ds.Tables.Add("Styleconditions")

            ' Col_ID holds Int32, Value1 and Value2 hold Decimal, the Is* flags hold Boolean, and
            ' the name, level, condition and colour columns hold String.
            Dim myColumnID As New DataColumn("Col_ID")
            myColumnID.DataType = System.Type.GetType("System.Int32")
            Dim myColumnName As New DataColumn("ColumnName")
            myColumnName.DataType = System.Type.GetType("System.String")
            Dim myColumnLevelID As New DataColumn("LevelID")
            myColumnLevelID.DataType = System.Type.GetType("System.String")
            Dim myColumnCondition As New DataColumn("Condition")
            myColumnCondition.DataType = System.Type.GetType("System.String")
            Dim myColumnValue1 As New DataColumn("Value1")
            myColumnValue1.DataType = System.Type.GetType("System.Decimal")
            Dim myColumnValue2 As New DataColumn("Value2")
            myColumnValue2.DataType = System.Type.GetType("System.Decimal")
            Dim myColumnIsCell As New DataColumn("IsCell")
            myColumnIsCell.DataType = System.Type.GetType("System.Boolean")
            Dim myColumnIsGrandTotalCell As New DataColumn("IsGrandTotalCell")
            myColumnIsGrandTotalCell.DataType = System.Type.GetType("System.Boolean")
            Dim myColumnIsTotalCell As New DataColumn("IsTotalCell")
            myColumnIsTotalCell.DataType = System.Type.GetType("System.Boolean")
            Dim myColumnIsCustomTotalCell As New DataColumn("IsCustomTotalCell")
            myColumnIsCustomTotalCell.DataType = System.Type.GetType("System.Boolean")
            Dim myColumnBackColor As New DataColumn("BackColor")
            myColumnBackColor.DataType = System.Type.GetType("System.String")
            Dim myColumnForeColor As New DataColumn("ForeColor")
            myColumnForeColor.DataType = System.Type.GetType("System.String")
            Dim myColumnIsBold As New DataColumn("IsBold")
            myColumnIsBold.DataType = System.Type.GetType("System.Boolean")
            Dim myColumnIsApplyRow As New DataColumn("IsApplyRow")
            myColumnIsApplyRow.DataType = System.Type.GetType("System.Boolean")

            ' The add order fixes the ordinals, from Col_ID at 0 to IsApplyRow at 13, so any code
            ' that reads these columns by index depends on this sequence.
            table.Columns.Add(myColumnID)
            table.Columns.Add(myColumnName)
            table.Columns.Add(myColumnLevelID)
            table.Columns.Add(myColumnCondition)
            table.Columns.Add(myColumnValue1)
            table.Columns.Add(myColumnValue2)
            table.Columns.Add(myColumnIsCell)
            table.Columns.Add(myColumnIsGrandTotalCell)
            table.Columns.Add(myColumnIsTotalCell)
            table.Columns.Add(myColumnIsCustomTotalCell)
            table.Columns.Add(myColumnBackColor)
            table.Columns.Add(myColumnForeColor)
            table.Columns.Add(myColumnIsBold)
            table.Columns.Add(myColumnIsApplyRow)

        Catch ex As Exception
            ' A bare Throw keeps the original stack trace, so a Nothing ds surfaces to the caller
            ' as the NullReferenceException raised at ds.Tables.
            Throw
        End Try
        ' This is the same instance passed in, so the caller's own reference already shows the new
        ' table.
        Return ds
    End Function
End Class
