' Stand-in for the Google.GData client of the Picasa web albums service: the albums are folders of a local
' store (environment variable PICASA_STORE, else Picasa under the temp folder), one folder per user and album.
Imports System.IO

Namespace Google.GData.Client

    Public Class AtomTextConstruct
        Public Property Text As String = ""
    End Class

End Namespace

Namespace Google.GData.Photos

    Public Class PicasaQuery
        Public ReadOnly Property Uri As String

        Public Sub New(queryUri As String)
            Uri = queryUri
        End Sub

        Private Shared ReadOnly Property Store As String
            Get
                Dim s As String = Environment.GetEnvironmentVariable("PICASA_STORE")
                If String.IsNullOrEmpty(s) Then s = Path.Combine(Path.GetTempPath, "Picasa")
                Return s
            End Get
        End Property

        Public Shared Function CreatePicasaUri(userID As String) As String
            Return New Uri(Path.Combine(Store, userID) & Path.DirectorySeparatorChar).AbsoluteUri
        End Function

        Public Shared Function CreatePicasaUri(userID As String, albumID As String) As String
            Return New Uri(Path.Combine(Store, userID, albumID) & Path.DirectorySeparatorChar).AbsoluteUri
        End Function
    End Class

    Public Class AlbumQuery
        Inherits PicasaQuery
        Public Sub New(queryUri As String)
            MyBase.New(queryUri)
        End Sub
    End Class

    ''' <summary>An album (a folder) or an uploaded photo (a file with its caption beside it).</summary>
    Public Class PicasaEntry
        Friend ReadOnly Location As String
        Public Property Published As Date
        Public Property Summary As New Client.AtomTextConstruct

        Friend Sub New(location As String)
            Me.Location = location
            Published = If(Directory.Exists(location), Directory.GetCreationTime(location), File.GetCreationTime(location))
        End Sub

        ''' <summary>Stores the caption of a photo.</summary>
        Public Sub Update()
            File.WriteAllText(Location & ".txt", Summary.Text)
        End Sub
    End Class

    Public Class PicasaFeed
        Public ReadOnly Property Entries As New List(Of PicasaEntry)
    End Class

    Public Class AlbumAccessor
        Private ReadOnly mEntry As PicasaEntry

        Public Sub New(entry As PicasaEntry)
            mEntry = entry
        End Sub

        Public ReadOnly Property Id As String
            Get
                Return Path.GetFileName(mEntry.Location)
            End Get
        End Property

        Public ReadOnly Property AlbumTitle As String
            Get
                Return Id
            End Get
        End Property

        Public ReadOnly Property NumPhotos As UInteger
            Get
                Return CUInt(Directory.GetFiles(mEntry.Location).Count(Function(f) Not f.EndsWith(".txt")))
            End Get
        End Property

        Public ReadOnly Property Access As String
            Get
                ' Every album reports private access here, while GData reads each album's own
                ' access setting from its entry.
                Return "private"
            End Get
        End Property
    End Class

    Public Class PicasaService
        Private mUser As String = ""

        Public Sub New(applicationName As String)
        End Sub

        ''' <summary>Any user is let in; the albums are those of the user's folder.</summary>
        Public Sub setUserCredentials(username As String, password As String)
            ' The password is ignored and any user name is accepted; the GData service checks the
            ' credentials with Google.
            mUser = username
        End Sub

        Public Function Query(q As AlbumQuery) As PicasaFeed
            Dim feed As New PicasaFeed
            Dim folder As String = New Uri(q.Uri).LocalPath
            If Directory.Exists(folder) Then
                For Each d As String In Directory.GetDirectories(folder)
                    feed.Entries.Add(New PicasaEntry(d))
                Next
            End If
            Return feed
        End Function

        ''' <summary>
        ''' The content type is ignored; the stream is stored under the slug name in the feed URI's
        ''' folder rather than sent to the service.
        ''' </summary>
        Public Function Insert(feedUri As Uri, input As Stream, contentType As String, slugHeader As String) As PicasaEntry
            Dim target As String = Path.Combine(feedUri.LocalPath, slugHeader)
            Directory.CreateDirectory(feedUri.LocalPath)
            Using fs As New FileStream(target, FileMode.Create)
                input.CopyTo(fs)
            End Using
            Return New PicasaEntry(target)
        End Function
    End Class

End Namespace
