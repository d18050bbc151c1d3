''' <summary>
''' A label key that the class factory creates for editing.
''' </summary>
Public Interface ILabelsEditing
    Sub dummyForClassFactory()
End Interface
