' Exposes a message object's settings to a property grid as label-based choices and hides the
' inherited properties that do not apply. The constructor fills the target labels and builds the
' animation list, and the nested converters feed those arrays to the grid's drop-downs. Setting
' Target rebuilds the animation list, because the message-box target offers only the first three
' animations. Every value is read from and written to the OBJMsg held in m_message, so the grid
' edits that object's fields directly.
Imports System.ComponentModel
Imports System.Resources

Partial Public Class MessagePropertyClass
    Inherits LMWebCreatorKernelRes10.ClassBasePropertiesObject

    Public Sub New(ByVal objet As LMHypKernelWrp10.CLMObject, ByVal manobjet As KernelManageObject.CLMManageObject)
        ' The base object must be set first; m_ResMan is already loaded here because field
        ' initializers run before the constructor body.
        SetObjectBase(objet)

        ' m_message must be assigned before ResetAnimTypeChoice below, which reads
        ' m_message.m_Target; a manager that is not an OBJMsg fails this conversion.
        m_message = manobjet

        ' The index of each label is the value stored in m_message.m_Target, so the order 0, 1, 2
        ' must stay fixed.
        m_TargetChoice(0) = m_ResMan.GetString("RES_STATUS_BAR")
        m_TargetChoice(1) = m_ResMan.GetString("RES_TITLE_BAR")
        m_TargetChoice(2) = m_ResMan.GetString("RES_MESSAGE_BOX")

        ResetAnimTypeChoice()
    End Sub

    Public Overrides Function getPropertyDescriptor( _
     ByRef basePropertyDescriptor As System.ComponentModel.PropertyDescriptor, _
     ByVal _object As LMHypKernelWrp10.CLMObject) As System.ComponentModel.PropertyDescriptor

        ' The returned descriptor is built from the base descriptor, the kernel object and
        ' m_message.
        getPropertyDescriptor = New ObjectPropertyDescriptor(basePropertyDescriptor, _object, m_message)
    End Function

    ''' <summary>
    ''' Three labels, indexes 0 to 2, filled by the constructor.
    ''' </summary>
    Public m_TargetChoice(2) As String
    ''' <summary>
    ''' Parallel to m_animTypeIdx: the label at index i belongs to the animation code stored as text
    ''' at the same index.
    ''' </summary>
    Public m_animTypeChoice() As String
    Public m_animTypeIdx() As String
    Private m_ResMan As New ResourceManager("LMMsg.strings", Me.GetType().Assembly)
    Public m_message As OBJMsg = Nothing

    Class TargetChoice
        Inherits StringConverter
        Public Overloads Overrides Function GetStandardValuesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return True
        End Function

        Public Overloads Overrides Function GetStandardValuesExclusive(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return True
        End Function

        Public Overloads Overrides Function GetStandardValues(context As ITypeDescriptorContext) As StandardValuesCollection
            Dim msgprop As MessagePropertyClass
            ' The grid passes an array when several objects are selected; the first one's list is
            ' used for all of them.
            If TypeOf context.Instance Is Array Then
                msgprop = CType(CType(context.Instance, Array)(0), MessagePropertyClass)
            Else
                msgprop = CType(context.Instance, MessagePropertyClass)
            End If

            ' Exclusive standard values limit the drop-down to these labels, so the setters
            ' normally receive one of them.
            Return New StandardValuesCollection(msgprop.m_TargetChoice)
        End Function
    End Class

    Class AnimationTypeChoice
        Inherits StringConverter
        Public Overloads Overrides Function GetStandardValuesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return True
        End Function

        Public Overloads Overrides Function GetStandardValuesExclusive(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return True
        End Function

        Public Overloads Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As StandardValuesCollection
            Dim msgprop As MessagePropertyClass

            If TypeOf context.Instance Is Array Then
                msgprop = CType(CType(context.Instance, Array)(0), MessagePropertyClass)
            Else
                msgprop = CType(context.Instance, MessagePropertyClass)
            End If

            ' Reads the current m_animTypeChoice, so the list always matches the most recent
            ' ResetAnimTypeChoice.
            Return New StandardValuesCollection(msgprop.m_animTypeChoice)
        End Function
    End Class

    ''' <summary>
    ''' The target by its label; a new target rebuilds the animation list.
    ''' </summary>
    <TypeConverter(GetType(TargetChoice)), RefreshProperties(RefreshProperties.All)> _
    Public Property Target() As String
        Get
            ' m_Target is used directly as an index into the three labels.
            Return m_TargetChoice(m_message.m_Target)
        End Get
        Set(ByVal value As String)
            ' The label's position becomes the stored target; RefreshProperties.All then makes the
            ' grid reread AnimationType's list.
            m_message.m_Target = Array.IndexOf(m_TargetChoice, value)
            ' Only the list of labels is rebuilt; m_AnimationType keeps its current code.
            ResetAnimTypeChoice()
        End Set
    End Property

    ''' <summary>
    ''' The animation by its label; the code stored is the one at the label's index.
    ''' </summary>
    <TypeConverter(GetType(AnimationTypeChoice)), RefreshProperties(RefreshProperties.All)> _
    Public Property AnimationType() As String
        Get
            ' Labels are looked up by code rather than by list position, so the shown label is the
            ' same whatever the target.
            Return GetAnimListBase(m_message.m_AnimationType)
        End Get
        Set(ByVal value As String)
            ' The label's position selects the code. With target 0, choosing "marquee" at position
            ' 3 stores the code "3" converted to 3.
            m_message.m_AnimationType = CInt(m_animTypeIdx(Array.IndexOf(m_animTypeChoice, value)))
        End Set
    End Property

    Public Property Speed() As Integer
        Get
            Return m_message.m_Speed
        End Get
        Set(ByVal value As Integer)
            m_message.m_Speed = value
        End Set
    End Property

    ''' <summary>
    ''' Maps animation codes 0 to 5 to localized labels; any other code returns the text "0".
    ''' </summary>
    Public Function GetAnimListBase(ByVal idx As Long) As String
        Select Case idx
            Case 0 : Return m_ResMan.GetString("RES_PLAIN_TEXT")
            Case 1 : Return m_ResMan.GetString("RES_BOUNCING")
            Case 2 : Return m_ResMan.GetString("RES_FLASHING")
            Case 3 : Return m_ResMan.GetString("RES_MARQUEE")
            Case 4 : Return m_ResMan.GetString("RES_RTL_SLIDE")
            Case 5 : Return m_ResMan.GetString("RES_LTR_TYPEWRITER")
        End Select

        Return "0"
    End Function

    ''' <summary>
    ''' Rebuilds both arrays in step, one slot at a time, so that each label and its code share an
    ''' index.
    ''' </summary>
    Public Sub ResetAnimTypeChoice()
        Dim idx As Integer = 0

        ReDim m_animTypeChoice(idx)
        ReDim m_animTypeIdx(idx)

        m_animTypeChoice(idx) = GetAnimListBase(0)
        m_animTypeIdx(idx) = "0"

        idx = UBound(m_animTypeChoice) + 1
        ReDim Preserve m_animTypeChoice(idx)
        ReDim Preserve m_animTypeIdx(idx)

        m_animTypeChoice(idx) = GetAnimListBase(1)
        m_animTypeIdx(idx) = "1"

        idx = UBound(m_animTypeChoice) + 1
        ReDim Preserve m_animTypeChoice(idx)
        ReDim Preserve m_animTypeIdx(idx)

        m_animTypeChoice(idx) = GetAnimListBase(2)
        m_animTypeIdx(idx) = "2"

        ' For target 2, the list stops at codes 0 to 2 (three entries); any other target gets all
        ' six.
        If m_message.m_Target <> 2 Then
            idx = UBound(m_animTypeChoice) + 1
            ReDim Preserve m_animTypeChoice(idx)
            ReDim Preserve m_animTypeIdx(idx)

            m_animTypeChoice(idx) = GetAnimListBase(3)
            m_animTypeIdx(idx) = "3"

            idx = UBound(m_animTypeChoice) + 1
            ReDim Preserve m_animTypeChoice(idx)
            ReDim Preserve m_animTypeIdx(idx)

            m_animTypeChoice(idx) = GetAnimListBase(4)
            m_animTypeIdx(idx) = "4"

            idx = UBound(m_animTypeChoice) + 1
            ReDim Preserve m_animTypeChoice(idx)
            ReDim Preserve m_animTypeIdx(idx)

            m_animTypeChoice(idx) = GetAnimListBase(5)
            m_animTypeIdx(idx) = "5"
        End If
    End Sub

    ''' <summary>
    ''' These Shadows properties are hidden from the grid with Browsable(False), so they are not
    ''' offered for editing; Link and Event_Action return fixed values regardless of the base.
    ''' </summary>
    <Browsable(False)> Public Shadows ReadOnly Property Maximize() As Boolean
        Get
            Return MyBase.Maximize
        End Get
    End Property

    <Browsable(False)> Public Shadows ReadOnly Property Width() As Integer
        Get
            Return CInt(MyBase.Width)
        End Get
    End Property

    <Browsable(False)> Public Shadows ReadOnly Property Height() As Integer
        Get
            Return CInt(MyBase.Height)
        End Get
    End Property

    <Browsable(False)> Public Shadows ReadOnly Property Visible() As Boolean
        Get
            Return MyBase.Visible
        End Get
    End Property

    <Browsable(False)> Public Shadows ReadOnly Property Delai_App() As String
        Get
            Return MyBase.Delai_App
        End Get
    End Property

    <Browsable(False)> Public Shadows ReadOnly Property Delai_DisApp() As String
        Get
            Return MyBase.Delai_DisApp
        End Get
    End Property

    <Browsable(False)> Public Shadows ReadOnly Property Effect() As String
        Get
            Return MyBase.Effect
        End Get
    End Property

    <Browsable(False)> Public Shadows ReadOnly Property ToolTip() As String
        Get
            Return MyBase.ToolTip
        End Get
    End Property

    <Browsable(False)> Public Shadows ReadOnly Property RollOver() As String
        Get
            Return MyBase.RollOver
        End Get
    End Property

    <Browsable(False)> Public Shadows ReadOnly Property Link() As LMWebCreatorKernelRes10.CLink
        Get
            Return Nothing
        End Get
    End Property

    <Browsable(False)> Public Shadows ReadOnly Property Event_Action() As String
        Get
            Return ""
        End Get
    End Property
End Class
