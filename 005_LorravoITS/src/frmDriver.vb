''' <summary>
''' Dialog that edits one driver row in ccItem and writes it back through db when Save is
''' clicked.
''' </summary>
Public Class frmDriver

	' Constructors
	Public Sub New(ByRef db As ITSDB.ITSDB, ByRef item As ITSDB.tblDriverRow)
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call

		Me.db = db
		Me.item = item
	End Sub

#Region "Members"
	Private db As ITSDB.ITSDB
	Private item As ITSDB.tblDriverRow
#End Region


#Region "Methods"

	Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
		Try
			' If validation fails, nothing is saved and the dialog stays open.
			If ccItem.IsValid() Then
				Common.StartBusy()

				' If Update throws, Close is skipped and the wrapped exception
				' leaves the dialog open.
				Try
					db.tblDriverCollection.Update(item)
				Finally
					Common.StopBusy()
				End Try

				Me.DialogResult = DialogResult.OK
				Me.Close()
			End If

		Catch ex As Exception
			Throw New Exception("Exception in frmDriver.btnSave_Click()", ex)
		End Try
	End Sub

	Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
		Try
			Me.DialogResult = DialogResult.Cancel
			Me.Close()

		Catch ex As Exception
			Throw New Exception("Exception in frmDriver.btnCancel_Click()", ex)
		End Try
	End Sub

	Private Sub frmDriver_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		Try
			Common.StartBusy()

			' Unlike frmCustomer, the control gets no db reference here.
			ccItem.SelectedObject = item

			Common.StopBusy()

		Catch ex As Exception
			Throw New Exception("Exception in frmDriver.frmDriver_Load()", ex)
		End Try
	End Sub
#End Region
End Class
