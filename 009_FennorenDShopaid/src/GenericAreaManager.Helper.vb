Imports System.Data.SqlClient
Imports System.Reflection
Partial Public MustInherit Class GenericAreaManager

		''' <Summary>Sets a list of Property values to the respective Properties.</Summary>
		''' <Param name="PropertyTable">PropertyTable is a collection of PropertyName and Property Values</Param>
		Public Sub SetProperties(ByVal PropertyTable As Hashtable)
			Dim key As String
			Try
				For Each key In PropertyTable.Keys
					' Values go straight into DirtyFields and AssignmentParams without passing
					' through the setters, so the IsAffected and ExpressionParams checks do not
					' apply and the getters still return the old values. A key "Area Code" becomes
					' dirty field "Area Code" but parameter "@param_AreaCode".
					Me.DirtyFields(key) = String.Concat("", key, "")
					Me.AssignmentParams("@param_" & Replace(key.ToString(), " ", "")) = PropertyTable(key)
				Next
			Catch Ex As Exception
             Throw Ex
			End Try
		End Sub

		''' <Summary>Gets a list of Propery values. The list should contain as keys the names of
		''' the properties you want to retrieve.</Summary>
		Public Sub GetProperties(ByRef PropertyTable As Hashtable)
			Dim key As String
			Dim CurrentType As Type
			Dim CurrentProperty As PropertyInfo
			Dim tempCollection As New Hashtable
			Try
				CurrentType = Me.GetType()

				' The keys are copied first because writing PropertyTable(key) while enumerating
				' PropertyTable.Keys changes the Hashtable and breaks the enumeration.
				For Each key In PropertyTable.Keys
					tempCollection.Add(key, PropertyTable(key))
				Next

				For Each key In tempCollection.Keys
					' The lookup uses the runtime type, so properties of derived classes are
					' found. Names are matched with spaces removed and are case-sensitive.
					CurrentProperty = CurrentType.GetProperty(Replace(key, " ", ""))
					If Not CurrentProperty Is Nothing Then
						PropertyTable(key) = CurrentProperty.GetValue(Me, Nothing)
					Else
						' Entries handled before the missing name are already overwritten, so the
						' table is left partly filled.
						Throw (New PropertyNotFoundException("Property Not Found : " & Replace(key, " ", "") & " in type AreaManager", Replace(key, " ", ""), "AreaManager"))
					End If
				Next
			Catch Ex As Exception
             Throw Ex
			End Try
		End Sub

End Class
