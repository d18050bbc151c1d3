' Red or black node colour used by clsBinaryTree's balancing rules.
Option Strict On
Public Enum EColour
    Black = 0
    Red = -1
End Enum
