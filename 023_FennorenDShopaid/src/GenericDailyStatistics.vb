''' <summary>
''' Maps one row of the DailyStatistics table onto a MustInherit wrapper: each column has a private
''' field, a public property and a matching read in SetFieldValuesToFieldMembers. A derived class
''' calls one of the two Protected constructors, which pass the connection, optional transaction,
''' optional condition and lock flag to Fennoren.GenericWrapper and then set Table.
''' SetFieldValuesToFieldMembers copies an already positioned IDataReader row into the fields,
''' skipping NULL columns and closing the reader before any error leaves it. Getters return the
''' fields, while setters write the field and record the column in the inherited DirtyFields and
''' AssignmentParams collections, refusing any column that already has an ExpressionParams entry.
''' All getters and setters throw NoCurrentDailyStatisticsException while the inherited IsAffected
''' flag is True, and because the class is Serializable, these value-type fields belong to its
''' serialized state, which also needs the base class to be serializable.
''' </summary>
<Serializable()>
Public MustInherit Class GenericDailyStatistics
    Inherits Fennoren.GenericWrapper
#Region "Field Members"
    ''' <summary>
    ''' Each field is the column name with an m_ prefix. Column names are also written out as
    ''' strings in every property and in SetFieldValuesToFieldMembers, so renaming a field alone
    ''' changes nothing on the database side.
    ''' </summary>
    Private m_TransactionDate As System.DateTime
    ''' <summary>
    ''' Counts are Int32 and the amounts beside them are Double, so each column pair has one
    ''' whole-number and one floating-point field, and the loader converts every column to the type
    ''' of its own field.
    ''' </summary>
    Private m_BillCount As System.Int32
    Private m_BillValue As System.Double
    Private m_CashBillCount As System.Int32
    Private m_CashBillValue As System.Double
    Private m_CreditBillCount As System.Int32
    Private m_CreditBillValue As System.Double
    Private m_CardBillCount As System.Int32
    Private m_CardBillValue As System.Double
    Private m_CouponBillCount As System.Int32
    Private m_CouponBillValue As System.Double
    ''' <summary>
    ''' From here on, each field is written only by its own property setter and by
    ''' SetFieldValuesToFieldMembers, and no member of this class reads one field to compute
    ''' another.
    ''' </summary>
    Private m_CCNCount As System.Int32
    Private m_CCNValue As System.Double
    Private m_SalesReturnCount As System.Int32
    Private m_SalesReturnValue As System.Double
    Private m_SalesReturnInAccCount As System.Int32
    Private m_SalesReturnInAccValue As System.Double
    Private m_SalesReturnInBillCount As System.Int32
    Private m_SalesReturnInBillValue As System.Double
    Private m_CustomerDCCount As System.Int32
    Private m_CustomerDCValue As System.Double
    Private m_CancelledBillCount As System.Int32
    Private m_CancelledBillValue As System.Double
    Private m_CancelledSalesReturnCount As System.Int32
    Private m_CancelledSalesReturnValue As System.Double
    Private m_CancelledCustomerDCCount As System.Int32
    Private m_CancelledCustomerDCValue As System.Double
    Private m_PendingCCNCount As System.Int32
    Private m_PendingCCNValue As System.Double
    ''' <summary>
    ''' The purchase fields use the same layout as the sales fields above, one Int32 count and one
    ''' Double value per column pair, each loaded and saved under its own name.
    ''' </summary>
    Private m_PurchaseCount As System.Int32
    Private m_PurchaseValue As System.Double
    Private m_CashPurchaseCount As System.Int32
    Private m_CashPurchaseValue As System.Double
    Private m_CreditPurchaseCount As System.Int32
    Private m_CreditPurchaseValue As System.Double
    Private m_PurchaseReturnCount As System.Int32
    Private m_PurchaseReturnValue As System.Double
    Private m_PurchaseReturnInAccCount As System.Int32
    Private m_PurchaseReturnInAccValue As System.Double
    Private m_PurchaseReturnBillcount As System.Int32
    Private m_PurchaseReturnBillValue As System.Double
    Private m_SupplierDcCount As System.Int32
    Private m_SupplierDcValue As System.Double
    Private m_CancelledPurchaseCount As System.Int32
    Private m_CancelledPurchaseValue As System.Double
    Private m_CancelledPurchaseReturnCount As System.Int32
    Private m_CancelledPurchaseReturnValue As System.Double
    Private m_CancelledSupplierDCCount As System.Int32
    Private m_CancelledSupplierDCValue As System.Double
    ''' <summary>
    ''' CCreditNote, CDebitNote, SCreditNote and SDebitNote are four separate pairs, and none of
    ''' them shares a field, a DirtyFields key or a parameter key with another.
    ''' </summary>
    Private m_CCreditNoteCount As System.Int32
    Private m_CCreditNoteValue As System.Double
    Private m_CDebitNoteCount As System.Int32
    Private m_CDebitNoteValue As System.Double
    ''' <summary>
    ''' CExcess, CShortage and ReceiptDiscount hold amounts only and have no matching count
    ''' field.
    ''' </summary>
    Private m_CExcess As System.Double
    Private m_CShortage As System.Double
    Private m_ReceiptDiscount As System.Double
    ''' <summary>
    ''' The receipt count and value fields follow the three single amounts above and go back to the
    ''' count-and-value pairing used elsewhere in the class.
    ''' </summary>
    Private m_ReceiptCount As System.Int32
    Private m_ReceiptValue As System.Double
    Private m_CashReceiptCount As System.Int32
    Private m_CashReceiptValue As System.Double
    Private m_ChequeReceiptCount As System.Int32
    Private m_ChequeReceiptValue As System.Double
    Private m_CRefundCount As System.Int32
    Private m_CRefundValue As System.Double
    Private m_CChequeDepositedCount As System.Int32
    Private m_CChequeDepositedValue As System.Double
    Private m_CBouncedChequesCount As System.Int32
    Private m_CBouncedChequesValue As System.Double
    Private m_CAdvanceChequeCount As System.Int32
    Private m_CAdvanceChequeValue As System.Double
    Private m_CPostdatedChequeCount As System.Int32
    Private m_CPostdatedChequeValue As System.Double
    Private m_SCreditNoteCount As System.Int32
    Private m_SCreditNoteValue As System.Double
    Private m_SDebitNoteCount As System.Int32
    Private m_SDebitNoteValue As System.Double
    Private m_SExcess As System.Double
    Private m_SShortage As System.Double
    Private m_PaymentDiscount As System.Double
    ''' <summary>
    ''' The payment fields mirror the receipt fields in layout but are independent columns with
    ''' their own keys and their own reads in the loader.
    ''' </summary>
    Private m_PaymentCount As System.Int32
    Private m_PaymentValue As System.Double
    Private m_CashPaymentCount As System.Int32
    Private m_CashPaymentValue As System.Double
    Private m_ChequePaymentCount As System.Int32
    Private m_ChequePaymentValue As System.Double
    Private m_SBouncedChequesCount As System.Int32
    Private m_SBouncedChequesValue As System.Double
    Private m_SAdvancedChequeCount As System.Int32
    Private m_SAdvancedChequeValue As System.Double
    Private m_SPostdatedChequeCount As System.Int32
    Private m_SPostdatedChequeValue As System.Double
    ''' <summary>
    ''' Stock quantities are Double rather than Int32, so fractional quantities load and save
    ''' without rounding.
    ''' </summary>
    Private m_Stock As System.Double
    ''' <summary>
    ''' Temporarystock is a Double quantity like m_Stock and keeps any fraction the column holds,
    ''' for example 12.25 loads and saves as 12.25.
    ''' </summary>
    Private m_Temporarystock As System.Double
    Private m_TempStockValueatItemCost As System.Double
    Private m_FreeStock As System.Double
    Private m_StockValueAtGross_ItemCost As System.Double
    Private m_StockValueAtVat_itemCost As System.Double
    Private m_StockValueAtNet_ItemCost As System.Double
    Private m_StockValueAtGross_PPrice As System.Double
    Private m_StockValueAtVat_PPrice As System.Double
    Private m_StockValueAtNet_PPrice As System.Double
    Private m_FreeStockValueAtGross_ItemCost As System.Double
    Private m_FreeStockValueAtVat_itemCost As System.Double
    Private m_FreeStockValueAtNet_ItemCost As System.Double
    Private m_FreeStockValueAtGross_PPrice As System.Double
    Private m_FreeStockValueAtVat_PPrice As System.Double
    Private m_FreeStockValueAtNet_PPrice As System.Double
    ''' <summary>
    ''' Targets and closing balances are single amounts with no count beside them.
    ''' </summary>
    Private m_TotalTarget As System.Double
    ''' <summary>
    ''' CashTarget sits beside TotalTarget as a separate Double, and neither field is read when the
    ''' other is set or loaded.
    ''' </summary>
    Private m_CashTarget As System.Double
    Private m_CClosingBalance As System.Double
    Private m_SClosingBalance As System.Double
#End Region
#Region "Field Property Methods"


    ''' <summary>
    ''' The date of the summary row. Like every property here, it reads the private field filled
    ''' by SetFieldValuesToFieldMembers and does not go back to the database.
    ''' </summary>
    Public Property TransactionDate() As System.DateTime
        Get
            ' Every getter and setter in this class throws NoCurrentDailyStatisticsException
            ' while IsAffected is True, instead of reading or writing the field.
            If Not IsAffected Then
                ' Before any load or set, this returns DateTime.MinValue, the default for the
                ' field, because nothing in this class initialises it.
                Return m_TransactionDate
            Else
                ' The getter's exception is created with no arguments, so unlike
                ' ExpressionFoundException it does not say which column was being read.
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.DateTime)
            ' The IsAffected check comes first. While it is True, neither the expression check
            ' nor any of the three updates runs.
            If Not IsAffected Then
                ' A plain value is refused while ExpressionParams holds an entry under the
                ' same "@param_" name. The exception is thrown before anything changes, so the
                ' field, DirtyFields and AssignmentParams all stay as they were.
                If ExpressionParams.ContainsKey("@param_TransactionDate") Then
                    ' The exception receives the bare column name, without the @param_ prefix that
                    ' the key tested just above carries.
                    Throw New Fennoren.ExpressionFoundException("TransactionDate")
                Else
                    ' The three updates belong together: the field serves later reads,
                    ' DirtyFields records which column changed, and AssignmentParams carries
                    ' the value. If one name is changed without the others, they fall out of
                    ' step.
                    m_TransactionDate = Value
                    ' The key and the value are both the column name, spelled exactly as in
                    ' DailyStatistics and as read in SetFieldValuesToFieldMembers.
                    DirtyFields("TransactionDate") = "TransactionDate"
                    ' The key is "@param_" followed by the column name, the same key tested in
                    ' ExpressionParams above. No comparison with the old value is made, so
                    ' assigning the current value again still marks the column dirty and
                    ' queues it.
                    AssignmentParams("@param_TransactionDate") = Value
                End If
            Else
                ' The setter raises the same exception type as the getter, so a caller cannot tell
                ' from the type alone whether a read or a write was refused.
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' No check ties this count to the sum of CashBillCount, CreditBillCount, CardBillCount and
    ''' CouponBillCount. Each of them is set, marked dirty and saved on its own.
    ''' </summary>
    Public Property BillCount() As System.Int32
        Get
            ' IsAffected is read again on each access, so the same object can return a count on
            ' one call and throw on the next without any member of this class running in between.
            If Not IsAffected Then
                ' After a load that found BillCount 17, this returns 17. Before any load or set it
                ' returns 0, the Int32 default, because the field has no initialiser.
                Return m_BillCount
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Int32)
            If Not IsAffected Then
                ' The key is written out as a literal rather than built from the property name, so
                ' renaming the property leaves the guarded key, and the column it refers to,
                ' unchanged.
                If ExpressionParams.ContainsKey("@param_BillCount") Then
                    Throw New Fennoren.ExpressionFoundException("BillCount")
                Else
                    ' The field is written before either collection, so if one of the next two
                    ' lines threw, the getter would already return the new count with nothing
                    ' recorded as dirty.
                    m_BillCount = Value
                    DirtyFields("BillCount") = "BillCount"
                    ' For example, BillCount = 25 queues 25 under @param_BillCount, while the
                    ' field and the DirtyFields entry record the same change for reading back and
                    ' for listing changed columns.
                    AssignmentParams("@param_BillCount") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Paired with BillCount by name only. Setting one neither updates nor checks the other, so
    ''' a caller changing both must set both.
    ''' </summary>
    Public Property BillValue() As System.Double
        Get
            ' The getter never looks at ExpressionParams, so while an expression is queued for
            ' BillValue this still returns the amount last loaded or set, not the result of that
            ' expression.
            If Not IsAffected Then
                Return m_BillValue
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BillValue") Then
                    Throw New Fennoren.ExpressionFoundException("BillValue")
                Else
                    ' Amounts above 9007199254740992 cannot be held to the unit in a Double, so
                    ' assigning 9007199254740993 leaves 9007199254740992 in the field and in the
                    ' queued parameter.
                    m_BillValue = Value
                    DirtyFields("BillValue") = "BillValue"
                    ' Setting BillValue to 0.1 + 0.2 queues 0.30000000000000004, the Double result
                    ' of that sum, not 0.3.
                    AssignmentParams("@param_BillValue") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Set independently of BillCount. For example, raising this from 3 to 4 leaves BillCount
    ''' unchanged and marks only CashBillCount dirty.
    ''' </summary>
    Public Property CashBillCount() As System.Int32
        Get
            If Not IsAffected Then
                ' With CashBillCount 3, CreditBillCount 2, CardBillCount 1 and CouponBillCount 0
                ' loaded, this returns 3 whatever BillCount holds, even when BillCount is not 6.
                Return m_CashBillCount
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Int32)
            If Not IsAffected Then
                ' Only @param_CashBillCount is tested, so an expression queued for CashBillValue
                ' or for BillCount does not stop this count from being set.
                If ExpressionParams.ContainsKey("@param_CashBillCount") Then
                    Throw New Fennoren.ExpressionFoundException("CashBillCount")
                Else
                    m_CashBillCount = Value
                    DirtyFields("CashBillCount") = "CashBillCount"
                    ' If SetFieldValuesToFieldMembers runs after CashBillCount = 3 and loads 5,
                    ' the getter returns 5 while @param_CashBillCount still holds 3, because the
                    ' loader leaves this collection alone.
                    AssignmentParams("@param_CashBillCount") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Only CashBillValue is marked dirty here. BillValue is not recalculated from the cash,
    ''' credit, card and coupon amounts.
    ''' </summary>
    Public Property CashBillValue() As System.Double
        Get
            If Not IsAffected Then
                ' Returns whichever of the last load or the last set came later, because both
                ' write m_CashBillValue directly and neither records which one did.
                Return m_CashBillValue
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Double)
            If Not IsAffected Then
                ' This setter never removes @param_CashBillValue from ExpressionParams, so once an
                ' expression is queued here every plain assignment keeps throwing until something
                ' outside this setter removes the key.
                If ExpressionParams.ContainsKey("@param_CashBillValue") Then
                    Throw New Fennoren.ExpressionFoundException("CashBillValue")
                Else
                    m_CashBillValue = Value
                    DirtyFields("CashBillValue") = "CashBillValue"
                    ' CashBillValue = 450.75 queues 450.75 under @param_CashBillValue and leaves
                    ' the CashBillValue entry in DirtyFields holding the column name itself.
                    AssignmentParams("@param_CashBillValue") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The setter has no range check, so a negative count or zero is stored and saved as given.
    ''' </summary>
    Public Property CreditBillCount() As System.Int32
        Get
            If Not IsAffected Then
                ' If this was set to 4 and a later load finds the CreditBillCount column NULL, the
                ' getter still returns 4, because the loader skips NULL columns and does not reset
                ' the field.
                Return m_CreditBillCount
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Int32)
            If Not IsAffected Then
                ' Only an entry under @param_CreditBillCount blocks this setter. An expression
                ' stored for CreditBillValue or BillCount leaves this count open to plain values.
                If ExpressionParams.ContainsKey("@param_CreditBillCount") Then
                    Throw New Fennoren.ExpressionFoundException("CreditBillCount")
                Else
                    m_CreditBillCount = Value
                    DirtyFields("CreditBillCount") = "CreditBillCount"
                    ' Int32.MaxValue, 2147483647, is accepted and queued as given, since the Int32
                    ' parameter type is the only limit on the range.
                    AssignmentParams("@param_CreditBillCount") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' A zero assigned here is saved as zero. The Double type has no way to express NULL
    ''' through this property.
    ''' </summary>
    Public Property CreditBillValue() As System.Double
        Get
            If Not IsAffected Then
                ' A column value of 1200.5 loads and returns exactly, because halves are exact in
                ' binary, while 1200.1 is held only as its nearest Double.
                Return m_CreditBillValue
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreditBillValue") Then
                    ' The name passed to the exception and the key tested above differ only by the
                    ' @param_ prefix, so both must be changed together if the column is renamed.
                    Throw New Fennoren.ExpressionFoundException("CreditBillValue")
                Else
                    m_CreditBillValue = Value
                    DirtyFields("CreditBillValue") = "CreditBillValue"
                    ' Assigning -75.25 queues -75.25 unchanged, since nothing between Value and
                    ' this entry alters its sign or scale.
                    AssignmentParams("@param_CreditBillValue") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' After a set, the getter returns the new value at once, before anything is saved.
    ''' </summary>
    Public Property CardBillCount() As System.Int32
        Get
            If Not IsAffected Then
                Return m_CardBillCount
            Else
                ' The exception here takes no arguments, so its message cannot name CardBillCount
                ' as the column whose read was refused.
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Int32)
            If Not IsAffected Then
                ' Once @param_CardBillCount is in ExpressionParams, every plain set of this count
                ' throws, and nothing in this class takes the key out again.
                If ExpressionParams.ContainsKey("@param_CardBillCount") Then
                    Throw New Fennoren.ExpressionFoundException("CardBillCount")
                Else
                    ' The field changes before DirtyFields and AssignmentParams, so an exception
                    ' from either collection would leave the getter showing the new count with
                    ' nothing queued for saving.
                    m_CardBillCount = Value
                    DirtyFields("CardBillCount") = "CardBillCount"
                    AssignmentParams("@param_CardBillCount") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' NaN and infinity pass the setter unchecked, since no validation is made on the Double.
    ''' </summary>
    Public Property CardBillValue() As System.Double
        Get
            If Not IsAffected Then
                ' Returns 0.0 until a row is loaded or a value is set, since the Double field
                ' starts at its default.
                Return m_CardBillValue
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Double)
            If Not IsAffected Then
                ' The ContainsKey test runs before the field is touched, so when an expression is
                ' already queued for CardBillValue the previous amount stays readable through the
                ' getter.
                If ExpressionParams.ContainsKey("@param_CardBillValue") Then
                    Throw New Fennoren.ExpressionFoundException("CardBillValue")
                Else
                    m_CardBillValue = Value
                    DirtyFields("CardBillValue") = "CardBillValue"
                    ' CardBillValue = 999.99 queues the Double nearest to 999.99, the same Double
                    ' the getter now returns, so reading back and saving see one value.
                    AssignmentParams("@param_CardBillValue") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' When the column was NULL on load, this reads as 0 on a new object. That cannot be told
    ''' apart from a stored zero.
    ''' </summary>
    Public Property CouponBillCount() As System.Int32
        Get
            If Not IsAffected Then
                ' A column value of 6.5 loads here as 6 and 7.5 as 8, because the implicit
                ' conversion to Int32 rounds a half to its even neighbour.
                Return m_CouponBillCount
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Int32)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CouponBillCount") Then
                    ' The argument names the property's column as plain text, so a caller that
                    ' catches ExpressionFoundException can tell it was CouponBillCount, not
                    ' CouponBillValue, that has an expression.
                    Throw New Fennoren.ExpressionFoundException("CouponBillCount")
                Else
                    m_CouponBillCount = Value
                    DirtyFields("CouponBillCount") = "CouponBillCount"
                    ' CouponBillCount = 0 queues 0 under @param_CouponBillCount like any other
                    ' count, so zero is a real assignment here and not a way to leave the column
                    ' out.
                    AssignmentParams("@param_CouponBillCount") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The ExpressionFoundException thrown by this setter carries the column name text
    ''' CouponBillValue.
    ''' </summary>
    Public Property CouponBillValue() As System.Double
        Get
            If Not IsAffected Then
                ' Reading this while an expression is queued for CouponBillValue returns the
                ' stored Double, because the getter checks only IsAffected.
                Return m_CouponBillValue
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Double)
            If Not IsAffected Then
                ' Blocking works per key: @param_CouponBillValue here and @param_CouponBillCount
                ' for the count, so the two halves of the pair can be in different states.
                If ExpressionParams.ContainsKey("@param_CouponBillValue") Then
                    Throw New Fennoren.ExpressionFoundException("CouponBillValue")
                Else
                    m_CouponBillValue = Value
                    DirtyFields("CouponBillValue") = "CouponBillValue"
                    ' Passing an Integer such as 25 widens it to the Double 25.0 before the setter
                    ' runs, so 25.0 is what gets queued under @param_CouponBillValue.
                    AssignmentParams("@param_CouponBillValue") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' CCNCount and CCNValue form a count and amount pair. Neither is derived from the other.
    ''' </summary>
    Public Property CCNCount() As System.Int32
        Get
            ' The IsAffected test guards only the read. A getter that succeeds changes nothing in
            ' DirtyFields or AssignmentParams, so reading a property never marks it for saving.
            If Not IsAffected Then
                ' Returns whichever of the last load or the last set came later, since both write
                ' m_CCNCount and neither records which one did.
                Return m_CCNCount
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Int32)
            If Not IsAffected Then
                ' CCNCount and PendingCCNCount are checked under different keys, so an expression
                ' for one does not block plain values for the other.
                If ExpressionParams.ContainsKey("@param_CCNCount") Then
                    Throw New Fennoren.ExpressionFoundException("CCNCount")
                Else
                    m_CCNCount = Value
                    DirtyFields("CCNCount") = "CCNCount"
                    ' After CCNCount = 12, DirtyFields holds the pair CCNCount and CCNCount, the
                    ' same text on both sides of the entry, as every setter in this class does.
                    AssignmentParams("@param_CCNCount") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Read as Double, so a Decimal column value is held as its nearest Double.
    ''' </summary>
    Public Property CCNValue() As System.Double
        Get
            If Not IsAffected Then
                ' A CCNValue column of type Single holding 0.1 loads here as 0.10000000149011612,
                ' because widening keeps the Single's binary value rather than its decimal form.
                Return m_CCNValue
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Double)
            If Not IsAffected Then
                ' The key differs from the one tested in the CCNCount setter only in its last
                ' word, so a typing slip between Count and Value would guard the wrong column.
                If ExpressionParams.ContainsKey("@param_CCNValue") Then
                    Throw New Fennoren.ExpressionFoundException("CCNValue")
                Else
                    m_CCNValue = Value
                    DirtyFields("CCNValue") = "CCNValue"
                    ' For example, CCNValue = 310.4 queues 310.4 under @param_CCNValue and leaves
                    ' any earlier @param_CCNCount entry as it was.
                    AssignmentParams("@param_CCNValue") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Not linked to SalesReturnInAccCount or SalesReturnInBillCount. The three counts are
    ''' stored separately, with no sum enforced.
    ''' </summary>
    Public Property SalesReturnCount() As System.Int32
        Get
            If Not IsAffected Then
                ' A load that finds SalesReturnCount NULL leaves this returning the value from the
                ' previous load or set, or 0 on a new object.
                Return m_SalesReturnCount
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Int32)
            If Not IsAffected Then
                ' The setter checks the key even when Value equals the current field, so
                ' re-assigning the loaded count still throws while an expression is queued.
                If ExpressionParams.ContainsKey("@param_SalesReturnCount") Then
                    Throw New Fennoren.ExpressionFoundException("SalesReturnCount")
                Else
                    m_SalesReturnCount = Value
                    DirtyFields("SalesReturnCount") = "SalesReturnCount"
                    ' SalesReturnCount = 8 queues 8, while SalesReturnInAccCount and
                    ' SalesReturnInBillCount keep whatever entries, if any, their own setters
                    ' left.
                    AssignmentParams("@param_SalesReturnCount") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Setting this leaves SalesReturnInAccValue and SalesReturnInBillValue as they were.
    ''' </summary>
    Public Property SalesReturnValue() As System.Double
        Get
            If Not IsAffected Then
                ' The getter returns the Double without rounding, so an amount built up from many
                ' small additions elsewhere is returned with whatever binary error it carries.
                Return m_SalesReturnValue
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Double)
            If Not IsAffected Then
                ' The exception is thrown before any assignment, so an expression already queued
                ' for SalesReturnValue stays the only pending change for that column.
                If ExpressionParams.ContainsKey("@param_SalesReturnValue") Then
                    Throw New Fennoren.ExpressionFoundException("SalesReturnValue")
                Else
                    m_SalesReturnValue = Value
                    DirtyFields("SalesReturnValue") = "SalesReturnValue"
                    ' For example, 0.1 added ten times gives 0.9999999999999999, and assigning
                    ' that result queues 0.9999999999999999, not 1.
                    AssignmentParams("@param_SalesReturnValue") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The InAcc pair and the InBill pair each match their own column names exactly. Keep their
    ''' spelling in step with DailyStatistics.
    ''' </summary>
    Public Property SalesReturnInAccCount() As System.Int32
        Get
            If Not IsAffected Then
                ' Returns 0 on a new object until a load or set; a NULL column on that first load
                ' keeps the 0.
                Return m_SalesReturnInAccCount
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Int32)
            If Not IsAffected Then
                ' The InAcc key here and the InBill key further down are separate entries, so an
                ' expression on either leaves the other settable.
                If ExpressionParams.ContainsKey("@param_SalesReturnInAccCount") Then
                    Throw New Fennoren.ExpressionFoundException("SalesReturnInAccCount")
                Else
                    m_SalesReturnInAccCount = Value
                    DirtyFields("SalesReturnInAccCount") = "SalesReturnInAccCount"
                    ' If the object is reloaded after SalesReturnInAccCount = 2, the field takes
                    ' the loaded count while @param_SalesReturnInAccCount still holds 2.
                    AssignmentParams("@param_SalesReturnInAccCount") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Assigning the same amount twice marks the column dirty twice over with one key. The
    ''' value sent is always the most recent one assigned.
    ''' </summary>
    Public Property SalesReturnInAccValue() As System.Double
        Get
            If Not IsAffected Then
                ' Returns the amount from the last load or set, so a value set here and not yet
                ' saved is what later code in the same object sees.
                Return m_SalesReturnInAccValue
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Double)
            If Not IsAffected Then
                ' Only @param_SalesReturnInAccValue blocks this setter; the count's key does not,
                ' so the count and the amount can be in different states.
                If ExpressionParams.ContainsKey("@param_SalesReturnInAccValue") Then
                    Throw New Fennoren.ExpressionFoundException("SalesReturnInAccValue")
                Else
                    m_SalesReturnInAccValue = Value
                    DirtyFields("SalesReturnInAccValue") = "SalesReturnInAccValue"
                    ' SalesReturnInAccValue = 150.5 queues 150.5 under the @param_ key, with the
                    ' column spelled InAcc exactly as in the DirtyFields entry above.
                    AssignmentParams("@param_SalesReturnInAccValue") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' If the column holds a value above 2147483647, loading fails with OverflowException
    ''' before this property can be read.
    ''' </summary>
    Public Property SalesReturnInBillCount() As System.Int32
        Get
            If Not IsAffected Then
                ' Reads return the Int32 field only, so this never shows a value that exceeded the
                ' Int32 range; such a row fails to load instead.
                Return m_SalesReturnInBillCount
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Int32)
            If Not IsAffected Then
                ' The key is matched as the literal @param_SalesReturnInBillCount, with no
                ' connection to how the property or field is named.
                If ExpressionParams.ContainsKey("@param_SalesReturnInBillCount") Then
                    Throw New Fennoren.ExpressionFoundException("SalesReturnInBillCount")
                Else
                    m_SalesReturnInBillCount = Value
                    DirtyFields("SalesReturnInBillCount") = "SalesReturnInBillCount"
                    ' SalesReturnInBillCount = 4 queues 4, and the DirtyFields entry written just
                    ' above uses the same spelling without the prefix.
                    AssignmentParams("@param_SalesReturnInBillCount") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes go to the field only. Nothing here reaches the database until the base
    ''' class saves AssignmentParams.
    ''' </summary>
    Public Property SalesReturnInBillValue() As System.Double
        Get
            If Not IsAffected Then
                ' After a set, this returns the new amount even though no save has happened, and a
                ' reload replaces it with the loaded one.
                Return m_SalesReturnInBillValue
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Double)
            If Not IsAffected Then
                ' While the key is present, this setter throws for every plain value, including 0,
                ' so zero cannot be used to clear an expression.
                If ExpressionParams.ContainsKey("@param_SalesReturnInBillValue") Then
                    Throw New Fennoren.ExpressionFoundException("SalesReturnInBillValue")
                Else
                    m_SalesReturnInBillValue = Value
                    DirtyFields("SalesReturnInBillValue") = "SalesReturnInBillValue"
                    ' SalesReturnInBillValue = 88.25 queues 88.25; the field and the parameter
                    ' hold the same Double.
                    AssignmentParams("@param_SalesReturnInBillValue") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' CustomerDCCount and CustomerDCValue are a count and amount pair, each set on its own.
    ''' </summary>
    Public Property CustomerDCCount() As System.Int32
        Get
            If Not IsAffected Then
                ' Returns 0 on a new object until a load or set reaches it.
                Return m_CustomerDCCount
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Int32)
            If Not IsAffected Then
                ' An expression queued for CancelledCustomerDCCount does not block this key, and
                ' this one does not block that.
                If ExpressionParams.ContainsKey("@param_CustomerDCCount") Then
                    Throw New Fennoren.ExpressionFoundException("CustomerDCCount")
                Else
                    m_CustomerDCCount = Value
                    DirtyFields("CustomerDCCount") = "CustomerDCCount"
                    ' CustomerDCCount = 6 queues 6 under @param_CustomerDCCount, with CustomerDC
                    ' written in capitals in every string of this setter.
                    AssignmentParams("@param_CustomerDCCount") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' No range check is made, so a negative amount is accepted and queued for saving.
    ''' </summary>
    Public Property CustomerDCValue() As System.Double
        Get
            If Not IsAffected Then
                ' The getter does not look at ExpressionParams, so while an expression is queued
                ' for this column it still returns the stored amount.
                Return m_CustomerDCValue
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Double)
            If Not IsAffected Then
                ' The exception is raised before the field changes, so a refused set leaves the
                ' getter returning the earlier amount.
                If ExpressionParams.ContainsKey("@param_CustomerDCValue") Then
                    Throw New Fennoren.ExpressionFoundException("CustomerDCValue")
                Else
                    m_CustomerDCValue = Value
                    DirtyFields("CustomerDCValue") = "CustomerDCValue"
                    ' CustomerDCValue = 1000 queues 1000.0, since the value reaches this line
                    ' already as a Double.
                    AssignmentParams("@param_CustomerDCValue") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Cancelled bills are kept in their own columns. Changing this does not reduce BillCount.
    ''' </summary>
    Public Property CancelledBillCount() As System.Int32
        Get
            If Not IsAffected Then
                ' IsAffected is read on every call, so this getter can start throwing between two
                ' reads without any setter in this class having run.
                Return m_CancelledBillCount
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Int32)
            If Not IsAffected Then
                ' Only this column's key is consulted; an expression queued for BillCount leaves
                ' CancelledBillCount open to plain values.
                If ExpressionParams.ContainsKey("@param_CancelledBillCount") Then
                    Throw New Fennoren.ExpressionFoundException("CancelledBillCount")
                Else
                    m_CancelledBillCount = Value
                    DirtyFields("CancelledBillCount") = "CancelledBillCount"
                    ' CancelledBillCount = 1 queues 1 under @param_CancelledBillCount, separately
                    ' from any pending BillCount entry.
                    AssignmentParams("@param_CancelledBillCount") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Independent of BillValue. Cancelling is not reflected in BillValue by anything in this
    ''' class.
    ''' </summary>
    Public Property CancelledBillValue() As System.Double
        Get
            If Not IsAffected Then
                ' Returns the value from the last load or set, whichever came later, since both
                ' write this field directly.
                Return m_CancelledBillValue
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Double)
            If Not IsAffected Then
                ' The setter never takes @param_CancelledBillValue out of ExpressionParams, so a
                ' refused set stays refused until the key is removed elsewhere.
                If ExpressionParams.ContainsKey("@param_CancelledBillValue") Then
                    Throw New Fennoren.ExpressionFoundException("CancelledBillValue")
                Else
                    m_CancelledBillValue = Value
                    DirtyFields("CancelledBillValue") = "CancelledBillValue"
                    ' For example, CancelledBillValue = 199.99 queues the nearest Double to
                    ' 199.99, the same value the getter returns.
                    AssignmentParams("@param_CancelledBillValue") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Separate from SalesReturnCount. Each is set and saved on its own.
    ''' </summary>
    Public Property CancelledSalesReturnCount() As System.Int32
        Get
            If Not IsAffected Then
                ' A NULL column on reload keeps the earlier count here instead of resetting it to
                ' 0.
                Return m_CancelledSalesReturnCount
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Int32)
            If Not IsAffected Then
                ' The key text spells out the full column name, CancelledSalesReturnCount, so a
                ' shortened spelling would check a different entry.
                If ExpressionParams.ContainsKey("@param_CancelledSalesReturnCount") Then
                    Throw New Fennoren.ExpressionFoundException("CancelledSalesReturnCount")
                Else
                    m_CancelledSalesReturnCount = Value
                    DirtyFields("CancelledSalesReturnCount") = "CancelledSalesReturnCount"
                    ' CancelledSalesReturnCount = 2 queues 2, while SalesReturnCount keeps
                    ' whatever entry its own setter made.
                    AssignmentParams("@param_CancelledSalesReturnCount") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Separate from SalesReturnValue, with no adjustment between them.
    ''' </summary>
    Public Property CancelledSalesReturnValue() As System.Double
        Get
            If Not IsAffected Then
                ' Returns 0.0 on a new object until something is loaded or set.
                Return m_CancelledSalesReturnValue
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Double)
            If Not IsAffected Then
                ' Tested before the field is touched, so an expression already queued for this
                ' column cannot be overwritten with a plain amount by this setter.
                If ExpressionParams.ContainsKey("@param_CancelledSalesReturnValue") Then
                    Throw New Fennoren.ExpressionFoundException("CancelledSalesReturnValue")
                Else
                    m_CancelledSalesReturnValue = Value
                    DirtyFields("CancelledSalesReturnValue") = "CancelledSalesReturnValue"
                    ' Assigning 1 / 3 queues 0.3333333333333333, the Double nearest to one third.
                    AssignmentParams("@param_CancelledSalesReturnValue") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Separate from CustomerDCCount, with no link enforced.
    ''' </summary>
    Public Property CancelledCustomerDCCount() As System.Int32
        Get
            If Not IsAffected Then
                ' The getter returns the Int32 field and nothing else; the matching
                ' CustomerDCCount is read by its own property.
                Return m_CancelledCustomerDCCount
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Int32)
            If Not IsAffected Then
                ' Only @param_CancelledCustomerDCCount is tested here, not the key of
                ' CustomerDCCount.
                If ExpressionParams.ContainsKey("@param_CancelledCustomerDCCount") Then
                    Throw New Fennoren.ExpressionFoundException("CancelledCustomerDCCount")
                Else
                    m_CancelledCustomerDCCount = Value
                    DirtyFields("CancelledCustomerDCCount") = "CancelledCustomerDCCount"
                    ' CancelledCustomerDCCount = 3 queues 3, spelled with capital DC as in the
                    ' column and the loader.
                    AssignmentParams("@param_CancelledCustomerDCCount") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Separate from CustomerDCValue, with no link enforced.
    ''' </summary>
    Public Property CancelledCustomerDCValue() As System.Double
        Get
            If Not IsAffected Then
                ' After a set, this returns the new amount before any save, and a reload replaces
                ' it with the loaded value.
                Return m_CancelledCustomerDCValue
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Double)
            If Not IsAffected Then
                ' The key and the exception argument differ only by the @param_ prefix, and both
                ' must change with the column name.
                If ExpressionParams.ContainsKey("@param_CancelledCustomerDCValue") Then
                    Throw New Fennoren.ExpressionFoundException("CancelledCustomerDCValue")
                Else
                    m_CancelledCustomerDCValue = Value
                    DirtyFields("CancelledCustomerDCValue") = "CancelledCustomerDCValue"
                    ' CancelledCustomerDCValue = 45.5 queues 45.5, a value that is exact in
                    ' binary.
                    AssignmentParams("@param_CancelledCustomerDCValue") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' PendingCCNCount is not derived from CCNCount. Both are plain stored counts.
    ''' </summary>
    Public Property PendingCCNCount() As System.Int32
        Get
            If Not IsAffected Then
                ' Returns 0 on a new object until a load or set.
                Return m_PendingCCNCount
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Int32)
            If Not IsAffected Then
                ' An expression on CCNCount does not block this key, and one here does not block
                ' that.
                If ExpressionParams.ContainsKey("@param_PendingCCNCount") Then
                    Throw New Fennoren.ExpressionFoundException("PendingCCNCount")
                Else
                    m_PendingCCNCount = Value
                    DirtyFields("PendingCCNCount") = "PendingCCNCount"
                    ' PendingCCNCount = 5 queues 5 under @param_PendingCCNCount and adds
                    ' PendingCCNCount to DirtyFields, the same text on both sides.
                    AssignmentParams("@param_PendingCCNCount") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' PendingCCNValue is not derived from CCNValue. Both are plain stored amounts.
    ''' </summary>
    Public Property PendingCCNValue() As System.Double
        Get
            If Not IsAffected Then
                ' Returns the Double as last loaded or set, with no rounding applied on the way
                ' out.
                Return m_PendingCCNValue
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Double)
            If Not IsAffected Then
                ' The test runs even when Value equals the current field, so reassigning the
                ' loaded amount still throws while an expression is queued.
                If ExpressionParams.ContainsKey("@param_PendingCCNValue") Then
                    Throw New Fennoren.ExpressionFoundException("PendingCCNValue")
                Else
                    m_PendingCCNValue = Value
                    DirtyFields("PendingCCNValue") = "PendingCCNValue"
                    ' PendingCCNValue = 320.75 queues 320.75 under its own key.
                    AssignmentParams("@param_PendingCCNValue") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' No check ties this to CashPurchaseCount plus CreditPurchaseCount.
    ''' </summary>
    Public Property PurchaseCount() As System.Int32
        Get
            If Not IsAffected Then
                ' Returns whichever of the last load or set came later, since both write
                ' m_PurchaseCount directly.
                Return m_PurchaseCount
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Int32)
            If Not IsAffected Then
                ' Only @param_PurchaseCount blocks this setter; keys for the cash and credit
                ' purchase counts do not.
                If ExpressionParams.ContainsKey("@param_PurchaseCount") Then
                    Throw New Fennoren.ExpressionFoundException("PurchaseCount")
                Else
                    m_PurchaseCount = Value
                    DirtyFields("PurchaseCount") = "PurchaseCount"
                    ' If the object is reloaded after PurchaseCount = 9, the getter returns the
                    ' loaded count while @param_PurchaseCount still holds 9.
                    AssignmentParams("@param_PurchaseCount") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Not recalculated from CashPurchaseValue and CreditPurchaseValue when either changes.
    ''' </summary>
    Public Property PurchaseValue() As System.Double
        Get
            If Not IsAffected Then
                ' Returns 0.0 until a row is loaded or the amount is set.
                Return m_PurchaseValue
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Double)
            If Not IsAffected Then
                ' The exception comes before any change, so a refused set leaves the field,
                ' DirtyFields and AssignmentParams exactly as they were.
                If ExpressionParams.ContainsKey("@param_PurchaseValue") Then
                    Throw New Fennoren.ExpressionFoundException("PurchaseValue")
                Else
                    m_PurchaseValue = Value
                    DirtyFields("PurchaseValue") = "PurchaseValue"
                    ' PurchaseValue = 25000 queues 25000.0, and the field returns 25000.0 from now
                    ' on until the next load or set.
                    AssignmentParams("@param_PurchaseValue") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Setting this marks only CashPurchaseCount dirty.
    ''' </summary>
    Public Property CashPurchaseCount() As System.Int32
        Get
            If Not IsAffected Then
                ' A NULL column on a later load keeps the count shown here instead of putting 0
                ' back.
                Return m_CashPurchaseCount
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Int32)
            If Not IsAffected Then
                ' The key is a hand-typed literal; it must match the one the rest of the program
                ' uses for CashPurchaseCount in ExpressionParams.
                If ExpressionParams.ContainsKey("@param_CashPurchaseCount") Then
                    Throw New Fennoren.ExpressionFoundException("CashPurchaseCount")
                Else
                    m_CashPurchaseCount = Value
                    DirtyFields("CashPurchaseCount") = "CashPurchaseCount"
                    ' CashPurchaseCount = 4 queues 4 under @param_CashPurchaseCount.
                    AssignmentParams("@param_CashPurchaseCount") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Setting this marks only CashPurchaseValue dirty.
    ''' </summary>
    Public Property CashPurchaseValue() As System.Double
        Get
            If Not IsAffected Then
                ' The getter does not check ExpressionParams, so it still returns the stored
                ' amount while an expression is pending for this column.
                Return m_CashPurchaseValue
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Double)
            If Not IsAffected Then
                ' Checked only for this column's key, so the count and the amount of cash
                ' purchases can be blocked independently.
                If ExpressionParams.ContainsKey("@param_CashPurchaseValue") Then
                    Throw New Fennoren.ExpressionFoundException("CashPurchaseValue")
                Else
                    m_CashPurchaseValue = Value
                    DirtyFields("CashPurchaseValue") = "CashPurchaseValue"
                    ' CashPurchaseValue = 0.5 queues 0.5, a value that is exact in binary, so it
                    ' is returned and queued without rounding error.
                    AssignmentParams("@param_CashPurchaseValue") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Zero and negative counts are stored as given.
    ''' </summary>
    Public Property CreditPurchaseCount() As System.Int32
        Get
            If Not IsAffected Then
                ' Returns 0 on a new object until a load or set reaches it.
                Return m_CreditPurchaseCount
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Int32)
            If Not IsAffected Then
                ' An expression queued for CreditPurchaseValue does not block this count.
                If ExpressionParams.ContainsKey("@param_CreditPurchaseCount") Then
                    Throw New Fennoren.ExpressionFoundException("CreditPurchaseCount")
                Else
                    m_CreditPurchaseCount = Value
                    DirtyFields("CreditPurchaseCount") = "CreditPurchaseCount"
                    ' CreditPurchaseCount = 2 queues 2, while PurchaseCount keeps whatever entry
                    ' its own setter made.
                    AssignmentParams("@param_CreditPurchaseCount") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' A zero assigned here is saved as zero, not as NULL.
    ''' </summary>
    Public Property CreditPurchaseValue() As System.Double
        Get
            If Not IsAffected Then
                ' Returns the amount from the last load or set, whichever came later.
                Return m_CreditPurchaseValue
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Double)
            If Not IsAffected Then
                ' The setter never removes this key, so an expression queued for
                ' CreditPurchaseValue blocks every plain set until it is taken out elsewhere.
                If ExpressionParams.ContainsKey("@param_CreditPurchaseValue") Then
                    Throw New Fennoren.ExpressionFoundException("CreditPurchaseValue")
                Else
                    m_CreditPurchaseValue = Value
                    DirtyFields("CreditPurchaseValue") = "CreditPurchaseValue"
                    ' CreditPurchaseValue = 1234.56 queues the Double nearest to 1234.56.
                    AssignmentParams("@param_CreditPurchaseValue") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Not linked to PurchaseReturnInAccCount or PurchaseReturnBillcount.
    ''' </summary>
    Public Property PurchaseReturnCount() As System.Int32
        Get
            If Not IsAffected Then
                ' IsAffected is read on each access, so this getter can begin to throw without any
                ' change made through this class.
                Return m_PurchaseReturnCount
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Int32)
            If Not IsAffected Then
                ' Only @param_PurchaseReturnCount is tested here; the InAcc and Bill return counts
                ' have their own keys.
                If ExpressionParams.ContainsKey("@param_PurchaseReturnCount") Then
                    Throw New Fennoren.ExpressionFoundException("PurchaseReturnCount")
                Else
                    m_PurchaseReturnCount = Value
                    DirtyFields("PurchaseReturnCount") = "PurchaseReturnCount"
                    ' PurchaseReturnCount = 3 queues 3 under its own key.
                    AssignmentParams("@param_PurchaseReturnCount") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Not recalculated from PurchaseReturnInAccValue and PurchaseReturnBillValue.
    ''' </summary>
    Public Property PurchaseReturnValue() As System.Double
        Get
            If Not IsAffected Then
                ' Returns 0.0 until a row is loaded or the value is set.
                Return m_PurchaseReturnValue
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Double)
            If Not IsAffected Then
                ' The test runs before the field changes, so the previous amount stays readable
                ' when the set is refused.
                If ExpressionParams.ContainsKey("@param_PurchaseReturnValue") Then
                    Throw New Fennoren.ExpressionFoundException("PurchaseReturnValue")
                Else
                    m_PurchaseReturnValue = Value
                    DirtyFields("PurchaseReturnValue") = "PurchaseReturnValue"
                    ' Assigning 0.7 + 0.1 queues 0.7999999999999999, the Double result of that
                    ' sum.
                    AssignmentParams("@param_PurchaseReturnValue") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The name uses InAcc, matching the sales return columns in form. Each must still match
    ''' its own column.
    ''' </summary>
    Public Property PurchaseReturnInAccCount() As System.Int32
        Get
            If Not IsAffected Then
                ' A NULL column on reload leaves the earlier count in place.
                Return m_PurchaseReturnInAccCount
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Int32)
            If Not IsAffected Then
                ' The key carries InAcc exactly as the column does; a different case or spelling
                ' would check another entry.
                If ExpressionParams.ContainsKey("@param_PurchaseReturnInAccCount") Then
                    Throw New Fennoren.ExpressionFoundException("PurchaseReturnInAccCount")
                Else
                    m_PurchaseReturnInAccCount = Value
                    DirtyFields("PurchaseReturnInAccCount") = "PurchaseReturnInAccCount"
                    ' PurchaseReturnInAccCount = 1 queues 1 under @param_PurchaseReturnInAccCount.
                    AssignmentParams("@param_PurchaseReturnInAccCount") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' After a set, the new amount is returned by the getter before any save.
    ''' </summary>
    Public Property PurchaseReturnInAccValue() As System.Double
        Get
            If Not IsAffected Then
                ' Returns the Double as held, without rounding.
                Return m_PurchaseReturnInAccValue
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Double)
            If Not IsAffected Then
                ' Only this key blocks the setter; the count's key is separate.
                If ExpressionParams.ContainsKey("@param_PurchaseReturnInAccValue") Then
                    Throw New Fennoren.ExpressionFoundException("PurchaseReturnInAccValue")
                Else
                    m_PurchaseReturnInAccValue = Value
                    DirtyFields("PurchaseReturnInAccValue") = "PurchaseReturnInAccValue"
                    ' If the object is reloaded after a set of 60.5, the field shows the loaded
                    ' amount while the parameter still holds 60.5.
                    AssignmentParams("@param_PurchaseReturnInAccValue") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Written with a lowercase "count" in the property, field, column string, parameter key
    ''' and exception text alike. All five must stay identical to the DailyStatistics column.
    ''' </summary>
    Public Property PurchaseReturnBillcount() As System.Int32
        Get
            If Not IsAffected Then
                ' Returns 0 on a new object until a load or set.
                Return m_PurchaseReturnBillcount
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Int32)
            If Not IsAffected Then
                ' The lowercase count here must match the key the rest of the program stores in
                ' ExpressionParams, or this check would never find it.
                If ExpressionParams.ContainsKey("@param_PurchaseReturnBillcount") Then
                    Throw New Fennoren.ExpressionFoundException("PurchaseReturnBillcount")
                Else
                    m_PurchaseReturnBillcount = Value
                    DirtyFields("PurchaseReturnBillcount") = "PurchaseReturnBillcount"
                    ' PurchaseReturnBillcount = 2 queues 2 under @param_PurchaseReturnBillcount,
                    ' with the same lowercase spelling as the DirtyFields entry.
                    AssignmentParams("@param_PurchaseReturnBillcount") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Written "BillValue" with a capital V while its count uses lowercase "count". Each name
    ''' follows its own column.
    ''' </summary>
    Public Property PurchaseReturnBillValue() As System.Double
        Get
            If Not IsAffected Then
                ' Returns whichever of the last load or set came later.
                Return m_PurchaseReturnBillValue
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Double)
            If Not IsAffected Then
                ' The capital V in this key differs from the lowercase count in the paired key,
                ' and each must match its own column.
                If ExpressionParams.ContainsKey("@param_PurchaseReturnBillValue") Then
                    Throw New Fennoren.ExpressionFoundException("PurchaseReturnBillValue")
                Else
                    m_PurchaseReturnBillValue = Value
                    DirtyFields("PurchaseReturnBillValue") = "PurchaseReturnBillValue"
                    ' PurchaseReturnBillValue = 75 queues 75.0 under its own key.
                    AssignmentParams("@param_PurchaseReturnBillValue") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Written "Dc" here but "DC" in CustomerDC and CancelledSupplierDC. Each spelling must
    ''' match its own column.
    ''' </summary>
    Public Property SupplierDcCount() As System.Int32
        Get
            If Not IsAffected Then
                ' Returns 0 until a load or set reaches it.
                Return m_SupplierDcCount
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Int32)
            If Not IsAffected Then
                ' The Dc spelling in the key must match the ExpressionParams key used elsewhere,
                ' or an expression for this column would go unnoticed here.
                If ExpressionParams.ContainsKey("@param_SupplierDcCount") Then
                    Throw New Fennoren.ExpressionFoundException("SupplierDcCount")
                Else
                    m_SupplierDcCount = Value
                    DirtyFields("SupplierDcCount") = "SupplierDcCount"
                    ' SupplierDcCount = 5 queues 5 under @param_SupplierDcCount.
                    AssignmentParams("@param_SupplierDcCount") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Uses the same "Dc" spelling as SupplierDcCount for the column and the parameter key.
    ''' </summary>
    Public Property SupplierDcValue() As System.Double
        Get
            If Not IsAffected Then
                ' The getter does not look at ExpressionParams, so it still returns the stored
                ' amount while an expression is pending.
                Return m_SupplierDcValue
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Double)
            If Not IsAffected Then
                ' Checked before any assignment, so a refused set keeps the old value, the
                ' DirtyFields entry and the parameter as they were.
                If ExpressionParams.ContainsKey("@param_SupplierDcValue") Then
                    Throw New Fennoren.ExpressionFoundException("SupplierDcValue")
                Else
                    m_SupplierDcValue = Value
                    DirtyFields("SupplierDcValue") = "SupplierDcValue"
                    ' SupplierDcValue = 410.25 queues 410.25, exact in binary.
                    AssignmentParams("@param_SupplierDcValue") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Kept apart from PurchaseCount. Cancelling does not change PurchaseCount through this
    ''' class.
    ''' </summary>
    Public Property CancelledPurchaseCount() As System.Int32
        Get
            If Not IsAffected Then
                ' A NULL column on reload keeps this count as it was.
                Return m_CancelledPurchaseCount
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Int32)
            If Not IsAffected Then
                ' An expression queued for PurchaseCount does not block this key.
                If ExpressionParams.ContainsKey("@param_CancelledPurchaseCount") Then
                    Throw New Fennoren.ExpressionFoundException("CancelledPurchaseCount")
                Else
                    m_CancelledPurchaseCount = Value
                    DirtyFields("CancelledPurchaseCount") = "CancelledPurchaseCount"
                    ' CancelledPurchaseCount = 1 queues 1 under its own key, leaving any
                    ' PurchaseCount entry alone.
                    AssignmentParams("@param_CancelledPurchaseCount") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Kept apart from PurchaseValue, with no adjustment made.
    ''' </summary>
    Public Property CancelledPurchaseValue() As System.Double
        Get
            If Not IsAffected Then
                ' Returns 0.0 on a new object until a load or set.
                Return m_CancelledPurchaseValue
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Double)
            If Not IsAffected Then
                ' The test runs even when Value equals the current field, so re-assigning the same
                ' amount still throws while an expression is queued.
                If ExpressionParams.ContainsKey("@param_CancelledPurchaseValue") Then
                    Throw New Fennoren.ExpressionFoundException("CancelledPurchaseValue")
                Else
                    m_CancelledPurchaseValue = Value
                    DirtyFields("CancelledPurchaseValue") = "CancelledPurchaseValue"
                    ' CancelledPurchaseValue = 99.9 queues the Double nearest to 99.9.
                    AssignmentParams("@param_CancelledPurchaseValue") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Separate from PurchaseReturnCount, with no link enforced.
    ''' </summary>
    Public Property CancelledPurchaseReturnCount() As System.Int32
        Get
            If Not IsAffected Then
                ' Returns whichever of the last load or set came later.
                Return m_CancelledPurchaseReturnCount
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Int32)
            If Not IsAffected Then
                ' Only this key is consulted; the PurchaseReturnCount key is separate.
                If ExpressionParams.ContainsKey("@param_CancelledPurchaseReturnCount") Then
                    Throw New Fennoren.ExpressionFoundException("CancelledPurchaseReturnCount")
                Else
                    m_CancelledPurchaseReturnCount = Value
                    DirtyFields("CancelledPurchaseReturnCount") = "CancelledPurchaseReturnCount"
                    ' CancelledPurchaseReturnCount = 2 queues 2.
                    AssignmentParams("@param_CancelledPurchaseReturnCount") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Separate from PurchaseReturnValue, with no link enforced.
    ''' </summary>
    Public Property CancelledPurchaseReturnValue() As System.Double
        Get
            If Not IsAffected Then
                ' Returns the Double without rounding.
                Return m_CancelledPurchaseReturnValue
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Double)
            If Not IsAffected Then
                ' The exception comes before the field is written, so the getter still returns the
                ' previous amount.
                If ExpressionParams.ContainsKey("@param_CancelledPurchaseReturnValue") Then
                    Throw New Fennoren.ExpressionFoundException("CancelledPurchaseReturnValue")
                Else
                    m_CancelledPurchaseReturnValue = Value
                    DirtyFields("CancelledPurchaseReturnValue") = "CancelledPurchaseReturnValue"
                    ' Assigning 0.1 * 3 queues 0.30000000000000004.
                    AssignmentParams("@param_CancelledPurchaseReturnValue") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Written "DC" in capitals, unlike SupplierDcCount. Keep each as its column is spelled.
    ''' </summary>
    Public Property CancelledSupplierDCCount() As System.Int32
        Get
            If Not IsAffected Then
                ' Returns 0 on a new object until a load or set.
                Return m_CancelledSupplierDCCount
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Int32)
            If Not IsAffected Then
                ' The capital DC in this key must match the ExpressionParams entry used for this
                ' column, which differs in case from the SupplierDc keys.
                If ExpressionParams.ContainsKey("@param_CancelledSupplierDCCount") Then
                    Throw New Fennoren.ExpressionFoundException("CancelledSupplierDCCount")
                Else
                    m_CancelledSupplierDCCount = Value
                    DirtyFields("CancelledSupplierDCCount") = "CancelledSupplierDCCount"
                    ' CancelledSupplierDCCount = 1 queues 1 under @param_CancelledSupplierDCCount.
                    AssignmentParams("@param_CancelledSupplierDCCount") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Written "DC" in capitals, unlike SupplierDcValue.
    ''' </summary>
    Public Property CancelledSupplierDCValue() As System.Double
        Get
            If Not IsAffected Then
                ' The getter does not consult ExpressionParams and returns the stored amount even
                ' while an expression is pending.
                Return m_CancelledSupplierDCValue
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Double)
            If Not IsAffected Then
                ' Checked before any change, so a refused set keeps all three stores as they were.
                If ExpressionParams.ContainsKey("@param_CancelledSupplierDCValue") Then
                    Throw New Fennoren.ExpressionFoundException("CancelledSupplierDCValue")
                Else
                    m_CancelledSupplierDCValue = Value
                    DirtyFields("CancelledSupplierDCValue") = "CancelledSupplierDCValue"
                    ' CancelledSupplierDCValue = 12.5 queues 12.5.
                    AssignmentParams("@param_CancelledSupplierDCValue") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' CCreditNote and SCreditNote are separate column pairs. Setting one never touches the
    ''' other.
    ''' </summary>
    Public Property CCreditNoteCount() As System.Int32
        Get
            If Not IsAffected Then
                ' IsAffected is read on each call, so two reads can return a value and then throw.
                Return m_CCreditNoteCount
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Int32)
            If Not IsAffected Then
                ' An expression for SCreditNoteCount does not block this key, and this one does
                ' not block that.
                If ExpressionParams.ContainsKey("@param_CCreditNoteCount") Then
                    Throw New Fennoren.ExpressionFoundException("CCreditNoteCount")
                Else
                    m_CCreditNoteCount = Value
                    DirtyFields("CCreditNoteCount") = "CCreditNoteCount"
                    ' CCreditNoteCount = 3 queues 3 under @param_CCreditNoteCount.
                    AssignmentParams("@param_CCreditNoteCount") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double amount. A Decimal column value is held as its nearest Double after loading.
    ''' </summary>
    Public Property CCreditNoteValue() As System.Double
        Get
            If Not IsAffected Then
                ' Returns the amount last loaded or set, whichever came later.
                Return m_CCreditNoteValue
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Double)
            If Not IsAffected Then
                ' The setter never removes this key, so once present it refuses every plain amount
                ' for CCreditNoteValue.
                If ExpressionParams.ContainsKey("@param_CCreditNoteValue") Then
                    Throw New Fennoren.ExpressionFoundException("CCreditNoteValue")
                Else
                    m_CCreditNoteValue = Value
                    DirtyFields("CCreditNoteValue") = "CCreditNoteValue"
                    ' CCreditNoteValue = 500 queues 500.0.
                    AssignmentParams("@param_CCreditNoteValue") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' CDebitNoteCount and CDebitNoteValue are a pair, each set on its own.
    ''' </summary>
    Public Property CDebitNoteCount() As System.Int32
        Get
            If Not IsAffected Then
                ' Returns 0 on a new object until a load or set.
                Return m_CDebitNoteCount
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Int32)
            If Not IsAffected Then
                ' Only @param_CDebitNoteCount blocks this setter.
                If ExpressionParams.ContainsKey("@param_CDebitNoteCount") Then
                    Throw New Fennoren.ExpressionFoundException("CDebitNoteCount")
                Else
                    m_CDebitNoteCount = Value
                    DirtyFields("CDebitNoteCount") = "CDebitNoteCount"
                    ' If the object is reloaded after CDebitNoteCount = 2, the getter returns the
                    ' loaded count while @param_CDebitNoteCount still holds 2.
                    AssignmentParams("@param_CDebitNoteCount") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Negative amounts pass the setter unchecked.
    ''' </summary>
    Public Property CDebitNoteValue() As System.Double
        Get
            If Not IsAffected Then
                ' Returns the stored Double without rounding.
                Return m_CDebitNoteValue
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Double)
            If Not IsAffected Then
                ' The test runs before the field is written, so a refused set leaves the old
                ' amount readable.
                If ExpressionParams.ContainsKey("@param_CDebitNoteValue") Then
                    Throw New Fennoren.ExpressionFoundException("CDebitNoteValue")
                Else
                    m_CDebitNoteValue = Value
                    DirtyFields("CDebitNoteValue") = "CDebitNoteValue"
                    ' CDebitNoteValue = 220.3 queues the Double nearest to 220.3.
                    AssignmentParams("@param_CDebitNoteValue") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' A single amount with no count. It is not derived from other fields.
    ''' </summary>
    Public Property CExcess() As System.Double
        Get
            If Not IsAffected Then
                ' Returns 0.0 on a new object until a load or set.
                Return m_CExcess
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Double)
            If Not IsAffected Then
                ' An expression queued for CShortage does not block this key.
                If ExpressionParams.ContainsKey("@param_CExcess") Then
                    Throw New Fennoren.ExpressionFoundException("CExcess")
                Else
                    m_CExcess = Value
                    DirtyFields("CExcess") = "CExcess"
                    ' CExcess = 15 queues 15.0 under @param_CExcess, with no count entry beside
                    ' it.
                    AssignmentParams("@param_CExcess") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored separately from CExcess. The two are not netted against each other here.
    ''' </summary>
    Public Property CShortage() As System.Double
        Get
            If Not IsAffected Then
                ' Returns whichever of the last load or set came later.
                Return m_CShortage
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Double)
            If Not IsAffected Then
                ' Only this key is consulted; an expression for CExcess does not block it.
                If ExpressionParams.ContainsKey("@param_CShortage") Then
                    Throw New Fennoren.ExpressionFoundException("CShortage")
                Else
                    m_CShortage = Value
                    DirtyFields("CShortage") = "CShortage"
                    ' For example, setting CExcess to 15 and CShortage to 10 queues 15 and 10
                    ' separately, and no net figure of 5 is stored anywhere.
                    AssignmentParams("@param_CShortage") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' A single amount with no count. It is not subtracted from ReceiptValue by this class.
    ''' </summary>
    Public Property ReceiptDiscount() As System.Double
        Get
            If Not IsAffected Then
                ' A NULL column on reload leaves the earlier discount in place.
                Return m_ReceiptDiscount
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Double)
            If Not IsAffected Then
                ' The key is a literal, so renaming ReceiptDiscount without changing it would
                ' leave the setter checking the old name.
                If ExpressionParams.ContainsKey("@param_ReceiptDiscount") Then
                    Throw New Fennoren.ExpressionFoundException("ReceiptDiscount")
                Else
                    m_ReceiptDiscount = Value
                    DirtyFields("ReceiptDiscount") = "ReceiptDiscount"
                    ' ReceiptDiscount = 12.5 queues 12.5, and ReceiptValue is neither read nor
                    ' changed by this setter.
                    AssignmentParams("@param_ReceiptDiscount") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' No check ties this to CashReceiptCount plus ChequeReceiptCount.
    ''' </summary>
    Public Property ReceiptCount() As System.Int32
        Get
            If Not IsAffected Then
                ' Returns 0 on a new object until a load or set.
                Return m_ReceiptCount
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Int32)
            If Not IsAffected Then
                ' Keys for CashReceiptCount and ChequeReceiptCount are separate, so they do not
                ' block this count.
                If ExpressionParams.ContainsKey("@param_ReceiptCount") Then
                    Throw New Fennoren.ExpressionFoundException("ReceiptCount")
                Else
                    m_ReceiptCount = Value
                    DirtyFields("ReceiptCount") = "ReceiptCount"
                    ' ReceiptCount = 7 queues 7 under @param_ReceiptCount.
                    AssignmentParams("@param_ReceiptCount") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Not recalculated from CashReceiptValue and ChequeReceiptValue.
    ''' </summary>
    Public Property ReceiptValue() As System.Double
        Get
            If Not IsAffected Then
                ' The getter ignores ExpressionParams and returns the stored amount while an
                ' expression is pending.
                Return m_ReceiptValue
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Double)
            If Not IsAffected Then
                ' Checked before any change, so a refused set keeps the previous value readable.
                If ExpressionParams.ContainsKey("@param_ReceiptValue") Then
                    Throw New Fennoren.ExpressionFoundException("ReceiptValue")
                Else
                    m_ReceiptValue = Value
                    DirtyFields("ReceiptValue") = "ReceiptValue"
                    ' With CashReceiptValue 300 and ChequeReceiptValue 200 set, ReceiptValue = 450
                    ' still queues 450, since this setter reads neither of them.
                    AssignmentParams("@param_ReceiptValue") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Setting this marks only CashReceiptCount dirty.
    ''' </summary>
    Public Property CashReceiptCount() As System.Int32
        Get
            If Not IsAffected Then
                ' Returns whichever of the last load or set came later.
                Return m_CashReceiptCount
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Int32)
            If Not IsAffected Then
                ' Only this key blocks the setter.
                If ExpressionParams.ContainsKey("@param_CashReceiptCount") Then
                    Throw New Fennoren.ExpressionFoundException("CashReceiptCount")
                Else
                    m_CashReceiptCount = Value
                    DirtyFields("CashReceiptCount") = "CashReceiptCount"
                    ' CashReceiptCount = 5 queues 5.
                    AssignmentParams("@param_CashReceiptCount") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Setting this marks only CashReceiptValue dirty.
    ''' </summary>
    Public Property CashReceiptValue() As System.Double
        Get
            If Not IsAffected Then
                ' Returns 0.0 until a row is loaded or the value is set.
                Return m_CashReceiptValue
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Double)
            If Not IsAffected Then
                ' The test runs even for an unchanged value, so re-assigning the loaded amount
                ' throws while an expression is queued.
                If ExpressionParams.ContainsKey("@param_CashReceiptValue") Then
                    Throw New Fennoren.ExpressionFoundException("CashReceiptValue")
                Else
                    m_CashReceiptValue = Value
                    DirtyFields("CashReceiptValue") = "CashReceiptValue"
                    ' CashReceiptValue = 300 queues 300.0 under @param_CashReceiptValue.
                    AssignmentParams("@param_CashReceiptValue") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Zero and negative counts are stored as given.
    ''' </summary>
    Public Property ChequeReceiptCount() As System.Int32
        Get
            If Not IsAffected Then
                ' A NULL column on reload leaves the earlier count in place.
                Return m_ChequeReceiptCount
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Int32)
            If Not IsAffected Then
                ' An expression for ChequeReceiptValue does not block this key.
                If ExpressionParams.ContainsKey("@param_ChequeReceiptCount") Then
                    Throw New Fennoren.ExpressionFoundException("ChequeReceiptCount")
                Else
                    m_ChequeReceiptCount = Value
                    DirtyFields("ChequeReceiptCount") = "ChequeReceiptCount"
                    ' ChequeReceiptCount = 2 queues 2.
                    AssignmentParams("@param_ChequeReceiptCount") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Not linked to CChequeDepositedValue or CBouncedChequesValue.
    ''' </summary>
    Public Property ChequeReceiptValue() As System.Double
        Get
            If Not IsAffected Then
                ' Returns the stored Double without rounding.
                Return m_ChequeReceiptValue
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Double)
            If Not IsAffected Then
                ' Checked before any change, so the old amount stays readable when the set is
                ' refused.
                If ExpressionParams.ContainsKey("@param_ChequeReceiptValue") Then
                    Throw New Fennoren.ExpressionFoundException("ChequeReceiptValue")
                Else
                    m_ChequeReceiptValue = Value
                    DirtyFields("ChequeReceiptValue") = "ChequeReceiptValue"
                    ' If the object is reloaded after ChequeReceiptValue = 200, the field shows
                    ' the loaded amount while the parameter still holds 200.
                    AssignmentParams("@param_ChequeReceiptValue") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' CRefundCount and CRefundValue are a count and amount pair, each set on its own.
    ''' </summary>
    Public Property CRefundCount() As System.Int32
        Get
            If Not IsAffected Then
                ' Returns 0 on a new object until a load or set.
                Return m_CRefundCount
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Int32)
            If Not IsAffected Then
                ' Only @param_CRefundCount is consulted.
                If ExpressionParams.ContainsKey("@param_CRefundCount") Then
                    Throw New Fennoren.ExpressionFoundException("CRefundCount")
                Else
                    m_CRefundCount = Value
                    DirtyFields("CRefundCount") = "CRefundCount"
                    ' CRefundCount = 1 queues 1.
                    AssignmentParams("@param_CRefundCount") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' A zero assigned here is saved as zero, not NULL.
    ''' </summary>
    Public Property CRefundValue() As System.Double
        Get
            If Not IsAffected Then
                ' Returns whichever of the last load or set came later.
                Return m_CRefundValue
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Double)
            If Not IsAffected Then
                ' The setter never removes this key, so once present it refuses every plain refund
                ' amount.
                If ExpressionParams.ContainsKey("@param_CRefundValue") Then
                    Throw New Fennoren.ExpressionFoundException("CRefundValue")
                Else
                    m_CRefundValue = Value
                    DirtyFields("CRefundValue") = "CRefundValue"
                    ' CRefundValue = 49.95 queues the Double nearest to 49.95.
                    AssignmentParams("@param_CRefundValue") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Not derived from ChequeReceiptCount. Both are plain stored counts.
    ''' </summary>
    Public Property CChequeDepositedCount() As System.Int32
        Get
            If Not IsAffected Then
                ' Returns 0 on a new object until a load or set.
                Return m_CChequeDepositedCount
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Int32)
            If Not IsAffected Then
                ' An expression for ChequeReceiptCount does not block this key.
                If ExpressionParams.ContainsKey("@param_CChequeDepositedCount") Then
                    Throw New Fennoren.ExpressionFoundException("CChequeDepositedCount")
                Else
                    m_CChequeDepositedCount = Value
                    DirtyFields("CChequeDepositedCount") = "CChequeDepositedCount"
                    ' CChequeDepositedCount = 3 queues 3, while ChequeReceiptCount keeps whatever
                    ' entry its own setter made.
                    AssignmentParams("@param_CChequeDepositedCount") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Not derived from ChequeReceiptValue.
    ''' </summary>
    Public Property CChequeDepositedValue() As System.Double
        Get
            If Not IsAffected Then
                ' The getter does not check ExpressionParams and returns the stored amount while
                ' an expression is pending.
                Return m_CChequeDepositedValue
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Double)
            If Not IsAffected Then
                ' Checked before any assignment, so a refused set changes none of the three
                ' stores.
                If ExpressionParams.ContainsKey("@param_CChequeDepositedValue") Then
                    Throw New Fennoren.ExpressionFoundException("CChequeDepositedValue")
                Else
                    m_CChequeDepositedValue = Value
                    DirtyFields("CChequeDepositedValue") = "CChequeDepositedValue"
                    ' CChequeDepositedValue = 1500 queues 1500.0.
                    AssignmentParams("@param_CChequeDepositedValue") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Written "Cheques" in the plural, like SBouncedCheques. The advance and postdated columns
    ''' use the singular "Cheque".
    ''' </summary>
    Public Property CBouncedChequesCount() As System.Int32
        Get
            If Not IsAffected Then
                ' A NULL column on reload leaves the earlier count in place.
                Return m_CBouncedChequesCount
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Int32)
            If Not IsAffected Then
                ' The plural Cheques in this key must match the entry used for this column in
                ' ExpressionParams.
                If ExpressionParams.ContainsKey("@param_CBouncedChequesCount") Then
                    Throw New Fennoren.ExpressionFoundException("CBouncedChequesCount")
                Else
                    m_CBouncedChequesCount = Value
                    DirtyFields("CBouncedChequesCount") = "CBouncedChequesCount"
                    ' CBouncedChequesCount = 1 queues 1 under @param_CBouncedChequesCount.
                    AssignmentParams("@param_CBouncedChequesCount") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Separate from the supplier side's SBouncedChequesValue.
    ''' </summary>
    Public Property CBouncedChequesValue() As System.Double
        Get
            If Not IsAffected Then
                ' Returns whichever of the last load or set came later.
                Return m_CBouncedChequesValue
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Double)
            If Not IsAffected Then
                ' Only this key is consulted; SBouncedChequesValue has its own.
                If ExpressionParams.ContainsKey("@param_CBouncedChequesValue") Then
                    Throw New Fennoren.ExpressionFoundException("CBouncedChequesValue")
                Else
                    m_CBouncedChequesValue = Value
                    DirtyFields("CBouncedChequesValue") = "CBouncedChequesValue"
                    ' CBouncedChequesValue = 250 queues 250.0.
                    AssignmentParams("@param_CBouncedChequesValue") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Written "Advance" here but "Advanced" in SAdvancedChequeCount. Each spelling must match
    ''' its own column.
    ''' </summary>
    Public Property CAdvanceChequeCount() As System.Int32
        Get
            If Not IsAffected Then
                ' Returns 0 on a new object until a load or set.
                Return m_CAdvanceChequeCount
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Int32)
            If Not IsAffected Then
                ' The key uses the Advance spelling, so an entry stored under an Advanced spelling
                ' would not block this setter.
                If ExpressionParams.ContainsKey("@param_CAdvanceChequeCount") Then
                    Throw New Fennoren.ExpressionFoundException("CAdvanceChequeCount")
                Else
                    m_CAdvanceChequeCount = Value
                    DirtyFields("CAdvanceChequeCount") = "CAdvanceChequeCount"
                    ' CAdvanceChequeCount = 2 queues 2.
                    AssignmentParams("@param_CAdvanceChequeCount") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Uses the "Advance" spelling in the column name and the parameter key.
    ''' </summary>
    Public Property CAdvanceChequeValue() As System.Double
        Get
            If Not IsAffected Then
                ' Returns the stored Double without rounding.
                Return m_CAdvanceChequeValue
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Double)
            If Not IsAffected Then
                ' Checked before any change, so the old amount stays readable when the set is
                ' refused.
                If ExpressionParams.ContainsKey("@param_CAdvanceChequeValue") Then
                    Throw New Fennoren.ExpressionFoundException("CAdvanceChequeValue")
                Else
                    m_CAdvanceChequeValue = Value
                    DirtyFields("CAdvanceChequeValue") = "CAdvanceChequeValue"
                    ' CAdvanceChequeValue = 800.5 queues 800.5.
                    AssignmentParams("@param_CAdvanceChequeValue") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Written "Postdated" with a lowercase d, the same as SPostdatedCheque.
    ''' </summary>
    Public Property CPostdatedChequeCount() As System.Int32
        Get
            If Not IsAffected Then
                ' Returns whichever of the last load or set came later.
                Return m_CPostdatedChequeCount
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Int32)
            If Not IsAffected Then
                ' Only @param_CPostdatedChequeCount blocks this setter.
                If ExpressionParams.ContainsKey("@param_CPostdatedChequeCount") Then
                    Throw New Fennoren.ExpressionFoundException("CPostdatedChequeCount")
                Else
                    m_CPostdatedChequeCount = Value
                    DirtyFields("CPostdatedChequeCount") = "CPostdatedChequeCount"
                    ' CPostdatedChequeCount = 4 queues 4.
                    AssignmentParams("@param_CPostdatedChequeCount") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Negative amounts pass the setter unchecked.
    ''' </summary>
    Public Property CPostdatedChequeValue() As System.Double
        Get
            If Not IsAffected Then
                ' Returns 0.0 on a new object until a load or set.
                Return m_CPostdatedChequeValue
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Double)
            If Not IsAffected Then
                ' The test runs even when Value equals the current field.
                If ExpressionParams.ContainsKey("@param_CPostdatedChequeValue") Then
                    Throw New Fennoren.ExpressionFoundException("CPostdatedChequeValue")
                Else
                    m_CPostdatedChequeValue = Value
                    DirtyFields("CPostdatedChequeValue") = "CPostdatedChequeValue"
                    ' If the object is reloaded after a set of 600, the field shows the loaded
                    ' amount while the parameter still holds 600.
                    AssignmentParams("@param_CPostdatedChequeValue") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Separate from CCreditNoteCount. The two prefixes name different columns.
    ''' </summary>
    Public Property SCreditNoteCount() As System.Int32
        Get
            If Not IsAffected Then
                ' IsAffected is read on each access, so this getter can start throwing between two
                ' calls.
                Return m_SCreditNoteCount
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Int32)
            If Not IsAffected Then
                ' An expression for CCreditNoteCount does not block this key.
                If ExpressionParams.ContainsKey("@param_SCreditNoteCount") Then
                    Throw New Fennoren.ExpressionFoundException("SCreditNoteCount")
                Else
                    m_SCreditNoteCount = Value
                    DirtyFields("SCreditNoteCount") = "SCreditNoteCount"
                    ' SCreditNoteCount = 2 queues 2 under @param_SCreditNoteCount.
                    AssignmentParams("@param_SCreditNoteCount") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Separate from CCreditNoteValue, with no link between them.
    ''' </summary>
    Public Property SCreditNoteValue() As System.Double
        Get
            If Not IsAffected Then
                ' Returns the amount from the last load or set, whichever came later.
                Return m_SCreditNoteValue
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Double)
            If Not IsAffected Then
                ' The setter never removes this key, so plain sets stay refused while it is
                ' present.
                If ExpressionParams.ContainsKey("@param_SCreditNoteValue") Then
                    Throw New Fennoren.ExpressionFoundException("SCreditNoteValue")
                Else
                    m_SCreditNoteValue = Value
                    DirtyFields("SCreditNoteValue") = "SCreditNoteValue"
                    ' SCreditNoteValue = 175.25 queues 175.25.
                    AssignmentParams("@param_SCreditNoteValue") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' SDebitNoteCount and SDebitNoteValue are a pair, each set on its own.
    ''' </summary>
    Public Property SDebitNoteCount() As System.Int32
        Get
            If Not IsAffected Then
                ' Returns 0 on a new object until a load or set.
                Return m_SDebitNoteCount
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Int32)
            If Not IsAffected Then
                ' Only this key is consulted.
                If ExpressionParams.ContainsKey("@param_SDebitNoteCount") Then
                    Throw New Fennoren.ExpressionFoundException("SDebitNoteCount")
                Else
                    m_SDebitNoteCount = Value
                    DirtyFields("SDebitNoteCount") = "SDebitNoteCount"
                    ' SDebitNoteCount = 1 queues 1.
                    AssignmentParams("@param_SDebitNoteCount") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' A Decimal column value is held as its nearest Double after loading.
    ''' </summary>
    Public Property SDebitNoteValue() As System.Double
        Get
            If Not IsAffected Then
                ' Returns the stored Double without rounding.
                Return m_SDebitNoteValue
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Double)
            If Not IsAffected Then
                ' Checked before any assignment, so a refused set leaves all three stores
                ' unchanged.
                If ExpressionParams.ContainsKey("@param_SDebitNoteValue") Then
                    Throw New Fennoren.ExpressionFoundException("SDebitNoteValue")
                Else
                    m_SDebitNoteValue = Value
                    DirtyFields("SDebitNoteValue") = "SDebitNoteValue"
                    ' SDebitNoteValue = 60 queues 60.0.
                    AssignmentParams("@param_SDebitNoteValue") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' A single amount with no count, stored separately from CExcess.
    ''' </summary>
    Public Property SExcess() As System.Double
        Get
            If Not IsAffected Then
                ' A NULL column on reload leaves the earlier amount in place.
                Return m_SExcess
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Double)
            If Not IsAffected Then
                ' An expression for CExcess does not block this key.
                If ExpressionParams.ContainsKey("@param_SExcess") Then
                    Throw New Fennoren.ExpressionFoundException("SExcess")
                Else
                    m_SExcess = Value
                    DirtyFields("SExcess") = "SExcess"
                    ' SExcess = 8.5 queues 8.5 with no count entry beside it.
                    AssignmentParams("@param_SExcess") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored separately from SExcess. The two are not netted here.
    ''' </summary>
    Public Property SShortage() As System.Double
        Get
            If Not IsAffected Then
                ' Returns whichever of the last load or set came later.
                Return m_SShortage
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Double)
            If Not IsAffected Then
                ' Only @param_SShortage blocks this setter.
                If ExpressionParams.ContainsKey("@param_SShortage") Then
                    Throw New Fennoren.ExpressionFoundException("SShortage")
                Else
                    m_SShortage = Value
                    DirtyFields("SShortage") = "SShortage"
                    ' SShortage = 3.25 queues 3.25, separately from any SExcess entry.
                    AssignmentParams("@param_SShortage") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' A single amount. It is not subtracted from PaymentValue by this class.
    ''' </summary>
    Public Property PaymentDiscount() As System.Double
        Get
            If Not IsAffected Then
                ' Returns 0.0 on a new object until a load or set.
                Return m_PaymentDiscount
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Double)
            If Not IsAffected Then
                ' The key is a literal and must match the entry used for this column in
                ' ExpressionParams.
                If ExpressionParams.ContainsKey("@param_PaymentDiscount") Then
                    Throw New Fennoren.ExpressionFoundException("PaymentDiscount")
                Else
                    m_PaymentDiscount = Value
                    DirtyFields("PaymentDiscount") = "PaymentDiscount"
                    ' PaymentDiscount = 20 queues 20.0, and PaymentValue is neither read nor
                    ' changed here.
                    AssignmentParams("@param_PaymentDiscount") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' No check ties this to CashPaymentCount plus ChequePaymentCount.
    ''' </summary>
    Public Property PaymentCount() As System.Int32
        Get
            If Not IsAffected Then
                ' Returns 0 on a new object until a load or set.
                Return m_PaymentCount
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Int32)
            If Not IsAffected Then
                ' Keys for CashPaymentCount and ChequePaymentCount are separate and do not block
                ' this count.
                If ExpressionParams.ContainsKey("@param_PaymentCount") Then
                    Throw New Fennoren.ExpressionFoundException("PaymentCount")
                Else
                    m_PaymentCount = Value
                    DirtyFields("PaymentCount") = "PaymentCount"
                    ' PaymentCount = 6 queues 6.
                    AssignmentParams("@param_PaymentCount") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Not recalculated from CashPaymentValue and ChequePaymentValue.
    ''' </summary>
    Public Property PaymentValue() As System.Double
        Get
            If Not IsAffected Then
                ' The getter ignores ExpressionParams and returns the stored amount while an
                ' expression is pending.
                Return m_PaymentValue
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Double)
            If Not IsAffected Then
                ' Checked before any change, so the previous amount stays readable when the set is
                ' refused.
                If ExpressionParams.ContainsKey("@param_PaymentValue") Then
                    Throw New Fennoren.ExpressionFoundException("PaymentValue")
                Else
                    m_PaymentValue = Value
                    DirtyFields("PaymentValue") = "PaymentValue"
                    ' With CashPaymentValue 100 and ChequePaymentValue 400 set, PaymentValue = 450
                    ' still queues 450, since this setter reads neither.
                    AssignmentParams("@param_PaymentValue") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Setting this marks only CashPaymentCount dirty.
    ''' </summary>
    Public Property CashPaymentCount() As System.Int32
        Get
            If Not IsAffected Then
                ' Returns whichever of the last load or set came later.
                Return m_CashPaymentCount
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Int32)
            If Not IsAffected Then
                ' Only this key blocks the setter.
                If ExpressionParams.ContainsKey("@param_CashPaymentCount") Then
                    Throw New Fennoren.ExpressionFoundException("CashPaymentCount")
                Else
                    m_CashPaymentCount = Value
                    DirtyFields("CashPaymentCount") = "CashPaymentCount"
                    ' CashPaymentCount = 3 queues 3.
                    AssignmentParams("@param_CashPaymentCount") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Setting this marks only CashPaymentValue dirty.
    ''' </summary>
    Public Property CashPaymentValue() As System.Double
        Get
            If Not IsAffected Then
                ' Returns 0.0 until a row is loaded or the value is set.
                Return m_CashPaymentValue
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Double)
            If Not IsAffected Then
                ' The test runs even for an unchanged value.
                If ExpressionParams.ContainsKey("@param_CashPaymentValue") Then
                    Throw New Fennoren.ExpressionFoundException("CashPaymentValue")
                Else
                    m_CashPaymentValue = Value
                    DirtyFields("CashPaymentValue") = "CashPaymentValue"
                    ' CashPaymentValue = 100 queues 100.0.
                    AssignmentParams("@param_CashPaymentValue") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Zero and negative counts are stored as given.
    ''' </summary>
    Public Property ChequePaymentCount() As System.Int32
        Get
            If Not IsAffected Then
                ' A NULL column on reload leaves the earlier count in place.
                Return m_ChequePaymentCount
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Int32)
            If Not IsAffected Then
                ' An expression for ChequePaymentValue does not block this key.
                If ExpressionParams.ContainsKey("@param_ChequePaymentCount") Then
                    Throw New Fennoren.ExpressionFoundException("ChequePaymentCount")
                Else
                    m_ChequePaymentCount = Value
                    DirtyFields("ChequePaymentCount") = "ChequePaymentCount"
                    ' ChequePaymentCount = 2 queues 2.
                    AssignmentParams("@param_ChequePaymentCount") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Not linked to SBouncedChequesValue.
    ''' </summary>
    Public Property ChequePaymentValue() As System.Double
        Get
            If Not IsAffected Then
                ' Returns the stored Double without rounding.
                Return m_ChequePaymentValue
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Double)
            If Not IsAffected Then
                ' Checked before any change, so a refused set keeps the old amount readable.
                If ExpressionParams.ContainsKey("@param_ChequePaymentValue") Then
                    Throw New Fennoren.ExpressionFoundException("ChequePaymentValue")
                Else
                    m_ChequePaymentValue = Value
                    DirtyFields("ChequePaymentValue") = "ChequePaymentValue"
                    ' If the object is reloaded after ChequePaymentValue = 400, the field shows
                    ' the loaded amount while the parameter still holds 400.
                    AssignmentParams("@param_ChequePaymentValue") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Written "Cheques" in the plural, matching CBouncedChequesCount.
    ''' </summary>
    Public Property SBouncedChequesCount() As System.Int32
        Get
            If Not IsAffected Then
                ' Returns 0 on a new object until a load or set.
                Return m_SBouncedChequesCount
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Int32)
            If Not IsAffected Then
                ' The plural Cheques in the key must match the ExpressionParams entry for this
                ' column.
                If ExpressionParams.ContainsKey("@param_SBouncedChequesCount") Then
                    Throw New Fennoren.ExpressionFoundException("SBouncedChequesCount")
                Else
                    m_SBouncedChequesCount = Value
                    DirtyFields("SBouncedChequesCount") = "SBouncedChequesCount"
                    ' SBouncedChequesCount = 1 queues 1.
                    AssignmentParams("@param_SBouncedChequesCount") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Separate from CBouncedChequesValue.
    ''' </summary>
    Public Property SBouncedChequesValue() As System.Double
        Get
            If Not IsAffected Then
                ' Returns whichever of the last load or set came later.
                Return m_SBouncedChequesValue
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Double)
            If Not IsAffected Then
                ' Only this key is consulted; CBouncedChequesValue has its own.
                If ExpressionParams.ContainsKey("@param_SBouncedChequesValue") Then
                    Throw New Fennoren.ExpressionFoundException("SBouncedChequesValue")
                Else
                    m_SBouncedChequesValue = Value
                    DirtyFields("SBouncedChequesValue") = "SBouncedChequesValue"
                    ' SBouncedChequesValue = 125 queues 125.0.
                    AssignmentParams("@param_SBouncedChequesValue") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Written "Advanced" with a d, unlike CAdvanceChequeCount. The column and parameter key
    ''' use this spelling.
    ''' </summary>
    Public Property SAdvancedChequeCount() As System.Int32
        Get
            If Not IsAffected Then
                ' Returns 0 on a new object until a load or set.
                Return m_SAdvancedChequeCount
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Int32)
            If Not IsAffected Then
                ' The Advanced spelling here means an entry stored under Advance would not block
                ' this setter.
                If ExpressionParams.ContainsKey("@param_SAdvancedChequeCount") Then
                    Throw New Fennoren.ExpressionFoundException("SAdvancedChequeCount")
                Else
                    m_SAdvancedChequeCount = Value
                    DirtyFields("SAdvancedChequeCount") = "SAdvancedChequeCount"
                    ' SAdvancedChequeCount = 2 queues 2.
                    AssignmentParams("@param_SAdvancedChequeCount") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Uses the "Advanced" spelling throughout.
    ''' </summary>
    Public Property SAdvancedChequeValue() As System.Double
        Get
            If Not IsAffected Then
                ' Returns the stored Double without rounding.
                Return m_SAdvancedChequeValue
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Double)
            If Not IsAffected Then
                ' Checked before any assignment.
                If ExpressionParams.ContainsKey("@param_SAdvancedChequeValue") Then
                    Throw New Fennoren.ExpressionFoundException("SAdvancedChequeValue")
                Else
                    m_SAdvancedChequeValue = Value
                    DirtyFields("SAdvancedChequeValue") = "SAdvancedChequeValue"
                    ' SAdvancedChequeValue = 350.5 queues 350.5.
                    AssignmentParams("@param_SAdvancedChequeValue") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' A count paired with SPostdatedChequeValue by name only.
    ''' </summary>
    Public Property SPostdatedChequeCount() As System.Int32
        Get
            If Not IsAffected Then
                ' Returns whichever of the last load or set came later.
                Return m_SPostdatedChequeCount
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Int32)
            If Not IsAffected Then
                ' Only @param_SPostdatedChequeCount blocks this setter.
                If ExpressionParams.ContainsKey("@param_SPostdatedChequeCount") Then
                    Throw New Fennoren.ExpressionFoundException("SPostdatedChequeCount")
                Else
                    m_SPostdatedChequeCount = Value
                    DirtyFields("SPostdatedChequeCount") = "SPostdatedChequeCount"
                    ' SPostdatedChequeCount = 3 queues 3.
                    AssignmentParams("@param_SPostdatedChequeCount") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Negative amounts pass the setter unchecked.
    ''' </summary>
    Public Property SPostdatedChequeValue() As System.Double
        Get
            If Not IsAffected Then
                ' Returns 0.0 on a new object until a load or set.
                Return m_SPostdatedChequeValue
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Double)
            If Not IsAffected Then
                ' The test runs even when Value equals the current field.
                If ExpressionParams.ContainsKey("@param_SPostdatedChequeValue") Then
                    Throw New Fennoren.ExpressionFoundException("SPostdatedChequeValue")
                Else
                    m_SPostdatedChequeValue = Value
                    DirtyFields("SPostdatedChequeValue") = "SPostdatedChequeValue"
                    ' SPostdatedChequeValue = 900 queues 900.0.
                    AssignmentParams("@param_SPostdatedChequeValue") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' A Double quantity, so a fractional stock figure keeps its fraction.
    ''' </summary>
    Public Property Stock() As System.Double
        Get
            If Not IsAffected Then
                ' Returns the quantity with its fraction, so 12.75 units loaded or set come back
                ' as 12.75.
                Return m_Stock
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Double)
            If Not IsAffected Then
                ' An expression for FreeStock or Temporarystock does not block this key.
                If ExpressionParams.ContainsKey("@param_Stock") Then
                    Throw New Fennoren.ExpressionFoundException("Stock")
                Else
                    m_Stock = Value
                    DirtyFields("Stock") = "Stock"
                    ' Stock = 0.333 queues the Double nearest to 0.333, with no rounding to a
                    ' whole unit.
                    AssignmentParams("@param_Stock") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Written with a lowercase "stock" in every place it is named. Keep it identical to the
    ''' column.
    ''' </summary>
    Public Property Temporarystock() As System.Double
        Get
            If Not IsAffected Then
                ' Returns whichever of the last load or set came later.
                Return m_Temporarystock
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Double)
            If Not IsAffected Then
                ' The lowercase stock in this key must match the ExpressionParams entry used for
                ' this column.
                If ExpressionParams.ContainsKey("@param_Temporarystock") Then
                    Throw New Fennoren.ExpressionFoundException("Temporarystock")
                Else
                    m_Temporarystock = Value
                    DirtyFields("Temporarystock") = "Temporarystock"
                    ' Temporarystock = 4.5 queues 4.5, separately from any Stock entry.
                    AssignmentParams("@param_Temporarystock") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Written with a lowercase "at". The column string and the parameter key use the same
    ''' spelling.
    ''' </summary>
    Public Property TempStockValueatItemCost() As System.Double
        Get
            If Not IsAffected Then
                ' Returns 0.0 on a new object until a load or set.
                Return m_TempStockValueatItemCost
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Double)
            If Not IsAffected Then
                ' The lowercase at in the key must match the entry stored for this column.
                If ExpressionParams.ContainsKey("@param_TempStockValueatItemCost") Then
                    Throw New Fennoren.ExpressionFoundException("TempStockValueatItemCost")
                Else
                    m_TempStockValueatItemCost = Value
                    DirtyFields("TempStockValueatItemCost") = "TempStockValueatItemCost"
                    ' TempStockValueatItemCost = 1200.75 queues 1200.75.
                    AssignmentParams("@param_TempStockValueatItemCost") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Not linked to Stock. Both are stored separately.
    ''' </summary>
    Public Property FreeStock() As System.Double
        Get
            If Not IsAffected Then
                ' A NULL column on reload leaves the earlier quantity in place.
                Return m_FreeStock
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Double)
            If Not IsAffected Then
                ' Only @param_FreeStock blocks this setter.
                If ExpressionParams.ContainsKey("@param_FreeStock") Then
                    Throw New Fennoren.ExpressionFoundException("FreeStock")
                Else
                    m_FreeStock = Value
                    DirtyFields("FreeStock") = "FreeStock"
                    ' FreeStock = 2.5 queues 2.5, while Stock keeps whatever entry its own setter
                    ' made.
                    AssignmentParams("@param_FreeStock") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The Gross, Vat and Net stock values are stored separately. Nothing here makes Net equal
    ''' Gross plus or minus Vat.
    ''' </summary>
    Public Property StockValueAtGross_ItemCost() As System.Double
        Get
            If Not IsAffected Then
                ' Returns the stored Double without rounding.
                Return m_StockValueAtGross_ItemCost
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Double)
            If Not IsAffected Then
                ' Checked before any assignment, so a refused set leaves all three stores
                ' unchanged.
                If ExpressionParams.ContainsKey("@param_StockValueAtGross_ItemCost") Then
                    Throw New Fennoren.ExpressionFoundException("StockValueAtGross_ItemCost")
                Else
                    m_StockValueAtGross_ItemCost = Value
                    DirtyFields("StockValueAtGross_ItemCost") = "StockValueAtGross_ItemCost"
                    ' For example, with a gross value of 1000 and a Vat value of 150 set, nothing
                    ' here derives 850 or 1150 for the Net column.
                    AssignmentParams("@param_StockValueAtGross_ItemCost") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Written "itemCost" with a lowercase i, unlike StockValueAtGross_ItemCost. Each must
    ''' match its own column.
    ''' </summary>
    Public Property StockValueAtVat_itemCost() As System.Double
        Get
            If Not IsAffected Then
                ' Returns whichever of the last load or set came later.
                Return m_StockValueAtVat_itemCost
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Double)
            If Not IsAffected Then
                ' The lowercase itemCost in this key must match the entry stored for this column.
                If ExpressionParams.ContainsKey("@param_StockValueAtVat_itemCost") Then
                    Throw New Fennoren.ExpressionFoundException("StockValueAtVat_itemCost")
                Else
                    m_StockValueAtVat_itemCost = Value
                    DirtyFields("StockValueAtVat_itemCost") = "StockValueAtVat_itemCost"
                    ' StockValueAtVat_itemCost = 150 queues 150.0.
                    AssignmentParams("@param_StockValueAtVat_itemCost") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Not computed from the gross and Vat values. It is set and saved on its own.
    ''' </summary>
    Public Property StockValueAtNet_ItemCost() As System.Double
        Get
            If Not IsAffected Then
                ' Returns 0.0 on a new object until a load or set.
                Return m_StockValueAtNet_ItemCost
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Double)
            If Not IsAffected Then
                ' Only this key blocks the setter.
                If ExpressionParams.ContainsKey("@param_StockValueAtNet_ItemCost") Then
                    Throw New Fennoren.ExpressionFoundException("StockValueAtNet_ItemCost")
                Else
                    m_StockValueAtNet_ItemCost = Value
                    DirtyFields("StockValueAtNet_ItemCost") = "StockValueAtNet_ItemCost"
                    ' StockValueAtNet_ItemCost = 850 queues 850.0 under its own key.
                    AssignmentParams("@param_StockValueAtNet_ItemCost") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The PPrice values are a separate set of three from the ItemCost values.
    ''' </summary>
    Public Property StockValueAtGross_PPrice() As System.Double
        Get
            If Not IsAffected Then
                ' The getter ignores ExpressionParams and returns the stored amount while an
                ' expression is pending.
                Return m_StockValueAtGross_PPrice
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Double)
            If Not IsAffected Then
                ' The PPrice keys are separate from the ItemCost keys, so an expression on one
                ' does not block the other.
                If ExpressionParams.ContainsKey("@param_StockValueAtGross_PPrice") Then
                    Throw New Fennoren.ExpressionFoundException("StockValueAtGross_PPrice")
                Else
                    m_StockValueAtGross_PPrice = Value
                    DirtyFields("StockValueAtGross_PPrice") = "StockValueAtGross_PPrice"
                    ' StockValueAtGross_PPrice = 1400 queues 1400.0.
                    AssignmentParams("@param_StockValueAtGross_PPrice") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Uses a capital P in "PPrice" but "Vat" in mixed case. Keep both as the column spells
    ''' them.
    ''' </summary>
    Public Property StockValueAtVat_PPrice() As System.Double
        Get
            If Not IsAffected Then
                ' Returns the stored Double without rounding.
                Return m_StockValueAtVat_PPrice
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Double)
            If Not IsAffected Then
                ' Checked before any change.
                If ExpressionParams.ContainsKey("@param_StockValueAtVat_PPrice") Then
                    Throw New Fennoren.ExpressionFoundException("StockValueAtVat_PPrice")
                Else
                    m_StockValueAtVat_PPrice = Value
                    DirtyFields("StockValueAtVat_PPrice") = "StockValueAtVat_PPrice"
                    ' StockValueAtVat_PPrice = 210.5 queues 210.5.
                    AssignmentParams("@param_StockValueAtVat_PPrice") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Not computed from the other PPrice values.
    ''' </summary>
    Public Property StockValueAtNet_PPrice() As System.Double
        Get
            If Not IsAffected Then
                ' Returns whichever of the last load or set came later.
                Return m_StockValueAtNet_PPrice
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Double)
            If Not IsAffected Then
                ' Only this key is consulted.
                If ExpressionParams.ContainsKey("@param_StockValueAtNet_PPrice") Then
                    Throw New Fennoren.ExpressionFoundException("StockValueAtNet_PPrice")
                Else
                    m_StockValueAtNet_PPrice = Value
                    DirtyFields("StockValueAtNet_PPrice") = "StockValueAtNet_PPrice"
                    ' StockValueAtNet_PPrice = 1189.5 queues 1189.5.
                    AssignmentParams("@param_StockValueAtNet_PPrice") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The free stock values mirror the stock values by name but are stored apart. They are not
    ''' derived from FreeStock.
    ''' </summary>
    Public Property FreeStockValueAtGross_ItemCost() As System.Double
        Get
            If Not IsAffected Then
                ' A NULL column on reload leaves the earlier amount in place.
                Return m_FreeStockValueAtGross_ItemCost
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Double)
            If Not IsAffected Then
                ' The FreeStock prefix makes this a separate key from StockValueAtGross_ItemCost.
                If ExpressionParams.ContainsKey("@param_FreeStockValueAtGross_ItemCost") Then
                    Throw New Fennoren.ExpressionFoundException("FreeStockValueAtGross_ItemCost")
                Else
                    m_FreeStockValueAtGross_ItemCost = Value
                    DirtyFields("FreeStockValueAtGross_ItemCost") = "FreeStockValueAtGross_ItemCost"
                    ' FreeStockValueAtGross_ItemCost = 300 queues 300.0.
                    AssignmentParams("@param_FreeStockValueAtGross_ItemCost") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Written "itemCost" with a lowercase i, like StockValueAtVat_itemCost.
    ''' </summary>
    Public Property FreeStockValueAtVat_itemCost() As System.Double
        Get
            If Not IsAffected Then
                ' Returns 0.0 on a new object until a load or set.
                Return m_FreeStockValueAtVat_itemCost
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Double)
            If Not IsAffected Then
                ' The lowercase itemCost must match the entry stored for this column.
                If ExpressionParams.ContainsKey("@param_FreeStockValueAtVat_itemCost") Then
                    Throw New Fennoren.ExpressionFoundException("FreeStockValueAtVat_itemCost")
                Else
                    m_FreeStockValueAtVat_itemCost = Value
                    DirtyFields("FreeStockValueAtVat_itemCost") = "FreeStockValueAtVat_itemCost"
                    ' FreeStockValueAtVat_itemCost = 45 queues 45.0.
                    AssignmentParams("@param_FreeStockValueAtVat_itemCost") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Not computed from the gross and Vat free stock values.
    ''' </summary>
    Public Property FreeStockValueAtNet_ItemCost() As System.Double
        Get
            If Not IsAffected Then
                ' Returns whichever of the last load or set came later.
                Return m_FreeStockValueAtNet_ItemCost
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Double)
            If Not IsAffected Then
                ' Only this key blocks the setter.
                If ExpressionParams.ContainsKey("@param_FreeStockValueAtNet_ItemCost") Then
                    Throw New Fennoren.ExpressionFoundException("FreeStockValueAtNet_ItemCost")
                Else
                    m_FreeStockValueAtNet_ItemCost = Value
                    DirtyFields("FreeStockValueAtNet_ItemCost") = "FreeStockValueAtNet_ItemCost"
                    ' FreeStockValueAtNet_ItemCost = 255 queues 255.0.
                    AssignmentParams("@param_FreeStockValueAtNet_ItemCost") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' One of three PPrice values for free stock, each set on its own.
    ''' </summary>
    Public Property FreeStockValueAtGross_PPrice() As System.Double
        Get
            If Not IsAffected Then
                ' Returns the stored Double without rounding.
                Return m_FreeStockValueAtGross_PPrice
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Double)
            If Not IsAffected Then
                ' Checked before any assignment.
                If ExpressionParams.ContainsKey("@param_FreeStockValueAtGross_PPrice") Then
                    Throw New Fennoren.ExpressionFoundException("FreeStockValueAtGross_PPrice")
                Else
                    m_FreeStockValueAtGross_PPrice = Value
                    DirtyFields("FreeStockValueAtGross_PPrice") = "FreeStockValueAtGross_PPrice"
                    ' FreeStockValueAtGross_PPrice = 420 queues 420.0.
                    AssignmentParams("@param_FreeStockValueAtGross_PPrice") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Spelled like StockValueAtVat_PPrice apart from the FreeStock prefix.
    ''' </summary>
    Public Property FreeStockValueAtVat_PPrice() As System.Double
        Get
            If Not IsAffected Then
                ' Returns 0.0 on a new object until a load or set.
                Return m_FreeStockValueAtVat_PPrice
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Double)
            If Not IsAffected Then
                ' Only this key is consulted.
                If ExpressionParams.ContainsKey("@param_FreeStockValueAtVat_PPrice") Then
                    Throw New Fennoren.ExpressionFoundException("FreeStockValueAtVat_PPrice")
                Else
                    m_FreeStockValueAtVat_PPrice = Value
                    DirtyFields("FreeStockValueAtVat_PPrice") = "FreeStockValueAtVat_PPrice"
                    ' FreeStockValueAtVat_PPrice = 63 queues 63.0.
                    AssignmentParams("@param_FreeStockValueAtVat_PPrice") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Not computed from the other free stock PPrice values.
    ''' </summary>
    Public Property FreeStockValueAtNet_PPrice() As System.Double
        Get
            If Not IsAffected Then
                ' Returns whichever of the last load or set came later.
                Return m_FreeStockValueAtNet_PPrice
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Double)
            If Not IsAffected Then
                ' The test runs even when Value equals the current field.
                If ExpressionParams.ContainsKey("@param_FreeStockValueAtNet_PPrice") Then
                    Throw New Fennoren.ExpressionFoundException("FreeStockValueAtNet_PPrice")
                Else
                    m_FreeStockValueAtNet_PPrice = Value
                    DirtyFields("FreeStockValueAtNet_PPrice") = "FreeStockValueAtNet_PPrice"
                    ' FreeStockValueAtNet_PPrice = 357 queues 357.0.
                    AssignmentParams("@param_FreeStockValueAtNet_PPrice") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Not tied to CashTarget. Both are plain stored amounts.
    ''' </summary>
    Public Property TotalTarget() As System.Double
        Get
            If Not IsAffected Then
                ' Returns 0.0 on a new object until a load or set.
                Return m_TotalTarget
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Double)
            If Not IsAffected Then
                ' An expression for CashTarget does not block this key.
                If ExpressionParams.ContainsKey("@param_TotalTarget") Then
                    Throw New Fennoren.ExpressionFoundException("TotalTarget")
                Else
                    m_TotalTarget = Value
                    DirtyFields("TotalTarget") = "TotalTarget"
                    ' TotalTarget = 50000 queues 50000.0.
                    AssignmentParams("@param_TotalTarget") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' No check keeps this at or below TotalTarget.
    ''' </summary>
    Public Property CashTarget() As System.Double
        Get
            If Not IsAffected Then
                ' Returns whichever of the last load or set came later.
                Return m_CashTarget
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Double)
            If Not IsAffected Then
                ' Only @param_CashTarget blocks this setter.
                If ExpressionParams.ContainsKey("@param_CashTarget") Then
                    Throw New Fennoren.ExpressionFoundException("CashTarget")
                Else
                    m_CashTarget = Value
                    DirtyFields("CashTarget") = "CashTarget"
                    ' For example, CashTarget = 60000 is queued even when TotalTarget holds 50000.
                    AssignmentParams("@param_CashTarget") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored as given. It is not computed from the receipts, payments or notes in this class.
    ''' </summary>
    Public Property CClosingBalance() As System.Double
        Get
            If Not IsAffected Then
                ' Returns the stored Double without rounding.
                Return m_CClosingBalance
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Double)
            If Not IsAffected Then
                ' Checked before any assignment, so a refused set leaves all three stores
                ' unchanged.
                If ExpressionParams.ContainsKey("@param_CClosingBalance") Then
                    Throw New Fennoren.ExpressionFoundException("CClosingBalance")
                Else
                    m_CClosingBalance = Value
                    DirtyFields("CClosingBalance") = "CClosingBalance"
                    ' CClosingBalance = 4200.5 queues 4200.5.
                    AssignmentParams("@param_CClosingBalance") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored separately from CClosingBalance, with no calculation between them.
    ''' </summary>
    Public Property SClosingBalance() As System.Double
        Get
            If Not IsAffected Then
                ' Returns whichever of the last load or set came later.
                Return m_SClosingBalance
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Get
        Set(ByVal Value As System.Double)
            If Not IsAffected Then
                ' Only this key is consulted; CClosingBalance has its own.
                If ExpressionParams.ContainsKey("@param_SClosingBalance") Then
                    Throw New Fennoren.ExpressionFoundException("SClosingBalance")
                Else
                    m_SClosingBalance = Value
                    DirtyFields("SClosingBalance") = "SClosingBalance"
                    ' SClosingBalance = -1200 queues -1200.0, with no sign check.
                    AssignmentParams("@param_SClosingBalance") = Value
                End If
            Else
                Throw New Fennoren.DShopaid.NoCurrentDailyStatisticsException()
            End If
        End Set
    End Property

#End Region
''' <summary>
''' Creates an object with no row read. Transaction defaults to Nothing, and Table is set to
''' DailyStatistics after the base constructor returns.
''' </summary>
Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
' Only Connection and Transaction go to the base here, so this overload reaches a different base
' constructor from the one that takes Condition, and an omitted Transaction is passed on as
' Nothing.
MyBase.New(Connection, Transaction)
' Table is the table name that appears in the missing-column error raised by
' SetFieldValuesToFieldMembers.
Table = "DailyStatistics"
End Sub

''' <summary>
''' Passes Condition, Transaction and IsLockRequired unchanged to the base constructor.
''' IsLockRequired defaults to False and Transaction to Nothing.
''' </summary>
Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
' Visual Basic requires MyBase.New as the first statement, so no setup of this class can run
' before the base constructor receives Condition, Connection, Transaction and IsLockRequired.
MyBase.New(Condition, Connection, Transaction, IsLockRequired)
' Table is assigned only after MyBase.New returns. While the base constructor runs,
' Table does not yet hold DailyStatistics.
Table = "DailyStatistics"
End Sub

    ''' <summary>
    ''' Copies one row from Reader into the private fields. It does not touch DirtyFields or
    ''' AssignmentParams, so a freshly loaded object has nothing marked for saving. The reader
    ''' must already sit on a row, and every column named below must be in the result set.
    ''' Because the method is Overridable, a derived class can replace it.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        ' Columns are copied one at a time in this order. If a later column fails, the fields
        ' before it already hold the new row's values and the fields after it keep their old
        ' ones. A failed load can therefore leave the object mixed.
        Try
            ' A NULL column leaves its field as it was. A new object keeps DateTime's default
            ' value, and an object loaded a second time keeps whatever the earlier load put
            ' there.
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionDate")) Then
                ' GetValue returns Object, so this assignment relies on Visual Basic's
                ' implicit conversion. A value that cannot become a DateTime raises
                ' InvalidCastException, which the general Catch below handles.
                m_TransactionDate = Reader.GetValue(Reader.GetOrdinal("TransactionDate"))
            End If
            ' The name BillCount is looked up twice, once for the NULL test and once for the read,
            ' so both strings must stay identical.
            If Not Reader.IsDBNull(Reader.GetOrdinal("BillCount")) Then
                ' The implicit conversion to Int32 raises OverflowException for a value above
                ' 2147483647. A fractional value is rounded to the nearest even number, so 2.5
                ' loads as 2 and 3.5 loads as 4.
                m_BillCount = Reader.GetValue(Reader.GetOrdinal("BillCount"))
            End If
            ' An Int64 value of 3000000000 in a count column would fail in the conversion above,
            ' but this amount column takes it as a Double without loss.
            If Not Reader.IsDBNull(Reader.GetOrdinal("BillValue")) Then
                ' A Decimal or Single column value becomes a Double here. A Decimal amount
                ' such as 0.1 is held as the nearest Double, not exactly.
                m_BillValue = Reader.GetValue(Reader.GetOrdinal("BillValue"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CashBillCount")) Then
                ' The column's position in the result set does not matter, because it is found by
                ' name.
                m_CashBillCount = Reader.GetValue(Reader.GetOrdinal("CashBillCount"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CashBillValue")) Then
                ' A CashBillValue column holding Boolean True would load as -1, since that is how
                ' the implicit conversion turns True into a Double.
                m_CashBillValue = Reader.GetValue(Reader.GetOrdinal("CashBillValue"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreditBillCount")) Then
                ' A Decimal column value of 4.5 loads as 4, and 5.5 as 6, by the same
                ' round-half-to-even rule.
                m_CreditBillCount = Reader.GetValue(Reader.GetOrdinal("CreditBillCount"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreditBillValue")) Then
                ' A string column holding text that is not a number raises InvalidCastException
                ' here, which the general Catch handles by closing the reader.
                m_CreditBillValue = Reader.GetValue(Reader.GetOrdinal("CreditBillValue"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CardBillCount")) Then
                ' An Int16 or Byte column widens into the Int32 field without loss.
                m_CardBillCount = Reader.GetValue(Reader.GetOrdinal("CardBillCount"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CardBillValue")) Then
                ' An Int32 column value of 250 loads as 250.0.
                m_CardBillValue = Reader.GetValue(Reader.GetOrdinal("CardBillValue"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CouponBillCount")) Then
                ' A NULL here on the first load of a new object leaves 0.
                m_CouponBillCount = Reader.GetValue(Reader.GetOrdinal("CouponBillCount"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CouponBillValue")) Then
                ' Extra columns in the result set are never read, so a query may return more than
                ' this method uses.
                m_CouponBillValue = Reader.GetValue(Reader.GetOrdinal("CouponBillValue"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CCNCount")) Then
                ' The count is read separately from CCNValue, so a failure here leaves CCNValue
                ' and every field after it with their old values.
                m_CCNCount = Reader.GetValue(Reader.GetOrdinal("CCNCount"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CCNValue")) Then
                ' A DateTime column under this name would raise InvalidCastException, since a date
                ' cannot become a Double.
                m_CCNValue = Reader.GetValue(Reader.GetOrdinal("CCNValue"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SalesReturnCount")) Then
                ' Values from -2147483648 to 2147483647 load as given.
                m_SalesReturnCount = Reader.GetValue(Reader.GetOrdinal("SalesReturnCount"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SalesReturnValue")) Then
                ' A Decimal 0.15 is held as the nearest Double.
                m_SalesReturnValue = Reader.GetValue(Reader.GetOrdinal("SalesReturnValue"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SalesReturnInAccCount")) Then
                ' An Int64 value above the Int32 range raises OverflowException here, handled by
                ' the general Catch.
                m_SalesReturnInAccCount = Reader.GetValue(Reader.GetOrdinal("SalesReturnInAccCount"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SalesReturnInAccValue")) Then
                ' A NULL column keeps the earlier amount instead of resetting it.
                m_SalesReturnInAccValue = Reader.GetValue(Reader.GetOrdinal("SalesReturnInAccValue"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SalesReturnInBillCount")) Then
                ' The read uses the same literal as the NULL test just above.
                m_SalesReturnInBillCount = Reader.GetValue(Reader.GetOrdinal("SalesReturnInBillCount"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SalesReturnInBillValue")) Then
                ' A Single column widens to Double without loss of its binary value.
                m_SalesReturnInBillValue = Reader.GetValue(Reader.GetOrdinal("SalesReturnInBillValue"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CustomerDCCount")) Then
                ' A fractional column value rounds to the nearest whole number, with halves going
                ' to the even one.
                m_CustomerDCCount = Reader.GetValue(Reader.GetOrdinal("CustomerDCCount"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CustomerDCValue")) Then
                ' A NULL column leaves the field as it was.
                m_CustomerDCValue = Reader.GetValue(Reader.GetOrdinal("CustomerDCValue"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CancelledBillCount")) Then
                ' An Int16 column widens into the Int32 field.
                m_CancelledBillCount = Reader.GetValue(Reader.GetOrdinal("CancelledBillCount"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CancelledBillValue")) Then
                ' Any conversion failure here leaves earlier fields already set from this row.
                m_CancelledBillValue = Reader.GetValue(Reader.GetOrdinal("CancelledBillValue"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CancelledSalesReturnCount")) Then
                ' A Decimal 2.5 loads as 2.
                m_CancelledSalesReturnCount = Reader.GetValue(Reader.GetOrdinal("CancelledSalesReturnCount"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CancelledSalesReturnValue")) Then
                ' A NULL column keeps the earlier amount.
                m_CancelledSalesReturnValue = Reader.GetValue(Reader.GetOrdinal("CancelledSalesReturnValue"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CancelledCustomerDCCount")) Then
                ' The column string spells DC in capitals.
                m_CancelledCustomerDCCount = Reader.GetValue(Reader.GetOrdinal("CancelledCustomerDCCount"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CancelledCustomerDCValue")) Then
                ' An Int32 column value of 80 loads as 80.0.
                m_CancelledCustomerDCValue = Reader.GetValue(Reader.GetOrdinal("CancelledCustomerDCValue"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PendingCCNCount")) Then
                ' An Int64 column value above the Int32 range raises OverflowException.
                m_PendingCCNCount = Reader.GetValue(Reader.GetOrdinal("PendingCCNCount"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PendingCCNValue")) Then
                ' A NULL column leaves the field as it was.
                m_PendingCCNValue = Reader.GetValue(Reader.GetOrdinal("PendingCCNValue"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PurchaseCount")) Then
                ' A column value of 3.5 loads as 4.
                m_PurchaseCount = Reader.GetValue(Reader.GetOrdinal("PurchaseCount"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PurchaseValue")) Then
                ' A Decimal amount is held as its nearest Double.
                m_PurchaseValue = Reader.GetValue(Reader.GetOrdinal("PurchaseValue"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CashPurchaseCount")) Then
                ' Values within the Int32 range load as given.
                m_CashPurchaseCount = Reader.GetValue(Reader.GetOrdinal("CashPurchaseCount"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CashPurchaseValue")) Then
                ' A NULL column keeps the earlier amount.
                m_CashPurchaseValue = Reader.GetValue(Reader.GetOrdinal("CashPurchaseValue"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreditPurchaseCount")) Then
                ' A column value of -1.5 loads as -2.
                m_CreditPurchaseCount = Reader.GetValue(Reader.GetOrdinal("CreditPurchaseCount"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreditPurchaseValue")) Then
                ' A Single column widens to Double.
                m_CreditPurchaseValue = Reader.GetValue(Reader.GetOrdinal("CreditPurchaseValue"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PurchaseReturnCount")) Then
                ' A NULL column keeps the earlier count.
                m_PurchaseReturnCount = Reader.GetValue(Reader.GetOrdinal("PurchaseReturnCount"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PurchaseReturnValue")) Then
                ' A Decimal amount is held as its nearest Double.
                m_PurchaseReturnValue = Reader.GetValue(Reader.GetOrdinal("PurchaseReturnValue"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PurchaseReturnInAccCount")) Then
                ' The column string uses InAcc exactly as the property does.
                m_PurchaseReturnInAccCount = Reader.GetValue(Reader.GetOrdinal("PurchaseReturnInAccCount"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PurchaseReturnInAccValue")) Then
                ' A NULL column keeps the earlier amount.
                m_PurchaseReturnInAccValue = Reader.GetValue(Reader.GetOrdinal("PurchaseReturnInAccValue"))
            End If
            ' The column string uses a lowercase "count" here. It must match the
            ' DailyStatistics column exactly.
            If Not Reader.IsDBNull(Reader.GetOrdinal("PurchaseReturnBillcount")) Then
                ' A column value of 1.5 loads as 2.
                m_PurchaseReturnBillcount = Reader.GetValue(Reader.GetOrdinal("PurchaseReturnBillcount"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PurchaseReturnBillValue")) Then
                ' The capital V here differs from the lowercase count in the column above.
                m_PurchaseReturnBillValue = Reader.GetValue(Reader.GetOrdinal("PurchaseReturnBillValue"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SupplierDcCount")) Then
                ' The column string uses Dc.
                m_SupplierDcCount = Reader.GetValue(Reader.GetOrdinal("SupplierDcCount"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SupplierDcValue")) Then
                ' A NULL column keeps the earlier amount.
                m_SupplierDcValue = Reader.GetValue(Reader.GetOrdinal("SupplierDcValue"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CancelledPurchaseCount")) Then
                ' An Int16 column widens into the Int32 field.
                m_CancelledPurchaseCount = Reader.GetValue(Reader.GetOrdinal("CancelledPurchaseCount"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CancelledPurchaseValue")) Then
                ' A Decimal amount is held as its nearest Double.
                m_CancelledPurchaseValue = Reader.GetValue(Reader.GetOrdinal("CancelledPurchaseValue"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CancelledPurchaseReturnCount")) Then
                ' A NULL column keeps the earlier count.
                m_CancelledPurchaseReturnCount = Reader.GetValue(Reader.GetOrdinal("CancelledPurchaseReturnCount"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CancelledPurchaseReturnValue")) Then
                ' A Single column widens to Double.
                m_CancelledPurchaseReturnValue = Reader.GetValue(Reader.GetOrdinal("CancelledPurchaseReturnValue"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CancelledSupplierDCCount")) Then
                ' The column string spells DC in capitals.
                m_CancelledSupplierDCCount = Reader.GetValue(Reader.GetOrdinal("CancelledSupplierDCCount"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CancelledSupplierDCValue")) Then
                ' A NULL column keeps the earlier amount.
                m_CancelledSupplierDCValue = Reader.GetValue(Reader.GetOrdinal("CancelledSupplierDCValue"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CCreditNoteCount")) Then
                ' A column value of 0.5 loads as 0.
                m_CCreditNoteCount = Reader.GetValue(Reader.GetOrdinal("CCreditNoteCount"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CCreditNoteValue")) Then
                ' A Decimal amount is held as its nearest Double.
                m_CCreditNoteValue = Reader.GetValue(Reader.GetOrdinal("CCreditNoteValue"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CDebitNoteCount")) Then
                ' Values within the Int32 range load as given.
                m_CDebitNoteCount = Reader.GetValue(Reader.GetOrdinal("CDebitNoteCount"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CDebitNoteValue")) Then
                ' A NULL column keeps the earlier amount.
                m_CDebitNoteValue = Reader.GetValue(Reader.GetOrdinal("CDebitNoteValue"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CExcess")) Then
                ' A column with no matching count is read the same way as the paired amounts.
                m_CExcess = Reader.GetValue(Reader.GetOrdinal("CExcess"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CShortage")) Then
                ' A NULL column keeps the earlier amount.
                m_CShortage = Reader.GetValue(Reader.GetOrdinal("CShortage"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReceiptDiscount")) Then
                ' A Decimal discount is held as its nearest Double.
                m_ReceiptDiscount = Reader.GetValue(Reader.GetOrdinal("ReceiptDiscount"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReceiptCount")) Then
                ' A column value of 2.5 loads as 2.
                m_ReceiptCount = Reader.GetValue(Reader.GetOrdinal("ReceiptCount"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReceiptValue")) Then
                ' A NULL column keeps the earlier amount.
                m_ReceiptValue = Reader.GetValue(Reader.GetOrdinal("ReceiptValue"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CashReceiptCount")) Then
                ' An Int64 value above the Int32 range raises OverflowException.
                m_CashReceiptCount = Reader.GetValue(Reader.GetOrdinal("CashReceiptCount"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CashReceiptValue")) Then
                ' A Single column widens to Double.
                m_CashReceiptValue = Reader.GetValue(Reader.GetOrdinal("CashReceiptValue"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ChequeReceiptCount")) Then
                ' A NULL column keeps the earlier count.
                m_ChequeReceiptCount = Reader.GetValue(Reader.GetOrdinal("ChequeReceiptCount"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ChequeReceiptValue")) Then
                ' A Decimal amount is held as its nearest Double.
                m_ChequeReceiptValue = Reader.GetValue(Reader.GetOrdinal("ChequeReceiptValue"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CRefundCount")) Then
                ' Values within the Int32 range load as given.
                m_CRefundCount = Reader.GetValue(Reader.GetOrdinal("CRefundCount"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CRefundValue")) Then
                ' A NULL column keeps the earlier amount.
                m_CRefundValue = Reader.GetValue(Reader.GetOrdinal("CRefundValue"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CChequeDepositedCount")) Then
                ' A column value of 4.5 loads as 4.
                m_CChequeDepositedCount = Reader.GetValue(Reader.GetOrdinal("CChequeDepositedCount"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CChequeDepositedValue")) Then
                ' A Decimal amount is held as its nearest Double.
                m_CChequeDepositedValue = Reader.GetValue(Reader.GetOrdinal("CChequeDepositedValue"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CBouncedChequesCount")) Then
                ' The column string uses Cheques in the plural.
                m_CBouncedChequesCount = Reader.GetValue(Reader.GetOrdinal("CBouncedChequesCount"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CBouncedChequesValue")) Then
                ' A NULL column keeps the earlier amount.
                m_CBouncedChequesValue = Reader.GetValue(Reader.GetOrdinal("CBouncedChequesValue"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CAdvanceChequeCount")) Then
                ' The column string uses Advance, without a d.
                m_CAdvanceChequeCount = Reader.GetValue(Reader.GetOrdinal("CAdvanceChequeCount"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CAdvanceChequeValue")) Then
                ' A Decimal amount is held as its nearest Double.
                m_CAdvanceChequeValue = Reader.GetValue(Reader.GetOrdinal("CAdvanceChequeValue"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CPostdatedChequeCount")) Then
                ' A NULL column keeps the earlier count.
                m_CPostdatedChequeCount = Reader.GetValue(Reader.GetOrdinal("CPostdatedChequeCount"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CPostdatedChequeValue")) Then
                ' A Single column widens to Double.
                m_CPostdatedChequeValue = Reader.GetValue(Reader.GetOrdinal("CPostdatedChequeValue"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SCreditNoteCount")) Then
                ' A column value of 6.5 loads as 6.
                m_SCreditNoteCount = Reader.GetValue(Reader.GetOrdinal("SCreditNoteCount"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SCreditNoteValue")) Then
                ' A NULL column keeps the earlier amount.
                m_SCreditNoteValue = Reader.GetValue(Reader.GetOrdinal("SCreditNoteValue"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SDebitNoteCount")) Then
                ' An Int64 value above the Int32 range raises OverflowException.
                m_SDebitNoteCount = Reader.GetValue(Reader.GetOrdinal("SDebitNoteCount"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SDebitNoteValue")) Then
                ' A Decimal amount is held as its nearest Double.
                m_SDebitNoteValue = Reader.GetValue(Reader.GetOrdinal("SDebitNoteValue"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SExcess")) Then
                ' A NULL column keeps the earlier amount.
                m_SExcess = Reader.GetValue(Reader.GetOrdinal("SExcess"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SShortage")) Then
                ' A Single column widens to Double.
                m_SShortage = Reader.GetValue(Reader.GetOrdinal("SShortage"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PaymentDiscount")) Then
                ' A Decimal discount is held as its nearest Double.
                m_PaymentDiscount = Reader.GetValue(Reader.GetOrdinal("PaymentDiscount"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PaymentCount")) Then
                ' A column value of 7.5 loads as 8.
                m_PaymentCount = Reader.GetValue(Reader.GetOrdinal("PaymentCount"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PaymentValue")) Then
                ' A NULL column keeps the earlier amount.
                m_PaymentValue = Reader.GetValue(Reader.GetOrdinal("PaymentValue"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CashPaymentCount")) Then
                ' Values within the Int32 range load as given.
                m_CashPaymentCount = Reader.GetValue(Reader.GetOrdinal("CashPaymentCount"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CashPaymentValue")) Then
                ' A Decimal amount is held as its nearest Double.
                m_CashPaymentValue = Reader.GetValue(Reader.GetOrdinal("CashPaymentValue"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ChequePaymentCount")) Then
                ' A NULL column keeps the earlier count.
                m_ChequePaymentCount = Reader.GetValue(Reader.GetOrdinal("ChequePaymentCount"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ChequePaymentValue")) Then
                ' A Single column widens to Double.
                m_ChequePaymentValue = Reader.GetValue(Reader.GetOrdinal("ChequePaymentValue"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SBouncedChequesCount")) Then
                ' The column string uses Cheques in the plural.
                m_SBouncedChequesCount = Reader.GetValue(Reader.GetOrdinal("SBouncedChequesCount"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SBouncedChequesValue")) Then
                ' A NULL column keeps the earlier amount.
                m_SBouncedChequesValue = Reader.GetValue(Reader.GetOrdinal("SBouncedChequesValue"))
            End If
            ' Spelled "Advanced" here but "Advance" for the column read at 2895. Each string
            ' must match its own column.
            If Not Reader.IsDBNull(Reader.GetOrdinal("SAdvancedChequeCount")) Then
                ' A column value of 8.5 loads as 8.
                m_SAdvancedChequeCount = Reader.GetValue(Reader.GetOrdinal("SAdvancedChequeCount"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SAdvancedChequeValue")) Then
                ' A Decimal amount is held as its nearest Double.
                m_SAdvancedChequeValue = Reader.GetValue(Reader.GetOrdinal("SAdvancedChequeValue"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SPostdatedChequeCount")) Then
                ' A NULL column keeps the earlier count.
                m_SPostdatedChequeCount = Reader.GetValue(Reader.GetOrdinal("SPostdatedChequeCount"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SPostdatedChequeValue")) Then
                ' A Single column widens to Double.
                m_SPostdatedChequeValue = Reader.GetValue(Reader.GetOrdinal("SPostdatedChequeValue"))
            End If
            ' Stock quantities are read as Double, so unlike the Int32 counts they are not
            ' rounded on load.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Stock")) Then
                ' A Decimal quantity of 12.75 loads as 12.75.
                m_Stock = Reader.GetValue(Reader.GetOrdinal("Stock"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Temporarystock")) Then
                ' The column string uses a lowercase stock.
                m_Temporarystock = Reader.GetValue(Reader.GetOrdinal("Temporarystock"))
            End If
            ' Spelled with a lowercase "at", the same as the property and parameter key.
            If Not Reader.IsDBNull(Reader.GetOrdinal("TempStockValueatItemCost")) Then
                ' A NULL column keeps the earlier amount.
                m_TempStockValueatItemCost = Reader.GetValue(Reader.GetOrdinal("TempStockValueatItemCost"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeStock")) Then
                ' A NULL column keeps the earlier quantity.
                m_FreeStock = Reader.GetValue(Reader.GetOrdinal("FreeStock"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("StockValueAtGross_ItemCost")) Then
                ' A Decimal amount is held as its nearest Double.
                m_StockValueAtGross_ItemCost = Reader.GetValue(Reader.GetOrdinal("StockValueAtGross_ItemCost"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("StockValueAtVat_itemCost")) Then
                ' The column string uses a lowercase itemCost.
                m_StockValueAtVat_itemCost = Reader.GetValue(Reader.GetOrdinal("StockValueAtVat_itemCost"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("StockValueAtNet_ItemCost")) Then
                ' A NULL column keeps the earlier amount.
                m_StockValueAtNet_ItemCost = Reader.GetValue(Reader.GetOrdinal("StockValueAtNet_ItemCost"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("StockValueAtGross_PPrice")) Then
                ' A Single column widens to Double.
                m_StockValueAtGross_PPrice = Reader.GetValue(Reader.GetOrdinal("StockValueAtGross_PPrice"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("StockValueAtVat_PPrice")) Then
                ' A NULL column keeps the earlier amount.
                m_StockValueAtVat_PPrice = Reader.GetValue(Reader.GetOrdinal("StockValueAtVat_PPrice"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("StockValueAtNet_PPrice")) Then
                ' A Decimal amount is held as its nearest Double.
                m_StockValueAtNet_PPrice = Reader.GetValue(Reader.GetOrdinal("StockValueAtNet_PPrice"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeStockValueAtGross_ItemCost")) Then
                ' The FreeStock prefix makes this a separate column from
                ' StockValueAtGross_ItemCost.
                m_FreeStockValueAtGross_ItemCost = Reader.GetValue(Reader.GetOrdinal("FreeStockValueAtGross_ItemCost"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeStockValueAtVat_itemCost")) Then
                ' The column string uses a lowercase itemCost.
                m_FreeStockValueAtVat_itemCost = Reader.GetValue(Reader.GetOrdinal("FreeStockValueAtVat_itemCost"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeStockValueAtNet_ItemCost")) Then
                ' A NULL column keeps the earlier amount.
                m_FreeStockValueAtNet_ItemCost = Reader.GetValue(Reader.GetOrdinal("FreeStockValueAtNet_ItemCost"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeStockValueAtGross_PPrice")) Then
                ' A Decimal amount is held as its nearest Double.
                m_FreeStockValueAtGross_PPrice = Reader.GetValue(Reader.GetOrdinal("FreeStockValueAtGross_PPrice"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeStockValueAtVat_PPrice")) Then
                ' A NULL column keeps the earlier amount.
                m_FreeStockValueAtVat_PPrice = Reader.GetValue(Reader.GetOrdinal("FreeStockValueAtVat_PPrice"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeStockValueAtNet_PPrice")) Then
                ' A Single column widens to Double.
                m_FreeStockValueAtNet_PPrice = Reader.GetValue(Reader.GetOrdinal("FreeStockValueAtNet_PPrice"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalTarget")) Then
                ' A Decimal target is held as its nearest Double.
                m_TotalTarget = Reader.GetValue(Reader.GetOrdinal("TotalTarget"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CashTarget")) Then
                ' A NULL column keeps the earlier amount.
                m_CashTarget = Reader.GetValue(Reader.GetOrdinal("CashTarget"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CClosingBalance")) Then
                ' A NULL column keeps the earlier balance.
                m_CClosingBalance = Reader.GetValue(Reader.GetOrdinal("CClosingBalance"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SClosingBalance")) Then
                ' This is the last column read, so reaching it means every earlier field has taken
                ' this row's value or kept its old one where the column was NULL.
                m_SClosingBalance = Reader.GetValue(Reader.GetOrdinal("SClosingBalance"))
            End If
        Catch IOR As System.IndexOutOfRangeException
            ' GetOrdinal throws IndexOutOfRangeException when the result set has no column
            ' with the requested name, so one missing column stops the whole load. The reader
            ' is closed before the exception leaves this method. On success the method does
            ' not close it, and closing stays with the caller.
            Reader.Close()
            ' Only the message of the caught exception is carried into the new
            ' ApplicationException. The text names the table held in Table, which the
            ' constructors set to DailyStatistics.
            Throw New System.ApplicationException("The Field " & IOR.Message & " does not exist in table " & Table)
        Catch Ex As System.Exception
            ' Any other failure also closes the reader before it is thrown on. This includes
            ' an InvalidCastException or OverflowException from the implicit conversions in
            ' the Try block.
            Reader.Close()
            ' The caught exception object is thrown again, so callers see its original type and
            ' message, with the stack trace starting from this method. Catch blocks are tried in
            ' order, which is why the IndexOutOfRangeException block has to come before this
            ' general one.
            Throw Ex
        End Try
    End Sub
End Class
