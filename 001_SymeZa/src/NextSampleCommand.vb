' Holds the per-instance state of a Revit external command: unit-conversion constants, string
' fields that start empty, handles to the Revit application and document, integer counters and
' coordinates, and four sets of rebar bar type references named by diameter. The class is Partial
' and implements IExternalCommand, so every member in its partial declarations shares these
' fields. Because the transaction mode is Manual, any change to the document must happen inside a
' Transaction that the command opens and commits itself.
Imports System
Imports Autodesk.Revit.ApplicationServices
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI
Imports System.Windows.Forms
Imports Autodesk.Revit.UI.Selection
Imports Autodesk.Revit.DB.Structure
Imports System.Math

<Transaction(TransactionMode.Manual)>
<Regeneration(RegenerationOption.Manual)>
<Journaling(JournalingMode.UsingCommandData)>
Partial Public Class NextSampleCommand
    Implements IExternalCommand

    ''' <summary>
    ''' This is 25.4 after rounding to single precision, so conversions agree with values computed
    ''' in Single arithmetic rather than with an exact 25.4.
    ''' </summary>
    Const _inch_to_mm As Double = 25.399999618530273
    ''' <summary>
    ''' Equals 12 × 25.399999618530273, which is one 12-inch foot at the same single-rounded inch;
    ''' Revit's internal lengths are in feet, so multiplying a length by this gives millimetres.
    ''' </summary>
    Const _foot_to_mm As Double = 304.7999954223633
    ''' <summary>
    ''' The foot-to-millimetre factor divided by 1000, so 2 feet × 0.3047999954223633 gives
    ''' 0.6095999908447266 m.
    ''' </summary>
    Const _foot_to_m As Double = 0.3047999954223633


    ''' <summary>
    ''' These five start as empty strings rather than Nothing, so concatenating or comparing them is
    ''' valid before any assignment.
    ''' </summary>
    Dim s_beton_podl As String = ""
    Dim s_beton_fund As String = ""
    Dim s_beton_podg As String = ""
    Dim s_beton_sv As String = ""
    Dim s_beton_podb As String = ""

    ' Глобальные переменные
    Dim app As Autodesk.Revit.ApplicationServices.Application
    ''' <summary>
    ''' Reference fields without an initializer, such as app, doc and level1, stay Nothing until
    ''' assigned, so any member that reads them earlier will throw a NullReferenceException.
    ''' </summary>
    Dim doc As Document
    ''' <summary>
    ''' Field initializers build both forms every time a NextSampleCommand instance is created,
    ''' whether or not either form is ever shown.
    ''' </summary>
    Dim dllForm As New zast
    Dim dllForm1 As New zast1
    Dim sf As String
    Dim s_zerkalo As String = ""
    Dim ix As Integer
    Dim iy As Integer
    Dim iz As Integer
    Dim il As Integer
    Dim ib As Integer
    Dim ih As Integer
    Dim i_count As Integer
    Dim ixbt As Integer
    Dim iybt As Integer
    Dim nug As Single
    Dim ix1 As Integer
    Dim iy1 As Integer
    Dim iz1 As Integer
    Dim ix2 As Integer
    Dim iy2 As Integer
    Dim iz2 As Integer
    Dim ix3 As Integer
    Dim iy3 As Integer
    Dim iz3 As Integer
    Dim izh As Integer
    Dim dxgr As Integer
    Dim dygr As Integer
    Dim id As Short
    Dim skod As String = ""
    Dim skod1 As String = ""
    Dim srsm As String = ""
    Dim srsm1 As String = ""
    Dim stempdir As String = ""
    Dim level1 As Level
    Dim level_count As Integer
    Dim delev As Double
    Dim delev1 As Short = 0
    Dim dxgipro As Double
    Dim dygipro As Double
    Dim imarka As Short = 0
    Dim lsvai As Integer
    Dim rShape1 As RebarShape
    Dim objId As ElementId
    Dim vb_f As Single
    Dim vb_podg As Single
    Dim vb_podb As Single
    Dim vb_sv As Single
    Dim vb_podl As Single
    Dim ikol As Integer
    Dim ikol1 As Integer
    Dim p_zerkalo As Plane
    Dim c_zerkalo As XYZ
    Dim six As String
    Dim six_ As String
    Dim sixs As String
    Dim sixs_ As String
    ''' <summary>
    ''' Covers eighteen diameters from 3 to 40, and each reference stays Nothing until it is
    ''' assigned a bar type from the document.
    ''' </summary>
    Dim rebarType3 As RebarBarType
    Dim rebarType4 As RebarBarType
    Dim rebarType5 As RebarBarType
    Dim rebarType6 As RebarBarType
    Dim rebarType7 As RebarBarType
    Dim rebarType8 As RebarBarType
    Dim rebarType10 As RebarBarType
    Dim rebarType12 As RebarBarType
    Dim rebarType14 As RebarBarType
    Dim rebarType16 As RebarBarType
    Dim rebarType18 As RebarBarType
    Dim rebarType20 As RebarBarType
    Dim rebarType22 As RebarBarType
    Dim rebarType25 As RebarBarType
    Dim rebarType28 As RebarBarType
    Dim rebarType32 As RebarBarType
    Dim rebarType36 As RebarBarType
    Dim rebarType40 As RebarBarType
    ''' <summary>
    ''' A second set with the same eighteen diameters, kept apart from the set above.
    ''' </summary>
    Dim rebarType_3 As RebarBarType
    Dim rebarType_4 As RebarBarType
    Dim rebarType_5 As RebarBarType
    Dim rebarType_6 As RebarBarType
    Dim rebarType_7 As RebarBarType
    Dim rebarType_8 As RebarBarType
    Dim rebarType_10 As RebarBarType
    Dim rebarType_12 As RebarBarType
    Dim rebarType_14 As RebarBarType
    Dim rebarType_16 As RebarBarType
    Dim rebarType_18 As RebarBarType
    Dim rebarType_20 As RebarBarType
    Dim rebarType_22 As RebarBarType
    Dim rebarType_25 As RebarBarType
    Dim rebarType_28 As RebarBarType
    Dim rebarType_32 As RebarBarType
    Dim rebarType_36 As RebarBarType
    Dim rebarType_40 As RebarBarType

    ''' <summary>
    ''' Two more sets of eighteen that follow the same naming as the two sets above.
    ''' </summary>
    Dim rebarTypes3 As RebarBarType
    Dim rebarTypes4 As RebarBarType
    Dim rebarTypes5 As RebarBarType
    Dim rebarTypes6 As RebarBarType
    Dim rebarTypes7 As RebarBarType
    Dim rebarTypes8 As RebarBarType
    Dim rebarTypes10 As RebarBarType
    Dim rebarTypes12 As RebarBarType
    Dim rebarTypes14 As RebarBarType
    Dim rebarTypes16 As RebarBarType
    Dim rebarTypes18 As RebarBarType
    Dim rebarTypes20 As RebarBarType
    Dim rebarTypes22 As RebarBarType
    Dim rebarTypes25 As RebarBarType
    Dim rebarTypes28 As RebarBarType
    Dim rebarTypes32 As RebarBarType
    Dim rebarTypes36 As RebarBarType
    Dim rebarTypes40 As RebarBarType
    Dim rebarTypes_3 As RebarBarType
    Dim rebarTypes_4 As RebarBarType
    Dim rebarTypes_5 As RebarBarType
    Dim rebarTypes_6 As RebarBarType
    Dim rebarTypes_7 As RebarBarType
    Dim rebarTypes_8 As RebarBarType
    Dim rebarTypes_10 As RebarBarType
    Dim rebarTypes_12 As RebarBarType
    Dim rebarTypes_14 As RebarBarType
    Dim rebarTypes_16 As RebarBarType
    Dim rebarTypes_18 As RebarBarType
    Dim rebarTypes_20 As RebarBarType
    Dim rebarTypes_22 As RebarBarType
    Dim rebarTypes_25 As RebarBarType
    Dim rebarTypes_28 As RebarBarType
    Dim rebarTypes_32 As RebarBarType
    Dim rebarTypes_36 As RebarBarType
    Dim rebarTypes_40 As RebarBarType


    Dim stip As String
    Dim sfiles1() As String
    Dim s_six As String

    ''' <summary>
    ''' Each array has an upper bound of 0 and so one element; adding entries needs ReDim Preserve,
    ''' and both arrays start the same size.
    ''' </summary>
    Dim sname(0) As String
    Dim iname(0) As Short
    ''' <summary>
    ''' Declared as Short, so it overflows past 32767.
    ''' </summary>
    Dim i_place As Short = 0


End Class
