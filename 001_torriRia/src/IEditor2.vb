''' <summary>
''' An editing panel for one data item. It reports each edit through dataEdit/dataEditE and chainage
''' picks through buttonclick.
''' </summary>
Public Interface IEditor2
    Property fid As String
    Event buttonclick(textbox As TextBox)
    Sub buttonEndclicked()
    Sub buttonStartclicked()
    Sub dataEdit()
    Event dataEditE()
    Function Editor2Dummy() As Double
End Interface
