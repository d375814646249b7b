' Stand-in for the enums of the ComponentOne list library (C1.Win.C1List) that the designer files in
' src/ set; only the values they name. DataMode and ComboStyle are accepted: a combo takes both AddItem
' rows and a DataSource, and is always a drop-down list.
Namespace C1.Win.C1List

    Public Enum DataModeEnum
        Normal
        AddItem
    End Enum

    Public Enum ComboStyleEnum
        DropdownList
    End Enum

    Public Enum DropdownPositionEnum
        UseOnlyAvailableSpace
        LeftDown
    End Enum

    Public Enum LineStyleEnum
        None
    End Enum

    Public Enum VisualStyle
        Office2007Blue
    End Enum

End Namespace
