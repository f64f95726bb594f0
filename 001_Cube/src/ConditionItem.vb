''' <summary>
''' Constructs the item by running InitializeComponent and does no other setup.
''' </summary>
Public Class ConditionItem

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
