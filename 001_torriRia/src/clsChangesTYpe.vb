''' <summary>
''' Describes one change record: profileORWiden, width, level, change type and label, two surface
''' names, a chain1 to chain2 range, endXFALL, profile road number and chainage, and a linked
''' IDataStore. The level property only wraps a private field.
''' </summary>
Public Class clschangesTYPE
    Public profileORWiden As String
    Public width As Double
    Private alevel As Double
    Public changeType As String
    Public label As String
    Public surfaceName As String
    Public surface2 As String
    Public chain1 As Double
    Public chain2 As Double
    Public endXFALL As Double

    Public profileRoadNumber As Integer
    Public profileChainage As Double
    Public optionalInsideCode As String
    Public changeClass As IDataStore
    Public Property level() As Double
        Get
            Return Me.alevel
        End Get
        Set(ByVal Value As Double)
            Me.alevel = Value
        End Set
    End Property


End Class
