' Writes block insert records to a StreamWriter owned by the caller, and picks a preview image and
' caption for a block name and subtype. Each record is a fixed run of lines built from UiStrings
' fragments, opened with UiStrings.Ga and closed with UiStrings.Gf. The layer name, an identifier,
' the insertion coordinates, three scale factors and a section name are spliced into those lines.
' WriteBlockDefinition emits two records for three block names and nothing for any other name,
' while WriteTextBlock emits one record that the caller numbers and scales uniformly.
' LookupBlockImage writes nothing to a file and returns its choice through ByRef arguments, and
' the methods share no state, so the caller sets the order in which records reach the stream.
Imports System.Math
Imports System.IO
Imports Localization

Namespace App.Symbols
Partial Module EntityExporter
    '-------------------------------------------------------------
    Private Sub WriteBlockDefinition(ByVal writer As System.IO.StreamWriter, ByVal block As ObjLib.BlockInsert, ByVal x As Double, ByVal z As Double, ByVal layerName As String)
        ' Writes output only when block.blok1.Name matches one of three values. Those three names
        ' are also the three for which LookupBlockImage chooses among four subtypes. The two
        ' records written share the layer, the block name and the x/z position, and differ in
        ' identifier separator, section name, and two extra fields (zg and xg).
        Dim sectionName As String = UiStrings.Bx 'blok bölmesi 
        ' With scale fixed at 1, every factor applied below leaves its component at 1, so the
        ' three scale lines of the first record carry 1 for X, Y and Z.
        Dim scale As Double = 1
        Dim scaleVector As New ObjLib.Vector(1, 1, 1)
        scaleVector.X *= 1 'büyütme oranı varsa buraya ekliyor .
        scaleVector.Y *= 1
        scaleVector.Z *= scale

        ' There is no Case Else, so any other name returns silently with nothing written.
        ' block.blok1 must be non-null before this line, or the Select raises a
        ' NullReferenceException.
        Select Case block.blok1.Name
            Case UiStrings.bFa, UiStrings.bcP, UiStrings.bFB
                sectionName = UiStrings.bFb
                writer.WriteLine(UiStrings.Ga)
                writer.WriteLine(UiStrings.bFC)
                ' This line writes the block name with every UiStrings.Hx replaced by
                ' UiStrings.cy, while the identifier line below uses the unmodified BlockName.
                writer.WriteLine(UiStrings.bFc & block.BlockName.Replace(UiStrings.Hx, UiStrings.cy) & UiStrings.bFD)
                writer.WriteLine(UiStrings.beo & layerName & UiStrings.beP)    'layer sınır
                ' Identifier is BlockName, then UiStrings.cy, then the ID. For ID 7 that gives
                ' BlockName & cy & "7". The second record uses UiStrings.bFr instead, so the two
                ' records for one block get different identifiers.
                writer.WriteLine(UiStrings.bFd & block.BlockName & UiStrings.cy & block.ID & UiStrings.GM)   'Blok Adı
                writer.WriteLine(UiStrings.bFE)
                writer.WriteLine(UiStrings.bFe)
                ' Double.ToString follows the current culture's number format. Every numeric field
                ' in these records goes through the same UiStrings.Fe to UiStrings.FB replacement,
                ' and a new numeric field needs the same treatment to match.
                writer.WriteLine(UiStrings.bFF & x.ToString.Replace(UiStrings.Fe, UiStrings.FB) & UiStrings.bFf)      'x koordinatı belirlendi
                ' The z argument fills this second coordinate field, so the caller's z becomes the
                ' record's second plan coordinate.
                writer.WriteLine(UiStrings.bFG & z.ToString.Replace(UiStrings.Fe, UiStrings.FB) & UiStrings.bFg)      'y koordinatı belirlendi
                writer.WriteLine(UiStrings.bFH)
                writer.WriteLine(UiStrings.bFh)
                writer.WriteLine(UiStrings.bFI)
                writer.WriteLine(UiStrings.bFi)
                writer.WriteLine(UiStrings.bFJ)
                writer.WriteLine(UiStrings.bFj)
                writer.WriteLine(UiStrings.bFK)
                writer.WriteLine(UiStrings.bFk)
                ' The scale lines are written in X, Y, Z order, each with its own prefix and
                ' suffix pair.
                writer.WriteLine(UiStrings.bFL & scaleVector.X.ToString.Replace(UiStrings.Fe, UiStrings.FB) & UiStrings.bFl)      'blok büyütmesi
                writer.WriteLine(UiStrings.bFM & scaleVector.Y.ToString.Replace(UiStrings.Fe, UiStrings.FB) & UiStrings.bFm)      'blok büyütmesi
                writer.WriteLine(UiStrings.bFN & scaleVector.Z.ToString.Replace(UiStrings.Fe, UiStrings.FB) & UiStrings.bFn)      'blok büyütmesi
                writer.WriteLine(UiStrings.bFO)
                writer.WriteLine(UiStrings.bFo)
                ' First record's section is UiStrings.bFb, assigned at the start of this Case
                ' branch.
                writer.WriteLine(UiStrings.bFP & sectionName & UiStrings.bFp)     'blok bölmesi
                writer.WriteLine(UiStrings.bFQ)
                writer.WriteLine(UiStrings.bFq)
                ' UiStrings.Gf closes the record. Every record in this module is bracketed by Ga
                ' and Gf, and the second record must start only after this line.
                writer.WriteLine(UiStrings.Gf)

                ''''''''''''''ikici blok
                Dim xg As Double = 0
                ' The second record carries section UiStrings.bFR, which keeps it distinguishable
                ' from the first when both come from the same block.
                sectionName = UiStrings.bFR 'blok bölmesi
                ' zg is written at its line without the Fe/FB replacement. It is the whole number
                ' 10, so its text has no fractional part to replace.
                Dim zg As Double = 10
                ' Resetting to (1,1,1) keeps the second record's scale independent of any change
                ' made to the vector for the first record.
                scaleVector = New ObjLib.Vector(1, 1, 1)
                writer.WriteLine(UiStrings.Ga)
                writer.WriteLine(UiStrings.bFC)
                writer.WriteLine(UiStrings.bFc & block.BlockName.Replace(UiStrings.Hx, UiStrings.cy) & UiStrings.bFD)
                writer.WriteLine(UiStrings.beo & layerName & UiStrings.beP)   'layer sınır
                ' UiStrings.bFr separates name and ID here, where the first record used
                ' UiStrings.cy.
                writer.WriteLine(UiStrings.bFd & block.BlockName & UiStrings.bFr & block.ID & UiStrings.GM)
                writer.WriteLine(UiStrings.bFE)
                writer.WriteLine(UiStrings.bFe)
                writer.WriteLine(UiStrings.bFF & x.ToString.Replace(UiStrings.Fe, UiStrings.FB) & UiStrings.bFf)      'x koordinatı belirlendi
                writer.WriteLine(UiStrings.bFG & z.ToString.Replace(UiStrings.Fe, UiStrings.FB) & UiStrings.bFg)      'y koordinatı belirlendi
                ' This zg line takes the place of the UiStrings.bFH line from the first record.
                ' The rest of the template stays in the same order.
                writer.WriteLine(UiStrings.bFS & zg & UiStrings.bFs)
                writer.WriteLine(UiStrings.bFh)
                writer.WriteLine(UiStrings.bFI)
                ' xg (0) is written in place of the UiStrings.bFi line of the first record. Apart
                ' from these two lines, the identifier and the section, both records are
                ' identical.
                writer.WriteLine(UiStrings.bFT & xg.ToString.Replace(UiStrings.Fe, UiStrings.FB) & UiStrings.bFt)
                writer.WriteLine(UiStrings.bFJ)
                writer.WriteLine(UiStrings.bFj)
                writer.WriteLine(UiStrings.bFK)
                writer.WriteLine(UiStrings.bFk)
                writer.WriteLine(UiStrings.bFL & scaleVector.X.ToString.Replace(UiStrings.Fe, UiStrings.FB) & UiStrings.bFl)      'blok büyütmesi
                writer.WriteLine(UiStrings.bFM & scaleVector.Y.ToString.Replace(UiStrings.Fe, UiStrings.FB) & UiStrings.bFm)      'blok büyütmesi
                writer.WriteLine(UiStrings.bFN & scaleVector.Z.ToString.Replace(UiStrings.Fe, UiStrings.FB) & UiStrings.bFn)      'blok büyütmesi
                writer.WriteLine(UiStrings.bFO)
                writer.WriteLine(UiStrings.bFo)
                writer.WriteLine(UiStrings.bFP & sectionName & UiStrings.bFp)     'blok bölmesi
                writer.WriteLine(UiStrings.bFQ)
                writer.WriteLine(UiStrings.bFq)
                ' Closes the second record. Nothing else is written for this block.
                writer.WriteLine(UiStrings.Gf)
        End Select
    End Sub
    '-----------------------------------------------
    Private Sub WriteTextBlock(ByVal writer As System.IO.StreamWriter, ByVal scale As Double, ByVal blockNumber As Integer, ByVal x As Double, ByVal z As Double, ByVal layerName As String)
        ' Applies the scale argument uniformly: scale 2.5 makes X, Y and Z all 2.5, and scale 0
        ' writes 0 on all three lines. The value is not checked, so a negative scale is written as
        ' given.
        Dim scaleVector As New ObjLib.Vector(1, 1, 1)
        scaleVector.X *= scale
        scaleVector.Y *= scale
        scaleVector.Z *= scale
        ' Section UiStrings.bFU is fixed for every record this method writes.
        Dim sectionName As String = UiStrings.bFU 'blok bölmesi
        ''''''''''''''ikici blok
        writer.WriteLine(UiStrings.Ga)
        writer.WriteLine(UiStrings.bFC)
        ' UiStrings.bFu is a fixed line here, where WriteBlockDefinition writes a line carrying
        ' the block name.
        writer.WriteLine(UiStrings.bFu)
        ' Unlike WriteBlockDefinition, this method applies the Hx to cy replacement to the layer
        ' name. A Nothing layerName throws here.
        writer.WriteLine(UiStrings.beo & layerName.Replace(UiStrings.Hx, UiStrings.cy) & UiStrings.beP)   'layer sınır
        ' The identifier is just the caller's blockNumber framed by bFV and GM. For 12 that gives
        ' bFV & "12" & GM, so the caller must keep numbers distinct if records need distinct
        ' identifiers.
        writer.WriteLine(UiStrings.bFV & blockNumber & UiStrings.GM)
        writer.WriteLine(UiStrings.bFE)
        writer.WriteLine(UiStrings.bFe)
        ' Coordinates use the same culture-dependent ToString and Fe/FB replacement as the block
        ' records. z again fills the second coordinate field.
        writer.WriteLine(UiStrings.bFF & x.ToString.Replace(UiStrings.Fe, UiStrings.FB) & UiStrings.bFf)      'x koordinatı belirlendi
        writer.WriteLine(UiStrings.bFG & z.ToString.Replace(UiStrings.Fe, UiStrings.FB) & UiStrings.bFg)      'y koordinatı belirlendi
        writer.WriteLine(UiStrings.bFH)
        writer.WriteLine(UiStrings.bFh)
        writer.WriteLine(UiStrings.bFI)
        writer.WriteLine(UiStrings.bFi)
        writer.WriteLine(UiStrings.bFJ)
        writer.WriteLine(UiStrings.bFj)
        writer.WriteLine(UiStrings.bFK)
        writer.WriteLine(UiStrings.bFk)
        ' These three lines receive the uniformly scaled values computed at the top of the method.
        writer.WriteLine(UiStrings.bFL & scaleVector.X.ToString.Replace(UiStrings.Fe, UiStrings.FB) & UiStrings.bFl)      'blok büyütmesi
        writer.WriteLine(UiStrings.bFM & scaleVector.Y.ToString.Replace(UiStrings.Fe, UiStrings.FB) & UiStrings.bFm)      'blok büyütmesi
        writer.WriteLine(UiStrings.bFN & scaleVector.Z.ToString.Replace(UiStrings.Fe, UiStrings.FB) & UiStrings.bFn)      'blok büyütmesi
        writer.WriteLine(UiStrings.bFO)
        writer.WriteLine(UiStrings.bFo)
        writer.WriteLine(UiStrings.bFP & sectionName & UiStrings.bFp)     'blok bölmesi
        writer.WriteLine(UiStrings.bFQ)
        writer.WriteLine(UiStrings.bFq)
        ' Gf ends the single record. Apart from the fixed bFu line, the identifier, the section
        ' and the scale values, the line sequence matches the first record of
        ' WriteBlockDefinition.
        writer.WriteLine(UiStrings.Gf)
    End Sub
    '-----------------------------------------
    Private Sub LookupBlockImage(ByVal blockName As String, ByVal subType As String, ByRef image As Bitmap, ByRef caption As String)
        ' Defaults are set before matching, so a name that matches no Case still returns Image076
        ' with caption UiStrings.al. The UiStrings.eS case returns the same pair explicitly.
        image = ResourceAccessor.Image076
        caption = UiStrings.al
        ' Select Case takes the first matching Case, so if two UiStrings values were equal, the
        ' later entry would never be reached.
        Select Case blockName
            Case UiStrings.BA
                image = ResourceAccessor.Image105
                caption = UiStrings.BA
            Case UiStrings.es
                image = ResourceAccessor.Image063
                caption = UiStrings.aF

            Case UiStrings.eT
                image = ResourceAccessor.Image070
                caption = UiStrings.ai

            Case UiStrings.bcP
                ' For this name an unmatched subtype keeps the default pair, which here is the
                ' same as the UiStrings.gI result.
                Select Case subType
                    Case UiStrings.gI
                        image = ResourceAccessor.Image076
                        caption = UiStrings.al
                    Case UiStrings.gi
                        image = ResourceAccessor.Image090
                        caption = UiStrings.[as]
                    Case UiStrings.gj
                        image = ResourceAccessor.Image083
                        caption = UiStrings.aP
                    Case UiStrings.gJ
                        image = ResourceAccessor.Image078
                        caption = UiStrings.am
                End Select
            Case UiStrings.bFa
                ' An unmatched subtype here falls back to the general default Image076/al, not to
                ' one of this name's four images.
                Select Case subType
                    Case UiStrings.gI
                        image = ResourceAccessor.Image142
                        caption = UiStrings.Bs
                    Case UiStrings.gi
                        image = ResourceAccessor.Image150
                        caption = UiStrings.Bw
                    Case UiStrings.gj
                        image = ResourceAccessor.Image148
                        caption = UiStrings.Bv
                    Case UiStrings.gJ
                        image = ResourceAccessor.Image144
                        caption = UiStrings.Bt
                End Select
            Case UiStrings.bFB
                Select Case subType
                    Case UiStrings.gI
                        image = ResourceAccessor.Image117
                        caption = UiStrings.BG
                    Case UiStrings.gi
                        image = ResourceAccessor.Image121
                        caption = UiStrings.BI
                    Case UiStrings.gj
                        image = ResourceAccessor.Image120
                        caption = UiStrings.Bh
                    Case UiStrings.gJ
                        image = ResourceAccessor.Image119
                        caption = UiStrings.BH
                End Select
            Case UiStrings.Dh
                ' UiStrings.gi and UiStrings.gj share one image and caption. UiStrings.gJ is not
                ' listed, so it falls back to the default pair.
                Select Case subType
                    Case UiStrings.gI
                        image = ResourceAccessor.Image077
                        caption = UiStrings.aM
                    Case UiStrings.gi, UiStrings.gj
                        image = ResourceAccessor.Image091
                        caption = UiStrings.aT
                End Select
            Case UiStrings.bFv
                ' Same layout as the UiStrings.Dh case, with its own two images. Subtypes other
                ' than gI, gi and gj keep the default.
                Select Case subType
                    Case UiStrings.gI
                        image = ResourceAccessor.Image143
                        caption = UiStrings.BT
                    Case UiStrings.gi, UiStrings.gj
                        image = ResourceAccessor.Image151
                        caption = UiStrings.BX
                End Select
            Case UiStrings.bFW
                ' Same two-way split as above: gI gets one pair, gi and gj share the other, and
                ' anything else keeps the default.
                Select Case subType
                    Case UiStrings.gI
                        image = ResourceAccessor.Image118
                        caption = UiStrings.Bg
                    Case UiStrings.gi, UiStrings.gj
                        image = ResourceAccessor.Image122
                        caption = UiStrings.Bi
                End Select
            Case UiStrings.bcp
                image = ResourceAccessor.Image082
                caption = UiStrings.ao
            Case UiStrings.bFw
                image = ResourceAccessor.Image081
                caption = UiStrings.aO
            ' UiStrings.bFX and UiStrings.bFx return identical results. UiStrings.EX/Ey and
            ' UiStrings.bfb/bfe are likewise paired, so a change to one of a pair may need the
            ' same change to its partner.
            Case UiStrings.bFX
                image = ResourceAccessor.Image052
                caption = UiStrings.z
            Case UiStrings.bFx
                image = ResourceAccessor.Image052
                caption = UiStrings.z
            Case UiStrings.bFY
                image = ResourceAccessor.Image050
                caption = UiStrings.y
            Case UiStrings.bFy
                image = ResourceAccessor.Image005
                caption = UiStrings.C
            Case UiStrings.bFZ
                image = ResourceAccessor.Image048
                caption = UiStrings.x
            Case UiStrings.bFz
                image = ResourceAccessor.Image047
                caption = UiStrings.X
            Case UiStrings.bfA
                image = ResourceAccessor.Image041
                caption = UiStrings.U
            Case UiStrings.eS
                image = ResourceAccessor.Image076
                caption = UiStrings.al
            Case UiStrings.Ew
                image = ResourceAccessor.Image080
                caption = UiStrings.an
            Case UiStrings.EX
                image = ResourceAccessor.Image146
                caption = UiStrings.Bu

            ' Same image and caption as the UiStrings.EX case just above.
            Case UiStrings.Ey
                image = ResourceAccessor.Image146
                caption = UiStrings.Bu


            Case UiStrings.et
                image = ResourceAccessor.Image079
                caption = UiStrings.aN
            Case UiStrings.bfa
                image = ResourceAccessor.Image084
                caption = UiStrings.ap
            Case UiStrings.bfB
                image = ResourceAccessor.Image149
                caption = UiStrings.BW
            Case UiStrings.bfb
                image = ResourceAccessor.Image053
                caption = UiStrings.aA
            Case UiStrings.bfC
                image = ResourceAccessor.Image128
                caption = UiStrings.Bl
            Case UiStrings.bfc
                image = ResourceAccessor.Image097
                caption = UiStrings.aW
            Case UiStrings.bfD
                image = ResourceAccessor.Image021
                caption = UiStrings.K
            Case UiStrings.bfd
                image = ResourceAccessor.Image075
                caption = UiStrings.aL
            Case UiStrings.bfE
                image = ResourceAccessor.Image088
                caption = UiStrings.Bx
            Case UiStrings.bfe
                ' Matches the UiStrings.bfb case, giving Image053 with caption aA.
                image = ResourceAccessor.Image053
                caption = UiStrings.aA
            Case UiStrings.bfF
                image = ResourceAccessor.Image086
                caption = UiStrings.aq
            Case UiStrings.bff
                image = ResourceAccessor.Image089
                caption = UiStrings.aS
            Case UiStrings.bfG
                image = ResourceAccessor.Image087
                caption = UiStrings.aR
            Case UiStrings.bfg
                image = ResourceAccessor.Image085
                caption = UiStrings.aQ
            Case UiStrings.bfH
                image = ResourceAccessor.Image039
                caption = UiStrings.T
            Case UiStrings.bfh
                image = ResourceAccessor.Image042
                caption = UiStrings.u
            Case UiStrings.bfI
                image = ResourceAccessor.Image126
                caption = UiStrings.Bk
            Case UiStrings.bfi
                image = ResourceAccessor.Image040
                caption = UiStrings.t
            Case UiStrings.bfJ
                image = ResourceAccessor.Image043
                caption = UiStrings.V
            Case UiStrings.bfj
                image = ResourceAccessor.Image014
                caption = UiStrings.g
            Case UiStrings.bfK
                image = ResourceAccessor.Image015
                caption = UiStrings.H
            ' From here down every name maps to one fixed image and caption regardless of subType.
            ' subType is only read for the five names that have nested Select blocks.
            Case UiStrings.PW
                image = ResourceAccessor.Image115
                caption = UiStrings.BF
            Case UiStrings.PV
                image = ResourceAccessor.Image116
                caption = UiStrings.Bf
            Case UiStrings.bfk
                image = ResourceAccessor.Image035
                caption = UiStrings.R
            Case UiStrings.bfL
                image = ResourceAccessor.Image036
                caption = UiStrings.r
            Case UiStrings.bfl
                image = ResourceAccessor.Image071
                caption = UiStrings.aJ
            ' The last entry. Adding a name means adding a Case here. Without one, the name
            ' silently receives the default pair set at the start of the method.
            Case UiStrings.bfM
                image = ResourceAccessor.Image072
                caption = UiStrings.aj
        End Select
    End Sub
    '----------------------------------------------
End Module
End Namespace
