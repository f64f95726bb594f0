''' <summary>
''' The list item for one style format condition of a view: Index is its place in the view's
''' FormatConditions, and the text shows the condition and its values.
''' </summary>
Public Class ItemCondition
    Private ReadOnly fCondition As DevExpress.XtraGrid.StyleFormatCondition

    Public Sub New(ByVal condition As DevExpress.XtraGrid.StyleFormatCondition)
        fCondition = condition
    End Sub

    Public ReadOnly Property Index() As Integer
        Get
            Return CType(fCondition.Column.View, DevExpress.XtraGrid.Views.Base.ColumnView).FormatConditions.IndexOf(fCondition)
        End Get
    End Property

    Public Overrides Function ToString() As String
        Dim text As String = fCondition.Condition.ToString()
        If fCondition.Condition = DevExpress.XtraGrid.FormatConditionEnum.Between Or fCondition.Condition = DevExpress.XtraGrid.FormatConditionEnum.NotBetween Then
            Return String.Format("{0} {1} and {2}", text, fCondition.Value1, fCondition.Value2)
        ElseIf fCondition.Condition = DevExpress.XtraGrid.FormatConditionEnum.None Then
            Return text
        End If
        Return String.Format("{0} {1}", text, fCondition.Value1)
    End Function
End Class
