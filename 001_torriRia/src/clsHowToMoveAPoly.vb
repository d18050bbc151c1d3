''' <summary>
''' How an edited profile label polyline is to be moved: option 1 shifts it sideways to
''' opt1hx1..opt1hx2, option 2 moves it up or down (flipped for flipped details) to opt2vy1,
''' option 3 moves its last two points to x opt3vx1; opt4hy1 is the level for a horizontal move.
''' </summary>
Public Class clsHowToMoveAPoly
    Public opt1moveHorizontal As Boolean
    Public opt1hx1 As Double
    Public opt1hx2 As Double
    Public opt2moveVertical As Boolean
    Public opt2moveVerticalFlip As Boolean
    Public opt2vy1 As Double
    Public opt3movelast2x As Boolean
    Public opt3vx1 As Double
    Public opt4hy1 As Double
End Class
