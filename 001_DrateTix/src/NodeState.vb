''' <summary>
''' Names the two states a node can take, Collapsed (0) and Expanded (1).
''' </summary>
Public Enum NodeState
    Collapsed
    Expanded
End Enum
