''' <summary>
''' Holds one translation term: an item number, the English key text, the display text, and tree
''' entry limits with a subgroup flag.
''' </summary>
Public Class clsVariableTerms0
    Public itemNo As Int32
    Public ARDEnglish As String 'niet better in this implementation to store arditem number with 
    Public VariableText As String
    Public treeMinEntry As Int32
    Public treeMaxEntry As Int32
    Public subgroupsAllowed As Boolean

    ''' <summary>
    ''' Appends three lines in this order: item number, English text, display text; the tree limits
    ''' and subgroup flag are not written.
    ''' </summary>
    Public Sub addtooutput(ByVal output As List(Of String))
        output.Add(itemNo)
        output.Add(ARDEnglish)
        output.Add(VariableText)
    End Sub
    Public Sub New()

    End Sub
    Public Sub New(ByVal eng As String, ByVal us As String)
        ARDEnglish = eng
        VariableText = us
    End Sub

    ''' <summary>
    ''' eng is used as an Int32 key into displayText, so it must convert to a number present there
    ''' or the lookup throws.
    ''' </summary>
    Public Sub New(ByVal eng As String, ByVal displayText As Dictionary(Of Int32, String), ByVal min As Int32, ByVal max As Int32)
        ARDEnglish = eng
        VariableText = displayText.Item(eng)
        treeMinEntry = min
        treeMaxEntry = max
    End Sub
    Public Sub New(ByVal eng As String, ByVal displayText As Dictionary(Of Int32, String), ByVal min As Int32, ByVal max As Int32, ByVal subgroups As Boolean)
        ARDEnglish = eng
        VariableText = displayText.Item(eng)
        treeMinEntry = min
        treeMaxEntry = max
        subgroupsAllowed = subgroups
    End Sub
End Class
