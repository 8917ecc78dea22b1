' Creates one manual invoice for a single customer. The constructor wraps the given customer row.
' The three amount boxes keep a running total through RefreshAmounts. The create button writes the
' invoice inside a database transaction: it advances the shared invoice counter in the first
' config row and inserts the invoice, so both changes commit or roll back together. Apart from
' amounts, date, name, company and number, every invoice field is set to zero or blank.
Partial Public Class frmNewManualInvoice
    Inherits System.Windows.Forms.Form

    Public Sub New(ByRef db As ITSDB.ITSDB, ByRef customer As ITSDB.tblCustRow)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Me.db = db
        Me.customer = New Customer(db, customer)
    End Sub

#Region "Private Fields"

    Dim customer As Customer
    Dim db As ITSDB.ITSDB

#End Region

    Private Sub btnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCreate.Click
        Try
            db.BeginTransaction()
            ' If the config table is empty, indexing the first row throws, and the catch rolls the
            ' transaction back.
            Dim config As ITSDB.tblConfigRow = db.tblConfigCollection.GetAll()(0)
            ' The counter is incremented before use, so a stored 1041 gives this invoice number
            ' 1042.
            config.InvoiceNumber += 1
            Dim newInvoice As New ITSDB.tblInvoiceRow
            newInvoice.Bid_ID = 0
            newInvoice.Company_ID = customer.Company_ID
            newInvoice.Discounts = 0
            newInvoice.From_Pit = ""
            newInvoice.FuelSurcharge = 0
            newInvoice.Hours = 0
            newInvoice.InvoiceAmount = tbAmount.Value
            ' The balance starts equal to the total because no payments exist yet.
            newInvoice.InvoiceBalance = tbTotal.Value
            newInvoice.InvoiceDate = dtpDate.Value
            newInvoice.InvoiceName = tbInvoiceName.Text
            newInvoice.InvoiceNum = config.InvoiceNumber
            newInvoice.Loads = 0
            newInvoice.MaterialTotal = 0
            newInvoice.Payments = 0
            newInvoice.Pit_ID = 0
            newInvoice.Tax = tbTax1.Value
            newInvoice.Tax2 = tbTax2.Value
            newInvoice.To_Location = ""
            newInvoice.Tons = 0
            newInvoice.TotalAmount = tbTotal.Value
            newInvoice.TruckingHours = 0
            newInvoice.TruckingLoads = 0
            newInvoice.TruckingTons = 0
            newInvoice.TruckingTotal = 0
            newInvoice.TruckingYards = 0
            newInvoice.Yards = 0
            db.tblConfigCollection.Update(config)
            db.tblInvoiceCollection.Insert(newInvoice)
            db.CommitTransaction()
        Catch ex As Exception
            db.RollbackTransaction()
            MsgBox("Due to an error, the invoice was not created.", MsgBoxStyle.Exclamation)
            ' Rethrowing skips the success message and Close, so they run only after a successful
            ' commit.
            Throw ex
        End Try

        MsgBox("The invoice was created successfully.", MsgBoxStyle.Information)

        Me.Close()

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub RefreshAmounts()
        ' Val treats non-numeric text as 0; amount 100, tax 5 and tax 2.5 give a total of 107.5.
        tbTotal.Value = Val(tbAmount.Value) + _
                        Val(tbTax1.Value) + _
                        Val(tbTax2.Value)
    End Sub

    ''' <summary>
    ''' Each of the three amount boxes recalculates the total on every text change.
    ''' </summary>
    Private Sub tbAmount_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbAmount.TextChanged
        RefreshAmounts()
    End Sub

    Private Sub tbTax1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbTax1.TextChanged
        RefreshAmounts()
    End Sub

    Private Sub tbTax2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbTax2.TextChanged
        RefreshAmounts()
    End Sub
End Class
