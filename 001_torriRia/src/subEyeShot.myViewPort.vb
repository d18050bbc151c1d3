Namespace Global.subEyeShot
    ''' <summary>
    ''' The viewport the vertical geometry views draw on. clsEyeShotWrapper sets the two flags when
    ''' it zooms and pans by its own handlers: the wheel and a mouse press then reach only the
    ''' owner's MouseWheel and MouseDown handlers and not the viewport's own zoom and selection.
    ''' </summary>
    Public Class myViewPort
        Inherits devDept.Eyeshot.ViewportLayout
        Public overRideOnMouseWheel As Boolean
        Public overRideOnMouseDown As Boolean
    End Class
End Namespace
