''' <summary>
''' Declares five Integer enums whose members carry explicit values. All but nodeMode start at 1, so
''' a new, unset variable of those four types holds 0, which matches none of their named members.
''' </summary>
Public Enum movedirection As Integer
    horizontalLine = 1
    verticalLine = 2
End Enum
Public Enum nodeMode As Integer
    add = 0
    edit1 = 1
    delete2 = 2
    copy3 = 3
End Enum
Public Enum plateLocationSetting As Integer
    front1 = 1
    build2 = 2
    swale3 = 3
    back4 = 4
    random5 = 5
    onside6 = 6
End Enum
Public Enum plateEnum As Integer
    minimumZ1 = 1
    maximumZ2 = 2
    aveZ3 = 3
    fixedz4 = 4
    fromroad5 = 5
    fromSurface6 = 6
    fromThisPlate7 = 7
    fromAnotherPlate8 = 8
End Enum
Public Enum routinetofix As Integer
    createsurface = 1
    createalignment = 2
    roadsactivesettings = 3
    pipesettings = 4
    edittemplates = 5
    dumpmessage = 6
End Enum
