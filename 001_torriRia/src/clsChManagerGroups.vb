''' <summary>
''' Which groups of chainages a chainage list copies from the list before it ("1" to copy):
''' standard, horizontal, vertical, super, model, extras, mesh, deleted, design and sampling.
''' </summary>
Public Class clsChManagerGroups
    Public chkStandard As New clsDataStorage
    Public chkHorizontal As New clsDataStorage
    Public chkVertical As New clsDataStorage
    Public chkSuper As New clsDataStorage
    Public chkModel As New clsDataStorage
    Public chkExtras As New clsDataStorage
    Public chkMesh As New clsDataStorage
    Public chkDeleted As New clsDataStorage
    Public chkDesign As New clsDataStorage
    Public chkSampling As New clsDataStorage
End Class
