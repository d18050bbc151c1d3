''' <summary>
''' Holds, with no behaviour, one vertical curve's label values: start, end and IP chainages and
''' levels, two grades in two forms, length, k factor, radius, a high/low point and plotted
''' positions.
''' </summary>
Public Class clsVCLabelData
    Public startch As Double
    Public startlevel As Double
    Public endCh As Double
    Public endLevel As Double
    Public g1 As Double
    Public g2 As Double
    Public g1percen As Double
    Public g2percen As Double
    Public length As Double
    Public IPChain As Double
    Public ipLevel As Double
    Public kFact As Double
    Public radius As Double
    Public hiloCh As Double
    Public hiloLevel As Double
    Public hiloType As Integer
    Public vcSTartx As Double
    Public vcEndX As Double
    Public vcIPx As Double
    Public vcSTarty As Double
    Public vcEndy As Double
    Public vcIPy As Double
    Public vcIPProfileLevel As Double
End Class
