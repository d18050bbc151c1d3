''' <summary>
''' Holds shared state used across the extension. This includes point number and point list arrays,
''' one instance of each form (created when the class is first accessed), event-handler toggle
''' flags, and a scale factor read from the active drawing. currentscale returns the reciprocal of
''' the current annotation scale, so a Scale of 0.02 gives 50. When the scale reads zero it returns
''' 0.2 instead, which also avoids dividing by zero. FILETIME pairs a low and a high 32-bit integer.
''' </summary>
Public Class Stringer_globals

    Public Shared Point_Numbers() As Integer
    Public Shared All_Points() As ArrayList
    Public Shared form_repcode As New fm_repcode()
    Public Shared STRINGERX As New STRINGERX()
    Public Shared form_menu As New form_menu()
    Public Shared form_qikedit As New form_qikedit()
    Public Shared form_ptrange As New form_ptrange()
    Public Shared form_convert As New form_convert_form()
    Public Shared INCREMENTSTRNUMS As New INCREMENTSTRNUMS_FORM()
    Public Shared form_radiations As New form_radiations()
    Public Shared gettemplatefile As New gettemplatefile_form()
    Public Shared form_editkeyfile As New Form_keydescrip_form()
    Public Shared form_pointedit As New form_pointedit()
    Public Shared tvwChild As String = "4"
    Public Shared FORM_COORDS1 As New FORM_COORDINATES()
    Public Shared handlerToggle As Boolean = False
    Public Shared handlerToggleHasBeenRun As Boolean = False

    Public Shared ReadOnly Property currentscale As Double
        Get
            Dim annoScale As Teigha.DatabaseServices.AnnotationScale = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database.Cannoscale
            Dim scaleValue As Double = annoScale.Scale
            If scaleValue = 0 Then
                scaleValue = 0.2
            Else
                scaleValue = 1 / annoScale.Scale
            End If
            Return scaleValue
        End Get
    End Property

    Public Structure FILETIME
        Public dwLowDateTime As Integer
        Public dwHighDateTime As Integer
    End Structure

End Class
