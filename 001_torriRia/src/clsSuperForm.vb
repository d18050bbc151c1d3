''' <summary>
''' a place collect data to compute superelevation
''' </summary>
Public Class clsSuperForm
    Public txtNormalCamber As String

    Public cboTerrain As String
    Public cboLanes As String
    Public cboSpeed As String
    Public cboSuper As String
    Public txtStartPercen As String
    Public txtEndPercen As String
    Public txtRound As String
    Public cboSuperElevationFile As String

    Public txtCode1 As String
    Public txtCode2 As String
    Public txtLane1 As String
    Public txtLane2 As String

    Public txtCode3 As String
    Public txtCode4 As String
    Public txtLane3 As String
    Public txtLane4 As String

    Public cboShoulder As String

    ''' <summary>
    ''' The empty constructor leaves every field Nothing until breakstring or the caller fills them.
    ''' </summary>
    Public Sub New()

    End Sub
    ''' <summary>
    ''' Passes the eighteen fields to appendItem in a fixed order. breakstring reads the pieces back
    ''' by that same position, so adding or reordering a field means changing both methods together.
    ''' </summary>
    Public Function makestring() As String
        Dim sb = New System.Text.StringBuilder
        appendItem(sb, txtNormalCamber)
        appendItem(sb, cboTerrain)
        appendItem(sb, cboLanes)
        appendItem(sb, cboSpeed)
        appendItem(sb, cboSuper)
        appendItem(sb, txtStartPercen)
        appendItem(sb, txtEndPercen)
        appendItem(sb, txtRound)
        appendItem(sb, cboSuperElevationFile)

        appendItem(sb, txtCode1)
        appendItem(sb, txtCode2)
        appendItem(sb, txtLane1)
        appendItem(sb, txtLane2)

        appendItem(sb, txtCode3)
        appendItem(sb, txtCode4)
        appendItem(sb, txtLane3)
        appendItem(sb, txtLane4)

        appendItem(sb, cboShoulder)

        Return sb.ToString

    End Function

    ''' <summary>
    ''' Splits on bars and assigns pieces 0 to 17 by position. A string with fewer than eighteen
    ''' pieces throws an index error, and pieces past the eighteenth are ignored.
    ''' </summary>
    Public Sub breakstring(ByVal data As String)
        Dim lines() As String
        lines = Split(data, "|", , CompareMethod.Text)
        txtNormalCamber = lines(0)
        cboTerrain = lines(1)
        cboLanes = lines(2)
        cboSpeed = lines(3)
        cboSuper = lines(4)
        txtStartPercen = lines(5)
        txtEndPercen = lines(6)
        txtRound = lines(7)
        cboSuperElevationFile = lines(8)

        txtCode1 = lines(9)
        txtCode2 = lines(10)
        txtLane1 = lines(11)
        txtLane2 = lines(12)

        txtCode3 = lines(13)
        txtCode4 = lines(14)
        txtLane3 = lines(15)
        txtLane4 = lines(16)

        cboShoulder = lines(17)
    End Sub


End Class
