' Stand-in for the host's LMWebCreatorKernelRes10 library: the base of a plug-in's property-grid
' object, its property descriptor, the link type and a string helper. Only what LMMsg calls.
Imports System.ComponentModel
Imports LMHypKernelWrp10

Namespace LMWebCreatorKernelRes10

    Public Class CLink
    End Class

    Public Module VBHelpers
        Public Function LMSplitString(ByVal text As String, ByVal separator As String) As String()
            Return text.Split(New String() {separator}, StringSplitOptions.None)
        End Function
    End Module

    ''' <summary>
    ''' Base of a property-grid object: the properties every element has, and a type descriptor
    ''' that hands each property to the grid through getPropertyDescriptor.
    ''' </summary>
    Public Class ClassBasePropertiesObject
        Implements ICustomTypeDescriptor

        Private m_objectbase As CLMObject

        Public Sub SetObjectBase(ByVal obj As CLMObject)
            m_objectbase = obj
        End Sub

        Public Overridable Function getPropertyDescriptor(ByRef basePropertyDescriptor As PropertyDescriptor, ByVal _object As CLMObject) As PropertyDescriptor
            Return basePropertyDescriptor
        End Function

        Public ReadOnly Property Width() As Integer
            Get
                Return m_objectbase.w
            End Get
        End Property

        Public ReadOnly Property Height() As Integer
            Get
                Return m_objectbase.h
            End Get
        End Property

        Public ReadOnly Property Visible() As Boolean
            Get
                Return m_objectbase.IsInitialyVisible
            End Get
        End Property

        Public Property Maximize As Boolean
        Public Property Delai_App As String = ""
        Public Property Delai_DisApp As String = ""
        Public Property Effect As String = ""
        Public Property ToolTip As String = ""
        Public Property RollOver As String = ""
        Public Property Link As CLink
        Public Property Event_Action As String = ""

        Public Function GetProperties(ByVal attributes() As Attribute) As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
            Dim props As New PropertyDescriptorCollection(Nothing)
            For Each pd As PropertyDescriptor In TypeDescriptor.GetProperties(Me, attributes, True)
                props.Add(getPropertyDescriptor(pd, m_objectbase))
            Next
            Return props
        End Function

        Public Function GetProperties() As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
            Return GetProperties(Nothing)
        End Function

        Public Function GetAttributes() As AttributeCollection Implements ICustomTypeDescriptor.GetAttributes
            Return TypeDescriptor.GetAttributes(Me, True)
        End Function

        Public Function GetClassName() As String Implements ICustomTypeDescriptor.GetClassName
            Return TypeDescriptor.GetClassName(Me, True)
        End Function

        Public Function GetComponentName() As String Implements ICustomTypeDescriptor.GetComponentName
            Return TypeDescriptor.GetComponentName(Me, True)
        End Function

        Public Function GetConverter() As TypeConverter Implements ICustomTypeDescriptor.GetConverter
            Return TypeDescriptor.GetConverter(Me, True)
        End Function

        Public Function GetDefaultEvent() As EventDescriptor Implements ICustomTypeDescriptor.GetDefaultEvent
            Return TypeDescriptor.GetDefaultEvent(Me, True)
        End Function

        Public Function GetDefaultProperty() As PropertyDescriptor Implements ICustomTypeDescriptor.GetDefaultProperty
            Return TypeDescriptor.GetDefaultProperty(Me, True)
        End Function

        Public Function GetEditor(ByVal editorBaseType As Type) As Object Implements ICustomTypeDescriptor.GetEditor
            Return TypeDescriptor.GetEditor(Me, editorBaseType, True)
        End Function

        Public Function GetEvents() As EventDescriptorCollection Implements ICustomTypeDescriptor.GetEvents
            Return TypeDescriptor.GetEvents(Me, True)
        End Function

        Public Function GetEvents(ByVal attributes() As Attribute) As EventDescriptorCollection Implements ICustomTypeDescriptor.GetEvents
            Return TypeDescriptor.GetEvents(Me, attributes, True)
        End Function

        Public Function GetPropertyOwner(ByVal pd As PropertyDescriptor) As Object Implements ICustomTypeDescriptor.GetPropertyOwner
            Return Me
        End Function
    End Class

    ''' <summary>A property descriptor that hands its members on to the one it wraps.</summary>
    Public Class GlobalizedPropertyDescriptor
        Inherits PropertyDescriptor

        Protected basePropertyDescriptor As PropertyDescriptor

        Public Sub New(ByRef basePropertyDescriptor As PropertyDescriptor)
            MyBase.New(basePropertyDescriptor)
            Me.basePropertyDescriptor = basePropertyDescriptor
        End Sub

        Public Overrides ReadOnly Property ComponentType As Type
            Get
                Return basePropertyDescriptor.ComponentType
            End Get
        End Property

        Public Overrides ReadOnly Property IsReadOnly As Boolean
            Get
                Return basePropertyDescriptor.IsReadOnly
            End Get
        End Property

        Public Overrides ReadOnly Property PropertyType As Type
            Get
                Return basePropertyDescriptor.PropertyType
            End Get
        End Property

        Public Overrides ReadOnly Property Converter As TypeConverter
            Get
                Return basePropertyDescriptor.Converter
            End Get
        End Property

        Public Overrides Function CanResetValue(ByVal component As Object) As Boolean
            Return basePropertyDescriptor.CanResetValue(component)
        End Function

        Public Overrides Function GetValue(ByVal component As Object) As Object
            Return basePropertyDescriptor.GetValue(component)
        End Function

        Public Overrides Sub ResetValue(ByVal component As Object)
            basePropertyDescriptor.ResetValue(component)
        End Sub

        Public Overrides Sub SetValue(ByVal component As Object, ByVal value As Object)
            basePropertyDescriptor.SetValue(component, value)
        End Sub

        Public Overrides Function ShouldSerializeValue(ByVal component As Object) As Boolean
            Return basePropertyDescriptor.ShouldSerializeValue(component)
        End Function
    End Class

End Namespace
