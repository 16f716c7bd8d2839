' Stand-in for the DSOFile COM component (Windows only), which reads and writes a file's summary
' properties. Only what Channels.getCfg and setCfg call: the Comments text is kept in a file
' beside the one it belongs to (name & ".comments"), since a WAV file has no place for it.
Imports System.IO

Namespace DSOFile
    Public Enum dsoFileOpenOptions
        dsoOptionDefault = 0
        dsoOptionUseMBCStringsForNewSets = 8
    End Enum

    Public Class SummaryProperties
        Public Property Comments As String = ""
    End Class

    Public Class OleDocumentPropertiesClass
        Dim fileName As String
        Dim readOnlyOpen As Boolean
        Public ReadOnly Property SummaryProperties As New SummaryProperties

        Public Sub Open(ByVal sfilename As String, ByVal [ReadOnly] As Boolean, ByVal options As dsoFileOpenOptions)
            If Not File.Exists(sfilename) Then Throw New FileNotFoundException("No such file", sfilename)
            fileName = sfilename
            readOnlyOpen = [ReadOnly]
            If File.Exists(fileName & ".comments") Then SummaryProperties.Comments = File.ReadAllText(fileName & ".comments")
        End Sub

        Public Sub Save()
            If readOnlyOpen Then Throw New IOException("Opened read-only: " & fileName)
            File.WriteAllText(fileName & ".comments", SummaryProperties.Comments)
        End Sub

        Public Sub Close(ByVal saveBeforeClose As Boolean)
            If saveBeforeClose Then Save()
            fileName = Nothing
        End Sub
    End Class
End Namespace
