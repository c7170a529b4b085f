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

End Module
