Namespace calneRel.Scripting

    ''' <summary>
    ''' Carries an optional script line and script name, and ToString picks its format from which of
    ''' them are set.
    ''' </summary>
    Public Class ScriptingException
        Inherits Exception

        ''' <summary>
        ''' Defaults to 0, which ToString treats as no known line.
        ''' </summary>
        Dim m_Line As Integer = 0
        Dim m_Name As String

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub

        Public Sub New(ByVal message As String, ByVal line As Integer, ByVal name As String)
            MyBase.New(message)
            Me.m_Line = line
            Me.m_Name = name
        End Sub

        Public Sub New(ByVal message As String, ByVal line As Integer)
            MyBase.New(message)
            Me.m_Line = line
        End Sub

        Public ReadOnly Property Line() As Integer
            Get
                Return Me.m_Line
            End Get
        End Property

        Public Property Name() As String
            Get
                Return Me.m_Name
            End Get
            Set(ByVal value As String)
                Me.m_Name = value
            End Set
        End Property

        Public Overrides Function ToString() As String

            If (Not String.IsNullOrEmpty(Me.m_Name)) Then
                Return "Script '" & Me.m_Name & "' Error Line " & Me.m_Line & ": " & Me.Message
            End If

            ' Without a name, the line appears only when positive; otherwise the bare message is
            ' returned.
            If (Me.m_Line > 0) Then
                Return "Error Line " & Me.m_Line & ": " & Me.Message
            End If

            Return Me.Message

        End Function

    End Class

End Namespace
