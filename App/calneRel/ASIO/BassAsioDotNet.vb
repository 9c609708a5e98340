Imports System.Runtime.InteropServices

Namespace calneRel.ASIO
''' <summary>
''' Represents ASIO callback procedure type
''' </summary>
Public Delegate Function ASIOPROC(<MarshalAs(UnmanagedType.Bool)> input As Boolean, channel As Integer, buffer As IntPtr, _
    length As Integer, user As IntPtr) As Integer

''' <summary>
''' Represents ASIO notification callback procedure type
''' </summary>
Public Delegate Sub ASIONOTIFYPROC(notify As BASSASIONotify, user As IntPtr)
End Namespace
