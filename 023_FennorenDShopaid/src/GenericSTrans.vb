' Holds one row of the STrans table as four string columns and tracks edits for later saving. Each
' setter stores the value in its backing field and records the change in DirtyFields and in
' AssignmentParams under "@param_" plus the column name. It refuses the assignment when
' ExpressionParams already holds that key. SetFieldValuesToFieldMembers fills the fields from an
' open reader, SetProperties applies a Hashtable of name/value pairs through the setters, and
' GetProperties reads values back into a Hashtable by reflection. Every getter and setter throws
' NoCurrentSTransException while IsAffected is true.
Imports System
Imports System.Data
Imports System.Reflection.Assembly
Imports Fennoren

<Serializable()> _
Public MustInherit Class GenericSTrans
    Inherits GenericWrapper

    Private m_Column1 as String
    Private m_Column2 as String
    Private m_Column3 as String
    Private m_Column4 as String

    Public Property Column1() as String
        Get
            If Not IsAffected Then
                Column1 = m_Column1
            Else
                Throw new NoCurrentSTransException
            End If
        End Get
        Set(ByVal Value as String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Column1") Then
                    Throw new ExpressionFoundException("Column1")
                End If

                m_Column1 = Value
                DirtyFields ("Column1") = "Column1"
                AssignmentParams("@param_Column1") = Value
            Else
                Throw new NoCurrentSTransException
            End If
        End Set
    End Property

    Public Property Column2() as String
        Get
            If Not IsAffected Then
                Column2 = m_Column2
            Else
                Throw new NoCurrentSTransException
            End If
        End Get
        Set(ByVal Value as String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Column2") Then
                    Throw new ExpressionFoundException("Column2")
                End If

                m_Column2 = Value
                DirtyFields ("Column2") = "Column2"
                AssignmentParams("@param_Column2") = Value
            Else
                Throw new NoCurrentSTransException
            End If
        End Set
    End Property

    Public Property Column3() as String
        Get
            If Not IsAffected Then
                Column3 = m_Column3
            Else
                Throw new NoCurrentSTransException
            End If
        End Get
        Set(ByVal Value as String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Column3") Then
                    Throw new ExpressionFoundException("Column3")
                End If

                m_Column3 = Value
                DirtyFields ("Column3") = "Column3"
                AssignmentParams("@param_Column3") = Value
            Else
                Throw new NoCurrentSTransException
            End If
        End Set
    End Property

    Public Property Column4() as String
        Get
            If Not IsAffected Then
                Column4 = m_Column4
            Else
                Throw new NoCurrentSTransException
            End If
        End Get
        Set(ByVal Value as String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Column4") Then
                    Throw new ExpressionFoundException("Column4")
                End If

                m_Column4 = Value
                DirtyFields ("Column4") = "Column4"
                AssignmentParams("@param_Column4") = Value
            Else
                Throw new NoCurrentSTransException
            End If
        End Set
    End Property

    Protected Sub New (ByVal Connection as IDbConnection, Optional ByVal Transaction as IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "STrans"
    End Sub

    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "STrans"
    End Sub

    ''' <summary>
    ''' Fills the fields from the reader's current row, so the reader must already sit on a row. A
    ''' DBNull column leaves its field as it was. The reader stays open when every column loads.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try

            If Not Reader.IsDBNull(Reader.GetOrdinal("Column1")) Then m_Column1 = Reader.GetValue(Reader.GetOrdinal("Column1"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Column2")) Then m_Column2 = Reader.GetValue(Reader.GetOrdinal("Column2"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Column3")) Then m_Column3 = Reader.GetValue(Reader.GetOrdinal("Column3"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Column4")) Then m_Column4 = Reader.GetValue(Reader.GetOrdinal("Column4"))

        Catch ex As System.IndexOutOfRangeException
            ' GetOrdinal raises IndexOutOfRangeException for a name that is not a column of the
            ' reader. The reader is closed before this becomes an ApplicationException naming the
            ' table, and any other failure also closes it before rethrowing.
            Reader.Close()

            Throw New System.ApplicationException ("The Field " & ex.Message & " does not exist in table " & Table)
        Catch ex As Exception
            Reader.Close
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Only the parameter key has its spaces removed. The four columns go through their setters
    ''' as well, so their backing fields change and the IsAffected and ExpressionParams checks
    ''' are made.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable as Hashtable)
        Dim PropertyName as String
        Try
            For Each PropertyName In PropertyTable.Keys
                Select Case Replace(PropertyName.ToString (), " ","")
                    Case "Column1" : Column1 = ToColumnValue(PropertyTable (PropertyName))
                    Case "Column2" : Column2 = ToColumnValue(PropertyTable (PropertyName))
                    Case "Column3" : Column3 = ToColumnValue(PropertyTable (PropertyName))
                    Case "Column4" : Column4 = ToColumnValue(PropertyTable (PropertyName))
                End Select
                ' This DirtyFields key keeps its spaces. For the key "Column 1" the setter has
                ' already added DirtyFields("Column1"), and this adds a second entry,
                ' DirtyFields("Column 1"). Keys matching no Case still get both entries.
                DirtyFields (PropertyName) = PropertyName & ""
                ' Stores the raw table value, replacing what the setter put under the same key.
                ' With "Column1" mapped to the Integer 5, m_Column1 becomes "5" but
                ' AssignmentParams("@param_Column1") holds the Integer 5.
                AssignmentParams ("@param_" & Replace(PropertyName.ToString (), " ","")) = PropertyTable (PropertyName)
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Nothing or DBNull gives Nothing. Anything else goes through CType, so 5 becomes "5", and an
    ''' object with no conversion to String raises InvalidCastException.
    ''' </summary>
    Private Shared Function ToColumnValue(ByVal Value as Object) as String
        If Value Is Nothing OrElse TypeOf Value Is DBNull Then Return Nothing
        Return CType(Value, String)
    End Function

    ''' <summary>
    ''' Overwrites each value in the caller's table in place with the property whose name is the key
    ''' without spaces. The property is looked up on the runtime type, so properties of a derived
    ''' class are found too.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        Dim PropertyName as String
        Dim TempTable as New Hashtable()
        Dim [PropertyInfo] as Reflection.PropertyInfo
        Dim Klass as Type

        Try
            Klass = [GetType]
            ' The keys are copied first because writing to PropertyTable while enumerating its own
            ' Keys would invalidate the enumerator.
            For Each PropertyName In PropertyTable.Keys
                TempTable.Add (PropertyName, PropertyTable (PropertyName))
            Next

            For Each PropertyName In TempTable.Keys
                [PropertyInfo] = Klass.GetProperty(Replace(PropertyName, " ",""))
                If Not [PropertyInfo] Is Nothing Then
                    PropertyTable (PropertyName) = [PropertyInfo].GetValue(Me, Nothing)
                Else
                    ' An unknown name ends the loop after keys visited earlier, in the Hashtable's
                    ' unspecified order, have already been overwritten.
                    Throw new PropertyNotFoundException("Property Not Found : " + Replace(PropertyName, " ","") + " in type STrans", Replace(PropertyName, " ",""), "STrans")
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

End Class
