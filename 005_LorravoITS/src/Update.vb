Public Class Update
    Public Shared Function IsClientCurrent() As Boolean
		Try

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
