Imports System.IO

''' <summary>
''' Reads the samples of a PCM WAV file: its format, then Read hands on the bytes of its data
''' chunk. A file that is not a PCM WAV throws WaveStreamException.
''' </summary>
Public Class WaveStreamReader
    Implements IDisposable
    ''' <summary>
    ''' Set from the fmt chunk; Channels stays 0 until that chunk is read, which the data branch
    ''' checks.
    ''' </summary>
    Public Channels As Short
    Public BitsPerSample As Short
    Public SamplingFrequency As Integer
    ''' <summary>Bytes of sample data.</summary>
    Public Length As Integer
    Dim reader As BinaryReader
    ''' <summary>
    ''' Bytes of the data chunk not yet handed out, so Read stops at the chunk's end even when more
    ''' chunks follow it.
    ''' </summary>
    Dim remaining As Integer

    Public Sub New(ByVal fileName As String)
        reader = New BinaryReader(File.OpenRead(fileName))
        Try
            ' ReadBytes gives fewer than four bytes at end of file, so a short file fails this
            ' comparison instead of throwing.
            If tag() <> "RIFF" Then Throw New WaveStreamException("Not a RIFF file: " & fileName)
            reader.ReadInt32()
            If tag() <> "WAVE" Then Throw New WaveStreamException("Not a WAVE file: " & fileName)
            Do
                Dim id As String = tag()
                Dim size As Integer = reader.ReadInt32()
                If id = "fmt " Then
                    If reader.ReadInt16() <> 1 Then Throw New WaveStreamException("Not PCM: " & fileName)
                    Channels = reader.ReadInt16()
                    SamplingFrequency = reader.ReadInt32()
                    ' Skips the byte rate and block align, which follow from the other fields.
                    reader.ReadBytes(6)
                    BitsPerSample = reader.ReadInt16()
                    ' Skips fmt fields past the first 16 bytes and the pad byte of an odd-sized
                    ' chunk: a size of 18 skips 2 bytes, 16 skips none.
                    reader.ReadBytes(size - 16 + (size And 1))
                ElseIf id = "data" Then
                    If Channels = 0 Then Throw New WaveStreamException("No format before the data: " & fileName)
                    Length = size
                    remaining = size
                    Exit Do
                Else
                    ' Other chunks are skipped together with their pad byte, so a 5-byte chunk
                    ' skips 6.
                    reader.ReadBytes(size + (size And 1))
                End If
            Loop
        Catch ex As EndOfStreamException
            ' The file is closed before rethrowing, since the caller gets no object to dispose.
            reader.Close()
            Throw New WaveStreamException("Not a PCM WAV file: " & fileName, ex)
        Catch
            reader.Close()
            Throw
        End Try
    End Sub

    Private Function tag() As String
        Return Text.Encoding.ASCII.GetString(reader.ReadBytes(4))
    End Function

    ''' <summary>Reads up to count bytes of sample data into buffer; returns how many it read.</summary>
    Public Function Read(ByVal buffer() As Byte, ByVal count As Integer) As Integer
        ' Returns 0 once the data chunk is used up.
        Dim n As Integer = reader.Read(buffer, 0, Math.Min(count, remaining))
        remaining -= n
        Return n
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        reader.Close()
    End Sub
End Class

''' <summary>
''' Writes a PCM WAV file; the sizes in its header are filled in on Dispose.
''' </summary>
Public Class WaveStreamWriter
    Implements IDisposable
    Dim writer As BinaryWriter
    Dim dataLength As Integer

    Public Sub New(ByVal fileName As String, ByVal samplingFrequency As Integer, ByVal channels As Short, ByVal bitsPerSample As Short)
        writer = New BinaryWriter(File.Create(fileName))
        writer.Write("RIFF".ToCharArray)
        ' Placeholder RIFF size at offset 4; Dispose overwrites it.
        writer.Write(0)
        writer.Write("WAVEfmt ".ToCharArray)
        writer.Write(16)
        writer.Write(CShort(1))
        writer.Write(channels)
        writer.Write(samplingFrequency)
        ' Byte rate, e.g. 44100 × 2 × 16 \ 8 = 176400.
        writer.Write(samplingFrequency * channels * bitsPerSample \ 8)
        writer.Write(CShort(channels * bitsPerSample \ 8))
        writer.Write(bitsPerSample)
        writer.Write("data".ToCharArray)
        ' Placeholder data size at offset 40, the last 4 of the 44 header bytes; Dispose
        ' overwrites it.
        writer.Write(0)
    End Sub

    Public Sub Write(ByVal buffer() As Byte, ByVal count As Integer)
        writer.Write(buffer, 0, count)
        dataLength += count
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If writer Is Nothing Then Return
        ' RIFF chunks are padded to even length; the pad byte is not counted in the data size
        ' written below.
        If (dataLength And 1) = 1 Then writer.Write(CByte(0))
        writer.Seek(4, SeekOrigin.Begin)
        ' 36 covers WAVE (4), the fmt chunk (24) and the data chunk header (8): 1001 data bytes
        ' give 36 + 1001 + 1 = 1038.
        writer.Write(36 + dataLength + (dataLength And 1))
        writer.Seek(40, SeekOrigin.Begin)
        writer.Write(dataLength)
        writer.Close()
        writer = Nothing
    End Sub
End Class
