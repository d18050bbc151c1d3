''' <summary>
''' Saves zdat.ignoreAlignmentModifyEvent on construction and sets it True; resetIgnoreSetting
''' restores the saved value.
''' </summary>
Public Class clsIgnoreObjectModify
    Dim lastIgnoreSetting As Boolean

    Sub New()

        lastIgnoreSetting = zdat.ignoreAlignmentModifyEvent
        zdat.ignoreAlignmentModifyEvent = True

    End Sub

    Sub resetIgnoreSetting()

        zdat.ignoreAlignmentModifyEvent = lastIgnoreSetting

    End Sub

End Class
