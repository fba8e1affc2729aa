' A short host for LMMsg: it creates one message element, loads it from a page file, shows its
' properties tab, property grid and drawing, and saves and exports it when the window closes.
Imports LMHypKernelWrp10
Imports LMMsg

Module Program
    Sub Main(ByVal args() As String)
        ' With no argument the page file is page.txt in the working directory. It is read only if
        ' it exists, but the FormClosed handler writes it in every case, so the first run creates
        ' it.
        Dim page As String = If(args.Length > 0, args(0), "page.txt")

        Dim kernel As New CLMKernel()
        Dim obj As New CLMObject(kernel) With {.objectname = "Message1", .dllname = "LMMsg"}
        Dim msg As New OBJMsg()
        ' GetDefaultWH fills obj.w and obj.h before Init (48 x 48 in the tests), so the paint
        ' handler and the position tab both read that size.
        msg.GetDefaultWH(obj.w, obj.h)
        msg.Init(obj)

        If File.Exists(page) Then
            Using fio As New KernFileIO.KernFileIO(page, False)
                Dim line As String = ""
                ' Lines before the element's marker tag ("MESSAGE {" in the tests) are skipped, so
                ' Load starts on the first line after it. With the KernFileIO shown, a file
                ' without that line throws EndOfStreamException instead of ending this loop.
                Do
                    fio.LoadStringW(line)
                Loop Until line = msg.SetPageMarkerTag()
                ' A failed load only prints a message; the window still opens.
                If Not msg.Load(fio) Then Console.WriteLine("Load failed: " & page)
            End Using
        End If

        Dim form As New Form With {.Text = "LMMsg - " & page, .ClientSize = New Size(760, 560)}
        Dim tabs As New TabControl With {.Dock = DockStyle.Left, .Width = 320}
        Dim tabMessage As New TabPage("Message") With {.AutoScroll = True}
        Dim tabPosition As New TabPage("Position")
        tabs.TabPages.AddRange({tabMessage, tabPosition})
        msg.ShowTabElement(tabMessage)
        Dim position As New LMUtilRes10.TabPosition With {.Dock = DockStyle.Fill}
        tabPosition.Controls.Add(position)
        msg.SetTabPosition(position)

        Dim grid As New PropertyGrid With {.Dock = DockStyle.Fill, .SelectedObject = msg.GetPropertyClass()}
        Dim canvas As New Panel With {.Dock = DockStyle.Bottom, .Height = 120}
        AddHandler canvas.Paint, Sub(s, e)
                                     msg.Draw(e.Graphics, 10, 10, obj.w, obj.h)
                                     ' The 33 x 33 rectangle at (79,9) covers pixels 79 to 112.
                                     ' That leaves one pixel of frame round the 32 x 32 thumbnail,
                                     ' which covers 80 to 111.
                                     e.Graphics.DrawRectangle(Pens.Black, 79, 9, 33, 33)
                                     ' The translate comes after Draw, so only the thumbnail is
                                     ' shifted. DrawThumbnail takes no position, so the translate
                                     ' is what places it.
                                     e.Graphics.TranslateTransform(80, 10)
                                     msg.DrawThumbnail(e.Graphics, 32, 32)
                                 End Sub
        ' Each side shows the other's edits when it is entered; the canvas is repainted after each.
        AddHandler grid.PropertyValueChanged, Sub() canvas.Invalidate()
        AddHandler grid.Enter, Sub()
                                   grid.Refresh()
                                   canvas.Invalidate()
                               End Sub
        AddHandler tabs.Enter, Sub()
                                   msg.ShowTabElement(tabMessage)
                                   canvas.Invalidate()
                               End Sub
        ' Docking runs from the last control in the collection back to the first. Tabs takes the
        ' left, canvas the bottom of what is left, and grid fills the rest.
        form.Controls.AddRange({grid, canvas, tabs})

        AddHandler form.FormClosed, Sub()
                                        ' Opening with True rewrites the page as marker tag, saved
                                        ' lines and "}", the same marker the loading loop searches
                                        ' for.
                                        Using fio As New KernFileIO.KernFileIO(page, True)
                                            fio.WriteString(msg.SetPageMarkerTag())
                                            msg.Save(fio)
                                            fio.WriteString("}")
                                        End Using
                                        ' The export goes beside the page with a .js extension. In
                                        ' the tests, the part of the third argument after the
                                        ' comma is replaced by the element's visibility.
                                        Using fio As New KernFileIO.KernFileIO(Path.ChangeExtension(page, ".js"), True)
                                            msg.ExportToDHTML(fio, "", obj.objectname & ",true")
                                        End Using
                                    End Sub
        ' Application.Run blocks until the form closes, so the save and export run before Main
        ' returns.
        Application.Run(form)
    End Sub
End Module
