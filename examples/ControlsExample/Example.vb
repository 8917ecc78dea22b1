' Example: one window with each public control of Lorravo.Controls working on data it makes.
' The status line at the bottom shows the events the controls raise.
Public Class Example
    Inherits Form
    ''' <summary>
    ''' Every handler below writes into this one label, so it only ever shows the most recent event
    ''' from any of the controls.
    ''' </summary>
    Private status As New Label With {.Dock = DockStyle.Bottom, .Height = 40}

    ''' <summary>
    ''' Windows Forms needs a single-threaded apartment for clipboard, drag-and-drop and common
    ''' dialogs.
    ''' </summary>
    <STAThread()>
    Public Shared Sub Main()
        Application.Run(New Example)
    End Sub

    Public Sub New()
        Text = "Lorravo.Controls example" : Width = 900 : Height = 650
        Dim items As New ArrayList
        Dim names As New DataTable
        names.Columns.Add("ID", GetType(Integer)) : names.Columns.Add("Name")
        names.Columns.Add("Added", GetType(DateTime))
        ' Making ID the key lets rows be looked up by ID; adding a second row with an existing ID
        ' would throw a ConstraintException.
        names.PrimaryKey = New DataColumn() {names.Columns("ID")}
        For Each n As String In New String() {"Gravel", "Sand", "Sandstone", "Topsoil"}
            ' Both lists read Rows.Count before the row is added, so each item and its table row
            ' get the same number: Gravel 1, Sand 2, Sandstone 3, Topsoil 4.
            items.Add(New ComplexItem(n, names.Rows.Count + 1, n))
            names.Rows.Add(names.Rows.Count + 1, n, Date.Today)
        Next

        Dim left As New FlowLayoutPanel With {.Dock = DockStyle.Left, .Width = 260, .FlowDirection = FlowDirection.TopDown}
        ' The pattern allows only digits and dots, in any number, including none.
        Dim number As New Lorravo.Controls.TextBox With {.IsNumeric = True, .RegularExpression = "[0-9.]*"}
        Dim money As New Lorravo.Controls.TextBox With {.IsCurrency = True}
        ' Validated is raised after focus leaves the box and validation has passed, so the value
        ' shown is the one the user finished typing.
        AddHandler money.Validated, Sub() status.Text = "Currency value: " & money.Value
        Dim combo As New Lorravo.Controls.ComboBox With {.AutoComplete = True}
        combo.Items.AddRange(items.ToArray)
        ' The handler's parameters must match the event's delegate, including the ByRef item, even
        ' though only the id is shown.
        AddHandler combo.MatchWasFound, Sub(id As Integer, ByRef item As Object) status.Text = "ComboBox match: " & id
        AddHandler combo.MatchNotMade, Sub(t As String) status.Text = "ComboBox no match: " & t
        Dim autoFill As New AutoFillTextBox
        autoFill.Initialize(names, "ID", "Name", New DataBinder)
        AddHandler autoFill.MatchWasFound, Sub(id As String) status.Text = "AutoFillTextBox match: " & id
        AddHandler autoFill.MatchWasLost, Sub() status.Text = "AutoFillTextBox match lost"
        Dim old As New OldComboBox With {.AutoComplete = True}
        old.Items.AddRange(items.ToArray)
        Dim showError As New Button With {.Text = "frmError", .Width = 200}
        ' VB cannot begin a statement with New, so Call is needed; the nested exception gives the
        ' window an inner exception as well as an outer one.
        AddHandler showError.Click, Sub() Call New frmError().DisplayError(New Exception("Outer", New Exception("Inner")))
        For Each c As Control In New Control() {New Label With {.Text = "Number"}, number, New Label With {.Text = "Currency"}, money,
                New Label With {.Text = "ComboBox"}, combo, New Label With {.Text = "AutoFillTextBox"}, autoFill,
                New Label With {.Text = "OldComboBox"}, old, showError}
            left.Controls.Add(c)
        Next

        Dim tasks As New NewTaskPanel With {.Dock = DockStyle.Left, .Width = 300, .Title = "NewTaskPanel"}
        Dim p As SubPanel = tasks.AddPanel("Find", False)
        p.AddLabel("Each kind of field:")
        p.AddTextBox("tbName", "Name", 60, "Sand")
        p.AddDateTime("dtDay", "Day", 60, Date.Today.ToShortDateString)
        p.AddDropDownListbox("cbMaterial", "Material", 60, items, "")
        p.AddLink("lnkNew", "New record")
        p.AddButton("btnFind", "Find")
        tasks.AddPanel("Results", True).AddListView("lvNames", names)
        ' GetControlValue finds fields by the names given to AddTextBox and AddDropDownListbox
        ' above, so those names must stay the same.
        AddHandler tasks.OnButtonClick, Sub(n As String) status.Text = n & " clicked; tbName = " & tasks.GetControlValue("tbName") & ", cbMaterial = " & tasks.GetControlValue("cbMaterial")

        ' The TaskPanel works on TRUCKING.dbo.tblMaterial on the SQL Server stand-in (start it first: stubs/SqlServer/start),
        ' where sp_attach_db makes TRUCKING from the program's schema script; its table starts empty and holds the current record.
        Dim cn As New SqlClient.SqlConnection("data source=127.0.0.1\LORRAVO;user id=sa;password=x")
        Dim da As New SqlClient.SqlDataAdapter("SELECT Material_ID, Material FROM TRUCKING.dbo.tblMaterial WHERE Material_ID = @Material_ID", cn)
        da.SelectCommand.Parameters.Add("@Material_ID", SqlDbType.Int)
        da.InsertCommand = New SqlClient.SqlCommand("INSERT INTO TRUCKING.dbo.tblMaterial (Material) VALUES (@Material); SELECT @@IDENTITY AS Material_ID", cn)
        ' The size and source column bind this parameter to each row's Material value when
        ' da.Update runs.
        da.InsertCommand.Parameters.Add("@Material", SqlDbType.VarChar, 20, "Material")
        da.UpdateCommand = New SqlClient.SqlCommand("UPDATE TRUCKING.dbo.tblMaterial SET Material = @Material WHERE Material_ID = @Material_ID", cn)
        da.UpdateCommand.Parameters.Add("@Material", SqlDbType.VarChar, 20, "Material")
        da.UpdateCommand.Parameters.Add("@Material_ID", SqlDbType.Int, 0, "Material_ID")
        Dim dbs As New DataTable
        ' sp_helpdb returns one row per database with a name column, which the Select below
        ' filters on; Fill opens and closes the connection itself.
        Call New SqlClient.SqlDataAdapter("EXEC sp_helpdb", cn).Fill(dbs)
        If dbs.Select("name = 'TRUCKING'").Length = 0 Then
            Dim attach As New SqlClient.SqlCommand("EXEC sp_attach_db @dbname = @name", cn)
            attach.Parameters.AddWithValue("@name", "TRUCKING")
            ' ExecuteNonQuery needs an open connection, unlike Fill, so the connection is opened
            ' and closed by hand around the attach and the inserts.
            cn.Open() : attach.ExecuteNonQuery()
            For Each n As String In New String() {"Gravel", "Sand", "Sandstone", "Topsoil"}
                ' The command is run directly, so the identity that its SELECT returns is
                ' discarded.
                da.InsertCommand.Parameters("@Material").Value = n : da.InsertCommand.ExecuteNonQuery()
            Next
            cn.Close()
        End If
        ' current is Nothing until RecordSelected or RecordCreated runs, and RecordSaving relies
        ' on one of them having run first.
        Dim materials As New DataTable("tblMaterial"), current As DataRow = Nothing
        materials.Columns.Add("Material_ID", GetType(Integer)) : materials.Columns.Add("Material")
        materials.PrimaryKey = New DataColumn() {materials.Columns("Material_ID")}
        Dim material As New Lorravo.Controls.TextBox With {.Dock = DockStyle.Top}

        Dim records As New TaskPanel With {.Dock = DockStyle.Fill}
        records.Initialize(da, materials, "Material_ID", 60, "Material")
        ' With LIKE, the default Sand% matches Sand and Sandstone but not Gravel or Topsoil.
        records.AddCriterion("Name", Criteria.TextField, " LIKE ", "Material", "Sand%")
        records.AddReturnColumn("Material")
        AddHandler records.RecordSelected, Sub(ByRef dr As DataRow)
                                               current = dr : material.Text = dr("Material")
                                               status.Text = "TaskPanel record " & dr("Material_ID") & ": " & dr("Material")
                                           End Sub
        AddHandler records.RecordCreated, Sub()
                                              ' The table is cleared so it holds only the new row;
                                              ' its state is Added, so da.Update runs the
                                              ' InsertCommand, and the returned identity replaces
                                              ' the placeholder 0 in Material_ID.
                                              materials.Clear() : current = materials.Rows.Add(0, "")
                                              material.Text = "" : status.Text = "TaskPanel new record: type its name above, then Save"
                                          End Sub
        AddHandler records.RecordSaving, Sub()
                                             ' A selected row that has been edited is Modified, so
                                             ' the update runs the UpdateCommand: changing record
                                             ' 2 to "Fine sand" sends UPDATE ... WHERE Material_ID
                                             ' = 2.
                                             current("Material") = material.Text : da.Update(materials)
                                             status.Text = "TaskPanel saved record " & current("Material_ID") & ": " & current("Material")
                                         End Sub

        ' Docking goes in reverse order of this collection, so status is docked first and records,
        ' which fills, is docked last and takes the space that is left.
        Controls.AddRange(New Control() {records, material, tasks, left, status})
        ' The record is loaded only once the window is shown, after the RecordSelected handler
        ' above has been attached.
        AddHandler Shown, Sub() records.LoadRecord(2)
    End Sub
End Class
