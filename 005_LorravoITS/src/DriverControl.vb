' A Windows Forms user control for editing one driver row. Setting SelectedObject either loads the
' row's fields into the text boxes, date pickers, check boxes and numeric boxes, or clears and
' disables the control when given Nothing. Edits stay in the controls until IsValid runs, either
' directly or through the HasChanges getter. IsValid compares the fields with the row, sets the
' shared _HasChanges flag on any difference, and then copies the controls back into the row.
Imports System.Data.SqlClient
Imports Lorravo.ITS.ITSDB

Public Class DriverControl
    Inherits System.Windows.Forms.UserControl

    Private db As ITSDB.ITSDB

    Private item As tblDriverRow
    ''' <summary>
    ''' Only IsValid's comparisons set this to True. Once True it stays True until SelectedObject or
    ''' HasChanges is assigned.
    ''' </summary>
    Public _HasChanges As Boolean = False
#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

#End Region

    Private Sub DriverControl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        tbFirstName.Focus()
    End Sub
#Region "Public Properties"

    ''' <summary>
    ''' Every assignment resets _HasChanges to False, so edits not yet read through HasChanges or
    ''' IsValid are not reported for the new row.
    ''' </summary>
    Public Property SelectedObject() As tblDriverRow
        Get
            Return item
        End Get
        Set(ByVal Value As tblDriverRow)
            item = Value
            If item Is Nothing Then
                Me.Enabled = False
                Me.ClearControl()
                _HasChanges = False
            Else
                UpdateControlFromSource()
                Me.Enabled = True
                _HasChanges = False
            End If
        End Set
    End Property

#End Region
#Region "Private Methods"
    ''' <summary>
    ''' Puts each control at an empty value. The date pickers get the current time, because a
    ''' DateTimePicker always holds a date.
    ''' </summary>
    Private Sub ClearControl()
        'Clear the controls
        tbAddress1.Text = ""                'Address
        dtpBirthDate.Value = Now            'BirthDate
        cbDriverIsBroker.Checked = False        'Broker
        tbBrokerPercent.Value = 0       'BrokerPercentage
        tbCity.Text = ""                 'City
        dtpHire.Value = Now         'DateofHire
        tbDispatchCode.Text = ""        'DispatchCode
        tbDispatchName.Text = ""        'DispatchName
        tbFirstName.Text = ""           'FirstName
        tbLastName.Text = ""       'LastName
        tbLicense.Text = ""           'License
        cbDriverIsNonEmployee.Checked = False   'NonEmployee
        tbPercent.Value = 0                 'Percentage
        tbState.Text = ""           'State
        dtpTerminate.Value = Now    'TerminationDate
        tbTruckNum.Text = ""        'TruckNum
        tbZip.Text = ""             'Zip
    End Sub

    ''' <summary>
    ''' If any assignment throws, for example a value outside a numeric box's range, the error is
    ''' wrapped with this method's name and rethrown. In that case item has already been replaced
    ''' and Enabled keeps its previous value.
    ''' </summary>
    Private Sub UpdateControlFromSource()
        Try
            tbAddress1.Text = item.Address
            dtpBirthDate.Value = item.BirthDate
            cbDriverIsBroker.Checked = item.Broker
            tbBrokerPercent.Value = item.BrokerPercentage
            tbCity.Text = item.City
            dtpHire.Value = item.DateofHire
            tbDispatchCode.Text = item.DispatchCode
            tbDispatchName.Text = item.DispatchName
            tbFirstName.Text = item.FirstName
            tbLastName.Text = item.LastName
            tbLicense.Text = item.License
            cbDriverIsNonEmployee.Checked = item.NonEmployee
            tbPercent.Value = item.Percentage
            tbState.Text = item.State
            dtpTerminate.Value = item.TerminationDate
            tbTruckNum.Text = item.TruckNum
            tbZip.Text = item.Zip
        Catch ex As Exception
            Throw New Exception("Exception in DriverControl.UpdateControlFromSource", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Writes every control back, not only the ones that differ. HourlyRate and PayScale are set to
    ''' 0, and NewPercent gets the same value as Percentage.
    ''' </summary>
    Private Sub UpdateSourceFromControl()
        Try
            item.Address = tbAddress1.Text
            item.BirthDate = dtpBirthDate.Value
            item.Broker = cbDriverIsBroker.Checked
            item.BrokerPercentage = tbBrokerPercent.Value
            item.City = tbCity.Text
            item.DateofHire = dtpHire.Value
            item.DispatchCode = tbDispatchCode.Text
            item.DispatchName = tbDispatchName.Text
            item.FirstName = tbFirstName.Text
            item.HourlyRate = 0
            item.LastName = tbLastName.Text
            item.License = tbLicense.Text
            item.NewPercent = tbPercent.Value
            item.NonEmployee = cbDriverIsNonEmployee.Checked
            item.PayScale = 0
            item.Percentage = tbPercent.Value
            item.State = tbState.Text
            item.TerminationDate = dtpTerminate.Value
            item.TruckNum = tbTruckNum.Text
            item.Zip = tbZip.Text
        Catch ex As Exception
            Throw New Exception("Exception in DriverControl.UpdateSourceFromControl", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Always returns True; the real work is the side effect. For example, if only tbCity differs
    ''' from item.City, the flag becomes True and the whole row is rewritten. With no row selected,
    ''' nothing is compared.
    ''' </summary>
    Public Function IsValid() As Boolean
        Dim bValid As Boolean = True

        If item Is Nothing Then
            'OK
        Else
            ' The Then branch is empty, so each line only ever sets the flag and never clears it.
            ' HourlyRate, PayScale and NewPercent are not compared.
            If item.Address = tbAddress1.Text Then Else _HasChanges = True
            If item.BirthDate = dtpBirthDate.Value Then Else _HasChanges = True
            If item.Broker = cbDriverIsBroker.Checked Then Else _HasChanges = True
            If item.BrokerPercentage = tbBrokerPercent.Value Then Else _HasChanges = True
            If item.City = tbCity.Text Then Else _HasChanges = True
            If item.DateofHire = dtpHire.Value Then Else _HasChanges = True
            If item.DispatchCode = tbDispatchCode.Text Then Else _HasChanges = True
            If item.DispatchName = tbDispatchName.Text Then Else _HasChanges = True
            If item.FirstName = tbFirstName.Text Then Else _HasChanges = True
            If item.LastName = tbLastName.Text Then Else _HasChanges = True
            If item.License = tbLicense.Text Then Else _HasChanges = True
            If item.NonEmployee = cbDriverIsNonEmployee.Checked Then Else _HasChanges = True
            If item.Percentage = tbPercent.Value Then Else _HasChanges = True
            If item.State = tbState.Text Then Else _HasChanges = True
            If item.TerminationDate = dtpTerminate.Value Then Else _HasChanges = True
            If item.TruckNum = tbTruckNum.Text Then Else _HasChanges = True
            If item.Zip = tbZip.Text Then Else _HasChanges = True

            ' Because the flag stays True, every later call writes the controls back again until
            ' the flag is reset.
            If _HasChanges Then
                UpdateSourceFromControl()
            End If
        End If

        Return bValid

    End Function

    ''' <summary>
    ''' This property is untyped, so it is Object. Reading it runs IsValid and can therefore change
    ''' the row; since IsValid returns True, the Else branch is never taken.
    ''' </summary>
    Public Property HasChanges()
        Get
            'Call IsValid to check for changes
            If Me.IsValid Then Return Me._HasChanges Else Return True
        End Get
        Set(ByVal value)
            ' A caller can assign False, for instance after saving, but the next read compares the
            ' controls against the row again.
            Me._HasChanges = value
        End Set
    End Property

#End Region
End Class
