''' <summary>
''' Carries one sampled section end point as an offset and an elevation.
''' </summary>
Public Class MySampledSectionLink
  Public endPointOffset As Double
  Public EndPointElevation As Double
End Class
