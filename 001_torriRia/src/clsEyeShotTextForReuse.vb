' Holds an Eyeshot Text entity together with an angle value.
Imports devDept.Eyeshot.Entities

Public Class clsEyeShotTextForReuse
    Public text As devDept.Eyeshot.Entities.Text
    Public angle As Double

    Public Sub New()
    End Sub
End Class
