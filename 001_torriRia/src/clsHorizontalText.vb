''' <summary>
''' Plain holder for text measurements. Nothing is computed here.
''' </summary>
Public Class clsHorizontalText

    Public textHeightPixels As Double                    'this is the character height in pixels.  A single line high possibly including
    '   the ascenders does not include descenders like p y and maybe g j q y and the tail on g & q
    Public textClearanceBelow As Double                  '   adding the text clearance below with tall letters (and digits) - the amount of space below
    '   a line of text that contains tall letters or digits, so the baseline of normal letters
    '   also includes the clearance below for tall letters and digits - this allows you to specify text
    '   heights relative to the height of an upper case letter in a box height
    Public textClearanceAbove As Double                  '   clearance for ascenders but not including any accent marks.  All caps and digits fill the box
    '   at the top - but where do you measure them evenly top to bottom -> between the baseline with tall
    '   letters and digits and the baseline that ascenders rest on.  The amount of space between this
    '   baseline so that a window min/max will be the same for the same size heights of tall letters
    Public textWidthUnscaled As Double                   'the rendered length of the string of the text
    Public textWidthScaled As Double
    Public textTotalHeight As Double
    Public testText As String

    ''' <summary>
    ''' Every field keeps its default: 0 for numbers and Nothing for testText.
    ''' </summary>
    Public Sub New()


    End Sub


End Class
