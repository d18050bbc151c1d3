' Maps a template-assignment record for a string between delimited text and editable properties: a
' chainage range, a template name and a merge flag. create splits the record on
' modPublics.zdat.cSep and fills the fields. prepare writes them back in the same order into
' dataString. The two checkbox fields and the edit number are not exposed as properties, but are
' carried from create to prepare so the record keeps its layout.
Option Compare Text

Imports TDAddIn
Imports System.ComponentModel.Design
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Drawing.Design
Imports System.Drawing

Public Class BELVETECStringTemplate
    Implements IAJEBDesignData

    Private _type As BELVETECDesignDataEnums.BELVETECDesignData
    Private _dataString As String
    Private _index As Integer = -1
    ''' <summary>
    ''' Written as field 0 by prepare; create starts reading at field 1.
    ''' </summary>
    Public fID As String = "Dat01"

    <Browsable(True), BELVETECDisplayName("Start chainage"), Category("Parameters"), BELVETECDescription("Start chainage of the template")>
    Public Property startChainage As Double

    <Browsable(True), BELVETECDisplayName("End chainage"), Category("Parameters"), BELVETECDescription("End chainage of the template")>
    Public Property endChainage As Double

    <Browsable(True), BELVETECDisplayName("Template name"), Category("Parameters"), BELVETECDescription("Name of template to be applied to the string"), TypeConverter(GetType(AJEBPGTemplateList))>
    Public Property templateName As String

    <Browsable(True), BELVETECDisplayName("Merge (Transition)"), Category("Parameters"), BELVETECDescription("Sets whether this is a transition region or not")>
    Public Property merge As BELVETECDesignDataEnums.BELVETECYesNo

    ''' <summary>
    ''' These hold the raw, trimmed text of fields 5 and 6 so prepare can write it back in the same
    ''' positions.
    ''' </summary>
    Dim chk001CreateChainageatStart_x5 As String
    Dim chk001CreateChainageatEnd_x6 As String

    ''' <summary>
    ''' Read from field 7 and written back unchanged. It stays 0 on an object built with the
    ''' parameterless constructor.
    ''' </summary>
    Dim _editNumber As Integer

    Public Sub New()
        _type = BELVETECDesignDataEnums.BELVETECDesignData.template
    End Sub

    Public Sub copy(objCopy As Object) Implements IAJEBDesignData.copy
        'copy is not implemented
    End Sub

    Public Sub New(params As String, index As Integer)
        _type = BELVETECDesignDataEnums.BELVETECDesignData.template
        _index = index
        create(params)
    End Sub

    Public Property index() As Integer Implements IAJEBDesignData.index
        Get
            Return _index
        End Get

        Set(ByVal value As Integer)
            _index = value
        End Set
    End Property

    Public Property type() As BELVETECDesignDataEnums.BELVETECDesignData Implements IAJEBDesignData.type
        Get
            Return _type
        End Get

        Set(ByVal value As BELVETECDesignDataEnums.BELVETECDesignData)
            _type = value
        End Set
    End Property

    Public Property dataString() As String Implements IAJEBDesignData.dataString
        Get
            Return _dataString
        End Get

        Set(ByVal value As String)
            _dataString = value
        End Set
    End Property

    ''' <summary>
    ''' The record must split into at least 8 elements, or reading p(7) throws.
    ''' </summary>
    Private Sub create(param As String) Implements IAJEBDesignData.create

        Dim p() As String

        'expected parameters
        Dim sc As Double
        Dim ec As Double
        Dim tNam As String
        Dim mer As String

        p = Split(param, modPublics.zdat.cSep)

        sc = myVal(p(1))
        ec = myVal(p(2))
        tNam = p(3)
        mer = p(4)
        chk001CreateChainageatStart_x5 = Trim(p(5)) 'not required anymore, but still required to be read from string for compatibility reasons
        chk001CreateChainageatEnd_x6 = Trim(p(6))   'not required anymore, but still required to be read from string for compatibility reasons

        ' Val turns text with no leading number into 0 rather than failing.
        _editNumber = CInt(Val(p(7)))


        startChainage = sc
        endChainage = ec
        templateName = tNam

        ' Because of Option Compare Text, "YES" or "yes" also gives yes; any other text, including
        ' an empty field, gives no.
        If mer = "Yes" Then merge = BELVETECDesignDataEnums.BELVETECYesNo.yes Else merge = BELVETECDesignDataEnums.BELVETECYesNo.no

    End Sub

    ''' <summary>
    ''' Merge is always written as "Yes" or "No", which create reads back to the same enum value.
    ''' </summary>
    Public Sub prepare() Implements IAJEBDesignData.prepare
        Dim s As String
        s = fID & modPublics.zdat.cSep

        s = s & writeDoubleToTextBox(startChainage, 10, 3) & modPublics.zdat.cSep
        s = s & writeDoubleToTextBox(endChainage, 10, 3) & modPublics.zdat.cSep
        s = s & templateName & modPublics.zdat.cSep
        If merge = BELVETECDesignDataEnums.BELVETECYesNo.yes Then s = s & "Yes" & modPublics.zdat.cSep Else s = s & "No" & modPublics.zdat.cSep
        ' Writes back the text read by create, or nothing if the object was not built from a
        ' record.
        s = s & chk001CreateChainageatStart_x5 & modPublics.zdat.cSep
        s = s & chk001CreateChainageatEnd_x6 & modPublics.zdat.cSep
        s = s & _editNumber.ToString & modPublics.zdat.cSep
        _dataString = s
    End Sub
End Class
