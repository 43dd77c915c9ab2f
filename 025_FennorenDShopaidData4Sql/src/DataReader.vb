Imports System.Data.Common

''' <summary>
''' Reads the rows a command returns, by column name: New DataReader(Command) runs the command,
''' and HasRows, Read, Value(Name), IsClosed and Close are those of the reader it opens.
''' </summary>
Public Class DataReader
    Private ReadOnly m_Reader As DbDataReader

    Public Sub New(ByVal Command As DbCommand)
        m_Reader = Command.ExecuteReader()
    End Sub

    Public ReadOnly Property HasRows() As Boolean
        Get
            Return m_Reader.HasRows
        End Get
    End Property

    Public Function Read() As Boolean
        Return m_Reader.Read()
    End Function

    Public ReadOnly Property Value(ByVal Name As String) As Object
        Get
            Return m_Reader(Name)
        End Get
    End Property

    Public ReadOnly Property IsClosed() As Boolean
        Get
            Return m_Reader.IsClosed
        End Get
    End Property

    Public Sub Close()
        m_Reader.Close()
    End Sub
End Class
