' Builds layer names from the layer-name defaults. For a creation place, setting 1 supplies a
' prefix and setting 2 names a layer style, which clsLayerStyles reads from LayerStyles.lst in the
' common folder. The last part of that style's data is parsed into a clsDefaultsLayerStyleItem,
' which then assembles the full name, the first-level name or the prefix. Each call replaces
' layerStyleItem, so it holds only the most recently parsed style.
Option Compare Text
Public Class clsLayerNameStandardsCreation

    Private layerStyle As clsLayerStyles
    Private layerStyleItem As clsDefaultsLayerStyleItem

    ''' <summary>
    ''' Differs from the next overload only in passing modelName on to fullString.
    ''' </summary>
    Public Function returnFullLayerName(ByRef createplace As modEnums.LayerCreationPlaces, ByRef roadName As String, ByRef label As String, ByVal modelName As String, ByVal fums As Boolean) As String
        Dim prefix As String
        Dim suffix As String

        prefix = zdat.myDefaults.layerNames.returnSetting(createplace, 1)
        amendPrefixForModel(createplace, prefix)
        Dim parts() As String
        suffix = zdat.myDefaults.layerNames.returnSetting(createplace, 2)
        layerStyle.returnData(suffix, parts)
        layerStyleItem = New clsDefaultsLayerStyleItem
        layerStyleItem.breakString(parts(UBound(parts)))

        returnFullLayerName = layerStyleItem.fullString(prefix, roadName, label, modelName)

    End Function

    Public Function returnFullLayerName(ByRef createplace As modEnums.LayerCreationPlaces, ByRef roadName As String, ByRef label As String) As String
        Dim prefix As String
        Dim suffix As String

        prefix = zdat.myDefaults.layerNames.returnSetting(createplace, 1)
        amendPrefixForModel(createplace, prefix)
        Dim parts() As String
        suffix = zdat.myDefaults.layerNames.returnSetting(createplace, 2)
        layerStyle.returnData(suffix, parts)
        layerStyleItem = New clsDefaultsLayerStyleItem
        layerStyleItem.breakString(parts(UBound(parts)))

        returnFullLayerName = layerStyleItem.fullString(prefix, roadName, label)

    End Function
    ''' <summary>
    ''' Takes the style by name instead of by creation place and uses an empty prefix. A style whose
    ''' data has fewer than two parts gives an empty string.
    ''' </summary>
    Public Function returnFullLayerName(ByVal styleName As String, ByRef roadName As String, ByRef label As String, ByVal useStyleName As Boolean) As String
        Dim parts() As String
        Dim prefix As String = ""

        layerStyle.returnData(styleName, parts)
        If UBound(parts) < 1 Then Return ""
        layerStyleItem = New clsDefaultsLayerStyleItem
        layerStyleItem.breakString(parts(UBound(parts)))

        returnFullLayerName = layerStyleItem.fullString(prefix, roadName, label)

    End Function
    Public Sub New()
        layerStyle = New clsLayerStyles
        layerStyle.fileName = zdat.filePaths.commonFolder & "LayerStyles.lst"
    End Sub

    Public Function returnPrefixOnly(ByRef createplace As modEnums.LayerCreationPlaces) As String
        Dim prefix As String
        Dim Suffix As String

        prefix = zdat.myDefaults.layerNames.returnSetting(createplace, 1)
        amendPrefixForModel(createplace, prefix)
        Dim parts() As String
        Suffix = zdat.myDefaults.layerNames.returnSetting(createplace, 2)
        layerStyle.returnData(Suffix, parts)
        layerStyleItem = New clsDefaultsLayerStyleItem
        layerStyleItem.breakString(parts(UBound(parts)))

        returnPrefixOnly = layerStyleItem.prefixOnlyNOTUSED(prefix)
        ' Appends X when the prefix equals the alignment layer prefix, ignoring case, so the
        ' result never equals that prefix.
        If UCase(returnPrefixOnly) = UCase(zdat.myDefaults.mAlignmentLayerPrefix) Then
            returnPrefixOnly = returnPrefixOnly & "X"
        End If
    End Function
    ''' <summary>
    ''' Uses the same lookup as returnFullLayerName, but the name is built by FirstLevelString.
    ''' </summary>
    Public Function returnFirstLevelName(ByRef createplace As modEnums.LayerCreationPlaces, ByRef roadName As String, ByRef label As String) As String
        Dim prefix As String
        Dim suffix As String

        prefix = zdat.myDefaults.layerNames.returnSetting(createplace, 1)
        amendPrefixForModel(createplace, prefix)
        Dim parts() As String
        suffix = zdat.myDefaults.layerNames.returnSetting(createplace, 2)
        layerStyle.returnData(suffix, parts)
        layerStyleItem = New clsDefaultsLayerStyleItem
        layerStyleItem.breakString(parts(UBound(parts)))

        returnFirstLevelName = layerStyleItem.FirstLevelString(prefix, roadName, label)

    End Function

    ''' <summary>
    ''' The prefix is changed in place. Boundary2D and Boundary3D layers get the global model name
    ''' and a dash appended, so prefix B with model name M becomes BM-.
    ''' </summary>
    Public Sub amendPrefixForModel(ByRef createplace As modEnums.LayerCreationPlaces, ByRef prefix As String)
        If createplace = modEnums.LayerCreationPlaces.Boundary3D Or createplace = modEnums.LayerCreationPlaces.Boundary2D Then
            prefix = prefix & zdat.globalModelName & "-"
        End If
    End Sub

End Class
