' Stand-in for the host program's library KernFileIO (the web-page designer is not rebuilt here): a
' text file written and read line by line, each line written with strindent in front.
Namespace KernFileIO

    Public Class KernFileIO
        Public strindent As String = ""
        Private m_writer As IO.StreamWriter
        Private m_reader As IO.StreamReader

        Public Sub New(ByVal strFile As String, ByVal blnWrite As Boolean)
            If blnWrite Then
                m_writer = New IO.StreamWriter(strFile, False, New Text.UTF8Encoding(False))
            Else
                m_reader = New IO.StreamReader(strFile, Text.Encoding.UTF8)
            End If
        End Sub

        Public Sub WriteString(ByVal str As String)
            m_writer.WriteLine(strindent & str)
        End Sub

        ''' <summary>
        ''' Reads the next line, less the strindent it was written with. Reading past the end of the
        ''' file throws EndOfStreamException.
        ''' </summary>
        Public Sub LoadStringW(ByRef str As String)
            Dim line As String = m_reader.ReadLine()
            If line Is Nothing Then
                Throw New IO.EndOfStreamException()
            End If
            If line.StartsWith(strindent) Then
                line = line.Substring(strindent.Length)
            End If
            str = line
        End Sub

        Public Sub Close()
            If m_writer IsNot Nothing Then m_writer.Close()
            If m_reader IsNot Nothing Then m_reader.Close()
        End Sub
    End Class

End Namespace
