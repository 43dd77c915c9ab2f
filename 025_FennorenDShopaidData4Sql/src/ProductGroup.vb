Imports System
Imports System.Data
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.Data.SqlTypes

''' <summary>
''' Group record for SQL Server. Besides the single-row load, it overrides Add so that a new child
''' group copies location links, order attributes and duty/tax flags from its parent group.
''' </summary>
<Serializable()> Public Class ProductGroup
    Inherits GenericProductGroup

#Region "ProductGroup Class Contructors"

    Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.ActionCommand = New SqlCommand
        Me.ConnectionType = Fennoren.DBConnectionType.MSSQL
    End Sub

    ''' <summary>
    ''' Building with a condition loads the matching row at once, passing Nothing as the reader
    ''' since the override queries by itself. No row raises ProductGroupNotFoundException and more
    ''' than one raises ProductGroupOverflowException.
    ''' </summary>
    Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New SqlCommand
        Me.ConnectionType = Fennoren.DBConnectionType.MSSQL
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch nf As ProductGroupNotFoundException
            Throw nf
        Catch ovf As ProductGroupOverflowException
            Throw ovf
        Catch ex As System.Exception
            Throw ex
        End Try

    End Sub

#End Region

    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Dim cmdTemp As SqlCommand
        Dim strCommandText As String
        Dim dr As SqlDataReader
        Try
            ' With IsLockRequired the read takes an UPDLOCK, which SQL Server keeps until the
            ' surrounding transaction ends, so other sessions cannot take an update or exclusive
            ' lock on those rows between this read and a later update.
            If Me.IsLockRequired Then
                strCommandText = "SELECT * FROM " & Table & " WITH (UPDLOCK) WHERE " & Condition
            Else
                strCommandText = "SELECT * FROM " & Table & " WHERE " & Condition
            End If
            cmdTemp = New SqlCommand(strCommandText, Connection)
            cmdTemp.Transaction = Me.Transaction
            dr = cmdTemp.ExecuteReader
            If (dr.HasRows) Then
                dr.Read()
                MyBase.SetFieldValuesToFieldMembers(dr)

                ' Reading past the first row detects a non-unique condition; the members already
                ' carry the first row's values at that point.
                If (dr.Read()) Then
                    dr.Close()
                    cmdTemp.Dispose()
                    Throw New ProductGroupOverflowException(Condition)
                End If

                dr.Close()
                cmdTemp.Dispose()
            Else
                dr.Close()
                cmdTemp.Dispose()
                Throw New ProductGroupNotFoundException(Condition)
            End If
        Catch nf As ProductGroupNotFoundException
            Throw nf
        Catch ovf As ProductGroupOverflowException
            Throw ovf
        Catch ex As System.Exception
            Throw ex
        Finally
            If dr IsNot Nothing AndAlso dr.IsClosed = False Then
                dr.Close()
            End If
            If cmdTemp IsNot Nothing Then
                cmdTemp.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Runs the base Add first. Then, when ParentCode is non-zero, it reads the parent group and
    ''' the enterprise and copies the parent's settings onto this group: location links (through
    ''' either the inherit flag or the discount flag, not both), order attribute masters with their
    ''' links, and the OnDuty, ApplySD, ApplyCD, ApplyED and ApplyVAT flags, finishing with
    ''' Me.Update. Every query built here runs on this object's connection and attaches its
    ''' transaction when one is set.
    ''' </summary>
    Public Overloads Sub Add()
        MyBase.Add()
        Dim strParentDiscount, strSalesmode As String
        Dim cmdNew As SqlCommand
        Dim cmdParentPlink As SqlCommand
        Dim cmdParentPOAMaster As SqlCommand
        Dim cmdParentPOALink As SqlCommand
        Dim ObjProductOrderAttributemaster As ProductOrderAttributeMaster
        Dim ObjProductOrderAttributeLink As ProductOrderAttributeLink
        Dim ObjProductLocationLink As ProductLocationLink
        Dim i As Integer
        ' These three helpers are built before the Try and even for a top-level group. Each uses
        ' the condition constructor, which demands exactly one matching row: with ParentCode 5 the
        ' master load needs exactly one master row matching OrderAttributeId=5, and the location
        ' link load likewise needs exactly one match for its fixed condition. Otherwise the
        ' not-found or overflow exception leaves Add after the base call.
        ObjProductOrderAttributemaster = New ProductOrderAttributeMaster("OrderAttributeId=" & Me.ParentCode, Me.Connection, Me.Transaction)
        ObjProductOrderAttributeLink = New ProductOrderAttributeLink(Me.EnterprisesCode, Me.Connection, Me.Transaction)
        ObjProductLocationLink = New ProductLocationLink("ProductCode=''", Me.Connection, Me.Transaction)
        Dim drParentPlink As DataReader
        Dim drParentPOAMaster As DataReader
        Dim drParentPOALink As DataReader
        Dim cmdstrNew As String
        Dim DStemp As DataSet
        Dim strParentPlink, strParentPOAMaster, strParentPOALink As String

        Try

            ' A group with no parent has nothing to inherit, so its shelf-life, minimum reorder
            ' level and margin start at zero.
            If Me.ParentCode = 0 Then

                Me.AverageShelfLife = 0
                Me.MaximumShelfLife = 0
                Me.MinRepOrdLvl = 0
                Me.ProductMargin = 0

            Else
                ' One query fetches every parent flag used below; the EnterprisesCode filter keeps
                ' the parent inside this group's enterprise.
                strParentDiscount = "select GroupCode,ProductDiscount,OnDuty, ApplySD, ApplyCD, ApplyED, ApplyVAT, inheritlocationsetting, InheritOrderAttribute " _
                                   & "from ProductGroup where Groupcode=" & Me.ParentCode & " and EnterprisesCode=" & Me.EnterprisesCode
                cmdNew = New SqlCommand(strParentDiscount)
                cmdNew.Connection = Me.Connection
                If Not Me.Transaction Is Nothing Then
                    cmdNew.Transaction = Me.Transaction
                End If
                Dim DSclass As DataSet
                Dim DaClass As SqlDataAdapter
                DSclass = New DataSet
                Dim DtRowClass As DataRow
                DaClass = New SqlDataAdapter(cmdNew)

                DaClass.Fill(DSclass, "ProductDesc")
                ' Rows(0) assumes the parent exists in this enterprise; with an empty result the
                ' indexer throws and Add stops after the base call.
                DtRowClass = DSclass.Tables("ProductDesc").Rows(0)

                ' isnull turns a missing enterprise minimum order level into 0, and this single
                ' value becomes MinimumOrdLevel on every location link copied below.
                strSalesmode = "select isnull(minimumordlevel,0) as minimumordlevel from enterprises where Enterprisescode=" & Me.EnterprisesCode
                cmdNew = New SqlCommand(strSalesmode)
                cmdNew.Connection = Me.Connection
                If Me.Transaction IsNot Nothing Then
                    cmdNew.Transaction = Me.Transaction
                End If
                Dim DSmode As DataSet
                Dim DAmode As SqlDataAdapter
                DSmode = New DataSet
                Dim DtRowMode As DataRow
                DAmode = New SqlDataAdapter(cmdNew)

                DAmode.Fill(DSmode, "Enterprises")
                DtRowMode = DSmode.Tables("Enterprises").Rows(0)

                'Inherit Location setting
                If Not IsDBNull(DtRowClass("inheritlocationsetting")) AndAlso DtRowClass("inheritlocationsetting") Then
                    ' Each ProductLocationLink row of the parent is re-created under this group's
                    ' code. For example, a parent row with locationcode 3 and SalesTaxRate NULL,
                    ' with an enterprise level of 10, yields "productGroupCode=(this code),
                    ' locationcode=3, SalesTaxRate=0, ..., MinimumOrdLevel=10". Every NULL numeric
                    ' column becomes 0.
                    cmdstrNew = "select * from ProductLocationLink where productGroupCode=" & Me.ParentCode & " and EnterprisesCode=" & Me.EnterprisesCode
                    cmdParentPlink = New SqlCommand(cmdstrNew)
                    cmdParentPlink.Connection = Me.Connection
                    If Not Me.Transaction Is Nothing Then
                        cmdParentPlink.Transaction = Me.Transaction
                    End If
                    DStemp = New DataSet
                    drParentPlink = New DataReader(cmdParentPlink)
                    If drParentPlink.HasRows Then
                        While drParentPlink.Read
                            strParentPlink = "productGroupCode=" & Me.ProductGroupCode _
                                              & ", locationcode=" & IIf(IsDBNull(drParentPlink.Value("locationcode")), 0, drParentPlink.Value("locationcode")) _
                                              & ", SalesTaxRate=" & IIf(IsDBNull(drParentPlink.Value("SalesTaxRate")), 0, drParentPlink.Value("SalesTaxRate")) _
                                              & ", PurchaseTaxRate=" & IIf(IsDBNull(drParentPlink.Value("PurchaseTaxRate")), 0, drParentPlink.Value("PurchaseTaxRate")) _
                                              & ", SpecialDiscPer=" & IIf(IsDBNull(drParentPlink.Value("SpecialDiscPer")), 0, drParentPlink.Value("SpecialDiscPer")) _
                                              & ", SpecialDiscFlatSales=" & IIf(IsDBNull(drParentPlink.Value("SpecialDiscFlatSales")), 0, drParentPlink.Value("SpecialDiscFlatSales")) _
                                              & ", ProductDiscount=" & IIf(IsDBNull(drParentPlink.Value("ProductDiscount")), 0, drParentPlink.Value("ProductDiscount")) _
                                              & ", ProductBuyingPrice=" & IIf(IsDBNull(drParentPlink.Value("ProductBuyingPrice")), 0, drParentPlink.Value("ProductBuyingPrice")) _
                                              & ", MinimumOrdLevel=" & DtRowMode("minimumordlevel")

                            ' The one shared link object is pointed at productgroupcode=0, then
                            ' Add, Update with the assignment list, and Recover run in that order
                            ' for every parent row, so a single object is reused for each copy.
                            ObjProductLocationLink.Condition = "productgroupcode=0"
                            ObjProductLocationLink.Add()
                            ObjProductLocationLink.Update(strParentPlink)
                            ObjProductLocationLink.Recover()
                        End While
                        ' The reader is closed here only when it had rows; an empty reader is left
                        ' for the Finally block.
                        drParentPlink.Close()
                    End If


                End If
                'End Inherit Location setting
                'Inherit order Attributes

                If Not IsDBNull(DtRowClass("inheritOrderAttribute")) AndAlso DtRowClass("inheritOrderAttribute") Then

                    ' Order attribute masters are looked up by orderAttributeId equal to the
                    ' parent group code. Each master found is added again with AttributeCode=0 and
                    ' its description and remarks copied, with quotes doubled by ToSqlLiteralText.
                    cmdstrNew = "select * from productOrderAttributeMaster where orderAttributeId=" & Me.ParentCode & " and EnterprisesCode=" & Me.EnterprisesCode
                    cmdParentPOAMaster = New SqlCommand(cmdstrNew)
                    cmdParentPOAMaster.Connection = Me.Connection
                    If Not Me.Transaction Is Nothing Then
                        cmdParentPOAMaster.Transaction = Me.Transaction
                    End If
                    DStemp = New DataSet
                    drParentPOAMaster = New DataReader(cmdParentPOAMaster)
                    If drParentPOAMaster.HasRows Then
                        While drParentPOAMaster.Read
                            strParentPOAMaster = "EnterprisesCode=" & Me.EnterprisesCode _
                                                & ", AttributeCode=0" _
                                                & ", AttributeDesc='" & ToSqlLiteralText(drParentPOAMaster.Value("AttributeDesc")) & "'" _
                                                & ", Remarks='" & ToSqlLiteralText(drParentPOAMaster.Value("Remarks")) & "'"
                            ObjProductOrderAttributemaster.Add()
                            ObjProductOrderAttributemaster.Update(strParentPOAMaster)

                            ' The parent's attribute links are re-read for every master copied, so
                            ' each new master receives the full set of parent links.
                            cmdstrNew = "select * from productOrderAttributeLink where orderAttributeId=" & Me.ParentCode & " and EnterprisesCode=" & Me.EnterprisesCode
                            cmdParentPOALink = New SqlCommand(cmdstrNew)
                            cmdParentPOALink.Connection = Me.Connection
                            If Not Me.Transaction Is Nothing Then
                                cmdParentPOALink.Transaction = Me.Transaction
                            End If
                            DStemp = New DataSet
                            drParentPOALink = New DataReader(cmdParentPOALink)
                            If drParentPOALink.HasRows Then
                                While drParentPOALink.Read
                                    ' OrderAttributeId is the highest id in the whole
                                    ' ProductOrderAttributeMaster table, taken to be the master
                                    ' just added. For example, if the copy raised the maximum to
                                    ' 42, every link built in this pass points to 42.
                                    strParentPOALink = "EnterprisesCode=" & Me.EnterprisesCode _
                                                       & ", OrderAttributeId=" & ObjProductOrderAttributemaster.GetlastProductOrderAttribMasterCode(Me.Connection, Me.Transaction) _
                                                       & ", productGroupCode=" & Me.ProductGroupCode _
                                                       & ", ProductCode=0" _
                                                       & ", ProductOrderAttribute=" & IIf(IsDBNull(drParentPOALink.Value("ProductOrderAttribute")), 0, drParentPOALink.Value("ProductOrderAttribute")) _
                                                       & ", Defaultval=" & IIf(IsDBNull(drParentPOALink.Value("Defaultval")), 0, drParentPOALink.Value("Defaultval"))
                                    ' The condition selects the row with zero attribute, group and
                                    ' product codes before Add and Update write the assignment
                                    ' list.
                                    ObjProductOrderAttributeLink.Condition = " OrderAttributeId=0 and productGroupCode=0 and ProductCode=0"
                                    ObjProductOrderAttributeLink.Add()
                                    ObjProductOrderAttributeLink.Update(strParentPOALink)

                                End While
                                drParentPOALink.Close()
                            End If
                        End While
                        drParentPOAMaster.Close()
                    End If
                End If
                'End Inherit order Attributes

                If Not IsDBNull(DtRowClass("productdiscount")) AndAlso DtRowClass("productdiscount") AndAlso (IsDBNull(DtRowClass("inheritlocationsetting")) OrElse Not CBool(DtRowClass("inheritlocationsetting"))) Then
                    ' This block runs only when productdiscount is set and location inheritance is
                    ' off or NULL, so a parent with both flags gets its links copied once, by the
                    ' block above. It loops once per enterprise row read earlier, re-queries the
                    ' parent links on each pass, and moves DtRowMode to the current row so
                    ' MinimumOrdLevel follows it. The copy itself matches the inherit branch.
                    For i = 0 To DSmode.Tables("Enterprises").Rows.Count - 1
                        DtRowMode = DSmode.Tables("Enterprises").Rows(i)
                        cmdstrNew = "select * from ProductLocationLink where productGroupCode=" & Me.ParentCode & " and EnterprisesCode=" & Me.EnterprisesCode

                        cmdParentPlink = New SqlCommand(cmdstrNew)
                        cmdParentPlink.Connection = Me.Connection
                        If Not Me.Transaction Is Nothing Then
                            cmdParentPlink.Transaction = Me.Transaction
                        End If
                        DStemp = New DataSet
                        drParentPlink = New DataReader(cmdParentPlink)
                        If drParentPlink.HasRows Then
                            While drParentPlink.Read

                                strParentPlink = "productGroupCode=" & Me.ProductGroupCode _
                                                    & ", locationcode=" & IIf(IsDBNull(drParentPlink.Value("locationcode")), 0, drParentPlink.Value("locationcode")) _
                                                    & ", SalesTaxRate=" & IIf(IsDBNull(drParentPlink.Value("SalesTaxRate")), 0, drParentPlink.Value("SalesTaxRate")) _
                                                    & ", PurchaseTaxRate=" & IIf(IsDBNull(drParentPlink.Value("PurchaseTaxRate")), 0, drParentPlink.Value("PurchaseTaxRate")) _
                                                    & ", SpecialDiscPer=" & IIf(IsDBNull(drParentPlink.Value("SpecialDiscPer")), 0, drParentPlink.Value("SpecialDiscPer")) _
                                                    & ", SpecialDiscFlatSales=" & IIf(IsDBNull(drParentPlink.Value("SpecialDiscFlatSales")), 0, drParentPlink.Value("SpecialDiscFlatSales")) _
                                                    & ", ProductDiscount=" & IIf(IsDBNull(drParentPlink.Value("ProductDiscount")), 0, drParentPlink.Value("ProductDiscount")) _
                                                    & ", ProductBuyingPrice=" & IIf(IsDBNull(drParentPlink.Value("ProductBuyingPrice")), 0, drParentPlink.Value("ProductBuyingPrice")) _
                                                    & ", MinimumOrdLevel=" & DtRowMode("minimumordlevel")

                                ObjProductLocationLink.Condition = "productgroupcode=0"
                                ObjProductLocationLink.Add()
                                ObjProductLocationLink.Update(strParentPlink)
                                ObjProductLocationLink.Recover()
                            End While

                            drParentPlink.Close()
                        End If
                    Next
                End If

                ' Parent flags can only switch this group's flags on; a false or NULL flag on the
                ' parent leaves the current value untouched.
                If Not IsDBNull(DtRowClass("OnDuty")) AndAlso DtRowClass("OnDuty") Then
                    Me.OnDuty = True
                End If
                If Not IsDBNull(DtRowClass("ApplySD")) AndAlso DtRowClass("ApplySD") Then
                    Me.ApplySD = True
                End If
                If Not IsDBNull(DtRowClass("ApplyCD")) AndAlso DtRowClass("ApplyCD") Then
                    Me.ApplyCD = True
                End If
                If Not IsDBNull(DtRowClass("ApplyED")) AndAlso DtRowClass("ApplyED") Then
                    Me.ApplyED = True
                End If
                If Not IsDBNull(DtRowClass("ApplyVAT")) AndAlso DtRowClass("ApplyVAT") Then
                    Me.ApplyVAT = True
                End If

                ' Update runs only for a child group and only after every flag is set, so all
                ' inherited values are included in that single call.
                Me.Update()
            End If

        Catch ex As Exception
            Throw ex
        Finally
            ' A reader may still be open if an exception stopped a loop, so each one that was
            ' created and not yet closed is closed here.
            If Not drParentPlink Is Nothing Then
                If drParentPlink.IsClosed = False Then
                    drParentPlink.Close()
                End If
            End If
            If Not drParentPOAMaster Is Nothing Then
                If drParentPOAMaster.IsClosed = False Then
                    drParentPOAMaster.Close()
                End If
            End If
            If Not drParentPOALink Is Nothing Then
                If drParentPOALink.IsClosed = False Then
                    drParentPOALink.Close()
                End If
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Makes a value fit inside single quotes in SQL text: Nothing or DBNull gives an empty string,
    ''' and each apostrophe is doubled, so it's becomes it''s.
    ''' </summary>
    Private Shared Function ToSqlLiteralText(ByVal Value As Object) As String
        If Value Is Nothing OrElse IsDBNull(Value) Then
            Return ""
        End If
        Return CStr(Value).Replace("'", "''")
    End Function

End Class
