''' <summary>
''' Controls are built in the designer partial; pnlfour and grp_Datapreview start hidden.
''' </summary>
Public Class pnl_four4

End Class
