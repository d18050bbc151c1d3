' Builds a new object for an integer id so that callers get the right data or form class for that
' id. The first two functions pair up: for ids 3049, 3053, 3054, 3056, 3058 and 3060,
' objectPlanClassFactoryDATA returns the data object (ITreeViewData) and
' objectPlanClassFactoryFORM returns the matching form object (IFormDataEntry).
' treeviewClassFactory returns IPlotBandLocation data for 3025 and 3045. Each call creates a fresh
' instance, so callers do not share state through these functions.
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports TD.AutoCADConstants
Imports TD.SolidEdgeFramework
Imports TD.SolidEdgeConstants
Imports BrUtils.BrUtilsSelectionSet
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Runtime
Imports ardAssemblyOne
Imports Autodesk.AutoCAD.ApplicationServices
Imports System.Windows.Forms
Public Module csd2018ClassFactories
    ''' <summary>
    ''' Each of the six ids with a Return gets a new object at once. Every other id, including 3055,
    ''' 3057 and 3059 whose cases are empty, falls out of the Select, shows the message and returns
    ''' Nothing.
    ''' </summary>
    Public Function objectPlanClassFactoryDATA(id As Integer) As ITreeViewData

        Select Case id
            Case 3060
                Dim data As New DATfrmobjectAlignAnnoCSD
                Return data
            Case 3058
                Dim data As New DATfrmRandomOffsetsOBJECTCSD
                Return data
            Case 3056
                Dim data As New DATfrmObjectRoadPlotCSD
                Return data
            Case 3054
                Dim data As New DATfrmObjectSlopes
                Return data
            Case 3053
                Dim data As New DATfrmObjectVCPlotCSD
                Return data
            Case 3049
                Dim data As New DATfrmRandomLabelsOBJECTCSD
                Return data
            Case 3055
            Case 3057
            Case 3059
        End Select
        ' Any new data class must get a Case with its own Return above this line, or its id ends
        ' up here.
        MsgBox("Add to objectPlanClassFactory " & id)
        Return Nothing
    End Function
    ''' <summary>
    ''' Id 2999 returns Nothing without a message. Any other unlisted id shows the message and also
    ''' returns Nothing. Ids 3025 and 3045 have a form here, but their data objects come from
    ''' treeviewClassFactory.
    ''' </summary>
    Public Function objectPlanClassFactoryFORM(id As Integer) As IFormDataEntry

        Select Case id
            Case 3049
                Dim data As New clsfrmRandomLabelsOBJECT
                Return data
            Case 3053
                Return New clsfrmObjectVCPlotCSD
            Case 3054
                Return New clsfrmObjectSlopes
            Case 3056
                Return New clsfrmObjectRoadPlotCSD
            Case 3058
                Return New clsfrmRandomOffsetsOBJECTCSD
            Case 3060
                Return New clsfrmobjectAlignAnnoCSD
            Case 3025
                Dim out2 As New clsfrmUSProfileChainage
                Return out2
            Case 3045
                Return New clsfrmProfileManagerSimple
            Case 2999
            Case Else
                MsgBox("Add to objectPlanClassFactory " & id)
        End Select
        Return Nothing
    End Function

    ''' <summary>
    ''' Only 3025 and 3045 produce an object. 2999 and every other id return Nothing silently, with
    ''' no message as in the functions above.
    ''' </summary>
    Public Function treeviewClassFactory(id As Integer) As IPlotBandLocation

        Select Case id
            Case 3025 'TYPE_FORM_US_PROFILE_CHAINAGE
                Dim out As New DATfrmUSProfileChainage
                Return out
            Case 3045 'profile manager 
                Dim out As New DATfrmProfileManagerSimple
                Return out
            Case 2999
        End Select
        Return Nothing
    End Function
End Module
