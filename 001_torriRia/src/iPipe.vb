''' <summary>
''' Declares the members every pipe object must provide: a pair of methods that read fields from a
''' string and build one, identifiers, invert, bottom, top and obvert levels at the upstream and
''' downstream ends, section sizes, slope and flow values, and links to a clsPipeTable0 pipe, a
''' clsPipeTable1 class header and a clsHGL.
''' </summary>
Public Interface iPipe
    Function FID() As String

    Sub breakString(data As String)

    Function makeString() As String

    Function returnID() As Integer

    Property pipeID As Integer
    Property actualPipe As clsPipeTable0

    Property dsInvertLevel1 As Double

    Property usInvertLevel2 As Double 'at end of pipe segment

    Property slopePercen As Double 'in to 4 places
    Property slope As Double

    ''' <summary>
    ''' The length is passed in rather than read from a property, because no length property is
    ''' declared here, so the result depends on the length the caller supplies.
    ''' </summary>
    Sub computeSlope(pipeLength As Double) 'helps with pipe layout

    Property nominalDiameter As String
    Property internalHeight As Double 'pipe
    Property externalHeight As Double 'surround
    Property internalWidth As Double 'pipe
    Property externalWidth As Double 'surround

    Property Area As Double

    Property usBottomLevel As Double
    Property dsBottomLevel As Double

    Property dsTopLevel As Double
    Property usTopLevel As Double

    Property usObvertLevel As Double
    Property dsObvertLevel As Double

    Property USsumpDepth As Double

    Property maxFlow As Double
    Property pipeClass As String
    Property pipeNominalSize As String

    Property pipeClassHeader As clsPipeTable1
    Property velocity As Double

    Property HGL As clsHGL
End Interface
