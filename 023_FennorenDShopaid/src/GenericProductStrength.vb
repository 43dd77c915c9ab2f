<System.SerializableAttribute()> Public MustInherit Class GenericProductStrength
        Inherits Fennoren.GenericWrapper 
        ''' <summary>
        ''' The backing fields map one to one to the ProductStrength columns read in
        ''' SetFieldValuesToFieldMembers, and are written only there and in the property setters.
        ''' </summary>
        Dim m_ProductStrengthCode As Int32
        Dim m_ProductStrengthName As String
        Dim m_CreationDate As Date
        Dim m_ModifiedDate As Date
        Dim m_CreatedbyUser As String
        Dim m_ModifiedbyUser As String
        Dim m_isActive As Boolean
        Dim m_OldCode As Int32
        ''' <summary>
        ''' Every property below follows one pattern: reads are refused with
        ''' NoCurrentProductStrengthException while IsAffected is True, so callers must check
        ''' IsAffected before reading or writing any column.
        ''' </summary>
        Public Property ProductStrengthCode() As Int32 
        Get 
            If IsAffected = False
                Return Me.m_ProductStrengthCode
             Else
            Throw New NoCurrentProductStrengthException
            End If
        End Get 
        Set (ByVal Value As Int32) 
        If Me.IsAffected = False
            ' ExpressionParams is checked first, and ExpressionFoundException is thrown when the
            ' column already has an entry there, so a column cannot carry both an expression and a
            ' plain value; nothing is stored in that case.
            If Me.ExpressionParams.ContainsKey("@param_ProductStrengthCode") Then
                Throw New ExpressionFoundException("ProductStrengthCode")
            Else
            Me.m_ProductStrengthCode = Value
            ' DirtyFields and AssignmentParams are written by key, so setting ProductStrengthCode
            ' to 5 and then to 7 leaves one dirty entry and "@param_ProductStrengthCode" holding
            ' 7.
            Me.DirtyFields("ProductStrengthCode") = "ProductStrengthCode" 
            Me.AssignmentParams("@param_ProductStrengthCode") = Value
            End If  
         Else
            Throw New NoCurrentProductStrengthException
         End If
        End Set 
        End Property 
        Public Property ProductStrengthName() As String 
        Get 
            If IsAffected = False
                Return Me.m_ProductStrengthName
             Else
            Throw New NoCurrentProductStrengthException
            End If
        End Get 
        Set (ByVal Value As String) 
        If Me.IsAffected = False
            If Me.ExpressionParams.ContainsKey("@param_ProductStrengthName") Then
                Throw New ExpressionFoundException("ProductStrengthName")
            Else
            ' Value is stored as given, so Nothing goes unchanged into both the field and
            ' AssignmentParams.
            Me.m_ProductStrengthName = Value
            Me.DirtyFields("ProductStrengthName") = "ProductStrengthName" 
            Me.AssignmentParams("@param_ProductStrengthName") = Value
            End If  
         Else
            Throw New NoCurrentProductStrengthException
         End If
        End Set 
        End Property 
        Public Property CreationDate() As Date 
        Get 
            If IsAffected = False
                Return Me.m_CreationDate
             Else
            Throw New NoCurrentProductStrengthException
            End If
        End Get 
        Set (ByVal Value As Date) 
        If Me.IsAffected = False
            If Me.ExpressionParams.ContainsKey("@param_CreationDate") Then
                Throw New ExpressionFoundException("CreationDate")
            Else
            Me.m_CreationDate = Value
            Me.DirtyFields("CreationDate") = "CreationDate" 
            Me.AssignmentParams("@param_CreationDate") = Value
            End If  
         Else
            Throw New NoCurrentProductStrengthException
         End If
        End Set 
        End Property 
        Public Property ModifiedDate() As Date 
        Get 
            If IsAffected = False
                Return Me.m_ModifiedDate
             Else
            Throw New NoCurrentProductStrengthException
            End If
        End Get 
        Set (ByVal Value As Date) 
        If Me.IsAffected = False
            If Me.ExpressionParams.ContainsKey("@param_ModifiedDate") Then
                Throw New ExpressionFoundException("ModifiedDate")
            Else
            Me.m_ModifiedDate = Value
            Me.DirtyFields("ModifiedDate") = "ModifiedDate" 
            Me.AssignmentParams("@param_ModifiedDate") = Value
            End If  
         Else
            Throw New NoCurrentProductStrengthException
         End If
        End Set 
        End Property 
        Public Property CreatedbyUser() As String 
        Get 
            If IsAffected = False
                Return Me.m_CreatedbyUser
             Else
            Throw New NoCurrentProductStrengthException
            End If
        End Get 
        Set (ByVal Value As String) 
        If Me.IsAffected = False
            If Me.ExpressionParams.ContainsKey("@param_CreatedbyUser") Then
                Throw New ExpressionFoundException("CreatedbyUser")
            Else
            Me.m_CreatedbyUser = Value
            Me.DirtyFields("CreatedbyUser") = "CreatedbyUser" 
            Me.AssignmentParams("@param_CreatedbyUser") = Value
            End If  
         Else
            Throw New NoCurrentProductStrengthException
         End If
        End Set 
        End Property 
        Public Property ModifiedbyUser() As String 
        Get 
            If IsAffected = False
                Return Me.m_ModifiedbyUser
             Else
            Throw New NoCurrentProductStrengthException
            End If
        End Get 
        Set (ByVal Value As String) 
        If Me.IsAffected = False
            If Me.ExpressionParams.ContainsKey("@param_ModifiedbyUser") Then
                Throw New ExpressionFoundException("ModifiedbyUser")
            Else
            Me.m_ModifiedbyUser = Value
            Me.DirtyFields("ModifiedbyUser") = "ModifiedbyUser" 
            Me.AssignmentParams("@param_ModifiedbyUser") = Value
            End If  
         Else
            Throw New NoCurrentProductStrengthException
         End If
        End Set 
        End Property 
        Public Property isActive() As Boolean 
        Get 
            If IsAffected = False
                Return Me.m_isActive
             Else
            Throw New NoCurrentProductStrengthException
            End If
        End Get 
        Set (ByVal Value As Boolean) 
        If Me.IsAffected = False
            If Me.ExpressionParams.ContainsKey("@param_isActive") Then
                Throw New ExpressionFoundException("isActive")
            Else
            Me.m_isActive = Value
            Me.DirtyFields("isActive") = "isActive" 
            Me.AssignmentParams("@param_isActive") = Value
            End If  
         Else
            Throw New NoCurrentProductStrengthException
         End If
        End Set 
        End Property 
        ''' <summary>
        ''' OldCode follows the same guard, dirty-marking and parameter pattern as the properties
        ''' above.
        ''' </summary>
        Public Property OldCode() As Int32 
        Get 
            If IsAffected = False
                Return Me.m_OldCode
             Else
            Throw New NoCurrentProductStrengthException
            End If
        End Get 
        Set (ByVal Value As Int32) 
        If Me.IsAffected = False
            If Me.ExpressionParams.ContainsKey("@param_OldCode") Then
                Throw New ExpressionFoundException("OldCode")
            Else
            Me.m_OldCode = Value
            Me.DirtyFields("OldCode") = "OldCode" 
            Me.AssignmentParams("@param_OldCode") = Value
            End If  
         Else
            Throw New NoCurrentProductStrengthException
         End If
        End Set 
        End Property 
         ''' <summary>
         ''' Table is set only after MyBase.New returns, so any work the base constructor does runs
         ''' before Table names ProductStrength.
         ''' </summary>
         Protected Sub New (ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
            MyBase.New(Connection, Transaction)
            Me.Table = "ProductStrength"
        End Sub 
        ''' <summary>
        ''' Condition, Transaction and IsLockRequired are passed straight to the base constructor,
        ''' and Table is set afterwards as in the other overload.
        ''' </summary>
        Protected Sub New (ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
            MyBase.New(Condition, Connection, Transaction, IsLockRequired)
            Me.Table = "ProductStrength"
        End Sub 
        ''' <summary>
        ''' Copies one reader row into the backing fields without touching DirtyFields or
        ''' AssignmentParams, so loaded values are not treated as changes. A DBNull column is
        ''' skipped, and its field keeps the value it had before, for example 0 for an integer on a
        ''' new object. GetValue returns Object, which is converted to the field's type on
        ''' assignment.
        ''' </summary>
        Protected Overridable Sub SetFieldValuesToFieldMembers(byVal Reader As IDataReader)
            Try
            If NOT Reader.IsDbNull(Reader.GetOrdinal("ProductStrengthCode")) Then
                Me.m_ProductStrengthCode = Reader.GetValue(Reader.GetOrdinal("ProductStrengthCode"))
            End If
            If NOT Reader.IsDbNull(Reader.GetOrdinal("ProductStrengthName")) Then
                Me.m_ProductStrengthName = Reader.GetValue(Reader.GetOrdinal("ProductStrengthName"))
            End If
            If NOT Reader.IsDbNull(Reader.GetOrdinal("CreationDate")) Then
                Me.m_CreationDate = Reader.GetValue(Reader.GetOrdinal("CreationDate"))
            End If
            If NOT Reader.IsDbNull(Reader.GetOrdinal("ModifiedDate")) Then
                Me.m_ModifiedDate = Reader.GetValue(Reader.GetOrdinal("ModifiedDate"))
            End If
            If NOT Reader.IsDbNull(Reader.GetOrdinal("CreatedbyUser")) Then
                Me.m_CreatedbyUser = Reader.GetValue(Reader.GetOrdinal("CreatedbyUser"))
            End If
            If NOT Reader.IsDbNull(Reader.GetOrdinal("ModifiedbyUser")) Then
                Me.m_ModifiedbyUser = Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser"))
            End If
            If NOT Reader.IsDbNull(Reader.GetOrdinal("isActive")) Then
                Me.m_isActive = Reader.GetValue(Reader.GetOrdinal("isActive"))
            End If
            If NOT Reader.IsDbNull(Reader.GetOrdinal("OldCode")) Then
                Me.m_OldCode = Reader.GetValue(Reader.GetOrdinal("OldCode"))
            End If
            Catch oException As IndexOutOfRangeException
                ' GetOrdinal throws IndexOutOfRangeException for a column the reader lacks; the
                ' reader is closed and that exception's message is folded into an
                ' ApplicationException naming Table.
                Reader.Close()
                Throw New ApplicationException("The Field " + oException.Message + " does not exist in table " + Me.Table)
            Catch oException As Exception
                ' Any other failure, such as a value that cannot convert to the field's type, also
                ' closes the reader before rethrowing; on success the reader is left open for the
                ' caller.
                Reader.Close()
                Throw oException
            End Try
        End Sub 
        ''' <summary>
        ''' Marks columns dirty from a Hashtable of names to values by writing DirtyFields and
        ''' AssignmentParams directly rather than through the setters. The IsAffected and
        ''' ExpressionParams checks are therefore not run, and the backing fields and getters keep
        ''' their earlier values. Keys are not checked against the column list.
        ''' </summary>
        Public Sub SetProperties(Byval PropertyTable As System.Collections.Hashtable)
            Dim Key As String
            Try
                For Each Key In PropertyTable.Keys
                    ' An empty PropertyTable loops zero times and leaves both collections
                    ' unchanged.
                    DirtyFields(Replace(Key.ToString(), " ", "")) = "" & Replace(Key.ToString(), " ", "") & ""
                    ' Spaces are removed from both the parameter name and the DirtyFields key. The
                    ' key "Product Strength Name" gives "@param_ProductStrengthName" and
                    ' "ProductStrengthName" in DirtyFields.
                    AssignmentParams("@param_" + Replace(Key.ToString(), " ", "")) = PropertyTable(Key)
                Next
            Catch oException As Exception
                Throw oException
            End Try
        End Sub
        ''' <summary>
        ''' Fills in the values of a caller-supplied Hashtable whose keys are property names, spaces
        ''' allowed; a key "Product Strength Name" receives the ProductStrengthName value. The
        ''' caller's table object is updated in place.
        ''' </summary>
        Public Sub GetProperties(ByRef PropertyTable As System.Collections.Hashtable)
            Dim ClassType As Type
            Dim HashTable As New System.Collections.Hashtable
            Dim Key As String
            Dim PropertyInfo As System.Reflection.PropertyInfo
            Try
                ClassType = Me.GetType()
                ' Keys are copied to a separate table first, because assigning PropertyTable(Key)
                ' while enumerating PropertyTable.Keys would invalidate that enumerator.
                For Each Key In PropertyTable.Keys
                    HashTable.Add(Key, PropertyTable(Key))
                Next
                For Each Key In HashTable.Keys
                    ' Me.GetType() is the runtime subclass, so public properties it adds also
                    ' resolve; the match is case-sensitive, so "productstrengthname" is not found.
                    PropertyInfo = ClassType.GetProperty(Replace(Key, " ", ""))
                    If NOT PropertyInfo Is Nothing Then
                        ' GetValue runs the getter, so while IsAffected is True the
                        ' NoCurrentProductStrengthException arrives wrapped in a
                        ' TargetInvocationException.
                        PropertyTable(Key) = PropertyInfo.GetValue(Me, Nothing)
                    Else
                        ' The first unknown key aborts the loop, and keys handled before it keep
                        ' the values already written into PropertyTable.
                        Throw New PropertyNotFoundException("Property Not Found : " + Replace(Key, " ", "") + " in type ProductStrength", Replace(Key, " ", ""), "ProductStrength")
                    End If
                Next
            Catch oException As Exception
                Throw oException
            End Try
        End Sub
    End Class
