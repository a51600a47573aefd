' Runs place-name searches and coordinate lookups against a remote service that replies in XML,
' and loads a downloaded 256×256 image into an OpenGL texture. mapsearchstart escapes the search
' text into a query URL and downloads the reply. When asked, it rebuilds the shared _resultGrid
' with one row per named match, and it returns the first match's name. mapsearchstartPoint formats
' a longitude, latitude and the class's zoom into a query, then reads address parts from child
' elements and joins two of them. An exception in either lookup makes it return the CachedText12
' default. ExtendedWebClient adds a settable request timeout to WebClient.
Imports System.Windows.Forms
Imports System.Xml

Partial Public Class setcadmapclass

    Public Shared Function mapsearchstart(searchyap As Boolean, searchtext As String) As String

        ' The search text has one substring replaced and is then URI-escaped, so its reserved
        ' characters cannot alter the query string appended to the fixed prefix.
        Dim searchurl As String = Resources.StringTable.CachedText239() + Uri.EscapeDataString(searchtext.Replace(Resources.StringTable.CachedText240(), Resources.StringTable.CachedText12()))
        Try
            ' A 1800 ms timeout is passed through ExtendedWebClient.GetWebRequest; a slower reply
            ' throws and lands in the catch, giving the default result.
            Dim Client As New ExtendedWebClient(1800)
            Client.Headers.Add(Resources.StringTable.CachedText241(), Resources.StringTable.CachedText242())
            Client.Headers.Add(Resources.StringTable.CachedText243(), Resources.StringTable.CachedText244())
            Client.Headers.Add(Resources.StringTable.CachedText245(), Resources.StringTable.CachedText246())
            ' ServicePointManager.SecurityProtocol is process-wide, so this setting also applies
            ' to every later connection in the program, not only this client. It must be set
            ' before DownloadString opens the connection.
            System.Net.ServicePointManager.SecurityProtocol = Net.SecurityProtocolType.Tls12


            Dim results As String = Client.DownloadString(searchurl)

            ' _resultGrid is shared state. Only a True searchyap clears and rebuilds it; with
            ' False the grid is untouched and only the returned name matters.
            If searchyap = True Then
                _resultGrid.Columns.Clear()
                _resultGrid.Rows.Clear()
                _resultGrid.AutoGenerateColumns = False
                _resultGrid.RowHeadersVisible = False
                _resultGrid.MultiSelect = False
                _resultGrid.SelectionMode = DataGridViewSelectionMode.FullRowSelect
                _resultGrid.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells
                _resultGrid.DefaultCellStyle.WrapMode = DataGridViewTriState.True
                Dim yeniTextBoxColumn As New DataGridViewTextBoxColumn()
                yeniTextBoxColumn.HeaderText = Resources.StringTable.CachedText247()
                yeniTextBoxColumn.ReadOnly = True
                yeniTextBoxColumn.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
                ' FillWeight is relative between Fill columns: 15 against the second column's 100
                ' gives this column 15/115, about 13% of the width.
                yeniTextBoxColumn.FillWeight = 15 'ilk haneyi % kaç kullanacak. gerisi %100
                _resultGrid.Columns.Add(yeniTextBoxColumn)

                yeniTextBoxColumn = New DataGridViewTextBoxColumn()
                yeniTextBoxColumn.HeaderText = Resources.StringTable.CachedText248()
                yeniTextBoxColumn.ReadOnly = True
                yeniTextBoxColumn.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
                yeniTextBoxColumn.FillWeight = 100
                _resultGrid.Columns.Add(yeniTextBoxColumn)
            End If
            Dim doc As New XmlDocument
            ' With no resolver, LoadXml does not fetch external DTDs or entities referenced by the
            ' reply.
            doc.XmlResolver = Nothing
            doc.LoadXml(results)
            ' GetElementsByTagName matches at any depth, so every such element in the reply is a
            ' candidate result.
            Dim elemList As XmlNodeList = doc.GetElementsByTagName(Resources.StringTable.CachedText249())
            Dim sonuc As String = Resources.StringTable.CachedText12()
            For Each eleman As XmlNode In elemList
                ' Attributes are read by splitting the element's raw XML on double quotes. After
                ' trimming, a piece equal to a key string is taken as a name, and the piece after
                ' it as that key's value.
                Dim say As String() = eleman.OuterXml.ToString.Split(""""c)
                Dim ad As String = Resources.StringTable.CachedText12()
                Dim lat As Double = 0
                Dim lon As Double = 0
                For i = 0 To say.Count - 1
                    Dim str As String = say(i).Trim
                    Select Case str
                        Case Resources.StringTable.CachedText250()
                            ' CachedText19 is swapped for CachedText18 before Visual Basic's
                            ' implicit String-to-Double conversion, which follows the current
                            ' culture. Text that still cannot be parsed throws and ends the whole
                            ' search in the catch.
                            lon = say(i + 1).Replace(Resources.StringTable.CachedText19(), Resources.StringTable.CachedText18())
                        Case Resources.StringTable.CachedText251()
                            lat = say(i + 1).Replace(Resources.StringTable.CachedText19(), Resources.StringTable.CachedText18())
                        Case Resources.StringTable.CachedText252()
                            ad = say(i + 1)
                        Case Resources.StringTable.CachedText253()
                            Dim turu = say(i + 1)
                    End Select

                Next
                ' A match without name text adds no row and cannot become the return value. A
                ' match that has a name but lacks a coordinate shows that coordinate as 0.
                If ad <> Resources.StringTable.CachedText12() Then
                    If searchyap = True Then
                        ' The first cell holds the row count before the add, so rows are numbered
                        ' 0, 1, 2… in document order.
                        Dim Index As Integer = _resultGrid.Rows.Count()
                        Dim lons As String = lon.ToString
                        Dim lats As String = lat.ToString
                        ' The reverse swap turns CachedText18 back into CachedText19 for the
                        ' displayed coordinate text.
                        If lons.Contains(Resources.StringTable.CachedText18()) = True Then
                            lons = lons.Replace(Resources.StringTable.CachedText18(), Resources.StringTable.CachedText19())
                        End If
                        If lats.Contains(Resources.StringTable.CachedText18()) = True Then
                            lats = lats.Replace(Resources.StringTable.CachedText18(), Resources.StringTable.CachedText19())
                        End If
                        _resultGrid.Rows.Add(Index, ad & Resources.StringTable.CachedText254() & lons & Resources.StringTable.CachedText255() & lats)
                    End If

                    ' Only the first named match is kept as the result; later matches only add
                    ' grid rows.
                    If sonuc = Resources.StringTable.CachedText12() Then
                        sonuc = ad
                    End If
                End If
            Next

            Return sonuc
        Catch ex As Exception

        End Try

        ' Reached only after an exception was caught above.
        Return Resources.StringTable.CachedText12()
    End Function
    Public Shared Function mapsearchstartPoint(lon As Double, lat As Double) As String

        ' The coordinates get the same separator swap as the grid text, longitude first. zoom is
        ' read from the class's state, not passed in.
        Dim cor As String = Resources.StringTable.CachedText250() + lon.ToString.Replace(Resources.StringTable.CachedText18(), Resources.StringTable.CachedText19()) + Resources.StringTable.CachedText280() + lat.ToString.Replace(Resources.StringTable.CachedText18(), Resources.StringTable.CachedText19()) + Resources.StringTable.CachedText281() & zoom & Resources.StringTable.CachedText282()
        Dim searchurl As String = Resources.StringTable.CachedText283() + cor


        Try

            Dim Request As Net.HttpWebRequest
            Dim Response As System.Net.HttpWebResponse
            ' No timeout is set, so HttpWebRequest's default of 100 seconds applies to each
            ' GetResponse.
            Request = Net.WebRequest.Create(searchurl)
            Request.Method = Resources.StringTable.CachedText284()
            Request.UserAgent = Resources.StringTable.CachedText285()
            Request.GetResponse()
            Response = Request.GetResponse()
            Dim results As String = Resources.StringTable.CachedText12()
            ' Disposing the reader at the end of the Using block also closes the response stream
            ' it wraps.
            Dim sr As IO.StreamReader = New IO.StreamReader(Response.GetResponseStream())
            Using (sr)
                results = sr.ReadToEnd()
                sr.Close()
            End Using

            Dim doc As New XmlDocument
            doc.XmlResolver = Nothing
            doc.LoadXml(results)
            Dim elemList As XmlNodeList = doc.GetElementsByTagName(Resources.StringTable.CachedText286())
            Dim adtown As String = Resources.StringTable.CachedText12()
            Dim adcity As String = Resources.StringTable.CachedText12()
            Dim adlocality As String = Resources.StringTable.CachedText12()
            Dim ad_state As String = Resources.StringTable.CachedText12()
            Dim ad_town As String = Resources.StringTable.CachedText12()
            ' A child whose raw XML contains a marker anywhere, including in its text, overwrites
            ' that variable. One child can feed several variables, and for a repeated marker the
            ' last child in document order wins.
            For Each eleman As XmlNode In elemList
                For i = 0 To eleman.ChildNodes.Count - 1
                    If eleman.ChildNodes(i).OuterXml.Contains(Resources.StringTable.CachedText287()) = True Then
                        adtown = eleman.ChildNodes(i).InnerText
                    End If
                    If eleman.ChildNodes(i).OuterXml.Contains(Resources.StringTable.CachedText288()) Then
                        adlocality = eleman.ChildNodes(i).InnerText
                    End If
                    If eleman.ChildNodes(i).OuterXml.Contains(Resources.StringTable.CachedText289()) Then
                        adcity = eleman.ChildNodes(i).InnerText
                    End If
                    If eleman.ChildNodes(i).OuterXml.Contains(Resources.StringTable.CachedText290()) Then
                        ad_state = eleman.ChildNodes(i).InnerText
                    End If
                    If eleman.ChildNodes(i).OuterXml.Contains(Resources.StringTable.CachedText291()) Then
                        ad_town = eleman.ChildNodes(i).InnerText
                    End If

                Next

            Next
            ' Precedence: ad_state replaces adtown, and for the city part ad_town beats
            ' adlocality, which beats adcity. Example: city "A", locality "B" and no ad_town give
            ' "B".
            If ad_state <> Resources.StringTable.CachedText12() Then adtown = ad_state
            If adlocality <> Resources.StringTable.CachedText12() Then adcity = adlocality
            If ad_town <> Resources.StringTable.CachedText12() Then adcity = ad_town
            ' The two parts are joined by CachedText111 even when either is still the default.
            Return adtown & Resources.StringTable.CachedText111() & adcity

        Catch ex As Exception

        End Try

        Return Resources.StringTable.CachedText12()
    End Function

    ''' <summary>
    ''' Builds a tile URL from x, y and zoom and uploads the image into the GlTextureId texture.
    ''' There is no catch, so request or decoding errors reach the caller. GetResponse usually
    ''' throws a WebException for error statuses.
    ''' </summary>
    Public Sub denemeharita(ix As Integer, iy As Integer, zoom2 As Integer)
        Dim web_url As String
        web_url = Resources.StringTable.CachedText256() & ix & Resources.StringTable.CachedText23() & iy & Resources.StringTable.CachedText24() & zoom2 & Resources.StringTable.CachedText12()
        Dim myHttpWebRequest As Net.HttpWebRequest = CType(Net.WebRequest.Create(web_url), Net.HttpWebRequest)
        myHttpWebRequest.UserAgent = Resources.StringTable.CachedText94()
        Using httpResponse As Net.HttpWebResponse = CType(myHttpWebRequest.GetResponse, Net.HttpWebResponse)
        ' Only OK, 301 and 302 responses whose content type starts with CachedText95 are used;
        ' anything else returns without touching the texture.
        If (httpResponse.StatusCode = Net.HttpStatusCode.OK OrElse httpResponse.StatusCode = Net.HttpStatusCode.MovedPermanently OrElse httpResponse.StatusCode = Net.HttpStatusCode.Found) Then
            'yönlenirse, yönlendirilmiş? yani moved permenantly, internal redirect code 301

            If (httpResponse.ContentType.StartsWith(Resources.StringTable.CachedText95(), StringComparison.OrdinalIgnoreCase)) Then
                Using stream As IO.Stream = httpResponse.GetResponseStream
                    Using bitmap = New Drawing.Bitmap(stream)
                    Dim lockedBitmap As Imaging.BitmapData
                    ' The lock rectangle is fixed at 256×256. A smaller image makes LockBits
                    ' throw, and a larger one contributes only its top-left 256×256 pixels.
                    Dim rect = New Rectangle(0, 0, 256, 256)
                    ' Format32bppArgb is stored in memory as B, G, R, A bytes, which matches the
                    ' GL_BGRA_EXT/GL_UNSIGNED_BYTE upload. Rows are 256×4 = 1024 bytes, so GL's
                    ' default 4-byte row alignment fits with no padding.
                    lockedBitmap = bitmap.LockBits(rect, Imaging.ImageLockMode.ReadOnly, Imaging.PixelFormat.Format32bppArgb)
                    Tao.OpenGl.Gl.glEnable(Tao.OpenGl.Gl.GL_TEXTURE_2D) ' texture mapping aç
                    Tao.OpenGl.Gl.glBindTexture(Tao.OpenGl.Gl.GL_TEXTURE_2D, GlTextureId) 'hangi textureye kimlik
                    ' The upload must happen while the bits are locked, because Scan0 is invalid
                    ' after UnlockBits. glTexImage2D copies the pixels, so the bitmap can be
                    ' released right after. A current GL context is required on the calling
                    ' thread.
                    Tao.OpenGl.Gl.glTexImage2D(Tao.OpenGl.Gl.GL_TEXTURE_2D, 0, Tao.OpenGl.Gl.GL_RGBA, 256, 256, 0, Tao.OpenGl.Gl.GL_BGRA_EXT, Tao.OpenGl.Gl.GL_UNSIGNED_BYTE, lockedBitmap.Scan0) 'glde bitmapi alıyor
                    Tao.OpenGl.Gl.glTexEnvf(Tao.OpenGl.Gl.GL_TEXTURE_ENV, Tao.OpenGl.Gl.GL_TEXTURE_ENV_MODE, Tao.OpenGl.Gl.GL_REPLACE)
                    Tao.OpenGl.Gl.glTexEnvf(Tao.OpenGl.Gl.GL_TEXTURE_ENV, Tao.OpenGl.Gl.GL_TEXTURE_ENV_MODE, Tao.OpenGl.Gl.GL_MODULATE)
                    ' Both filters are GL_LINEAR with no mipmaps, so the texture is complete
                    ' without generating mipmap levels.
                    Tao.OpenGl.Gl.glTexParameteri(Tao.OpenGl.Gl.GL_TEXTURE_2D, Tao.OpenGl.Gl.GL_TEXTURE_MAG_FILTER, Tao.OpenGl.Gl.GL_LINEAR)
                    Tao.OpenGl.Gl.glTexParameteri(Tao.OpenGl.Gl.GL_TEXTURE_2D, Tao.OpenGl.Gl.GL_TEXTURE_MIN_FILTER, Tao.OpenGl.Gl.GL_LINEAR)
                    ' Clamping to the edge keeps samples at the tile border from wrapping to the
                    ' opposite side.
                    Tao.OpenGl.Gl.glTexParameteri(Tao.OpenGl.Gl.GL_TEXTURE_2D, Tao.OpenGl.Gl.GL_TEXTURE_WRAP_S, Tao.OpenGl.Gl.GL_CLAMP_TO_EDGE)
                    Tao.OpenGl.Gl.glTexParameteri(Tao.OpenGl.Gl.GL_TEXTURE_2D, Tao.OpenGl.Gl.GL_TEXTURE_WRAP_T, Tao.OpenGl.Gl.GL_CLAMP_TO_EDGE)
                    bitmap.UnlockBits(lockedBitmap)
                    Tao.OpenGl.Gl.glDisable(Tao.OpenGl.Gl.GL_TEXTURE_2D)
                    lockedBitmap = Nothing
                    rect = Nothing
                    End Using
                End Using
            End If
        End If
        End Using
    End Sub


    ''' <summary>
    ''' Describes one map tile: its pixel position and zoom, four corner vectors and a texture state
    ''' number.
    ''' </summary>
    Public Structure wgsUtmKare
        Public pixelX As Long 'sağ üst x
        Public pixelY As Long 'sağ üst y
        Public zoom As Integer
        Public Corner1 As ObjLib.Vector '39 lu koordinat sağ üst
        Public Corner2 As ObjLib.Vector '39 lu
        Public Corner3 As ObjLib.Vector '39 lu
        Public Corner4 As ObjLib.Vector '39 lu
        Public gltextureno As Long '1 ise texture yüklenmiyor 2 texture yüklendi
    End Structure


    ''' <summary>
    ''' WayPoints is a reference type: a new value of this structure has Nothing there until a list
    ''' is assigned, and copies of the structure share one list.
    ''' </summary>
    Public Structure MapRouteData
        Public Mode As Integer
        Public WayPoints As List(Of ObjLib.Vector)
    End Structure

End Class

Partial Public Class setcadmapclass

End Class
''' <summary>
''' WebClient has no timeout setting of its own; overriding GetWebRequest applies Timeout to every
''' request the client creates.
''' </summary>
Public Class ExtendedWebClient
    Inherits System.Net.WebClient
    ' Timeout specified in milliseconds
    Public Property Timeout() As Integer
    Public Sub New()
        ' Default timeout of 60000 ms, that is 60 seconds.
        Me.Timeout = 60000
    End Sub
    Public Sub New(ByVal timeout As Integer)
        Me.Timeout = timeout
    End Sub
    Protected Overrides Function GetWebRequest(ByVal address As System.Uri) As System.Net.WebRequest
        Dim r As System.Net.WebRequest = MyBase.GetWebRequest(address)
        ' WebRequest.Timeout applies to synchronous calls such as DownloadString.
        r.Timeout = Me.Timeout
        Return r
    End Function
End Class
