Namespace Global.dramevel.bi.et.common.HEncDec

    ''' <summary>
    ''' Entries of the error-log dump file: stored name, file date, length and deflated content of
    ''' each file, one after the other.
    ''' </summary>
    Public Class BExHEncDec

        Public Shared Sub AddFile(ByVal iWriter As IO.BinaryWriter, ByVal iFile As String, ByVal iStoredName As String, ByVal iDate As DateTime)
            Dim lPacked As New IO.MemoryStream
            Using lZip As New IO.Compression.DeflateStream(lPacked, IO.Compression.CompressionMode.Compress, True)
                Dim lBytes() As Byte = IO.File.ReadAllBytes(iFile)
                lZip.Write(lBytes, 0, lBytes.Length)
            End Using
            iWriter.Write(iStoredName)
            iWriter.Write(iDate.ToBinary)
            iWriter.Write(CInt(lPacked.Length))
            iWriter.Write(lPacked.ToArray)
        End Sub

        Public Shared Function ExtractFileName(ByVal iReader As IO.BinaryReader) As String
            Return iReader.ReadString
        End Function

        ''' <summary>
        ''' Writes the next entry's content to iFile and returns the stored file date.
        ''' </summary>
        Public Shared Function ExtractFile(ByVal iReader As IO.BinaryReader, ByVal iFile As String) As DateTime
            Dim lDate As DateTime = DateTime.FromBinary(iReader.ReadInt64)
            Dim lPacked() As Byte = iReader.ReadBytes(iReader.ReadInt32)
            IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(IO.Path.GetFullPath(iFile)))
            Using lZip As New IO.Compression.DeflateStream(New IO.MemoryStream(lPacked), IO.Compression.CompressionMode.Decompress), lOut As IO.FileStream = IO.File.Create(iFile)
                lZip.CopyTo(lOut)
            End Using
            IO.File.SetLastWriteTime(iFile, lDate)
            Return lDate
        End Function

    End Class

End Namespace
