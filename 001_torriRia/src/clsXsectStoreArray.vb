Imports TD.AutoCADConstants
Imports TD.SolidEdgeFramework
Imports TD.SolidEdgeConstants
Imports BrUtils.BrUtilsSelectionSet
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Microsoft.VisualBasic.Compatibility

Imports ardAssemblyOne

Public Class clsXsectStoreArray
    Private xsect As sectionTYPEQZ()

    ''' <summary>
    ''' Starts with one element, so returnXsect before passInXsect yields a single default section.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()
        'had to do this because VB6 now checks for initialised variables prior to making use of them.
        ReDim xsect(0)
    End Sub

    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

    Public Sub passInXsect(ByRef xsectData() As sectionTYPEQZ)
        ' Stores a copy of the array, so later resizing of the caller's array leaves this one
        ' unchanged.
        xsect = VB6.CopyArray(xsectData)
    End Sub

    Public Sub returnXsect(ByRef xsectData() As sectionTYPEQZ)
        xsectData = VB6.CopyArray(xsect)
    End Sub

End Class
