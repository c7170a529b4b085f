Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports System.IO.Path
Imports System.IO.File
Imports System.IO.StreamReader
Imports VB = Microsoft.VisualBasic
Imports System.Math
''' <summary>
''' Fields are module-level and shared, so every conversion here uses one projection engine and one
''' set of settings.
''' </summary>
Module Module1
	
	Private objProjection As GpsToolkit.GpsProjection
	Private objConstants As GpsToolkit.GpsConstants
	Private objDatumSrc As GpsToolkit.GpsDatumParameters
	Private objDatumDst As GpsToolkit.GpsDatumParameters
	Private objGridSrc As GpsToolkit.GpsGridParameters
	Private objGridDst As GpsToolkit.GpsGridParameters

	Sub Main()
		' Create the one engine, its constants, two datums and two grids
		objProjection = New GpsToolkit.GpsProjection
		objConstants = New GpsToolkit.GpsConstants
		objDatumSrc = New GpsToolkit.GpsDatumParameters
		objDatumDst = New GpsToolkit.GpsDatumParameters
		objGridSrc = New GpsToolkit.GpsGridParameters
		objGridDst = New GpsToolkit.GpsGridParameters

		' WGS84 source datum, NAD27 destination datum
		objDatumSrc.LoadFromId(4326)
		objDatumDst.LoadFromId(4267)

		' A grid with a datum and no projection is geographic
		objGridSrc.Datum = objDatumSrc

		' User grid: Transverse Mercator on NAD27, in metres
		objGridDst.Datum = objDatumDst
		objGridDst.Projection = objConstants.gpTransverseMercator
		objGridDst.OriginLatitude = 31
		objGridDst.CentralMeridian = -111.9166666667
		objGridDst.ScaleFactor = 0.9999
		objGridDst.FalseEasting = 152400.3048
		objGridDst.FalseNorthing = 0
		objGridDst.MetersPerUnit = 1

		' West longitudes are negative
		objProjection.Latitude = 34.165
		objProjection.Longitude = -111.89
		objProjection.TransformGrid(objGridSrc, objGridDst)

		If objProjection.LastError = GpsToolkit.GpsError.gpeNoError Then
			Console.WriteLine("(WGS84) 34.165 N, 111.89 W => (User grid) Northing: {0:0.00}, Easting: {1:0.00} (Meter)", _
				objProjection.Northing, objProjection.Easting)
		Else
			Console.WriteLine("Error occured during map grid transformation: {0} ({1})", _
				objProjection.LastError, objProjection.LastErrorDescription)
		End If

		Console.WriteLine("Ready.")
	End Sub

End Module
