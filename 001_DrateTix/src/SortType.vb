''' <summary>
''' Order of the nodes in a NodeCollection. NoSort keeps the order of adding.
''' </summary>
Public Enum SortType
    NoSort = 0
    AscendingID
    DescendingID
    AscendingText
    DescendingText
End Enum
