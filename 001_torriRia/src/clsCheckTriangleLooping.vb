''' <summary>
''' Saves zdat.checkTriLocForLooping and forces it True; resetLoopSetting restores the saved value
''' afterwards.
''' </summary>
Public Class clsCheckTriangleLooping

    Dim lastLoopSetting As Boolean

    Sub New()

        lastLoopSetting = zdat.checkTriLocForLooping
        zdat.checkTriLocForLooping = True

    End Sub

    Sub resetLoopSetting()

        zdat.checkTriLocForLooping = lastLoopSetting

    End Sub

End Class
