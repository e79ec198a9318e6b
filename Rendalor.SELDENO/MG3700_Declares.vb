' Declares one native routine that takes two ANSI file names and returns an integer.
Option Strict Off
Option Explicit On
Imports System.Runtime.InteropServices
Module MG3700_Declares
#Region "BLE"
    ''' <summary>
    ''' The Alias must match the DLL's decorated export name exactly, or the call fails to bind.
    ''' </summary>
    Declare Ansi Function makewvfile Lib "MG37WP03.dll" Alias "?makewvfile@@YAHQAD0@Z" (<MarshalAs(UnmanagedType.LPStr)> ByVal szInWviParamFileName As String, <MarshalAs(UnmanagedType.LPStr)> ByVal szInBynaryFileName As String) As Integer

#End Region

End Module
