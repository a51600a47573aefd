' Saves the active document's profile state to an XML file, after first copying any existing file
' to a TempCoordSystemSettings.xml backup beside it. The file holds one root element with a
' settings block of scalar values, a block of point records, and then optional cable-id, pole and
' vertex-symbol blocks, each written only when its source collection is non-empty. The shared
' methods switch the toolbar controls of the tab form in ENHTabForm on or off, and BaslikKontrol
' treats a disabled project-type combo as the sign that the commands are off. Text comparison mode
' makes string equality tests here, such as the label check in the vertex loop, case-insensitive.
Option Compare Text

Imports ObjLib
Imports System.Xml
Imports System.IO
Imports ProjectText

Namespace EnhProfil
Partial Public Class EnhProfil

    ''' <summary>
    ''' Shared across all instances, so the static command methods below act on whichever form was
    ''' last assigned; the enable and disable methods do nothing while it is Nothing.
    ''' </summary>
    Public Shared ENHTabForm As EnhTab

    ''' <summary>
    ''' Rebuilds the profile map and runs a late-bound method on nok before any value is read, then
    ''' overwrites path1 with the new XML.
    ''' </summary>
    Sub setcadenhsakla(ByVal path1 As String)

        Drafting.ProfileDrawer.RebuildProfileMap()
        If AppSession.ActiveDoc1.nok IsNot Nothing Then
            CallByName(AppSession.ActiveDoc1.nok, TextResources.dR, CallType.Method)
        End If


        Dim profiltemelvect As Vector
        Dim xlWrite As XmlTextWriter
        Dim xmldosya As String

        If System.IO.File.Exists(path1) Then

            ' Drops the last ten characters of path1 and keeps the rest as the prefix for the
            ' backup name: for a 40-character path the first 30 are kept. A path shorter than ten
            ' characters makes Left throw, but this step runs only when the file already exists.
            xmldosya = Left(path1, path1.Length - 10)
            ' File.Copy without the overwrite flag throws if the target exists, so an earlier
            ' backup is deleted first.
            If System.IO.File.Exists(xmldosya & "TempCoordSystemSettings.xml") Then System.IO.File.Delete(xmldosya & "TempCoordSystemSettings.xml")
            System.IO.File.Copy(path1, xmldosya & "TempCoordSystemSettings.xml")
        End If

        ' Three nested late-bound property reads walk from the active document down to the base
        ' vector whose X and Y are saved below.
        profiltemelvect = CallByName(CallByName(CallByName(AppSession.ActiveDoc1, TextResources.Fu, CallType.Get), TextResources.Li, CallType.Get), TextResources.LJ, CallType.Get)

        ' parametreler is late-bound, so every member read from it further down is resolved at run
        ' time and a missing member throws there rather than at compile time.
        Dim parametreler = CallByName(AppSession.ActiveDoc1.nok, TextResources.DS, CallType.Get)

        'XmlDoc oluştur ve içine row ekle
        xlWrite = New XmlTextWriter(path1, System.Text.Encoding.UTF8)
        ' The writer has already truncated path1 before this block starts; the Finally releases
        ' the file handle even when a late-bound read throws midway, and the earlier copy still
        ' holds the previous content.
        Try
        ' Passing True writes the XML declaration with standalone set to yes.
        xlWrite.WriteStartDocument(True)
        xlWrite.Formatting = Formatting.Indented
        xlWrite.Indentation = 2



        ' Root element, closed by the last WriteEndElement before Finally; everything else is
        ' nested inside it.
        xlWrite.WriteStartElement(TextResources.Lj)

        ' Settings block, closed after the last parameter value is written.
        xlWrite.WriteStartElement(TextResources.LK)
        xlWrite.WriteStartElement(TextResources.Lk)
        xlWrite.WriteString(TextResources.GC)
        xlWrite.WriteEndElement()

        xlWrite.WriteStartElement(TextResources.LL)
        xlWrite.WriteString(AppSession.ActiveDoc1.profil_guncelnumarapaftasi)
        xlWrite.WriteEndElement()

        xlWrite.WriteStartElement(TextResources.LM)
        ' Numeric values are turned into strings by implicit conversion, which uses the current
        ' culture, so the decimal separator in the file follows the machine's settings.
        xlWrite.WriteString(profiltemelvect.X)
        xlWrite.WriteEndElement()

        xlWrite.WriteStartElement(TextResources.Lm)
        xlWrite.WriteString(profiltemelvect.Y)
        xlWrite.WriteEndElement()

        xlWrite.WriteStartElement(TextResources.Ds)
        xlWrite.WriteString(parametreler.x_carpani)
        xlWrite.WriteEndElement()

        xlWrite.WriteStartElement(TextResources.LN)
        xlWrite.WriteString(parametreler.y_carpani)
        xlWrite.WriteEndElement()

        xlWrite.WriteStartElement(TextResources.LO)
        xlWrite.WriteString(parametreler.sabit_x)
        xlWrite.WriteEndElement()

        xlWrite.WriteStartElement(TextResources.LP)
        xlWrite.WriteString(parametreler.sabit_y)
        xlWrite.WriteEndElement()

        xlWrite.WriteStartElement(TextResources.Lp)
        xlWrite.WriteString(parametreler.r_carpani)
        xlWrite.WriteEndElement()

        xlWrite.WriteStartElement(TextResources.Lq)
        xlWrite.WriteString(parametreler.magx_carpani)
        xlWrite.WriteEndElement()

        xlWrite.WriteStartElement(TextResources.Lr)
        xlWrite.WriteString(parametreler.magy_carpani)
        xlWrite.WriteEndElement()

        xlWrite.WriteStartElement(TextResources.LS)
        ' This value is read by a property name held in a resource rather than directly, unlike
        ' its neighbours.
        xlWrite.WriteString(CallByName(parametreler, TextResources.Ls, CallType.Get))
        xlWrite.WriteEndElement()

        xlWrite.WriteStartElement(TextResources.DU)
        ' The same resource string serves both as the element name and as the property name read
        ' from parametreler.
        xlWrite.WriteString(CallByName(parametreler, TextResources.DU, CallType.Get))
        xlWrite.WriteEndElement()

        xlWrite.WriteStartElement(TextResources.Du)
        xlWrite.WriteString(parametreler.taramaDirY)
        xlWrite.WriteEndElement()

        xlWrite.WriteStartElement(TextResources.DV)
        xlWrite.WriteString(parametreler.profil_mira_x)
        xlWrite.WriteEndElement()

        xlWrite.WriteStartElement(TextResources.Dv)
        xlWrite.WriteString(parametreler.profil_mira_y)
        xlWrite.WriteEndElement()

        xlWrite.WriteStartElement(TextResources.DW)
        xlWrite.WriteString(parametreler.mira_yukseklik_kaydir)
        xlWrite.WriteEndElement()

        xlWrite.WriteStartElement(TextResources.Dw)
        xlWrite.WriteString(parametreler.mira_set_yuksekligi)
        xlWrite.WriteEndElement()

        xlWrite.WriteStartElement(TextResources.DX)
        xlWrite.WriteString(parametreler.mira_Q)
        xlWrite.WriteEndElement()

        xlWrite.WriteStartElement(TextResources.Dx)
        xlWrite.WriteString(parametreler.tahmini_mira_enyakin_l_m)
        xlWrite.WriteEndElement()

        xlWrite.WriteStartElement(TextResources.DY)
        xlWrite.WriteString(parametreler.gorselxamplitude)
        xlWrite.WriteEndElement()

        xlWrite.WriteStartElement(TextResources.Dy)
        xlWrite.WriteString(parametreler.gorselyamplitude)
        xlWrite.WriteEndElement()

        xlWrite.WriteStartElement(TextResources.DZ)
        xlWrite.WriteString(parametreler.gorselamagx_carpani)
        xlWrite.WriteEndElement()

        xlWrite.WriteStartElement(TextResources.Dz)
        xlWrite.WriteString(parametreler.gorselamagy_carpani)
        xlWrite.WriteEndElement()

        xlWrite.WriteStartElement(TextResources.dA)
        xlWrite.WriteString(parametreler.gorselr_carpani)
        xlWrite.WriteEndElement()

        xlWrite.WriteStartElement(TextResources.da)
        xlWrite.WriteString(parametreler.gorselsabit_x)
        xlWrite.WriteEndElement()

        xlWrite.WriteStartElement(TextResources.dB)
        xlWrite.WriteString(parametreler.gorselsabit_y)
        xlWrite.WriteEndElement()

        xlWrite.WriteStartElement(TextResources.db)
        xlWrite.WriteString(parametreler.npChart0Show)
        xlWrite.WriteEndElement()

        xlWrite.WriteStartElement(TextResources.dC)
        xlWrite.WriteString(parametreler.npChart0True)
        xlWrite.WriteEndElement()

        xlWrite.WriteStartElement(TextResources.dc)
        xlWrite.WriteString(parametreler.chartStart)
        xlWrite.WriteEndElement()

        xlWrite.WriteStartElement(TextResources.dD)
        xlWrite.WriteString(parametreler.chartEnd)
        xlWrite.WriteEndElement()

        xlWrite.WriteStartElement(TextResources.dd)
        xlWrite.WriteString(parametreler.side_JobStart)
        xlWrite.WriteEndElement()

        xlWrite.WriteStartElement(TextResources.dE)
        xlWrite.WriteString(parametreler.side_JobEnd)
        xlWrite.WriteEndElement()

        xlWrite.WriteStartElement(TextResources.de)
        xlWrite.WriteString(parametreler.side_RefStatus)
        xlWrite.WriteEndElement()

        xlWrite.WriteStartElement(TextResources.dF)
        xlWrite.WriteString(parametreler.side_MacStatus)
        xlWrite.WriteEndElement()

        xlWrite.WriteStartElement(TextResources.df)
        xlWrite.WriteString(parametreler.side_SurveyStatus)
        xlWrite.WriteEndElement()

        xlWrite.WriteStartElement(TextResources.dG)
        xlWrite.WriteString(parametreler.mira_x_carpani)
        xlWrite.WriteEndElement()

        xlWrite.WriteStartElement(TextResources.dg)
        xlWrite.WriteString(parametreler.mira_y_carpani)
        xlWrite.WriteEndElement()

        xlWrite.WriteStartElement(TextResources.dH)
        xlWrite.WriteString(parametreler.sonok)
        xlWrite.WriteEndElement()

        xlWrite.WriteStartElement(TextResources.dh)
        xlWrite.WriteString(parametreler.yoldemi)
        xlWrite.WriteEndElement()

        xlWrite.WriteStartElement(TextResources.dI)
        xlWrite.WriteString(parametreler.shownokimagecount)
        xlWrite.WriteEndElement()

        parametreler = Nothing
        xlWrite.WriteEndElement()

        'nokta elemanları

        xlWrite.WriteStartElement(TextResources.fg)

        ' Each point record gets its X and Y from NoktaEnt but its Z from utmCoord;
        ' WriteSpanAttributes writes the record into the same writer.
        For Each item As MapNokta In AppSession.ActiveDoc1.occ.Enh_noktaTablosu
            WriteSpanAttributes(item.NoktaEnt.label, item.NoktaEnt.ID, item.Tip.ToString, item.NoktaEnt.X, item.NoktaEnt.Y, item.utmCoord.Z, item.NoktaEnt.kaynak_epsg, item.NoktaEnt.hedef_epsg, xlWrite)
        Next

        xlWrite.WriteEndElement()

        'direkler
        If AppSession.ActiveDoc1.direkler.Count > 0 Then
            ' Only the first entry of the document's own direkler list is used: each of its cable
            ' ids is appended followed by the GV separator, so ids 3 and 7 give dK, 3, GV, 7, GV
            ' with a trailing separator.
            Dim direkstr As String = (TextResources.dK)
            Dim ilk = AppSession.ActiveDoc1.direkler(0)
            For Each direkid As Integer In AppSession.ActiveDoc1.direkler(0).Kablolar
                direkstr = direkstr & direkid & TextResources.GV
            Next

            xlWrite.WriteStartElement(TextResources.Lt)
            xlWrite.WriteStartElement(TextResources.LU)
            xlWrite.WriteString(direkstr)
            xlWrite.WriteEndElement()
            xlWrite.WriteEndElement()
        End If




        'direkler

        If AppSession.ActiveDoc1.nok.direkler.Count > 0 Then
            ' These poles come from nok.direkler, a different collection from the one above;
            ' readers of the file must allow this block to be absent.
            xlWrite.WriteStartElement(TextResources.gH)
            For Each direkObj As Direk In AppSession.ActiveDoc1.nok.direkler
                WritePole(direkObj, xlWrite)
            Next
            xlWrite.WriteEndElement()

        End If

        'vertex
        If AppSession.ActiveDoc1.nok.vertexler.Count > 0 Then
            xlWrite.WriteStartElement(TextResources.LV)
            For Each sembol As ObjLib.Enh_sembol In AppSession.ActiveDoc1.nok.vertexler
                xlWrite.WriteStartElement(TextResources.Lv)

                xlWrite.WriteStartElement(TextResources.LU)
                xlWrite.WriteString(CStr(sembol.ID))
                xlWrite.WriteEndElement()
                xlWrite.WriteStartElement(TextResources.kW)
                xlWrite.WriteString(CStr(sembol.TypeAlt))
                xlWrite.WriteEndElement()

                ' Starts as an empty array so a symbol whose label equals dK still reaches the
                ' padding step with no parts.
                Dim etiket3(-1) As String

                If sembol.Etiket <> (TextResources.dK) Then
                    etiket3 = sembol.Etiket.Split("|"c)

                End If
                ' Pads to three slots so indexes 0 to 2 always exist: a label "A|B" becomes A, B
                ' and Nothing, and parts after the third are not written.
                If etiket3.Length < 3 Then ReDim Preserve etiket3(2)

                xlWrite.WriteStartElement(TextResources.LW)
                xlWrite.WriteString(etiket3(0))
                xlWrite.WriteEndElement()
                xlWrite.WriteStartElement(TextResources.Lw)
                xlWrite.WriteString(etiket3(1))
                xlWrite.WriteEndElement()
                xlWrite.WriteStartElement(TextResources.LX)
                xlWrite.WriteString(etiket3(2)) 'sembollü yapılandaki diğer etiketler
                xlWrite.WriteEndElement()
                xlWrite.WriteStartElement(TextResources.Lx)
                xlWrite.WriteString(CStr(sembol._Closed))
                xlWrite.WriteEndElement()
                xlWrite.WriteStartElement(TextResources.LY)
                xlWrite.WriteString(CStr(sembol._alpha))
                xlWrite.WriteEndElement()
                xlWrite.WriteStartElement(TextResources.Ly)
                xlWrite.WriteString(sembol._Fillcolor.ToString)
                xlWrite.WriteEndElement()
                Dim koordStr As String = TextResources.dK
                ' The loop count comes from Points but the coordinates are read from OrjPoints, so
                ' OrjPoints must have at least as many entries; each point is written as X, LZ, Y,
                ' LZ, Z followed by GV.
                For n As Integer = 0 To sembol.Points.Count - 1

                    koordStr &= sembol.OrjPoints(n).Location.X & TextResources.LZ & sembol.OrjPoints(n).Location.Y & TextResources.LZ & sembol.OrjPoints(n).Location.Z & TextResources.GV

                Next
                ' Reuses the element name of the top-level point block, but here it sits inside
                ' each vertex element.
                xlWrite.WriteStartElement(TextResources.fg)
                xlWrite.WriteString(koordStr)
                xlWrite.WriteEndElement()
                xlWrite.WriteEndElement() 'vertexin sonu
            Next
            xlWrite.WriteEndElement()

        End If

        xlWrite.WriteEndElement()
        Finally
            xlWrite.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Enables six controls including the settings button; any exception is swallowed, so a failing
    ''' getter leaves the controls after it unchanged.
    ''' </summary>
    Public Shared Sub Komutlariaktiveet()

        If ENHTabForm IsNot Nothing Then
            Try
                ENHTabForm.GetToolStripSil().Enabled = True
                ENHTabForm.GetToolStripGotur().Enabled = True
                ENHTabForm.GetToolStripExport().Enabled = True
                ENHTabForm.GetToolStripSettings().Enabled = True
                ENHTabForm.ToolStripComboTipProje.Enabled = True
                ENHTabForm.GetRefreshButton().Enabled = True

            Catch ex As Exception

            End Try

        End If

    End Sub

    ''' <summary>
    ''' Disables five controls; the settings button set by Komutlariaktiveet is left as it is.
    ''' Exceptions are swallowed the same way.
    ''' </summary>
    Public Shared Sub KomutlariDeaktiveet()

        If ENHTabForm IsNot Nothing Then
            Try
                ENHTabForm.ToolStripComboTipProje.Enabled = False
                ENHTabForm.GetRefreshButton().Enabled = False
                ENHTabForm.GetToolStripSil().Enabled = False
                ENHTabForm.GetToolStripGotur().Enabled = False
                ENHTabForm.GetToolStripExport().Enabled = False

            Catch ex As Exception

            End Try

        End If

    End Sub


    ''' <summary>
    ''' Reads ENHTabForm without a Nothing check, so it must only run once the form is assigned; a
    ''' combo disabled by KomutlariDeaktiveet triggers baslik_tikla.
    ''' </summary>
    Public Shared Sub BaslikKontrol()

        If ENHTabForm.ToolStripComboTipProje.Enabled = False Then

            baslik_tikla()
        End If


    End Sub

End Class
End Namespace
