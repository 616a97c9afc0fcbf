' Stand-in for the FlickrNet client of the Flickr photo service: sign-in and upload go to a local folder
' (environment variable FLICKRNET_STORE, else FlickrNet under the temp folder) instead of the web.
Imports System.Globalization
Imports System.IO
Imports System.Xml.Linq

Namespace FlickrNet

    Public Enum AuthLevel
        Write
    End Enum

    Public Class Auth
        Public Property Token As String
    End Class

    Public Class UploadProgressEventArgs
        Inherits EventArgs
        Public Property Bytes As Integer
        Public Property UploadComplete As Boolean
    End Class

    ''' <summary>A session: frob, approval page and token, then uploads into the store folder.</summary>
    Public Class Flickr

        Private ReadOnly mApiKey As String

        Public Event OnUploadProgress As EventHandler(Of UploadProgressEventArgs)

        Public Property AuthToken As String

        ''' <summary>
        ''' The shared secret is ignored here, whereas FlickrNet uses it to sign its calls to the
        ''' Flickr service.
        ''' </summary>
        Public Sub New(apiKey As String, sharedSecret As String)
            mApiKey = apiKey
        End Sub

        Public ReadOnly Property IsAuthenticated As Boolean
            Get
                Return Not String.IsNullOrEmpty(AuthToken)
            End Get
        End Property

        Private Shared ReadOnly Property Store As String
            Get
                Dim dir As String = Environment.GetEnvironmentVariable("FLICKRNET_STORE")
                If String.IsNullOrEmpty(dir) Then dir = Path.Combine(Path.GetTempPath(), "FlickrNet")
                Directory.CreateDirectory(dir)
                Return dir
            End Get
        End Property

        ''' <summary>
        ''' The frob is a random GUID made locally, while FlickrNet asks the Flickr service for one.
        ''' </summary>
        Public Function AuthGetFrob() As String
            Return Guid.NewGuid().ToString("N")
        End Function

        ''' <summary>A local approval page (file: URL) telling where the photos will go.</summary>
        Public Function AuthCalcUrl(frob As String, level As AuthLevel) As String
            Dim page As String = Path.Combine(Store, "auth_" & frob & ".html")
            File.WriteAllText(page, New XElement("html", New XElement("body",
                New XElement("h3", "Local photo store"),
                New XElement("p", String.Format("Application {0} asks for {1} access. Photos are stored in {2}. Close this window with OK to allow it.", mApiKey, level, Store)))).ToString())
            Return New Uri(page).AbsoluteUri
        End Function

        ''' <summary>The token for a frob of an approval page made by AuthCalcUrl.</summary>
        Public Function AuthGetToken(frob As String) As Auth
            ' Any frob whose local approval page still exists yields a token, with no check that
            ' the user approved it; FlickrNet gets the token from the service instead.
            If Not File.Exists(Path.Combine(Store, "auth_" & frob & ".html")) Then Throw New Exception("Invalid frob")
            Return New Auth With {.Token = "local-" & frob}
        End Function

        ''' <summary>Copies the photo into the store with its data beside it (id.xml); returns the new photo id.</summary>
        Public Function UploadPicture(filename As String, title As String, description As String, tags As String,
                                      isPublic As Boolean, isFamily As Boolean, isFriend As Boolean) As String
            If Not IsAuthenticated Then Throw New Exception("Not authenticated")
            Dim ticks As Long = DateTime.UtcNow.Ticks
            Do While Directory.GetFiles(Store, ticks & ".*").Length > 0
                ticks += 1
            Loop
            Dim id As String = ticks.ToString(CultureInfo.InvariantCulture)
            Const Chunk As Integer = 65536
            Dim buffer(Chunk - 1) As Byte
            Using src As FileStream = File.OpenRead(filename), dst As FileStream = File.Create(Path.Combine(Store, id & Path.GetExtension(filename)))
                Dim sent As Integer = 0
                Do
                    Dim n As Integer = src.Read(buffer, 0, Chunk)
                    If n = 0 Then Exit Do
                    dst.Write(buffer, 0, n)
                    sent += n
                    If sent < src.Length Then RaiseEvent OnUploadProgress(Me, New UploadProgressEventArgs With {.Bytes = sent})
                Loop
                RaiseEvent OnUploadProgress(Me, New UploadProgressEventArgs With {.Bytes = sent, .UploadComplete = True})
            End Using
            Call New XElement("photo", New XAttribute("id", id), New XAttribute("file", Path.GetFileName(filename)),
                New XElement("title", title), New XElement("description", description), New XElement("tags", tags),
                New XElement("public", isPublic), New XElement("family", isFamily), New XElement("friend", isFriend)).Save(Path.Combine(Store, id & ".xml"))
            Return id
        End Function

        ''' <summary>Records the photo's location in its id.xml.</summary>
        Public Sub PhotosGeoSetLocation(photoId As String, latitude As Double, longitude As Double)
            Dim file As String = Path.Combine(Store, photoId & ".xml")
            If Not IO.File.Exists(file) Then Throw New Exception("Photo not found")
            Dim photo As XElement = XElement.Load(file)
            photo.SetElementValue("location", Nothing)
            photo.Add(New XElement("location", New XAttribute("latitude", latitude), New XAttribute("longitude", longitude)))
            photo.Save(file)
        End Sub
    End Class

End Namespace
