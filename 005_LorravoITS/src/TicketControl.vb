' Declares the child controls and private state of a Windows Forms user control, and supplies its
' constructor and disposal. The constructor runs the base constructor and then
' InitializeComponent. Dispose releases the components container before handing off to the base
' class. The fields hold typed rows from the Lorravo.ITS.ITSDB dataset, along with Boolean flags,
' prompt strings, two tax labels with their decimal values, and a driver-pay flag. Option Strict
' On rejects implicit narrowing conversions and late binding throughout the class.
Option Explicit On 
Option Strict On

Imports System
Imports Lorravo.Controls
Imports System.ComponentModel

Partial Public Class TicketControl
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Each control is Friend, so other code in the same assembly can reach it. Each is also
    ''' WithEvents, so any method with a Handles clause on the field is attached again whenever the
    ''' field is reassigned.
    ''' </summary>
    Friend WithEvents cbTaxTrucking As System.Windows.Forms.CheckBox
    Friend WithEvents cbTaxMaterial As System.Windows.Forms.CheckBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents lblTax1Label As System.Windows.Forms.Label
    Friend WithEvents lblTax2Label As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents lblDriverHours As System.Windows.Forms.Label
    ''' <summary>
    ''' Inputs typed as Lorravo.Controls.TextBox or Lorravo.Controls.ComboBox are not the stock
    ''' Windows Forms classes. Swapping one for a standard control changes the field's type and
    ''' every member call made through it.
    ''' </summary>
    Friend WithEvents tbTruckingCharge As Lorravo.Controls.TextBox
    Friend WithEvents lblDriverHourlyLabel As System.Windows.Forms.Label
    Friend WithEvents lblDriverCommissionLable As System.Windows.Forms.Label
    Friend WithEvents lblDriverEarnings As System.Windows.Forms.Label
    Friend WithEvents lblDriverGross As System.Windows.Forms.Label
    Friend WithEvents gbDriver As System.Windows.Forms.GroupBox
    Friend WithEvents cbMaterialUnit As System.Windows.Forms.ComboBox
    Friend WithEvents cbToIsPit As System.Windows.Forms.CheckBox
    Friend WithEvents cbCustomerName As Lorravo.Controls.ComboBox
    Friend WithEvents cbTruckUnit As System.Windows.Forms.ComboBox
    Friend WithEvents cbFromIsPit As System.Windows.Forms.CheckBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cbDriverPayPercentOfTrucking As System.Windows.Forms.CheckBox
    Friend WithEvents tbDriverTruckingPercent As Lorravo.Controls.TextBox
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents tbMaterialCharge As Lorravo.Controls.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents tbTruckQty As Lorravo.Controls.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents tbTax1 As Lorravo.Controls.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents btnUseScale As System.Windows.Forms.Button
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents tbMaterialQty As Lorravo.Controls.TextBox
    Friend WithEvents tbTruckRate As Lorravo.Controls.TextBox
    Friend WithEvents tbDriverHourlyRate As Lorravo.Controls.TextBox
    Friend WithEvents tbMaterialRate As Lorravo.Controls.TextBox
    Friend WithEvents cbMaterial As Lorravo.Controls.ComboBox
    Friend WithEvents cbTo As Lorravo.Controls.ComboBox
    Friend WithEvents cbFrom As Lorravo.Controls.ComboBox
    Friend WithEvents cbDriverName As Lorravo.Controls.ComboBox
    Friend WithEvents tbTax2 As Lorravo.Controls.TextBox
    Friend WithEvents tbTruckID As Lorravo.Controls.TextBox
    Friend WithEvents tbToTicket As Lorravo.Controls.TextBox
    Friend WithEvents tbFromTicket As Lorravo.Controls.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents lblCustomerInfo As System.Windows.Forms.Label
    Friend WithEvents tbDriverHours As Lorravo.Controls.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox22 As System.Windows.Forms.GroupBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents tbTotal As Lorravo.Controls.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents GroupBox18 As System.Windows.Forms.GroupBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents tbGrossDriverEarnings As Lorravo.Controls.TextBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label105 As System.Windows.Forms.Label
    Friend WithEvents tbPONum As Lorravo.Controls.TextBox
    Friend WithEvents btnFromDetails As System.Windows.Forms.Button
    Friend WithEvents dtpDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents cbDriverPayHourly As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents btnToDetails As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents tbSubtotal As Lorravo.Controls.TextBox

    ''' <summary>
    ''' This is the container that Dispose releases. It stays Nothing unless something assigns it,
    ''' which is why Dispose checks it first.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

#Region "Public member variables"
    ''' <summary>
    ''' Declared with Dim at class level, these fields are private to the class whatever the region
    ''' title says. Every row reference starts as Nothing until assigned.
    ''' </summary>
    Dim db As Lorravo.ITS.ITSDB.ITSDB
    Dim ticket As Lorravo.ITS.ITSDB.tblTicketRow
    Dim bid As Lorravo.ITS.ITSDB.tblBidRow
    Dim bidDetail As Lorravo.ITS.ITSDB.tblBid_DetailRow
    Dim customer As Lorravo.ITS.ITSDB.tblCustRow
    Dim driver As Lorravo.ITS.ITSDB.tblDriverRow
    Dim material As Lorravo.ITS.ITSDB.tblMaterialRow
    ''' <summary>
    ''' The three flags are set to False explicitly, which is the Boolean default anyway.
    ''' </summary>
    Dim _HasChanges As Boolean = False
    Dim _IsNewObject As Boolean = False
    Dim _BidIsNew As Boolean = False
    ''' <summary>
    ''' The prompt strings get an initializer, so they are never Nothing, unlike the tax labels
    ''' below.
    ''' </summary>
    Dim sPromptAddLastCustomerName As String = ""
    Dim sPromptAddLastLocationName As String = ""
    Dim sPromptAddLastMaterialName As String = ""
    Dim sPromptAddLastDriverName As String = ""
    ''' <summary>
    ''' The tax labels have no initializer and stay Nothing until set, while nTax1 and nTax2 start
    ''' at zero, the Decimal default.
    ''' </summary>
    Dim _Tax1Label As String
    Dim _Tax2Label As String
    Dim nTax1 As Decimal
    Dim nTax2 As Decimal
    ''' <summary>
    ''' Unlike the other Boolean fields, this one starts True.
    ''' </summary>
    Dim _showDriverPay As Boolean = True
#End Region

    ''' <summary>
    ''' MyBase.New runs before InitializeComponent, so the base UserControl is fully constructed
    ''' before the designer setup code runs.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True only on an explicit Dispose call. On the finalizer path it is False,
        ' and the managed components are left alone because they may already have been finalized.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base call runs in both cases so the UserControl can release its own resources,
        ' including its window handle.
        MyBase.Dispose(disposing)
    End Sub

End Class
