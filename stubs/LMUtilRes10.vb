' Stand-in for the host's utility controls (LMUtilRes10), and for the host's position tab that
' a plug-in's SetTabPosition fills.
Imports LMHypKernelWrp10

Namespace LMUtilRes10

    ''' <summary>A horizontal shadow line: a dark line with a light one under it.</summary>
    Public Class LMShadowLine
        Inherits Control

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            e.Graphics.DrawLine(SystemPens.ControlDark, 0, 0, Width, 0)
            e.Graphics.DrawLine(SystemPens.ControlLightLight, 0, 1, Width, 1)
        End Sub
    End Class

    ''' <summary>The host's position tab: keeps the object and the flags it is given.</summary>
    Public Class TabPosition
        Inherits UserControl

        Public m_object As CLMObject
        Public m_flags() As Boolean
        Private m_label As New Label With {.Dock = DockStyle.Fill}

        Public Sub New()
            Controls.Add(m_label)
        End Sub

        Public Sub InitTP(ByVal obj As CLMObject, ByVal ParamArray flags() As Boolean)
            m_object = obj
            m_flags = flags
            m_label.Text = obj.objectname & ": " & obj.w & " x " & obj.h
        End Sub
    End Class

End Namespace
