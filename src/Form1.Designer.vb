Partial Friend Class Form1
	Inherits System.Windows.Forms.Form
	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents mmiOpen As System.Windows.Forms.MenuItem
	Public WithEvents mmiSaveAs As System.Windows.Forms.MenuItem
	Public WithEvents mmiClose As System.Windows.Forms.MenuItem
	Public WithEvents mmiSep0 As System.Windows.Forms.MenuItem
	Public WithEvents mmiPrint As System.Windows.Forms.MenuItem
	Public WithEvents mmiPrintPreview As System.Windows.Forms.MenuItem
	Public WithEvents mmiSep1 As System.Windows.Forms.MenuItem
	Public WithEvents mmiExit As System.Windows.Forms.MenuItem
	Public WithEvents mmFile As System.Windows.Forms.MenuItem
	Public WithEvents mmiZoomIn As System.Windows.Forms.MenuItem
	Public WithEvents mmiZoomOut As System.Windows.Forms.MenuItem
	Public WithEvents mmiPrevScale As System.Windows.Forms.MenuItem
	Public WithEvents mmiFit As System.Windows.Forms.MenuItem
	Public WithEvents mmiWithoutBorder As System.Windows.Forms.MenuItem
	Public WithEvents mmiRotClock As System.Windows.Forms.MenuItem
	Public WithEvents mmiRotCounterClock As System.Windows.Forms.MenuItem
	Public WithEvents mmiSep2 As System.Windows.Forms.MenuItem
	Public WithEvents mmiShowLayers As System.Windows.Forms.MenuItem
	Public WithEvents mmView As System.Windows.Forms.MenuItem
	Public WithEvents mmiShowToolBar As System.Windows.Forms.MenuItem
	Public WithEvents mmiShowLayoutsBar As System.Windows.Forms.MenuItem
	Public WithEvents mmiShowOptions As System.Windows.Forms.MenuItem
	Public WithEvents mmiSep3 As System.Windows.Forms.MenuItem
	Public WithEvents mmiLoadConfig As System.Windows.Forms.MenuItem
	Public WithEvents mmiSaveConfig As System.Windows.Forms.MenuItem
	Public WithEvents mmOptions As System.Windows.Forms.MenuItem
	Public WithEvents mmAbout As System.Windows.Forms.MenuItem
	Public MainMenu1 As System.Windows.Forms.MainMenu
	Friend WithEvents statusBar As System.Windows.Forms.StatusBar
	Friend WithEvents sbpFileName As System.Windows.Forms.StatusBarPanel
	Friend WithEvents sbpSize As System.Windows.Forms.StatusBarPanel
	Friend WithEvents sbpCoords As System.Windows.Forms.StatusBarPanel
	Friend WithEvents progressBar As System.Windows.Forms.ProgressBar
	Friend WithEvents AxCADViewX1 As AxCADViewLib.AxCADViewX
	Friend WithEvents mmiPrintBlackWhite As System.Windows.Forms.MenuItem
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.MainMenu1 = New System.Windows.Forms.MainMenu(Me.components)
		Me.mmFile = New System.Windows.Forms.MenuItem
		Me.mmiOpen = New System.Windows.Forms.MenuItem
		Me.mmiSaveAs = New System.Windows.Forms.MenuItem
		Me.mmiClose = New System.Windows.Forms.MenuItem
		Me.mmiSep0 = New System.Windows.Forms.MenuItem
		Me.mmiPrint = New System.Windows.Forms.MenuItem
		Me.mmiPrintBlackWhite = New System.Windows.Forms.MenuItem
		Me.mmiPrintPreview = New System.Windows.Forms.MenuItem
		Me.mmiSep1 = New System.Windows.Forms.MenuItem
		Me.mmiExit = New System.Windows.Forms.MenuItem
		Me.mmView = New System.Windows.Forms.MenuItem
		Me.mmiZoomIn = New System.Windows.Forms.MenuItem
		Me.mmiZoomOut = New System.Windows.Forms.MenuItem
		Me.mmiPrevScale = New System.Windows.Forms.MenuItem
		Me.mmiFit = New System.Windows.Forms.MenuItem
		Me.mmiWithoutBorder = New System.Windows.Forms.MenuItem
		Me.mmiRotClock = New System.Windows.Forms.MenuItem
		Me.mmiRotCounterClock = New System.Windows.Forms.MenuItem
		Me.mmiSep2 = New System.Windows.Forms.MenuItem
		Me.mmiShowLayers = New System.Windows.Forms.MenuItem
		Me.mmOptions = New System.Windows.Forms.MenuItem
		Me.mmiShowToolBar = New System.Windows.Forms.MenuItem
		Me.mmiShowLayoutsBar = New System.Windows.Forms.MenuItem
		Me.mmiShowOptions = New System.Windows.Forms.MenuItem
		Me.mmiSep3 = New System.Windows.Forms.MenuItem
		Me.mmiLoadConfig = New System.Windows.Forms.MenuItem
		Me.mmiSaveConfig = New System.Windows.Forms.MenuItem
		Me.mmAbout = New System.Windows.Forms.MenuItem
		Me.statusBar = New System.Windows.Forms.StatusBar
		Me.sbpFileName = New System.Windows.Forms.StatusBarPanel
		Me.sbpSize = New System.Windows.Forms.StatusBarPanel
		Me.sbpCoords = New System.Windows.Forms.StatusBarPanel
		Me.progressBar = New System.Windows.Forms.ProgressBar
		Me.AxCADViewX1 = New AxCADViewLib.AxCADViewX
		CType(Me.sbpFileName, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.sbpSize, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.sbpCoords, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.AxCADViewX1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'MainMenu1
		'
		Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mmFile, Me.mmView, Me.mmOptions, Me.mmAbout})
		'
		'mmFile
		'
		Me.mmFile.Index = 0
		Me.mmFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mmiOpen, Me.mmiSaveAs, Me.mmiClose, Me.mmiSep0, Me.mmiPrint, Me.mmiPrintBlackWhite, Me.mmiPrintPreview, Me.mmiSep1, Me.mmiExit})
		Me.mmFile.Text = "File"
		'
		'mmiOpen
		'
		Me.mmiOpen.Index = 0
		Me.mmiOpen.Text = "Open picture..."
		'
		'mmiSaveAs
		'
		Me.mmiSaveAs.Index = 1
		Me.mmiSaveAs.Text = "Save as..."
		'
		'mmiClose
		'
		Me.mmiClose.Index = 2
		Me.mmiClose.Text = "Close"
		'
		'mmiSep0
		'
		Me.mmiSep0.Index = 3
		Me.mmiSep0.Text = "-"
		'
		'mmiPrint
		'
		Me.mmiPrint.Index = 4
		Me.mmiPrint.Text = "Print"
		'
		'mmiPrintBlackWhite
		'
		Me.mmiPrintBlackWhite.Index = 5
		Me.mmiPrintBlackWhite.Text = "Print Black and White"
		'
		'mmiPrintPreview
		'
		Me.mmiPrintPreview.Index = 6
		Me.mmiPrintPreview.Text = "Print preview..."
		'
		'mmiSep1
		'
		Me.mmiSep1.Index = 7
		Me.mmiSep1.Text = "-"
		'
		'mmiExit
		'
		Me.mmiExit.Index = 8
		Me.mmiExit.Text = "Exit"
		'
		'mmView
		'
		Me.mmView.Index = 1
		Me.mmView.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mmiZoomIn, Me.mmiZoomOut, Me.mmiPrevScale, Me.mmiFit, Me.mmiWithoutBorder, Me.mmiRotClock, Me.mmiRotCounterClock, Me.mmiSep2, Me.mmiShowLayers})
		Me.mmView.Text = "View"
		'
		'mmiZoomIn
		'
		Me.mmiZoomIn.Index = 0
		Me.mmiZoomIn.Text = "Zoom in"
		'
		'mmiZoomOut
		'
		Me.mmiZoomOut.Index = 1
		Me.mmiZoomOut.Text = "Zoom out"
		'
		'mmiPrevScale
		'
		Me.mmiPrevScale.Index = 2
		Me.mmiPrevScale.Text = "Previous scale"
		'
		'mmiFit
		'
		Me.mmiFit.Index = 3
		Me.mmiFit.Text = "Fit picture to window"
		'
		'mmiWithoutBorder
		'
		Me.mmiWithoutBorder.Index = 4
		Me.mmiWithoutBorder.Text = "Show/Hide border"
		'
		'mmiRotClock
		'
		Me.mmiRotClock.Index = 5
		Me.mmiRotClock.Text = "Rotate +90 deg"
		'
		'mmiRotCounterClock
		'
		Me.mmiRotCounterClock.Index = 6
		Me.mmiRotCounterClock.Text = "Rotate -90 deg"
		'
		'mmiSep2
		'
		Me.mmiSep2.Index = 7
		Me.mmiSep2.Text = "-"
		'
		'mmiShowLayers
		'
		Me.mmiShowLayers.Index = 8
		Me.mmiShowLayers.Text = "Show layers"
		'
		'mmOptions
		'
		Me.mmOptions.Index = 2
		Me.mmOptions.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mmiShowToolBar, Me.mmiShowLayoutsBar, Me.mmiShowOptions, Me.mmiSep3, Me.mmiLoadConfig, Me.mmiSaveConfig})
		Me.mmOptions.Text = "Options"
		'
		'mmiShowToolBar
		'
		Me.mmiShowToolBar.Index = 0
		Me.mmiShowToolBar.Text = "Show/Hide toolbar"
		'
		'mmiShowLayoutsBar
		'
		Me.mmiShowLayoutsBar.Index = 1
		Me.mmiShowLayoutsBar.Text = "Show/Hide layouts toolbar"
		'
		'mmiShowOptions
		'
		Me.mmiShowOptions.Index = 2
		Me.mmiShowOptions.Text = "Show options dialog"
		'
		'mmiSep3
		'
		Me.mmiSep3.Index = 3
		Me.mmiSep3.Text = "-"
		'
		'mmiLoadConfig
		'
		Me.mmiLoadConfig.Index = 4
		Me.mmiLoadConfig.Text = "Load configuration"
		'
		'mmiSaveConfig
		'
		Me.mmiSaveConfig.Index = 5
		Me.mmiSaveConfig.Text = "Save configuration"
		'
		'mmAbout
		'
		Me.mmAbout.Index = 3
		Me.mmAbout.Text = "?"
		'
		'statusBar
		'
		Me.statusBar.Location = New System.Drawing.Point(0, 448)
		Me.statusBar.Name = "statusBar"
		Me.statusBar.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.sbpFileName, Me.sbpSize, Me.sbpCoords})
		Me.statusBar.Size = New System.Drawing.Size(822, 22)
		Me.statusBar.TabIndex = 3
		'
		'sbpFileName
		'
		Me.sbpFileName.Name = "sbpFileName"
		Me.sbpFileName.Width = 200
		'
		'sbpSize
		'
		Me.sbpSize.Name = "sbpSize"
		'
		'sbpCoords
		'
		Me.sbpCoords.Name = "sbpCoords"
		Me.sbpCoords.Width = 200
		'
		'progressBar
		'
		Me.progressBar.Location = New System.Drawing.Point(0, 528)
		Me.progressBar.Name = "progressBar"
		Me.progressBar.Size = New System.Drawing.Size(776, 23)
		Me.progressBar.TabIndex = 4
		Me.progressBar.Visible = False
		'
		'AxCADViewX1
		'
		Me.AxCADViewX1.Location = New System.Drawing.Point(0, 2)
		Me.AxCADViewX1.Name = "AxCADViewX1"
		Me.AxCADViewX1.OcxState = CType(resources.GetObject("AxCADViewX1.OcxState"), System.Windows.Forms.AxHost.State)
		Me.AxCADViewX1.Size = New System.Drawing.Size(786, 425)
		Me.AxCADViewX1.TabIndex = 5
		'
		'Form1
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(822, 470)
		Me.Controls.Add(Me.AxCADViewX1)
		Me.Controls.Add(Me.progressBar)
		Me.Controls.Add(Me.statusBar)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Location = New System.Drawing.Point(251, 252)
		Me.Menu = Me.MainMenu1
		Me.Name = "Form1"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "CADViewX Lite 7.2 demo for VB.NET"
		CType(Me.sbpFileName, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.sbpSize, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.sbpCoords, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.AxCADViewX1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub
End Class
