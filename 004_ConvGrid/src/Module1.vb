''' <summary>
''' Converts one fixed WGS84 latitude/longitude point into the destination grid's northing and
''' easting, then prints either the result or the toolkit's error. Main creates the three
''' module-level objects, loads both grid definitions, and sets the coordinates on the projection.
''' It then calls TransformGrid and reads the outcome back from that same projection object.
''' </summary>
Module Module1

    Dim objProjection As GpsToolkit.GpsProjection
    Dim objSrcGrid As GpsToolkit.GpsGridParameters
    Dim objDstGrid As GpsToolkit.GpsGridParameters

    Sub Main()
        'Create GPS Toolkit objects
        objProjection = New GpsToolkit.GpsProjection
        objSrcGrid = New GpsToolkit.GpsGridParameters
        objDstGrid = New GpsToolkit.GpsGridParameters

        'Load WGS84 lat/lon grid
        objSrcGrid.LoadFromId(GpsToolkit.GpsGridType.gtGeographicWgs84)

        'Load Arizona central grid
        objDstGrid.LoadFromId(26749)

        'Specify source WGS84 coordinates
        objProjection.Latitude = 34.165
        ' The sign carries the hemisphere: -111.89 is the "111.89 W" written in the message below.
        objProjection.Longitude = -111.89

        'Transform WGS84 to Arizona central
        objProjection.TransformGrid(objSrcGrid, objDstGrid)

        'Report east/north coordinates
        If objProjection.LastError = GpsToolkit.GpsError.gpeNoError Then
            ' Northing goes to {0} and Easting to {1}, matching the order of the labels in the
            ' format string.
            Console.WriteLine( _
                "(WGS84) 34.165 N, 111.89 W => (Arizona Central) Norhing: {0}, Easting: {1}", _
                objProjection.Northing, _
                objProjection.Easting)
        Else
            Console.WriteLine( _
                "Error occured during map grid transformation: {0} ({1})", _
                objProjection.LastError, _
                objProjection.LastErrorDescription)
        End If

        Console.WriteLine("Ready.")
    End Sub

End Module
