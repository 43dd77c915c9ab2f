Imports Fennoren.DShopaid.SchemeHeaderExceptions
''' <summary>
''' Represents the <structure>SchemeHeader</structure> table.<br/>
''' </summary>
<Serializable()>
Public MustInherit Class GenericSchemeHeader
    Inherits Fennoren.GenericWrapper


#Region " Column Members "
    ''' <summary>
    ''' Members start at their type defaults and keep them for any column that is NULL when loaded.
    ''' The class is Serializable, so these members are part of what gets serialized.
    ''' </summary>
    Private m_SchemeCode As Integer
    Private m_SchemeType As Integer
    Private m_SchemeValue As Double
    Private m_MasterType As Integer
    Private m_MasterCode As String
    Private m_OrderType As Integer
    Private m_OrderProductCount As Double
    Private m_OrderMRPMode As Integer
    Private m_FromMRP As Double
    Private m_ToMRP As Double
    Private m_FreeType As Integer
    Private m_FreeProductCount As Double
    Private m_SchemeValidity As Boolean
    Private m_SchemeMessage As String
    Private m_FromDate As DateTime
    Private m_ToDate As DateTime
    Private m_MainProductCode As Integer
    Private m_CreationDate As DateTime
    Private m_CreatedbyUser As String
    Private m_ModifiedDate As DateTime
    Private m_ModifiedbyUser As String
    Private m_IsDeleted As Boolean
    Private m_DepartmentCode As Integer
    Private m_ClassCode As String

    ''' <summary>
    ''' The <field>SchemeCode</field> of current Scheme.<br/>
    ''' </summary>
    ''' <value>Value of type Int32 to be set to <field>SchemeCode</field> of current Scheme.</value>
    ''' <returns>Value of type Int32 from <field>SchemeCode</field> of current Scheme.</returns>
    ''' <exception cref="NoCurrentSchemeHeaderException">
    ''' Thrown during Get/Set operation if called when <see cref="IsAffected">IsAffected</see> is True 
    ''' signifying that no fields can be read from the SchemeHeader table.
    ''' </exception>
    ''' <exception cref="Fennoren.ExpressionFoundException">
    ''' Thrown during the Set operation if this field has previously been assigned a value using 
    ''' direct assignment to Constants or indirect assignment to SQL Function values.
    ''' </exception>
    Public Property SchemeCode() As Integer
        Get
            ' The getter refuses to return the member while IsAffected is True, even though the
            ' member still holds the last loaded or assigned value. Test IsAffected first wherever
            ' a read may happen in that state.
            If IsAffected Then Throw New NoCurrentSchemeHeaderException
            Return m_SchemeCode
        End Get
        Set(ByVal Value As Integer)
            ' IsAffected is checked before anything else, so a rejected set changes neither the
            ' member nor the tracking collections.
            If IsAffected Then
                Throw New NoCurrentSchemeHeaderException
            Else
                ' A field already bound to an expression in ExpressionParams cannot also take a
                ' plain value. The check comes before the member is written, so the exception
                ' leaves the old value in place.
                If Me.ExpressionParams.ContainsKey("@param_SchemeCode") Then Throw New ExpressionFoundException("SchemeCode")
                ' DirtyFields is keyed by the column name, so setting the same field twice uses
                ' the same key. This name must match the column read in
                ' SetFieldValuesToFieldMembers and the suffix of the parameter key.
                m_SchemeCode = Value : Me.DirtyFields("SchemeCode") = "SchemeCode"
                ' This key must stay identical to the one tested on the ExpressionParams line; if
                ' it drifts, the expression guard no longer covers this field. Assigning the value
                ' the field already holds still marks it dirty, because no comparison is made.
                Me.AssignmentParams("@param_SchemeCode") = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' The <field>SchemeType</field> of current Scheme.<br/>
    ''' </summary>
    ''' <value>Value of type Int32 to be set to <field>SchemeType</field> of current Scheme.</value>
    ''' <returns>Value of type Int32 from <field>SchemeType</field> of current Scheme.</returns>
    ''' <exception cref="NoCurrentSchemeHeaderException">
    ''' Thrown during Get/Set operation if called when <see cref="IsAffected">IsAffected</see> is True 
    ''' signifying that no fields can be read from the SchemeHeader table.
    ''' </exception>
    ''' <exception cref="Fennoren.ExpressionFoundException">
    ''' Thrown during the Set operation if this field has previously been assigned a value using 
    ''' direct assignment to Constants or indirect assignment to SQL Function values.
    ''' </exception>
    Public Property SchemeType() As Integer
        Get
            If IsAffected Then Throw New NoCurrentSchemeHeaderException
            Return m_SchemeType
        End Get
        Set(ByVal Value As Integer)
            If IsAffected Then
                Throw New NoCurrentSchemeHeaderException
            Else
                ' The same guard, dirty-marking and parameter rules apply as for SchemeCode. The
                ' three name strings in this setter must all read SchemeType.
                If Me.ExpressionParams.ContainsKey("@param_SchemeType") Then Throw New ExpressionFoundException("SchemeType")
                m_SchemeType = Value : Me.DirtyFields("SchemeType") = "SchemeType"
                Me.AssignmentParams("@param_SchemeType") = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' The <field>SchemeValue</field> of current Scheme.<br/>
    ''' </summary>
    ''' <value>Value of type Double to be set to <field>SchemeValue</field> of current Scheme.</value>
    ''' <returns>Value of type Double from <field>SchemeValue</field> of current Scheme.</returns>
    ''' <exception cref="NoCurrentSchemeHeaderException">
    ''' Thrown during Get/Set operation if called when <see cref="IsAffected">IsAffected</see> is True 
    ''' signifying that no fields can be read from the SchemeHeader table.
    ''' </exception>
    ''' <exception cref="Fennoren.ExpressionFoundException">
    ''' Thrown during the Set operation if this field has previously been assigned a value using 
    ''' direct assignment to Constants or indirect assignment to SQL Function values.
    ''' </exception>
    Public Property SchemeValue() As Double
        Get
            If IsAffected Then Throw New NoCurrentSchemeHeaderException
            Return m_SchemeValue
        End Get
        Set(ByVal Value As Double)
            If IsAffected Then
                Throw New NoCurrentSchemeHeaderException
            Else
                ' The same setter rules apply as for SchemeCode. The parameter key and both
                ' DirtyFields strings must all read SchemeValue.
                If Me.ExpressionParams.ContainsKey("@param_SchemeValue") Then Throw New ExpressionFoundException("SchemeValue")
                m_SchemeValue = Value : Me.DirtyFields("SchemeValue") = "SchemeValue"
                Me.AssignmentParams("@param_SchemeValue") = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' The <field>MasterType</field> of current Scheme.<br/>
    ''' </summary>
    ''' <value>Value of type Int32 to be set to <field>MasterType</field> of current Scheme.</value>
    ''' <returns>Value of type Int32 from <field>MasterType</field> of current Scheme.</returns>
    ''' <exception cref="NoCurrentSchemeHeaderException">
    ''' Thrown during Get/Set operation if called when <see cref="IsAffected">IsAffected</see> is True 
    ''' signifying that no fields can be read from the SchemeHeader table.
    ''' </exception>
    ''' <exception cref="Fennoren.ExpressionFoundException">
    ''' Thrown during the Set operation if this field has previously been assigned a value using 
    ''' direct assignment to Constants or indirect assignment to SQL Function values.
    ''' </exception>
    Public Property MasterType() As Integer
        Get
            If IsAffected Then Throw New NoCurrentSchemeHeaderException
            Return m_MasterType
        End Get
        Set(ByVal Value As Integer)
            If IsAffected Then
                Throw New NoCurrentSchemeHeaderException
            Else
                ' The same setter rules apply as for SchemeCode. The parameter key and both
                ' DirtyFields strings must all read MasterType.
                If Me.ExpressionParams.ContainsKey("@param_MasterType") Then Throw New ExpressionFoundException("MasterType")
                m_MasterType = Value : Me.DirtyFields("MasterType") = "MasterType"
                Me.AssignmentParams("@param_MasterType") = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' The <field>MasterCode</field> of current Scheme.<br/>
    ''' </summary>
    ''' <value>Value of type String to be set to <field>MasterCode</field> of current Scheme.</value>
    ''' <returns>Value of type String from <field>MasterCode</field> of current Scheme.</returns>
    ''' <exception cref="NoCurrentSchemeHeaderException">
    ''' Thrown during Get/Set operation if called when <see cref="IsAffected">IsAffected</see> is True 
    ''' signifying that no fields can be read from the SchemeHeader table.
    ''' </exception>
    ''' <exception cref="Fennoren.ExpressionFoundException">
    ''' Thrown during the Set operation if this field has previously been assigned a value using 
    ''' direct assignment to Constants or indirect assignment to SQL Function values.
    ''' </exception>
    Public Property MasterCode() As String
        Get
            If IsAffected Then Throw New NoCurrentSchemeHeaderException
            Return m_MasterCode
        End Get
        Set(ByVal Value As String)
            If IsAffected Then
                Throw New NoCurrentSchemeHeaderException
            Else
                ' The same setter rules apply as for SchemeCode. Nothing is stored as given, and
                ' the name strings must all read MasterCode.
                If Me.ExpressionParams.ContainsKey("@param_MasterCode") Then Throw New ExpressionFoundException("MasterCode")
                m_MasterCode = Value : Me.DirtyFields("MasterCode") = "MasterCode"
                Me.AssignmentParams("@param_MasterCode") = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' The <field>OrderType</field> of current Scheme.<br/>
    ''' </summary>
    ''' <value>Value of type Int32 to be set to <field>OrderType</field> of current Scheme.</value>
    ''' <returns>Value of type Int32 from <field>OrderType</field> of current Scheme.</returns>
    ''' <exception cref="NoCurrentSchemeHeaderException">
    ''' Thrown during Get/Set operation if called when <see cref="IsAffected">IsAffected</see> is True 
    ''' signifying that no fields can be read from the SchemeHeader table.
    ''' </exception>
    ''' <exception cref="Fennoren.ExpressionFoundException">
    ''' Thrown during the Set operation if this field has previously been assigned a value using 
    ''' direct assignment to Constants or indirect assignment to SQL Function values.
    ''' </exception>
    Public Property OrderType() As Integer
        Get
            If IsAffected Then Throw New NoCurrentSchemeHeaderException
            Return m_OrderType
        End Get
        Set(ByVal Value As Integer)
            If IsAffected Then
                Throw New NoCurrentSchemeHeaderException
            Else
                ' The same setter rules apply as for SchemeCode. The parameter key and both
                ' DirtyFields strings must all read OrderType.
                If Me.ExpressionParams.ContainsKey("@param_OrderType") Then Throw New ExpressionFoundException("OrderType")
                m_OrderType = Value : Me.DirtyFields("OrderType") = "OrderType"
                Me.AssignmentParams("@param_OrderType") = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' The <field>OrderProductCount</field> of current Scheme.<br/>
    ''' </summary>
    ''' <value>Value of type Double to be set to <field>OrderProductCount</field> of current Scheme.</value>
    ''' <returns>Value of type Double from <field>OrderProductCount</field> of current Scheme.</returns>
    ''' <exception cref="NoCurrentSchemeHeaderException">
    ''' Thrown during Get/Set operation if called when <see cref="IsAffected">IsAffected</see> is True 
    ''' signifying that no fields can be read from the SchemeHeader table.
    ''' </exception>
    ''' <exception cref="Fennoren.ExpressionFoundException">
    ''' Thrown during the Set operation if this field has previously been assigned a value using 
    ''' direct assignment to Constants or indirect assignment to SQL Function values.
    ''' </exception>
    Public Property OrderProductCount() As Double
        Get
            If IsAffected Then Throw New NoCurrentSchemeHeaderException
            Return m_OrderProductCount
        End Get
        Set(ByVal Value As Double)
            If IsAffected Then
                Throw New NoCurrentSchemeHeaderException
            Else
                ' The same setter rules apply as for SchemeCode. The name strings must all read
                ' OrderProductCount to match the loaded column.
                If Me.ExpressionParams.ContainsKey("@param_OrderProductCount") Then Throw New ExpressionFoundException("OrderProductCount")
                m_OrderProductCount = Value : Me.DirtyFields("OrderProductCount") = "OrderProductCount"
                Me.AssignmentParams("@param_OrderProductCount") = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' The <field>OrderMRPMode</field> of current Scheme.<br/>
    ''' </summary>
    ''' <value>Value of type Int32 to be set to <field>OrderMRPMode</field> of current Scheme.</value>
    ''' <returns>Value of type Int32 from <field>OrderMRPMode</field> of current Scheme.</returns>
    ''' <exception cref="NoCurrentSchemeHeaderException">
    ''' Thrown during Get/Set operation if called when <see cref="IsAffected">IsAffected</see> is True 
    ''' signifying that no fields can be read from the SchemeHeader table.
    ''' </exception>
    ''' <exception cref="Fennoren.ExpressionFoundException">
    ''' Thrown during the Set operation if this field has previously been assigned a value using 
    ''' direct assignment to Constants or indirect assignment to SQL Function values.
    ''' </exception>
    Public Property OrderMRPMode() As Integer
        Get
            If IsAffected Then Throw New NoCurrentSchemeHeaderException
            Return m_OrderMRPMode
        End Get
        Set(ByVal Value As Integer)
            If IsAffected Then
                Throw New NoCurrentSchemeHeaderException
            Else
                ' The same setter rules apply as for SchemeCode. The name strings must all read
                ' OrderMRPMode to match the loaded column.
                If Me.ExpressionParams.ContainsKey("@param_OrderMRPMode") Then Throw New ExpressionFoundException("OrderMRPMode")
                m_OrderMRPMode = Value : Me.DirtyFields("OrderMRPMode") = "OrderMRPMode"
                Me.AssignmentParams("@param_OrderMRPMode") = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' The <field>FromMRP</field> of current Scheme.<br/>
    ''' </summary>
    ''' <value>Value of type Double to be set to <field>FromMRP</field> of current Scheme.</value>
    ''' <returns>Value of type Double from <field>FromMRP</field> of current Scheme.</returns>
    ''' <exception cref="NoCurrentSchemeHeaderException">
    ''' Thrown during Get/Set operation if called when <see cref="IsAffected">IsAffected</see> is True 
    ''' signifying that no fields can be read from the SchemeHeader table.
    ''' </exception>
    ''' <exception cref="Fennoren.ExpressionFoundException">
    ''' Thrown during the Set operation if this field has previously been assigned a value using 
    ''' direct assignment to Constants or indirect assignment to SQL Function values.
    ''' </exception>
    Public Property FromMRP() As Double
        Get
            If IsAffected Then Throw New NoCurrentSchemeHeaderException
            Return m_FromMRP
        End Get
        Set(ByVal Value As Double)
            If IsAffected Then
                Throw New NoCurrentSchemeHeaderException
            Else
                ' The same setter rules apply as for SchemeCode. No check against ToMRP is made
                ' here, so the pair can be set in either order.
                If Me.ExpressionParams.ContainsKey("@param_FromMRP") Then Throw New ExpressionFoundException("FromMRP")
                m_FromMRP = Value : Me.DirtyFields("FromMRP") = "FromMRP"
                Me.AssignmentParams("@param_FromMRP") = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' The <field>ToMRP</field> of current Scheme.<br/>
    ''' </summary>
    ''' <value>Value of type Double to be set to <field>ToMRP</field> of current Scheme.</value>
    ''' <returns>Value of type Double from <field>ToMRP</field> of current Scheme.</returns>
    ''' <exception cref="NoCurrentSchemeHeaderException">
    ''' Thrown during Get/Set operation if called when <see cref="IsAffected">IsAffected</see> is True 
    ''' signifying that no fields can be read from the SchemeHeader table.
    ''' </exception>
    ''' <exception cref="Fennoren.ExpressionFoundException">
    ''' Thrown during the Set operation if this field has previously been assigned a value using 
    ''' direct assignment to Constants or indirect assignment to SQL Function values.
    ''' </exception>
    Public Property ToMRP() As Double
        Get
            If IsAffected Then Throw New NoCurrentSchemeHeaderException
            Return m_ToMRP
        End Get
        Set(ByVal Value As Double)
            If IsAffected Then
                Throw New NoCurrentSchemeHeaderException
            Else
                ' The same setter rules apply as for SchemeCode. No check against FromMRP is made
                ' here, so any value is accepted.
                If Me.ExpressionParams.ContainsKey("@param_ToMRP") Then Throw New ExpressionFoundException("ToMRP")
                m_ToMRP = Value : Me.DirtyFields("ToMRP") = "ToMRP"
                Me.AssignmentParams("@param_ToMRP") = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' The <field>FreeType</field> of current Scheme.<br/>
    ''' </summary>
    ''' <value>Value of type Int32 to be set to <field>FreeType</field> of current Scheme.</value>
    ''' <returns>Value of type Int32 from <field>FreeType</field> of current Scheme.</returns>
    ''' <exception cref="NoCurrentSchemeHeaderException">
    ''' Thrown during Get/Set operation if called when <see cref="IsAffected">IsAffected</see> is True 
    ''' signifying that no fields can be read from the SchemeHeader table.
    ''' </exception>
    ''' <exception cref="Fennoren.ExpressionFoundException">
    ''' Thrown during the Set operation if this field has previously been assigned a value using 
    ''' direct assignment to Constants or indirect assignment to SQL Function values.
    ''' </exception>
    Public Property FreeType() As Integer
        Get
            If IsAffected Then Throw New NoCurrentSchemeHeaderException
            Return m_FreeType
        End Get
        Set(ByVal Value As Integer)
            If IsAffected Then
                Throw New NoCurrentSchemeHeaderException
            Else
                ' The same setter rules apply as for SchemeCode. The name strings must all read
                ' FreeType to match the loaded column.
                If Me.ExpressionParams.ContainsKey("@param_FreeType") Then Throw New ExpressionFoundException("FreeType")
                m_FreeType = Value : Me.DirtyFields("FreeType") = "FreeType"
                Me.AssignmentParams("@param_FreeType") = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' The <field>FreeProductCount</field> of current Scheme.<br/>
    ''' </summary>
    ''' <value>Value of type Double to be set to <field>FreeProductCount</field> of current Scheme.</value>
    ''' <returns>Value of type Double from <field>FreeProductCount</field> of current Scheme.</returns>
    ''' <exception cref="NoCurrentSchemeHeaderException">
    ''' Thrown during Get/Set operation if called when <see cref="IsAffected">IsAffected</see> is True 
    ''' signifying that no fields can be read from the SchemeHeader table.
    ''' </exception>
    ''' <exception cref="Fennoren.ExpressionFoundException">
    ''' Thrown during the Set operation if this field has previously been assigned a value using 
    ''' direct assignment to Constants or indirect assignment to SQL Function values.
    ''' </exception>
    Public Property FreeProductCount() As Double
        Get
            If IsAffected Then Throw New NoCurrentSchemeHeaderException
            Return m_FreeProductCount
        End Get
        Set(ByVal Value As Double)
            If IsAffected Then
                Throw New NoCurrentSchemeHeaderException
            Else
                ' The same setter rules apply as for SchemeCode. The name strings must all read
                ' FreeProductCount to match the loaded column.
                If Me.ExpressionParams.ContainsKey("@param_FreeProductCount") Then Throw New ExpressionFoundException("FreeProductCount")
                m_FreeProductCount = Value : Me.DirtyFields("FreeProductCount") = "FreeProductCount"
                Me.AssignmentParams("@param_FreeProductCount") = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' The <field>SchemeValidity</field> of current Scheme.<br/>
    ''' </summary>
    ''' <value>Value of type Boolean to be set to <field>SchemeValidity</field> of current Scheme.</value>
    ''' <returns>Value of type Boolean from <field>SchemeValidity</field> of current Scheme.</returns>
    ''' <exception cref="NoCurrentSchemeHeaderException">
    ''' Thrown during Get/Set operation if called when <see cref="IsAffected">IsAffected</see> is True 
    ''' signifying that no fields can be read from the SchemeHeader table.
    ''' </exception>
    ''' <exception cref="Fennoren.ExpressionFoundException">
    ''' Thrown during the Set operation if this field has previously been assigned a value using 
    ''' direct assignment to Constants or indirect assignment to SQL Function values.
    ''' </exception>
    Public Property SchemeValidity() As Boolean
        Get
            If IsAffected Then Throw New NoCurrentSchemeHeaderException
            Return m_SchemeValidity
        End Get
        Set(ByVal Value As Boolean)
            If IsAffected Then
                Throw New NoCurrentSchemeHeaderException
            Else
                ' The same setter rules apply as for SchemeCode. The name strings must all read
                ' SchemeValidity to match the loaded column.
                If Me.ExpressionParams.ContainsKey("@param_SchemeValidity") Then Throw New ExpressionFoundException("SchemeValidity")
                m_SchemeValidity = Value : Me.DirtyFields("SchemeValidity") = "SchemeValidity"
                Me.AssignmentParams("@param_SchemeValidity") = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' The <field>SchemeMessage</field> of current Scheme.<br/>
    ''' </summary>
    ''' <value>Value of type String to be set to <field>SchemeMessage</field> of current Scheme.</value>
    ''' <returns>Value of type String from <field>SchemeMessage</field> of current Scheme.</returns>
    ''' <exception cref="NoCurrentSchemeHeaderException">
    ''' Thrown during Get/Set operation if called when <see cref="IsAffected">IsAffected</see> is True 
    ''' signifying that no fields can be read from the SchemeHeader table.
    ''' </exception>
    ''' <exception cref="Fennoren.ExpressionFoundException">
    ''' Thrown during the Set operation if this field has previously been assigned a value using 
    ''' direct assignment to Constants or indirect assignment to SQL Function values.
    ''' </exception>
    Public Property SchemeMessage() As String
        Get
            If IsAffected Then Throw New NoCurrentSchemeHeaderException
            Return m_SchemeMessage
        End Get
        Set(ByVal Value As String)
            If IsAffected Then
                Throw New NoCurrentSchemeHeaderException
            Else
                ' The same setter rules apply as for SchemeCode. Nothing is stored as given, and
                ' the name strings must all read SchemeMessage.
                If Me.ExpressionParams.ContainsKey("@param_SchemeMessage") Then Throw New ExpressionFoundException("SchemeMessage")
                m_SchemeMessage = Value : Me.DirtyFields("SchemeMessage") = "SchemeMessage"
                Me.AssignmentParams("@param_SchemeMessage") = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' The <field>FromDate</field> of current Scheme.<br/>
    ''' </summary>
    ''' <value>Value of type Date to be set to <field>FromDate</field> of current Scheme.</value>
    ''' <returns>Value of type Date from <field>FromDate</field> of current Scheme.</returns>
    ''' <exception cref="NoCurrentSchemeHeaderException">
    ''' Thrown during Get/Set operation if called when <see cref="IsAffected">IsAffected</see> is True 
    ''' signifying that no fields can be read from the SchemeHeader table.
    ''' </exception>
    ''' <exception cref="Fennoren.ExpressionFoundException">
    ''' Thrown during the Set operation if this field has previously been assigned a value using 
    ''' direct assignment to Constants or indirect assignment to SQL Function values.
    ''' </exception>
    Public Property FromDate() As DateTime
        Get
            If IsAffected Then Throw New NoCurrentSchemeHeaderException
            Return m_FromDate
        End Get
        Set(ByVal Value As DateTime)
            If IsAffected Then
                Throw New NoCurrentSchemeHeaderException
            Else
                ' The same setter rules apply as for SchemeCode. No check against ToDate is made
                ' here, so the two dates can be set in either order.
                If Me.ExpressionParams.ContainsKey("@param_FromDate") Then Throw New ExpressionFoundException("FromDate")
                m_FromDate = Value : Me.DirtyFields("FromDate") = "FromDate"
                Me.AssignmentParams("@param_FromDate") = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' The <field>ToDate</field> of current Scheme.<br/>
    ''' </summary>
    ''' <value>Value of type Date to be set to <field>ToDate</field> of current Scheme.</value>
    ''' <returns>Value of type Date from <field>ToDate</field> of current Scheme.</returns>
    ''' <exception cref="NoCurrentSchemeHeaderException">
    ''' Thrown during Get/Set operation if called when <see cref="IsAffected">IsAffected</see> is True 
    ''' signifying that no fields can be read from the SchemeHeader table.
    ''' </exception>
    ''' <exception cref="Fennoren.ExpressionFoundException">
    ''' Thrown during the Set operation if this field has previously been assigned a value using 
    ''' direct assignment to Constants or indirect assignment to SQL Function values.
    ''' </exception>
    Public Property ToDate() As DateTime
        Get
            If IsAffected Then Throw New NoCurrentSchemeHeaderException
            Return m_ToDate
        End Get
        Set(ByVal Value As DateTime)
            If IsAffected Then
                Throw New NoCurrentSchemeHeaderException
            Else
                ' The same setter rules apply as for SchemeCode. No check against FromDate is made
                ' here, so any date is accepted.
                If Me.ExpressionParams.ContainsKey("@param_ToDate") Then Throw New ExpressionFoundException("ToDate")
                m_ToDate = Value : Me.DirtyFields("ToDate") = "ToDate"
                Me.AssignmentParams("@param_ToDate") = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' The <field>MainProductCode</field> of current Scheme.<br/>
    ''' </summary>
    ''' <value>Value of type Int32 to be set to <field>MainProductCode</field> of current Scheme.</value>
    ''' <returns>Value of type Int32 from <field>MainProductCode</field> of current Scheme.</returns>
    ''' <exception cref="NoCurrentSchemeHeaderException">
    ''' Thrown during Get/Set operation if called when <see cref="IsAffected">IsAffected</see> is True 
    ''' signifying that no fields can be read from the SchemeHeader table.
    ''' </exception>
    ''' <exception cref="Fennoren.ExpressionFoundException">
    ''' Thrown during the Set operation if this field has previously been assigned a value using 
    ''' direct assignment to Constants or indirect assignment to SQL Function values.
    ''' </exception>
    Public Property MainProductCode() As Integer
        Get
            If IsAffected Then Throw New NoCurrentSchemeHeaderException
            Return m_MainProductCode
        End Get
        Set(ByVal Value As Integer)
            If IsAffected Then
                Throw New NoCurrentSchemeHeaderException
            Else
                ' The same setter rules apply as for SchemeCode. The name strings must all read
                ' MainProductCode to match the loaded column.
                If Me.ExpressionParams.ContainsKey("@param_MainProductCode") Then Throw New ExpressionFoundException("MainProductCode")
                m_MainProductCode = Value : Me.DirtyFields("MainProductCode") = "MainProductCode"
                Me.AssignmentParams("@param_MainProductCode") = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' The <field>CreationDate</field> of current Scheme.<br/>
    ''' </summary>
    ''' <value>Value of type Date to be set to <field>CreationDate</field> of current Scheme.</value>
    ''' <returns>Value of type Date from <field>CreationDate</field> of current Scheme.</returns>
    ''' <exception cref="NoCurrentSchemeHeaderException">
    ''' Thrown during Get/Set operation if called when <see cref="IsAffected">IsAffected</see> is True 
    ''' signifying that no fields can be read from the SchemeHeader table.
    ''' </exception>
    ''' <exception cref="Fennoren.ExpressionFoundException">
    ''' Thrown during the Set operation if this field has previously been assigned a value using 
    ''' direct assignment to Constants or indirect assignment to SQL Function values.
    ''' </exception>
    Public Property CreationDate() As DateTime
        Get
            If IsAffected Then Throw New NoCurrentSchemeHeaderException
            Return m_CreationDate
        End Get
        Set(ByVal Value As DateTime)
            If IsAffected Then
                Throw New NoCurrentSchemeHeaderException
            Else
                ' The same setter rules apply as for SchemeCode. The value is stored as given,
                ' with no default taken from the clock.
                If Me.ExpressionParams.ContainsKey("@param_CreationDate") Then Throw New ExpressionFoundException("CreationDate")
                m_CreationDate = Value : Me.DirtyFields("CreationDate") = "CreationDate"
                Me.AssignmentParams("@param_CreationDate") = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' The <field>CreatedbyUser</field> of current Scheme.<br/>
    ''' </summary>
    ''' <value>Value of type String to be set to <field>CreatedbyUser</field> of current Scheme.</value>
    ''' <returns>Value of type String from <field>CreatedbyUser</field> of current Scheme.</returns>
    ''' <exception cref="NoCurrentSchemeHeaderException">
    ''' Thrown during Get/Set operation if called when <see cref="IsAffected">IsAffected</see> is True 
    ''' signifying that no fields can be read from the SchemeHeader table.
    ''' </exception>
    ''' <exception cref="Fennoren.ExpressionFoundException">
    ''' Thrown during the Set operation if this field has previously been assigned a value using 
    ''' direct assignment to Constants or indirect assignment to SQL Function values.
    ''' </exception>
    Public Property CreatedbyUser() As String
        Get
            If IsAffected Then Throw New NoCurrentSchemeHeaderException
            Return m_CreatedbyUser
        End Get
        Set(ByVal Value As String)
            If IsAffected Then
                Throw New NoCurrentSchemeHeaderException
            Else
                ' The same setter rules apply as for SchemeCode. The name strings must all read
                ' CreatedbyUser to match the loaded column.
                If Me.ExpressionParams.ContainsKey("@param_CreatedbyUser") Then Throw New ExpressionFoundException("CreatedbyUser")
                m_CreatedbyUser = Value : Me.DirtyFields("CreatedbyUser") = "CreatedbyUser"
                Me.AssignmentParams("@param_CreatedbyUser") = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' The <field>ModifiedDate</field> of current Scheme.<br/>
    ''' </summary>
    ''' <value>Value of type Date to be set to <field>ModifiedDate</field> of current Scheme.</value>
    ''' <returns>Value of type Date from <field>ModifiedDate</field> of current Scheme.</returns>
    ''' <exception cref="NoCurrentSchemeHeaderException">
    ''' Thrown during Get/Set operation if called when <see cref="IsAffected">IsAffected</see> is True 
    ''' signifying that no fields can be read from the SchemeHeader table.
    ''' </exception>
    ''' <exception cref="Fennoren.ExpressionFoundException">
    ''' Thrown during the Set operation if this field has previously been assigned a value using 
    ''' direct assignment to Constants or indirect assignment to SQL Function values.
    ''' </exception>
    Public Property ModifiedDate() As DateTime
        Get
            If IsAffected Then Throw New NoCurrentSchemeHeaderException
            Return m_ModifiedDate
        End Get
        Set(ByVal Value As DateTime)
            If IsAffected Then
                Throw New NoCurrentSchemeHeaderException
            Else
                ' The same setter rules apply as for SchemeCode. The value is stored as given, and
                ' other setters do not update it.
                If Me.ExpressionParams.ContainsKey("@param_ModifiedDate") Then Throw New ExpressionFoundException("ModifiedDate")
                m_ModifiedDate = Value : Me.DirtyFields("ModifiedDate") = "ModifiedDate"
                Me.AssignmentParams("@param_ModifiedDate") = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' The <field>ModifiedbyUser</field> of current Scheme.<br/>
    ''' </summary>
    ''' <value>Value of type String to be set to <field>ModifiedbyUser</field> of current Scheme.</value>
    ''' <returns>Value of type String from <field>ModifiedbyUser</field> of current Scheme.</returns>
    ''' <exception cref="NoCurrentSchemeHeaderException">
    ''' Thrown during Get/Set operation if called when <see cref="IsAffected">IsAffected</see> is True 
    ''' signifying that no fields can be read from the SchemeHeader table.
    ''' </exception>
    ''' <exception cref="Fennoren.ExpressionFoundException">
    ''' Thrown during the Set operation if this field has previously been assigned a value using 
    ''' direct assignment to Constants or indirect assignment to SQL Function values.
    ''' </exception>
    Public Property ModifiedbyUser() As String
        Get
            If IsAffected Then Throw New NoCurrentSchemeHeaderException
            Return m_ModifiedbyUser
        End Get
        Set(ByVal Value As String)
            If IsAffected Then
                Throw New NoCurrentSchemeHeaderException
            Else
                ' The same setter rules apply as for SchemeCode. The name strings must all read
                ' ModifiedbyUser to match the loaded column.
                If Me.ExpressionParams.ContainsKey("@param_ModifiedbyUser") Then Throw New ExpressionFoundException("ModifiedbyUser")
                m_ModifiedbyUser = Value : Me.DirtyFields("ModifiedbyUser") = "ModifiedbyUser"
                Me.AssignmentParams("@param_ModifiedbyUser") = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' The <field>IsDeleted</field> of current Scheme.<br/>
    ''' </summary>
    ''' <value>Value of type Boolean to be set to <field>IsDeleted</field> of current Scheme.</value>
    ''' <returns>Value of type Boolean from <field>IsDeleted</field> of current Scheme.</returns>
    ''' <exception cref="NoCurrentSchemeHeaderException">
    ''' Thrown during Get/Set operation if called when <see cref="IsAffected">IsAffected</see> is True 
    ''' signifying that no fields can be read from the SchemeHeader table.
    ''' </exception>
    ''' <exception cref="Fennoren.ExpressionFoundException">
    ''' Thrown during the Set operation if this field has previously been assigned a value using 
    ''' direct assignment to Constants or indirect assignment to SQL Function values.
    ''' </exception>
    Public Property IsDeleted() As Boolean
        Get
            If IsAffected Then Throw New NoCurrentSchemeHeaderException
            Return m_IsDeleted
        End Get
        Set(ByVal Value As Boolean)
            If IsAffected Then
                Throw New NoCurrentSchemeHeaderException
            Else
                ' The same setter rules apply as for SchemeCode. Setting this flag only records a
                ' value; it removes nothing by itself.
                If Me.ExpressionParams.ContainsKey("@param_IsDeleted") Then Throw New ExpressionFoundException("IsDeleted")
                m_IsDeleted = Value : Me.DirtyFields("IsDeleted") = "IsDeleted"
                Me.AssignmentParams("@param_IsDeleted") = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' The <field>DepartmentCode</field> of current Scheme.<br/>
    ''' </summary>
    ''' <value>Value of type Int32 to be set to <field>DepartmentCode</field> of current Scheme.</value>
    ''' <returns>Value of type Int32 from <field>DepartmentCode</field> of current Scheme.</returns>
    ''' <exception cref="NoCurrentSchemeHeaderException">
    ''' Thrown during Get/Set operation if called when <see cref="IsAffected">IsAffected</see> is True 
    ''' signifying that no fields can be read from the SchemeHeader table.
    ''' </exception>
    ''' <exception cref="Fennoren.ExpressionFoundException">
    ''' Thrown during the Set operation if this field has previously been assigned a value using 
    ''' direct assignment to Constants or indirect assignment to SQL Function values.
    ''' </exception>
    Public Property DepartmentCode() As Integer
        Get
            If IsAffected Then Throw New NoCurrentSchemeHeaderException
            Return m_DepartmentCode
        End Get
        Set(ByVal Value As Integer)
            If IsAffected Then
                Throw New NoCurrentSchemeHeaderException
            Else
                ' The same setter rules apply as for SchemeCode. The name strings must all read
                ' DepartmentCode to match the loaded column.
                If Me.ExpressionParams.ContainsKey("@param_DepartmentCode") Then Throw New ExpressionFoundException("DepartmentCode")
                m_DepartmentCode = Value : Me.DirtyFields("DepartmentCode") = "DepartmentCode"
                Me.AssignmentParams("@param_DepartmentCode") = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' The <field>ClassCode</field> of current Scheme.<br/>
    ''' </summary>
    ''' <value>Value of type String to be set to <field>ClassCode</field> of current Scheme.</value>
    ''' <returns>Value of type String from <field>ClassCode</field> of current Scheme.</returns>
    ''' <exception cref="NoCurrentSchemeHeaderException">
    ''' Thrown during Get/Set operation if called when <see cref="IsAffected">IsAffected</see> is True 
    ''' signifying that no fields can be read from the SchemeHeader table.
    ''' </exception>
    ''' <exception cref="Fennoren.ExpressionFoundException">
    ''' Thrown during the Set operation if this field has previously been assigned a value using 
    ''' direct assignment to Constants or indirect assignment to SQL Function values.
    ''' </exception>
    Public Property ClassCode() As String
        Get
            If IsAffected Then Throw New NoCurrentSchemeHeaderException
            Return m_ClassCode
        End Get
        Set(ByVal Value As String)
            If IsAffected Then
                Throw New NoCurrentSchemeHeaderException
            Else
                ' The same setter rules apply as for SchemeCode. The name strings must all read
                ' ClassCode to match the loaded column.
                If Me.ExpressionParams.ContainsKey("@param_ClassCode") Then Throw New ExpressionFoundException("ClassCode")
                m_ClassCode = Value : Me.DirtyFields("ClassCode") = "ClassCode"
                Me.AssignmentParams("@param_ClassCode") = Value
            End If
        End Set
    End Property


#End Region


#Region " Constructors "
    ''' <summary>
    ''' Protected constructor that provides new unassociated instance of GenericSchemeHeader connected to initialized database connection.
    ''' </summary>
    ''' <param name="Connection">
    ''' Initialized connection object used to connect to target database.
    ''' </param>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        ' Table is assigned only after MyBase.New returns, so any work the base constructor does
        ' runs before Table holds "SchemeHeader".
        MyBase.New(Connection, Transaction)
        ' This name appears in the missing-field message built in SetFieldValuesToFieldMembers.
        ' Both constructors must assign the same name.
        Me.Table = "SchemeHeader"
    End Sub

    ''' <summary>
    ''' Constructs instance of class GenericSchemeHeader 
    ''' by creating it's base <see cref="GenericWrapper">GenericWrapper</see> instance
    ''' with the <paramref name="Condition">SelectionCriteria</paramref> as SelectionCriteria.
    ''' </summary>
    ''' <param name="Condition">
    ''' WHERE clause that will used to fetch record(s) 
    ''' from the SchemeHeader table.
    ''' </param>
    ''' <param name="Connection">
    ''' <para>
    ''' Initialized connection object used to connect to target database.
    ''' </para>
    ''' </param>
    ''' <param name="Transaction">
    ''' Transaction object to be used in the associations.
    ''' <para>This parameter is Optional.</para>
    ''' </param>
    ''' <param name="IsLockRequired">
    ''' Boolean value that determines if any locks should be placed over the target database rows/tables.
    ''' <para>Default Value: False</para>
    ''' </param>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' Condition goes to the base as the WHERE clause for the fetch. Table is set only after
        ' the base constructor returns, so anything the base constructor does runs before Table
        ' names this table.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "SchemeHeader"
    End Sub

    ''' <summary>
    ''' Reads the values from the passed data reader to the field members of this instance.
    ''' </summary>
    ''' <param name="Reader">IDataReader instance to read values from.</param>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' Members are written directly here, so the IsAffected and ExpressionParams checks in the
        ' setters are skipped and nothing is added to DirtyFields or AssignmentParams. A freshly
        ' loaded record therefore has no field marked as changed.
        Try
            ' A NULL column leaves its member untouched. On a first load it keeps the type default
            ' (0, 0.0, False, Nothing for strings, DateTime.MinValue for dates). If the same
            ' instance is loaded again, it keeps the previous row's value instead.
            If Not Reader.IsDBNull(Reader.GetOrdinal("SchemeCode")) _
                Then m_SchemeCode = CInt(Reader.GetValue(Reader.GetOrdinal("SchemeCode")))
            ' CInt rounds a fractional value to the nearest even integer rather than truncating:
            ' 2.5 becomes 2 and 3.5 becomes 4. The same rule applies to every CInt read in this
            ' method.
            If Not Reader.IsDBNull(Reader.GetOrdinal("SchemeType")) _
                Then m_SchemeType = CInt(Reader.GetValue(Reader.GetOrdinal("SchemeType")))
            ' CDbl converts whatever numeric type the column holds to Double. The same applies to
            ' the counts and MRP bounds read below.
            If Not Reader.IsDBNull(Reader.GetOrdinal("SchemeValue")) _
                Then m_SchemeValue = CDbl(Reader.GetValue(Reader.GetOrdinal("SchemeValue")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("MasterType")) _
                Then m_MasterType = CInt(Reader.GetValue(Reader.GetOrdinal("MasterType")))
            ' A NULL MasterCode leaves Nothing in the member on a first load, not an empty string.
            ' The other string columns behave the same way.
            If Not Reader.IsDBNull(Reader.GetOrdinal("MasterCode")) _
                Then m_MasterCode = CStr(Reader.GetValue(Reader.GetOrdinal("MasterCode")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("OrderType")) _
                Then m_OrderType = CInt(Reader.GetValue(Reader.GetOrdinal("OrderType")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("OrderProductCount")) _
                Then m_OrderProductCount = CDbl(Reader.GetValue(Reader.GetOrdinal("OrderProductCount")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("OrderMRPMode")) _
                Then m_OrderMRPMode = CInt(Reader.GetValue(Reader.GetOrdinal("OrderMRPMode")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("FromMRP")) _
                Then m_FromMRP = CDbl(Reader.GetValue(Reader.GetOrdinal("FromMRP")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ToMRP")) _
                Then m_ToMRP = CDbl(Reader.GetValue(Reader.GetOrdinal("ToMRP")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeType")) _
                Then m_FreeType = CInt(Reader.GetValue(Reader.GetOrdinal("FreeType")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeProductCount")) _
                Then m_FreeProductCount = CDbl(Reader.GetValue(Reader.GetOrdinal("FreeProductCount")))
            ' CBool turns any non-zero number into True and zero into False.
            If Not Reader.IsDBNull(Reader.GetOrdinal("SchemeValidity")) _
                Then m_SchemeValidity = CBool(Reader.GetValue(Reader.GetOrdinal("SchemeValidity")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("SchemeMessage")) _
                Then m_SchemeMessage = CStr(Reader.GetValue(Reader.GetOrdinal("SchemeMessage")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("FromDate")) _
                Then m_FromDate = CDate(Reader.GetValue(Reader.GetOrdinal("FromDate")))
            ' After loading, a NULL ToDate cannot be told apart from DateTime.MinValue. The same
            ' holds for the other date columns.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ToDate")) _
                Then m_ToDate = CDate(Reader.GetValue(Reader.GetOrdinal("ToDate")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("MainProductCode")) _
                Then m_MainProductCode = CInt(Reader.GetValue(Reader.GetOrdinal("MainProductCode")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) _
                Then m_CreationDate = CDate(Reader.GetValue(Reader.GetOrdinal("CreationDate")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) _
                Then m_CreatedbyUser = CStr(Reader.GetValue(Reader.GetOrdinal("CreatedbyUser")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) _
                Then m_ModifiedDate = CDate(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) _
                Then m_ModifiedbyUser = CStr(Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser")))
            ' IsDeleted follows the same CBool rule as SchemeValidity: any non-zero stored value
            ' reads as True.
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsDeleted")) _
                Then m_IsDeleted = CBool(Reader.GetValue(Reader.GetOrdinal("IsDeleted")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("DepartmentCode")) _
                Then m_DepartmentCode = CInt(Reader.GetValue(Reader.GetOrdinal("DepartmentCode")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ClassCode")) _
                Then m_ClassCode = CStr(Reader.GetValue(Reader.GetOrdinal("ClassCode")))
        Catch ObjectName As IndexOutOfRangeException
            ' IDataReader.GetOrdinal raises IndexOutOfRangeException when a column is absent, so
            ' every column read above must be present in the result set. The exception message is
            ' used as the missing field name. The reader is closed before the new exception is
            ' thrown, so the caller cannot read from it afterwards; on success it is left open.
            Reader.Close() : Throw New ApplicationException("The Field " & ObjectName.Message & " does not exist in table " & Me.Table)
        Catch Ex As Exception
            ' Any other failure, such as a stored value the cast cannot convert, also closes the
            ' reader before the exception leaves this method.
            Reader.Close() : Throw Ex
        End Try
    End Sub

#End Region

End Class
