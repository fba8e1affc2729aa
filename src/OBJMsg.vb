' Manages a message object inside the editor: it keeps the text, target, animation code and speed,
' and stores and exports them. Init must run first, because it binds the kernel wrapper that the
' other members reach through m_objectwrp, builds the property class and adds two actions. Save
' and Load write and read the four fields as strings in the same fixed order. ExportToDHTML writes
' one script call that passes those fields, with the message escaped for use inside a
' double-quoted string.
Imports System.Reflection
Imports System.Resources
Imports System.Drawing
Imports System.Windows.Forms

Public Class OBJMsg
    Inherits KernelManageObject.CLMManageObject

    Private m_kernel As LMHypKernelWrp10.CLMKernel

    ''' <summary>
    ''' The grid-facing wrapper, created in Init and returned by GetPropertyClass.
    ''' </summary>
    Public m_netcomclass As MessagePropertyClass

    Public m_Message As String = ""
    Public m_Speed As Integer = 100
    ''' <summary>
    ''' Index into MessagePropertyClass.m_TargetChoice; 2 narrows the animation list.
    ''' </summary>
    Public m_Target As Integer = 0
    Public m_AnimationType As Integer = 0
    Public m_bmpDraw As Bitmap
    Public m_bmpThumbnail As Bitmap

    Private m_ResMan As New ResourceManager("LMMsg.strings", Me.GetType().Assembly)

    Private Sub AddActions()
        Dim action_tab() As String
        Dim desc_tab() As String
        ' Reads the actions already on the object so that the two new ones are appended rather
        ' than replacing them.
        m_objectwrp.GetActionsName(action_tab)
        m_objectwrp.GetActionsDescription(desc_tab)

        Dim nbaction As Integer = action_tab.Count()
        ' Grows both arrays by two. With 3 existing actions, the upper bound becomes 4, and the
        ' new entries go to slots 3 and 4.
        ReDim Preserve action_tab(nbaction + 1)
        ReDim Preserve desc_tab(nbaction + 1)

        action_tab(nbaction) = "Activate();"
        desc_tab(nbaction) = m_ResMan.GetString("RES_ACTIVATED")
        action_tab(nbaction + 1) = "Deactivate();"
        desc_tab(nbaction + 1) = m_ResMan.GetString("RES_DEACTIVATED")

        m_objectwrp.SetActionsNameDescription(action_tab, desc_tab)
    End Sub

    Public Overrides Sub Init(ByVal objet As Object)
        ' Must be set before any use of m_objectwrp, which only casts this field.
        m_privateobjectwrp = objet
        m_objectwrp.GetKernel(m_kernel)

        ' The property class reads m_Target while building its animation list, so it sees the
        ' field's default 0 here.
        m_netcomclass = New MessagePropertyClass(m_objectwrp, Me)

        m_bmpDraw = CType(m_ResMan.GetObject("ImageDraw"), Bitmap)
        m_bmpThumbnail = CType(m_ResMan.GetObject("ImageThumbnail"), Bitmap)
        ' Magenta pixels in the thumbnail become transparent.
        m_bmpThumbnail.MakeTransparent(Color.Magenta)

        AddActions()

        IsVirtual = True
    End Sub

    Public Overrides ReadOnly Property ObjectName() As String
        Get
            ' Before Init there is no wrapper, so the name is empty.
            If m_objectwrp Is Nothing Then
                Return ""
            Else
                Return m_objectwrp.objectname
            End If
        End Get
    End Property

    Public ReadOnly Property m_objectwrp() As LMHypKernelWrp10.CLMObject
        Get
            Return CType(m_privateobjectwrp, LMHypKernelWrp10.CLMObject)
        End Get
    End Property

    Public Overrides Function Load(ByVal fio As KernFileIO.KernFileIO) As Boolean
        Dim buff As String = ""

        Try
            fio.LoadStringW(m_Message)
            ' Save writes "NULL" for an empty message; the two steps mirror each other.
            If m_Message = "NULL" Then
                m_Message = ""
            End If

            fio.LoadStringW(buff)
            ' Any read or conversion failure goes to the Catch and returns False; fields read
            ' before the failure keep their new values.
            m_Target = CInt(buff)

            fio.LoadStringW(buff)
            m_AnimationType = CInt(buff)

            fio.LoadStringW(buff)
            m_Speed = CInt(buff)
        Catch
            Return False
        End Try

        Return True
    End Function

    Public Overrides Function SetPageMarkerTag() As String
        Return "MESSAGE {"
    End Function

    Public Overrides Function Save(ByVal fio As KernFileIO.KernFileIO) As Boolean
        Dim buff As String = m_Message
        If buff = "" Then
            buff = "NULL"
        End If
        ' Field order must match Load: message, target, animation type, speed.
        fio.WriteString(buff)

        fio.WriteString(CStr(m_Target))
        fio.WriteString(CStr(m_AnimationType))
        fio.WriteString(CStr(m_Speed))

        Return True
    End Function

    Public Overrides Sub Draw(ByVal graf As System.Drawing.Graphics, _
                            ByVal xi As Integer, ByVal yi As Integer, _
                            ByVal wi As Integer, ByVal hi As Integer)
        graf.FillRectangle(Brushes.LightGray, xi, yi, wi, hi)

        ' The image is centred in the object's own size, not in wi and hi. With w = 49 and a
        ' 32-pixel-wide image, the offset is 17 / 2 + 0.5 = 9.
        Dim middleX As Integer = (m_objectwrp.w - m_bmpDraw.Width) / 2 + 0.5
        Dim middleY As Integer = (m_objectwrp.h - m_bmpDraw.Height) / 2 + 0.5

        graf.DrawImage(m_bmpDraw, xi + middleX, yi + middleY)
    End Sub

    Public Overrides Sub DrawThumbnail(ByVal graf As System.Drawing.Graphics, _
                                     ByVal wi As Integer, ByVal hi As Integer)
        graf.DrawImage(m_bmpThumbnail, 0, 0, wi, hi)
    End Sub

    Public Overrides Function ExportToDHTML(ByVal fio As KernFileIO.KernFileIO, ByVal userid As String, ByVal strBaseParam As String) As Boolean
        Dim tabparam() As String = LMWebCreatorKernelRes10.VBHelpers.LMSplitString(strBaseParam, ",")

        Dim bstrinitstartvisible As String = tabparam(1)
        ' The visibility flag written out comes from the object, not from the second parameter.
        If m_objectwrp.IsInitialyVisible Then
            bstrinitstartvisible = "true"
        Else
            bstrinitstartvisible = "false"
        End If

        ' Writes, for example, LMObjects[objindex++] = LMMessage(id,true,"Hi",0,100,1); with the
        ' first parameter as the id.
        fio.WriteString("LMObjects[objindex++] = LMMessage(" & tabparam(0) & "," & _
                            bstrinitstartvisible & ",""" & _
                            EncodeJsString(m_Message) & """," & _
                            m_Target & "," & _
                            m_Speed & "," & _
                            m_AnimationType & ");")
        Return True
    End Function

    Private Shared Function EncodeJsString(ByVal value As String) As String
        If String.IsNullOrEmpty(value) Then
            Return ""
        End If

        Dim sb As New System.Text.StringBuilder(value.Length)
        For Each c As Char In value
            Select Case c
                Case "\"c
                    sb.Append("\\")
                Case """"c
                    sb.Append("\""")
                Case "'"c
                    sb.Append("\'")
                Case ControlChars.Cr
                    sb.Append("\r")
                Case ControlChars.Lf
                    sb.Append("\n")
                Case ControlChars.Tab
                    sb.Append("\t")
                Case "<"c, ">"c, "&"c, ChrW(&H2028), ChrW(&H2029)
                    sb.Append("\u" & AscW(c).ToString("x4"))
                Case Else
                    If AscW(c) < &H20 Then
                        sb.Append("\u" & AscW(c).ToString("x4"))
                    Else
                        sb.Append(c)
                    End If
            End Select
        Next
        Return sb.ToString()
    End Function

    Public Overrides Function GetPresetName() As String
        Return m_ResMan.GetString("RES_ABRVNAME")
    End Function

    Public Overrides Function GetPropertyClass() As Object
        Return m_netcomclass
    End Function

    Public Overrides Sub ShowTabElement(ByVal tab As System.Windows.Forms.TabPage)
        Dim tabelem As TabMessage
        ' One tab control is cached per DLL name; later calls reuse it and Reset rebinds it to
        ' this object.
        If m_tabelems.ContainsKey(m_objectwrp.dllname) = False Then
            tabelem = New TabMessage(Me, m_objectwrp)
            tabelem.BackColor = Color.FromKnownColor(KnownColor.Control)
            tabelem.ForeColor = Color.FromKnownColor(KnownColor.WindowText)
            tabelem.Init()

            m_tabelems.Add(m_objectwrp.dllname, tabelem)
        Else
            tabelem = CType(m_tabelems(m_objectwrp.dllname), TabMessage)
            tabelem.Reset(Me, m_objectwrp)
        End If

        tab.Controls.Add(tabelem)
    End Sub

    Public Overrides Sub CopyFrom(ByVal obj As KernelManageObject.CLMManageObject)
        ' Throws if obj is not an OBJMsg; only the four data fields are copied, not the bitmaps or
        ' the property class.
        Dim messagemgr As OBJMsg = CType(obj, OBJMsg)
        m_Message = messagemgr.m_Message
        m_Target = messagemgr.m_Target
        m_AnimationType = messagemgr.m_AnimationType
        m_Speed = messagemgr.m_Speed
    End Sub

    Public Overrides Sub GetDefaultWH(ByRef w As Integer, ByRef h As Integer)
        w = 48
        h = 48
    End Sub

    Public Overrides Sub GetAnchorFlags(ByRef bMove As Boolean, ByRef bForceProportional As Boolean, _
                                      ByRef bLeft As Boolean, ByRef bTop As Boolean, _
                                      ByRef bRight As Boolean, ByRef bBottom As Boolean)
        ' The object can be moved but is anchored to no edge and is not forced to keep its
        ' proportions.
        bMove = True
        bForceProportional = False
        bLeft = False
        bTop = False
        bRight = False
        bBottom = False
    End Sub

    Public Overrides Sub SetTabPosition(ByVal tab As Object)
        ' tab is typed Object, so InitTP and Visible are resolved at run time.
        tab.InitTP(m_objectwrp, False, False, False, False, False, False, False, False, True)
        tab.Visible = True
    End Sub
End Class
