' Wraps an invoice row together with a database handle and moves money on and off that invoice.
' The constructor copies the given row's property values onto this object by reflection, so the
' object itself can be passed to the invoice collection's Update and Delete. Each money method
' adds, changes or deletes rows in the invoice-payment table, moves InvoiceBalance and Payments by
' the same amount in opposite directions, and writes the invoice back. When
' prefs.AccountingSoftware is above zero it also inserts a pair of opposite-signed journal rows.
' The work runs between BeginTransaction and CommitTransaction; any exception rolls back and is
' rethrown wrapped with the method name.
Imports Lorravo.ITS.ITSDB
Public Class cInvoice
    Inherits Lorravo.ITS.ITSDB.tblInvoiceRow

#Region " Class Member Declarations "
    ''' <summary>
    ''' Database handle used by every helper for lookups, updates and transactions; it is set only
    ''' in the constructor, so no helper works before construction.
    ''' </summary>
    Dim db As ITSDB.ITSDB
#End Region

    ''' <summary>
    ''' db and invoice are only read here, never reassigned, so ByRef has no effect on the caller's
    ''' variables.
    ''' </summary>
    Public Sub New(ByRef db As ITSDB.ITSDB, ByRef invoice As tblInvoiceRow)
        Me.db = db
        UpdateMyBase(invoice)
    End Sub

    ''' <summary>
    ''' Copies each public property of the source row's runtime type onto the same-named property of
    ''' this object. Any failure is swallowed and that property keeps whatever value it already had.
    ''' This includes a read-only property, or a name with no match here, where x is Nothing and
    ''' SetValue throws inside the Try.
    ''' </summary>
    Private Sub UpdateMyBase(ByRef item As tblInvoiceRow)

        For Each pi As System.Reflection.PropertyInfo In item.GetType.GetProperties
            Dim x As System.Reflection.PropertyInfo = Me.GetType.GetProperty(pi.Name)
            Try
                x.SetValue(Me, pi.GetValue(item, Nothing), Nothing)
            Catch
            End Try
        Next

    End Sub

#Region " Class Helper Functions "

    ''' <summary>
    ''' Builds the filter by concatenation, so InvoiceNum 1042 gives "IsCredit=0 AND
    ''' InvoiceNum=1042". This returns only non-credit rows tied to this invoice.
    ''' </summary>
    Public Function GetPaymentsOnInvoice() As tblInvPaymentRow()
        Try
            Return db.tblInvPaymentCollection.GetAsArray("IsCredit=0 AND InvoiceNum=" & Me.InvoiceNum, Nothing)
        Catch ex As Exception
            Throw New Exception("Exception in Invoice.GetPaymentsOnInvoice", ex)
        End Try
    End Function

    ''' <summary>
    ''' Same filter as GetPaymentsOnInvoice with IsCredit=1, returning only the credit rows on this
    ''' invoice.
    ''' </summary>
    Public Function GetCreditsOnInvoice() As tblInvPaymentRow()
        Try
            Return db.tblInvPaymentCollection.GetAsArray("IsCredit=1 AND InvoiceNum=" & Me.InvoiceNum, Nothing)
        Catch ex As Exception
            Throw New Exception("Exception in Invoice.GetCreditsOnInvoice", ex)
        End Try
    End Function

    ''' <summary>
    ''' Undoes the invoice in this order: cash payments go back to their receipts, credits are
    ''' offset, tickets are released, the invoice row is deleted, and the journal is reversed.
    ''' </summary>
    Public Sub VoidInvoice()
        Try
            ' The modal message appears before the transaction starts, so the user sees it even if
            ' the void then fails and rolls back.
            MsgBox("All payments made on this invoice will be applied to this customer's overpayment account.", MsgBoxStyle.Information)
            db.BeginTransaction()

            For Each ip As tblInvPaymentRow In Me.GetPaymentsOnInvoice '---Convert all payments to overpayment
                ' PaymentRN is used as the receipt's primary key, so each payment row here is
                ' expected to reference an existing receipt.
                Dim r As tblReceiptRow = db.tblReceiptCollection.GetByPrimaryKey(ip.PaymentRN)
                With r
                    ' Returning the amount to the receipt's unallocated balance makes it available
                    ' to other invoices once the payment row is deleted below.
                    .UnallocatedPayment += ip.PaymentAmount
                End With
                db.tblReceiptCollection.Update(r)
                db.tblInvPaymentCollection.Delete(ip)
                If prefs.AccountingSoftware > 0 Then '---Undo journal entries for each payment
                    ' One row object is inserted twice, with only AccountID and Amount changed
                    ' between inserts. Both entries share Exported=False and the same date string.
                    Dim jrnl As New tblGLJournalEntriesRow
                    jrnl.Exported = False
                    ' Format with "Short Date" turns Now() into a date-only string in the current
                    ' culture's short date pattern.
                    jrnl.TransactionDate = Format(Now(), "Short Date")
                    jrnl.AccountID = 2 '---checking
                    jrnl.Amount = ip.PaymentAmount
                    db.tblGLJournalEntriesCollection.Insert(jrnl)
                    jrnl.AccountID = 7 '---overpayment
                    jrnl.Amount = -1 * ip.PaymentAmount
                    db.tblGLJournalEntriesCollection.Insert(jrnl)
                End If
            Next ip

            For Each c As tblInvPaymentRow In Me.GetCreditsOnInvoice '---Apply all credits to overpayment
                ' Passes the negated amount, which works because negative values pass
                ' ApplyCredit's balance guard. A 50 credit gives ApplyCredit(-50). That calls
                ' AddCredit(50) on the customer, inserts a -50 credit row, raises InvoiceBalance
                ' by 50 and lowers Payments by 50.
                ApplyCredit(-1 * c.PaymentAmount)
            Next

            ' Tickets are detached by clearing Invoiced and setting InvoiceNum to 0, so they no
            ' longer match this invoice number.
            For Each t As tblTicketRow In db.tblTicketCollection.GetAsArray("InvoiceNum=" & Me.InvoiceNum, Nothing)
                t.Invoiced = False
                t.InvoiceNum = 0
                db.tblTicketCollection.Update(t)
            Next

            db.tblInvoiceCollection.Delete(Me)
            If prefs.AccountingSoftware > 0 Then
                Dim jrnl As New tblGLJournalEntriesRow
                jrnl.Exported = False
                jrnl.TransactionDate = Format(Now(), "Short Date")
                jrnl.AccountID = 2 '---checking
                ' Checking receives the negated invoice total, while the trucking, materials, tax
                ' and tax2 lines below each receive their positive component.
                jrnl.Amount = -Me.TotalAmount
                db.tblGLJournalEntriesCollection.Insert(jrnl)
                jrnl.AccountID = 3 '---trucking
                jrnl.Amount = Me.TruckingTotal
                db.tblGLJournalEntriesCollection.Insert(jrnl)
                jrnl.AccountID = 3 '---materials
                jrnl.Amount = Me.MaterialTotal
                db.tblGLJournalEntriesCollection.Insert(jrnl)
                jrnl.AccountID = 5 '---tax
                jrnl.Amount = Me.Tax
                db.tblGLJournalEntriesCollection.Insert(jrnl)
                jrnl.AccountID = 6 '---tax2
                jrnl.Amount = Me.Tax2
                db.tblGLJournalEntriesCollection.Insert(jrnl)
            End If
            db.CommitTransaction()
        Catch ex As Exception
            db.RollbackTransaction()
            Throw New Exception("Exception in Invoice.VoidInvoice", ex)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Reduces the balance by amount and draws the same amount from the customer's credit. With a
    ''' balance of 300 and amount 100, AddCredit(-100) is called, a 100 credit row is inserted, the
    ''' balance becomes 200 and Payments rises by 100.
    ''' </summary>
    Public Sub ApplyCredit(ByVal amount As Decimal)
        Dim c As Customer
        Try
            ' Only amounts above the balance are rejected. An amount equal to the balance leaves
            ' it at 0, and negative amounts pass.
            If amount > Me.InvoiceBalance Then Throw New Exception("This amount will produce a negative invoice balance.")
            db.BeginTransaction()
            c = New Customer(db, db.tblCustCollection.GetByPrimaryKey(Me.Company_ID))
            c.AddCredit(-1 * amount)
            Dim ip As New tblInvPaymentRow
            With ip
                .CheckNum = 0
                .CustomerID = Me.Company_ID
                .DiscountTaken = 0
                .InvoiceNum = Me.InvoiceNum
                .IsCredit = True
                .PaymentAmount = amount
                .PaymentDate = Now()
                ' PaymentRN 0 and CheckNum 0 mark this row as not tied to any receipt or check.
                .PaymentRN = 0
            End With
            db.tblInvPaymentCollection.Insert(ip)
            Me.InvoiceBalance -= amount
            Me.Payments += amount
            db.tblInvoiceCollection.Update(Me)
            If prefs.AccountingSoftware > 0 Then
                Dim jrnl As New tblGLJournalEntriesRow
                jrnl.Exported = False
                jrnl.TransactionDate = Format(Now(), "Short Date")
                jrnl.AccountID = 8 '---Credits
                jrnl.Amount = amount
                db.tblGLJournalEntriesCollection.Insert(jrnl)
                jrnl.AccountID = 2 '---checking
                jrnl.Amount = -amount
                db.tblGLJournalEntriesCollection.Insert(jrnl)
            End If
            db.CommitTransaction()
        Catch ex As Exception
            db.RollbackTransaction()
            Throw New Exception("Exception in Invoice.ApplyCredit", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Moves an existing invoice-payment row, found by InvPaymentID, onto this invoice. With a row
    ''' of 250 and amount 100, AddOverpayment(150, CheckNum) is called, the row is cut to 100 and
    ''' assigned here, and the balance drops by 100.
    ''' </summary>
    Public Sub ApplyOverpayment(ByVal amount As Decimal, ByVal InvPaymentID As Integer)
        Dim c As Customer
        Try
            If amount > Me.InvoiceBalance Then Throw New Exception("This amount will produce a negative invoice balance.")
            db.BeginTransaction()
            Dim ip As tblInvPaymentRow = db.tblInvPaymentCollection.GetByPrimaryKey(InvPaymentID)
            c = New Customer(db, db.tblCustCollection.GetByPrimaryKey(ip.CustomerID))
            If amount < ip.PaymentAmount Then
                c.AddOverpayment(ip.PaymentAmount - amount, ip.CheckNum)
                ip.InvoiceNum = Me.InvoiceNum
                ip.PaymentAmount = amount
                db.tblInvPaymentCollection.Update(ip)
            Else
                ip.InvoiceNum = Me.InvoiceNum
                db.tblInvPaymentCollection.Update(ip)
            End If
            Me.InvoiceBalance -= amount
            Me.Payments += amount
            db.tblInvoiceCollection.Update(Me)
            If prefs.AccountingSoftware > 0 Then
                Dim jrnl As New tblGLJournalEntriesRow
                jrnl.Exported = False
                jrnl.TransactionDate = Format(Now(), "Short Date")
                jrnl.AccountID = 7 '---overpayment
                jrnl.Amount = amount
                db.tblGLJournalEntriesCollection.Insert(jrnl)
                jrnl.AccountID = 2 '---checking
                jrnl.Amount = -amount
                db.tblGLJournalEntriesCollection.Insert(jrnl)
            End If
            db.CommitTransaction()
        Catch ex As Exception
            db.RollbackTransaction()
            Throw New Exception("Exception in Invoice.ApplyOverpayment", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Records a fresh non-credit payment under the given check number. It has no receipt link,
    ''' since PaymentRN is 0.
    ''' </summary>
    Public Sub AddPayment(ByVal amount As Decimal, ByVal CheckNum As Integer)
        Try
            If amount > Me.InvoiceBalance Then Throw New Exception("This amount will produce a negative invoice balance.")
            db.BeginTransaction()
            Dim ip As New tblInvPaymentRow
            With ip
                .CheckNum = CheckNum
                .CustomerID = Me.Company_ID
                .DiscountTaken = 0
                .InvoiceNum = Me.InvoiceNum
                .IsCredit = False
                .PaymentAmount = amount
                .PaymentDate = Now()
                .PaymentRN = 0
            End With
            db.tblInvPaymentCollection.Insert(ip)
            Me.InvoiceBalance -= amount
            Me.Payments += amount
            db.tblInvoiceCollection.Update(Me)
            If prefs.AccountingSoftware > 0 Then
                Dim jrnl As New tblGLJournalEntriesRow
                jrnl.Exported = False
                jrnl.TransactionDate = Format(Now(), "Short Date")
                jrnl.AccountID = 8 '---Credits
                jrnl.Amount = amount
                db.tblGLJournalEntriesCollection.Insert(jrnl)
                jrnl.AccountID = 2 '---checking
                jrnl.Amount = -amount
                db.tblGLJournalEntriesCollection.Insert(jrnl)
            End If
            db.CommitTransaction()
        Catch ex As Exception
            db.RollbackTransaction()
            Throw New Exception("Exception in Invoice.AddPayment", ex)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Applies as much of a receipt as the invoice can take: amount is the smaller of
    ''' InvoiceBalance and UnallocatedPayment. With a balance of 400 and 250 unallocated, 250 is
    ''' applied and the receipt drops to 0. With a balance of 100, 100 is applied and 150 stays on
    ''' the receipt.
    ''' </summary>
    Public Function AddMaximumPayment(ByRef receipt As tblReceiptRow, ByVal FromGLAccount As GLAccounts) As Decimal
        Dim amount As Decimal
        Dim ip As tblInvPaymentRow
        Try
            StartBusy()
            db.BeginTransaction()
            amount = Math.Min(Me.InvoiceBalance, receipt.UnallocatedPayment)
            ip = New tblInvPaymentRow
            With ip
                .CustomerID = Me.Company_ID
                .DiscountTaken = 0
                .IsCredit = False
                ' Linking the row to the receipt through PaymentRN is what lets
                ' RemoveInvoicePayment and VoidInvoice later return the amount to that receipt.
                .PaymentRN = receipt.Receipt_ID
                .InvoiceNum = Me.InvoiceNum
                .PaymentDate = receipt.DepositDate
                .CheckNum = receipt.CheckNum
                .PaymentAmount = amount
            End With
            db.tblInvPaymentCollection.Insert(ip)
            Me.InvoiceBalance -= amount
            Me.Payments += amount
            db.tblInvoiceCollection.Update(Me)
            With receipt
                ' The passed receipt object itself is decreased and saved, so the caller's row
                ' reflects the new unallocated amount.
                .UnallocatedPayment -= amount
            End With
            db.tblReceiptCollection.Update(receipt)
            If prefs.AccountingSoftware > 0 Then
                Dim jrnl As New tblGLJournalEntriesRow
                jrnl.Exported = False
                jrnl.TransactionDate = Format(Now(), "Short Date")
                ' The debit side goes to the account the caller chooses, and the credit side
                ' always goes to checking.
                jrnl.AccountID = FromGLAccount
                jrnl.Amount = amount
                db.tblGLJournalEntriesCollection.Insert(jrnl)
                jrnl.AccountID = 2 '---checking
                jrnl.Amount = -amount
                db.tblGLJournalEntriesCollection.Insert(jrnl)
            End If
            db.CommitTransaction()
            StopBusy()
            ' Returns the amount actually applied, which may be less than the receipt offered.
            AddMaximumPayment = amount
        Catch ex As Exception
            db.RollbackTransaction()
            Throw New Exception("Exception in Invoice.AddMaximumPayment", ex)
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Uses min(InvoiceBalance, amount) and writes it as two credit rows. One is -payment on
    ''' InvoiceNum 0, not attached to any invoice, and the other is +payment on this invoice. With a
    ''' balance of 80 and amount 120, rows of -80 and +80 are written and the balance reaches 0.
    ''' </summary>
    Public Function ApplyMaximumCredit(ByVal amount As Decimal) As Decimal
        Dim payment As Decimal
        Dim ip As tblInvPaymentRow
        Try
            StartBusy()
            db.BeginTransaction()
            payment = Math.Min(Me.InvoiceBalance, amount)
            ip = New tblInvPaymentRow
            With ip
                .CustomerID = Me.Company_ID
                .DiscountTaken = 0
                .InvoiceNum = 0
                .IsCredit = True
                .PaymentAmount = -payment
                .PaymentRN = 0
                .PaymentDate = Now()
            End With
            db.tblInvPaymentCollection.Insert(ip)
            ip = New tblInvPaymentRow
            With ip
                .CustomerID = Me.Company_ID
                .DiscountTaken = 0
                .InvoiceNum = Me.InvoiceNum
                .IsCredit = True
                .PaymentRN = 0
                .PaymentAmount = payment
                .PaymentDate = Now()
            End With
            db.tblInvPaymentCollection.Insert(ip)
            Me.InvoiceBalance -= payment
            Me.Payments += payment
            db.tblInvoiceCollection.Update(Me)
            If prefs.AccountingSoftware > 0 Then
                Dim jrnl As New tblGLJournalEntriesRow
                jrnl.Exported = False
                jrnl.TransactionDate = Format(Now(), "Short Date")
                jrnl.AccountID = 8 '---Credits
                jrnl.Amount = payment
                db.tblGLJournalEntriesCollection.Insert(jrnl)
                jrnl.AccountID = 2 '---checking
                jrnl.Amount = -payment
                db.tblGLJournalEntriesCollection.Insert(jrnl)
            End If
            db.CommitTransaction()
            StopBusy()
            ' Returns only the portion applied; any part of amount above the balance is not
            ' recorded by this method.
            ApplyMaximumCredit = payment
        Catch ex As Exception
            db.RollbackTransaction()
            Throw New Exception("Exception in Invoice.AddMaximumPayment", ex)
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Reverses a receipt-backed payment. It adds PaymentAmount back to the invoice balance and to
    ''' the receipt found by PaymentRN, then deletes the row, so the row must reference an existing
    ''' receipt.
    ''' </summary>
    Public Sub RemoveInvoicePayment(ByRef payment As tblInvPaymentRow)
        Dim receipt As tblReceiptRow
        Try
            StartBusy()
            db.BeginTransaction()
            Me.InvoiceBalance += payment.PaymentAmount
            Me.Payments -= payment.PaymentAmount
            db.tblInvoiceCollection.Update(Me)
            receipt = db.tblReceiptCollection.GetByPrimaryKey(payment.PaymentRN)
            With receipt
                .UnallocatedPayment += payment.PaymentAmount
            End With
            db.tblReceiptCollection.Update(receipt)
            db.tblInvPaymentCollection.Delete(payment)
            If prefs.AccountingSoftware > 0 Then
                Dim jrnl As New tblGLJournalEntriesRow
                jrnl.Exported = False
                jrnl.TransactionDate = Format(Now(), "Short Date")
                jrnl.AccountID = 2 '---checking
                jrnl.Amount = payment.PaymentAmount
                db.tblGLJournalEntriesCollection.Insert(jrnl)
                jrnl.AccountID = 7 '---overpayment
                jrnl.Amount = -payment.PaymentAmount
                db.tblGLJournalEntriesCollection.Insert(jrnl)
            End If
            db.CommitTransaction()
            StopBusy()
        Catch ex As Exception
            db.RollbackTransaction()
            Throw New Exception("Exception in Invoice.AddMaximumPayment", ex)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Reverses a credit row. It restores PaymentAmount to the invoice balance and to the customer
    ''' through AddCredit, then deletes the row.
    ''' </summary>
    Public Sub RemoveCreditPayment(ByRef credit As tblInvPaymentRow)
        Dim c As Customer
        Try
            StartBusy()
            db.BeginTransaction()
            Me.InvoiceBalance += credit.PaymentAmount
            Me.Payments -= credit.PaymentAmount
            db.tblInvoiceCollection.Update(Me)
            c = New Customer(db, db.tblCustCollection.GetByPrimaryKey(credit.CustomerID))
            ' The sign is the opposite of ApplyCredit's AddCredit(-amount), so removing a 100
            ' credit gives the customer 100 back.
            c.AddCredit(credit.PaymentAmount) '---Add back credit
            db.tblInvPaymentCollection.Delete(credit)
            If prefs.AccountingSoftware > 0 Then
                Dim jrnl As New tblGLJournalEntriesRow
                jrnl.Exported = False
                jrnl.TransactionDate = Format(Now(), "Short Date")
                jrnl.AccountID = 2 '---checking
                jrnl.Amount = credit.PaymentAmount
                db.tblGLJournalEntriesCollection.Insert(jrnl)
                jrnl.AccountID = 8 '---Credits
                jrnl.Amount = -credit.PaymentAmount
                db.tblGLJournalEntriesCollection.Insert(jrnl)
            End If
            db.CommitTransaction()
            StopBusy()
        Catch ex As Exception
            db.RollbackTransaction()
            Throw New Exception("Exception in Invoice.AddMaximumPayment", ex)
        End Try
    End Sub

#End Region
End Class
