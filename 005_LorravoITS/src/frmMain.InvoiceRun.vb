' Turns uninvoiced tickets into invoices, and provides two handlers that read print settings and
' call PrintInvoices. InvoiceRun reads each uninvoiced ticket up to an end date, ordered by
' customer and job. It stamps each ticket with the current invoice number and adds its amounts to
' running totals. When the customer-job pair changes, it inserts the invoice row, updates the
' customer's last invoice date, can post journal entries, and draws a new number from
' GetNextInvoiceNum. All of this runs in one transaction, either the caller's or one InvoiceRun
' opens, commits and rolls back itself. The two print handlers differ only in the flag they pass.
Imports System.Data.SqlClient
Imports Lorravo.ITS.ITSDB
Imports System.Web.Mail
Imports Lorravo
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalKeyCodeLib
Partial Public Class frmMain

    Inherits System.Windows.Forms.Form




    ''' <summary>
    ''' Returns the number of invoices written, or 0 if the user declines the all-customers prompt.
    ''' A CustomerID of zero or less means every customer. Pass tr as Nothing to let the function
    ''' own the transaction; otherwise the caller's transaction is used and left for the caller to
    ''' commit. Because tr is ByRef, a transaction opened here is written back to the caller's
    ''' variable.
    ''' </summary>
    Private Function InvoiceRun(ByVal CustomerID As Integer, ByVal dtEndDate As Date, ByRef tr As SqlClient.SqlTransaction) As Integer
        If CustomerID <= 0 Then
            ' Exit Function happens before any transaction is begun, so declining leaves the
            ' database and the caller's tr untouched.
            If MsgBox("Are you sure you want to invoice all new tickets for all customers?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.No Then Exit Function
        End If
        Dim i As Long
        Dim sqlQuery As String
        Dim sqlComm As SqlClient.SqlCommand
        Dim da As SqlClient.SqlDataAdapter
        Dim ds As DataSet
        Dim GLEntry As ITSDB.tblGLJournalEntriesRow

        Dim TicketID As Long
        Dim BidID As Long
        Dim InvoiceNum As Long
        Dim CustID As Long
        Dim strCompProdID As String
        Dim TruckingTotal, TotalAmount, TaxSum, TotalTax, Total2Sum As Decimal
        Dim FuelSurchargeRate As Decimal
        Dim LoadOrigin, ToLoc As String
        Dim TotalMatQty, TotalTrans, TotalLoad As Decimal
        Dim PitID As Long
        Dim Log As String
        Dim isTransaction As Boolean
        Dim TotalTons, TotalYards, TotalHours, TotalLoads, TotalTruckTons, TotalTruckYards, TotalTruckHours, TotalTruckLoads As Decimal

        Log = "InvoiceRun started.  " & vbNewLine
        ' True means this call owns the transaction, so the commit and the rollback below happen
        ' only in that case.
        isTransaction = (tr Is Nothing)
        Try
            If isTransaction Then
                tr = cnTrucking.BeginTransaction()
            End If
            ' Giving db the same transaction keeps the journal-entry inserts in the same unit of
            ' work as the raw SQL commands.
            db.Transaction = tr

            ' Comparing against the day after dtEndDate includes tickets from any time on the end
            ' date itself. For example, an end date of 3/15 selects JobDate < 3/16. Only tickets
            ' with Invoiced=0 and an empty InvoiceNum are picked up, so tickets already invoiced
            ' are not billed again.
            sqlQuery = "SELECT Ticket_ID,tblTicket.Company_ID,tblTicket.JobNum,TypeOfLoad,Rate," & vbNewLine & _
                        " tblTicket.MaterialQty,tblTicket.MaterialRate,tblTicket.MaterialRateUnit,tblTicket.MaterialTotal,tblTicket.TruckQty,tblTicket.TruckRate,tblTicket.TruckRateUnit,tblTicket.TruckingTotal," & vbNewLine & _
                        " tblTicket.Total,tblTicket.Tax,tblTicket.Tax2,tblTicket.Pit_ID," & vbNewLine & _
                        " tblCust.Company,tblCust.SurchargeExempt,tblBid.Bid_ID,tblBid.FromLocation,tblBid.ToLocation FROM tblTicket" & vbNewLine & _
                        " LEFT JOIN tblCust ON tblTicket.Company_ID=tblCust.Company_ID" & vbNewLine & _
                        " LEFT JOIN tblBid ON tblTicket.JobNum=tblBid.Bid_ID" & vbNewLine & _
                        " WHERE JobDate < '" & Format(dtEndDate.AddDays(1), "Short Date") & "' AND Invoiced=0 AND ISNULL(InvoiceNum,'')=''" & vbNewLine
            If CustomerID > 0 Then
                sqlQuery &= " AND tblTicket.Company_ID=" & CustomerID
            End If
            ' The grouping loop depends on this ordering. Each customer-job pair must arrive as
            ' one contiguous run of rows, or the same pair would be split across several invoices.
            sqlQuery &= " ORDER BY tblTicket.Company_ID,tblTicket.JobNum"
            da = New SqlClient.SqlDataAdapter(sqlQuery, cnTrucking)
            da.SelectCommand.Transaction = tr
            ds = New DataSet
            da.Fill(ds)
            da = Nothing
            sqlQuery = "SELECT FuelSurcharge FROM tblConfig"
            sqlComm = New SqlClient.SqlCommand(sqlQuery, cnTrucking, tr)
            ' ExecuteScalar returns the first column of the first row of tblConfig. This single
            ' rate is applied to every non-exempt ticket in the run.
            FuelSurchargeRate = sqlComm.ExecuteScalar

            Log &= "Getting next invoice number. " & vbNewLine
            ' The first number is drawn before the loop because tickets are stamped with it as
            ' they are read, before their invoice row exists.
            INVOICENUM = GetNextInvoiceNum(tr)
            Log &= "Retrieved invoice number." & vbNewLine
            For i = 0 To ds.Tables(0).Rows.Count - 1
                With ds.Tables(0) ' cycle through tickets and get totals
                    ' if the company or the job changes
                    If .Rows(i).Item("Company_ID") & "-" & .Rows(i).Item("JobNum") <> strCompProdID Then
                        ' The length check skips the write on the first row, when no group is
                        ' pending yet.
                        If Len(strCompProdID) > 0 Then
                            ' write and insert the invoice
                            sqlQuery = "INSERT INTO tblInvoice (InvoiceNum,InvoiceName,InvoiceDate,Bid_ID,To_Location,Pit_ID,From_Pit,Company_ID,TruckingTotal,MaterialTotal,InvoiceAmount,Tax,Tax2,TotalAmount,Payments,Discounts,InvoiceBalance,FuelSurcharge,Tons,Yards,Hours,Loads,TruckingTons,TruckingYards,TruckingHours,TruckingLoads) VALUES (" & _
                            INVOICENUM & ",'" & "Invoice #" & INVOICENUM & "','" & Format(dtEndDate, "Short Date") & "'," & BidID & ",@ToLocation," & PitID & _
                            ",@FromLocation," & CustID & "," & TruckingTotal & "," & TotalMatQty & "," & TaxSum & "," & TotalTax & "," & Total2Sum & "," & TotalAmount & _
                            ",0,0," & TotalAmount & "," & TotalTrans & "," & TotalTons & "," & TotalYards & "," & TotalHours & "," & TotalLoads & "," & _
                                    TotalTruckTons & "," & TotalTruckYards & "," & TotalTruckHours & "," & TotalTruckLoads & ")"
                            sqlComm = New SqlClient.SqlCommand(sqlQuery, cnTrucking, tr)
                            sqlComm.Parameters.Add("@ToLocation", ToLoc)
                            sqlComm.Parameters.Add("@FromLocation", LoadOrigin)
                            sqlComm.ExecuteNonQuery()
                            sqlComm = Nothing

                            sqlQuery = "UPDATE tblCust SET LastInvoiceDate='" & Format(dtEndDate, "Short Date") & "' WHERE Company_ID=" & CustID
                            sqlComm = New SqlClient.SqlCommand(sqlQuery, cnTrucking, tr)
                            sqlComm.ExecuteNonQuery()
                            sqlComm = Nothing

                            ' Journal entries are posted only when the accounting preference is
                            ' above zero. One row object is reused: each Insert writes one
                            ' positive entry for the invoice total, then negative entries for the
                            ' trucking, material, tax and second-tax totals.
                            If Lorravo.ITS.Common.prefs.AccountingSoftware > 0 Then
                                GLEntry = New ITSDB.tblGLJournalEntriesRow
                                With GLEntry
                                    .Exported = False
                                    .TransactionDate = Format(dtEndDate, "Short Date")
                                    .AccountID = 2
                                    .Amount = TotalAmount
                                    db.tblGLJournalEntriesCollection.Insert(GLEntry)
                                    .AccountID = 3
                                    .Amount = -TruckingTotal
                                    db.tblGLJournalEntriesCollection.Insert(GLEntry)
                                    .AccountID = 4
                                    .Amount = -TotalMatQty
                                    db.tblGLJournalEntriesCollection.Insert(GLEntry)
                                    .AccountID = 5
                                    .Amount = -TotalTax
                                    db.tblGLJournalEntriesCollection.Insert(GLEntry)
                                    .AccountID = 6
                                    .Amount = -Total2Sum
                                    db.tblGLJournalEntriesCollection.Insert(GLEntry)
                                End With
                            End If

                            'set up the next invoice
                            INVOICENUM = GetNextInvoiceNum(tr)
                            TruckingTotal = 0
                            TotalMatQty = 0
                            TaxSum = 0
                            TotalTax = 0
                            Total2Sum = 0
                            TotalAmount = 0
                            TotalLoad = 0
                            TotalTrans = 0
                            TotalTons = 0
                            TotalYards = 0
                            TotalHours = 0
                            TotalLoads = 0
                            TotalTruckTons = 0
                            TotalTruckYards = 0
                            TotalTruckHours = 0
                            TotalTruckLoads = 0


                        End If
                        strCompProdID = CStr(.Rows(i).Item("Company_ID") & "-" & .Rows(i).Item("JobNum"))
                    End If
                    ' These values are read for every ticket. The invoice insert therefore uses
                    ' the last ticket of the group as its source for bid, pit, customer and
                    ' locations.
                    TicketID = .Rows(i).Item("Ticket_ID")
                    ' Appending an empty string and applying Val turns a null Bid_ID from the LEFT
                    ' JOIN into 0 instead of an error.
                    BidID = Val(.Rows(i).Item("Bid_ID") & "")
                    PitID = .Rows(i).Item("Pit_ID")
                    CustID = .Rows(i).Item("Company_ID")
                    ToLoc = .Rows(i).Item("ToLocation") & ""
                    LoadOrigin = .Rows(i).Item("FromLocation") & ""

                    ' this sets the ticket to invoiced
                    sqlQuery = "UPDATE tblTicket SET Invoiced=1,InvoiceNum=" & INVOICENUM & " WHERE Ticket_ID=" & TicketID
                    sqlComm = New SqlClient.SqlCommand(sqlQuery, cnTrucking, tr)
                    sqlComm.ExecuteNonQuery()
                    sqlComm = Nothing
                    If Not CBool(.Rows(i).Item("SurchargeExempt")) Then
                        ' Non-exempt tickets add a surcharge of TruckingTotal times the rate. For
                        ' example, 100 at a rate of 0.05 adds 5 to both the surcharge total and
                        ' the invoice amount.
                        TotalTrans = TotalTrans + (.Rows(i).Item("TruckingTotal") * FuelSurchargeRate)
                        TotalAmount = TotalAmount + .Rows(i).Item("Total") + .Rows(i).Item("TruckingTotal") * FuelSurchargeRate
                    Else
                        TotalTrans = 0
                        ' Exempt customers add only the ticket's Total to the invoice amount.
                        TotalAmount = TotalAmount + .Rows(i).Item("Total")
                    End If
                    TotalMatQty = TotalMatQty + .Rows(i).Item("MaterialTotal")
                    TruckingTotal = TruckingTotal + .Rows(i).Item("TruckingTotal")
                    ' TaxSum builds the pre-tax amount stored as InvoiceAmount. For example, Total
                    ' 110 with Tax 8 and Tax2 2 adds 100.
                    TaxSum = TaxSum + (.Rows(i).Item("Total") - .Rows(i).Item("Tax") - .Rows(i).Item("Tax2"))
                    TotalTax = TotalTax + .Rows(i).Item("Tax")
                    Total2Sum = Total2Sum + .Rows(i).Item("Tax2")
                    ' ToUpper makes the unit match case-insensitive. Units other than the four
                    ' listed add nothing to any quantity total.
                    Select Case .Rows(i).Item("MaterialRateUnit").ToUpper
                        Case "TONS"
                            TotalTons += .Rows(i).Item("MaterialQty")
                        Case "YARDS"
                            TotalYards += .Rows(i).Item("MaterialQty")
                        Case "HOURS"
                            TotalHours += .Rows(i).Item("MaterialQty")
                        Case "LOADS"
                            TotalLoads += .Rows(i).Item("MaterialQty")
                    End Select
                    ' Trucking quantities are bucketed by their own unit, separately from the
                    ' material unit.
                    Select Case .Rows(i).Item("TruckRateUnit").ToUpper
                        Case "TONS"
                            TotalTruckTons += .Rows(i).Item("TruckQty")
                        Case "YARDS"
                            TotalTruckYards += .Rows(i).Item("TruckQty")
                        Case "HOURS"
                            TotalTruckHours += .Rows(i).Item("TruckQty")
                        Case "LOADS"
                            TotalTruckLoads += .Rows(i).Item("TruckQty")
                    End Select

                End With
            Next

            ' this section writes the last invoice
            Log &= "Writing invoices. "
            ' After the loop, one group is always still pending if any rows were read, so its
            ' invoice is written here. No extra invoice number is drawn after this last group.
            If ds.Tables(0).Rows.Count > 0 Then
                i -= 1
                With ds.Tables(0)
                    sqlQuery = "INSERT INTO tblInvoice (InvoiceNum,InvoiceName,InvoiceDate,Bid_ID,To_Location,Pit_ID,From_Pit,Company_ID,TruckingTotal,MaterialTotal,InvoiceAmount,Tax,Tax2,TotalAmount,Payments,Discounts,InvoiceBalance,FuelSurcharge,Tons,Yards,Hours,Loads,TruckingTons,TruckingYards,TruckingHours,TruckingLoads) VALUES (" & _
                            INVOICENUM & ",'" & "Invoice #" & INVOICENUM & "','" & Format(dtEndDate, "Short Date") & "'," & BidID & ",@ToLocation," & PitID & _
                            ",@FromLocation," & CustID & "," & TruckingTotal & "," & TotalMatQty & "," & TaxSum & "," & TotalTax & "," & Total2Sum & "," & TotalAmount & ",0,0," & TotalAmount & "," & TotalTrans & "," & TotalTons & "," & TotalYards & "," & TotalHours & "," & TotalLoads & "," & _
                                                                    TotalTruckTons & "," & TotalTruckYards & "," & TotalTruckHours & "," & TotalTruckLoads & ")"
                    sqlComm = New SqlClient.SqlCommand(sqlQuery, cnTrucking, tr)
                    sqlComm.Parameters.Add("@ToLocation", ToLoc)
                    sqlComm.Parameters.Add("@FromLocation", LoadOrigin)
                    sqlComm.ExecuteNonQuery()
                    sqlComm = Nothing
                    If Lorravo.ITS.Common.prefs.AccountingSoftware > 0 Then
                        GLEntry = New ITSDB.tblGLJournalEntriesRow
                        With GLEntry
                            .Exported = False
                            .TransactionDate = Format(dtEndDate, "Short Date")
                            .AccountID = 2
                            .Amount = TotalAmount
                            db.tblGLJournalEntriesCollection.Insert(GLEntry)
                            .AccountID = 3
                            .Amount = -TruckingTotal
                            db.tblGLJournalEntriesCollection.Insert(GLEntry)
                            .AccountID = 4
                            .Amount = -TotalMatQty
                            db.tblGLJournalEntriesCollection.Insert(GLEntry)
                            .AccountID = 5
                            .Amount = -TotalTax
                            db.tblGLJournalEntriesCollection.Insert(GLEntry)
                            .AccountID = 6
                            .Amount = -Total2Sum
                            db.tblGLJournalEntriesCollection.Insert(GLEntry)
                        End With
                    End If
                    sqlQuery = "UPDATE tblCust SET LastInvoiceDate='" & Format(dtEndDate, "Short Date") & "' WHERE Company_ID=" & CustID
                    sqlComm = New SqlClient.SqlCommand(sqlQuery, cnTrucking, tr)
                    sqlComm.ExecuteNonQuery()
                    sqlComm = Nothing
                End With
            End If
            Log &= "Commiting transaction. "
            If isTransaction Then
                tr.Commit()
            End If
            ' The return value counts invoices: one per Company_ID-JobNum pair.
            InvoiceRun = ds.Tables(0).DefaultView.ToTable(True, "Company_ID", "JobNum").Rows.Count
        Catch ex As Exception
            ' A transaction supplied by the caller is not rolled back here. It stays open for the
            ' caller to handle after the exception is rethrown.
            If isTransaction Then
                tr.Rollback()
            End If
            Common.LogError(ex)
            ' The Log text records the last completed step, so the message shows how far the run
            ' got before the failure.
            Throw New Exception("Exception in InvoiceRun. Log:" & Log, ex)
        End Try
    End Function

    Private Function GetNextInvoiceNum(ByRef tr As SqlClient.SqlTransaction) As Long
        Dim sqlComm As New SqlClient.SqlCommand("usp_GetNextInvoiceNum", cnTrucking, tr)
        sqlComm.CommandType = CommandType.StoredProcedure
        Dim outNextInvoiceNum As New SqlClient.SqlParameter
        outNextInvoiceNum = sqlComm.Parameters.Add("@InvoiceNum", SqlDbType.Int)
        outNextInvoiceNum.Value = 0
        outNextInvoiceNum.Direction = ParameterDirection.Output
        sqlComm.ExecuteNonQuery()
        ' Adding 0 converts the parameter's Object value to a number for the Long return.
        Return sqlComm.Parameters("@InvoiceNum").Value + 0
    End Function


    ''' <summary>
    ''' Reads the date range and customer from the task panel and calls PrintInvoices with True. The
    ''' preview handler below passes False instead.
    ''' </summary>
    Private Sub btnPrintInvoices(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim lngCust As Integer
            Dim dtStart As Date = taskMain.GetControlValue("dtpTaskPrintStart")
            Dim dtEnd As Date = taskMain.GetControlValue("dtpTaskPrintEnd")
            lngCust = taskMain.GetControlValue("ddlTaskPrintCustomer")


            PrintInvoices(lngCust, dtStart, dtEnd, True) 'printing out invoices...

        Catch ex As Exception
            ' The original exception is kept as InnerException so the caller can still see the
            ' real cause.
            Throw New Exception("Error while printing invoices:", ex)
        End Try
    End Sub

    Private Sub btnPrintPreviewInvoices(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim lngCust As Integer
            Dim dtStart As Date = taskMain.GetControlValue("dtpTaskPrintStart")
            Dim dtEnd As Date = taskMain.GetControlValue("dtpTaskPrintEnd")
            lngCust = taskMain.GetControlValue("ddlTaskPrintCustomer")

            ' Same inputs as the print handler. Only the final flag differs.
            PrintInvoices(lngCust, dtStart, dtEnd, False)

        Catch ex As Exception
            Throw New Exception("Error while printing invoices:", ex)
        End Try
    End Sub

End Class
