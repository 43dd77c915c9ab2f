''' <summary>
''' Wraps one row of the ManufacturerTrans table, a string code plus seven Double figures, as
''' properties over GenericWrapper. SetFieldValuesToFieldMembers fills the private fields directly
''' when a row arrives, while each property setter also records the column in DirtyFields and its
''' value in AssignmentParams. SetProperties and GetProperties offer a name-driven route through a
''' Hashtable. The first writes only to the base collections and bypasses the setters and fields;
''' the second reads back through the property getters by reflection. Every getter and setter of the
''' eight properties throws NoCurrentManufacturerTransException while IsAffected is True.
''' </summary>
<Serializable()> Public MustInherit Class GenericManufacturerTrans
Inherits GenericWrapper

    ''' <summary>
    ''' Fields start at Nothing or 0.0 and change only when a row is read or a property setter runs;
    ''' SetProperties never writes them.
    ''' </summary>
    Private m_Manufacturercode As String
    Private m_Salevaluetoday As Double
    Private m_Salevaluepreviousday As Double
    Private m_Salevaluepreviousmonth As Double
    Private m_Taxcollectedtoday As Double
    Private m_Taxcollecteduptopreviousday As Double
    Private m_Taxcollecteduptopreviousmonth As Double
    Private m_Costofsale As Double

    Public Property [Manufacturercode]() As String
        Get
            ' While IsAffected is True the value is not returned; the getter throws instead.
            If Not Me.IsAffected Then
                Return m_Manufacturercode
            End If
            Throw New NoCurrentManufacturerTransException
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                ' An entry for this column in ExpressionParams blocks the plain assignment with
                ' ExpressionFoundException before any state changes.
                If Me.ExpressionParams.ContainsKey("@param_Manufacturercode") Then
                    Throw New ExpressionFoundException("Manufacturercode")
                End If
                m_Manufacturercode = Value
                ' Marks the column dirty and stores the value under "@param_Manufacturercode". The
                ' lowercase c is spelled the same in the field, the DirtyFields key, the parameter
                ' name and the reader column.
                MyBase.DirtyFields("Manufacturercode") = "Manufacturercode"
                MyBase.AssignmentParams.Item("@param_Manufacturercode") = Value
            Else
                Throw New NoCurrentManufacturerTransException
            End If
        End Set
    End Property
    Public Property [Salevaluetoday]() As Double
        Get
            If Not Me.IsAffected Then
                Return m_Salevaluetoday
            End If
            Throw New NoCurrentManufacturerTransException
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Salevaluetoday") Then
                    Throw New ExpressionFoundException("Salevaluetoday")
                End If
                ' Doubles are stored as given, including negatives, NaN or infinity; this setter
                ' makes no range check.
                m_Salevaluetoday = Value
                MyBase.DirtyFields("Salevaluetoday") = "Salevaluetoday"
                MyBase.AssignmentParams.Item("@param_Salevaluetoday") = Value
            Else
                Throw New NoCurrentManufacturerTransException
            End If
        End Set
    End Property
    Public Property [Salevaluepreviousday]() As Double
        Get
            If Not Me.IsAffected Then
                Return m_Salevaluepreviousday
            End If
            Throw New NoCurrentManufacturerTransException
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Salevaluepreviousday") Then
                    Throw New ExpressionFoundException("Salevaluepreviousday")
                End If
                m_Salevaluepreviousday = Value
                MyBase.DirtyFields("Salevaluepreviousday") = "Salevaluepreviousday"
                MyBase.AssignmentParams.Item("@param_Salevaluepreviousday") = Value
            Else
                Throw New NoCurrentManufacturerTransException
            End If
        End Set
    End Property
    Public Property [Salevaluepreviousmonth]() As Double
        Get
            If Not Me.IsAffected Then
                Return m_Salevaluepreviousmonth
            End If
            Throw New NoCurrentManufacturerTransException
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Salevaluepreviousmonth") Then
                    Throw New ExpressionFoundException("Salevaluepreviousmonth")
                End If
                m_Salevaluepreviousmonth = Value
                MyBase.DirtyFields("Salevaluepreviousmonth") = "Salevaluepreviousmonth"
                MyBase.AssignmentParams.Item("@param_Salevaluepreviousmonth") = Value
            Else
                Throw New NoCurrentManufacturerTransException
            End If
        End Set
    End Property
    Public Property [Taxcollectedtoday]() As Double
        Get
            If Not Me.IsAffected Then
                Return m_Taxcollectedtoday
            End If
            Throw New NoCurrentManufacturerTransException
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Taxcollectedtoday") Then
                    Throw New ExpressionFoundException("Taxcollectedtoday")
                End If
                m_Taxcollectedtoday = Value
                MyBase.DirtyFields("Taxcollectedtoday") = "Taxcollectedtoday"
                MyBase.AssignmentParams.Item("@param_Taxcollectedtoday") = Value
            Else
                Throw New NoCurrentManufacturerTransException
            End If
        End Set
    End Property
    Public Property [Taxcollecteduptopreviousday]() As Double
        Get
            If Not Me.IsAffected Then
                Return m_Taxcollecteduptopreviousday
            End If
            Throw New NoCurrentManufacturerTransException
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Taxcollecteduptopreviousday") Then
                    Throw New ExpressionFoundException("Taxcollecteduptopreviousday")
                End If
                m_Taxcollecteduptopreviousday = Value
                MyBase.DirtyFields("Taxcollecteduptopreviousday") = "Taxcollecteduptopreviousday"
                MyBase.AssignmentParams.Item("@param_Taxcollecteduptopreviousday") = Value
            Else
                Throw New NoCurrentManufacturerTransException
            End If
        End Set
    End Property
    Public Property [Taxcollecteduptopreviousmonth]() As Double
        Get
            If Not Me.IsAffected Then
                Return m_Taxcollecteduptopreviousmonth
            End If
            Throw New NoCurrentManufacturerTransException
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Taxcollecteduptopreviousmonth") Then
                    Throw New ExpressionFoundException("Taxcollecteduptopreviousmonth")
                End If
                m_Taxcollecteduptopreviousmonth = Value
                MyBase.DirtyFields("Taxcollecteduptopreviousmonth") = "Taxcollecteduptopreviousmonth"
                MyBase.AssignmentParams.Item("@param_Taxcollecteduptopreviousmonth") = Value
            Else
                Throw New NoCurrentManufacturerTransException
            End If
        End Set
    End Property
    Public Property [Costofsale]() As Double
        Get
            If Not Me.IsAffected Then
                Return m_Costofsale
            End If
            Throw New NoCurrentManufacturerTransException
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Costofsale") Then
                    Throw New ExpressionFoundException("Costofsale")
                End If
                m_Costofsale = Value
                MyBase.DirtyFields("Costofsale") = "Costofsale"
                MyBase.AssignmentParams.Item("@param_Costofsale") = Value
            Else
                Throw New NoCurrentManufacturerTransException
            End If
        End Set
    End Property


#Region " Constructor Methods "
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' The table name is set after the base constructor returns.
        MyBase.Table = "ManufacturerTrans"
    End Sub

    ''' <summary>
    ''' Forwards the condition, transaction and lock flag to GenericWrapper, then sets Table.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        MyBase.Table = "ManufacturerTrans"
    End Sub
#End Region

#Region "GenericManufacturerTrans Methods"
    ''' <summary>
    ''' Fills all eight fields from the reader's current row without going through the setters, so
    ''' loading leaves DirtyFields and AssignmentParams unchanged. NULL columns are skipped and keep
    ''' whatever the field held before.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            If Not Reader.IsDBNull(Reader.GetOrdinal("Manufacturercode")) Then
                Me.m_Manufacturercode = CType(Reader.GetValue(Reader.GetOrdinal("Manufacturercode")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Salevaluetoday")) Then
                ' CType converts any numeric column to Double, e.g. a Decimal 12.50 becomes 12.5.
                ' If the reader has no column by this name, GetOrdinal throws before any
                ' conversion.
                Me.m_Salevaluetoday = CType(Reader.GetValue(Reader.GetOrdinal("Salevaluetoday")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Salevaluepreviousday")) Then
                Me.m_Salevaluepreviousday = CType(Reader.GetValue(Reader.GetOrdinal("Salevaluepreviousday")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Salevaluepreviousmonth")) Then
                Me.m_Salevaluepreviousmonth = CType(Reader.GetValue(Reader.GetOrdinal("Salevaluepreviousmonth")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Taxcollectedtoday")) Then
                Me.m_Taxcollectedtoday = CType(Reader.GetValue(Reader.GetOrdinal("Taxcollectedtoday")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Taxcollecteduptopreviousday")) Then
                Me.m_Taxcollecteduptopreviousday = CType(Reader.GetValue(Reader.GetOrdinal("Taxcollecteduptopreviousday")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Taxcollecteduptopreviousmonth")) Then
                Me.m_Taxcollecteduptopreviousmonth = CType(Reader.GetValue(Reader.GetOrdinal("Taxcollecteduptopreviousmonth")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Costofsale")) Then
                Me.m_Costofsale = CType(Reader.GetValue(Reader.GetOrdinal("Costofsale")), Double)
            End If
        Catch Excep As Exception
            ' Any failure is thrown on to the caller and nothing is undone, so fields read before
            ' the failing column keep their new values.
            Throw Excep
        End Try
    End Sub

    ''' <summary>
    ''' Takes column names as Hashtable keys and queues each value for the base class. It skips the
    ''' m_ fields, the IsAffected check and ExpressionParams, so the getters still return the old
    ''' values afterwards.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Dim sPropertyName As String

        Try
            For Each sPropertyName In PropertyTable.Keys
                ' The DirtyFields key keeps any spaces, while the parameter name drops them. A key
                ' "Cost of sale" gives DirtyFields("Cost of sale") and
                ' AssignmentParams("@param_Costofsale"). An empty table changes nothing, and a
                ' Nothing table makes the loop throw.
                MyBase.DirtyFields.Item(sPropertyName) = "" & sPropertyName & ""
                MyBase.AssignmentParams.Item("@param_" & Replace(sPropertyName.ToString, " ", "")) = PropertyTable.Item(sPropertyName)
            Next
        Catch Excep As Exception
            Throw Excep
        End Try
    End Sub

    ''' <summary>
    ''' Fills in a value for each key the caller supplies by reading the matching property getter
    ''' through reflection. No keys are added or removed.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        Dim sPropertyName As String
        Dim ProTbl As New Hashtable
        Dim TypeInfo As Type
        Dim ProInfo As Reflection.PropertyInfo

        Try
            TypeInfo = Me.GetType

            ' Keys are copied into ProTbl first because writing PropertyTable.Item while
            ' enumerating PropertyTable.Keys would make the Hashtable enumerator throw
            ' InvalidOperationException.
            For Each sPropertyName In PropertyTable.Keys
                ProTbl.Add(sPropertyName, PropertyTable.Item(sPropertyName))
            Next

            For Each sPropertyName In ProTbl.Keys
                ' Spaces are removed before the lookup, so "Sale value today" finds
                ' Salevaluetoday. GetProperty matches case-sensitively, so "SaleValueToday" yields
                ' Nothing and the next line throws NullReferenceException.
                ProInfo = TypeInfo.GetProperty(Replace(sPropertyName, " ", ""))
                ' The getter runs through reflection, so a NoCurrentManufacturerTransException
                ' arrives wrapped in a TargetInvocationException. The value is stored under the
                ' caller's original key, spaces included.
                PropertyTable.Item(sPropertyName) = ProInfo.GetValue(Me, Nothing)
            Next
        Catch Excep As Exception
            Throw Excep
        End Try
    End Sub

#End Region

End Class
