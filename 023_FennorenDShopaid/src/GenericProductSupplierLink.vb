''' <summary>
''' Holds one ProductSupplierLink row, linking an integer product code to a string supplier code
''' with a priority and an id. It follows the same pattern as GenericProductStrength: private
''' backing fields, and properties that throw NoCurrentProductSupplierLinkException while IsAffected
''' is True. Setters refuse a column that has an ExpressionParams entry, and otherwise record it in
''' DirtyFields and AssignmentParams. SetFieldValuesToFieldMembers fills the fields from a data
''' reader without marking them dirty, and this class has no SetProperties or GetProperties.
''' </summary>
<System.SerializableAttribute()> Public MustInherit Class GenericProductSupplierLink
        Inherits Fennoren.GenericWrapper 
        Dim m_ProductCode As Int32
        ''' <summary>
        ''' SupplierCode is a String while ProductCode is Int32, so loaded values are converted to
        ''' those types on assignment.
        ''' </summary>
        Dim m_SupplierCode As String
        Dim m_Priority As Int32
        Dim m_id As Int32
        Public Property ProductCode() As Int32 
        Get 
            If IsAffected = False
                Return Me.m_ProductCode
             Else
            Throw New NoCurrentProductSupplierLinkException
            End If
        End Get 
        Set (ByVal Value As Int32) 
        If Me.IsAffected = False
            ' A pending expression for ProductCode blocks a plain assignment: the setter throws
            ' before changing the field or either collection.
            If Me.ExpressionParams.ContainsKey("@param_ProductCode") Then
                Throw New ExpressionFoundException("ProductCode")
            Else
            Me.m_ProductCode = Value
            Me.DirtyFields("ProductCode") = "ProductCode" 
            ' The parameter key is "@param_" plus the column name, the same convention every
            ' setter in this class uses.
            Me.AssignmentParams("@param_ProductCode") = Value
            End If  
         Else
            Throw New NoCurrentProductSupplierLinkException
         End If
        End Set 
        End Property 
        Public Property SupplierCode() As String 
        Get 
            If IsAffected = False
                Return Me.m_SupplierCode
             Else
            Throw New NoCurrentProductSupplierLinkException
            End If
        End Get 
        Set (ByVal Value As String) 
        If Me.IsAffected = False
            If Me.ExpressionParams.ContainsKey("@param_SupplierCode") Then
                Throw New ExpressionFoundException("SupplierCode")
            Else
            Me.m_SupplierCode = Value
            Me.DirtyFields("SupplierCode") = "SupplierCode" 
            Me.AssignmentParams("@param_SupplierCode") = Value
            End If  
         Else
            Throw New NoCurrentProductSupplierLinkException
         End If
        End Set 
        End Property 
        Public Property Priority() As Int32 
        Get 
            If IsAffected = False
                Return Me.m_Priority
             Else
            Throw New NoCurrentProductSupplierLinkException
            End If
        End Get 
        Set (ByVal Value As Int32) 
        If Me.IsAffected = False
            If Me.ExpressionParams.ContainsKey("@param_Priority") Then
                Throw New ExpressionFoundException("Priority")
            Else
            Me.m_Priority = Value
            Me.DirtyFields("Priority") = "Priority" 
            Me.AssignmentParams("@param_Priority") = Value
            End If  
         Else
            Throw New NoCurrentProductSupplierLinkException
         End If
        End Set 
        End Property 
        Public Property id() As Int32 
        Get 
            If IsAffected = False
                Return Me.m_id
             Else
            Throw New NoCurrentProductSupplierLinkException
            End If
        End Get 
        Set (ByVal Value As Int32) 
        If Me.IsAffected = False
            If Me.ExpressionParams.ContainsKey("@param_id") Then
                Throw New ExpressionFoundException("id")
            Else
            Me.m_id = Value
            Me.DirtyFields("id") = "id" 
            Me.AssignmentParams("@param_id") = Value
            End If  
         Else
            Throw New NoCurrentProductSupplierLinkException
         End If
        End Set 
        End Property 
         Protected Sub New (ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
            MyBase.New(Connection, Transaction)
            Me.Table = "ProductSupplierLink"
        End Sub 
        ''' <summary>
        ''' In both constructors Table is assigned after MyBase.New returns, so the base constructor
        ''' runs before Table names ProductSupplierLink.
        ''' </summary>
        Protected Sub New (ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
            MyBase.New(Condition, Connection, Transaction, IsLockRequired)
            Me.Table = "ProductSupplierLink"
        End Sub 
        ''' <summary>
        ''' A DBNull column leaves its field unchanged, for example SupplierCode stays Nothing on a
        ''' fresh object, and loaded values are not recorded in DirtyFields.
        ''' </summary>
        Protected Overridable Sub SetFieldValuesToFieldMembers(byVal Reader As IDataReader)
            Try
            If NOT Reader.IsDbNull(Reader.GetOrdinal("ProductCode")) Then
                Me.m_ProductCode = Reader.GetValue(Reader.GetOrdinal("ProductCode"))
            End If
            If NOT Reader.IsDbNull(Reader.GetOrdinal("SupplierCode")) Then
                Me.m_SupplierCode = Reader.GetValue(Reader.GetOrdinal("SupplierCode"))
            End If
            If NOT Reader.IsDbNull(Reader.GetOrdinal("Priority")) Then
                Me.m_Priority = Reader.GetValue(Reader.GetOrdinal("Priority"))
            End If
            If NOT Reader.IsDbNull(Reader.GetOrdinal("id")) Then
                Me.m_id = Reader.GetValue(Reader.GetOrdinal("id"))
            End If
            Catch oException As IndexOutOfRangeException
                ' A missing column makes GetOrdinal throw IndexOutOfRangeException; the reader is
                ' closed and the message is reported together with Table.
                Reader.Close()
                Throw New ApplicationException("The Field " + oException.Message + " does not exist in table " + Me.Table)
            Catch oException As Exception
                ' Other errors, including failed conversions, also close the reader before
                ' rethrowing, while a successful call leaves it open.
                Reader.Close()
                Throw oException
            End Try
        End Sub 
    End Class
