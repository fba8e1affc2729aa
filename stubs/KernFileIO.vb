' Stand-in for the host's page-file I/O (KernFileIO): plain text, one string a line.
Imports System.IO

Namespace KernFileIO

    Public Class KernFileIO
        Implements IDisposable

        Private m_writer As StreamWriter
        Private m_reader As StreamReader

        ''' <summary>Opens the file at path for writing (a new file) or for reading.</summary>
        Public Sub New(ByVal path As String, ByVal write As Boolean)
            If write Then
                m_writer = New StreamWriter(path)
            Else
                m_reader = New StreamReader(path)
            End If
        End Sub

        Public Sub WriteString(ByVal text As String)
            m_writer.WriteLine(text)
        End Sub

        ''' <summary>Reads the next string; past the end of the file it throws.</summary>
        Public Sub LoadStringW(ByRef text As String)
            Dim line As String = m_reader.ReadLine()
            If line Is Nothing Then Throw New EndOfStreamException()
            text = line
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            If m_writer IsNot Nothing Then m_writer.Dispose()
            If m_reader IsNot Nothing Then m_reader.Dispose()
        End Sub
    End Class

End Namespace
