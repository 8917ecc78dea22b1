' Builds the checked reports and prints or previews them, and loads and saves the configuration
' and accounting settings shown on the main form. ProcessReports reads the first tblConfig row
' once for header values. For each checked report box it then creates a report document, applies
' shared parameter values, fills a fresh DataSet over cnTrucking and passes the document to
' Print_PreviewReport, which either prints and disposes it or opens it in a viewer window.
' InitConfig and InitAccounting copy the first row of dsConfig.tblConfig and the prefs object into
' controls. SaveConfig, attached to the link that InitConfigPanel builds, writes the controls back
' through dbConfig and daConfig and then saves prefs.
Option Explicit On 

Imports System.Data.SqlClient
Imports Lorravo.ITS.ITSDB

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Produces every checked report independently, in the fixed order of the blocks below; bPrint
    ''' True sends each to the printer and False opens a preview per report. The header values are
    ''' built once and reused by every report. If any step fails, the exception is wrapped and
    ''' rethrown, and any reports already printed or opened before the failure stay that way.
    ''' </summary>
    Private Sub ProcessReports(ByVal bPrint As Boolean)
        Try


            Dim crReport As CrystalDecisions.CrystalReports.Engine.ReportDocument
            Dim paramField As CrystalDecisions.CrystalReports.Engine.ParameterFieldDefinition
            Dim paramFields As CrystalDecisions.CrystalReports.Engine.ParameterFieldDefinitions
            Dim paramValues As CrystalDecisions.Shared.ParameterValues
            Dim paramCompanyName As CrystalDecisions.Shared.ParameterDiscreteValue
            Dim paramDate As CrystalDecisions.Shared.ParameterDiscreteValue
            Dim paramCompanyAddress As CrystalDecisions.Shared.ParameterDiscreteValue
            Dim paramEmail As CrystalDecisions.Shared.ParameterDiscreteValue
            Dim paramARShowSummaryOnly As CrystalDecisions.Shared.ParameterDiscreteValue
            Dim paramARAgingToDate As CrystalDecisions.Shared.ParameterDiscreteValue
            Dim paramStartEndDates As CrystalDecisions.Shared.ParameterDiscreteValue
            Dim ds As DataSet
            Dim da As SqlClient.SqlDataAdapter
            Dim strSQL As String

            ' Holds the cursor that was active on entry so it can be put back once every report
            ' has been handled.
            Dim cursOld As Cursor

            ' init report
            crReport = New CrystalDecisions.CrystalReports.Engine.ReportDocument()

            ' set busy cursor
            cursOld = Cursor.Current
            Cursor.Current = Cursors.WaitCursor

            ' init report
            strSQL = "SELECT TitleOfCompany,Address1,Address2,CityStateZip,Phone,Fax,EMail,Website FROM tblConfig"
            ' The company details come from the first row of table 0. If tblConfig has no rows,
            ' Rows(0) throws, the catch wraps the error, and no report is produced.
            ds = New DataSet
            da = New SqlClient.SqlDataAdapter(strSQL, cnTrucking)
            da.Fill(ds)

            ' add params
            paramCompanyName = New CrystalDecisions.Shared.ParameterDiscreteValue
            ' Prefixing "" makes the VB concatenation turn a DBNull column into an empty string
            ' instead of failing.
            paramCompanyName.Value = "" & ds.Tables(0).Rows(0)("TitleOfCompany")

            paramStartEndDates = New CrystalDecisions.Shared.ParameterDiscreteValue
            ' The subtitle is the start date and the end date in the current culture's short date
            ' format, joined by " to ". Month, weekly, drivers, truck and pit reports all show it.
            paramStartEndDates.Value = Format(dtpStartDate.Value, "Short Date") & " to " & Format(dtpEndDate.Value, "Short Date")

            paramDate = New CrystalDecisions.Shared.ParameterDiscreteValue
            paramDate.Value = Format(dtpDate.Value, "Short Date")

            paramCompanyAddress = New CrystalDecisions.Shared.ParameterDiscreteValue
            ' The address block gets one line per part: Address1, then Address2 only when it is
            ' non-empty, then CityStateZip, then the phone and fax on one line. With Address2
            ' blank, for example, the result has three lines rather than four with an empty one.
            paramCompanyAddress.Value = "" & ds.Tables(0).Rows(0)("Address1") & vbCrLf
            If Len("" & ds.Tables(0).Rows(0)("Address2")) > 0 Then paramCompanyAddress.Value = paramCompanyAddress.Value & ds.Tables(0).Rows(0)("Address2") & vbCrLf
            paramCompanyAddress.Value = paramCompanyAddress.Value & ds.Tables(0).Rows(0)("CityStateZip") & vbCrLf & ds.Tables(0).Rows(0)("Phone") & "  FAX: " & ds.Tables(0).Rows(0)("Fax")

            paramEmail = New CrystalDecisions.Shared.ParameterDiscreteValue
            paramEmail.Value = "" & ds.Tables(0).Rows(0)("EMail") & " - " & ds.Tables(0).Rows(0)("Website")

            paramARShowSummaryOnly = New CrystalDecisions.Shared.ParameterDiscreteValue
            ' A Boolean taken straight from the checkbox; only the AR aging report reads it, as
            ' ShowSummary.
            paramARShowSummaryOnly.Value = cbReportSummaryOnlyl.Checked

            paramARAgingToDate = New CrystalDecisions.Shared.ParameterDiscreteValue
            ' Only the statements report uses this value, as its StatementDate. It is the same
            ' picker that supplies @StopDate to both AR procedures.
            paramARAgingToDate.Value = Format(dtpReportARAgingToDate.Value, "Short Date")

            'daysheet
            If chkDaySheet.Checked Then

                'init report
                ds = New DataSet

                ' Every report follows the same parameter pattern: take the field's CurrentValues,
                ' add the discrete value and apply it back. A new document is created each time,
                ' so values never pile up across runs.
                crReport = New DaySheet()
                paramFields = crReport.DataDefinition.ParameterFields
                paramField = paramFields.Item("CompanyName")
                paramValues = paramField.CurrentValues
                paramValues.Add(paramCompanyName)
                paramField.ApplyCurrentValues(paramValues)


                paramField = paramFields.Item("Date")
                paramValues = paramField.CurrentValues
                paramValues.Add(paramDate)
                paramField.ApplyCurrentValues(paramValues)

                ' The window is JobDate >= the chosen day and < the next day, so tickets at any
                ' time on that day match. For a day D the range is D 00:00 up to but not including
                ' D+1 00:00. The yyyy-MM-dd text keeps SQL Server's date parsing independent of
                ' the UI culture.
                strSQL = "SELECT Company,JobNum,Load_TimeTicketNum,FromLocation,ToLocation,MaterialQty,MaterialRate,MaterialRateUnit,MaterialTotal,TruckQty,TruckRate,TruckRateUnit,TruckingTotal,Tax,Tax2,Total" & _
                " FROM tblTicket LEFT JOIN tblCust ON tblCust.Company_ID=tblTicket.Company_ID" & vbCrLf & _
                "WHERE JobDate >= '" & dtpDate.Value.ToString("yyyy-MM-dd") & "' AND JobDate < '" & dtpDate.Value.AddDays(1).ToString("yyyy-MM-dd") & "'"

                da = New SqlClient.SqlDataAdapter(strSQL, cnTrucking)
                ' The table name given to Fill is the name the report looks up once SetDataSource
                ' receives the DataSet.
                da.Fill(ds, "DaySheet")
                crReport.SetDataSource(ds)
                Print_PreviewReport(bPrint, crReport)
            End If

            'daily log sheet
            If chkDailyLogSheet.Checked Then

                'init report
                ds = New DataSet

                crReport = New DailyLogSheet()
                paramFields = crReport.DataDefinition.ParameterFields
                paramField = paramFields.Item("CompanyName")
                paramValues = paramField.CurrentValues
                paramValues.Add(paramCompanyName)
                paramField.ApplyCurrentValues(paramValues)


                paramField = paramFields.Item("Date")
                paramValues = paramField.CurrentValues
                paramValues.Add(paramDate)
                paramField.ApplyCurrentValues(paramValues)

                ' The LEFT JOIN keeps tickets that have no matching driver; their driver name and
                ' percentage columns come back null.
                strSQL = "SELECT tblTicket.TruckNum,JobDate,FromLocation,ToLocation,Load_TimeTicketNum,MaterialQty,MaterialRate,MaterialRateUnit,MaterialTotal,TruckQty,TruckRate,TruckRateUnit,TruckingTotal,DriverRate,DriverGross,PayrollHours,tblDriver.FirstName,tblDriver.LastName,tblDriver.Percentage,tblDriver.NewPercent,tblDriver.Broker" & _
                " FROM tblTicket LEFT JOIN tblDriver ON tblTicket.Driver_ID=tblDriver.Driver_ID" & vbCrLf & _
                "WHERE JobDate >= '" & dtpDate.Value.ToString("yyyy-MM-dd") & "' AND JobDate < '" & dtpDate.Value.AddDays(1).ToString("yyyy-MM-dd") & "'"

                da = New SqlClient.SqlDataAdapter(strSQL, cnTrucking)
                da.Fill(ds, "LogSheet")
                crReport.SetDataSource(ds)
                Print_PreviewReport(bPrint, crReport)
            End If

            'month sheet
            If chkMonthSheet.Checked Then
                'init report
                ds = New DataSet

                crReport = New MonthSheet()
                paramFields = crReport.DataDefinition.ParameterFields
                paramField = paramFields.Item("CompanyName")
                paramValues = paramField.CurrentValues
                paramValues.Add(paramCompanyName)
                paramField.ApplyCurrentValues(paramValues)

                paramField = paramFields.Item("SubTitle")
                paramValues = paramField.CurrentValues
                paramValues.Add(paramStartEndDates)
                paramField.ApplyCurrentValues(paramValues)

                ' Adding one day to the end date makes the range cover all of the end day. Start S
                ' and end E give JobDate >= S and JobDate < E+1.
                strSQL = "SELECT JobDate,MaterialQty,MaterialRate,MaterialRateUnit,MaterialTotal,TruckQty,TruckRate,TruckRateUnit,TruckingTotal,Tax,Tax2,Total FROM tblTicket" & vbCrLf & _
                "WHERE JobDate >= '" & dtpStartDate.Value.ToString("yyyy-MM-dd") & "' AND JobDate < '" & dtpEndDate.Value.AddDays(1).ToString("yyyy-MM-dd") & "'"

                ' The Invoiced filter is appended only for this report and only when the
                ' invoices-only option is checked.
                If optInvoicesOnly.Checked Then
                    strSQL = strSQL & " AND Invoiced=1"
                End If

                da = New SqlClient.SqlDataAdapter(strSQL, cnTrucking)
                da.Fill(ds, "MonthSheet")
                crReport.SetDataSource(ds)
                Print_PreviewReport(bPrint, crReport)
            End If

            ' Weekly Log Sheet
            If chkWeeklyLogSheet.Checked Then
                'init report
                ds = New DataSet

                crReport = New WeeklyLogSheet()
                paramFields = crReport.DataDefinition.ParameterFields
                paramField = paramFields.Item("CompanyName")
                paramValues = paramField.CurrentValues
                paramValues.Add(paramCompanyName)
                paramField.ApplyCurrentValues(paramValues)

                paramField = paramFields.Item("SubTitle")
                paramValues = paramField.CurrentValues
                paramValues.Add(paramStartEndDates)
                paramField.ApplyCurrentValues(paramValues)

                ' ISNULL turns missing values into 0, so a ticket is kept only if it has a
                ' positive ticket number and a positive material or truck quantity. A ticket whose
                ' quantities are both null or zero is dropped.
                strSQL = "SELECT tblTicket.TruckNum,JobDate,FromLocation,ToLocation,Load_TimeTicketNum,MaterialQty,MaterialRate,MaterialRateUnit,MaterialTotal,TruckQty,TruckRate,TruckRateUnit,TruckingTotal,DriverRate,DriverGross,PayrollHours,tblDriver.FirstName,tblDriver.LastName,tblDriver.Percentage,tblDriver.NewPercent,tblDriver.Broker" & _
                " FROM tblTicket LEFT JOIN tblDriver ON tblTicket.Driver_ID=tblDriver.Driver_ID" & vbCrLf & _
                "WHERE JobDate >= '" & dtpStartDate.Value.ToString("yyyy-MM-dd") & "' AND JobDate < '" & dtpEndDate.Value.AddDays(1).ToString("yyyy-MM-dd") & "'" & vbCrLf & _
                "AND ISNULL(Load_TimeTicketNum,0) > 0 AND (ISNULL(MaterialQty,0)>0 OR ISNULL(TruckQty,0)>0)"

                da = New SqlClient.SqlDataAdapter(strSQL, cnTrucking)
                ' The daily and weekly log sheets both fill a table named LogSheet, because their
                ' reports read the same column set.
                da.Fill(ds, "LogSheet")
                crReport.SetDataSource(ds)
                Print_PreviewReport(bPrint, crReport)
            End If

            ' Drivers Log Sheet
            If chkDriversLogSheet.Checked Then
                'init report
                ds = New DataSet

                ' Uses exactly the weekly log sheet query and filter; only the report layout
                ' differs.
                crReport = New WeeklyDriversLog()
                paramFields = crReport.DataDefinition.ParameterFields
                paramField = paramFields.Item("CompanyName")
                paramValues = paramField.CurrentValues
                paramValues.Add(paramCompanyName)
                paramField.ApplyCurrentValues(paramValues)

                paramField = paramFields.Item("SubTitle")
                paramValues = paramField.CurrentValues
                paramValues.Add(paramStartEndDates)
                paramField.ApplyCurrentValues(paramValues)

                strSQL = "SELECT tblTicket.TruckNum,JobDate,FromLocation,ToLocation,Load_TimeTicketNum,MaterialQty,MaterialRate,MaterialRateUnit,MaterialTotal,TruckQty,TruckRate,TruckRateUnit,TruckingTotal,DriverRate,DriverGross,PayrollHours,tblDriver.FirstName,tblDriver.LastName,tblDriver.Percentage,tblDriver.NewPercent,tblDriver.Broker" & _
                " FROM tblTicket LEFT JOIN tblDriver ON tblTicket.Driver_ID=tblDriver.Driver_ID" & vbCrLf & _
                "WHERE JobDate >= '" & dtpStartDate.Value.ToString("yyyy-MM-dd") & "' AND JobDate < '" & dtpEndDate.Value.AddDays(1).ToString("yyyy-MM-dd") & "'" & vbCrLf & _
                "AND ISNULL(Load_TimeTicketNum,0) > 0 AND (ISNULL(MaterialQty,0)>0 OR ISNULL(TruckQty,0)>0)"

                da = New SqlClient.SqlDataAdapter(strSQL, cnTrucking)
                da.Fill(ds, "LogSheet")
                crReport.SetDataSource(ds)
                Print_PreviewReport(bPrint, crReport)
            End If

            ' Truck Usage
            If chkTruckUsage1.Checked Then
                'init report
                ds = New DataSet

                crReport = New TruckUsage()
                paramFields = crReport.DataDefinition.ParameterFields
                paramField = paramFields.Item("CompanyName")
                paramValues = paramField.CurrentValues
                paramValues.Add(paramCompanyName)
                paramField.ApplyCurrentValues(paramValues)

                paramField = paramFields.Item("SubTitle")
                paramValues = paramField.CurrentValues
                paramValues.Add(paramStartEndDates)
                paramField.ApplyCurrentValues(paramValues)

                ' Adds the truck table by TruckNum for its rate, plus miles and fuel, and applies
                ' the same ticket-number and quantity filter as the weekly log.
                strSQL = "SELECT tblTicket.TruckNum,JobDate,Load_TimeTicketNum,MaterialQty,MaterialRate,MaterialRateUnit,MaterialTotal,TruckQty,TruckRate,TruckRateUnit,TruckingTotal,Miles,Fuel,tblTruck.rate,tblDriver.Percentage" & _
                " FROM tblTicket" & vbCrLf & _
                "LEFT JOIN tblDriver ON tblTicket.Driver_ID=tblDriver.Driver_ID" & vbCrLf & _
                "LEFT JOIN tblTruck ON tblTicket.TruckNum=tblTruck.TruckNum" & vbCrLf & _
                "WHERE JobDate >= '" & dtpStartDate.Value.ToString("yyyy-MM-dd") & "' AND JobDate < '" & dtpEndDate.Value.AddDays(1).ToString("yyyy-MM-dd") & "'" & vbCrLf & _
                "AND ISNULL(Load_TimeTicketNum,0) > 0 AND (ISNULL(MaterialQty,0)>0 OR ISNULL(TruckQty,0)>0)"

                da = New SqlClient.SqlDataAdapter(strSQL, cnTrucking)
                da.Fill(ds, "TruckUsage")
                crReport.SetDataSource(ds)
                Print_PreviewReport(bPrint, crReport)
            End If

            ' Pit Usage
            If chkPitUsage.Checked Then
                'init report
                ds = New DataSet

                crReport = New PitUsage()
                paramFields = crReport.DataDefinition.ParameterFields
                paramField = paramFields.Item("CompanyName")
                paramValues = paramField.CurrentValues
                paramValues.Add(paramCompanyName)
                paramField.ApplyCurrentValues(paramValues)

                paramField = paramFields.Item("SubTitle")
                paramValues = paramField.CurrentValues
                paramValues.Add(paramStartEndDates)
                paramField.ApplyCurrentValues(paramValues)

                ' Unlike the weekly, drivers and truck reports, this query has no ticket-number or
                ' quantity filter, so every ticket in the date range is included. The material
                ' name is matched through TypeOfLoad = Material_ID.
                strSQL = "SELECT JobDate,ShipperNum,MaterialQty,MaterialRate,MaterialRateUnit,MaterialTotal,TruckQty,TruckRate,TruckRateUnit,TruckingTotal,tblTicket.Pit_ID,tblMaterial.Material,tblPit.PitName" & _
                " FROM tblTicket" & vbCrLf & _
                "LEFT JOIN tblPit ON tblTicket.Pit_ID=tblPit.Pit_ID" & vbCrLf & _
                "LEFT JOIN tblMaterial ON tblTicket.TypeOfLoad=tblMaterial.Material_ID" & vbCrLf & _
                "WHERE JobDate >= '" & dtpStartDate.Value.ToString("yyyy-MM-dd") & "' AND JobDate < '" & dtpEndDate.Value.AddDays(1).ToString("yyyy-MM-dd") & "'" & vbCrLf

                da = New SqlClient.SqlDataAdapter(strSQL, cnTrucking)
                da.Fill(ds, "PitUsage")
                crReport.SetDataSource(ds)
                Print_PreviewReport(bPrint, crReport)
            End If

            'customerlist
            If chkCustomerList.Checked Then

                'init report
                ds = New DataSet

                crReport = New CustomerList()
                paramFields = crReport.DataDefinition.ParameterFields
                paramField = paramFields.Item("CompanyName")
                paramValues = paramField.CurrentValues
                paramValues.Add(paramCompanyName)
                paramField.ApplyCurrentValues(paramValues)

                ' The list reports ignore the date pickers; they use only the company name
                ' parameter and an unfiltered query.
                strSQL = "SELECT Company_ID,Company,Phone,Fax FROM tblCust ORDER BY Company"
                da = New SqlClient.SqlDataAdapter(strSQL, cnTrucking)
                da.Fill(ds, "CustomerList")
                crReport.SetDataSource(ds)
                Print_PreviewReport(bPrint, crReport)
            End If

            'bidsheet
            If chkBidSheet.Checked Then

                'init report
                ds = New DataSet

                crReport = New BidSheet()
                paramFields = crReport.DataDefinition.ParameterFields
                paramField = paramFields.Item("CompanyName")
                paramValues = paramField.CurrentValues
                paramValues.Add(paramCompanyName)
                paramField.ApplyCurrentValues(paramValues)

                ' The LEFT JOIN keeps bids whose Company_ID has no customer row; their Company
                ' column comes back null.
                strSQL = "SELECT JobNum,PONum,LastActivity,Bid_ID,tblCust.Company,FromLocation,ToLocation,Comment FROM tblBid LEFT JOIN tblCust ON tblBid.Company_ID=tblCust.Company_ID"
                da = New SqlClient.SqlDataAdapter(strSQL, cnTrucking)
                da.Fill(ds, "BidSheet")
                crReport.SetDataSource(ds)
                Print_PreviewReport(bPrint, crReport)
            End If

            'materiallist
            If chkMaterialList.Checked Then

                'init report
                ds = New DataSet

                crReport = New MaterialList()
                paramFields = crReport.DataDefinition.ParameterFields
                paramField = paramFields.Item("CompanyName")
                paramValues = paramField.CurrentValues
                paramValues.Add(paramCompanyName)
                paramField.ApplyCurrentValues(paramValues)

                strSQL = "SELECT * FROM tblMaterial ORDER BY Material"
                da = New SqlClient.SqlDataAdapter(strSQL, cnTrucking)
                da.Fill(ds, "MaterialList")
                crReport.SetDataSource(ds)
                Print_PreviewReport(bPrint, crReport)
            End If

            'driverlist
            If chkDriverList.Checked Then

                'init report
                ds = New DataSet

                crReport = New DriverList()
                paramFields = crReport.DataDefinition.ParameterFields
                paramField = paramFields.Item("CompanyName")
                paramValues = paramField.CurrentValues
                paramValues.Add(paramCompanyName)
                paramField.ApplyCurrentValues(paramValues)

                'accounts for broker since that doesnt have a percentage and newpercent column
                strSQL = "SELECT Driver_ID,FirstName,LastName,Percentage,BrokerPercentage,NewPercent FROM tblDriver"
                da = New SqlClient.SqlDataAdapter(strSQL, cnTrucking)
                da.Fill(ds, "DriverList")
                crReport.SetDataSource(ds)
                Print_PreviewReport(bPrint, crReport)
            End If

            'pitlist
            If chkPitList.Checked Then

                'init report
                ds = New DataSet

                crReport = New PitList()
                paramFields = crReport.DataDefinition.ParameterFields
                paramField = paramFields.Item("CompanyName")
                paramValues = paramField.CurrentValues
                paramValues.Add(paramCompanyName)
                paramField.ApplyCurrentValues(paramValues)

                strSQL = "SELECT Pit_ID,PitName,Phone,Contact FROM tblPit"
                da = New SqlClient.SqlDataAdapter(strSQL, cnTrucking)
                da.Fill(ds, "PitList")
                crReport.SetDataSource(ds)
                Print_PreviewReport(bPrint, crReport)
            End If

            'aging
            If chkReportARAging.Checked Then

                'init report
                ds = New DataSet


                ' Besides the company name, AR aging gets the ShowSummary flag, which the report
                ' uses to decide how much detail to show.
                crReport = New ARAging
                paramFields = crReport.DataDefinition.ParameterFields
                paramField = paramFields.Item("CompanyName")
                paramValues = paramField.CurrentValues
                paramValues.Add(paramCompanyName)
                paramField.ApplyCurrentValues(paramValues)

                paramField = paramFields.Item("ShowSummary")
                paramValues = paramField.CurrentValues
                paramValues.Add(paramARShowSummaryOnly)
                paramField.ApplyCurrentValues(paramValues)

                ' The dates and company bounds are sent as SqlParameters. The include-paid flag is
                ' written into the text as the literal 1 or 0 chosen by IIf. Each @name in the
                ' EXEC text must match one of the parameters added below.
                strSQL = "EXEC Usp_Rpt_ARAging @StartDate=@StartDate,@StopDate=@StopDate" & _
                    ",@IncludePaidInFull=" & IIf(cbReportARIncludePaid.Checked, "1", "0") & _
                    ",@StartCompany=@StartCompany" & _
                    ",@StopCompany=@StopCompany;"
                da = New SqlClient.SqlDataAdapter(strSQL, cnTrucking)
                ' .Date drops the time of day, so both dates reach the procedure at midnight.
                da.SelectCommand.Parameters.Add(New SqlClient.SqlParameter("@StartDate", dtpReportARAgingFromDate.Value.Date))
                da.SelectCommand.Parameters.Add(New SqlClient.SqlParameter("@StopDate", dtpReportARAgingToDate.Value.Date))
                ' Prefixing "" makes each value a String before it goes into the parameter.
                da.SelectCommand.Parameters.Add(New SqlClient.SqlParameter("@StartCompany", "" & cbARStartCompany.TranslatedTextForSearchStart(True)))
                da.SelectCommand.Parameters.Add(New SqlClient.SqlParameter("@StopCompany", "" & cbARStopCompany.TranslatedTextForSearchStart(False)))

                da.Fill(ds, "ARAging")
                crReport.SetDataSource(ds)
                Print_PreviewReport(bPrint, crReport)
            End If

            'Statements
            If chkReportARStatements.Checked Then

                'init report
                ds = New DataSet


                ' Statements use the same date pickers, company range and include-paid flag as AR
                ' aging, plus the statement date and the multi-line address built above.
                crReport = New ARStatements
                paramFields = crReport.DataDefinition.ParameterFields
                paramField = paramFields.Item("CompanyName")
                paramValues = paramField.CurrentValues
                paramValues.Add(paramCompanyName)
                paramField.ApplyCurrentValues(paramValues)

                paramField = paramFields.Item("StatementDate")
                paramValues = paramField.CurrentValues
                paramValues.Add(paramARAgingToDate)
                paramField.ApplyCurrentValues(paramValues)

                paramField = paramFields.Item("CompanyAddress")
                paramValues = paramField.CurrentValues
                paramValues.Add(paramCompanyAddress)
                paramField.ApplyCurrentValues(paramValues)

                ' Same argument list as the aging call but a different procedure. Its result still
                ' goes into a table named ARAging.
                strSQL = "EXEC Usp_Rpt_ARStatements @StartDate=@StartDate,@StopDate=@StopDate" & _
                    ",@IncludePaidInFull=" & IIf(cbReportARIncludePaid.Checked, "1", "0") & _
                    ",@StartCompany=@StartCompany" & _
                    ",@StopCompany=@StopCompany;"
                da = New SqlClient.SqlDataAdapter(strSQL, cnTrucking)
                da.SelectCommand.Parameters.Add(New SqlClient.SqlParameter("@StartDate", dtpReportARAgingFromDate.Value.Date))
                da.SelectCommand.Parameters.Add(New SqlClient.SqlParameter("@StopDate", dtpReportARAgingToDate.Value.Date))
                da.SelectCommand.Parameters.Add(New SqlClient.SqlParameter("@StartCompany", "" & cbARStartCompany.TranslatedTextForSearchStart(True)))
                da.SelectCommand.Parameters.Add(New SqlClient.SqlParameter("@StopCompany", "" & cbARStopCompany.TranslatedTextForSearchStart(False)))

                da.Fill(ds, "ARAging")
                crReport.SetDataSource(ds)
                Print_PreviewReport(bPrint, crReport)
            End If

            'Invoices by Job
            If cbReportInvoicesByJob.Checked Then

                'init report
                ds = New InvoicesByJob()
                ' The typed dataset comes with the three table schemas already defined, and these
                ' calls run on those empty tables before any data is loaded into them.
                UnNullDT(ds.Tables("tblInvoice"))
                UnNullDT(ds.Tables("tblBid"))
                UnNullDT(ds.Tables("tblCust"))

                ' INIT WITH YOUR REPORT:
                crReport = New rptInvoicesByJob()
                paramFields = crReport.DataDefinition.ParameterFields
                paramField = paramFields.Item("CompanyName")
                paramValues = paramField.CurrentValues
                paramValues.Add(paramCompanyName)
                paramField.ApplyCurrentValues(paramValues)

                ' Each full-table query fills the typed table of the same name, so the rows load
                ' into the schema the typed dataset defines. None of the three is filtered by date
                ' or customer.
                strSQL = "SELECT * FROM tblInvoice"
                da = New SqlClient.SqlDataAdapter(strSQL, cnTrucking)
                da.Fill(ds, "tblInvoice")

                strSQL = "SELECT * FROM tblBid"
                da = New SqlClient.SqlDataAdapter(strSQL, cnTrucking)
                da.Fill(ds, "tblBid")

                strSQL = "SELECT * FROM tblCust"
                da = New SqlClient.SqlDataAdapter(strSQL, cnTrucking)
                da.Fill(ds, "tblCust")

                ' SET THE REPORT DATA SOURCE
                crReport.SetDataSource(ds)
                Print_PreviewReport(bPrint, crReport)

            End If

            ' Put back the cursor saved on entry, after every checked report has been handled.
            Cursor.Current = cursOld
        Catch ex As System.Exception
            ' The generic message comes with the original error kept as InnerException, which
            ' holds the actual cause.
            Throw New System.Exception("Exception while processing report", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Prints every checked report. It has no Handles clause, so it runs only when attached with
    ''' AddHandler.
    ''' </summary>
    Private Sub cmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Call ProcessReports(True)
    End Sub

    ''' <summary>
    ''' Either prints the report and releases it, or gives it to a preview window. With bPrint True
    ''' the document is closed and disposed here, so the caller must not use it afterwards. With
    ''' bPrint False the viewer keeps it and nothing here closes it.
    ''' </summary>
    Private Sub Print_PreviewReport(ByVal bPrint As Boolean, ByVal crReport As CrystalDecisions.CrystalReports.Engine.ReportDocument)
        If bPrint Then
            ' PRINT THE REPORT
            Dim oPrintReport As System.Drawing.Printing.PrintDocument
            oPrintReport = New System.Drawing.Printing.PrintDocument()

            ' A new PrintDocument's PrinterSettings points at the system default printer, so the
            ' report prints there.
            crReport.PrintOptions.PrinterName = oPrintReport.PrinterSettings.PrinterName
            ' One copy, collated, with start and end page 0, which Crystal Reports treats as all
            ' pages.
            crReport.PrintToPrinter(1, True, 0, 0)
            crReport.Close()
            crReport.Dispose()
        Else
            ' PREVIEW THE REPORT
            Dim viewer As New frmReportViewer
            With viewer
                ' The viewer form is shown modeless, so ProcessReports carries on and each
                ' previewed report gets its own window, titled from the report's summary title.
                .crViewer.ReportSource = crReport
                .Text = crReport.SummaryInfo.ReportTitle
                .Show()
            End With
        End If
    End Sub


    ''' <summary>
    ''' Makes the configuration screen current. It sets task, rebuilds the side panel, binds the
    ''' first tblConfig row to the general controls through dbConfig, and loads the autoprint,
    ''' template and bid-screen preferences. prefs.PrintTicketTemplate is used directly as an index
    ''' into the template list, so it must be a valid position there or Items.Item throws. Setting
    ''' the bid-screen checkbox from prefs shows no restart message, because its CheckedChanged
    ''' handler only reacts when the value differs from prefs.
    ''' </summary>
    Public Sub InitConfig()
        With Me

            'set task and panel
            .task = "Config"
            .InitConfigPanel()

            ' dbinder
            .dbConfig.UpdateControls(.dsConfig.tblConfig.Rows(0))

            ' autprint
            .cbConfigGeneralAutoprint.Checked = prefs.AutoPrintTicket

            'selected template
            .lvConfigGeneralTemplate.Items.Item(prefs.PrintTicketTemplate).Selected = True

            ' use bid screen
            .cbConfigGeneralUseBidScreen.Checked = prefs.UseBidScreen


            ' show ui
            .taskMain.Visible = True


            ' select tab
            .TabControl1.SelectedTab = .tpConfigure
            ' The outer tab control goes to the configure page, then the inner one to the general
            ' settings page, before focus moves to the company title box.
            .tcConfigure.SelectedTab = .tpConfigGeneral

            ' focus
            .tbGeneralTitleOfCompany.Focus()
        End With

    End Sub

    ''' <summary>
    ''' Saves the configuration in order: the bound controls are copied into the first tblConfig
    ''' row, daConfig then writes dsConfig to the database, and only after that are the preferences
    ''' saved. Any failure is rethrown wrapped with a save error message.
    ''' </summary>
    Private Sub SaveConfig(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            With Me

                Common.StartBusy()

                ' save config
                .dbConfig.UpdateDatarow(.dsConfig.tblConfig.Rows(0))
                ' This has to follow UpdateDatarow so the adapter sees the edited row and sends it
                ' to the database.
                .daConfig.Update(.dsConfig)

                ' save prefs
                prefs.AutoPrintTicket = .cbConfigGeneralAutoprint.Checked
                ' With nothing selected in the template list, template 0 is stored.
                If .lvConfigGeneralTemplate.SelectedIndices.Count > 0 Then
                    prefs.PrintTicketTemplate = .lvConfigGeneralTemplate.SelectedIndices(0)
                Else
                    prefs.PrintTicketTemplate = 0
                End If
                prefs.UseBidScreen = .cbConfigGeneralUseBidScreen.Checked
                ' Keeps the stored template index from going below zero, since InitConfig later
                ' uses it as a list index.
                If prefs.PrintTicketTemplate < 0 Then prefs.PrintTicketTemplate = 0
                prefs.Save()

                Common.StopBusy()

                ' The success message appears only after both the database update and prefs.Save
                ' have finished without an exception.
                MsgBox("The config was saved successfully.", MsgBoxStyle.Information)

            End With

        Catch ex As Exception
            Throw New System.Exception("There was an error while saving the configuration.", ex)
        End Try

    End Sub

    ''' <summary>
    ''' Clears the task panel and adds one panel with a single "Save the Configuration" link. That
    ''' link's Click runs SaveConfig, which is how saving is triggered from the configuration
    ''' screen.
    ''' </summary>
    Private Sub InitConfigPanel()
        Dim pnl As Lorravo.Controls.SubPanel
        Dim ctlLink As Control

        With Me
            .taskMain.ClearPanel()
            .taskMain.Title = "Configuration Menu"

            pnl = .taskMain.AddPanel("", False)
            ctlLink = pnl.AddLink("btnTaskSave", "Save the Configuration")
            AddHandler ctlLink.Click, AddressOf .SaveConfig


        End With
    End Sub

    ''' <summary>
    ''' Stores the bid-screen choice in prefs as soon as it changes. The restart message appears
    ''' only when the new state differs from the stored preference, so when InitConfig loads the
    ''' checkbox from prefs it stays silent. Because prefs is updated right away, unchecking and
    ''' rechecking shows the message each time.
    ''' </summary>
    Private Sub cbConfigGeneralUseBidScreen_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbConfigGeneralUseBidScreen.CheckedChanged
        With Me
            If .cbConfigGeneralUseBidScreen.Checked <> prefs.UseBidScreen Then
                MsgBox("You must restart the application for this change to take effect.", MsgBoxStyle.Information)
                prefs.UseBidScreen = .cbConfigGeneralUseBidScreen.Checked
            End If
        End With
    End Sub

    ''' <summary>
    ''' Updates the preference and the ticket control's ShowDriverPay together, so the ticket screen
    ''' changes at once. This also runs when the checkbox value is set from code.
    ''' </summary>
    Private Sub cbConfigShowDriverPay_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbConfigShowDriverPay.CheckedChanged
        With Me
            prefs.Ticket_EnterDriverPay = .cbConfigShowDriverPay.Checked
            .ccTicket.ShowDriverPay = .cbConfigShowDriverPay.Checked
        End With
    End Sub


    ''' <summary>
    ''' Makes the accounting screen current. The first tblConfig row's AccountingSoftware value
    ''' selects one radio button, the accounting controls are bound to that row, and the account
    ''' list is rebuilt. The configure tab is selected, but unlike InitConfig the inner tab is left
    ''' as it was.
    ''' </summary>
    Public Sub InitAccounting()
        With Me
            'set task and panel
            .task = "Accounting"
            .InitAccountingPanel()

            ' get config
            Dim configRow As Config.tblConfigRow

            ' update controls
            Select Case .dsConfig.tblConfig.Rows(0).Item("AccountingSoftware")
                ' Only the values 0 to 3 are mapped to a radio button; any other stored value
                ' throws before the controls are bound or the account list is filled.
                Case 0
                    .rbAccountingSoftwareNone.Checked = True
                Case 1
                    .rbAccountingSoftwareQuickbooks.Checked = True
                Case 2
                    .rbAccountingSoftwareQuickbooksIntegrated.Checked = True
                Case 3
                    .rbAccountingSoftwareCSV.Checked = True
                Case Else
                    Throw New System.Exception("Account software checkbox not enabled for selection")
            End Select

            ' update controls
            configRow = .dsConfig.tblConfig.Rows(0)
            ' All four binders read the same config row, each filling its own group of accounting
            ' controls.
            .dbAccounting6.UpdateControls(configRow)
            .dbAccounting7.UpdateControls(configRow)
            .dbAccounting8.UpdateControls(configRow)
            .dbAccounting9.UpdateControls(configRow)

            'fill accounts
            .lvAccounts.Items.Clear()
            ' GetAll returns an array of account rows; the list is cleared first, so repeated
            ' calls do not add duplicates.
            Dim ga() As tblGLAccountsRow = db.tblGLAccountsCollection.GetAll
            Dim acct As tblGLAccountsRow
            Dim gli As GlacialComponents.Controls.GLItem
            Dim i As Integer
            ' With an empty array the loop does not run and the list stays empty.
            For i = 0 To ga.Length - 1
                acct = ga(i)
                gli = New GlacialComponents.Controls.GLItem()
                ' The subitems hold, in order, description, name and account number; the order
                ' must match the list's column order.
                gli.SubItems.Item(0).Text = acct.AccountDescription
                gli.SubItems.Item(1).Text = acct.AccountName
                gli.SubItems.Item(2).Text = acct.AccountNum
                ' Tag keeps the account row itself, so code handling the list can get the row back
                ' from a selected item.
                gli.Tag = acct
                .lvAccounts.Items.Add(gli)
            Next


            ' show ui
            .taskMain.Visible = True
            .TabControl1.SelectedTab = .tpConfigure
        End With
    End Sub

End Class
