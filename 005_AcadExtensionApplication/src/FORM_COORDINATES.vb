' Form that keeps coordinate-editing state in fields, builds its controls through
' InitializeComponent and releases its component container when disposed.
Partial Public Class FORM_COORDINATES
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Private COORDFILENAME As String = ""
    Public lbl_filename As String = ""
    ''' <summary>
    ''' VB array bounds are inclusive, so this holds eight text boxes, indexes 0 to 7.
    ''' </summary>
    Dim tb_att(7) As TextBox
    Dim mytabindex As Short = -1
    Dim lastoneselected As Integer = 0
    Dim OPTIONSLEFT As Long = 576
    Dim addingnewpoint As Boolean = False
    Dim instheightaltered As Boolean = False
    Dim automatic As Boolean = False
    Dim moverecactive As Boolean = False
    Dim MultiSelect As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Sits in Finally so the base form is still disposed if the container's Dispose
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
