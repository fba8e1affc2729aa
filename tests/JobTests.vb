Imports System.ComponentModel
Imports System.Reflection
Imports LMHypKernelWrp10

' The element's shared tab cache needs one test at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>One test for each job, through OBJMsg as the host uses it.</summary>
Public Class JobTests

    ''' <summary>
    ''' Each element gets its own CLMKernel, so undo stacks never mix between elements. The shared
    ''' tab cache is keyed by dllname, so tests that show a tab pass a name of their own to get a
    ''' tab no other test has filled.
    ''' </summary>
    Friend Shared Function NewElement(Optional ByVal dllname As String = "LMMsg", Optional ByVal actions() As String = Nothing) As OBJMsg
        Dim obj As New CLMObject(New CLMKernel()) With {.objectname = "Message1", .dllname = dllname, .w = 48, .h = 48}
        ' Names and descriptions get the same array, which is why the descriptions assertion
        ' expects the action names in its first two slots.
        If actions IsNot Nothing Then obj.SetActionsNameDescription(actions, actions)
        Dim msg As New OBJMsg()
        msg.Init(obj)
        Return msg
    End Function

    ''' <summary>
    ''' The kernel is taken from the element's own object wrapper, so this is the stack that this
    ''' element's edits push to.
    ''' </summary>
    Friend Shared Function UndoStack(ByVal msg As OBJMsg) As Stack(Of CLMObject)
        Dim kernel As CLMKernel = Nothing
        msg.m_objectwrp.GetKernel(kernel)
        Return kernel.UndoStack
    End Function

    Friend Shared Function SaveToFile(ByVal msg As OBJMsg) As String
        Dim path As String = System.IO.Path.GetTempFileName()
        Using fio As New KernFileIO.KernFileIO(path, True)
            ' No marker tag or closing brace is written, unlike the example host. LoadFromFile
            ' therefore hands Load the element's lines from the first one.
            msg.Save(fio)
        End Using
        Return path
    End Function

    Friend Shared Function LoadFromFile(ByVal msg As OBJMsg, ByVal path As String) As Boolean
        Using fio As New KernFileIO.KernFileIO(path, False)
            Return msg.Load(fio)
        End Using
    End Function

    Friend Shared Function ShowTab(ByVal msg As OBJMsg) As TabMessage
        Dim page As New TabPage()
        msg.ShowTabElement(page)
        ' ShowTabElement must put the TabMessage as the page's first control; anything else there
        ' makes this cast throw.
        Return CType(page.Controls(0), TabMessage)
    End Function

    Friend Shared Function Find(Of T As Control)(ByVal tab As TabMessage, ByVal name As String) As T
        ' Controls.Find searches nested controls by Name, and the first match is taken. A missing
        ' name gives an empty array, so indexing it throws.
        Return CType(tab.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>Raises a control's event as a key press or a focus change would.</summary>
    Friend Shared Sub Raise(ByVal ctl As Control, ByVal method As String, ByVal e As EventArgs)
        ' OnKeyUp and OnLostFocus are protected members of Control. Calling them through
        ' reflection fires the handlers that the tab attached, with no keyboard or real focus
        ' needed.
        GetType(Control).GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ctl, {e})
    End Sub

    <Fact>
    Public Sub Init_AppendsActionsAndDescribesTheElement()
        ' Init appends Activate(); and Deactivate(); after the two existing actions, giving four
        ' names. The two new entries get their own descriptions.
        Dim msg As OBJMsg = NewElement(actions:={"Show();", "Hide();"})
        Dim names() As String = Nothing, descriptions() As String = Nothing
        msg.m_objectwrp.GetActionsName(names)
        msg.m_objectwrp.GetActionsDescription(descriptions)
        Assert.Equal({"Show();", "Hide();", "Activate();", "Deactivate();"}, names)
        Assert.Equal({"Show();", "Hide();", "Activates the message", "Deactivates the message"}, descriptions)
        Assert.True(msg.IsVirtual)
        Assert.Equal("Message1", msg.ObjectName)
        Assert.Equal("Message", msg.GetPresetName())

        Dim w, h As Integer
        msg.GetDefaultWH(w, h)
        Assert.Equal({48, 48}, {w, h})
        ' Dim flags(5) makes six elements, 0 to 5, in the order bMove, bForceProportional, bLeft,
        ' bTop, bRight, bBottom. The expected values allow moving only.
        Dim flags(5) As Boolean
        msg.GetAnchorFlags(flags(0), flags(1), flags(2), flags(3), flags(4), flags(5))
        Assert.Equal({True, False, False, False, False, False}, flags)
        ' The position tab starts hidden so the test can see that SetTabPosition makes it visible.
        ' InitTP is expected to receive nine flags.
        Dim position As New LMUtilRes10.TabPosition With {.Visible = False}
        msg.SetTabPosition(position)
        Assert.Same(msg.m_objectwrp, position.m_object)
        Assert.Equal(9, position.m_flags.Length)
        Assert.True(position.Visible)
    End Sub

    <Fact>
    Public Sub SaveThenLoad_BringsTheSettingsBack()
        Dim msg As OBJMsg = NewElement()
        ' Every field is set away from its default (the defaults are "", 0, 0, 100), so a field
        ' that Load skipped would fail the check.
        msg.m_Message = "Hello" : msg.m_Target = 1 : msg.m_AnimationType = 3 : msg.m_Speed = 250
        Assert.Equal("MESSAGE {", msg.SetPageMarkerTag())

        Dim loaded As OBJMsg = NewElement()
        Assert.True(LoadFromFile(loaded, SaveToFile(msg)))
        Assert.Equal({"Hello", "1", "3", "250"}, {loaded.m_Message, CStr(loaded.m_Target), CStr(loaded.m_AnimationType), CStr(loaded.m_Speed)})
    End Sub

    <Fact>
    Public Sub Draw_PaintsGreyBoxWithImageCentred_AndThumbnailFillsItsSize()
        Dim msg As OBJMsg = NewElement()
        Dim bmp As New Bitmap(100, 100)
        Using g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.Black)
            msg.Draw(g, 10, 10, 48, 48)
        End Using
        ' The 32x32 image sits at (48 - 32) / 2 = 8 inside the 48x48 box.
        Assert.Equal(Color.LightGray.ToArgb(), bmp.GetPixel(17, 17).ToArgb())
        Assert.Equal(Color.White.ToArgb(), bmp.GetPixel(18, 18).ToArgb())
        ' The box covers 10 to 57 and the image covers 18 to 49. Each checked pixel sits just
        ' inside or just outside one of those edges: 17/18, 49 and 57/58.
        Assert.Equal(Color.White.ToArgb(), bmp.GetPixel(49, 49).ToArgb())
        Assert.Equal(Color.LightGray.ToArgb(), bmp.GetPixel(57, 57).ToArgb())
        Assert.Equal(Color.Black.ToArgb(), bmp.GetPixel(58, 58).ToArgb())

        Dim thumb As New Bitmap(64, 64)
        Using g As Graphics = Graphics.FromImage(thumb)
            g.Clear(Color.Black)
            msg.DrawThumbnail(g, 64, 64)
        End Using
        ' The thumbnail's magenta frame is transparent; its white middle is scaled to the size.
        Assert.Equal(Color.Black.ToArgb(), thumb.GetPixel(2, 2).ToArgb())
        Assert.Equal(Color.White.ToArgb(), thumb.GetPixel(12, 12).ToArgb())
        Assert.Equal(Color.White.ToArgb(), thumb.GetPixel(52, 52).ToArgb())
    End Sub

    <Fact>
    Public Sub ExportToDHTML_WritesTheMessageCall()
        Dim msg As OBJMsg = NewElement()
        msg.m_Message = "Hi" : msg.m_Target = 1 : msg.m_AnimationType = 2 : msg.m_Speed = 300
        Dim path As String = System.IO.Path.GetTempFileName()
        Using fio As New KernFileIO.KernFileIO(path, True)
            ' The output fields are name, visibility, quoted text, target, speed and animation
            ' type. So target 1, speed 300 and animation 2 come out as 1,300,2, and ",x" is
            ' replaced by true from IsInitialyVisible.
            Assert.True(msg.ExportToDHTML(fio, "", "Message1,x"))
        End Using
        Assert.Equal("LMObjects[objindex++] = LMMessage(Message1,true,""Hi"",1,300,2);", File.ReadAllText(path).TrimEnd())
    End Sub

    <Fact>
    Public Sub PropertiesTab_EditsReachTheElementWithUndo()
        ' A dllname of its own gives this test a tab that no other test has already filled.
        Dim msg As OBJMsg = NewElement("tab-edits")
        msg.m_Speed = 250
        Dim tab As TabMessage = ShowTab(msg)
        Dim undo As Stack(Of CLMObject) = UndoStack(msg)
        Assert.Equal("Message1", tab.txtName.Text)

        ' Checking a radio button writes its code at once: title bar gives target 1, marquee gives
        ' animation 3.
        Find(Of RadioButton)(tab, "radTitleBar").Checked = True
        Assert.Equal(1, msg.m_Target)
        Find(Of RadioButton)(tab, "radMarquee").Checked = True
        Assert.Equal(3, msg.m_AnimationType)

        Dim count As Integer = undo.Count
        Dim txt As TextBox = Find(Of TextBox)(tab, "txtMessage")
        txt.Text = "Hello"
        ' The typed text reaches m_Message only when Enter is released, and that pushes exactly
        ' one undo entry.
        Raise(txt, "OnKeyUp", New KeyEventArgs(Keys.Enter))
        Assert.Equal("Hello", msg.m_Message)
        Assert.Equal(count + 1, undo.Count)

        ' The bar shows m_Speed 250 as 75 and writes 40 back as 600.
        Dim bar As TrackBar = Find(Of TrackBar)(tab, "TrackBarSpeed")
        Assert.Equal(75, bar.Value)
        bar.Value = 40
        ' The speed is written when the bar loses focus, and this pushes the second undo entry.
        Raise(bar, "OnLostFocus", EventArgs.Empty)
        Assert.Equal(600, msg.m_Speed)
        Assert.Equal(count + 2, undo.Count)

        ' The check box writes IsInitialyVisible at once. The entry it pushes is the top of the
        ' stack, and that entry is this element's wrapper.
        Find(Of CheckBox)(tab, "chkInitialyActive").Checked = False
        Assert.False(msg.m_objectwrp.IsInitialyVisible)
        Assert.Equal(count + 3, undo.Count)
        Assert.Same(msg.m_objectwrp, undo.Peek())
    End Sub

    <Fact>
    Public Sub PropertyGrid_OffersListsAndWritesTheCodesWithUndo()
        Dim msg As OBJMsg = NewElement()
        Dim grid As New PropertyGrid With {.SelectedObject = msg.GetPropertyClass()}
        ' These are the selected item's siblings. Sorting the labels keeps the check independent
        ' of the grid's display order.
        Dim items As GridItemCollection = grid.SelectedGridItem.Parent.GridItems
        Assert.Equal({"AnimationType", "Speed", "Target"}, items.Cast(Of GridItem).Select(Function(i) i.Label).OrderBy(Function(s) s).ToArray())

        Dim target As GridItem = items("Target")
        ' The standard values are display names. Exclusive means the grid offers a closed list
        ' rather than free text.
        Dim choices As ICollection = target.PropertyDescriptor.Converter.GetStandardValues(CType(target, ITypeDescriptorContext))
        Assert.Equal({"Status bar", "Title bar", "Message box"}, choices.Cast(Of String).ToArray())
        Assert.True(target.PropertyDescriptor.Converter.GetStandardValuesExclusive(Nothing))

        Dim undo As Stack(Of CLMObject) = UndoStack(msg)
        ' SetValue takes a display name and stores its code: "Title bar" gives 1 and
        ' "Right-to-left slide" gives 4. GetValue turns the code back into the name. The kernel is
        ' fresh, so the two edits give exactly two entries.
        target.PropertyDescriptor.SetValue(msg.GetPropertyClass(), "Title bar")
        Assert.Equal(1, msg.m_Target)
        Dim anim As GridItem = items("AnimationType")
        anim.PropertyDescriptor.SetValue(msg.GetPropertyClass(), "Right-to-left slide")
        Assert.Equal(4, msg.m_AnimationType)
        Assert.Equal("Right-to-left slide", anim.PropertyDescriptor.GetValue(msg.GetPropertyClass()))
        Assert.Equal(2, undo.Count)
    End Sub

    <Fact>
    Public Sub CopyFrom_CopiesTheFourSettings()
        Dim source As OBJMsg = NewElement()
        ' Every field differs from its default, so each one shows whether it was copied.
        source.m_Message = "Copied" : source.m_Target = 2 : source.m_AnimationType = 5 : source.m_Speed = 40
        Dim copy As OBJMsg = NewElement()
        copy.CopyFrom(source)
        Assert.Equal({"Copied", "2", "5", "40"}, {copy.m_Message, CStr(copy.m_Target), CStr(copy.m_AnimationType), CStr(copy.m_Speed)})
    End Sub
End Class
