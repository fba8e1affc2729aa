Imports System.ComponentModel
Imports LMHypKernelWrp10

''' <summary>The rules and error paths that the jobs rest on.</summary>
Public Class RuleTests

    <Fact>
    Public Sub SaveAndLoad_NullMarksEmptyText_AndBadNumbersFailTheLoad()
        Dim msg As OBJMsg = JobTests.NewElement()
        Dim path As String = JobTests.SaveToFile(msg)
        ' An empty message is saved as the line NULL, followed by target, animation type and
        ' speed, one per line.
        Assert.Equal({"NULL", "0", "0", "100"}, File.ReadAllLines(path))

        ' A message that is literally NULL saves the same way as an empty one, so it loads back as
        ' "". It also overwrites the "old" text already present.
        msg.m_Message = "NULL"
        Dim loaded As OBJMsg = JobTests.NewElement()
        loaded.m_Message = "old"
        Assert.True(JobTests.LoadFromFile(loaded, JobTests.SaveToFile(msg)))
        Assert.Equal("", loaded.m_Message)

        ' A target that is not a number makes Load return False. A two-line file does the same:
        ' the KernFileIO shown throws past the end of the file, yet Load returns False rather than
        ' letting that escape.
        File.WriteAllLines(path, {"Hi", "x", "0", "100"})
        Assert.False(JobTests.LoadFromFile(loaded, path))
        File.WriteAllLines(path, {"Hi", "1"})
        Assert.False(JobTests.LoadFromFile(loaded, path))
    End Sub

    <Fact>
    Public Sub ExportToDHTML_EscapesTheTextForScript()
        Dim msg As OBJMsg = JobTests.NewElement()
        ' With the element hidden, the visibility field becomes false.
        msg.m_objectwrp.IsInitialyVisible = False
        Dim path As String = System.IO.Path.GetTempFileName()
        Using fio As New KernFileIO.KernFileIO(path, True)
            msg.m_Message = "a""b\c'd<e>&" & vbCrLf & vbTab & ChrW(1) & ChrW(&H2028)
            msg.ExportToDHTML(fio, "", "id,x")
            msg.m_Message = ""
            msg.ExportToDHTML(fio, "", "id,x")
        End Using
        Assert.Equal({"LMObjects[objindex++] = LMMessage(id,false,""a\""b\\c\'d\u003ce\u003e\u0026\r\n\t\u0001\u2028"",0,100,0);",
                      "LMObjects[objindex++] = LMMessage(id,false,"""",0,100,0);"}, File.ReadAllLines(path))
    End Sub

    <Fact>
    Public Sub PropertyGrid_AnimationListAndReadOnlyFollowTargetAndAnimation()
        Dim msg As OBJMsg = JobTests.NewElement()
        Dim propclass As MessagePropertyClass = CType(msg.GetPropertyClass(), MessagePropertyClass)
        ' These descriptors come through the class's ICustomTypeDescriptor, so their IsReadOnly
        ' follows the element's target and animation type.
        Dim props As PropertyDescriptorCollection = TypeDescriptor.GetProperties(propclass)
        ' A message created later keeps its own settings apart from this grid.
        Dim later As OBJMsg = JobTests.NewElement() : later.m_Target = 2
        Assert.False(props("AnimationType").IsReadOnly)

        ' Message box (target 2) cuts the animation list to three and locks both AnimationType and
        ' Speed.
        props("Target").SetValue(propclass, "Message box")
        Assert.Equal({"Plain text", "Bouncing", "Flashing"}, propclass.m_animTypeChoice)
        Assert.True(props("AnimationType").IsReadOnly)
        Assert.True(props("Speed").IsReadOnly)
        Assert.False(props("Target").IsReadOnly)

        ' Status bar brings back the six codes 0 to 5. Speed stays locked while the animation type
        ' is 0, until Bouncing (code 1) unlocks it.
        props("Target").SetValue(propclass, "Status bar")
        Assert.Equal({"0", "1", "2", "3", "4", "5"}, propclass.m_animTypeIdx)
        Assert.False(props("AnimationType").IsReadOnly)
        Assert.True(props("Speed").IsReadOnly)
        props("AnimationType").SetValue(propclass, "Bouncing")
        Assert.False(props("Speed").IsReadOnly)
        Assert.Equal({0, 1, 2}, {msg.m_Target, msg.m_AnimationType, later.m_Target})
    End Sub

    <Fact>
    Public Sub PropertiesTab_PanelsAreEnabledByTargetAndAnimation()
        ' With target 0 and animation 0, only the type panel is enabled. Flashing enables both
        ' panels, and the message box disables both, matching the grid's read-only rules.
        Dim tab As TabMessage = JobTests.ShowTab(JobTests.NewElement("context"))
        Dim panType As Panel = JobTests.Find(Of Panel)(tab, "panType")
        Dim panSpeed As Panel = JobTests.Find(Of Panel)(tab, "panSpeed")
        Assert.Equal({True, False}, {panType.Enabled, panSpeed.Enabled})

        JobTests.Find(Of RadioButton)(tab, "radFlashing").Checked = True
        Assert.Equal({True, True}, {panType.Enabled, panSpeed.Enabled})
        JobTests.Find(Of RadioButton)(tab, "radMsgBox").Checked = True
        Assert.Equal({False, False}, {panType.Enabled, panSpeed.Enabled})
    End Sub

    <Fact>
    Public Sub PropertiesTab_EscapeRestoresText_AndUnchangedValuesPushNoUndo()
        Dim msg As OBJMsg = JobTests.NewElement("escape")
        msg.m_Message = "Stored"
        msg.m_Speed = 250
        Dim tab As TabMessage = JobTests.ShowTab(msg)
        Dim undo As Stack(Of CLMObject) = JobTests.UndoStack(msg)

        Dim txt As TextBox = JobTests.Find(Of TextBox)(tab, "txtMessage")
        txt.Text = "Typed"
        ' Escape restores the stored text and puts the caret after its six characters. Enter and
        ' the bar losing focus then write unchanged values, which pushes no undo.
        JobTests.Raise(txt, "OnKeyUp", New KeyEventArgs(Keys.Escape))
        Assert.Equal("Stored", txt.Text)
        Assert.Equal(6, txt.SelectionStart)
        JobTests.Raise(txt, "OnKeyUp", New KeyEventArgs(Keys.Enter))
        JobTests.Raise(JobTests.Find(Of TrackBar)(tab, "TrackBarSpeed"), "OnLostFocus", EventArgs.Empty)
        Assert.Equal({"Stored", "250"}, {msg.m_Message, CStr(msg.m_Speed)})
        Assert.Empty(undo)
    End Sub

    <Fact>
    Public Sub PropertiesTab_SecondElementOfTheDllReusesTheTabWithoutUndo()
        Dim first As OBJMsg = JobTests.NewElement("cache")
        Dim tab As TabMessage = JobTests.ShowTab(first)

        Dim second As OBJMsg = JobTests.NewElement("cache")
        second.m_Message = "Second" : second.m_Target = 2 : second.m_AnimationType = 1
        second.m_objectwrp.IsInitialyVisible = False
        ' The same dllname returns the same cached tab. Showing it for the second element reloads
        ' every control from that element without writing to the first or pushing undo.
        Assert.Same(tab, JobTests.ShowTab(second))
        Assert.Equal("Second", JobTests.Find(Of TextBox)(tab, "txtMessage").Text)
        Assert.True(JobTests.Find(Of RadioButton)(tab, "radMsgBox").Checked)
        Assert.True(JobTests.Find(Of RadioButton)(tab, "radBouncing").Checked)
        Assert.False(JobTests.Find(Of CheckBox)(tab, "chkInitialyActive").Checked)
        Assert.Empty(JobTests.UndoStack(first))
        Assert.Equal({0, 0}, {first.m_Target, first.m_AnimationType})

        ' After the reload, the tab's edits reach only the element shown last.
        JobTests.Find(Of RadioButton)(tab, "radTitleBar").Checked = True
        Assert.Equal({0, 1}, {first.m_Target, second.m_Target})
    End Sub
End Class
