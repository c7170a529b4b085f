' Each program runs through its own Sub Main; the last two numbers that it prints are its result.
Public Class ProgramTests
    <Theory>
    <InlineData("ConvDatum", 33.5899286, -112.1492703, 0.000001)>
    <InlineData("ConvUserGrid", 350937.24, 154926.01, 0.05)>
    <InlineData("ConvUTM", 6139310.0, 506966.36, 0.05)>
    <InlineData("ConvGrid", 1151366.58, 508286.4, 0.05)>
    <InlineData("ConvStatePlane", 536280.49, 226776.04, 0.05)>
    Public Sub ProgramPrintsItsResultThenReady(ByVal sProgram As String, ByVal dFirst As Double, ByVal dSecond As Double, ByVal dTolerance As Double)
        Dim objOut As New IO.StringWriter
        Console.SetOut(objOut)
        Type.GetType(sProgram & ".Module1, " & sProgram).GetMethod("Main").Invoke(Nothing, Nothing)
        Dim colNumbers = Regex.Matches(objOut.ToString(), "-?\d+(\.\d+)?")
        Assert.InRange(CDbl(colNumbers(colNumbers.Count - 2).Value), dFirst - dTolerance, dFirst + dTolerance)
        Assert.InRange(CDbl(colNumbers(colNumbers.Count - 1).Value), dSecond - dTolerance, dSecond + dTolerance)
        Assert.EndsWith("Ready." & Environment.NewLine, objOut.ToString())
    End Sub

    ' A grid whose datum was never loaded sets an error and leaves the coordinates as they were.
    <Fact> Public Sub UnloadedDatumSetsErrorAndKeepsPoint()
        Dim objProjection As New GpsProjection With {.Latitude = 34.165, .Longitude = -111.89}
        Dim objGrid As New GpsGridParameters
        objGrid.LoadFromId(GpsGridType.gtGeographicWgs84)
        objProjection.TransformGrid(objGrid, New GpsGridParameters With {.Datum = New GpsDatumParameters})
        Assert.Equal(GpsError.gpeUnknownGrid, objProjection.LastError)
        Assert.Equal({34.165, -111.89, 0, 0}, {objProjection.Latitude, objProjection.Longitude, objProjection.Northing, objProjection.Easting})
    End Sub
End Class
