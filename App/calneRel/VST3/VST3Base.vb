' Provides a disposal base class that runs subclass cleanup through DisposeInternal, a
' message-only exception, and two records: a module file path and an indexed plugin name. Each
' record has a nested comparer that orders instances by display name for sorting.
Namespace calneRel.VST3
Public MustInherit Class VST3Base
    Implements IDisposable

    Private disposed As Boolean = False

    Protected Overridable Sub DisposeInternal()
    End Sub

    ''' <summary>
    ''' The disposing argument is ignored. DisposeInternal runs only while disposed is False, and
    ''' the flag is set afterward, so a repeated call does nothing.
    ''' </summary>
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        If (disposed = False) Then
            DisposeInternal()
        End If
        disposed = True
    End Sub

    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
End Class
Public Class VST3Exception
    Inherits Exception
    Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub
End Class
Public Class VST3Module
    Private szFilename As String
    Public Sub New(ByVal szPath As String)
        szFilename = szPath
    End Sub

    Public ReadOnly Property DisplayName() As String
        Get
            ' Strips the directory and the last extension, so "C:\Plugins\Reverb.vst3" gives
            ' "Reverb".
            Return System.IO.Path.GetFileNameWithoutExtension(szFilename)
        End Get
    End Property
    Public ReadOnly Property Filename() As String
        Get
            Return szFilename
        End Get
    End Property
    Friend Class Sorter
        Implements IComparer(Of VST3Module)

        Public Function Compare(ByVal x As VST3Module, ByVal y As VST3Module) As Integer Implements IComparer(Of VST3Module).Compare
            ' String.Compare here is culture-sensitive and case-sensitive, and a null name sorts
            ' before any text.
            Return String.Compare(x.DisplayName, y.DisplayName)
        End Function
    End Class
End Class
Public Class VST3Plugin
    Private iIndex As Integer
    Private szName As String
    Public Sub New(ByVal index As Integer, ByVal name As String)
        iIndex = index
        szName = name
    End Sub
    Public ReadOnly Property DisplayName() As String
        Get
            Return szName
        End Get
    End Property
    Public ReadOnly Property Index() As Integer
        Get
            Return iIndex
        End Get
    End Property
    Friend Class Sorter
        Implements IComparer(Of VST3Plugin)

        Public Function Compare(ByVal x As VST3Plugin, ByVal y As VST3Plugin) As Integer Implements IComparer(Of VST3Plugin).Compare
            ' Index is not compared, so plugins with the same name compare as equal.
            Return String.Compare(x.DisplayName, y.DisplayName)
        End Function
    End Class
End Class
End Namespace
