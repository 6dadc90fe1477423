''' <summary>
''' Friend module fields share one frmMain reference and one evnoRenDB instance across the assembly;
''' DbRecord carries one hour of one channel's values from GetChannelRecords.
''' </summary>
Module modGlobal
    Friend MainForm As frmMain
    Friend db As evnoRenDB
End Module

Friend Structure DbRecord
    Dim DateTime As DateTime
    Dim Year As Integer
    Dim Month As Integer
    Dim Day As Integer
    Dim Hour As Integer
    Dim FirstTime As DateTime
    Dim LastTime As DateTime
    Dim FirstSecs As Integer
    Dim LastSecs As Integer
    Dim kWs As Double
    Dim PolarkWs As Double
    Dim FirstWs As Double
    Dim LastWs As Double
    Dim FirstPolarWs As Double
    Dim LastPolarWs As Double
End Structure
