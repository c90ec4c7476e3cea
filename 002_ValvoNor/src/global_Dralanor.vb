''' <summary>
''' These are gradient directions for the themed controls, where None means a flat fill.
''' </summary>
Public Enum LinearGradientMode
    Horizontal
    Vertical
    ForwardDiagonal
    BackwardDiagonal
    None
End Enum

''' <summary>
''' Each corner is a single bit, so combined names equal the OR of their corners. For example,
''' TopLeft Or BottomRight is 9 (BottomRight_TopLeft), and All is 15, with every bit set.
''' </summary>
<Flags()> _
Public Enum CornerCurveMode
    None = &H0

    TopLeft = &H1
    TopRight = &H2
    TopLeft_TopRight = &H3

    BottomLeft = &H4
    TopLeft_BottomLeft = &H5
    TopRight_BottomLeft = &H6

    TopLeft_TopRight_BottomLeft = &H7

    BottomRight = &H8
    BottomRight_TopLeft = &H9
    BottomRight_TopRight = &HA
    BottomRight_TopLeft_TopRight = &HB

    BottomRight_BottomLeft = &HC
    BottomRight_TopLeft_BottomLeft = &HD
    BottomRight_TopRight_BottomLeft = &HE

    All = &HF
End Enum
