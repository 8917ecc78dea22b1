''' <summary>
''' Builds the ticket report and either prints it or shows it in a viewer. Company details from the
''' first tblConfig row go into three report parameters. One tblTicket row goes into a typed
''' dataset, and the driver, material, customer and pit rows that its ID fields point to are added
''' alongside it. The connection passed to the constructor is used as given, so it must already be
''' open. StartBusy and StopBusy bracket the whole run, and any failure is rethrown wrapped in one
''' exception.
''' </summary>
Public Class Report
	Private cn As SqlClient.SqlConnection

	Public Sub New(ByRef cn As SqlClient.SqlConnection)
		Me.cn = cn
	End Sub

    Public Sub ProcessTicketReport(ByVal ticketID As Integer, ByVal bPrint As Boolean)
        Try
            Dim cmdConfig As SqlClient.SqlCommand
            Dim Sql As String
            Dim Address As String
            Dim Name As String
            Dim Website As String
            Dim param As CrystalDecisions.Shared.ParameterDiscreteValue
            Dim param2 As CrystalDecisions.Shared.ParameterDiscreteValue
            Dim param3 As CrystalDecisions.Shared.ParameterDiscreteValue

            Dim paramField As CrystalDecisions.CrystalReports.Engine.ParameterFieldDefinition
            Dim paramFields As CrystalDecisions.CrystalReports.Engine.ParameterFieldDefinitions
            Dim paramValues As CrystalDecisions.Shared.ParameterValues

            ' StopBusy in the Finally block matches this call, so the busy state ends on success,
            ' on the early exit and on error.
            Common.StartBusy()

            Dim da As SqlClient.SqlDataAdapter
            Dim ds As Ticket_Dataset = New Ticket_Dataset

            Dim rs As SqlClient.SqlDataReader

            param2 = New CrystalDecisions.Shared.ParameterDiscreteValue
            param3 = New CrystalDecisions.Shared.ParameterDiscreteValue
            Dim currentCursor As Cursor = Cursor.Current
            Dim rptDoc As CrystalDecisions.CrystalReports.Engine.ReportDocument = New rptTicket1
            ' The report must define CompanyName, CompanyAddress and EMailWebsite parameters,
            ' because they are looked up by name below.
            paramFields = rptDoc.DataDefinition.ParameterFields

            ' Get config data
            Sql = "select * from tblConfig;"
            cmdConfig = New SqlClient.SqlCommand(Sql, cn)
            rs = cmdConfig.ExecuteReader()
            ' Only the first config row is read; if tblConfig is empty, Read returns False and the
            ' column reads throw, ending the whole method.
            Try
                rs.Read()
                Name = rs("TitleOfCompany")
                Address = rs("Address1")
                ' The address is built from its parts: for example, A, B and C give "A, B, C", and
                ' an empty Address2 gives "A, C".
                If rs("Address2") <> "" Then
                    Address = Address & ", " & rs("Address2")
                End If
                Address = Address & ", " & rs("CityStateZip")
                Website = rs("Website")
            Finally
                ' The reader must be closed before the adapters below reuse the same connection.
                rs.Close()
            End Try

            'CompanyName
            paramField = paramFields("CompanyName")
            ' Each parameter gets its value the same way: take its current values, add one
            ' discrete value, and apply the set back.
            paramValues = paramField.CurrentValues
            param = New CrystalDecisions.Shared.ParameterDiscreteValue
            param.Value = Name
            paramValues.Add(param)
            paramField.ApplyCurrentValues(paramValues)

            'CompanyAddress
            paramField = paramFields("CompanyAddress")
            paramValues = paramField.CurrentValues
            param = New CrystalDecisions.Shared.ParameterDiscreteValue
            param.Value = Address
            paramValues.Add(param)
            paramField.ApplyCurrentValues(paramValues)

            'EMailWebsite
            paramField = paramFields("EMailWebsite")
            paramValues = paramField.CurrentValues
            param = New CrystalDecisions.Shared.ParameterDiscreteValue
            param.Value = Website
            paramValues.Add(param)
            paramField.ApplyCurrentValues(paramValues)


            ' ticketID is an Integer, so the concatenated text can only be a number.
            Sql = "SELECT * FROM tblTicket WHERE Ticket_ID=" & ticketID.ToString
            da = New SqlClient.SqlDataAdapter(Sql, cn)
            da.Fill(ds.tblTicket)
            If ds.tblTicket.Rows.Count() = 0 Then
                MsgBox("No ticket was found.  Contact Lorravo Technical support", MsgBoxStyle.Exclamation)
                ' Here nothing else was loaded, so the document is released and the method leaves;
                ' the Finally block still calls StopBusy.
                rptDoc.Close()
                rptDoc.Dispose()
                Exit Sub
            End If

            Sql = "SELECT * FROM tblDriver WHERE Driver_ID=@Driver_ID;"
            da = New SqlClient.SqlDataAdapter(Sql, cn)
            ' Every lookup key comes from the first ticket row; material is matched on the
            ' ticket's TypeofLoad value.
            da.SelectCommand.Parameters.Add("@Driver_ID", ds.tblTicket(0).Driver_ID)
            da.Fill(ds.tblDriver)

            Sql = "SELECT * FROM tblMaterial WHERE Material_ID=@Material_ID"
            da = New SqlClient.SqlDataAdapter(Sql, cn)
            da.SelectCommand.Parameters.Add("@Material_ID", ds.tblTicket(0).TypeofLoad)
            da.Fill(ds.tblMaterial)


            Sql = "SELECT * FROM tblCust WHERE Company_ID=@Company_ID"
            da = New SqlClient.SqlDataAdapter(Sql, cn)
            da.SelectCommand.Parameters.Add("@Company_ID", ds.tblTicket(0).Company_ID)
            da.Fill(ds.tblCust)

            Sql = "SELECT * FROM tblPit WHERE Pit_ID=@Pit_ID"
            da = New SqlClient.SqlDataAdapter(Sql, cn)
            da.SelectCommand.Parameters.Add("@Pit_ID", ds.tblTicket(0).Pit_ID)
            da.Fill(ds.tblPit)

            ' simple way to verify, but it doesn't tell you WHICH
            ' query didn't return data.  The user could be told
            ' something like "No driver was found", but they will
            ' not know which driver.
            If ds.tblDriver.Rows.Count() = 0 Then
                MsgBox("No driver was found.  Contact Lorravo Technical support", MsgBoxStyle.Exclamation)
            End If
            If ds.tblMaterial.Rows.Count() = 0 Then
                MsgBox("No material was found.  Contact Lorravo Technical support", MsgBoxStyle.Exclamation)
            End If
            If ds.tblCust.Rows.Count() = 0 Then
                MsgBox("No customer was found.  Contact Lorravo Technical support", MsgBoxStyle.Exclamation)
            End If
            If ds.tblPit.Rows.Count() = 0 Then
                MsgBox("No pit was found.  Contact Lorravo Technical support", MsgBoxStyle.Exclamation)
            End If

            rptDoc.SetDataSource(ds)
            If bPrint Then
                ' The printer name is copied from a new PrintDocument, whose settings start on the
                ' system default printer.
                rptDoc.PrintOptions.PrinterName = New System.Drawing.Printing.PrintDocument().PrinterSettings.PrinterName
                ' Arguments are one copy, collated, and 0 for both the start and the end page.
                rptDoc.PrintToPrinter(1, True, 0, 0)
                rptDoc.Close()
                rptDoc.Dispose()
            Else
                Dim viewer As frmReportViewer
                viewer = New frmReportViewer
                ' In this branch the viewer keeps using the document, so it is not closed or
                ' disposed here.
                viewer.crViewer.ReportSource = rptDoc
                viewer.Text = rptDoc.SummaryInfo.ReportTitle
                viewer.Show()
                ' This clears only the local variable; the form stays open.
                viewer = Nothing
            End If
        Catch ex As Exception
            Throw New Exception("Exception while processing report.", ex)
        Finally
            Common.StopBusy()
        End Try

    End Sub

End Class
