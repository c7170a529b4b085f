Module Module1
    Private objProjection As GpsToolkit.GpsProjection
    Private objSrcGrid As GpsToolkit.GpsGridParameters
    Private objDstGrid As GpsToolkit.GpsGridParameters

    Sub Main()
        ' Create objects
        objProjection = New GpsToolkit.GpsProjection
        objSrcGrid = New GpsToolkit.GpsGridParameters
        objDstGrid = New GpsToolkit.GpsGridParameters

        ' Initialize source and destination grids
        objSrcGrid.LoadFromId(4269)
        ' The zone number 202 matches the "#0202" in the success banner, so change both together.
        objDstGrid.LoadStatePlane(202)

        ' Update latitude, longitude or northing, easting
        objProjection.Latitude = 35.835573
        ' Set both coordinates before TransformGrid, which takes them in the source grid; west
        ' longitudes are negative.
        objProjection.Longitude = -111.768163

        ' Transform the point from the source grid to the destination grid
        objProjection.TransformGrid(objSrcGrid, objDstGrid)

        ' Check for errors
        If objProjection.LastError = GpsToolkit.GpsError.gpeNoError Then
            ' Northing and Easting are read only when LastError is 0.
            Console.WriteLine("(NAD27 => SPCS83 Arizona Central #0202)")
            Console.WriteLine("Norhing: {0:0.00}, Easting: {1:0.00} (Meter)", _
                objProjection.Northing, objProjection.Easting)
        Else
            Console.WriteLine("Error occured during map grid transformation: {0} ({1})", _
                objProjection.LastError, _
                objProjection.LastErrorDescription)
        End If

        Console.WriteLine("Ready.")
    End Sub

End Module
