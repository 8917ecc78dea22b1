''' <summary>
''' Dialog that edits one location (tblPitRow) in ccItem and writes it back through db when Save
''' is clicked.
''' </summary>
Public Class frmLocation

	' Constructors
	Public Sub New(ByRef db As ITSDB.ITSDB, ByRef item As ITSDB.tblPitRow)
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call

		Me.db = db
		Me.item = item
	End Sub

#Region "Members"
	Private db As ITSDB.ITSDB
	Private item As ITSDB.tblPitRow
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
					db.tblPitCollection.Update(item)
				Finally
					Common.StopBusy()
				End Try

				Me.DialogResult = DialogResult.OK
				Me.Close()
			End If

		Catch ex As Exception
			Throw New Exception("Exception in frmLocation.btnSave_Click()", ex)
		End Try
	End Sub

	Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
		Try
			Me.DialogResult = DialogResult.Cancel
			Me.Close()

		Catch ex As Exception
			Throw New Exception("Exception in frmLocation.btnCancel_Click()", ex)
		End Try
	End Sub

	Private Sub frmLocation_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		Try
			Common.StartBusy()

			' Unlike frmCustomer, the control gets no db reference here.
			ccItem.SelectedObject = item

			Common.StopBusy()

		Catch ex As Exception
			Throw New Exception("Exception in frmLocation.frmLocation_Load()", ex)
		End Try
	End Sub
#End Region

End Class
