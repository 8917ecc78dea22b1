' Binds one tblPitRow to eight text boxes so a location's name, address, contact and phone can be
' edited. Assigning SelectedObject either clears and disables the control, or loads the row's
' fields into the boxes, and it resets the change flag in both cases. Edits stay in the boxes
' until IsValid runs. IsValid compares each box with the row and, if any differ, copies all eight
' boxes back into the row. Reading HasChanges calls IsValid, so checking for changes also commits
' them to the row.
Imports Lorravo.ITS.ITSDB
Public Class LocationControl
    Inherits System.Windows.Forms.UserControl

    Private db As ITSDB.ITSDB
    ''' <summary>
    ''' The row being edited; Nothing means no selection, and the control is then disabled and
    ''' blank.
    ''' </summary>
    Private item As tblPitRow

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#End Region

    Private Sub LocationControl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        tbName.Focus()
    End Sub
    Public Property SelectedObject() As tblPitRow
        Get
            Return item
        End Get
        Set(ByVal Value As tblPitRow)
            item = Value
            If item Is Nothing Then
                Me.Enabled = False
                ClearControl()
                _HasChanges = False
            Else
                UpdateControlFromSource()
                Me.Enabled = True
                ' The flag is reset after loading because the boxes now match the row, so nothing
                ' is pending.
                _HasChanges = False
            End If

        End Set
    End Property
    Private Sub ClearControl()
        tbAddress1.Text = ""
        tbAddress2.Text = ""
        tbCity.Text = ""
        tbContact.Text = ""
        tbName.Text = ""
        tbPhone.Text = ""
        tbState.Text = ""
        tbZip.Text = ""
    End Sub
    Private Sub UpdateControlFromSource()
        Try
            tbAddress1.Text = item.Address1
            tbAddress2.Text = item.Address2
            tbCity.Text = item.City
            tbContact.Text = item.Contact
            tbName.Text = item.PitName
            tbPhone.Text = item.Phone
            tbState.Text = item.State
            tbZip.Text = item.Zip
        Catch ex As System.Exception

            ' Rethrows any failure while reading the row with this method's name, keeping the
            ' original as the inner exception.
            Throw New System.Exception("Exception in LocationControl.UpdateControlFromSource", ex)
        End Try
    End Sub
    Private Sub UpdateSourceFromControl()
        Try
            item.Address1 = tbAddress1.Text
            item.Address2 = tbAddress2.Text
            item.City = tbCity.Text
            item.Contact = tbContact.Text
            item.PitName = tbName.Text
            item.Phone = tbPhone.Text
            item.State = tbState.Text
            item.Zip = tbZip.Text
        Catch ex As System.Exception

            Throw New System.Exception("Exception in LocationControl.UpdateSourceFromControl", ex)
        End Try
    End Sub
    Public Function IsValid() As Boolean
        Dim valid As Boolean = True

        If item Is Nothing Then
        Else
            ' Once any field differs the flag becomes True, and this method never sets it back to
            ' False. Only assigning SelectedObject or the HasChanges setter clears it.
            If Not tbAddress1.Text = item.Address1 Then
                _HasChanges = True
            End If
            If Not tbAddress2.Text = item.Address2 Then
                _HasChanges = True
            End If
            If Not tbCity.Text = item.City Then
                _HasChanges = True
            End If
            If Not tbContact.Text = item.Contact Then
                _HasChanges = True
            End If
            If Not tbName.Text = item.PitName Then
                _HasChanges = True
            End If
            If Not tbPhone.Text = item.Phone Then
                _HasChanges = True
            End If
            If Not tbState.Text = item.State Then
                _HasChanges = True
            End If
            If Not tbZip.Text = item.Zip Then
                _HasChanges = True
            End If
            ' All eight fields are written back, not just the changed ones. For example, editing
            ' only tbCity still reassigns Address1 through Zip from the boxes.
            If _HasChanges Then
                UpdateSourceFromControl()
            End If
        End If

        Return valid
    End Function

    Public Property HasChanges()
        Get
            ' Calling IsValid here pushes pending edits into item before the flag is reported.
            If IsValid() Then
                Return _HasChanges
            Else
                Return True
            End If
        End Get
        Set(ByVal Value)
            _HasChanges = Value
        End Set
    End Property
    Private _HasChanges As Boolean = False
End Class
