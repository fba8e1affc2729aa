Imports LMWebCreatorKernelRes10
Partial Public Class MessagePropertyClass
  Inherits LMWebCreatorKernelRes10.ClassBasePropertiesObject

  Partial Public Class ObjectPropertyDescriptor
    Inherits LMWebCreatorKernelRes10.GlobalizedPropertyDescriptor

    Private m_object As LMHypKernelWrp10.CLMObject
    Private m_kernel As LMHypKernelWrp10.CLMKernel
    Private m_message As OBJMsg

    Public Sub New(ByRef basePropertyDescriptor As System.ComponentModel.PropertyDescriptor, _object As LMHypKernelWrp10.CLMObject, message As OBJMsg)
      MyBase.New(basePropertyDescriptor)
      m_object = _object
      m_message = message
      m_object.GetKernel(m_kernel)
    End Sub
    Public Overrides Sub SetValue(component As Object, value As Object)
      ' An edit in the grid makes an undo entry, as every edit in the properties tab does.
      m_kernel.PushUndoModifyObject(m_object, False)
      MyBase.SetValue(component, value)
    End Sub
    Public Overrides ReadOnly Property IsReadOnly As Boolean
      Get
        ' Reads the message of the grid object that made this descriptor.
        With m_message
          Select Case basePropertyDescriptor.Name
            Case "AnimationType"
              If (.m_Target = 2) Then Return True Else Return False
            Case "Speed"
              ' Speed is locked for target 2 or when no animation (type 0) is set.
              If (.m_Target = 2 Or .m_AnimationType = 0) Then Return True Else Return False
            Case Else
              ' Other properties keep the wrapped descriptor's editability.
              Return basePropertyDescriptor.IsReadOnly
          End Select
        End With
      End Get
    End Property
  End Class
End Class
