''' <summary>
''' Constants shared by the plotting routines. The module is imported by the namespace, so its
''' names can be used with or without "modConstants.".
''' </summary>
Public Module modConstants
    ''' <summary>
    ''' Gap, in plotted units, between a profile band's heading text and the heading box. The plot
    ''' classes copy it when they are built.
    ''' </summary>
    Public profilePlotHeadingClearance As Double = 2.0#

    ' Horizontal text alignments, numbered as the CAD host numbers them.
    Public Const acAlignmentLeft As Integer = 0
    Public Const acAlignmentCenter As Integer = 1
    Public Const acAlignmentRight As Integer = 2

    Public Const ZERO As Double = 0.0#
    Public Const HALF As Double = 0.5#
    Public Const TWO As Double = 2.0#
    Public Const gcdbPI As Double = Math.PI
    Public Const PIE As Double = Math.PI
    Public Const vbText As CompareMethod = CompareMethod.Text
End Module
