<Serializable()> _
Public MustInherit Class GenericGiftVoucher
    Inherits Fennoren.GenericWrapper
    
    
    'Field Specific Variables 
    Private m_ProductCode As Integer
    ''' <summary>
    ''' Each backing field is filled from the column of the same name by
    ''' SetFieldValuesToFieldMembers, or by the setter of the matching property. A NULL column
    ''' leaves the field as it was, so on a new object an Integer stays 0, a String stays Nothing
    ''' and a DateTime stays DateTime.MinValue.
    ''' </summary>
    Private m_BatchDescription As String
    Private m_Status As Integer
    Private m_GRNDate As DateTime
    Private m_GRNSeries As String
    Private m_GRNNumber As Integer
    Private m_GRNTransNo As String
    Private m_GRNUserName As String
    ''' <summary>
    ''' The Sold fields repeat the GRN pattern type for type (Date, String, Integer, String,
    ''' String), with SoldBNumber as text beside the Integer SoldBillNumber.
    ''' </summary>
    Private m_SoldBillDate As DateTime
    Private m_SoldBillSeries As String
    Private m_SoldBillNumber As Integer
    Private m_SoldBNumber As String
    Private m_SoldUserName As String
    ''' <summary>
    ''' The Used fields have the same five types in the same order as the Sold fields and are
    ''' handled by the same rules.
    ''' </summary>
    Private m_UsedBillDate As DateTime
    Private m_UsedBillSeries As String
    Private m_UsedBillNumber As Integer
    Private m_UsedBNumber As String
    Private m_UsedUserName As String
    
    'Field Specific Properties
    Public Property ProductCode() As Integer
        
        Get
            ' Reads are refused whenever IsAffected is true, so code that may run in that state
            ' must check it or catch NoCurrentGiftVoucherException before reading any field.
            If Not Me.IsAffected Then
                Return m_ProductCode
            Else
                Throw New NoCurrentGiftVoucherException
            End If
        End Get
        
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                ' A column already bound to an expression in ExpressionParams cannot also take a
                ' plain value. Assigning it throws ExpressionFoundException and leaves the field,
                ' DirtyFields and AssignmentParams unchanged.
                If (Me.ExpressionParams.ContainsKey("@param_ProductCode") = True) Then
                    Throw New ExpressionFoundException("ProductCode")
                End If
                ' The backing field is updated together with the tracking entries, so the getter
                ' returns the new value at once even though this setter writes nothing to the
                ' table itself.
                m_ProductCode = Value
                ' DirtyFields is keyed by column name and stores that same name as its value, so
                ' setting a property twice overwrites one entry rather than adding a second.
                Me.DirtyFields("ProductCode") = "ProductCode"
                ' The parameter name is "@param_" plus the property name, and the last value set
                ' wins. For example, setting ProductCode to 10 and then 12 leaves
                ' "@param_ProductCode" holding 12.
                Me.AssignmentParams("@param_ProductCode") = Value
            Else
                ' Writes are refused under the same IsAffected condition as reads, before any
                ' state is touched.
                Throw New NoCurrentGiftVoucherException
            End If
        End Set
        
    End Property
    
    ''' <summary>
    ''' This property uses the same guard, expression check and tracking as ProductCode. A Nothing
    ''' value is not rejected; it is stored and queued as Nothing.
    ''' </summary>
    Public Property BatchDescription() As String
        
        Get
            If Not Me.IsAffected Then
                Return m_BatchDescription
            Else
                Throw New NoCurrentGiftVoucherException
            End If
        End Get
        
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If (Me.ExpressionParams.ContainsKey("@param_BatchDescription") = True) Then
                    Throw New ExpressionFoundException("BatchDescription")
                End If
                m_BatchDescription = Value
                Me.DirtyFields("BatchDescription") = "BatchDescription"
                Me.AssignmentParams("@param_BatchDescription") = Value
            Else
                Throw New NoCurrentGiftVoucherException
            End If
        End Set
        
    End Property
    
    ''' <summary>
    ''' Status is a plain Integer and no range is checked, so any value reaches AssignmentParams
    ''' unchanged.
    ''' </summary>
    Public Property Status() As Integer
        
        Get
            If Not Me.IsAffected Then
                Return m_Status
            Else
                Throw New NoCurrentGiftVoucherException
            End If
        End Get
        
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If (Me.ExpressionParams.ContainsKey("@param_Status") = True) Then
                    Throw New ExpressionFoundException("Status")
                End If
                m_Status = Value
                Me.DirtyFields("Status") = "Status"
                Me.AssignmentParams("@param_Status") = Value
            Else
                Throw New NoCurrentGiftVoucherException
            End If
        End Set
        
    End Property
    
    ''' <summary>
    ''' Declared As Date, which is the same type as the DateTime backing field. If the GRNDate
    ''' column is NULL on a newly loaded object, the property returns DateTime.MinValue.
    ''' </summary>
    Public Property GRNDate() As Date
        
        Get
            If Not Me.IsAffected Then
                Return m_GRNDate
            Else
                Throw New NoCurrentGiftVoucherException
            End If
        End Get
        
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If (Me.ExpressionParams.ContainsKey("@param_GRNDate") = True) Then
                    Throw New ExpressionFoundException("GRNDate")
                End If
                m_GRNDate = Value
                Me.DirtyFields("GRNDate") = "GRNDate"
                Me.AssignmentParams("@param_GRNDate") = Value
            Else
                Throw New NoCurrentGiftVoucherException
            End If
        End Set
        
    End Property
    
    Public Property GRNSeries() As String
        
        Get
            If Not Me.IsAffected Then
                Return m_GRNSeries
            Else
                Throw New NoCurrentGiftVoucherException
            End If
        End Get
        
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If (Me.ExpressionParams.ContainsKey("@param_GRNSeries") = True) Then
                    Throw New ExpressionFoundException("GRNSeries")
                End If
                m_GRNSeries = Value
                Me.DirtyFields("GRNSeries") = "GRNSeries"
                Me.AssignmentParams("@param_GRNSeries") = Value
            Else
                Throw New NoCurrentGiftVoucherException
            End If
        End Set
        
    End Property
    
    Public Property GRNNumber() As Integer
        
        Get
            If Not Me.IsAffected Then
                Return m_GRNNumber
            Else
                Throw New NoCurrentGiftVoucherException
            End If
        End Get
        
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If (Me.ExpressionParams.ContainsKey("@param_GRNNumber") = True) Then
                    Throw New ExpressionFoundException("GRNNumber")
                End If
                m_GRNNumber = Value
                Me.DirtyFields("GRNNumber") = "GRNNumber"
                Me.AssignmentParams("@param_GRNNumber") = Value
            Else
                Throw New NoCurrentGiftVoucherException
            End If
        End Set
        
    End Property
    
    ''' <summary>
    ''' GRNTransNo is text while GRNNumber is an Integer. Each goes to its own parameter, and
    ''' neither setter checks the other.
    ''' </summary>
    Public Property GRNTransNo() As String
        
        Get
            If Not Me.IsAffected Then
                Return m_GRNTransNo
            Else
                Throw New NoCurrentGiftVoucherException
            End If
        End Get
        
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If (Me.ExpressionParams.ContainsKey("@param_GRNTransNo") = True) Then
                    Throw New ExpressionFoundException("GRNTransNo")
                End If
                m_GRNTransNo = Value
                Me.DirtyFields("GRNTransNo") = "GRNTransNo"
                Me.AssignmentParams("@param_GRNTransNo") = Value
            Else
                Throw New NoCurrentGiftVoucherException
            End If
        End Set
        
    End Property
    
    Public Property GRNUserName() As String
        
        Get
            If Not Me.IsAffected Then
                Return m_GRNUserName
            Else
                Throw New NoCurrentGiftVoucherException
            End If
        End Get
        
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If (Me.ExpressionParams.ContainsKey("@param_GRNUserName") = True) Then
                    Throw New ExpressionFoundException("GRNUserName")
                End If
                m_GRNUserName = Value
                Me.DirtyFields("GRNUserName") = "GRNUserName"
                Me.AssignmentParams("@param_GRNUserName") = Value
            Else
                Throw New NoCurrentGiftVoucherException
            End If
        End Set
        
    End Property
    
    ''' <summary>
    ''' As with the other properties, assigning the same date twice still marks the column dirty and
    ''' requeues the value; no comparison with the current value is made.
    ''' </summary>
    Public Property SoldBillDate() As Date
        
        Get
            If Not Me.IsAffected Then
                Return m_SoldBillDate
            Else
                Throw New NoCurrentGiftVoucherException
            End If
        End Get
        
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If (Me.ExpressionParams.ContainsKey("@param_SoldBillDate") = True) Then
                    Throw New ExpressionFoundException("SoldBillDate")
                End If
                m_SoldBillDate = Value
                Me.DirtyFields("SoldBillDate") = "SoldBillDate"
                Me.AssignmentParams("@param_SoldBillDate") = Value
            Else
                Throw New NoCurrentGiftVoucherException
            End If
        End Set
        
    End Property
    
    Public Property SoldBillSeries() As String
        
        Get
            If Not Me.IsAffected Then
                Return m_SoldBillSeries
            Else
                Throw New NoCurrentGiftVoucherException
            End If
        End Get
        
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If (Me.ExpressionParams.ContainsKey("@param_SoldBillSeries") = True) Then
                    Throw New ExpressionFoundException("SoldBillSeries")
                End If
                m_SoldBillSeries = Value
                Me.DirtyFields("SoldBillSeries") = "SoldBillSeries"
                Me.AssignmentParams("@param_SoldBillSeries") = Value
            Else
                Throw New NoCurrentGiftVoucherException
            End If
        End Set
        
    End Property
    
    Public Property SoldBillNumber() As Integer
        
        Get
            If Not Me.IsAffected Then
                Return m_SoldBillNumber
            Else
                Throw New NoCurrentGiftVoucherException
            End If
        End Get
        
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If (Me.ExpressionParams.ContainsKey("@param_SoldBillNumber") = True) Then
                    Throw New ExpressionFoundException("SoldBillNumber")
                End If
                m_SoldBillNumber = Value
                Me.DirtyFields("SoldBillNumber") = "SoldBillNumber"
                Me.AssignmentParams("@param_SoldBillNumber") = Value
            Else
                Throw New NoCurrentGiftVoucherException
            End If
        End Set
        
    End Property
    
    Public Property SoldBNumber() As String
        
        Get
            If Not Me.IsAffected Then
                Return m_SoldBNumber
            Else
                Throw New NoCurrentGiftVoucherException
            End If
        End Get
        
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If (Me.ExpressionParams.ContainsKey("@param_SoldBNumber") = True) Then
                    Throw New ExpressionFoundException("SoldBNumber")
                End If
                m_SoldBNumber = Value
                Me.DirtyFields("SoldBNumber") = "SoldBNumber"
                Me.AssignmentParams("@param_SoldBNumber") = Value
            Else
                Throw New NoCurrentGiftVoucherException
            End If
        End Set
        
    End Property
    
    Public Property SoldUserName() As String
        
        Get
            If Not Me.IsAffected Then
                Return m_SoldUserName
            Else
                Throw New NoCurrentGiftVoucherException
            End If
        End Get
        
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If (Me.ExpressionParams.ContainsKey("@param_SoldUserName") = True) Then
                    Throw New ExpressionFoundException("SoldUserName")
                End If
                m_SoldUserName = Value
                Me.DirtyFields("SoldUserName") = "SoldUserName"
                Me.AssignmentParams("@param_SoldUserName") = Value
            Else
                Throw New NoCurrentGiftVoucherException
            End If
        End Set
        
    End Property
    
    Public Property UsedBillDate() As Date
        
        Get
            If Not Me.IsAffected Then
                Return m_UsedBillDate
            Else
                Throw New NoCurrentGiftVoucherException
            End If
        End Get
        
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If (Me.ExpressionParams.ContainsKey("@param_UsedBillDate") = True) Then
                    Throw New ExpressionFoundException("UsedBillDate")
                End If
                m_UsedBillDate = Value
                Me.DirtyFields("UsedBillDate") = "UsedBillDate"
                Me.AssignmentParams("@param_UsedBillDate") = Value
            Else
                Throw New NoCurrentGiftVoucherException
            End If
        End Set
        
    End Property
    
    Public Property UsedBillSeries() As String
        
        Get
            If Not Me.IsAffected Then
                Return m_UsedBillSeries
            Else
                Throw New NoCurrentGiftVoucherException
            End If
        End Get
        
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If (Me.ExpressionParams.ContainsKey("@param_UsedBillSeries") = True) Then
                    Throw New ExpressionFoundException("UsedBillSeries")
                End If
                m_UsedBillSeries = Value
                Me.DirtyFields("UsedBillSeries") = "UsedBillSeries"
                Me.AssignmentParams("@param_UsedBillSeries") = Value
            Else
                Throw New NoCurrentGiftVoucherException
            End If
        End Set
        
    End Property
    
    Public Property UsedBillNumber() As Integer
        
        Get
            If Not Me.IsAffected Then
                Return m_UsedBillNumber
            Else
                Throw New NoCurrentGiftVoucherException
            End If
        End Get
        
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If (Me.ExpressionParams.ContainsKey("@param_UsedBillNumber") = True) Then
                    Throw New ExpressionFoundException("UsedBillNumber")
                End If
                m_UsedBillNumber = Value
                Me.DirtyFields("UsedBillNumber") = "UsedBillNumber"
                Me.AssignmentParams("@param_UsedBillNumber") = Value
            Else
                Throw New NoCurrentGiftVoucherException
            End If
        End Set
        
    End Property
    
    Public Property UsedBNumber() As String
        
        Get
            If Not Me.IsAffected Then
                Return m_UsedBNumber
            Else
                Throw New NoCurrentGiftVoucherException
            End If
        End Get
        
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If (Me.ExpressionParams.ContainsKey("@param_UsedBNumber") = True) Then
                    Throw New ExpressionFoundException("UsedBNumber")
                End If
                m_UsedBNumber = Value
                Me.DirtyFields("UsedBNumber") = "UsedBNumber"
                Me.AssignmentParams("@param_UsedBNumber") = Value
            Else
                Throw New NoCurrentGiftVoucherException
            End If
        End Set
        
    End Property
    
    Public Property UsedUserName() As String
        
        Get
            If Not Me.IsAffected Then
                Return m_UsedUserName
            Else
                Throw New NoCurrentGiftVoucherException
            End If
        End Get
        
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If (Me.ExpressionParams.ContainsKey("@param_UsedUserName") = True) Then
                    Throw New ExpressionFoundException("UsedUserName")
                End If
                m_UsedUserName = Value
                Me.DirtyFields("UsedUserName") = "UsedUserName"
                Me.AssignmentParams("@param_UsedUserName") = Value
            Else
                Throw New NoCurrentGiftVoucherException
            End If
        End Set
        
    End Property
    
    ''' <summary>
    ''' Table is set only after the base constructor returns. The "GiftVoucher" name set here is the
    ''' one that SetFieldValuesToFieldMembers reports in its missing-column message.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.Table = "GiftVoucher"
    End Sub
    
    ''' <summary>
    ''' Condition and IsLockRequired are passed through to the base wrapper unchanged; this class
    ''' never reads or parses Condition itself.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "GiftVoucher"
    End Sub
    
    ''' <summary>
    ''' Copies each named column into its backing field without going through the setters, so
    ''' loading a row neither checks IsAffected nor marks anything dirty. A NULL column is skipped,
    ''' so on a reused object the old value survives. The method is Overridable, so a subclass can
    ''' replace or extend this copy.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            
            ' Each column is looked up by name with GetOrdinal. A column missing from the result
            ' set raises IndexOutOfRangeException, which the first Catch turns into a message
            ' naming the table.
            If ((Reader.IsDBNull(Reader.GetOrdinal("ProductCode")) = False)) Then
                ' CType converts the boxed column value to Integer. A value that cannot be
                ' converted raises an exception that the general Catch closes the reader for and
                ' rethrows.
                Me.m_ProductCode = CType(Reader.GetValue(Reader.GetOrdinal("ProductCode")),Integer)
            End If
            
            If ((Reader.IsDBNull(Reader.GetOrdinal("BatchDescription")) = False)) Then
                Me.m_BatchDescription = CType(Reader.GetValue(Reader.GetOrdinal("BatchDescription")),String)
            End If
            
            If ((Reader.IsDBNull(Reader.GetOrdinal("Status")) = False)) Then
                Me.m_Status = CType(Reader.GetValue(Reader.GetOrdinal("Status")),Integer)
            End If
            
            If ((Reader.IsDBNull(Reader.GetOrdinal("GRNDate")) = False)) Then
                Me.m_GRNDate = CType(Reader.GetValue(Reader.GetOrdinal("GRNDate")),Date)
            End If
            
            If ((Reader.IsDBNull(Reader.GetOrdinal("GRNSeries")) = False)) Then
                Me.m_GRNSeries = CType(Reader.GetValue(Reader.GetOrdinal("GRNSeries")),String)
            End If
            
            If ((Reader.IsDBNull(Reader.GetOrdinal("GRNNumber")) = False)) Then
                Me.m_GRNNumber = CType(Reader.GetValue(Reader.GetOrdinal("GRNNumber")),Integer)
            End If
            
            If ((Reader.IsDBNull(Reader.GetOrdinal("GRNTransNo")) = False)) Then
                Me.m_GRNTransNo = CType(Reader.GetValue(Reader.GetOrdinal("GRNTransNo")),String)
            End If
            
            If ((Reader.IsDBNull(Reader.GetOrdinal("GRNUserName")) = False)) Then
                Me.m_GRNUserName = CType(Reader.GetValue(Reader.GetOrdinal("GRNUserName")),String)
            End If
            
            If ((Reader.IsDBNull(Reader.GetOrdinal("SoldBillDate")) = False)) Then
                Me.m_SoldBillDate = CType(Reader.GetValue(Reader.GetOrdinal("SoldBillDate")),Date)
            End If
            
            If ((Reader.IsDBNull(Reader.GetOrdinal("SoldBillSeries")) = False)) Then
                Me.m_SoldBillSeries = CType(Reader.GetValue(Reader.GetOrdinal("SoldBillSeries")),String)
            End If
            
            If ((Reader.IsDBNull(Reader.GetOrdinal("SoldBillNumber")) = False)) Then
                Me.m_SoldBillNumber = CType(Reader.GetValue(Reader.GetOrdinal("SoldBillNumber")),Integer)
            End If
            
            If ((Reader.IsDBNull(Reader.GetOrdinal("SoldBNumber")) = False)) Then
                Me.m_SoldBNumber = CType(Reader.GetValue(Reader.GetOrdinal("SoldBNumber")),String)
            End If
            
            If ((Reader.IsDBNull(Reader.GetOrdinal("SoldUserName")) = False)) Then
                Me.m_SoldUserName = CType(Reader.GetValue(Reader.GetOrdinal("SoldUserName")),String)
            End If
            
            If ((Reader.IsDBNull(Reader.GetOrdinal("UsedBillDate")) = False)) Then
                Me.m_UsedBillDate = CType(Reader.GetValue(Reader.GetOrdinal("UsedBillDate")),Date)
            End If
            
            If ((Reader.IsDBNull(Reader.GetOrdinal("UsedBillSeries")) = False)) Then
                Me.m_UsedBillSeries = CType(Reader.GetValue(Reader.GetOrdinal("UsedBillSeries")),String)
            End If
            
            If ((Reader.IsDBNull(Reader.GetOrdinal("UsedBillNumber")) = False)) Then
                Me.m_UsedBillNumber = CType(Reader.GetValue(Reader.GetOrdinal("UsedBillNumber")),Integer)
            End If
            
            If ((Reader.IsDBNull(Reader.GetOrdinal("UsedBNumber")) = False)) Then
                Me.m_UsedBNumber = CType(Reader.GetValue(Reader.GetOrdinal("UsedBNumber")),String)
            End If
            
            If ((Reader.IsDBNull(Reader.GetOrdinal("UsedUserName")) = False)) Then
                Me.m_UsedUserName = CType(Reader.GetValue(Reader.GetOrdinal("UsedUserName")),String)
            End If
            
        Catch oIndexOutOfRangeException As System.IndexOutOfRangeException
            ' The reader is closed on both failure paths before the exception leaves this method.
            ' On success it stays open, so the caller is still responsible for closing it.
            Reader.Close()
            ' The resulting text is "The Field ", then the original exception message, then " does
            ' not exist in table " and the Table value, for example ending in "does not exist in
            ' table GiftVoucher".
            Throw New System.ApplicationException(("The Field " _
                            + (oIndexOutOfRangeException.Message + (" does not exist in table " + Me.Table))))
            
        Catch oException As Exception
            Reader.Close()
            Throw oException
        End Try
    End Sub
    
    ''' <summary>
    ''' Queues a batch of column values without touching the typed fields, so a getter keeps
    ''' returning the previously loaded value. No IsAffected or ExpressionParams check runs, and
    ''' keys are not matched against properties, so any key becomes a dirty field and a parameter.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Try
            Dim tKey As String
            For Each tKey In PropertyTable.Keys
                ' The DirtyFields key and the parameter name below both drop any spaces. For
                ' example, "Sold User Name" is marked dirty as "SoldUserName" and is bound as
                ' "@param_SoldUserName".
                Me.DirtyFields(Replace(tKey.ToString, " ", "")) = ("" + (Replace(tKey.ToString, " ", "") + ""))
                ' Each value is bound exactly as given. For example, a key "Status" with value 3
                ' sets "@param_Status" to 3, replacing any value queued earlier by the Status
                ' setter.
                Me.AssignmentParams(("@param_" + Replace(tKey.ToString, " ", ""))) = PropertyTable(tKey)
            Next
        Catch oException As Exception
            Throw oException
        End Try
    End Sub
    
    ''' <summary>
    ''' Fills in the value for each key the caller supplies by reading it through its property
    ''' getter. Keys may contain spaces, which are removed for the property lookup but kept as the
    ''' key in PropertyTable.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        Dim oProp As System.Reflection.PropertyInfo
        Dim oType As System.Type
        ' The keys are copied into tempTable first because assigning into a Hashtable while
        ' enumerating its own Keys invalidates the enumerator and throws
        ' InvalidOperationException.
        Dim tempTable As Hashtable = New Hashtable
        Try
            oType = Me.GetType
            Dim tKey As String
            For Each tKey In PropertyTable.Keys
                tempTable.Add(tKey, PropertyTable(tKey))
            Next
            
            For Each tKey In tempTable.Keys
                ' The lookup uses the runtime type, so properties declared on a subclass are found
                ' as well. The name match is case-sensitive, so a key "status" does not find
                ' Status.
                oProp = oType.GetProperty(Replace(tKey, " ", ""))
                If Not (oProp Is Nothing) Then
                    ' GetValue runs the getter, so when IsAffected is true the
                    ' NoCurrentGiftVoucherException surfaces from this line wrapped in a
                    ' TargetInvocationException.
                    PropertyTable(tKey) = oProp.GetValue(Me, Nothing)
                Else
                    ' A missing property stops the loop with PropertyNotFoundException. Entries
                    ' handled before it have already been overwritten in the caller's
                    ' PropertyTable, so the table is left partly filled.
                    Throw New Fennoren.PropertyNotFoundException(("Property Not Found : " _
                                    + (Replace(tKey, " ", "") + " in type GiftVoucher")), Replace(tKey, " ", ""), "GiftVoucher")
                End If
                
            Next
        Catch oException As Exception
            Throw oException
        End Try
    End Sub
End Class
