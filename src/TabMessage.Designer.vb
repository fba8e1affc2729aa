<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TabMessage
	Inherits System.Windows.Forms.UserControl

	'UserControl remplace la méthode Dispose pour nettoyer la liste des composants.
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing AndAlso components IsNot Nothing Then
			components.Dispose()
		End If
		MyBase.Dispose(disposing)
	End Sub

	Friend WithEvents Panel1 As System.Windows.Forms.Panel

	'Requise par le Concepteur Windows Form
	Private components As System.ComponentModel.IContainer
	Friend WithEvents ImageUtilList As System.Windows.Forms.ImageList
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents radMsgBox As System.Windows.Forms.RadioButton
	Friend WithEvents radTitleBar As System.Windows.Forms.RadioButton
	Friend WithEvents radStatusBar As System.Windows.Forms.RadioButton
	Friend WithEvents txtMessage As System.Windows.Forms.TextBox
	Friend WithEvents panType As System.Windows.Forms.Panel
	Friend WithEvents radLtrTypewritter As System.Windows.Forms.RadioButton
	Friend WithEvents radFlashing As System.Windows.Forms.RadioButton
	Friend WithEvents radPlainText As System.Windows.Forms.RadioButton
	Friend WithEvents radRtlSlide As System.Windows.Forms.RadioButton
	Friend WithEvents radBouncing As System.Windows.Forms.RadioButton
	Friend WithEvents radMarquee As System.Windows.Forms.RadioButton
	Friend WithEvents chkInitialyActive As System.Windows.Forms.CheckBox
	Friend WithEvents Label8 As System.Windows.Forms.Label
	Public WithEvents txtName As System.Windows.Forms.TextBox
	Friend WithEvents Label27 As System.Windows.Forms.Label
	Friend WithEvents LmShadowLine1 As LMUtilRes10.LMShadowLine
	Friend WithEvents LabelInitialState As System.Windows.Forms.Label
	Friend WithEvents LmShadowLine4 As LMUtilRes10.LMShadowLine
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents LmShadowLine2 As LMUtilRes10.LMShadowLine
	Friend WithEvents Label4 As System.Windows.Forms.Label
	Friend WithEvents LmShadowLine3 As LMUtilRes10.LMShadowLine
	Friend WithEvents Label5 As System.Windows.Forms.Label
	Friend WithEvents LmShadowLine5 As LMUtilRes10.LMShadowLine
	Friend WithEvents Label6 As System.Windows.Forms.Label
	Friend WithEvents Label7 As System.Windows.Forms.Label
	Friend WithEvents LmShadowLine6 As LMUtilRes10.LMShadowLine
	Friend WithEvents TrackBarSpeed As System.Windows.Forms.TrackBar
	Friend WithEvents panSpeed As System.Windows.Forms.Panel
	Friend WithEvents Label9 As System.Windows.Forms.Label
	Friend WithEvents Label10 As System.Windows.Forms.Label

	'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
	'Elle peut être modifiée à l'aide du Concepteur Windows Form. 
	'Ne la modifiez pas à l'aide de l'éditeur de code.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TabMessage))
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.LmShadowLine5 = New LMUtilRes10.LMShadowLine()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.LmShadowLine3 = New LMUtilRes10.LMShadowLine()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.LmShadowLine2 = New LMUtilRes10.LMShadowLine()
        Me.LabelInitialState = New System.Windows.Forms.Label()
        Me.LmShadowLine4 = New LMUtilRes10.LMShadowLine()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.LmShadowLine1 = New LMUtilRes10.LMShadowLine()
        Me.chkInitialyActive = New System.Windows.Forms.CheckBox()
        Me.txtMessage = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.radTitleBar = New System.Windows.Forms.RadioButton()
        Me.radMsgBox = New System.Windows.Forms.RadioButton()
        Me.radStatusBar = New System.Windows.Forms.RadioButton()
        Me.panType = New System.Windows.Forms.Panel()
        Me.radRtlSlide = New System.Windows.Forms.RadioButton()
        Me.radLtrTypewritter = New System.Windows.Forms.RadioButton()
        Me.radFlashing = New System.Windows.Forms.RadioButton()
        Me.radPlainText = New System.Windows.Forms.RadioButton()
        Me.radBouncing = New System.Windows.Forms.RadioButton()
        Me.radMarquee = New System.Windows.Forms.RadioButton()
        Me.LmShadowLine6 = New LMUtilRes10.LMShadowLine()
        Me.panSpeed = New System.Windows.Forms.Panel()
        Me.TrackBarSpeed = New System.Windows.Forms.TrackBar()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.ImageUtilList = New System.Windows.Forms.ImageList(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.panType.SuspendLayout()
        Me.panSpeed.SuspendLayout()
        CType(Me.TrackBarSpeed, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.Name = "Label10"
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'LmShadowLine5
        '
        resources.ApplyResources(Me.LmShadowLine5, "LmShadowLine5")
        Me.LmShadowLine5.Name = "LmShadowLine5"
        Me.LmShadowLine5.TabStop = False
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'LmShadowLine3
        '
        resources.ApplyResources(Me.LmShadowLine3, "LmShadowLine3")
        Me.LmShadowLine3.Name = "LmShadowLine3"
        Me.LmShadowLine3.TabStop = False
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'LmShadowLine2
        '
        resources.ApplyResources(Me.LmShadowLine2, "LmShadowLine2")
        Me.LmShadowLine2.Name = "LmShadowLine2"
        Me.LmShadowLine2.TabStop = False
        '
        'LabelInitialState
        '
        resources.ApplyResources(Me.LabelInitialState, "LabelInitialState")
        Me.LabelInitialState.Name = "LabelInitialState"
        '
        'LmShadowLine4
        '
        resources.ApplyResources(Me.LmShadowLine4, "LmShadowLine4")
        Me.LmShadowLine4.Name = "LmShadowLine4"
        Me.LmShadowLine4.TabStop = False
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        '
        'txtName
        '
        resources.ApplyResources(Me.txtName, "txtName")
        Me.txtName.Name = "txtName"
        '
        'Label27
        '
        resources.ApplyResources(Me.Label27, "Label27")
        Me.Label27.Name = "Label27"
        '
        'LmShadowLine1
        '
        resources.ApplyResources(Me.LmShadowLine1, "LmShadowLine1")
        Me.LmShadowLine1.Name = "LmShadowLine1"
        Me.LmShadowLine1.TabStop = False
        '
        'chkInitialyActive
        '
        resources.ApplyResources(Me.chkInitialyActive, "chkInitialyActive")
        Me.chkInitialyActive.Name = "chkInitialyActive"
        '
        'txtMessage
        '
        resources.ApplyResources(Me.txtMessage, "txtMessage")
        Me.txtMessage.Name = "txtMessage"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'radTitleBar
        '
        resources.ApplyResources(Me.radTitleBar, "radTitleBar")
        Me.radTitleBar.Name = "radTitleBar"
        '
        'radMsgBox
        '
        resources.ApplyResources(Me.radMsgBox, "radMsgBox")
        Me.radMsgBox.Name = "radMsgBox"
        '
        'radStatusBar
        '
        resources.ApplyResources(Me.radStatusBar, "radStatusBar")
        Me.radStatusBar.Name = "radStatusBar"
        '
        'panType
        '
        resources.ApplyResources(Me.panType, "panType")
        Me.panType.Controls.Add(Me.radRtlSlide)
        Me.panType.Controls.Add(Me.radLtrTypewritter)
        Me.panType.Controls.Add(Me.radFlashing)
        Me.panType.Controls.Add(Me.radPlainText)
        Me.panType.Controls.Add(Me.radBouncing)
        Me.panType.Controls.Add(Me.radMarquee)
        Me.panType.Name = "panType"
        '
        'radRtlSlide
        '
        resources.ApplyResources(Me.radRtlSlide, "radRtlSlide")
        Me.radRtlSlide.Name = "radRtlSlide"
        '
        'radLtrTypewritter
        '
        resources.ApplyResources(Me.radLtrTypewritter, "radLtrTypewritter")
        Me.radLtrTypewritter.Name = "radLtrTypewritter"
        '
        'radFlashing
        '
        resources.ApplyResources(Me.radFlashing, "radFlashing")
        Me.radFlashing.Name = "radFlashing"
        '
        'radPlainText
        '
        resources.ApplyResources(Me.radPlainText, "radPlainText")
        Me.radPlainText.Name = "radPlainText"
        '
        'radBouncing
        '
        resources.ApplyResources(Me.radBouncing, "radBouncing")
        Me.radBouncing.Name = "radBouncing"
        '
        'radMarquee
        '
        resources.ApplyResources(Me.radMarquee, "radMarquee")
        Me.radMarquee.Name = "radMarquee"
        '
        'LmShadowLine6
        '
        resources.ApplyResources(Me.LmShadowLine6, "LmShadowLine6")
        Me.LmShadowLine6.Name = "LmShadowLine6"
        Me.LmShadowLine6.TabStop = False
        '
        'panSpeed
        '
        resources.ApplyResources(Me.panSpeed, "panSpeed")
        Me.panSpeed.Controls.Add(Me.TrackBarSpeed)
        Me.panSpeed.Controls.Add(Me.Label7)
        Me.panSpeed.Controls.Add(Me.Label6)
        Me.panSpeed.Name = "panSpeed"
        '
        'TrackBarSpeed
        '
        resources.ApplyResources(Me.TrackBarSpeed, "TrackBarSpeed")
        Me.TrackBarSpeed.Maximum = 100
        Me.TrackBarSpeed.Name = "TrackBarSpeed"
        Me.TrackBarSpeed.TickFrequency = 5
        Me.TrackBarSpeed.TickStyle = System.Windows.Forms.TickStyle.None
        Me.TrackBarSpeed.Value = 50
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'ImageUtilList
        '
        Me.ImageUtilList.ImageStream = CType(resources.GetObject("ImageUtilList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageUtilList.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageUtilList.Images.SetKeyName(0, "")
        Me.ImageUtilList.Images.SetKeyName(1, "")
        Me.ImageUtilList.Images.SetKeyName(2, "")
        Me.ImageUtilList.Images.SetKeyName(3, "")
        Me.ImageUtilList.Images.SetKeyName(4, "")
        '
        'Panel1
        '
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Controls.Add(Me.txtName)
        Me.Panel1.Controls.Add(Me.LmShadowLine1)
        Me.Panel1.Controls.Add(Me.Label27)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Name = "Panel1"
        '
        'TabMessage
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.radTitleBar)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.panSpeed)
        Me.Controls.Add(Me.LmShadowLine5)
        Me.Controls.Add(Me.LmShadowLine6)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.panType)
        Me.Controls.Add(Me.LmShadowLine3)
        Me.Controls.Add(Me.radStatusBar)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.radMsgBox)
        Me.Controls.Add(Me.LmShadowLine2)
        Me.Controls.Add(Me.LabelInitialState)
        Me.Controls.Add(Me.LmShadowLine4)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtMessage)
        Me.Controls.Add(Me.chkInitialyActive)
        Me.Name = "TabMessage"
        Me.panType.ResumeLayout(False)
        Me.panType.PerformLayout()
        Me.panSpeed.ResumeLayout(False)
        Me.panSpeed.PerformLayout()
        CType(Me.TrackBarSpeed, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
