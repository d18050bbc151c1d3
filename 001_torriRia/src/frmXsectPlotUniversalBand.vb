' Declares the controls and working fields of a Windows Forms dialog made of group boxes, labels,
' check boxes, combo boxes, radio buttons and a button. The designer attribute marks the class as
' designer-managed, and because it is Partial, its members join any other Partial declarations of
' the same class.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmXsectPlotUniversalBand
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets any method with a Handles clause on one of these controls be connected each
    ''' time the field is assigned a control.
    ''' </summary>
    Friend WithEvents frameRange3 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents frameLabelStylesMain5 As System.Windows.Forms.GroupBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents cmdUpdateButtons As System.Windows.Forms.Button
    Friend WithEvents chkSurfaceLabels As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents chkRemoveTrailingDecimal As System.Windows.Forms.CheckBox
    Friend WithEvents chkRemoveTrailingZeros As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents cboFlagSetting As System.Windows.Forms.ComboBox
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents cboXfallCodesLinesExtents As System.Windows.Forms.ComboBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents optAverage As System.Windows.Forms.RadioButton
    Friend WithEvents optMidPoint As System.Windows.Forms.RadioButton
    Friend WithEvents optXFallNormal As System.Windows.Forms.RadioButton
    Friend WithEvents cboMidPointText As System.Windows.Forms.ComboBox
    Friend WithEvents Label27 As System.Windows.Forms.Label

    Public passedInClass As clsfrmXsectGeneric50
    Public Mode As modEnums.formMode
    ''' <summary>
    ''' These option holders are Private, so only code inside this class can assign or replace them.
    ''' </summary>
    Private advancedOpt As clsComboOptions
    Private filterprocess As clsComboOptions
    Private addToGroup As clsComboOptions
    ''' <summary>
    ''' From here through xsectForm, the public fields are references that hold Nothing until a
    ''' caller assigns them, so a list must be created before items are added.
    ''' </summary>
    Public roadName As String
    Public codeNameList() As String
    Public namedMergeList As List(Of String)
    Public codeClass As clsCodePlotItem1
    Public xsectForm As frmXsectPlotMain
    ''' <summary>
    ''' Like any Boolean field, this starts as False until code sets it.
    ''' </summary>
    Public ignoreEvents As Boolean
    Private tabsSuck As List(Of TabPage)
    Private formSTate As displaySettings
    Private myCOntrols As Dictionary(Of String, Control)
    Private onoffstuff As clsFormOff2
    Private excludelist As List(Of String)
    Private surfaceCodedPlotFlagOptions As clsComboOptions
End Class
