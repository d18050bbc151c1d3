''' <summary>
''' Declares plain data holders. clsTextStyleStuff groups a text style's ObjectId with its x scale
''' and oblique angle. clsautocode and clsautocode1 build named clsDataStorage items in their
''' constructors; clsautocode registers its two check items in variableData, while clsautocode1
''' creates three flex text columns and leaves variableData empty.
''' </summary>
Public Class clsTextStyleStuff
    Public ObjectId As Teigha.DatabaseServices.ObjectId
    Public xscale As Double
    Public obliqueAngle As Double

End Class


Public Class clsautocode
    Public CheckBox1 As clsDataStorage
    Public CheckBox3 As clsDataStorage
    Public variableData As List(Of clsDataStorage)

    ''' <summary>
    ''' The same instances are stored both in the named fields and in variableData, so a change made
    ''' through either reference is seen through the other.
    ''' </summary>
    Public Sub New()
        CheckBox1 = New clsDataStorage("CheckBox1", "", controltype.check)
        CheckBox3 = New clsDataStorage("CheckBox3", "", controltype.check)
        variableData = New List(Of clsDataStorage)
        variableData.Add(CheckBox1)
        variableData.Add(CheckBox3)
    End Sub
    Public Function makestring() As String
        'START AUTOCODE COMPARER
        'END AUTOCODE COMPARER
    End Function
End Class

Public Class clsautocode1
    Public Column1 As clsDataStorage
    Public Column2 As clsDataStorage
    Public Column3 As clsDataStorage
    Public variableData As List(Of clsDataStorage)

    Public Sub New()
        ' These columns are reachable only through their own fields, because the list built below
        ' is not given them.
        Column1 = New clsDataStorage("Column1", "", controltype.flexText)
        Column2 = New clsDataStorage("Column2", "", controltype.flexText)
        Column3 = New clsDataStorage("Column3", "", controltype.flexText)


        variableData = New List(Of clsDataStorage)

    End Sub
    Public Function makestring() As String
        'START AUTOCODE COMPARER
        'END AUTOCODE COMPARER
    End Function
    Public Sub breakstring(ByVal data As String)

    End Sub
End Class
