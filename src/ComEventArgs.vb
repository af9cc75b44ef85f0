' Event data carrying an integer status, a message and an optional object; status and message are
' fixed at construction, while the object can be replaced later.
Imports System.IO.Ports

Public Class ComEventArgs
    Inherits EventArgs
    Private m_Status As Integer
    Private m_Message As String
    Private m_Obj As Object

    ''' <summary>
    ''' obj may be left out, which leaves Object as Nothing.
    ''' </summary>
    Sub New(ByVal sts As Integer, ByVal mes As String, Optional ByRef obj As Object = Nothing)
        Me.m_Status = sts
        Me.m_Message = mes
        Me.m_Obj = obj
    End Sub

    Public ReadOnly Property Status() As Integer
        Get
            Return Me.m_Status
        End Get
    End Property

    Public ReadOnly Property Message() As String
        Get
            Return Me.m_Message
        End Get
    End Property

    Public Property [Object]() As Object
        Get
            Return Me.m_Obj
        End Get

        Set(ByVal value As Object)
            Me.m_Obj = value
        End Set
    End Property

End Class
