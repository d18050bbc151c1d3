''' <summary>
''' Gives the dictionary key of a drawn label for a viewport.
''' </summary>
Public Interface IPartialKey
    Function PartialKey(vp As clsARDViewport, data As clsDataHolder) As clsDictionaryDraw
End Interface
