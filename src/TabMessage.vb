' A user control that edits a message object: its name, text, speed, display target, animation
' type and whether it starts visible. The constructor stores the message and its wrapper object
' and gets the kernel from the wrapper. Init copies the stored values into the controls once and
' then sets m_blnInitDone, and every change handler checks that flag so the filling is not
' recorded as an edit. Each edit pushes an undo entry for the wrapper through the kernel before
' the new value is written. CheckControlContext enables or disables the animation and speed panels
' according to the selected target and type.
Imports LMHypKernelWrp10
Imports KernelManageObject
Imports LMObjectsInterface
Partial Public Class TabMessage
	Inherits System.Windows.Forms.UserControl

#Region " Variables "
    Public m_objwrp As CLMObject
    Public m_message As OBJMsg
    Public m_kernel As CLMKernel
    Public lang As String
    Public slang As String
    Private ResMan As System.Resources.ResourceManager
	''' <summary>
	''' False until Init has filled the controls; handlers exit while it is false, so setting radio
	''' buttons and the checkbox in code neither pushes undo entries nor writes values back.
	''' </summary>
	Private m_blnInitDone As Boolean
#End Region

#Region " Manage init and reset "
    Public Sub New(ByVal objmanage As OBJMsg, ByVal obj As CLMObject)
        InitializeComponent()
        m_message = objmanage
        m_objwrp = obj
        ' GetKernel fills m_kernel through its argument; every handler uses this kernel for undo.
        m_objwrp.GetKernel(m_kernel)
    End Sub
	Public Sub Init()
		'according to Reset method, it could not been triggered by reset, we need to set to false
		If m_blnInitDone Then Exit Sub
		FillMessageTab()
		CheckControlContext()
		' Set only after filling, so CheckedChanged events raised by FillMessageTab are ignored.
		m_blnInitDone = True
	End Sub
    Public Sub Reset(ByVal objmanage As OBJMsg, ByVal obj As CLMObject)
        ' Clearing the flag makes Init refill rather than exit early, and keeps handlers silent
        ' while the controls are updated for the new message.
        m_blnInitDone = False
        m_message = objmanage
        m_objwrp = obj
        Init()
    End Sub
    Private Sub FillMessageTab()
        txtName.Text = m_message.ObjectName
        txtMessage.Text = m_message.m_Message
        ' The slider runs opposite to the stored speed: a stored 300 gives 100 - 30 = 70, and
        ' TrackBarSpeed_LostFocus turns 70 back into (100 - 70) * 10 = 300. The division yields a
        ' Double, which is rounded when assigned to the Integer Value.
        TrackBarSpeed.Value = 100 - (m_message.m_Speed / 10)

        ' Target codes are 0 status bar, 1 title bar, 2 message box; any other value leaves the
        ' radio buttons as they were.
        Select Case m_message.m_Target
            Case 0
                radStatusBar.Checked = True
            Case 1
                radTitleBar.Checked = True
            Case 2
                radMsgBox.Checked = True
        End Select

        ' Animation codes 0 to 5 map to the six type buttons; other values select none.
        Select Case m_message.m_AnimationType
            Case 0
                radPlainText.Checked = True
            Case 1
                radBouncing.Checked = True
            Case 2
                radFlashing.Checked = True
            Case 3
                radMarquee.Checked = True
            Case 4
                radRtlSlide.Checked = True
            Case 5
                radLtrTypewritter.Checked = True
        End Select

        If (m_objwrp.IsInitialyVisible = True) Then
            chkInitialyActive.Checked = True
        Else
            chkInitialyActive.Checked = False
        End If

    End Sub

    ''' <summary>
    ''' A message box target disables the whole type panel, and the speed panel is disabled for a
    ''' message box target or plain text type.
    ''' </summary>
    Public Sub CheckControlContext()

        If radMsgBox.Checked Then
            panType.Enabled = False
        Else
            panType.Enabled = True
        End If

        If radMsgBox.Checked Or radPlainText.Checked Then
            panSpeed.Enabled = False
        Else
            panSpeed.Enabled = True
        End If

    End Sub

#End Region

#Region " Target "

    Private Sub radMsgBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radMsgBox.CheckedChanged
		'according to Reset method, it could not been triggered by reset, we need to set to false
		If Not m_blnInitDone OrElse Not radMsgBox.Checked Then Exit Sub
        ' The undo entry is pushed before m_Target changes.
        m_kernel.PushUndoModifyObject(m_objwrp, False)
        CheckControlContext()
        m_message.m_Target = 2
    End Sub

    Private Sub radTitleBar_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radTitleBar.CheckedChanged
		'according to Reset method, it could not been triggered by reset, we need to set to false
		If Not m_blnInitDone OrElse Not radTitleBar.Checked Then Exit Sub
        m_kernel.PushUndoModifyObject(m_objwrp, False)
        CheckControlContext()
        m_message.m_Target = 1
    End Sub

    Private Sub radStatusBar_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radStatusBar.CheckedChanged
		'according to Reset method, it could not been triggered by reset, we need to set to false
		If Not m_blnInitDone OrElse Not radStatusBar.Checked Then Exit Sub
        m_kernel.PushUndoModifyObject(m_objwrp, False)
        CheckControlContext()
        m_message.m_Target = 0
    End Sub

#End Region

#Region " Type "

    Private Sub radPlainText_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radPlainText.CheckedChanged
		If Not m_blnInitDone OrElse Not radPlainText.Checked Then Exit Sub
        m_kernel.PushUndoModifyObject(m_objwrp, False)
        ' Rerun because choosing plain text disables the speed panel and other types enable it.
        CheckControlContext()
        m_message.m_AnimationType = 0
    End Sub

    Private Sub radBouncing_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radBouncing.CheckedChanged
		If Not m_blnInitDone OrElse Not radBouncing.Checked Then Exit Sub
        m_kernel.PushUndoModifyObject(m_objwrp, False)
        CheckControlContext()
        m_message.m_AnimationType = 1
    End Sub

    Private Sub radFlashing_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radFlashing.CheckedChanged
		If Not m_blnInitDone OrElse Not radFlashing.Checked Then Exit Sub
        m_kernel.PushUndoModifyObject(m_objwrp, False)
        CheckControlContext()
        m_message.m_AnimationType = 2
    End Sub

    Private Sub radMarquee_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radMarquee.CheckedChanged
		If Not m_blnInitDone OrElse Not radMarquee.Checked Then Exit Sub
        m_kernel.PushUndoModifyObject(m_objwrp, False)
        CheckControlContext()
        m_message.m_AnimationType = 3
    End Sub

    Private Sub radRtlSlide_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radRtlSlide.CheckedChanged
		If Not m_blnInitDone OrElse Not radRtlSlide.Checked Then Exit Sub
        m_kernel.PushUndoModifyObject(m_objwrp, False)
        CheckControlContext()
        m_message.m_AnimationType = 4
    End Sub

    Private Sub radLtrTypewritter_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radLtrTypewritter.CheckedChanged
		If Not m_blnInitDone OrElse Not radLtrTypewritter.Checked Then Exit Sub
        m_kernel.PushUndoModifyObject(m_objwrp, False)
        CheckControlContext()
        m_message.m_AnimationType = 5
    End Sub

#End Region

#Region " Message "

    Private Sub txtMessage_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMessage.KeyUp
        ' Enter commits through the lost-focus handler; Escape discards the typing by restoring
        ' the stored text and putting the caret at the end.
        If e.KeyCode = Keys.Enter Then
            txtMessage_LostFocus(Nothing, Nothing)
        End If
        If e.KeyCode = Keys.Escape Then
            txtMessage.Text = m_message.m_Message
            txtMessage.SelectionStart = txtMessage.Text.Length
        End If
    End Sub

    Private Sub txtMessage_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMessage.LostFocus
        Try
            ' Unchanged text returns early, so merely leaving the box adds no undo entry.
            If (m_message.m_Message = txtMessage.Text) Then Exit Sub

            m_kernel.PushUndoModifyObject(m_objwrp, False)
            m_message.m_Message = txtMessage.Text
        Catch
        End Try
    End Sub

#End Region

#Region " InitialyActive "

    Private Sub chkInitialyActive_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkInitialyActive.CheckedChanged
		'according to Reset method, it could not been triggered by reset, we need to set to false
		If Not m_blnInitDone Then Exit Sub

        m_kernel.PushUndoModifyObject(m_objwrp, False)

        ' The flag lives on the wrapper object, not on the message.
        If chkInitialyActive.Checked = True Then
            m_objwrp.IsInitialyVisible = True
        Else
            m_objwrp.IsInitialyVisible = False
        End If

    End Sub

#End Region

#Region " speed "

    ''' <summary>
    ''' Speed is committed only when the slider loses focus, not on each movement.
    ''' </summary>
    Private Sub TrackBarSpeed_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrackBarSpeed.LostFocus
		'according to Reset method, it could not been triggered by reset, we need to set to false
		If Not m_blnInitDone Then Exit Sub

		Try

            ' Slider 100 gives speed 0 and slider 0 gives 1000.
            Dim newspeed As Integer = (100 - TrackBarSpeed.Value) * 10
            ' An unchanged speed returns early, so no undo entry is pushed.
            If (m_message.m_Speed = newspeed) Then Exit Sub

            m_kernel.PushUndoModifyObject(m_objwrp, False)
            m_message.m_Speed = newspeed

        Catch ex As Exception

        End Try

    End Sub

#End Region

End Class
