''' <summary>
''' An item shown in the vertical geometry editor.
''' </summary>
Public Interface IVGEDisplay
    Property addToConstraintCombo As Boolean
    Property canDrawLines As Boolean
    Property candrawText As Boolean
    Property checkExtents As Boolean
    ReadOnly Property getStart As Double
    Function canDraw(item As VGEDrawItems) As Boolean
    Sub drawlines(eyeshwr As clsEyeShotWrapper, drawStuff As clsVGEDrawingParam)
    Sub drawText(item As VGEDrawItems, eyeshwr As clsEyeShotWrapper, drawStuff As clsVGEDrawingParam)
    ''' <summary>
    ''' All four bounds are ByRef. xrangeExtents, further down, takes its x range by value and can
    ''' write back only ymin and ymax.
    ''' </summary>
    Sub fullExtents(ByRef xmin As Double, ByRef ymin As Double, ByRef xmax As Double, ByRef ymax As Double)
    ''' <summary>
    ''' The Boolean return, with level passed ByRef, lets the implementer report a chainage that has
    ''' no level without using a special level value.
    ''' </summary>
    Function getLevel(chainage As Double, ByRef level As Double) As Boolean
    Sub xrangeExtents(xleft As Double, xright As Double, ByRef ymin As Double, ByRef ymax As Double)
End Interface
