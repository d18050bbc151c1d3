''' <summary>
''' Holds the state of one model-manager operation: the command, add or edit mode, line number, data
''' string, screen value and the value it updates, plus the model and road. Constructing an instance
''' sets stateSet to False.
''' </summary>
Public Class clsModelManagerState
    Public operationNumber As modelManCommand
    Public operationAddOrEdit As modelManAddEditMode
    Public currentLineNumber As Integer
    Public currentDataString As String
    Public valueFromScreen As Double
    Public modelManUpdateVariable As modelmanUpdateValue
    Public stateSet As Boolean
    Public currentModel As String
    Public roadToUse As String

    Private Sub Class_Initialize_Renamed()
        stateSet = False
    End Sub
    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub
End Class
