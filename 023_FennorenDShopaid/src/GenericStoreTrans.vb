' Holds one row of the StoreTrans table (store totals, amounts and dates) and tracks edits for
' later saving. Each setter stores the value in its backing field and records the change in
' DirtyFields and in AssignmentParams under "@param_" plus the property name. It refuses the
' assignment when ExpressionParams already holds that key. SetFieldValuesToFieldMembers loads the
' fields from an open reader, SetProperties records name/value pairs as pending assignments
' without going through the setters, and GetProperties reads values back into a Hashtable by
' reflection. Every getter and setter throws NoCurrentStoreTransException while IsAffected is
' true.
Imports System
Imports System.Data
Imports System.Reflection.Assembly
Imports Fennoren

<Serializable()> _
Public MustInherit Class GenericStoreTrans
    Inherits GenericWrapper

    ''' <summary>
    ''' Backing fields start at their type defaults: Nothing for strings, DateTime.MinValue for
    ''' dates and 0 for numbers. Loading a row leaves a field as it was when its column is DBNull,
    ''' so reading the property cannot tell a null from a real default.
    ''' </summary>
    Private m_StoreCode as String
    Private m_MonthOfStatistics as DateTime
    Private m_LastUpdatedDate as DateTime
    Private m_LastReceivedDate as DateTime
    Private m_LastTONumber as String
    Private m_LastTOGrossAmount as Double
    Private m_LastTOVATAmount as Double
    Private m_LastTINumber as Integer
    Private m_LastTIGrossAmount as Double
    Private m_LastTIVATAmount as Double
    Private m_TOGrossAmount as Double
    Private m_TOVATAmount as Double
    Private m_TIGrossAmount as Double
    Private m_TIVATAmount as Double

    ''' <summary>
    ''' Every property here follows one pattern. The getter returns nothing while IsAffected is
    ''' true. The setter checks IsAffected, then ExpressionParams. Only when both pass does it write
    ''' the field, mark DirtyFields with the property name as key and value, and store the value as
    ''' a parameter. A throw at either check leaves all three unchanged.
    ''' </summary>
    Public Property StoreCode() as String
        Get
            If Not IsAffected Then
                StoreCode = m_StoreCode
            Else
                Throw new NoCurrentStoreTransException
            End If
        End Get
        Set(ByVal Value as String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_StoreCode") Then
                    Throw new ExpressionFoundException("StoreCode")
                End If

                m_StoreCode = Value
                DirtyFields ("StoreCode") = "StoreCode"
                AssignmentParams("@param_StoreCode") = Value
            Else
                Throw new NoCurrentStoreTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' DateTime is a value type, so this property never returns Nothing; an unloaded or null column
    ''' reads as DateTime.MinValue. AssignmentParams receives the boxed DateTime.
    ''' </summary>
    Public Property MonthOfStatistics() as DateTime
        Get
            If Not IsAffected Then
                MonthOfStatistics = m_MonthOfStatistics
            Else
                Throw new NoCurrentStoreTransException
            End If
        End Get
        Set(ByVal Value as DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MonthOfStatistics") Then
                    Throw new ExpressionFoundException("MonthOfStatistics")
                End If

                m_MonthOfStatistics = Value
                DirtyFields ("MonthOfStatistics") = "MonthOfStatistics"
                AssignmentParams("@param_MonthOfStatistics") = Value
            Else
                Throw new NoCurrentStoreTransException
            End If
        End Set
    End Property

    Public Property LastUpdatedDate() as DateTime
        Get
            If Not IsAffected Then
                LastUpdatedDate = m_LastUpdatedDate
            Else
                Throw new NoCurrentStoreTransException
            End If
        End Get
        Set(ByVal Value as DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LastUpdatedDate") Then
                    Throw new ExpressionFoundException("LastUpdatedDate")
                End If

                m_LastUpdatedDate = Value
                DirtyFields ("LastUpdatedDate") = "LastUpdatedDate"
                AssignmentParams("@param_LastUpdatedDate") = Value
            Else
                Throw new NoCurrentStoreTransException
            End If
        End Set
    End Property

    Public Property LastReceivedDate() as DateTime
        Get
            If Not IsAffected Then
                LastReceivedDate = m_LastReceivedDate
            Else
                Throw new NoCurrentStoreTransException
            End If
        End Get
        Set(ByVal Value as DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LastReceivedDate") Then
                    Throw new ExpressionFoundException("LastReceivedDate")
                End If

                m_LastReceivedDate = Value
                DirtyFields ("LastReceivedDate") = "LastReceivedDate"
                AssignmentParams("@param_LastReceivedDate") = Value
            Else
                Throw new NoCurrentStoreTransException
            End If
        End Set
    End Property

    Public Property LastTONumber() as String
        Get
            If Not IsAffected Then
                LastTONumber = m_LastTONumber
            Else
                Throw new NoCurrentStoreTransException
            End If
        End Get
        Set(ByVal Value as String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LastTONumber") Then
                    Throw new ExpressionFoundException("LastTONumber")
                End If

                m_LastTONumber = Value
                DirtyFields ("LastTONumber") = "LastTONumber"
                AssignmentParams("@param_LastTONumber") = Value
            Else
                Throw new NoCurrentStoreTransException
            End If
        End Set
    End Property

    Public Property LastTOGrossAmount() as Double
        Get
            If Not IsAffected Then
                LastTOGrossAmount = m_LastTOGrossAmount
            Else
                Throw new NoCurrentStoreTransException
            End If
        End Get
        Set(ByVal Value as Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LastTOGrossAmount") Then
                    Throw new ExpressionFoundException("LastTOGrossAmount")
                End If

                m_LastTOGrossAmount = Value
                DirtyFields ("LastTOGrossAmount") = "LastTOGrossAmount"
                AssignmentParams("@param_LastTOGrossAmount") = Value
            Else
                Throw new NoCurrentStoreTransException
            End If
        End Set
    End Property

    Public Property LastTOVATAmount() as Double
        Get
            If Not IsAffected Then
                LastTOVATAmount = m_LastTOVATAmount
            Else
                Throw new NoCurrentStoreTransException
            End If
        End Get
        Set(ByVal Value as Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LastTOVATAmount") Then
                    Throw new ExpressionFoundException("LastTOVATAmount")
                End If

                m_LastTOVATAmount = Value
                DirtyFields ("LastTOVATAmount") = "LastTOVATAmount"
                AssignmentParams("@param_LastTOVATAmount") = Value
            Else
                Throw new NoCurrentStoreTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' This number is an Integer while LastTONumber is a String, so loading it from the reader goes
    ''' through a numeric conversion.
    ''' </summary>
    Public Property LastTINumber() as Integer
        Get
            If Not IsAffected Then
                LastTINumber = m_LastTINumber
            Else
                Throw new NoCurrentStoreTransException
            End If
        End Get
        Set(ByVal Value as Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LastTINumber") Then
                    Throw new ExpressionFoundException("LastTINumber")
                End If

                m_LastTINumber = Value
                DirtyFields ("LastTINumber") = "LastTINumber"
                AssignmentParams("@param_LastTINumber") = Value
            Else
                Throw new NoCurrentStoreTransException
            End If
        End Set
    End Property

    Public Property LastTIGrossAmount() as Double
        Get
            If Not IsAffected Then
                LastTIGrossAmount = m_LastTIGrossAmount
            Else
                Throw new NoCurrentStoreTransException
            End If
        End Get
        Set(ByVal Value as Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LastTIGrossAmount") Then
                    Throw new ExpressionFoundException("LastTIGrossAmount")
                End If

                m_LastTIGrossAmount = Value
                DirtyFields ("LastTIGrossAmount") = "LastTIGrossAmount"
                AssignmentParams("@param_LastTIGrossAmount") = Value
            Else
                Throw new NoCurrentStoreTransException
            End If
        End Set
    End Property

    Public Property LastTIVATAmount() as Double
        Get
            If Not IsAffected Then
                LastTIVATAmount = m_LastTIVATAmount
            Else
                Throw new NoCurrentStoreTransException
            End If
        End Get
        Set(ByVal Value as Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LastTIVATAmount") Then
                    Throw new ExpressionFoundException("LastTIVATAmount")
                End If

                m_LastTIVATAmount = Value
                DirtyFields ("LastTIVATAmount") = "LastTIVATAmount"
                AssignmentParams("@param_LastTIVATAmount") = Value
            Else
                Throw new NoCurrentStoreTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' No setter reads or adjusts another property, so gross and VAT amounts are kept
    ''' independently. Setting TOGrossAmount to 100 leaves TOVATAmount as it was.
    ''' </summary>
    Public Property TOGrossAmount() as Double
        Get
            If Not IsAffected Then
                TOGrossAmount = m_TOGrossAmount
            Else
                Throw new NoCurrentStoreTransException
            End If
        End Get
        Set(ByVal Value as Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TOGrossAmount") Then
                    Throw new ExpressionFoundException("TOGrossAmount")
                End If

                m_TOGrossAmount = Value
                DirtyFields ("TOGrossAmount") = "TOGrossAmount"
                AssignmentParams("@param_TOGrossAmount") = Value
            Else
                Throw new NoCurrentStoreTransException
            End If
        End Set
    End Property

    Public Property TOVATAmount() as Double
        Get
            If Not IsAffected Then
                TOVATAmount = m_TOVATAmount
            Else
                Throw new NoCurrentStoreTransException
            End If
        End Get
        Set(ByVal Value as Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TOVATAmount") Then
                    Throw new ExpressionFoundException("TOVATAmount")
                End If

                m_TOVATAmount = Value
                DirtyFields ("TOVATAmount") = "TOVATAmount"
                AssignmentParams("@param_TOVATAmount") = Value
            Else
                Throw new NoCurrentStoreTransException
            End If
        End Set
    End Property

    Public Property TIGrossAmount() as Double
        Get
            If Not IsAffected Then
                TIGrossAmount = m_TIGrossAmount
            Else
                Throw new NoCurrentStoreTransException
            End If
        End Get
        Set(ByVal Value as Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TIGrossAmount") Then
                    Throw new ExpressionFoundException("TIGrossAmount")
                End If

                m_TIGrossAmount = Value
                DirtyFields ("TIGrossAmount") = "TIGrossAmount"
                AssignmentParams("@param_TIGrossAmount") = Value
            Else
                Throw new NoCurrentStoreTransException
            End If
        End Set
    End Property

    Public Property TIVATAmount() as Double
        Get
            If Not IsAffected Then
                TIVATAmount = m_TIVATAmount
            Else
                Throw new NoCurrentStoreTransException
            End If
        End Get
        Set(ByVal Value as Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TIVATAmount") Then
                    Throw new ExpressionFoundException("TIVATAmount")
                End If

                m_TIVATAmount = Value
                DirtyFields ("TIVATAmount") = "TIVATAmount"
                AssignmentParams("@param_TIVATAmount") = Value
            Else
                Throw new NoCurrentStoreTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Table is assigned only once the base constructor has returned.
    ''' </summary>
    Protected Sub New (ByVal Connection as IDbConnection, Optional ByVal Transaction as IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "StoreTrans"
    End Sub

    ''' <summary>
    ''' Passes Condition and IsLockRequired to the base constructor; IsLockRequired is False unless
    ''' the caller asks otherwise. Table is then set as in the first constructor.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "StoreTrans"
    End Sub

    ''' <summary>
    ''' Reads the current row by column name, so column order in the result does not matter, but all
    ''' fourteen names must be present. Each GetValue result is an Object converted implicitly to
    ''' the field's type.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try

            If Not Reader.IsDBNull(Reader.GetOrdinal("StoreCode")) Then m_StoreCode = Reader.GetValue(Reader.GetOrdinal("StoreCode"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("MonthOfStatistics")) Then m_MonthOfStatistics = Reader.GetValue(Reader.GetOrdinal("MonthOfStatistics"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastUpdatedDate")) Then m_LastUpdatedDate = Reader.GetValue(Reader.GetOrdinal("LastUpdatedDate"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastReceivedDate")) Then m_LastReceivedDate = Reader.GetValue(Reader.GetOrdinal("LastReceivedDate"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastTONumber")) Then m_LastTONumber = Reader.GetValue(Reader.GetOrdinal("LastTONumber"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastTOGrossAmount")) Then m_LastTOGrossAmount = Reader.GetValue(Reader.GetOrdinal("LastTOGrossAmount"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastTOVATAmount")) Then m_LastTOVATAmount = Reader.GetValue(Reader.GetOrdinal("LastTOVATAmount"))
            ' If this column arrives as a non-integer number, the conversion to Integer rounds
            ' half to even, so 2.5 becomes 2 and 3.5 becomes 4.
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastTINumber")) Then m_LastTINumber = Reader.GetValue(Reader.GetOrdinal("LastTINumber"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastTIGrossAmount")) Then m_LastTIGrossAmount = Reader.GetValue(Reader.GetOrdinal("LastTIGrossAmount"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastTIVATAmount")) Then m_LastTIVATAmount = Reader.GetValue(Reader.GetOrdinal("LastTIVATAmount"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("TOGrossAmount")) Then m_TOGrossAmount = Reader.GetValue(Reader.GetOrdinal("TOGrossAmount"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("TOVATAmount")) Then m_TOVATAmount = Reader.GetValue(Reader.GetOrdinal("TOVATAmount"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("TIGrossAmount")) Then m_TIGrossAmount = Reader.GetValue(Reader.GetOrdinal("TIGrossAmount"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("TIVATAmount")) Then m_TIVATAmount = Reader.GetValue(Reader.GetOrdinal("TIVATAmount"))

        Catch ex As System.IndexOutOfRangeException
            ' Closing here means the caller cannot go on using the reader once loading fails.
            Reader.Close()

            ' ex.Message is the exception's own text, placed between the fixed words and followed
            ' by the table name.
            Throw New System.ApplicationException ("The Field " & ex.Message & " does not exist in table " & Table)
        Catch ex As Exception
            ' Catches the remaining failures, such as an InvalidCastException when a value cannot
            ' convert to its field's type, and closes the reader first as well.
            Reader.Close
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the setters, this never writes the backing fields and makes no IsAffected or
    ''' ExpressionParams check. The getters still return the old values afterwards, and a key that
    ''' already has an expression gets an assignment parameter as well. Any key is accepted, even
    ''' one that names no property.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable as Hashtable)
        Dim PropertyName as String
        Try
            For Each PropertyName In PropertyTable.Keys
                ' Spaces are removed from both the DirtyFields key and the parameter key. For
                ' example, "Store Code" gives DirtyFields("StoreCode") and
                ' AssignmentParams("@param_StoreCode").
                DirtyFields (Replace(PropertyName.ToString (), " ","")) = Replace(PropertyName.ToString (), " ","") & ""
                ' The raw table value is stored without conversion. Mapping "TOGrossAmount" to the
                ' string "100" leaves the string "100" in AssignmentParams, where the setter would
                ' have stored the Double 100.
                AssignmentParams ("@param_" & Replace(PropertyName.ToString (), " ","")) = PropertyTable (PropertyName)
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Overwrites each value in the caller's table in place with the property named by the key
    ''' without spaces, found on the runtime type. Each read runs the getter through reflection, so
    ''' a NoCurrentStoreTransException from it arrives wrapped in a TargetInvocationException.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        Dim PropertyName as String
        Dim TempTable as New Hashtable()
        Dim [PropertyInfo] as Reflection.PropertyInfo
        Dim Klass as Type

        Try
            Klass = [GetType]
            ' Keys are copied first because writing to PropertyTable while enumerating its own
            ' Keys would invalidate the enumerator.
            For Each PropertyName In PropertyTable.Keys
                TempTable.Add (PropertyName, PropertyTable (PropertyName))
            Next

            For Each PropertyName In TempTable.Keys
                [PropertyInfo] = Klass.GetProperty(Replace(PropertyName, " ",""))
                If Not [PropertyInfo] Is Nothing Then
                    PropertyTable (PropertyName) = [PropertyInfo].GetValue(Me, Nothing)
                Else
                    ' A name with no matching property ends the loop. Values for keys visited
                    ' earlier, in the Hashtable's unspecified order, have already been replaced.
                    Throw new PropertyNotFoundException("Property Not Found : " + Replace(PropertyName, " ","") + " in type StoreTrans", Replace(PropertyName, " ",""), "StoreTrans")
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

End Class
