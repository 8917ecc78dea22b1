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
			' No schema changes are known, so an older database is brought up to this program's version by recording it.
			If New Version(Database.databaseVersion) < New Version(Application.ProductVersion) Then
				Dim c As New SqlClient.SqlCommand("UPDATE tblUpdate SET CurrentDatabaseVersion=@Version;", Common.Connection)
				c.Parameters.AddWithValue("@Version", Application.ProductVersion)
				c.ExecuteNonQuery()
				Database.databaseVersion = Application.ProductVersion
			End If
		Catch ex As Exception
			Throw New Exception("Exception in Update.UpdateDatabase", ex)
		End Try

	End Sub

End Class
