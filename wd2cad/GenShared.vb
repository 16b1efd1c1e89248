''' <summary>
''' Holds two public Short-based enums: centroid method choices, and a region scope where Inner is
''' -1, All is 0 and Outer is 1.
''' </summary>
Public Module GenShared

    Public Enum CentroidMethod As Short
        Average = 0
        Median = 1
        Standard = 2
        HalfExtents = 3
        AlwaysInside = 4
    End Enum

    Public Enum RegionScope As Short
        All = 0
        Inner = -1
        Outer = 1
    End Enum


End Module
