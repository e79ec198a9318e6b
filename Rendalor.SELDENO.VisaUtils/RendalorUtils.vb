' Finds GPIB instruments through the National Instruments VISA resource manager and records what
' each one reports about itself. Util.FindInstruments disposes the sessions from the last search,
' gets the matching resource strings, and for each one creates an Instrument and calls
' OpenInstrument, then GetIDN. GetIDN must come second because it queries the session that
' OpenInstrument opens. Instruments that answer are kept in Instruments, keyed by their serial
' field.
Option Explicit On

Imports System.Math
Imports System.Threading.Thread
Imports System.Collections.ObjectModel
Imports System.Runtime.InteropServices
Imports NationalInstruments
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Xml.Serialization
Imports NationalInstruments.VisaNS

Public Enum AV_SRQ_States
    No_SRQ
    OPC_Rcvd
    MAV_Rcvd
    Exe_Err
    DDE_Err
    Cmd_Err
    TMO
End Enum

Public Enum AV_IF_Refs
    AV_GPIB = 1
    AV_VXI = 2
    AV_ASRL = 3
End Enum

Public Class Instrument

    Public mbSession As NationalInstruments.VisaNS.MessageBasedSession
    Private ResourceString As String
    Private Event_status As AV_SRQ_States

    Private sManufacturer As String
    Private sModel As String
    Private sSerial As String
    Private sVersion As String
    Private GPIBAddress As Integer

    Public ReadOnly Property Address As Integer
        Get
            Return GPIBAddress
        End Get
    End Property

    Public ReadOnly Property Manufacturer As String
        Get
            Return sManufacturer
        End Get
    End Property
    Public ReadOnly Property Model As String
        Get
            Return sModel
        End Get
    End Property
    Public ReadOnly Property Serial As String
        Get
            Return sSerial
        End Get
    End Property
    Public ReadOnly Property Version As String
        Get
            Return sVersion
        End Get
    End Property

    ''' <summary>
    ''' Opens the resource as a message-based session, clears it, and takes the GPIB address from
    ''' the second "::" field, so "GPIB0::5::INSTR" yields 5. It returns True on success and
    ''' rethrows any failure, disposing a half-open session first unless the cast failed.
    ''' </summary>
    Public Function OpenInstrument(ByVal Resource As String)
        Try
            mbSession = CType(ResourceManager.GetLocalManager().Open(Resource), NationalInstruments.VisaNS.MessageBasedSession)
            GPIBAddress = CInt(Val(Split(Resource, "::")(1)))
            mbSession.Clear()
            ResourceString = Resource
            OpenInstrument = True
        Catch ic As InvalidCastException
            Throw ic
        Catch ex As Exception
            If mbSession IsNot Nothing Then
                mbSession.Dispose()
                mbSession = Nothing
            End If
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Splits the trimmed *IDN? reply on commas and needs at least two fields to return True.
    ''' "Maker,Model,SN1,1.0" fills all four, "Maker,Model" leaves Serial and Version Nothing, and a
    ''' single field returns False.
    ''' </summary>
    Public Function GetIDN()
        Try
            Dim mods As String()
            Dim id As String = mbSession.Query("*IDN?").Trim
            mods = Split(id, ",")
            If mods.GetUpperBound(0) > 0 Then
                sManufacturer = mods(0)
                sModel = mods(1)
                sSerial = If(mods.GetUpperBound(0) > 1, mods(2), Nothing)
                sVersion = If(mods.GetUpperBound(0) > 2, mods(3), Nothing)
                GetIDN = True
            Else
                GetIDN = False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

End Class

Public Class Util
    Public Instruments As Collection


    Public Sub New()
        Instruments = New Collection
    End Sub

    Public Function FindInstruments() As Integer

        ' Old sessions are disposed before the collection is emptied, so a repeat search leaves
        ' none of them open.
        For Each x As Instrument In Instruments

            x.mbSession.Dispose()
            x = Nothing

        Next

        'First thing, lets null out this instrument collection.
        'If we don't do this, there will be trouble later, trust me:)

        Instruments.Clear()

        Try
            Dim strArray As String() = NationalInstruments.VisaNS.ResourceManager.GetLocalManager().FindResources("GPIB?*INSTR")
            'Found instruments! Lets open each and get some info on them
            For Each S As String In strArray
                Dim myInstrument As New Instrument
                If myInstrument.OpenInstrument(S) Then
                    If myInstrument.GetIDN Then
                        ' The serial is the collection key, so a serial already present makes Add
                        ' throw, and the Catch below turns that into -1.
                        Instruments.Add(myInstrument, myInstrument.Serial)
                    Else
                        myInstrument.mbSession.Dispose()
                    End If
                End If
            Next

            ' Counts every resource found, including any that failed identification.
            Return strArray.GetUpperBound(0) + 1

        Catch ex As Exception
            Return -1
        End Try

    End Function

End Class
