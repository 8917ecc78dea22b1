' Shows a splash screen that paints its background image, a truck picture and right-aligned
' server, version and license text straight onto the form in OnPaint. In progress mode the caller
' sets a step count with SetSteps and calls FinishStep after each step, which grows the truck's
' scale and repaints. In standalone mode the form closes itself on a click, when it loses focus,
' or after ten seconds via the timer, which shares the click handler.
Option Explicit On 

#Region " Imports "
Imports System.Drawing
Imports System.IO
Imports System.Windows.Forms
Imports System.ComponentModel
#End Region

Public Class frmLoad

#Region " Members "

	''' <summary>
	''' Offsets for the splash image and the truck's horizontal anchor; both stay at zero here.
	''' </summary>
	Private shiftFormX As Integer = 0
	Private shiftFormY As Integer = 0
	Private version As String
	Private serial As String
	Private bShowProgress As Boolean = False
	Private WithEvents loadTimer As New Timer

	''' <summary>
	''' nCurScale moves from nMinScale toward nMaxScale; with both at 1.0 the step size is 0 and the
	''' truck never grows.
	''' </summary>
	Private nStepSize As Single
	Private nMaxScale As Single = 1.0
	Private nMinScale As Single = 1.0
	Private nCurScale As Single = 1.0
#End Region

#Region " Methods "
	Public Sub New(ByVal version As String, ByVal showprogress As Boolean)
		MyBase.New()
		InitializeComponent()
		Me.version = version
		bShowProgress = showprogress
	End Sub
	''' <summary>
	''' The stored serial carries its "License: " prefix, so OnPaint draws it as given.
	''' </summary>
	Public Sub New(ByVal version As String, ByVal serial As String, ByVal showprogress As Boolean)
		MyBase.New()
		InitializeComponent()
		Me.version = version
		Me.serial = "License: " & serial
		bShowProgress = showprogress
	End Sub

	Private Sub frmLoad_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		If Not bShowProgress Then
			' The timer reuses the click handler, which closes the form only in standalone mode.
			AddHandler loadTimer.Tick, AddressOf frmLoad_Click
			'Stop loadform if standalone
			loadTimer.Interval = 10000
			loadTimer.Start()
		End If
	End Sub

	Public Sub SetSteps(ByVal numSteps As Integer)

		' Splits the scale range evenly, for example a range of 0.5 over 5 steps gives 0.1 per
		' FinishStep.
		nStepSize = (nMaxScale - nMinScale) / numSteps

	End Sub

	Public Sub FinishStep()

		nCurScale = nCurScale + nStepSize

		' A zero step leaves the picture unchanged, so the repaint is skipped.
		If nStepSize <> 0 Then Me.Refresh()

	End Sub

	Public Sub SetSerial(ByVal serial As String)

		Me.serial = "License: " & serial
		Me.Refresh()

	End Sub

	Private Sub frmLoad_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click
		If Not bShowProgress Then Me.Close()
	End Sub

	Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
		Dim gfx As Graphics
		Dim splashImage As Image
		Dim truckImage As Image
		Dim strTemp As String
		Dim fntTahoma16 As Font
		Dim fntTahoma10 As Font
		Dim sizeOfText As SizeF
		Dim iSerialWidth As Single
		Dim iLengthWidth As Single
		Dim iVersionWidth As Single
		Dim strServer As String

		gfx = CreateGraphics()
		gfx.Clear(BackColor)

		Dim assembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
		Dim resources As String() = assembly.GetManifestResourceNames()
		Dim resourceName As String = ""
		strTemp = ""
		For Each resourceName In resources
			strTemp = strTemp & resourceName & vbCrLf
		Next
		Dim strSplashScreen As System.IO.Stream
		' Standalone mode uses the image variant that shows a close hint, since clicking dismisses
		' the form.
		If bShowProgress Then
			strSplashScreen = assembly.GetManifestResourceStream("Lorravo.ITS.Splash Screen v1.1.gif")
		Else
			strSplashScreen = assembly.GetManifestResourceStream("Lorravo.ITS.Splash Screen v1.1 w close.gif")
		End If
		Dim strTruck As System.IO.Stream = assembly.GetManifestResourceStream("Lorravo.ITS.Truck v1.1.png")

		splashImage = Image.FromStream(strSplashScreen)
		truckImage = Image.FromStream(strTruck)

		gfx.DrawImage(splashImage, shiftFormX, shiftFormY, splashImage.Width, splashImage.Height)

		Dim iHeight As Object = truckImage.Height
		Dim iWidth As Object = truckImage.Width

		' Subtracting half the added width keeps the truck centred as it grows, and it stays on
		' the bottom edge: at width 100 and scale 1.2 it is drawn 120 wide starting at x = -10.
		gfx.DrawImage(truckImage, shiftFormX - iWidth * (nCurScale - 1) / 2, Me.Height - iHeight * nCurScale, _
						iWidth * nCurScale, iHeight * nCurScale)


		fntTahoma16 = New System.Drawing.Font("Tahoma", 16)
		fntTahoma10 = New System.Drawing.Font("Tahoma", 10)

		strServer = ("Server: " & Database.serverIP)
		sizeOfText = gfx.MeasureString(strServer, fntTahoma10)
		iLengthWidth = sizeOfText.Width

		sizeOfText = gfx.MeasureString(serial, fntTahoma16)
		iSerialWidth = sizeOfText.Width

		sizeOfText = gfx.MeasureString("v" & version, fntTahoma16)
		iVersionWidth = sizeOfText.Width
		' Each string's measured width is subtracted from the form width, so the text ends 6
		' pixels from the right edge whatever its length.
		gfx.DrawString(strServer, fntTahoma10, Brushes.OrangeRed, Me.Width - iLengthWidth - 6, 120)
		gfx.DrawString("v" & version, fntTahoma16, Brushes.OrangeRed, Me.Width - iVersionWidth - 6, 130)
		gfx.DrawString(serial, fntTahoma16, Brushes.OrangeRed, Me.Width - iSerialWidth - 6, 146)

		gfx.Dispose()
	End Sub

	Private Sub frmLoad_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
	End Sub

	Private Sub frmLoad_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.LostFocus
		' Under Mono the closing window loses its focus and raises this again, so the handler is
		' taken off first or it calls itself without end.
		RemoveHandler MyBase.LostFocus, AddressOf frmLoad_LostFocus
		If Not bShowProgress Then Me.Close()
	End Sub

#End Region

End Class
