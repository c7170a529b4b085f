' Converts one fixed point from WGS84 to NAD27 with GpsToolkit, then prints either the shifted
' coordinates or the toolkit's error.
Imports GpsToolkit
Module Module1
    Private objProjection As GpsProjection, objSrcDatum As GpsDatumParameters, objDstDatum As GpsDatumParameters
    Sub Main()
        objProjection = New GpsProjection
        objSrcDatum = New GpsDatumParameters
        objDstDatum = New GpsDatumParameters
        ' Both datums are loaded by numeric ID before the transform, matching the WGS84 and NAD27
        ' labels in the printed message.
        objSrcDatum.LoadFromId(4326)
        objDstDatum.LoadFromId(4267)
        objProjection.Latitude = 33.59
        objProjection.Longitude = -112.15
        ' Latitude and Longitude are overwritten in place, so reading them afterward gives the
        ' converted values.
        objProjection.TransformDatum(objSrcDatum, objDstDatum)
        ' Failure is reported through LastError, not an exception.
        If objProjection.LastError = GpsError.gpeNoError Then
            System.Console.WriteLine("(WGS84) 33.590 N, 112.15 W => (NAD27) {0} N, {1} W", objProjection.Latitude, _
                              objProjection.Longitude)
        Else
            System.Console.WriteLine("Error occured during datum transformation: {0} ({1})", objProjection.LastError, _
                              objProjection.LastErrorDescription)
        End If
        System.Console.WriteLine("Ready.")
    End Sub
End Module
