' Serializes drawing entities into a binary file that is already open, with one method per entity
' kind. Each method copies the live object into a flat structure and writes it with FilePut at the
' current file position. Every record has the same order: a four-byte Integer tag naming the kind,
' then an Integer holding the UTF-8 byte count of the text without its trailing null (only for
' kinds that carry text), then the structure, then SaveEntityAttributes for the same entity.
' Records follow one another in call order because nothing here seeks. Layer, line type, text
' style, style and custom shape references are stored as ids, not objects.
Partial Public Class SaveFileClass0

	''' <summary>
	''' Writes a line under tag 1. The Entity argument is converted to Line, so passing another kind
	''' raises an InvalidCastException at the first statement.
	''' </summary>
	Public Sub save_entities_line(ByVal objee1 As Entity, ByVal ownerid As Integer, ByVal Fileno As Integer) 'line 
		Dim mycizgi As Line = objee1
		Dim objeVersion1 As New Ver1Line
		' Only this writer copies the entity ID; the ray and construction-line writers below leave
		' it at the structure's default.
		objeVersion1.ID = objee1.ID
		objeVersion1.StartPt = mycizgi.StartPt
		objeVersion1.EndPt = mycizgi.EndPt
		objeVersion1.Layer = mycizgi._Layer.GlID
		objeVersion1.LineType = mycizgi.MyLineType.id
		' Both the RGB channels and the palette index are stored, with T taking UseTrueColor. The
		' same five-field mapping is repeated for every Color and Fillcolor below.
		With objeVersion1.Color
			.R = mycizgi._Color.R
			.G = mycizgi._Color.G
			.B = mycizgi._Color.B
			.i = mycizgi._Color.Index
			.T = mycizgi._Color.UseTrueColor
		End With
		objeVersion1.LineWeight = mycizgi._LineWeight
		objeVersion1.TypeAlt = mycizgi.TypeAlt
		objeVersion1.owner = ownerid
		objeVersion1.LineTypeScale = mycizgi._LineTypeScale
		objeVersion1.kalinlik = mycizgi.kalinlik
		' A line record has no length field, since Ver1Line holds no text: tag, structure,
		' attributes.
		FilePut(Fileno, 1I) '*********  START ONJECT SPECIFIER *******

		FilePut(Fileno, objeVersion1, -1)
		SaveEntityAttributes(mycizgi, Fileno)
		objeVersion1 = Nothing
	End Sub

	''' <summary>
	''' Same Ver1Line layout as a line but tagged 41, so only the tag tells a ray from a plain line
	''' in the file.
	''' </summary>
	Public Sub save_entities_Ray(ByVal objee1 As Entity, ByVal ownerid As Integer, ByVal Fileno As Integer) 'line 
		Dim mycizgi As RayLine = objee1
		Dim objeVersion1 As New Ver1Line
		objeVersion1.StartPt = mycizgi.StartPt
		objeVersion1.EndPt = mycizgi.EndPt
		objeVersion1.Layer = mycizgi._Layer.GlID
		objeVersion1.LineType = mycizgi.MyLineType.id
		With objeVersion1.Color
			.R = mycizgi._Color.R
			.G = mycizgi._Color.G
			.B = mycizgi._Color.B
			.i = mycizgi._Color.Index
			.T = mycizgi._Color.UseTrueColor
		End With
		objeVersion1.LineWeight = mycizgi._LineWeight
		objeVersion1.TypeAlt = mycizgi.TypeAlt
		objeVersion1.owner = ownerid
		objeVersion1.LineTypeScale = mycizgi._LineTypeScale
		objeVersion1.kalinlik = mycizgi.kalinlik
		FilePut(Fileno, 41I) '*********  START ONJECT SPECIFIER *******
		FilePut(Fileno, objeVersion1, -1)
		SaveEntityAttributes(mycizgi, Fileno)
		objeVersion1 = Nothing
	End Sub
	''' <summary>
	''' Construction lines reuse the Ver1Line layout under tag 42, with the same fields as rays.
	''' </summary>
	Public Sub save_entities_ConsRay(ByVal objee1 As Entity, ByVal ownerid As Integer, ByVal Fileno As Integer) 'line 
		Dim mycizgi As ConstLine = objee1
		Dim objeVersion1 As New Ver1Line
		objeVersion1.StartPt = mycizgi.StartPt
		objeVersion1.EndPt = mycizgi.EndPt
		objeVersion1.Layer = mycizgi._Layer.GlID
		objeVersion1.LineType = mycizgi.MyLineType.id
		With objeVersion1.Color
			.R = mycizgi._Color.R
			.G = mycizgi._Color.G
			.B = mycizgi._Color.B
			.i = mycizgi._Color.Index
			.T = mycizgi._Color.UseTrueColor
		End With
		objeVersion1.LineWeight = mycizgi._LineWeight
		objeVersion1.TypeAlt = mycizgi.TypeAlt
		objeVersion1.owner = ownerid
		objeVersion1.LineTypeScale = mycizgi._LineTypeScale
		objeVersion1.kalinlik = mycizgi.kalinlik
		FilePut(Fileno, 42I) '*********  START ONJECT SPECIFIER *******
		FilePut(Fileno, objeVersion1, -1)
		SaveEntityAttributes(mycizgi, Fileno)
		objeVersion1 = Nothing
	End Sub
	Public Sub save_entities_point(ByVal objee1 As Entity, ByVal ownerid As Integer, ByVal Fileno As Integer)
		Dim mycizgi As PointEnt = objee1
		' A null is appended before encoding, so the array always has at least one byte and
		' txt_uzunlugu counts the text bytes alone. A label "A1" gives three bytes and a length of
		' 2. A label that is empty or Nothing gives one byte and a length of 0.
		Dim b_txt() As Byte = System.Text.Encoding.UTF8.GetBytes(mycizgi.label & vbNullChar)
		' The length is in UTF-8 bytes, not characters: "ğ" encodes to two bytes plus the null, so
		' the length is 2.
		Dim txt_uzunlugu As Integer = b_txt.Count - 1
		Dim objeVersion1 As New Ver1Point3
		objeVersion1.x = mycizgi._x
		objeVersion1.y = mycizgi._y
		objeVersion1.z = mycizgi._z
		objeVersion1.Layer = mycizgi._Layer.GlID
		objeVersion1.LineType = mycizgi.MyLineType.id
		With objeVersion1.Color
			.R = mycizgi._Color.R
			.G = mycizgi._Color.G
			.B = mycizgi._Color.B
			.i = mycizgi._Color.Index
			.T = mycizgi._Color.UseTrueColor
		End With
		objeVersion1.LineWeight = mycizgi._LineWeight
		objeVersion1.TypeAlt = mycizgi.TypeAlt
		objeVersion1.owner = ownerid
		objeVersion1.LineTypeScale = mycizgi._LineTypeScale
		objeVersion1.kalinlik = mycizgi.kalinlik
		objeVersion1.kaynak_epsg = mycizgi.kaynak_epsg
		objeVersion1.hedef_epsg = mycizgi.hedef_epsg
		objeVersion1.label = b_txt
		FilePut(Fileno, 23I) '*********  START ONJECT SPECIFIER *******
		' The length sits between the tag and the structure, the order every text-bearing record
		' in this class uses.
		FilePut(Fileno, txt_uzunlugu, -1) 'must increaase each obje
		FilePut(Fileno, objeVersion1, -1)
		SaveEntityAttributes(mycizgi, Fileno)
		objeVersion1 = Nothing
	End Sub
	''' <summary>
	''' Writes single-line text under tag 7777 as Ver2Text. Text that is Nothing or empty produces
	''' no record at all: VB's = treats Nothing and "" as equal, so the method exits before the tag
	''' is written.
	''' </summary>
	Public Sub save_entities_Text(ByVal objee1 As Entity, ByVal ownerid As Integer, ByVal Fileno As Integer) 'Text 
		Dim mycizgi As TextObj = objee1
		Dim txt_uzunlugu As Integer = 1
		Dim b_txt() As Byte
		If mycizgi.textStr = vbNullString Then Exit Sub
		Dim objeVersion2 As New Ver2Text
		objeVersion2.Origin = mycizgi.Origin
		objeVersion2.Layer = mycizgi._Layer.GlID
		objeVersion2.LineType = mycizgi.MyLineType.id
		With objeVersion2.Color
			.R = mycizgi._Color.R
			.G = mycizgi._Color.G
			.B = mycizgi._Color.B
			.i = mycizgi._Color.Index
			.T = mycizgi._Color.UseTrueColor
		End With
		objeVersion2.LineWeight = mycizgi._LineWeight
		objeVersion2.TypeAlt = mycizgi.TypeAlt
		objeVersion2.owner = ownerid
		objeVersion2.LineTypeScale = mycizgi._LineTypeScale
		objeVersion2.kalinlik = mycizgi.kalinlik
		objeVersion2.Border = mycizgi._Border
		objeVersion2.Filled = mycizgi._Filled

		' A missing fill colour is replaced on the entity itself with AciColor(0, 0, 0). Saving
		' therefore changes the live object, and later reads of _Fillcolor see this value.
		If mycizgi._Fillcolor Is Nothing Then mycizgi._Fillcolor = New AciColor(0, 0, 0)
		With objeVersion2.Fillcolor
			.R = mycizgi._Fillcolor.R
			.G = mycizgi._Fillcolor.G
			.B = mycizgi._Fillcolor.B
			.i = mycizgi._Fillcolor.Index
			.T = mycizgi._Fillcolor.UseTrueColor
		End With
		objeVersion2.TextStyle = mycizgi.TextStyle.id
		objeVersion2.FontSize = mycizgi.FontSize
		b_txt = System.Text.Encoding.UTF8.GetBytes(mycizgi.textStr & vbNullChar)
		txt_uzunlugu = b_txt.Count - 1
		objeVersion2.textStr = b_txt
		objeVersion2.Uniqid = mycizgi.Uniqid
		objeVersion2.EtiketTipi = mycizgi.EtiketTipi
		objeVersion2.Angle = mycizgi.Angle
		objeVersion2.Scale = mycizgi.Scale
		' AttributeNameID is set only when the name is non-empty and is a key in
		' ActiveDoc1.custshapes; otherwise the field keeps the structure's default.
		If mycizgi.AttributeName <> vbNullString Then
			If ActiveDoc1.custshapes.ContainsKey(mycizgi.AttributeName) Then
				objeVersion2.AttributeNameID = ActiveDoc1.custshapes(mycizgi.AttributeName).id
			End If
		End If
		' Tag 7777 marks the Ver2Text layout, while multiline text uses tag 8 with Ver1Text, so
		' the two text kinds are told apart only by tag.
		FilePut(Fileno, 7777I)
		FilePut(Fileno, txt_uzunlugu, -1)
		FilePut(Fileno, objeVersion2, -1)
		SaveEntityAttributes(mycizgi, Fileno)
		objeVersion2 = Nothing

	End Sub

	''' <summary>
	''' Writes multiline text under tag 8 as Ver1Text with MText set True. It shares the single-line
	''' writer's empty-text exit, fill colour default and custom shape lookup, and adds the line
	''' width, spacing and attachment point.
	''' </summary>
	Public Sub save_entities_MText(ByVal objee1 As Entity, ByVal ownerid As Integer, ByVal Fileno As Integer) 'Text 
		Dim mycizgi As Mtext = objee1
		Dim txt_uzunlugu As Integer = 1
		Dim b_txt() As Byte
		If mycizgi.textStr = vbNullString Then Exit Sub
		Dim objeVersion1 As New Ver1Text
		objeVersion1.MText = True
		objeVersion1.Origin = mycizgi.Origin
		objeVersion1.Layer = mycizgi._Layer.GlID
		objeVersion1.LineType = mycizgi.MyLineType.id
		With objeVersion1.Color
			.R = mycizgi._Color.R
			.G = mycizgi._Color.G
			.B = mycizgi._Color.B
			.i = mycizgi._Color.Index
			.T = mycizgi._Color.UseTrueColor
		End With
		objeVersion1.LineWeight = mycizgi._LineWeight
		objeVersion1.TypeAlt = mycizgi.TypeAlt
		objeVersion1.owner = ownerid
		objeVersion1.LineTypeScale = mycizgi._LineTypeScale
		objeVersion1.kalinlik = mycizgi.kalinlik
		objeVersion1.Border = mycizgi._Border
		objeVersion1.Filled = mycizgi._Filled
		If mycizgi._Fillcolor Is Nothing Then mycizgi._Fillcolor = New AciColor(0, 0, 0)
		With objeVersion1.Fillcolor
			.R = mycizgi._Fillcolor.R
			.G = mycizgi._Fillcolor.G
			.B = mycizgi._Fillcolor.B
			.i = mycizgi._Fillcolor.Index
			.T = mycizgi._Fillcolor.UseTrueColor
		End With
		objeVersion1.TextStyle = mycizgi.TextStyle.id
		objeVersion1.FontSize = mycizgi.FontSize
		b_txt = System.Text.Encoding.UTF8.GetBytes(mycizgi.textStr & vbNullChar)
		txt_uzunlugu = b_txt.Count - 1
		objeVersion1.textStr = b_txt
		objeVersion1.Angle = mycizgi.Angle
		objeVersion1.Scale = mycizgi.Scale
		If mycizgi.AttributeName <> vbNullString Then
			If ActiveDoc1.custshapes.ContainsKey(mycizgi.AttributeName) Then
				objeVersion1.AttributeNameID = ActiveDoc1.custshapes(mycizgi.AttributeName).id
			End If
		End If
		objeVersion1.MLineWidth = mycizgi.MLineWidth
		objeVersion1.MlineSpacing = mycizgi.MlineSpacing
		objeVersion1.AttachmentPoint = mycizgi.AttachmentPoint
		FilePut(Fileno, 8I) '*********  START ONJECT SPECIFIER *******
		FilePut(Fileno, txt_uzunlugu, -1)
		FilePut(Fileno, objeVersion1, -1)
		SaveEntityAttributes(mycizgi, Fileno)
		objeVersion1 = Nothing

	End Sub
	''' <summary>
	''' Writes a polyline under tag 3307 as Ver1Polyline4. Unlike the spline record, it also carries
	''' alpha, an Etiket label with its byte length, and OzelMesafe.
	''' </summary>
	Public Sub save_entities_Polyline(ByVal objee1 As Entity, ByVal ownerid As Integer, ByVal Fileno As Integer) 'POLYLINE
		Dim mycizgi As PolyLineObj = objee1
		Dim txt_uzunlugu As Integer = 0
		Dim b_txt() As Byte
		Dim objeVersion1 As New Ver1Polyline4
		objeVersion1.Points = mycizgi.Points
		objeVersion1.Layer = mycizgi._Layer.GlID
		objeVersion1.LineType = mycizgi.MyLineType.id
		With objeVersion1.Color
			.R = mycizgi._Color.R
			.G = mycizgi._Color.G
			.B = mycizgi._Color.B
			.i = mycizgi._Color.Index
			.T = mycizgi._Color.UseTrueColor
		End With
		objeVersion1.LineWeight = mycizgi._LineWeight
		objeVersion1.TypeAlt = mycizgi.TypeAlt
		objeVersion1.owner = ownerid
		objeVersion1.LineTypeScale = mycizgi._LineTypeScale
		objeVersion1.kalinlik = mycizgi.kalinlik
		objeVersion1.Closed = mycizgi._Closed
		objeVersion1.Border = mycizgi._Border
		objeVersion1.Filled = mycizgi._Filled
		' There is no Nothing check on _Fillcolor here, unlike in the text writers, so it must
		' already be set before this call.
		With objeVersion1.Fillcolor
			.R = mycizgi._Fillcolor.R
			.G = mycizgi._Fillcolor.G
			.B = mycizgi._Fillcolor.B
			.i = mycizgi._Fillcolor.Index
			.T = mycizgi._Fillcolor.UseTrueColor
		End With
		objeVersion1.alpha = mycizgi._alpha
		' An Etiket of Nothing still yields one null byte, giving a length of 0.
		b_txt = System.Text.Encoding.UTF8.GetBytes(mycizgi.Etiket & vbNullChar)
		txt_uzunlugu = b_txt.Count - 1
		objeVersion1.Etiket = b_txt
		' OzelMesafe is filled from the entity's OzelMetre, not a field of the same name.
		objeVersion1.OzelMesafe = mycizgi.OzelMetre
		FilePut(Fileno, 3307I)
		FilePut(Fileno, txt_uzunlugu, -1)
		FilePut(Fileno, objeVersion1, -1)
		SaveEntityAttributes(mycizgi, Fileno)
		objeVersion1 = Nothing
	End Sub
	''' <summary>
	''' Writes a leader under tag 18, with DimText stored after its byte length. The leader's
	''' TypeAlt reaches the file only through the marker point below, because the record's own
	''' TypeAlt is never assigned.
	''' </summary>
	Public Sub save_entities_Leader(ByVal objee1 As Entity, ByVal ownerid As Integer, ByVal Fileno As Integer) 'LEADER
		Dim mycizgi As Leader = objee1
		Dim txt_uzunlugu As Integer = 0
		Dim objeVersion1 As New Ver1Leader
		Dim degisen_koordinat As Vector
		Dim eski_koordinat As Vector = Nothing
		' The marker is written into the leader's own third point before the points are copied, and
		' the original location is put back once the record is written. Index 2 needs at least
		' three points.
		If mycizgi.vertexler.Count > 4 Then
			eski_koordinat = mycizgi.points(2).Location
			' The marker keeps the fixed X value, carries TypeAlt in Y, and has Z at 0.
			degisen_koordinat = New Vector(-99009976, mycizgi.TypeAlt, 0)
			mycizgi.points(2).Location = degisen_koordinat
		End If
		objeVersion1.points = mycizgi.points
		objeVersion1.DimText = System.Text.Encoding.UTF8.GetBytes(mycizgi.DimText & vbNullChar)
		txt_uzunlugu = objeVersion1.DimText.Count - 1
		objeVersion1.Layer = mycizgi._Layer.GlID
		objeVersion1.LineType = mycizgi.MyLineType.id
		With objeVersion1.Color
			.R = mycizgi._Color.R
			.G = mycizgi._Color.G
			.B = mycizgi._Color.B
			.i = mycizgi._Color.Index
			.T = mycizgi._Color.UseTrueColor
		End With
		objeVersion1.LineWeight = mycizgi._LineWeight
		objeVersion1.owner = ownerid
		objeVersion1.LineTypeScale = mycizgi._LineTypeScale
		objeVersion1.kalinlik = mycizgi.kalinlik
		FilePut(Fileno, 18I) '*********  START ONJECT SPECIFIER *******
		FilePut(Fileno, txt_uzunlugu, -1)
		FilePut(Fileno, objeVersion1, -1)
		' The same Count test guards the restore, so eski_koordinat is used only when it was
		' captured. The restore runs after the record is written and before the attributes; an
		' exception from the writes above would leave the marker in place.
		If mycizgi.vertexler.Count > 4 Then mycizgi.points(2).Location = eski_koordinat
		SaveEntityAttributes(mycizgi, Fileno)
		objeVersion1 = Nothing
	End Sub

	''' <summary>
	''' Splines are written as Ver1Polyline under tag 14, with points, closed, border and fill data
	''' but no label or length field. As with polylines, _Fillcolor must be set beforehand.
	''' </summary>
	Public Sub save_entities_Spline(ByVal objee1 As Entity, ByVal ownerid As Integer, ByVal Fileno As Integer) 'SPLİNE = polyline
		Dim mycizgi As Spline = objee1
		Dim objeVersion1 As New Ver1Polyline
		objeVersion1.Points = mycizgi.Points
		objeVersion1.Layer = mycizgi._Layer.GlID
		objeVersion1.LineType = mycizgi.MyLineType.id
		With objeVersion1.Color
			.R = mycizgi._Color.R
			.G = mycizgi._Color.G
			.B = mycizgi._Color.B
			.i = mycizgi._Color.Index
			.T = mycizgi._Color.UseTrueColor
		End With
		objeVersion1.LineWeight = mycizgi._LineWeight
		objeVersion1.TypeAlt = mycizgi.TypeAlt
		objeVersion1.owner = ownerid
		objeVersion1.LineTypeScale = mycizgi._LineTypeScale
		objeVersion1.kalinlik = mycizgi.kalinlik
		objeVersion1.Closed = mycizgi._Closed
		objeVersion1.Border = mycizgi._Border
		objeVersion1.Filled = mycizgi._Filled
		With objeVersion1.Fillcolor
			.R = mycizgi._Fillcolor.R
			.G = mycizgi._Fillcolor.G
			.B = mycizgi._Fillcolor.B
			.i = mycizgi._Fillcolor.Index
			.T = mycizgi._Fillcolor.UseTrueColor
		End With
		FilePut(Fileno, 14I)
		FilePut(Fileno, objeVersion1, -1)
		SaveEntityAttributes(mycizgi, Fileno)
		objeVersion1 = Nothing
	End Sub
	''' <summary>
	''' Writes a multiline under tag 13 as Ver1Multiline, with the same geometry and fill fields as
	''' the spline plus a style id. _Fillcolor must be set beforehand.
	''' </summary>
	Public Sub save_entities_Multiline(ByVal objee1 As Entity, ByVal ownerid As Integer, ByVal Fileno As Integer) 'multiline
		Dim mycizgi As MultiLine = objee1
		Dim objeVersion1 As New Ver1Multiline
		objeVersion1.Points = mycizgi.Points
		objeVersion1.Layer = mycizgi._Layer.GlID
		objeVersion1.LineType = mycizgi.MyLineType.id
		With objeVersion1.Color
			.R = mycizgi._Color.R
			.G = mycizgi._Color.G
			.B = mycizgi._Color.B
			.i = mycizgi._Color.Index
			.T = mycizgi._Color.UseTrueColor
		End With
		objeVersion1.LineWeight = mycizgi._LineWeight
		objeVersion1.TypeAlt = mycizgi.TypeAlt
		objeVersion1.owner = ownerid
		objeVersion1.LineTypeScale = mycizgi._LineTypeScale
		objeVersion1.kalinlik = mycizgi.kalinlik
		objeVersion1.Closed = mycizgi._closed
		objeVersion1.Border = mycizgi._Border
		objeVersion1.Filled = mycizgi._Filled
		With objeVersion1.Fillcolor
			.R = mycizgi._Fillcolor.R
			.G = mycizgi._Fillcolor.G
			.B = mycizgi._Fillcolor.B
			.i = mycizgi._Fillcolor.Index
			.T = mycizgi._Fillcolor.UseTrueColor
		End With
		' The style is stored as the id found by passing its Name to B, so that name must resolve
		' there at save time.
		objeVersion1.mlStyle = B(mycizgi.mlStyle.Name).id
		FilePut(Fileno, 13I)
		FilePut(Fileno, objeVersion1, -1)
		SaveEntityAttributes(mycizgi, Fileno)
		objeVersion1 = Nothing
	End Sub
	''' <summary>
	''' Writes a circle under tag 4404 as Ver1Circle2, keeping centre, radius, fill data and alpha.
	''' It has no text and so no length field.
	''' </summary>
	Public Sub save_entities_Circle(ByVal objee1 As Entity, ByVal ownerid As Integer, ByVal Fileno As Integer) 'Circle
		Dim mycizgi As Circle = objee1
		Dim objeVersion1 As New Ver1Circle2
		objeVersion1.Center = mycizgi.Center
		objeVersion1.Radius = mycizgi._radius
		objeVersion1.Layer = mycizgi._Layer.GlID
		objeVersion1.LineType = mycizgi.MyLineType.id
		With objeVersion1.Color
			.R = mycizgi._Color.R
			.G = mycizgi._Color.G
			.B = mycizgi._Color.B
			.i = mycizgi._Color.Index
			.T = mycizgi._Color.UseTrueColor
		End With
		objeVersion1.LineWeight = mycizgi._LineWeight
		objeVersion1.TypeAlt = mycizgi.TypeAlt
		objeVersion1.owner = ownerid
		objeVersion1.LineTypeScale = mycizgi._LineTypeScale
		objeVersion1.kalinlik = mycizgi.kalinlik
		objeVersion1.Border = mycizgi._Border
		objeVersion1.Filled = mycizgi._Filled
		objeVersion1.alpha = mycizgi._alpha
		With objeVersion1.Fillcolor
			.R = mycizgi._Fillcolor.R
			.G = mycizgi._Fillcolor.G
			.B = mycizgi._Fillcolor.B
			.i = mycizgi._Fillcolor.Index
			.T = mycizgi._Fillcolor.UseTrueColor
		End With
		FilePut(Fileno, 4404I)
		FilePut(Fileno, objeVersion1, -1)
		SaveEntityAttributes(mycizgi, Fileno)
		objeVersion1 = Nothing
	End Sub
	''' <summary>
	''' Writes an image under tag 400. The layout is: point count minus one, Ver1Images2, contour
	''' count minus one, then for each written contour its point count minus one and a
	''' Ver1ContourStruc, and finally the attributes.
	''' </summary>
	Public Sub save_entities_Image(ByVal objee1 As Entity, ByVal ownerid As Integer, ByVal Fileno As Integer) 'Image
		Dim mycizgi As Images = objee1
		Dim objeVersion1 As New Ver1Images2
		' The name written comes from the ActiveDoc1.InstalledImage entry looked up by _ImageName,
		' not from _ImageName itself, so that key must exist.
		Dim ImageInfo As InstalledImageStructure = ActiveDoc1.InstalledImage(mycizgi._ImageName)
		objeVersion1.ImageName = System.Text.Encoding.UTF8.GetBytes(ImageInfo.imageName & vbNullChar)
		objeVersion1.Points = mycizgi.Points
		objeVersion1.TextCoordinate = mycizgi.TextCoordinate
		objeVersion1.ImageScaleX = mycizgi._ImageScaleX
		objeVersion1.ImageScaley = mycizgi._ImageScaley
		objeVersion1.Rotation = mycizgi._Rotation
		objeVersion1.origin = mycizgi._origin
		objeVersion1.Layer = mycizgi._Layer.GlID
		objeVersion1.LineType = mycizgi.MyLineType.id
		With objeVersion1.Color
			.R = mycizgi._Color.R
			.G = mycizgi._Color.G
			.B = mycizgi._Color.B
			.i = mycizgi._Color.Index
			.T = mycizgi._Color.UseTrueColor
		End With
		objeVersion1.LineWeight = mycizgi._LineWeight
		objeVersion1.owner = ownerid
		objeVersion1.LineTypeScale = mycizgi._LineTypeScale
		objeVersion1.kalinlik = mycizgi.kalinlik
		objeVersion1.Border = mycizgi._border
		Dim a As Integer = mycizgi.Contours.Count - 1
		FilePut(Fileno, 400I)
		' Counts are stored as Count - 1: an image with four points writes 3.
		FilePut(Fileno, mycizgi.Points.Count - 1, -1)
		FilePut(Fileno, objeVersion1, -1)

		' With no contours, a is -1, the loop below does not run, and -1 is the only contour data
		' written.
		FilePut(Fileno, a, -1)
		Dim mysay As Integer
		' Indices run from 1 to Count - 1. With three contours, a is 2 and the entries at indices
		' 1 and 2 are written.
		For mysay = 1 To a
			Dim objeVersion2 As New Ver1ContourStruc
			objeVersion2.Points = mycizgi.Contours(mysay).Points
			objeVersion2.TextCoordinate = mycizgi.Contours(mysay).TextCoordinate
			' Each contour's point count minus one precedes its structure, mirroring how the
			' image's own points are written.
			FilePut(Fileno, mycizgi.Contours(mysay).Points.Count - 1, -1)
			FilePut(Fileno, objeVersion2, -1)
			objeVersion2 = Nothing
		Next
		' The attributes come after all contour records, ending the image record.
		SaveEntityAttributes(mycizgi, Fileno)
		objeVersion1 = Nothing
	End Sub

End Class
