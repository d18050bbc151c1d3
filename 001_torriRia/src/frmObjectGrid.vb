' Declares the fields of a designer-generated Windows Forms partial class: a public data object, a
' combo list, several combo option holders and a public control lookup keyed by string, all
' starting as Nothing.
Imports rendaRo

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmObjectGrid
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public dataclass As clsObjProfileGrid3
    Private allcombos As clsComboList
    Private topbotcombo As clsComboOptions
    Private startCombo As clsComboOptions
    Private endcombo As clsComboOptions
    Private lowcombo As clsComboOptions
    Private highcombo As clsComboOptions
    Private combocboLevelMajorJust As clsComboOptions
    Private combocboLevelMinorJust As clsComboOptions
    Private combocboLevelMajorJustRight As clsComboOptions
    Private combocboLevelMinorJustRight As clsComboOptions
    Private combocboChainMajorJust As clsComboOptions
    Private combocboChainMinorJust As clsComboOptions
    Private combocboChainMajorJustTop As clsComboOptions
    Private combocboChainMinorJustTop As clsComboOptions
    ''' <summary>
    ''' Public and not created here, so lookups fail until a dictionary is assigned; default string
    ''' keys are case-sensitive.
    ''' </summary>
    Public controldict As Dictionary(Of String, Control)
End Class
