' Saves a hauling ticket that was edited in this user control to the database. UpdateDatabase
' first runs IsValid, which checks the entry controls in a fixed order and shows a message box for
' the first failure. It then calls UpdateSourceFromControl to copy the control values into the
' shared bid, bidDetail and ticket row objects, and inserts or updates those rows inside one db
' transaction. HasChanges compares the same controls against the current ticket, customer, bid and
' driver objects. The _IsNewObject and _BidIsNew flags pick between the insert and update paths,
' and they are cleared only after a successful commit.
Imports CrystalDecisions.CrystalReports.Engine

Partial Public Class TicketControl
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Expects bid, bidDetail and ticket to already exist. Columns with no control on the form get
    ''' fixed defaults, so every column has a value before an insert or update. Any failure is
    ''' rethrown with the method name, and the original exception is kept as the inner exception.
    ''' </summary>
    Private Sub UpdateSourceFromControl()
        Try
            ' Copy data from the form into the data objects
            With bid
                .BidDate = dtpDate.Value
                .Company_ID = cbCustomerName.matchID
                .FromLocation = cbFrom.Text
                .ToLocation = cbTo.Text
                ' Four characters: the two-digit month followed by the two-digit year of the
                ' current clock time.
                .LastActivity = Now.ToString("MMyy")
                .PONum = tbPONum.Text
                ' This zero is on the bid; for new tickets, UpdateDatabase later sets
                ' ticket.JobNum to the bid's ID.
                .JobNum = 0
                .BasePrices = False
                .Comment = ""
                .Discount = False
                .Verify1 = ""
                .Verify2 = ""
                .Verify3 = ""
            End With

            With bidDetail
                .DriverRate = CDec(tbDriverHourlyRate.Value)
                .DriverRateUnit = "Hours"
                .MaterialCode = cbMaterial.matchID
                .MaterialRate = CDec(tbMaterialRate.Value)
                .MaterialRateUnit = cbMaterialUnit.Text
                .TruckRate = CDec(tbTruckRate.Value)
                .TruckRateUnit = cbTruckUnit.Text
                ' Type and MaterialCode both take the material list's match ID.
                .Type = cbMaterial.matchID
                .Miles = 0
                .OTRate = 0
                .OTRateUnit = ""
                .Rate2 = 0
                .TaxTrucking = True
                .BrokerRate = 0
                .BrokerRateUnit = ""
                .IsRate2Null = False
                .IsTaxTruckingNull = False

                bid.PONum = tbPONum.Text
            End With

            With ticket
                .Company_ID = cbCustomerName.matchID
                .DriverMaterialPercent = 0
                ' The percent control holds a whole number, so 25 becomes 0.25 here; the
                ' percent-of-trucking pay branch below relies on this fraction.
                .DriverTruckingPercent = CDec(tbDriverTruckingPercent.Value / 100)
                .PayrollHours = CDec(tbDriverHours.Value)
                .Driver_ID = cbDriverName.matchID
                .DriverHourlyRate = CDec(tbDriverHourlyRate.Value)
                .DriverGross = CDec(tbGrossDriverEarnings.Value)
                .Invoiced = False
                .InvoiceNum = 0
                .JobDate = dtpDate.Value
                .FromLocation = cbFrom.Text
                .Load_TimeTicketNum = tbFromTicket.Value
                .MaterialQty = CDec(tbMaterialQty.Value)
                .MaterialRate = CDec(tbMaterialRate.Value)
                .MaterialRateUnit = cbMaterialUnit.Text
                .MaterialTotal = CDec(tbMaterialCharge.Value)
                .IsMaterialTaxed1 = cbTaxMaterial.Checked
                .ShipperNum = tbToTicket.Value
                .Tax = CDec(tbTax1.Value)
                .Tax2 = CDec(tbTax2.Value)
                .ToLocation = cbTo.Text
                .Total = CDec(tbTotal.Value)
                .TruckNum = tbTruckID.Value
                .TruckQty = CDec(tbTruckQty.Value)
                .TruckRate = CDec(tbTruckRate.Value)
                .TruckRateUnit = cbTruckUnit.Text
                .TruckingTotal = CDec(tbTruckingCharge.Value)
                .IsTruckingTaxed1 = cbTaxTrucking.Checked
                .TypeofLoad = cbMaterial.matchID

                ' Hourly pay is checked first, so it wins if both boxes are checked.
                ' Percent-of-trucking pay scales the truck rate per truck unit: a truck rate of 80
                ' with 0.25 gives a driver rate of 20 over TruckQty units. If neither box is
                ' checked, driver pay is cleared to zero.
                If cbDriverPayHourly.Checked Then
                    .DriverQty = .PayrollHours
                    .DriverRate = .DriverHourlyRate
                    .DriverRateUnit = "Hours"
                ElseIf cbDriverPayPercentOfTrucking.Checked Then
                    .DriverQty = .TruckQty
                    .DriverRate = .TruckRate * .DriverTruckingPercent
                    .DriverRateUnit = .TruckRateUnit
                Else
                    .DriverQty = 0
                    .DriverRate = 0
                    .DriverRateUnit = ""
                End If

                ' Gross and Net both equal the material quantity and Tare is zero. The Material
                ' flag is 1 only when the quantity is positive, so a quantity of 0 gives 0.
                .Gross = .MaterialQty
                .Tare = 0
                .Net = .MaterialQty
                .Material = IIf(.MaterialQty > 0, 1, 0)

                ' The pit comes from the destination when To is marked as a pit, otherwise from
                ' the origin, otherwise 0. If both boxes are checked, To wins.
                If cbToIsPit.Checked Then
                    .Pit_ID = cbTo.matchID
                ElseIf cbFromIsPit.Checked Then
                    .Pit_ID = cbFrom.matchID
                Else
                    .Pit_ID = 0
                End If
            End With

            ' Fills the remaining ticket columns with defaults. The second tax flags mirror the
            ' first ones, and Rate copies the material rate set above.
            With ticket
                .Account1 = ""
                .Account2 = ""
                .Amount1 = 0
                .Amount2 = 0
                .ARAmount = 0
                .BillingNum = ""
                .BrokerQty = 0
                .BrokerRate = 0
                .BrokerRateUnit = ""
                .BrokerTrucking = 0
                .Category = "Gross Income"
                .ChargeQty = 0
                .ChargeUnit = 0
                .CheckNum = 0
                .Fuel = 0
                .IncomeAmount = 0
                .IsYards_TonsNull = False
                .IsMaterialTaxed2 = .IsMaterialTaxed1
                .IsTruckingTaxed2 = .IsTruckingTaxed1
                .Miles = 0
                .OTQty = 0
                .OTRate = 0
                .OTRateUnit = ""
                .PaymentAmount = 0
                .PaymentDiscount = 0
                .PayrollAmount = 0
                .Rate = .MaterialRate
                .ServiceAmount = 0
                .TicketDiscount = 0
                .TonsOnly = 0
                .Yards_Tons = 0
            End With
        Catch ex As Exception
            Throw New Exception("Exception in TicketControl.UpdateSourceFromControl", ex)
        End Try
    End Sub

    Public ReadOnly Property HasChanges() As Boolean
        Get
            ' The backing field is reset on every read, so the result is recomputed each time
            ' rather than accumulated.
            _HasChanges = False
            If ticket Is Nothing Then Return False
            ' A new ticket always reports changes, whatever the controls contain.
            If IsNewObject Then Return True
            ' Return false if any essential objects are missing
            If customer Is Nothing Or bid Is Nothing Or bidDetail Is Nothing Then Return False
            If driver Is Nothing Then Return False
            If Not cbMaterial.MatchFound Then Return False

            ' Compare the data source to the data entry controls
            If cbCustomerName.Text <> customer.Company Then _HasChanges = True
            If dtpDate.Value <> ticket.JobDate Then _HasChanges = True
            If tbPONum.Text <> bid.PONum Then _HasChanges = True

            If cbFrom.Text <> ticket.FromLocation Then _HasChanges = True
            If cbTo.Text <> ticket.ToLocation Then _HasChanges = True

            If tbFromTicket.Value <> ticket.Load_TimeTicketNum Then _HasChanges = True
            If tbToTicket.Value <> ticket.ShipperNum Then _HasChanges = True
            If cbMaterial.matchID <> ticket.TypeofLoad Then _HasChanges = True

            If tbMaterialQty.Value <> ticket.MaterialQty Then _HasChanges = True
            If tbMaterialRate.Value <> ticket.MaterialRate Then _HasChanges = True
            If cbMaterialUnit.Text <> ticket.MaterialRateUnit Then _HasChanges = True
            If cbTaxMaterial.Checked <> ticket.IsMaterialTaxed1 Then _HasChanges = True

            If tbTruckID.Text <> ticket.TruckNum Then _HasChanges = True
            If tbTruckQty.Value <> ticket.TruckQty Then _HasChanges = True
            If tbTruckRate.Value <> ticket.TruckRate Then _HasChanges = True
            If cbTruckUnit.Text <> ticket.TruckRateUnit Then _HasChanges = True
            If cbTaxTrucking.Checked <> ticket.IsTruckingTaxed1 Then _HasChanges = True

            ' The driver box is compared against the "LastName, FirstName" form, so any other
            ' spelling of the same driver counts as a change.
            If cbDriverName.Text <> (driver.LastName & ", " & driver.FirstName) Then _HasChanges = True
            If ticket.PayrollHours <> tbDriverHours.Value Then _HasChanges = True
            If ticket.DriverHourlyRate <> tbDriverHourlyRate.Value Then _HasChanges = True
            If ticket.DriverGross <> tbGrossDriverEarnings.Value Then _HasChanges = True

            If tbGrossDriverEarnings.Value <> ticket.DriverGross Then _HasChanges = True

            Return _HasChanges
        End Get
    End Property

    Public ReadOnly Property IsNewObject() As Boolean
        Get
            Return _IsNewObject
        End Get
    End Property

    ''' <summary>
    ''' Each check shows at most one message and returns False at the first problem, so the order of
    ''' the checks decides which message the user sees. Failures inside the checks are wrapped with
    ''' the method name.
    ''' </summary>
    Public Function IsValid() As Boolean
        Try
            If cbCustomerName.MatchFound = False Then
                MsgBox("Please select a valid customer from the list.", MsgBoxStyle.Exclamation)
                Return False
            End If

            ' A location must match the list only when its pit box is checked; otherwise any
            ' non-blank text is accepted.
            If cbFromIsPit.Checked And Not cbFrom.MatchFound Then
                MsgBox("Please select a valid from-location from the list.", MsgBoxStyle.Exclamation)
                Return False
            ElseIf cbFrom.Text.Trim = "" Then
                MsgBox("Please enter a location in the 'from' field.", MsgBoxStyle.Exclamation)
                Return False
            End If

            If cbToIsPit.Checked And Not cbTo.MatchFound Then
                MsgBox("Please select a valid to-location from the list.", MsgBoxStyle.Exclamation)
                Return False
            ElseIf cbTo.Text.Trim = "" Then
                MsgBox("Please enter a location in the 'to' field.", MsgBoxStyle.Exclamation)
                Return False
            End If

            If cbMaterial.MatchFound = False Then
                MsgBox("Please enter a valid material from the list.", MsgBoxStyle.Exclamation)
                Return False
            End If

            If cbDriverName.MatchFound = False Then
                MsgBox("Please enter a valid driver from the list.", MsgBoxStyle.Exclamation)
                Return False
            End If

            ' At least one of the two ticket numbers must be filled in; either one alone passes.
            If tbToTicket.Text = "" And tbFromTicket.Text = "" Then
                MsgBox("Please enter a valid ticket number.", MsgBoxStyle.Exclamation)
                Return False
            End If

            If Not cbDriverName.MatchFound And Not tbTruckID.Text = "" Then
                ticket.Category = "Gross Income"
                ticket.IncomeAmount = ticket.TruckingTotal
                ticket.PayrollAmount = tbGrossDriverEarnings.Value
                ticket.PayrollHours = tbDriverHours.Value
            End If

            If tbTruckID.Text = "" Then
                MsgBox("Please enter a valid truck ID.", MsgBoxStyle.Exclamation)
                Return False
            End If

            ' Both the material unit and the truck unit need text.
            If cbMaterialUnit.Text = "" Or cbTruckUnit.Text = "" Then
                MsgBox("Please select a valid unit of measurement.", MsgBoxStyle.Exclamation)
                Return False
            End If

            If tbToTicket.Text = "" And tbFromTicket.Text = "" Then
                MsgBox("Please enter a valid ticket number.", MsgBoxStyle.Exclamation)
                Return False
            End If

            ' Has the user specified a ticket number for the ShipperNum or the Load_TimeTicketNum PK?
            If _IsNewObject Then ' Don't bother if this is an existing object
                Dim ticketNum As Integer
                ' This local hides the ticket field, so the lookups below never replace the row
                ' being edited.
                Dim ticket As ITSDB.tblTicketRow

                ticketNum = tbFromTicket.Value
                ' Zero or negative numbers skip the lookup. A positive number builds a filter such
                ' as "Load_TimeTicketNum=1234 AND Company_ID=7", and any row found blocks the save
                ' for that customer.
                If ticketNum > 0 Then
                    ticket = db.tblTicketCollection.GetRow("Load_TimeTicketNum=" & ticketNum & " AND Company_ID=" & cbCustomerName.matchID)
                    If ticket Is Nothing = False Then
                        ' The from ticket number the user has entered already exists for this customer.
                        MsgBox("This 'from' ticket number already exists for this customer.", MsgBoxStyle.Exclamation)
                        Return False
                    End If
                End If

                ticketNum = tbToTicket.Value
                If ticketNum > 0 Then
                    ' Same duplicate check for the 'to' number, against the ShipperNum column.
                    ticket = db.tblTicketCollection.GetRow("ShipperNum=" & ticketNum & " AND Company_ID=" & cbCustomerName.matchID)
                    If ticket Is Nothing = False Then
                        ' The to ticket number the user has entered already exists for this customer.
                        MsgBox("This 'to' ticket number already exists for this customer.", MsgBoxStyle.Exclamation)
                        Return False
                    End If
                End If
            End If

            Return True
        Catch ex As Exception
            Throw New Exception("Exception in TicketControl.IsValid", ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns False without opening a transaction when validation fails. Otherwise it writes all
    ''' three rows inside one transaction and returns True after the commit.
    ''' </summary>
    Public Function UpdateDatabase() As Boolean
        Try
            If Not (IsValid()) Then Return False
            UpdateSourceFromControl()
            db.BeginTransaction()

            UpdateSourceFromControl()

            If _IsNewObject Then
                ' When the bid already exists, only the detail and ticket rows are inserted, and
                ' they are linked to the existing bid.
                If _BidIsNew Then
                    db.tblBidCollection.Insert(bid)
                End If

                ' Both child rows take bid.Bid_ID after any bid insert and before their own
                ' inserts, so the detail and the ticket point at the same bid.
                bidDetail.Bid_ID = bid.Bid_ID
                ticket.JobNum = bid.Bid_ID

                db.tblBid_DetailCollection.Insert(bidDetail)
                db.tblTicketCollection.Insert(ticket)

                ' The new flags are cleared only after the commit below, so the next save of
                ' this ticket goes through the update branch.
            Else
                ' The existing path updates all three rows, including the bid, in the same
                ' transaction.
                db.tblBidCollection.Update(bid)
                db.tblBid_DetailCollection.Update(bidDetail)
                db.tblTicketCollection.Update(ticket)
            End If

            db.CommitTransaction()
            If _IsNewObject Then
                _BidIsNew = False
                _IsNewObject = False
            End If
            ' Clearing the field has no lasting effect on HasChanges, because the getter
            ' recomputes it; the getter now compares the saved rows against the controls.
            _HasChanges = False
            Return True
        Catch ex As Exception
            ' Rolls back any rows already written, for example a bid inserted before the ticket
            ' insert failed. The new-object flags stay set, so a retry takes the same insert path.
            db.RollbackTransaction()
            Throw New Exception("Exception in TicketControl.UpdateDatabase", ex)
        End Try
    End Function
End Class
