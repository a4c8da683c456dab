' Stand-in for the GrapeCity ElTabelle MultiRowSheet grid, built on DataGridView: its enums.
Namespace GrapeCity.Win.ElTabelle

    ''' <summary>Actions for KeyAction and Shortcuts.</summary>
    Public Enum MKeyAction
        ''' <summary>Next cell that can be activated, wrapping to the next record's first one.</summary>
        NextColumn = 1
        ''' <summary>Inserts a record at the active record, only when AllowUserToAddMRows.</summary>
        InsertRow = 5
        ''' <summary>Begins editing the active cell.</summary>
        EnterCell = 16
        ''' <summary>Leaves the edit, putting back the value the cell had when the edit began.</summary>
        LeftCellEdit = 17
        ''' <summary>Goes to the first record's first enterable cell.</summary>
        FirstCell = 18
    End Enum

    ''' <summary>How cells are edited: Edit and Numeric edit, Delete shows the records only.</summary>
    Public Enum EditType
        Edit = 0
        Numeric = 1
        Delete = 2
    End Enum

    Public Enum DirectionMode
        None = 0
        Vertical = 1
    End Enum

    ''' <summary>What moves the cursor out of a cell (MLeaveCellEventArgs.MoveStatus).</summary>
    Public Enum MoveStatus
        Key = 0
        Mouse = 1
        Program = 2
    End Enum

    ''' <summary>Names of CellNotify; a cell's own notify name (a number from the template) comes as it is.</summary>
    Public Enum CellNotifyEvents
        ActiveCellMessage = 1
    End Enum

End Namespace
