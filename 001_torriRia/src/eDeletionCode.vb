''' <summary>
''' Why a triangle of clsDelaunay is deleted (deletedINT). The other codes are written as numbers:
''' 1 deleted by list, 4 a side too long, 5 a guard point corner. resetLinesToDeleteTri undoes 3.
''' </summary>
Public Enum eDeletionCode
    NotDeleted = 0
    AllCornersOutside = 2
    ManuallyTestDeleted = 3
End Enum
