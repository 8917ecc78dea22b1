' Lets a user view and edit one bid detail row. Assigning SelectedObject either blanks the fields
' or loads the material list from tblMaterial and copies the row's rates and units into the
' controls. IsValid is the way back: it checks that a material and every unit are chosen, compares
' the controls with the row, and on any difference writes all fields back through
' UpdateSourceFromControl. Two handlers link fields: a material unit choice is copied to the other
' unit boxes, and truck rate text is copied into driver rate.
Imports System.Drawing.Printing
Imports System.Math
Imports System.Data.SqlClient
Imports Lorravo.ITS.ITSDB
Imports Lorravo.Controls

Partial Public Class JobDetailControl
	Inherits System.Windows.Forms.UserControl

	''' <summary>
	''' InitializeComponent must run first, because the property setters and handlers below use the
	''' designer's controls.
	''' </summary>
	Public Sub New()
		MyBase.New()

		InitializeComponent()
	End Sub

	Private Sub JobDetailControl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		' Does nothing
	End Sub

#Region "Public Accessors"

	''' <summary>
	''' The row being edited; Nothing means the control is blank and IsValid passes.
	''' </summary>
	Private item As BidDetails.tblBid_DetailRow
	Private _type As String
	''' <summary>
	''' Only IsValid sets this, and only to True; nothing in this class resets it.
	''' </summary>
	Public HasChanges As Boolean = False

	''' <summary>
	''' IsValid compares this with cbType.Text to detect a material change.
	''' </summary>
	Public Property Type() As String
		Get
			Return _type
		End Get
		Set(ByVal Value As String)
			_type = Value
		End Set
	End Property

	''' <summary>
	''' Setting this reloads the controls, so the row must be fully populated before it is assigned.
	''' </summary>
	Public Property SelectedObject() As BidDetails.tblBid_DetailRow
		Get
			Return item
		End Get
		Set(ByVal Value As BidDetails.tblBid_DetailRow)
			item = Value
			If (item Is Nothing) Then
				ClearControl()
			Else
				UpdateControlFromSource()
			End If
		End Set
	End Property

#End Region

	Private Sub ClearControl()
		cbType.Text = ""
		tbBidDetailMaterialRate.Text = ""
		cbMaterialUnit.Text = ""
		tbBidDetailDriverRate.Text = ""
		cbDriverUnit.Text = ""
		tbBidDetailTruckRate.Text = ""
		cbTruckUnit.Text = ""
		tbBidDetailOTRate.Text = ""
		cbOTUnit.Text = ""
		tbBidDetailBrokerRate.Text = ""
		cbBrokerUnit.Text = ""
		tbBidDetailMiles.Text = ""
	End Sub

	Private Sub UpdateControlFromSource()

		Try
			cbType.Items.Clear()

			' Add type of material selection drop down.
			Dim cmd As New SqlCommand("SELECT * FROM tblMaterial;", Connection)
			Dim reader As SqlDataReader = cmd.ExecuteReader
			Dim match As Lorravo.Controls.ComplexItem = Nothing
			While reader.Read()
				Dim obj As New Lorravo.Controls.ComplexItem(reader("Material"), reader("Material_ID"), reader)
				Dim index As Integer = cbType.Items.Add(obj)
				' A non-numeric Type makes CDbl throw, which surfaces wrapped by the Catch below.
				' For example, Type "3" becomes 3.0 and matches the material whose ID is 3.
				If (CDbl(item.Type) = obj.ID) Then
					match = obj
				End If
			End While
			' Picked once the list is full: Mono's sorted list does not move the selection when an item is
			' inserted before it. The match ID, which IsValid writes back as Type, is set with it (no Leave
			' happens here).
			If match IsNot Nothing Then
				cbType.SelectedItem = match
				cbType.matchID = match.ID
			End If
			reader.Close()


			tbBidDetailMaterialRate.Value = item.MaterialRate
			' The material unit is set before the other units, so any cascade from its
			' index-changed handler is then overwritten by each row's own unit.
			cbMaterialUnit.Text = item.MaterialRateUnit

			' The truck rate goes first: its handler copies it over the driver rate.
			tbBidDetailTruckRate.Value = item.TruckRate
			cbTruckUnit.Text = item.TruckRateUnit

			tbBidDetailDriverRate.Value = item.DriverRate
			cbDriverUnit.Text = item.DriverRateUnit

			tbBidDetailOTRate.Value = item.OTRate
			cbOTUnit.Text = item.OTRateUnit

			tbBidDetailBrokerRate.Value = item.BrokerRate
			cbBrokerUnit.Text = item.BrokerRateUnit

			tbBidDetailMiles.Value = item.Miles
		Catch ex As Exception
			Throw New Exception("Exception in JobDetailControl.UpdateControlFromSource", ex)
		End Try
	End Sub

	''' <summary>
	''' Type is stored as the matched ID in text form, so ID 3 is saved as "3", which the loader
	''' reads back with CDbl.
	''' </summary>
	Private Sub UpdateSourceFromControl()
		Try
			item.Type = CStr(cbType.matchID)
			item.MaterialRate = tbBidDetailMaterialRate.Value
			item.MaterialRateUnit = cbMaterialUnit.Text

			item.DriverRate = tbBidDetailDriverRate.Value
			item.DriverRateUnit = cbDriverUnit.Text

			item.TruckRate = tbBidDetailTruckRate.Value
			item.TruckRateUnit = cbTruckUnit.Text

			item.OTRate = tbBidDetailOTRate.Value
			item.OTRateUnit = cbOTUnit.Text

			item.BrokerRate = tbBidDetailBrokerRate.Value
			item.BrokerRateUnit = cbBrokerUnit.Text

			item.Miles = tbBidDetailMiles.Value
		Catch ex As Exception
			Throw New Exception("Exception in JobDetailControl.UpdateSourceFromControl", ex)
		End Try
	End Sub

	''' <summary>
	''' Choosing a material unit gives the other four boxes the same position. Each can still be
	''' changed afterwards.
	''' </summary>
	Private Sub cbMaterialUnit_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbMaterialUnit.SelectedIndexChanged
		cbTruckUnit.SelectedIndex = cbMaterialUnit.SelectedIndex
		cbDriverUnit.SelectedIndex = cbMaterialUnit.SelectedIndex
		cbOTUnit.SelectedIndex = cbMaterialUnit.SelectedIndex
		cbBrokerUnit.SelectedIndex = cbMaterialUnit.SelectedIndex
	End Sub

	Private Sub tbBidDetailTruckRate_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbBidDetailTruckRate.TextChanged
		tbBidDetailDriverRate.Text = tbBidDetailTruckRate.Text
	End Sub


	''' <summary>
	''' Returns False after showing a message. When a difference is found, it also commits the
	''' controls into the row.
	''' </summary>
	Public Function IsValid() As Boolean
		Dim flag As Boolean = True

		If (item Is Nothing) Then
			Return flag
		End If

		' Reading the fields of a deleted DataRow throws, so deleted rows skip every check.
		If (item.RowState = DataRowState.Deleted) Then
			Return flag
		End If

		If (cbType.MatchFound = False) Then
			MsgBox("Please select a material for each bid detail.", MsgBoxStyle.Information)
			flag = False
		Else
			' An index of -1 means no list entry is selected, even if text was typed.
			If cbMaterialUnit.SelectedIndex = -1 Then flag = False
			If cbTruckUnit.SelectedIndex = -1 Then flag = False
			If cbDriverUnit.SelectedIndex = -1 Then flag = False
			If cbOTUnit.SelectedIndex = -1 Then flag = False
			If cbBrokerUnit.SelectedIndex = -1 Then flag = False
			If flag = False Then
				MsgBox("Please select a unit for each bid detail.", MsgBoxStyle.Information)
				flag = False
			Else
				If cbType.Text <> _type Then
					HasChanges = True
				End If
				If CDbl(tbBidDetailMaterialRate.Text) <> CDbl(item.MaterialRate) Then HasChanges = True
				If cbMaterialUnit.Text <> item.MaterialRateUnit Then HasChanges = True

				If CDbl(tbBidDetailTruckRate.Text) <> CDbl(item.TruckRate) Then HasChanges = True
				If cbTruckUnit.Text <> item.TruckRateUnit Then HasChanges = True

				If CDbl(tbBidDetailDriverRate.Text) <> CDbl(item.DriverRate) Then HasChanges = True
				If cbDriverUnit.Text <> item.DriverRateUnit Then HasChanges = True

				If CDbl(tbBidDetailOTRate.Text) <> CDbl(item.OTRate) Then HasChanges = True
				If cbOTUnit.Text <> item.OTRateUnit Then HasChanges = True

				If CDbl(tbBidDetailBrokerRate.Text) <> CDbl(item.BrokerRate) Then HasChanges = True
				If cbBrokerUnit.Text <> item.BrokerRateUnit Then HasChanges = True

				If CDbl(tbBidDetailMiles.Text) <> CInt(item.Miles) Then HasChanges = True

				' Because HasChanges is never cleared here, once one call finds a change, every
				' later call writes back again.
				If HasChanges Then
					UpdateSourceFromControl()
				End If
			End If
		End If
		' Assigning to the function name sets the value returned.
		IsValid = flag
	End Function

End Class
