' Small working replacement for the editor maker's page file library: one string a line.
Namespace KernFileIO

    Public Class KernFileIO
        Private m_writer As IO.StreamWriter
        Private m_reader As IO.StreamReader

        Public Sub OpenWrite(ByVal path As String)
            m_writer = New IO.StreamWriter(path)
        End Sub

        Public Sub OpenRead(ByVal path As String)
            m_reader = New IO.StreamReader(path)
        End Sub

        Public Sub Close()
            If m_writer IsNot Nothing Then m_writer.Close()
            If m_reader IsNot Nothing Then m_reader.Close()
        End Sub

        Public Sub WriteString(ByVal s As String)
            m_writer.WriteLine(s)
        End Sub

        ' Throws past the end of the file.
        Public Sub LoadStringW(ByRef s As String)
            Dim line As String = m_reader.ReadLine()
            If line Is Nothing Then Throw New IO.EndOfStreamException()
            s = line
        End Sub
    End Class

End Namespace
