#Region "tblConfigCollection"

''' <summary>
''' Strongly typed collection class for tblConfigRow objects.
''' </summary>
''' <remarks>
''' At run time, use the <see cref="ITSDB.tblConfig"/> property to access instances.
''' </remarks>
Public Class tblConfigCollection
	Inherits tblConfigCollection_Base

	''' <summary>
	''' Creates a new <see cref="tblConfigCollection"/> instance.
	''' </summary>
	''' <remarks>
	''' At run time, use the <see cref="ITSDB.tblConfig"/> property to access instances.
	''' </remarks>
	Friend Sub New(ByVal db As ITSDB)
		' The constructor is Friend, so only code in this assembly can create instances. The
		' db argument is handed to the base constructor as is.
		MyBase.New(db)
	End Sub

End Class

#End Region
