' Stand-in for the host's KernelManageObject library: the base class of a plug-in's element
' manager. The host calls these members; each plug-in overrides them.
Namespace KernelManageObject

    Public MustInherit Class CLMManageObject
        ''' <summary>The host's object wrapper, handed to Init.</summary>
        Public m_privateobjectwrp As Object
        Public IsVirtual As Boolean
        ''' <summary>Properties tabs kept across elements, keyed by dllname.</summary>
        Public Shared m_tabelems As New Dictionary(Of String, Control)

        Public MustOverride Sub Init(ByVal objet As Object)
        Public MustOverride ReadOnly Property ObjectName() As String
        Public MustOverride Function Load(ByVal fio As KernFileIO.KernFileIO) As Boolean
        Public MustOverride Function SetPageMarkerTag() As String
        Public MustOverride Function Save(ByVal fio As KernFileIO.KernFileIO) As Boolean
        Public MustOverride Sub Draw(ByVal graf As Graphics, ByVal xi As Integer, ByVal yi As Integer, ByVal wi As Integer, ByVal hi As Integer)
        Public MustOverride Sub DrawThumbnail(ByVal graf As Graphics, ByVal wi As Integer, ByVal hi As Integer)
        Public MustOverride Function ExportToDHTML(ByVal fio As KernFileIO.KernFileIO, ByVal userid As String, ByVal strBaseParam As String) As Boolean
        Public MustOverride Function GetPresetName() As String
        Public MustOverride Function GetPropertyClass() As Object
        Public MustOverride Sub ShowTabElement(ByVal tab As TabPage)
        Public MustOverride Sub CopyFrom(ByVal obj As CLMManageObject)
        Public MustOverride Sub GetDefaultWH(ByRef w As Integer, ByRef h As Integer)
        Public MustOverride Sub GetAnchorFlags(ByRef bMove As Boolean, ByRef bForceProportional As Boolean, ByRef bLeft As Boolean, ByRef bTop As Boolean, ByRef bRight As Boolean, ByRef bBottom As Boolean)
        Public MustOverride Sub SetTabPosition(ByVal tab As Object)
    End Class

End Namespace
