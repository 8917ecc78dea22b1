''' <summary>
''' Dialog that edits one customer row in ccItem and writes it back through db when Save is
''' clicked.
''' </summary>
Public Class frmCustomer

	' Constructors
	Public Sub New(ByRef db As ITSDB.ITSDB, ByRef item As ITSDB.tblCustRow)
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call

		Me.db = db
		Me.item = item
	End Sub

#Region "Members"
	Private db As ITSDB.ITSDB
	Private item As ITSDB.tblCustRow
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
					db.tblCustCollection.Update(item)
				Finally
					Common.StopBusy()
				End Try

				Me.DialogResult = DialogResult.OK
				Me.Close()
			End If

		Catch ex As Exception
			Throw New Exception("Exception in frmCustomer.btnSave_Click()", ex)
		End Try
	End Sub

	Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
		Try
			Me.DialogResult = DialogResult.Cancel
			Me.Close()

		Catch ex As Exception
			Throw New Exception("Exception in frmCustomer.btnCancel_Click()", ex)
		End Try
	End Sub

	Private Sub frmCustomer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		Try
			Common.StartBusy()

			' This dialog is the only one that gives its control the db reference, and it does
			' so before binding the row.
			ccItem.db = db
			ccItem.SelectedObject = item

			Common.StopBusy()

		Catch ex As Exception
			Throw New Exception("Exception in frmCustomer.frmCustomer_Load()", ex)
		End Try
	End Sub
#End Region
End Class
