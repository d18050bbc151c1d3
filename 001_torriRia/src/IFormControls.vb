''' <summary>
''' A lot-side rule that sets up its form.
''' </summary>
Public Interface IFormControls
    Sub dummy()
    Sub setUpForm()
End Interface
