Public Class Update
    Public Shared Function IsClientCurrent() As Boolean
		Try
			' The program is current unless tblUpdate names a newer program version.
			Dim v As Object = New SqlClient.SqlCommand("SELECT ApplicationUpdateFileVersion FROM tblUpdate;", Common.Connection).ExecuteScalar()
			Return v Is Nothing OrElse IsDBNull(v) OrElse New Version(CStr(v)) <= New Version(Application.ProductVersion)
		Catch ex As Exception
			' Wraps any failure with the method name, keeping the cause as InnerException.
			Throw New Exception("Exception in Update.IsClientCurrent", ex)
		End Try

	End Function

	Public Shared Sub UpdateDatabase()
		Try

		Catch ex As Exception
			Throw New Exception("Exception in Update.UpdateDatabase", ex)
		End Try

	End Sub

End Class
