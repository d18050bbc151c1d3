' Declares a designer-generated form's labels, text box, check boxes and combo box, along with
' fields for a passed-in settings object, a loading flag, a plot type string and a list of tab
' pages.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmProfBasics
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets other code bind handlers to these controls' events through Handles clauses.
    ''' </summary>
    Friend WithEvents Label89 As System.Windows.Forms.Label
    Friend WithEvents Label90 As System.Windows.Forms.Label
    Friend WithEvents txtdFiguresHeight As System.Windows.Forms.TextBox
    Friend WithEvents chkFixedRowSpacing As System.Windows.Forms.CheckBox
    Friend WithEvents chkExplodeTitle As System.Windows.Forms.CheckBox
    Friend WithEvents chkOffsetsAbsolute As System.Windows.Forms.CheckBox
    Friend WithEvents chkOmitBands As System.Windows.Forms.CheckBox
    Friend WithEvents chkEnableGrid As System.Windows.Forms.CheckBox
    Friend WithEvents cboHorizontalGridLocation As System.Windows.Forms.ComboBox
    Friend WithEvents Label96 As System.Windows.Forms.Label

    Public passedInClass As clsfrmProfBasics
    ''' <summary>
    ''' Dim at class level makes this field Private.
    ''' </summary>
    Dim formLoading As Boolean
    Public plotType As String
    ''' <summary>
    ''' Stays Nothing until some code assigns a list.
    ''' </summary>
    Dim listoftabs As List(Of TabPage)

End Class
