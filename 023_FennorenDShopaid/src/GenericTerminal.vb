' Maps one row of the Terminals table onto four typed properties, using the same scheme as
' GenericTenderHeader on GenericWrapper state. Setters store the field, record the column in
' DirtyFields and store the value in AssignmentParams under "@param_" plus the name, while getters
' return the field. SetFieldValuesToFieldMembers fills the fields from a reader already positioned
' on a row. Every accessor throws NoCurrentTerminalException while IsAffected is True.
Imports System
Imports System.Data


''' <version>1.6</version>
''' <date>25-07-2011</date>
''' <requires>
''' <item>Database Connection</item>
''' </requires>


<Serializable()> _
Public MustInherit Class GenericTerminal
    Inherits GenericWrapper

#Region " Constructors "
    ''' <summary>
    ''' Initialises a new empty instance of <see cref="GenericTerminal" />
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)

        ' Table is set only after the base constructor returns, so it names "Terminals" for later
        ' calls on this instance.
        Table = "Terminals"
    End Sub

    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)

        ' This overload has no lock parameter and always passes False to the base.
        MyBase.New(Condition, Connection, Transaction, False)

        Table = "Terminals"
    End Sub
#End Region


#Region " FieldMembers "
    ''' <summary>
    ''' Until a row or setter fills them, these fields hold 0 or Nothing.
    ''' </summary>
    Private m_Terminalnumber As Integer
    Private m_Billtype As String
    Private m_Lastbill As Integer
    Private m_Description As String
#End Region

#Region " Properties "


    Public Property Terminalnumber As Integer
        Get
            If Not Me.IsAffected Then
                Return m_Terminalnumber
            Else
                Throw (New NoCurrentTerminalException)
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Terminalnumber") Then
                    Throw New ExpressionFoundException("Terminalnumber")
                Else
                    m_Terminalnumber = Value
                    DirtyFields("Terminalnumber") = "Terminalnumber"
                    AssignmentParams.Item("@param_Terminalnumber") = Value
                End If
            Else
                Throw (New NoCurrentTerminalException)
            End If
        End Set
    End Property


    Public Property Billtype As String
        Get
            If Not Me.IsAffected Then
                Return m_Billtype
            Else
                Throw (New NoCurrentTerminalException)
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Billtype") Then
                    Throw New ExpressionFoundException("Billtype")
                Else
                    m_Billtype = Value
                    DirtyFields("Billtype") = "Billtype"
                    AssignmentParams.Item("@param_Billtype") = Value
                End If
            Else
                Throw (New NoCurrentTerminalException)
            End If
        End Set
    End Property


    ''' <summary>
    ''' Any Integer is accepted, including one lower than the current Lastbill, because no
    ''' comparison is made.
    ''' </summary>
    Public Property Lastbill As Integer
        Get
            If Not Me.IsAffected Then
                Return m_Lastbill
            Else
                Throw (New NoCurrentTerminalException)
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Lastbill") Then
                    Throw New ExpressionFoundException("Lastbill")
                Else
                    m_Lastbill = Value
                    DirtyFields("Lastbill") = "Lastbill"
                    AssignmentParams.Item("@param_Lastbill") = Value
                End If
            Else
                Throw (New NoCurrentTerminalException)
            End If
        End Set
    End Property


    Public Property Description As String
        Get
            If Not Me.IsAffected Then
                Return m_Description
            Else
                Throw (New NoCurrentTerminalException)
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Description") Then
                    Throw New ExpressionFoundException("Description")
                Else
                    m_Description = Value
                    DirtyFields("Description") = "Description"
                    AssignmentParams.Item("@param_Description") = Value
                End If
            Else
                Throw (New NoCurrentTerminalException)
            End If
        End Set
    End Property


#End Region

#Region " Methods "
    ''' <summary>
    ''' The column reads match GenericTenderHeader's, with DBNull leaving a field unchanged. Unlike
    ''' that class, this method closes Reader on any failure before rethrowing, so the caller's
    ''' reader cannot be used afterwards.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try

            'If the Index is set as the FieldMember name then we should throw an IndexOutOfRange Exception accordingly!


            If Not Reader.IsDBNull(Reader.GetOrdinal("Terminalnumber")) Then
                m_Terminalnumber = CInt(Reader.GetValue(Reader.GetOrdinal("Terminalnumber")))
            End If


            If Not Reader.IsDBNull(Reader.GetOrdinal("Billtype")) Then
                m_Billtype = CStr(Reader.GetValue(Reader.GetOrdinal("Billtype")))
            End If


            If Not Reader.IsDBNull(Reader.GetOrdinal("Lastbill")) Then
                m_Lastbill = CInt(Reader.GetValue(Reader.GetOrdinal("Lastbill")))
            End If


            If Not Reader.IsDBNull(Reader.GetOrdinal("Description")) Then
                m_Description = CStr(Reader.GetValue(Reader.GetOrdinal("Description")))
            End If

        Catch iOE As IndexOutOfRangeException
            ' Reader is closed here, before the exception is raised, so a missing column still
            ' releases it.
            Reader.Close()
            ' A missing column becomes an ApplicationException whose text combines the reader's
            ' message with the table name, for example ending in "does not exist in table
            ' Terminals".
            Throw New ApplicationException("The Field " & iOE.Message & " does not exist in table " & Table)
        Catch ex As Exception
            Reader.Close()
            Throw ex
        End Try
    End Sub

#End Region


End Class
