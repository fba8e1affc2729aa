' Stand-in for the host's kernel wrapper (LMHypKernelWrp10): a page object and the kernel that
' keeps its undo stack. Only the members that LMMsg calls.
Namespace LMHypKernelWrp10

    Public Class CLMKernel
        ''' <summary>The objects pushed for undo, the last one on top.</summary>
        Public ReadOnly UndoStack As New Stack(Of CLMObject)

        Public Sub PushUndoModifyObject(ByVal obj As CLMObject, ByVal flag As Boolean)
            UndoStack.Push(obj)
        End Sub
    End Class

    Public Class CLMObject
        Public objectname As String = ""
        Public dllname As String = ""
        Public w As Integer
        Public h As Integer
        Public IsInitialyVisible As Boolean = True

        Private m_kernel As CLMKernel
        Private m_names() As String = {}
        Private m_descriptions() As String = {}

        Public Sub New(ByVal kernel As CLMKernel)
            m_kernel = kernel
        End Sub

        Public Sub GetKernel(ByRef kernel As CLMKernel)
            kernel = m_kernel
        End Sub

        Public Sub GetActionsName(ByRef names() As String)
            names = CType(m_names.Clone(), String())
        End Sub

        Public Sub GetActionsDescription(ByRef descriptions() As String)
            descriptions = CType(m_descriptions.Clone(), String())
        End Sub

        Public Sub SetActionsNameDescription(ByVal names() As String, ByVal descriptions() As String)
            m_names = names
            m_descriptions = descriptions
        End Sub
    End Class

End Namespace
