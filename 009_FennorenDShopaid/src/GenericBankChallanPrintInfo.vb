' Maps the BankChallanPrintInfo table onto two typed members over GenericWrapper, using the same
' scheme as the Bank wrapper. Rows are loaded by SetFieldValuesToFieldMembers straight into the
' fields. The Id and ChequePresentedDate setters record each change in DirtyFields and as an
' "@param_"-prefixed entry in AssignmentParams. Every accessor throws
' NoCurrentBankChallanPrintInfoException while IsAffected is true.
Option Explicit On
Option Strict On

#Region "Imports"

Imports System
Imports System.Data
Imports System.Xml.XPath

#End Region

<Serializable()> _
Public MustInherit Class GenericBankChallanPrintInfo
       Inherits GenericWrapper
	'Declaring class members
	Private m_Id As Integer
	Private m_ChequePresentedDate As Date


       Public Property Id() As Integer
           Get
               If Not IsAffected Then
                   Return m_Id
               Else
                   Throw (New NoCurrentBankChallanPrintInfoException())
               End If
           End Get
           Set(ByVal Value As Integer)
               If Not IsAffected Then
                   If ExpressionParams.ContainsKey("@param_Id") Then Throw (New ExpressionFoundException("Id"))
                   m_Id = Value
                   DirtyFields.Item("Id") = "Id"
                   AssignmentParams.Item("@param_Id") = Value
               Else
                   Throw (New NoCurrentBankChallanPrintInfoException())
               End If
           End Set
       End Property


       Public Property ChequePresentedDate() As Date
           Get
               If Not IsAffected Then
                   Return m_ChequePresentedDate
               Else
                   Throw (New NoCurrentBankChallanPrintInfoException())
               End If
           End Get
           Set(ByVal Value As Date)
               If Not IsAffected Then
                   If ExpressionParams.ContainsKey("@param_ChequePresentedDate") Then Throw (New ExpressionFoundException("ChequePresentedDate"))
                   m_ChequePresentedDate = Value
                   DirtyFields.Item("ChequePresentedDate") = "ChequePresentedDate"
                   AssignmentParams.Item("@param_ChequePresentedDate") = Value
               Else
                   Throw (New NoCurrentBankChallanPrintInfoException())
               End If
           End Set
       End Property


#Region "Constructors"

	''' <summary>
	''' Table is set to "BankChallanPrintInfo" only after the base constructor has run.
	''' </summary>
	Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
           MyBase.New(CType(Connection, IDbConnection), CType(Transaction, IDbTransaction))
		Table = "BankChallanPrintInfo"
	End Sub

	Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
           MyBase.New(Condition, CType(Connection, IDbConnection), CType(Transaction, IDbTransaction), IsLockRequired)
		Table = "BankChallanPrintInfo"
	End Sub

#End Region

	''' <summary>
	''' A null ChequePresentedDate leaves the field at its previous value, which is Date.MinValue on
	''' a fresh instance. A missing column makes GetOrdinal throw.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
		Try
			'Get values for member Id from the reader
               If Not Reader.IsDBNull(Reader.GetOrdinal("Id")) Then m_Id = CType(Reader.GetValue(Reader.GetOrdinal("Id")), Integer)
			'Get values for member ChequePresentedDate from the reader
               If Not Reader.IsDBNull(Reader.GetOrdinal("ChequePresentedDate")) Then m_ChequePresentedDate = CType(Reader.GetValue(Reader.GetOrdinal("ChequePresentedDate")), Date)
		Catch ex As Exception
			Throw (ex)
		End Try
	End Sub

End Class
