Imports DevExpress.XtraGrid
Imports DevExpress.XtraPivotGrid

Namespace Common

    ''' <summary>
    ''' A style condition of the pivot as the condition lists show it: "Greater 100", "Between 10 And 20".
    ''' </summary>
    Public Class DemoFormatCondition
        ''' <summary>
        ''' The condition is read each time the text is built, so the text follows later changes to
        ''' its values.
        ''' </summary>
        Private ReadOnly mCondition As PivotGridStyleFormatCondition

        Public Sub New(ByVal condition As PivotGridStyleFormatCondition)
            mCondition = condition
        End Sub

        Public ReadOnly Property Condition() As PivotGridStyleFormatCondition
            Get
                Return mCondition
            End Get
        End Property

        Public Overrides Function ToString() As String
            Dim text As String = mCondition.Condition.ToString()
            ' None shows no values, and the two range operators show both values. Every other
            ' operator shows only Value1 and ignores Value2.
            Select Case mCondition.Condition
                Case FormatConditionEnum.None
                    Return text
                Case FormatConditionEnum.Between, FormatConditionEnum.NotBetween
                    ' NotBetween with values 5 and 9 gives "NotBetween 5 And 9", because the enum
                    ' member's name is used unchanged.
                    Return String.Format("{0} {1} And {2}", text, mCondition.Value1, mCondition.Value2)
                Case Else
                    Return String.Format("{0} {1}", text, mCondition.Value1)
            End Select
        End Function
    End Class

End Namespace
