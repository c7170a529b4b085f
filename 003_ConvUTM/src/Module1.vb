''' <summary>
''' Converts one fixed WGS84 point to UTM with GpsToolkit, then prints the northing and easting, or
''' the toolkit's error code and description.
''' </summary>
Module Module1

    Private objProjection As GpsToolkit.GpsProjection
    Private objDatum As GpsToolkit.GpsDatumParameters

    Public Sub Main()

        objProjection = New GpsToolkit.GpsProjection
        objDatum = New GpsToolkit.GpsDatumParameters

        objDatum.LoadFromId(4326)           'WGS84 id

        ' Western longitudes are negative, so the 2.890 W in the message below is given as -2.89.
        objProjection.Latitude = 55.4
        objProjection.Longitude = -2.89

        ' The datum and coordinates must be set before this call; its outcome is then read from
        ' LastError.
        objProjection.ToUTM(objDatum)

        If objProjection.LastError = GpsToolkit.GpsError.gpeNoError Then
            Console.WriteLine("(WGS84) 55.400 N, 2.890 W => (UTM WGS84) Norhing: {0}, Easting: {1}", _
                objProjection.Northing, objProjection.Easting)
        Else
            Console.WriteLine("Error occured during map grid transformation: {0} ({1})", _
                objProjection.LastError, objProjection.LastErrorDescription)
        End If

        Console.WriteLine("Ready.")

    End Sub

End Module
