Imports System.Globalization
Imports System
Imports System.Xml
Imports System.Threading
Imports System.Collections
Imports Gavaghan.Geodesy
Imports funkce

''' <summary>
''' Implementace zpracování GPX dat používaných pro geotagging
''' </summary>
Public Class GPXUtilClass

    ''' <summary>
    ''' Kultura používaná při načítání GPX dat
    ''' </summary>
    Private ci As New CultureInfo("en-US")

    ''' <summary>
    ''' Pomocná proměnná pro uchování aktuální kultury
    ''' </summary>
    Private ci_save As CultureInfo = Nothing

    ''' <summary>
    ''' Reference na vlastní dokument
    ''' </summary>
    Private xdoc As XmlDocument

    ''' <summary>
    ''' Struktura reprezentující jeden bod trasy
    ''' </summary>
    Public Structure GPXTrkPoint
        Public Latitude As Decimal
        Public Longitude As Decimal
        Public Altitude As Decimal
        Public Datum As Date
    End Structure

    ''' <summary>
    ''' Struktura reprezentující celou trasu
    ''' </summary>
    Public Structure GPXTrack
        Public Name As String
        Public TrackPoints As ArrayList
    End Structure

    ''' <summary>
    ''' Kolekce všech tracků načtených z GPX varianta více tracků v jednom GPX
    ''' </summary>
    Private mGPXTracks As New Hashtable

    ''' <summary>
    ''' Souřadnice tracku
    ''' </summary>
    Public ReadOnly Property GPXdata() As Hashtable
        Get
            Return mGPXdata
        End Get
    End Property
    Default Public ReadOnly Property GPXTracks(ByVal Filename As String) As Hashtable
        Get
            Return mGPXdata(Filename)
        End Get
    End Property

    ''' <summary>
    ''' start datum levelu
    ''' </summary>
    Private mTrackStart As New Hashtable
    ReadOnly Property TrackStartDate(ByVal filename As String) As Date
        Get
            Return CDate(mTrackStart(filename))
        End Get
    End Property
    ReadOnly Property TrackStartDate(ByVal Track As GPXTrack) As Date
        Get
            Dim firstPoint As GPXTrkPoint = Track.TrackPoints(0)
            Return firstPoint.Datum
        End Get
    End Property

    ''' <summary>
    ''' End datum levelu
    ''' </summary>
    Private mTrackEnd As New Hashtable
    ReadOnly Property TrackEndDate(ByVal filename As String) As Date
        Get
            Return CDate(mTrackEnd(filename))
        End Get
    End Property
    ReadOnly Property TrackEndDate(ByVal Track As GPXTrack) As Date
        Get
            Dim lastPoint As GPXTrkPoint = Track.TrackPoints(Track.TrackPoints.Count - 1)
            Return lastPoint.Datum
        End Get
    End Property


    ''' <summary>
    ''' Počet tracků naposledy načteného GPX souboru
    ''' </summary>
    Public ReadOnly Property TrackPointsCount() As Integer
        Get
            Return mGPXTracks.Count()
        End Get
    End Property

    ''' <summary>
    ''' Příznak, zda se má použít vlastní nastavení UTC
    ''' </summary>
    Private mCustomTimezone As Boolean = False
    Public Property CustomTimezone() As Boolean
        Get
            Return mCustomTimezone
        End Get
        Set(ByVal value As Boolean)
            mCustomTimezone = value
        End Set
    End Property

    ''' <summary>
    ''' offset zadaný uživatelem v hodinách pro posunutí UTC
    ''' </summary>
    Private mCustomTimezoneOffset As Decimal = Decimal.MinValue
    Public Property CustomTimeZoneOffset() As Decimal
        Get
            Return (mCustomTimezoneOffset)
        End Get
        Set(ByVal value As Decimal)
            mCustomTimezoneOffset = value
        End Set
    End Property

    ''' <summary>
    ''' DST aktivní/neaktivní
    ''' </summary>
    Private mDSTactive As Boolean = False
    Public Property CustomTimezoneDSTactive() As Boolean
        Get
            Return (mDSTactive)
        End Get
        Set(ByVal value As Boolean)
            mDSTactive = value
        End Set
    End Property

    ''' <summary>
    ''' držení hodnot načtených GPX souborů
    ''' </summary>
    Private mGPXdata As New Hashtable
    Public ReadOnly Property GPXFilesLoadedCount() As Integer
        Get
            Return mGPXdata.Keys.Count
        End Get
    End Property
    Public ReadOnly Property GPXFilenamesLoaded() As ArrayList
        Get
            Dim res As New ArrayList
            For Each key As String In mGPXdata.Keys
                res.Add(key)
            Next
            Return res
        End Get
    End Property


    ''' <summary>
    ''' Default Constructor
    ''' </summary>
    Public Sub New()
        xdoc = Nothing
    End Sub

    ''' <summary>
    ''' Načítá GPX soubory
    ''' </summary>
    ''' <param name="Filename">Název načítaného souboru</param>
    Public Sub AddGPX(ByVal Filename As String)

        'need hashtable for GPXData
        Dim ht As New Hashtable

        Dim root As XmlNode
        Dim xelement As XmlElement
        Dim mGPXname As String = ""

        Dim mTrkPoint As New GPXTrkPoint
        Dim mTrack As New GPXTrack
        Dim mTrackArray As New ArrayList


        Try
            xdoc = New XmlDocument
            xdoc.Load(Filename)
        Catch ex As Exception

        End Try

        ' Start is seeded with MaxValue and end with MinValue, so the first parsed point replaces
        ' both. If no point parses, start stays after end and isInInterval is False for every
        ' date.
        Try
            If mTrackStart.ContainsKey(Filename) Then
                mTrackStart.Item(Filename) = Date.MaxValue
            Else
                mTrackStart.Add(Filename, Date.MaxValue)
            End If
            If mTrackEnd.ContainsKey(Filename) Then
                mTrackEnd.Item(Filename) = Date.MinValue
            Else
                mTrackEnd.Add(Filename, Date.MinValue)
            End If

            If xdoc Is Nothing Then Exit Sub
            ' Switching to en-US makes CDbl read "." as the decimal separator in lat, lon and ele,
            ' and makes ParseExact's CurrentCulture en-US. The culture is restored after the outer
            ' Try, so it is restored even when parsing fails.
            ci_save = Thread.CurrentThread.CurrentCulture
            Thread.CurrentThread.CurrentCulture = ci
            xelement = xdoc.DocumentElement


            'xmlns="http://www.topografix.com/GPX/1/1"
            Dim xdnsm As New XmlNamespaceManager(xdoc.NameTable)
            ' Only GPX 1.1 documents match this namespace. Otherwise root is Nothing and no tracks
            ' are read.
            xdnsm.AddNamespace("g", "http://www.topografix.com/GPX/1/1")
            root = xelement.SelectSingleNode("/g:gpx", xdnsm)


            For Each node As XmlNode In root.ChildNodes
                If node.Name.ToLower = "trk" Then
                    ' A trk without a name element (GPX allows it) gets an empty name.
                    Dim nodeName = node.SelectSingleNode("g:name", xdnsm)
                    mGPXname = If(nodeName Is Nothing, "", nodeName.InnerText)
                    mTrackArray = New ArrayList
                    For Each child As XmlNode In node.ChildNodes
                        If child.Name.ToLower = "trkseg" Then
                            For Each leaf As XmlNode In child.ChildNodes
                                ' Each point has its own Try, so a point with a missing or
                                ' unparsable lat, lon, ele or time is dropped and the rest of the
                                ' segment is kept.
                                Try
                                    mTrkPoint = Nothing
                                    mTrkPoint.Latitude = CDbl(leaf.Attributes("lat").Value)
                                    mTrkPoint.Longitude = CDbl(leaf.Attributes("lon").Value)
                                    Dim mNode_ele = leaf.SelectSingleNode("g:ele", xdnsm)
                                    mTrkPoint.Altitude = CDbl(mNode_ele.InnerText)
                                    Dim mNode_time = leaf.SelectSingleNode("g:time", xdnsm)
                                    ' AdjustToUniversal brings the parsed time to UTC first, and
                                    ' the lines below shift it by a whole-hour or fractional
                                    ' offset to local time.
                                    mTrkPoint.Datum = Date.ParseExact(mNode_time.InnerText, My.Settings.geotagger_gpxDateFormat, CultureInfo.CurrentCulture, DateTimeStyles.AdjustToUniversal)

                                    If mCustomTimezone Then
                                        ' CustomTimeZoneOffset defaults to Decimal.MinValue, which
                                        ' makes AddHours throw, so every point is skipped unless
                                        ' the offset is set before CustomTimezone is enabled.
                                        ' Fractional hours work, for example 5.5 for +05:30.
                                        mTrkPoint.Datum = mTrkPoint.Datum.AddHours(mCustomTimezoneOffset)
                                        If mDSTactive Then
                                            ' DST adds one further hour, so an offset of 1 with
                                            ' DST active shifts the time by 2 hours.
                                            mTrkPoint.Datum = mTrkPoint.Datum.AddHours(1)
                                        End If
                                    Else
                                        ' The offset comes from the machine's zone for this
                                        ' point's own date, so daylight saving follows the
                                        ' recording date and not the current date.
                                        mTrkPoint.Datum = mTrkPoint.Datum.AddHours(GetTimezoneOffset(mTrkPoint.Datum))
                                    End If

                                    ' Start and end cover every point of every track in the file.
                                    If mTrkPoint.Datum < CDate(mTrackStart.Item(Filename)) Then mTrackStart.Item(Filename) = mTrkPoint.Datum
                                    If mTrkPoint.Datum > CDate(mTrackEnd.Item(Filename)) Then mTrackEnd.Item(Filename) = mTrkPoint.Datum

                                    mTrackArray.Add(mTrkPoint)
                                    mTrkPoint = Nothing
                                Catch ex As Exception

                                End Try
                            Next
                        End If
                        ' Keeps the form responsive while large files load.
                        My.Application.DoEvents()
                    Next


                    mTrack = Nothing
                    mTrack.Name = mGPXname
                    mTrack.TrackPoints = mTrackArray
                    ' Track names are keys, so a name met before in this file gets the track's
                    ' number, and the track is kept with the ones after it.
                    If ht.ContainsKey(mTrack.Name) Then mTrack.Name &= " (" & (ht.Count + 1) & ")"
                    ht.Add(mTrack.Name, mTrack)
                    mTrack = Nothing
                End If
            Next

        Catch Exc As Exception

        End Try
        Thread.CurrentThread.CurrentCulture = ci_save

        ' mGPXTracks always refers to the last file added, so TrackPointsCount counts that file's
        ' tracks only.
        mGPXTracks = ht
        ' A file that is already loaded is read again in its place. A file that failed to parse
        ' is still registered, with an empty track table.
        mGPXdata(Filename) = mGPXTracks
    End Sub

    ''' <summary>
    ''' The start and end entries for the file remain, and AddGPX overwrites them if the file is
    ''' added again.
    ''' </summary>
    Public Sub RemoveGPX(ByVal filename As String)
        Try
            If filename = "" Then Exit Sub
            mGPXdata.Remove(filename)
        Catch ex As Exception

        End Try
    End Sub
    Public Sub RemoveAllGPX()
        mGPXTracks.Clear()
        mGPXdata.Clear()
    End Sub

    ''' <summary>
    ''' Určení offsetu lokálního času pro zvolený datum
    ''' </summary>
    ''' <param name="GetOffsetForDate">Datum, pro které se získává offset</param>
    ''' <returns>offset lokálního času vůči UTC v hodinách</returns>
    Private Function GetTimezoneOffset(ByVal GetOffsetForDate As Date) As Decimal
        Dim mUTC As TimeSpan = Nothing
        Dim mTimeZoneOffset As Decimal = Nothing

        Try
            ' Treats the value as local time for the zone lookup.
            GetOffsetForDate = Date.SpecifyKind(GetOffsetForDate, DateTimeKind.Local)
            mUTC = TimeZone.CurrentTimeZone.GetUtcOffset(GetOffsetForDate)
            ' A +02:00 zone gives 2 and a +05:30 zone gives 5.5. If the lookup fails, the function
            ' returns 0.
            mTimeZoneOffset = mUTC.TotalHours()
        Catch ex As Exception

        End Try

        Return mTimeZoneOffset
    End Function

    ''' <summary>
    ''' Vypočtení délky celé trasy
    ''' </summary>
    ''' <param name="Filename">Název tracku</param>
    ''' <returns>Délka tracku</returns>
    Public Function GetTrackLength(ByVal Filename As String) As Double
        Dim res As Double = 0
        Dim GPXTrack As New GPXTrack
        Dim mTracks As New Hashtable
        Try
            mTracks = mGPXdata.Item(Filename)

            For Each item As GPXTrack In mTracks.Values
                GPXTrack = item
                res += GetTrackLength(GPXTrack)
            Next

        Catch ex As Exception

        End Try
        Return res
    End Function

    ''' <summary>
    ''' Vypočtení délky samotného tracku
    ''' </summary>
    ''' <param name="MeteredTrack">Vlastní trasa pro které se počítá délka</param>
    ''' <returns>Délka trasy</returns>
    Public Function GetTrackLength(ByVal MeteredTrack As GPXTrack) As Double
        Dim mDelka As Double = 0
        Dim mTrack As GPXTrack = MeteredTrack
        Dim BodA As New GPXTrkPoint
        Dim BodB As New GPXTrkPoint
        Dim GeoCalc As New GeodeticCalculator
        Dim reference As Ellipsoid = Ellipsoid.WGS84
        Dim pointA As New GlobalCoordinates
        Dim pointB As New GlobalCoordinates
        Dim geoCurve As GeodeticCurve

        Try
            For i As Integer = 0 To mTrack.TrackPoints.Count - 2
                BodA = mTrack.TrackPoints(i)
                BodB = mTrack.TrackPoints(i + 1)

                pointA = New GlobalCoordinates(New Angle(BodA.Latitude), New Angle(BodA.Longitude))
                pointB = New GlobalCoordinates(New Angle(BodB.Latitude), New Angle(BodB.Longitude))

                geoCurve = GeoCalc.CalculateGeodeticCurve(reference, pointA, pointB)
                mDelka += geoCurve.EllipsoidalDistance
                pointA = Nothing
                pointB = Nothing

            Next
        Catch ex As Exception

        End Try

        Return mDelka
    End Function

    ''' <summary>
    ''' Zjištění, zda je zvolený datum v některém z intervalů dostupných tras
    ''' </summary>
    ''' <param name="Datum">Zadané datum</param>
    ''' <returns>Název tracku v kterém se nachní datum pokud takový existuje, nebo empty string pokud datum není z intervalu</returns>
    Public Function isInInterval(ByVal Datum As Date) As String
        Dim res As String = ""
        For Each key As String In mGPXdata.Keys
            If isInInterval(key, Datum) Then
                res = key
            End If
        Next
        Return res
    End Function

    ''' <summary>
    ''' Zjištění, zda se datum nachází v rámci reportovaného intervalu 
    ''' </summary>
    ''' <param name="Filename">Název trasy</param>
    ''' <param name="Datum">Datum pro odhad jeho nachází mezi start/end datem zvoleneho tracku</param>
    ''' <returns>TRUE pokud ano, jinak FALSE</returns>
    Public Function isInInterval(ByVal Filename As String, ByVal Datum As Date) As Boolean
        Dim inIntervall As Boolean = False
        Try
            ' Returning Nothing from a Boolean function yields False.
            If Me.GPXTracks(Filename).Count = 0 Then Return Nothing

            ' Both bounds are inclusive.
            If (Datum < Me.TrackStartDate(Filename)) Or (Datum > Me.TrackEndDate(Filename)) Then
                inIntervall = False
                Exit Function
            Else
                inIntervall = True
            End If
        Catch ex As Exception

        End Try

        Return inIntervall
    End Function

    ''' <summary>
    ''' najde nejbliý čas vzhledem k Datum z GPX souboru
    ''' </summary>
    Function GetCoordsByTime(ByVal Filename As String, ByVal Datum As Date) As Coordinate
        Dim Res As Coordinate
        Dim BestValue As Double = Double.MaxValue
        Dim BestMinutes As Double = Double.MaxValue
        Dim mTrackPoint As New GPXTrkPoint
        Dim mTrackPointsHT As New Hashtable
        Dim mTrackWalk As New GPXTrack

        Try
            Res.Latitude = 0
            Res.Longitude = 0
            mTrackPointsHT = Me.GPXTracks(Filename)

            For Each lGpxTrack As GPXTrack In mTrackPointsHT.Values
                mTrackWalk = lGpxTrack
                For Each ltrkpoint As GPXTrkPoint In mTrackWalk.TrackPoints
                    mTrackPoint = ltrkpoint
                    BestValue = Math.Abs(mTrackPoint.Datum.Subtract(Datum).TotalMinutes)
                    If (BestValue < My.Settings.geotagger_search_interval) And (BestValue < BestMinutes) Then
                        BestMinutes = BestValue
                        Res.Altitude = mTrackPoint.Altitude
                        Res.Latitude = mTrackPoint.Latitude
                        Res.Longitude = mTrackPoint.Longitude
                    End If
                Next
            Next
        Catch ex As Exception

        End Try

        Return Res
    End Function
End Class
