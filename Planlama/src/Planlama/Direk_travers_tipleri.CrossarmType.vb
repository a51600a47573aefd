' Builds a pole's crossarm description string from the conductor records that the shared
' classplanlama state holds for that pole, and rotates a pole symbol to a direction. Records are
' split into two groups, the pole function may then be adjusted from record fields and the
' symbol's flags, and the AG and OG calculators produce the two text parts. The classplanlama
' lists must be filled for the current pole before DirekTraversTipiHesapla is called.
Imports ObjLib
Namespace Planlama
Partial Public Class Direk_travers_tipleri
	Public Shared Sub direk_aci_guncelle(DirekSembol As BlockInsert, boy As String, v1 As Vector)
		' The angle from the X axis to the normalized v1 becomes the Z rotation, and BBoxupdate
		' follows so the bounding box matches the new angle.
		Dim ang As Double = ObjLib.DocumentHost.GetAngle(New Vector(1, 0, 0), v1.norm)
		DirekSembol.Angle.Z = ang
		DirekSembol.BBoxupdate()

	End Sub
	'DIREK TIPI 3
	Public Shared Function DirekTraversTipiHesapla(DirekSembol As BlockInsert, genel As String, MesnetZincir As Integer, tip As String,
												   direk_fonksiyonu As ObjLib.direktasimatip, direkTipi As String,
												   direge_bagli_iletkenlist As List(Of PolyLineObj),
												   bolge As Integer, DemirPotansvar As Boolean, BetonKonsolVarAG As Boolean, BetonKonsolVarOG As Boolean,
												   potans_L3 As Double, sol_izolator As ObjLib.izolatormesnetgergitip, orta_izolator As ObjLib.izolatormesnetgergitip,
												   sag_izolator As ObjLib.izolatormesnetgergitip, og_durdurucu As Boolean,
												   ag_durdurucu As Boolean, solmalzeme As Integer, sagmalzeme As Integer) As String
		Dim ilave_traverslerivarOG As Boolean = False
		Dim ilave_traverslerivarAG As Boolean = False
		Dim SaglamAG As Boolean = True
		Dim YildizAgImalat As List(Of String) = New List(Of String)
		' Each record is semicolon-separated; field 0 containing any of five markers sets the OG
		' flag (two of them also clear SaglamAG), otherwise the AG flag is set and field 5 is kept
		' once.
		For Each item In classplanlama.diregebagli_iletken_aci_ve_cerleri
			Dim iletkenList() As String = item.Split(";")
			If iletkenList(0).Contains(Localization.UiStrings.hc) Then
				ilave_traverslerivarOG = True
			ElseIf iletkenList(0).Contains(Localization.UiStrings.hD) Then
				ilave_traverslerivarOG = True
			ElseIf iletkenList(0).Contains(Localization.UiStrings.hd) Then
				ilave_traverslerivarOG = True
			ElseIf iletkenList(0).Contains(Localization.UiStrings.hE) Then
				ilave_traverslerivarOG = True
				SaglamAG = False
			ElseIf iletkenList(0).Contains(Localization.UiStrings.he) Then
				ilave_traverslerivarOG = True
				SaglamAG = False
			Else
				ilave_traverslerivarAG = True
				If YildizAgImalat.Contains(iletkenList(5)) = False Then
					YildizAgImalat.Add(iletkenList(5))
				End If
			End If
		Next
		' Both parts start as Bx and stay so when their branch is skipped, so the result only
		' carries parts that were computed.
		Dim TraversBilgisiAG As String = Localization.UiStrings.Bx
		Dim TraversBilgisiOG As String = Localization.UiStrings.Bx
		Dim alinan_direk_fonk As ObjLib.direktasimatip = direk_fonksiyonu
		If ilave_traverslerivarOG Then
			Dim direk_ozellikleri As DirekOzellikFlag = 0
			If DirekSembol.Attributes.ContainsKey(Localization.UiStrings.NE) Then

				direk_ozellikleri = DirekSembol.Attributes(Localization.UiStrings.NE).DefaultValue
				Dim HavaHatOder As String = Localization.UiStrings.Bx
				Dim HavaHatİnis As String = Localization.UiStrings.Bx
				' For each angle, the first record whose field 0 has one of four markers and whose
				' field 5 equals that angle supplies field 6; the first value fills HavaHatOder
				' and later ones overwrite HavaHatİnis, with Exit For leaving only the inner loop.
				For Each item In classplanlama.diregebagli_acilar 'aci kontrol ediliyor
					For Each direklist In classplanlama.diregebagli_iletken_aci_ve_cerleri
						Dim aciList As String = direklist.Split(";")(0)
						If aciList.Contains(Localization.UiStrings.hF) Or aciList.Contains(Localization.UiStrings.hf) Or aciList.Contains(Localization.UiStrings.lf) Or aciList.Contains(Localization.UiStrings.hG) Then
							'iletken acısı varmı
							If direklist.Split(";")(5) = item Then
								If HavaHatOder = Localization.UiStrings.Bx Then
									HavaHatOder = direklist.Split(";")(6)
								Else
									HavaHatİnis = direklist.Split(";")(6)
								End If
								Exit For
							End If
						End If

					Next
				Next
				' With no matches both values remain Bx and compare equal, giving KusDili_Dolu for
				' YildizDirek poles or ParmakTipi otherwise; KusDili_Dirsek_dolu is never
				' replaced.
				If direk_ozellikleri.HasFlag(DirekOzellikFlag.YildizDirek) Then
					If alinan_direk_fonk <> ObjLib.direktasimatip.KusDili_Dirsek_dolu Then
						If HavaHatOder = HavaHatİnis Then
							alinan_direk_fonk = ObjLib.direktasimatip.KusDili_Dolu 'Ayraçlı Komple BetonKonsol.Transformator aynı zamanda Sağlam hat ise .
						Else
							alinan_direk_fonk = ObjLib.direktasimatip.KusDili_Donusumlu
						End If
					End If
				ElseIf alinan_direk_fonk <> ObjLib.direktasimatip.KusDili_Dirsek_dolu Then
					If HavaHatOder = HavaHatİnis Then
						alinan_direk_fonk = ObjLib.direktasimatip.ParmakTipi
					End If
				End If
			End If
		End If
		YildizAgImalat = Nothing
		If ilave_traverslerivarAG Then
			Dim ilave_OG As Boolean = False
			Dim BetonKonsolAG As Boolean = False
			' BetonKonsolAG ends true only with DemirPotansvar, genel equal to gI and no OG
			' records; genel equal to gi instead sets ilave_OG.
			If DemirPotansvar And genel = Localization.UiStrings.gI Then
				BetonKonsolAG = True
				If ilave_traverslerivarOG = True Then BetonKonsolAG = False
			End If
			If DemirPotansvar And genel = Localization.UiStrings.gi Then
				BetonKonsolAG = False
				ilave_OG = True
			End If
			' A DirsekSonDirek input overrides any adjustment made in the OG branch above.
			If direk_fonksiyonu = direktasimatip.DirsekSonDirek Then
				alinan_direk_fonk = direktasimatip.DirsekSonDirek

			End If
			' The AG calculator always receives gI as genel and the shared
			' classplanlama.direge_bagli_iletkenlist.
			TraversBilgisiAG = DirekTraversHesaplaAG(DirekSembol, Localization.UiStrings.gI, MesnetZincir, tip, alinan_direk_fonk, direkTipi, classplanlama.direge_bagli_iletkenlist, bolge, BetonKonsolAG, ilave_OG, BetonKonsolVarAG, potans_L3, ilave_traverslerivarOG, SaglamAG)
		End If


		' The OG part uses the original direk_fonksiyonu rather than the adjusted value and runs
		' whenever genel equals gi, even without OG records.
		If ilave_traverslerivarOG Or genel = Localization.UiStrings.gi Then

			TraversBilgisiOG = DirekTraversHesaplaOG(DirekSembol, genel, MesnetZincir, tip, direk_fonksiyonu, direkTipi, classplanlama.direge_bagli_iletkenlist, bolge, DemirPotansvar, BetonKonsolVarOG, potans_L3, sol_izolator, orta_izolator, sag_izolator, ilave_traverslerivarOG, SaglamAG, og_durdurucu, ag_durdurucu, solmalzeme, sagmalzeme)

		End If

		' The AG text always comes before the OG text.
		Return TraversBilgisiAG & TraversBilgisiOG
	End Function


End Class
End Namespace
