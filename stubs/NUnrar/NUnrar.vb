' Stand-in for the NUnrar library, which no registry serves: RarArchive, RarArchiveEntry and
' ExtractOptions with only the members apkOrganize calls. The reading and extracting is
' SharpCompress's.
Imports System.Collections.Generic
Imports System.IO
Imports System.Linq

Namespace NUnrar.Common
    <Flags>
    Public Enum ExtractOptions
        None = 0
        ExtractFullPath = 1
        Overwrite = 2
    End Enum
End Namespace

Namespace NUnrar.Archive
    Public Class RarArchive
        Private ReadOnly _archive As SharpCompress.Archives.Rar.RarArchive

        Private Sub New(archive As SharpCompress.Archives.Rar.RarArchive)
            _archive = archive
        End Sub

        Public Shared Function Open(stream As Stream) As RarArchive
            Return New RarArchive(SharpCompress.Archives.Rar.RarArchive.Open(stream))
        End Function

        Public ReadOnly Property Entries As IEnumerable(Of RarArchiveEntry)
            Get
                Return _archive.Entries.Select(Function(e) New RarArchiveEntry(e)).ToList()
            End Get
        End Property
    End Class

    Public Class RarArchiveEntry
        Private ReadOnly _entry As SharpCompress.Archives.Rar.RarArchiveEntry

        Friend Sub New(entry As SharpCompress.Archives.Rar.RarArchiveEntry)
            _entry = entry
        End Sub

        ''' <summary>The entry's path inside the archive, with Windows separators as NUnrar gives it.</summary>
        Public ReadOnly Property FilePath As String
            Get
                Return _entry.Key.Replace("/", "\")
            End Get
        End Property

        Public ReadOnly Property IsDirectory As Boolean
            Get
                Return _entry.IsDirectory
            End Get
        End Property

        Public ReadOnly Property Size As Long
            Get
                Return _entry.Size
            End Get
        End Property

        ''' <summary>
        ''' The Overwrite flag is ignored here and existing files are always replaced, whereas
        ''' NUnrar replaces an existing file only when Overwrite is set.
        ''' </summary>
        Public Sub WriteToDirectory(directory As String, options As NUnrar.Common.ExtractOptions)
            SharpCompress.Archives.IArchiveEntryExtensions.WriteToDirectory(_entry, directory,
                New SharpCompress.Common.ExtractionOptions With {
                    .ExtractFullPath = (options And NUnrar.Common.ExtractOptions.ExtractFullPath) <> 0,
                    .Overwrite = True})
        End Sub
    End Class
End Namespace
