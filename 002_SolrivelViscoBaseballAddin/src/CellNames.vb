''' <summary>
''' Collects, as string constants, the ShapeSheet cell names that the add-in reads from Visio
''' shapes. Code such as the shape-kind check in ViscoShapeHelper looks a cell up through these
''' constants rather than through its own literal.
''' </summary>
Friend Class CellNames
    Friend Const UserInvisibleScore As String = "User.InvisibleScore"
    Friend Const UserInvisibleZero As String = "User.InvisibleZero"
    Friend Const PropZero As String = "Prop.Zero"
    Friend Const UserExcludeTieBreakToTotal As String = "User.ExcludeTieBreakToTotal"

    Friend Const UserShapeKind As String = "User.ShapeKind"

    Friend Const FillForegnd As String = "FillForegnd"
    Friend Const FillPattern As String = "FillPattern"

    Friend Const UserGameSetInning As String = "User.GameSetInning"
    Friend Const UserGameSetPrm As String = "User.GameSetPrm"

End Class
