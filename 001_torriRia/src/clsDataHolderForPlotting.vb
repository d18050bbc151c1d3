''' <summary>
''' Bundles string-keyed dictionaries of cross-section types, unstable-line volume lists, and
''' existing and design sections, all Nothing until assigned.
''' </summary>
Public Class clsDataHolderForPlotting
    Public chainageSteps As Dictionary(Of String, crossSectionType)
    Public stepStrippping As Dictionary(Of String, crossSectionType)
    Public unstableLines As Dictionary(Of String, List(Of clsUnstableLineVolumes))
    Public existing As Dictionary(Of String, clsSection1)
    Public design As Dictionary(Of String, clsSection1)

End Class
