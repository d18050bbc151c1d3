''' <summary>
''' The setUpMode of clsEyeShotWrapper. 1 gives middle-button pan, with the wheel and mouse
''' presses left to the owner's handlers.
''' </summary>
Public Enum eyeShotWrapperSetupMode
    DesignmaticCoordinates = 1
End Enum
