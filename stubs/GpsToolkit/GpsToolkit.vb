' Working replacement for the outside GPS toolkit: only the members that the programs call.
' ProjNET does the math; this file holds a small parameter table and the glue.

Public Enum GpsError
    gpeNoError = 0
    gpeUnknownGrid = 1
    gpeTransformFailed = 2
End Enum

Public Enum GpsGridType
    gtGeographicWgs84 = 4326
End Enum

Public Class GpsConstants
    Friend Const TransverseMercator As String = "Transverse_Mercator"
    ' The kind of projection that a user grid sets in GpsGridParameters.Projection.
    Public ReadOnly gpTransverseMercator As String = TransverseMercator
End Class

Public Class GpsDatumParameters
    Public Name As String, SemiMajorAxis As Double, InverseFlattening As Double, ToWgs84 As String

    Public Sub LoadFromId(ByVal lId As Integer)
        Select Case lId
            Case 4326 : Load("WGS84", 6378137, 298.257223563, "0,0,0")
            Case 4267 : Load("NAD27", 6378206.4, 294.978698214, "-8,160,176")
            Case 4269 : Load("NAD83", 6378137, 298.257222101, "0,0,0")
            Case Else : Name = Nothing
        End Select
    End Sub

    Private Sub Load(ByVal sName As String, ByVal dA As Double, ByVal dInvF As Double, ByVal sToWgs84 As String)
        Name = sName : SemiMajorAxis = dA : InverseFlattening = dInvF : ToWgs84 = sToWgs84
    End Sub
End Class

' A grid with a datum and no Projection is geographic (degrees); else its values are in grid units.
Public Class GpsGridParameters
    Public Datum As GpsDatumParameters, Projection As String
    Public OriginLatitude As Double, CentralMeridian As Double, ScaleFactor As Double
    Public FalseEasting As Double, FalseNorthing As Double, MetersPerUnit As Double

    Public Sub LoadFromId(ByVal lId As Integer)
        Datum = New GpsDatumParameters
        Datum.LoadFromId(If(lId = 26749, 4267, lId))
        Projection = Nothing
        If lId = 26749 Then LoadArizonaCentral(500000, 0.3048006096)
    End Sub

    Public Sub LoadStatePlane(ByVal lZone As Integer)
        LoadFromId(If(lZone = 202, 4269, 0))
        If lZone = 202 Then LoadArizonaCentral(213360, 1)
    End Sub

    Private Sub LoadArizonaCentral(ByVal dFalseEasting As Double, ByVal dMetersPerUnit As Double)
        Projection = GpsConstants.TransverseMercator : OriginLatitude = 31 : CentralMeridian = -111.9166666667
        ScaleFactor = 0.9999 : FalseEasting = dFalseEasting : FalseNorthing = 0 : MetersPerUnit = dMetersPerUnit
    End Sub

    Friend Function CoordinateSystem() As CoordinateSystem
        Dim sWkt = FormattableString.Invariant($"GEOGCS[""{Datum.Name}"",DATUM[""{Datum.Name}"",SPHEROID[""{Datum.Name}"",{Datum.SemiMajorAxis},{Datum.InverseFlattening}],TOWGS84[{Datum.ToWgs84}]],PRIMEM[""Greenwich"",0],UNIT[""degree"",0.0174532925199433]]")
        If Projection IsNot Nothing Then sWkt = FormattableString.Invariant($"PROJCS[""grid"",{sWkt},PROJECTION[""{Projection}""],PARAMETER[""latitude_of_origin"",{OriginLatitude}],PARAMETER[""central_meridian"",{CentralMeridian}],PARAMETER[""scale_factor"",{ScaleFactor}],PARAMETER[""false_easting"",{FalseEasting}],PARAMETER[""false_northing"",{FalseNorthing}],UNIT[""unit"",{MetersPerUnit}]]")
        Return New CoordinateSystemFactory().CreateFromWkt(sWkt)
    End Function
End Class

Public Class GpsProjection
    Public Latitude As Double, Longitude As Double, Northing As Double, Easting As Double
    Public LastError As GpsError, LastErrorDescription As String

    Public Sub TransformDatum(ByVal objSrc As GpsDatumParameters, ByVal objDst As GpsDatumParameters)
        TransformGrid(New GpsGridParameters With {.Datum = objSrc}, New GpsGridParameters With {.Datum = objDst})
    End Sub

    ' UTM zone of the longitude; south of the equator the false northing is 10000000 m.
    Public Sub ToUTM(ByVal objDatum As GpsDatumParameters)
        TransformGrid(New GpsGridParameters With {.Datum = objDatum}, New GpsGridParameters With {.Datum = objDatum,
            .Projection = GpsConstants.TransverseMercator, .CentralMeridian = Int((Longitude + 180) / 6 + 1) * 6 - 183,
            .ScaleFactor = 0.9996, .FalseEasting = 500000, .FalseNorthing = If(Latitude < 0, 10000000, 0), .MetersPerUnit = 1})
    End Sub

    Public Sub TransformGrid(ByVal objSrc As GpsGridParameters, ByVal objDst As GpsGridParameters)
        If objSrc.Datum?.Name Is Nothing OrElse objDst.Datum?.Name Is Nothing Then
            LastError = GpsError.gpeUnknownGrid : LastErrorDescription = "Unknown datum or grid" : Return
        End If
        Try
            Dim adPoint = New CoordinateTransformationFactory().CreateFromCoordinateSystems(objSrc.CoordinateSystem(),
                objDst.CoordinateSystem()).MathTransform.Transform(If(objSrc.Projection Is Nothing,
                New Double() {Longitude, Latitude}, New Double() {Easting, Northing}))
            If objDst.Projection Is Nothing Then Longitude = adPoint(0) : Latitude = adPoint(1) Else Easting = adPoint(0) : Northing = adPoint(1)
            LastError = GpsError.gpeNoError : LastErrorDescription = ""
        Catch ex As Exception
            LastError = GpsError.gpeTransformFailed : LastErrorDescription = ex.Message
        End Try
    End Sub
End Class
