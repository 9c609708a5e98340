Imports System.Threading

Namespace calneRel.Scripting

    ''' <summary>
    ''' Runs one script instance on its own background thread. A failure is kept as a
    ''' ScriptingException with the line the script was on, and written to the script console.
    ''' </summary>
    Public Class ScriptTask

        Private m_Name As String
        Private m_Instance As ScriptTemplateBase
        Private m_Thread As Thread
        Private m_Error As ScriptingException

        Public Sub New(ByVal name As String, ByVal instance As ScriptTemplateBase)
            m_Name = name
            m_Instance = instance
            m_Thread = New Thread(AddressOf RunInternal)
            m_Thread.IsBackground = True
            m_Thread.Name = "Script " & name
            m_Thread.Start()
        End Sub

        Private Sub RunInternal()
            Try
                m_Instance.RunScriptInternal()
            Catch ex As ThreadAbortException
                Thread.ResetAbort()
            Catch ex As Exception
                m_Error = New ScriptingException(ex.Message, m_Instance.CurrentLine, m_Name)
                Internal.Dispatcher.Console.WriteLine(m_Error.ToString)
            End Try
        End Sub

        Public ReadOnly Property Running() As Boolean
            Get
                Return m_Thread.IsAlive
            End Get
        End Property

        ''' <summary>
        ''' The error the script ended with, or Nothing.
        ''' </summary>
        Public ReadOnly Property [Error]() As ScriptingException
            Get
                Return m_Error
            End Get
        End Property

        ''' <summary>
        ''' Waits up to the given milliseconds for the script to end; True when it has.
        ''' </summary>
        Public Function Wait(ByVal milliseconds As Integer) As Boolean
            Return m_Thread.Join(milliseconds)
        End Function

        Public Sub [Stop]()
            If m_Thread.IsAlive Then
                m_Thread.Abort()
                m_Thread.Join(2000)
            End If
        End Sub

    End Class

End Namespace
