' Holds the state behind a cross-section plotting settings form: the road and plot type, public
' lists of setting objects for crossfalls, masking, other surfaces, layers, hatching and boundary
' lines, and page settings. It declares parameterless events for plot requests and setting
' changes, plus one event that carries a settings string. The form is built in its constructor,
' and its designer components are released when it is disposed.
Imports RoadsDrainsCommunicator.utils
Imports ardAssemblyOne
Imports TD_Mgd
Imports multikm

Imports RoadsDrainsCommunicator


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmXsectPlotMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base form's Dispose run even if disposing the component
        ' container throws.
        Try
            ' The container is disposed only on an explicit Dispose call, when disposing is True,
            ' and only if it was created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer


    Dim treeStuff As clsTreeNodeZ1
    Dim editCancelled As Boolean


    Dim addedClass As IMultiPlotting
    Public roadname As String
    Public plotType As String


    Public Event plotToFile()
    Public Event plotToLayout()
    Public Event doThePlotting()
    Public Event plotsettingPageChange()
    Public Event plotSettingStartChainageChange()
    Public Event newStyle()

    Public Event plotSettingEndChainageChange()
    Public Event plotsettingModeChange()
    Public Event doAnUpdate()
    ''' <summary>
    ''' The setting is the update settings' makeString text, the same text the form has just saved.
    ''' </summary>
    Public Event setAllRoadsToTheseUpdateSettings(ByVal setting As String)
    Public Event plotallroads()

    Public plotItems As clsMultiPlottingInputData
    Public codeNameList() As String
    Public roadlist() As String

    Public crossfallASList As List(Of crossfalls)
    Public bdyByLayList As List(Of clsXsectPlotBdyByLay7)

    Public masking As List(Of clsfrmxsectPlotMasking10)
    Public othersurfaceList As List(Of clsfrmXsectplotOtherSUrface20)
    Public layerList As List(Of clsfrmxsectplotlayers23)
    Public hatchlist As List(Of clsXsectPlotHatching4)
    Public oldBoundaryList As List(Of clsfrmxsectBoundaryLines35)
    ''' <summary>
    ''' Field initializers run before the constructor body, so this is already True while
    ''' InitializeComponent builds the controls.
    ''' </summary>
    Public ignoreEvents As Boolean = True
    Public pageSetting As clsfrmXsectPlotPageParam
    Public layoutName As String

    Public formclosed As Boolean = False

    Public codeClass As clsCodePlotItem1

    Dim annoOpt As clsComboOptions
    Dim stdOpt As clsComboOptions
    Dim allOpt As clsComboOptions
    Dim advOpt As clsComboOptions

    Public roadSurfaceData As clsProfileRoadDataVC
    Public plotEngineType As modEnums.plotEngineType
    Public otherChLists As RoadsDrainsCommunicator.clsChainageLists
    Public super As List(Of Double)
    Dim lastComboStyle As String

    ''' <summary>
    ''' InitializeComponent creates and lays out the designer controls.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
