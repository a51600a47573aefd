' Provides the map side of a CAD drawing: it uploads bitmaps as OpenGL textures, switches the
' active tile and elevation providers, and turns a selected polyline into map coordinates, a
' summed length and an elevation profile. Every polyline tool follows the same path. Each vertex
' is divided by the shared yatayscale or dikeyscale, offset by a member of kaydirvec read through
' CallByName, and then divided by 100000000. MapTypeChange depends on the shared provider
' collection and refreshes the map in a fixed order. The coordinate and length windows store their
' toolbar and text box in shared fields, and the cached event handlers use those fields.
Imports DotNetCoords
Imports ObjLib
Imports Tao.OpenGl
Imports System.Drawing.Imaging


Partial Public Class setcadmapclass_itrf
    ''' <summary>
    ''' Replaced each time a coordinate or length window opens, so these fields only point at the
    ''' text box of the most recently opened window.
    ''' </summary>
    Private Shared CoordinateBox As TextBox
    ''' <summary>
    ''' Replaced on every window build, the same way as CoordinateBox.
    ''' </summary>
    Private Shared MapToolStrip As ToolStrip
	
	'''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
	'Map Variables
	'''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
	

    Public Sub LoadTexture(ByVal Image As Bitmap, ByVal id As Integer)
        ' Make sure 'image' is not nothing before proceeding.
        If Image Is Nothing = False Then
            ' A null bitmap skips everything, so the texture named by id is left as it was.
            Dim obj As Rectangle = New Rectangle(0, 0, Image.Width, Image.Height)
            ' 'obj' is used to lock the whole image into memory.

            Dim myBitmapData As BitmapData = Image.LockBits(obj, ImageLockMode.[ReadOnly], Imaging.PixelFormat.Format32bppArgb)
            ' Put the image data into a BitmapData object using LockBits.
            ' To prevent variable collision of different textures we need to delete the 
            ' existing texture - INPORTANT!.
            Gl.glDeleteTextures(1, id)
            ' Enable Texture Mapping else the scene will be coloured diffuse when texture 
            ' is no longer applied.
            Gl.glEnable(3553)
            ' Bind our texture. This allows the proceeding gl commands to effect this texture.
            Gl.glBindTexture(3553, id)
            ' Here we build the texture. Note the type of texture created is GL_RGBA.
            ' The last parameter references the image data created with LockBits.
            Gl.glTexImage2D(3553, 0, 6408, Image.Width, Image.Height, 0, 32993, 5121, myBitmapData.Scan0)
            Gl.glTexEnvf(8960, 8704, 7681.0F)
            ' To blend the texture with the original objects color, either plain or lit, use 
            ' GL_MODULATE as the texture environment mode when creating a texture object. 
            Gl.glTexEnvf(8960, 8704, 8448.0F)
            ' Here we set the parameters of our current texture object.
            ' GL_TEXTURE_MAG_FILTER specifies how the texture is magnified and
            ' GL_TEXTURE_MIN_FILTER how it is minimized. GL_LINEAR works by texture object
            ' coordinate being calculated from the weighted average of the four texels
            ' closest to the specified point.
            Gl.glTexParameteri(3553, 10240, 9729)
            Gl.glTexParameteri(3553, 10241, 9729)
            ' Free our bitmap
            Image.UnlockBits(myBitmapData)
            Image = Nothing
            myBitmapData = Nothing
            obj = New Rectangle()
            ' Texture mapping is switched off after the upload, so drawing code must enable it
            ' again before it uses this texture.
            Gl.glDisable(3553)
        End If
    End Sub
    
    
	''' <summary>
	''' Rotates Pt by RotationAngle radians about an axis through the origin with direction
	''' EksenPt2. Nothing divides by u²+v²+w², so the result is a true rotation only when the axis
	''' has unit length. Example: Pt (1,0,0), axis (0,0,1) and angle π/2 give X = 0, Y = wu·1 = 1
	''' and Z = 0, which is (0,1,0).
	''' </summary>
	public shared function RotateVectorEksende(ByVal Pt as Vector,ByVal EksenPt2 as Vector,ByVal RotationAngle as Double) as Vector
		RotateVectorEksende = new Vector
		Dim m_x as double = Pt.X
		Dim m_y as double = Pt.Y
		Dim m_z as double = Pt.Z
		Dim u as double = EksenPt2.X
		Dim v as double = EksenPt2.Y
		Dim w as double = EksenPt2.Z
		' These names do not mean squares: each is an axis component times a point component, and
		' uu+vv+ww is the dot product of the axis and the point.
		Dim uu As Double = u * m_x
        Dim uv As Double = u * m_y
        Dim uw As Double = u * m_z
        Dim vu As Double = v * m_x
        Dim vv As Double = v * m_y
        Dim vw As Double = v * m_z
        Dim wu As Double = w * m_x
        Dim wv As Double = w * m_y
        Dim ww As Double = w * m_z
        Dim sa As Double = Math.Sin(RotationAngle)
        Dim ca As Double = Math.Cos(RotationAngle)
        RotateVectorEksende.X = u * (uu + vv + ww) + (m_x * (v * v + w * w) - u * (vv + ww)) * ca + (-wv + vw) * sa
        RotateVectorEksende.Y = v * (uu + vv + ww) + (m_y * (u * u + w * w) - v * (uu + ww)) * ca + (wu - uw) * sa
        RotateVectorEksende.Z = w * (uu + vv + ww) + (m_z * (u * u + v * v) - w * (uu + vv)) * ca + (-vu + uv) * sa
	end function
	
	
''' <summary>
''' The result doubles with each step of the zoom trackbar because of the factor 2^(zoom−1). At
''' value 1 it is 2.6395135/78271.517, and at value 2 it is twice that.
''' </summary>
Public Function mapzoomscale() As Double
		Return 2.6395135 / (78271.517 / 2 ^ (ObjLib.DrawingSession.ActiveMainform1.TileServer2010Zoom_TrackBar.Value - 1))
	End Function


	Public Shared Sub map_resize()

	End Sub


	Public Sub sembolekletr()
	End Sub	
    

	''' <summary>
	''' Does nothing without an open document or when islemyapma is True. The shared MapProvider is
	''' set before the search, so it changes even when no provider matches.
	''' </summary>
	Public Shared Sub MapTypeChange(ByVal mapname As String,byval islemyapma as boolean)
		If ObjLib.DrawingSession.ActiveDoc1 Is Nothing = False AndAlso islemyapma = False Then
			MapProvider = mapname
			' Three different names are folded into one provider name so that they all select the
			' same entry.
			If MapProvider = Resources.StringTable.CachedText120() Or MapProvider = Resources.StringTable.CachedText121() Or MapProvider = Resources.StringTable.CachedText33() Then
				MapProvider = Resources.StringTable.CachedText121()
			End If
			
			For Each aMapProvider As MapProviderClass In MapProviderClassCollection				
				' Providers are matched on Title, a separator string and MapType joined together.
				' The first match wins and the loop ends.
				If aMapProvider.Title & Resources.StringTable.CachedText58() & aMapProvider.MapType = MapProvider Then
					ObjLib.DrawingSession.ActiveDoc1.CurrentMap = aMapProvider.Title & Resources.StringTable.CachedText58() & aMapProvider.MapType
					CallByName(ObjLib.DrawingSession.ActiveMainform1.NavigationToolStrip1.MapCombobox, Resources.StringTable.CachedText167(), CallType.Get).SelectedItem = ObjLib.DrawingSession.ActiveDoc1.CurrentMap
					' Replaces the selection made just above with the result of a late-bound call
					' on the CurrentMap string that takes two string-table arguments.
					CallByName(ObjLib.DrawingSession.ActiveMainform1.NavigationToolStrip1.MapCombobox, Resources.StringTable.CachedText167(), CallType.Get).SelectedItem = CallByName(ObjLib.DrawingSession.ActiveDoc1.CurrentMap, Resources.StringTable.CachedText169(), CallType.Get, Resources.StringTable.CachedText121(), Resources.StringTable.CachedText120())
					ActiveMapProvider = aMapProvider
					' The provider is activated and its zoom limits are copied before the refresh
					' calls below, which run in a fixed order: refresh the tiles, paint, set the
					' view, regenerate the map, then zoom to extents.
					ActiveMapProvider.TileStringRender()
					MapZoomMax = ActiveMapProvider.maxZoomLevel
					MapZoomMin = ActiveMapProvider.minZoomLevel 
					
					refreshmap()
					map_paint()
					ObjLib.DrawingSession.ActiveDoc1.SetView(false)
					ObjLib.DrawingSession.ActiveDoc1.mapRegen()
					ObjLib.DrawingSession.ActiveDoc1.ZoomExtents()
					
					exit for
					
				End If				
			Next
			
			' Checked against the name as passed in, not the folded one, and after the loop, so it
			' overrides the provider's maxZoomLevel. It runs even when no provider matched.
			If mapname=Resources.StringTable.CachedText170() Then
				MapZoomMax=23
			End If
			
			End If
		End Sub
    
    
    ''' <summary>
    ''' Selects the first elevation provider whose Title equals mapname. With no match, or when
    ''' islemyapma is True, the previous ActiveElevationProvider stays active.
    ''' </summary>
    Public Shared Sub MapElevationChange(byval mapname As String,byval islemyapma as boolean)
       
		If islemyapma = False Then        
			For Each aMapProvider As MapElevationClass In MapElevationClassCollection
				If aMapProvider.Title = mapname Then
					ActiveElevationProvider = aMapProvider					
					Exit For					
				End If				
			Next
        	End If
	End Sub
	
	''' <summary>
	''' Only entities of Type 3 are handled, by casting them to PolyLineObj. Any other type shows
	''' nothing, and the function returns no value.
	''' </summary>
	Public Shared Function ConvertPolylineToMapCoord(ByVal SelectedObj As ObjLib.Entity)
		
		Select Case SelectedObj.Type
			Case 3
				Dim myForm As New Form
				myForm.Text = Resources.StringTable.CachedText171()
				myForm.FormBorderStyle = FormBorderStyle.SizableToolWindow
				myForm.StartPosition = FormStartPosition.Manual
				
				MapToolStrip = new ToolStrip()
                myForm.Controls.Add(MapToolStrip)
                
				Dim temDocWrite = New ToolStripButton()
				temDocWrite.Text = Resources.StringTable.CachedText172()
				Dim temClear = New ToolStripButton()
				temClear.Text = Resources.StringTable.CachedText173()
                MapToolStrip.Items.AddRange(New ToolStripItem() {temDocWrite, temClear})
                
				CoordinateBox = new TextBox()
				CoordinateBox.Multiline = true
				CoordinateBox.Dock = DockStyle.fill
				myForm.Controls.Add(CoordinateBox)
				
				dim mypolyline = ctype(SelectedObj,PolyLineObj)
				Dim myvector As Vector
				' Each vertex becomes one text line with Y first and X second. Every number has
				' one string-table text swapped for another before it is written out.
				For r As Integer  = 0 To mypolyline.Points.count - 1
					myvector=mypolyline.Points(r).Location
					Dim myx=myvector.X/yatayscale + CallByName(kaydirvec, Resources.StringTable.CachedText32(), CallType.Get)
					Dim myy=myvector.Y/dikeyscale + CallByName(kaydirvec, Resources.StringTable.CachedText76(), CallType.Get)
					myx = myx/100000000
					myy = myy/100000000
					CoordinateBox.AppendText(myy.ToString.Replace(Resources.StringTable.CachedText18(),Resources.StringTable.CachedText19()) & Resources.StringTable.CachedText174() & myx.ToString.Replace(Resources.StringTable.CachedText18(),Resources.StringTable.CachedText19()) & Environment.NewLine)
				Next
                
				AddHandler MapToolStrip.MouseEnter,AddressOf EventHandlerCache.Instance.OnFocusDzClicked
				AddHandler temDocWrite.Click,AddressOf EventHandlerCache.Instance.OnCopyClicked
				AddHandler temClear.Click,AddressOf EventHandlerCache.Instance.OnSaveClicked
				MapToolStrip.SendToBack
				CoordinateBox.BringToFront
				' The window opens at the mouse pointer. If its bottom edge would pass the primary
				' screen's height, it is moved up by a further 100. Example: screen height 1080,
				' form height 300 and pointer Y 900, which is more than 780, give Top = 680.
				myForm.Location = Cursor.Position
                If (myForm.Location.Y > System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height - myForm.Height) Then
                    myForm.Top = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height - myForm.Height - 100
                End If
                ' Shown modeless and owned by the main form, so the user can keep working in the
                ' drawing.
                myForm.Show(ObjLib.DrawingSession.ActiveMainform1)
		End Select
	End Function
    
    
	''' <summary>
	''' Builds the same window as ConvertPolylineToMapCoord with a single toolbar button. It adds a
	''' running total of distance between the converted vertices. Only Type 3 entities are handled.
	''' </summary>
	public Shared function MapCalculateLenght(ByVal SelectedObj As ObjLib.Entity)
		
		Select Case SelectedObj.Type
			Case 3
				Dim myForm As New Form
				myForm.Text = Resources.StringTable.CachedText171()
				myForm.FormBorderStyle = FormBorderStyle.SizableToolWindow
				myForm.StartPosition = FormStartPosition.Manual
				
				MapToolStrip = new ToolStrip()
                myForm.Controls.Add(MapToolStrip)
                
				Dim temDocWrite = New ToolStripButton()
				temDocWrite.Text = Resources.StringTable.CachedText172()
                MapToolStrip.Items.AddRange(New ToolStripItem() {temDocWrite})
                
				CoordinateBox = new TextBox()
				CoordinateBox.Multiline = true
                CoordinateBox.Dock = DockStyle.Fill
                CoordinateBox.ScrollBars = ScrollBars.Vertical
				myForm.Controls.Add(CoordinateBox)
				
				Dim tempcalculate As Double = 0.0
				
                dim mypolyline = ctype(SelectedObj,PolyLineObj)
				
				Dim myvector As Vector
				Dim myvectorPrev As Vector
				
				For r As Integer  = 0 To mypolyline.Points.count - 1
					myvector=mypolyline.Points(r).Location
					Dim myx=myvector.X/yatayscale + CallByName(kaydirvec, Resources.StringTable.CachedText32(), CallType.Get)
					Dim myy=myvector.Y/dikeyscale + CallByName(kaydirvec, Resources.StringTable.CachedText76(), CallType.Get)
					Dim myz=myvector.Z
					myx = myx/100000000
					myy = myy/100000000
					CoordinateBox.AppendText(myy.ToString.Replace(Resources.StringTable.CachedText18(),Resources.StringTable.CachedText19())  & Resources.StringTable.CachedText174() & myx.ToString.Replace(Resources.StringTable.CachedText18(),Resources.StringTable.CachedText19()) & Environment.NewLine)
					
					Dim mydistance As Double = 0.0
					' The first vertex has no predecessor, so it adds nothing. An empty polyline
					' leaves the total at 0.
					If r > 0 Then
						' LatLng takes (Y, X). myvectorPrev stores the converted x and y, so the
						' previous point and the current point use the same order.
						mydistance = (New DotNetCoords.LatLng(myvectorPrev.Y,myvectorPrev.X)).Distance(New DotNetCoords.LatLng(myy,myx))
						tempcalculate = tempcalculate + mydistance
					End If
					
                    ' Stores the converted coordinates, not the raw drawing vertex, so the next
                    ' distance compares like with like.
                    myvectorPrev = New Vector(myx,myy,myz)
				Next
				
				CoordinateBox.AppendText(Resources.StringTable.CachedText175() & tempcalculate.ToString.Replace(Resources.StringTable.CachedText18(),Resources.StringTable.CachedText19()) & Resources.StringTable.CachedText176())
                
                AddHandler MapToolStrip.MouseEnter,AddressOf EventHandlerCache.Instance.OnFocusDzPressed
                AddHandler temDocWrite.Click,AddressOf EventHandlerCache.Instance.OnCopyPressed
				MapToolStrip.SendToBack
				CoordinateBox.BringToFront
				myForm.Location = Cursor.Position
                If (myForm.Location.Y > System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height - myForm.Height) Then
                    myForm.Top = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height - myForm.Height - 100
                End If
                myForm.Show(ObjLib.DrawingSession.ActiveMainform1)
		End Select
	End function
    
    
	''' <summary>
	''' Draws an elevation profile into the active document for a Type 3 polyline. Horizontal
	''' positions are the summed distances between vertices and heights are the raw Z values, and a
	''' vertical line drops from each vertex to height 0.
	''' </summary>
	Public Shared Function MapMakeProfile(ByVal SelectedObj As ObjLib.Entity)
		
		Select Case SelectedObj.Type
			Case 3
                Dim vectorlist As New List(Of Vector)
                Dim mydistance As Double = 0.0
                dim mypolyline = ctype(SelectedObj,PolyLineObj)
                Dim myvector As Vector =  Nothing
                Dim myvectorPrev As Vector = Nothing
                For r As Integer  = 0 To mypolyline.Points.count - 1
                    myvector=mypolyline.Points(r).Location
                    Dim myx=myvector.X/yatayscale + CallByName(kaydirvec, Resources.StringTable.CachedText32(), CallType.Get)
                    Dim myy=myvector.Y/dikeyscale + CallByName(kaydirvec, Resources.StringTable.CachedText76(), CallType.Get)
                    Dim myz=myvector.Z
                    myx = myx/100000000
                    myy = myy/100000000
                    
                    Dim mydistancetemp As Double = 0.0
                    If r > 0 Then                        
                        mydistancetemp = (New DotNetCoords.LatLng(myvectorPrev.Y,myvectorPrev.X)).Distance(New DotNetCoords.LatLng(myy,myx))
                        mydistance = mydistance + mydistancetemp
                    End If
                    ' Each entry holds the step from the previous vertex times 1000 in X and the
                    ' vertex Z in Y. The first step is 0.
                    vectorlist.Add(New Vector((mydistancetemp * 1000),myz,0))
                    myvectorPrev = new Vector(myx,myy,myz)
                Next

                Dim kapali as Boolean = False                
                Dim yenikatmanCopy as Boolean = False				
				
				
				dim myPolylineVertexCollection (0 to vectorlist.Count - 1) as PolylineVertex
                Dim mytempx As Double = 0
                For i As Integer = 0 To vectorlist.Count - 1
                    ' Each vertex X is its own step plus all earlier steps, which makes it a
                    ' cumulative distance. Example: steps 0, 500 and 300 give X positions 0, 500
                    ' and 800.
                    myPolylineVertexCollection(i).Location = new Vector(vectorlist.Item(i).X + mytempx, vectorlist.Item(i).Y,0)
                    mytempx = mytempx + vectorlist.Item(i).X
                Next
				' The profile uses the document's first line type, colour, line weight and layer,
				' not the properties of the source polyline.
				Dim mycizgiTipi As ObjLib.CizgiTipi = ObjLib.DrawingSession.ActiveDoc1.CizgiTipleri.Ltscale1
				Dim mycolor as ObjLib.AciColor = ObjLib.DrawingSession.ActiveDoc1.AciColori.color1
				Dim myCizgncl as ObjLib.LineWeight = ObjLib.DrawingSession.ActiveDoc1.LineWeights.Weight1
				Dim myLayer as ObjLib.Layers = ObjLib.DrawingSession.ActiveDoc1.Layers.Layer1
				' Every new entity takes a fresh GL id from the session before it is built.
				Dim myid = ObjLib.DrawingSession.GetGlID()
				Dim MyPolyline1 as New PolyLineObj(3,myid,myPolylineVertexCollection,kapali,myLayer,mycolor,yenikatmanCopy,mycizgiTipi,myCizgncl)
                MyPolyline1.regen()										
				
				mytempx = 0
				Dim myline As objlib.Line 
                ' Rebuilds the same cumulative X positions as the vertex loop, so each drop line
                ' sits under its profile vertex.
                For i As Integer = 0 To vectorlist.Count - 1
                    Dim myV1 As Vector = New Vector(vectorlist.Item(i).X + mytempx,vectorlist.Item(i).Y,0)
                    Dim myV2 As Vector = New Vector(vectorlist.Item(i).X + mytempx,0,0)
                    myid = ObjLib.DrawingSession.GetGlID()
					myline = New ObjLib.Line(myV1,myV2,0,myid,myLayer,mycolor,mycizgiTipi,myCizgncl)
					myline.regen()
					mytempx = mytempx + vectorlist.Item(i).X					
                Next
                                
				vectorlist = Nothing
				
				MsgBox(Resources.StringTable.CachedText180())
		End Select
    End Function


End Class
