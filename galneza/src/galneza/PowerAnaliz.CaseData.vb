' Draws a power network case into the active document's current layout. Each bus becomes a short
' bar entity, extra entities hang below buses whose table values call for them, and each branch
' becomes a polyline between two bus positions. OpenCase reads table fields of the class (bus
' strings, branch numbers, bus coordinates) and clears the layout's bus and general entity
' collections. It then draws every bus before any branch, copying table columns into each entity's
' string dictionary. It also resizes the shared Buss and PowerLine arrays to the case size and
' fills them with empty records whose layouts are declared at the end. Any exception ends the
' drawing and is shown in a message box.
Imports System.Numerics
Imports Vector = ObjLib.Vector
Imports ObjLib

Namespace galneza
Partial Public Class PowerAnaliz

#Region "Bus and Line Structure"

#End Region

#Region "Data Read  and Calculat  Admittance Matrix"
    ''' <summary>
    ''' Entities added before an exception stay in the layout, because the only handler sits at the
    ''' end of the method and does not undo earlier additions.
    ''' </summary>
    Sub OpenCase(ByVal index As Integer)

        Try


            Dim Busdata(,) As String = New String(-1, -1) {}
            Dim LineData(,) As Double = New Double(-1, -1) {}
            Dim TrafoData(,) As Double = New Double(-1, -1) {}
            Dim BusCoord(,) As Double = New Double(-1, -1) {}
            Dim scale As Double = 1
            Dim Diff As Vector
            ' Each local table is pointed at the class-level case table, so every row and column
            ' index below refers to those tables.
            Busdata = Busdata333
            LineData = LineData333
            TrafoData = TrafoData333
            BusCoord = BusCoord333
            scale = 1
            ' Diff is added to every bus coordinate before multiplying by scale. With scale 1, a
            ' bus stored at (10, 5) is drawn centred at (96684, 20799).
            Diff = New Vector(96674, 20794, 0)

            ' Both collections are emptied first, so opening a case again replaces the drawing
            ' instead of adding a second copy.
            ActiveDocumentHost.ActiveDoc1.currentLayout.BusEntities.Clear()
            ActiveDocumentHost.ActiveDoc1.currentLayout.Entities.Clear()

            Dim lt As CizgiTipi = ActiveDocumentHost.ActiveDoc1.currentLayout.CurrentLayerCizgiTipi
            '' Öncellikle Tüm baralar çiziliyor.
            nodeCount = UBound(Busdata) + 1
            ReDim Buss(nodeCount)
            Dim l1 As Layers = ActiveDocumentHost.ActiveDoc1.currentLayout.layers.GetItem(ActiveDocumentHost.NullUnselect)
            Dim ColorNull As AciColor = New AciColor(256)
            For I As Object = 1 To nodeCount
                Buss(I) = New BusYapi
                Dim flags As Integer = 0
                Dim p11(1) As PolylineVertex
                ReDim p11(1)

                ' Column 2 of the coordinate row picks the bar direction: 0 or 180 gives a
                ' horizontal bar, and any other value gives a vertical one, 4 units long around
                ' the stored point. At angle 0, point (10, 5) gives ends (8, 5) and (12, 5),
                ' before Diff and scale are applied.
                If (BusCoord(I - 1, 2) = 0) Or (BusCoord(I - 1, 2) = 180) Then
                    p11(0).Location = (New Vector((BusCoord(I - 1, 0) - 2), (BusCoord(I - 1, 1)), 0) + Diff) * scale
                    p11(1).Location = (New Vector((BusCoord(I - 1, 0) + 2), (BusCoord(I - 1, 1)), 0) + Diff) * scale
                Else
                    p11(0).Location = (New Vector((BusCoord(I - 1, 0)), (BusCoord(I - 1, 1) - 2), 0) + Diff) * scale
                    p11(1).Location = (New Vector((BusCoord(I - 1, 0)), (BusCoord(I - 1, 1) + 2), 0) + Diff) * scale
                End If
                ' bar10 is the bar's centre. Each device entity hangs from it as a segment 5 units
                ' straight down, and that length is not multiplied by scale.
                Dim bar10 As Vector = (p11(0).Location + p11(1).Location) / 2

                ' Every entity in this method is built with the same constructor arguments and
                ' differs only in its vertex list.
                Dim dpx0 As New TransmissionObj(3, flags, p11, False, l1, ColorNull, False, lt)

                dpx0.TypeAlt = 10
                ' All bus keys are added first with placeholder values, and six are then
                ' overwritten through the indexer. Calling Add again for an existing key would
                ' throw.
                dpx0.xDataNew = New System.Collections.Generic.Dictionary(Of String, String)
                dpx0.xDataNew.Add(HtmxDataHelper.Data_BusName, ActiveDocumentHost.NullUnselect)
                dpx0.xDataNew.Add(HtmxDataHelper.Data_BusNumber, ActiveDocumentHost.NullUnselect)
                dpx0.xDataNew.Add(HtmxDataHelper.Data_BusArea, ActiveDocumentHost.NullUnselect)
                dpx0.xDataNew.Add(HtmxDataHelper.Data_BusZone, 0)
                dpx0.xDataNew.Add(HtmxDataHelper.Data_BusVoltageTable, ActiveDocumentHost.BeginningPoint)
                dpx0.xDataNew.Add(HtmxDataHelper.Data_BusActivePowerTable, ActiveDocumentHost.NullUnselect)
                dpx0.xDataNew.Add(HtmxDataHelper.Data_BusReactivePowerTable, ActiveDocumentHost.NullUnselect)
                dpx0.xDataNew.Add(HtmxDataHelper.Data_BusMaxActivePowerTable, ActiveDocumentHost.NullUnselect)
                dpx0.xDataNew.Add(HtmxDataHelper.Data_BusMinActivePowerTable, ActiveDocumentHost.NullUnselect)
                dpx0.xDataNew.Add(HtmxDataHelper.Data_BusMaxReactivePowerTable, ActiveDocumentHost.NullUnselect)
                dpx0.xDataNew.Add(HtmxDataHelper.Data_BusVoltageMagnitudeMaxTable, ActiveDocumentHost.NullUnselect)
                dpx0.xDataNew.Add(HtmxDataHelper.Data_BusVoltageMagnitudeMinTable, ActiveDocumentHost.NullUnselect)
                dpx0.xDataNew.Add(HtmxDataHelper.Data_BusVoltageAngelTable, ActiveDocumentHost.NullUnselect)
                dpx0.xDataNew.Add(HtmxDataHelper.Data_BasVoltageTable, ActiveDocumentHost.NullUnselect)
                dpx0.xDataNew.Add(HtmxDataHelper.Data_BusMinReactivePowerTable, ActiveDocumentHost.NullUnselect)
                dpx0.xDataNew.Add(HtmxDataHelper.Data_BusVariableBusTransmissionCheckBox, ActiveDocumentHost.Unchecked)
                ' Column map for the bar: name 0, number 1, area 11, zone 4, voltage 5, active
                ' power 6. The other keys keep their placeholders, except the checkbox entry,
                ' which is set at the end of the loop.
                dpx0.xDataNew(HtmxDataHelper.Data_BusName) = Busdata(I - 1, 0)
                dpx0.xDataNew(HtmxDataHelper.Data_BusNumber) = Busdata(I - 1, 1)
                dpx0.xDataNew(HtmxDataHelper.Data_BusArea) = Busdata(I - 1, 11)
                dpx0.xDataNew(HtmxDataHelper.Data_BusZone) = Busdata(I - 1, 4)
                dpx0.xDataNew(HtmxDataHelper.Data_BusVoltageTable) = Busdata(I - 1, 5)
                dpx0.xDataNew(HtmxDataHelper.Data_BusActivePowerTable) = Busdata(I - 1, 6)
                dpx0.regenVertex()
                dpx0.BBoxupdate()
                ' The bar goes into BusEntities, while the device and branch entities below go
                ' into Entities.
                ActiveDocumentHost.ActiveDoc1.currentLayout.BusEntities.AddItem(dpx0)


                ' Column 4 is text compared with numbers, so it is converted to a number, and
                ' non-numeric text raises an exception that ends the whole drawing. Values 2 or 3
                ' add a TypeAlt 7 entity carrying columns 9, 10, 13, 14 and 11.
                If (Busdata(I - 1, 4) = 2 Or Busdata(I - 1, 4) = 3) Then
                    flags = 0
                    ReDim p11(1)
                    p11(0).Location = bar10
                    p11(1).Location = bar10 + New Vector(0, -5, 0)
                    Dim dpx01 As New TransmissionObj(3, flags, p11, False, l1, ColorNull, False, lt)
                    dpx01.TypeAlt = 7
                    dpx01.xDataNew = New System.Collections.Generic.Dictionary(Of String, String)
                    ' The link back to the bus is the loop position I, not the bus number from
                    ' column 1.
                    dpx01.xDataNew.Add(HtmxDataHelper.Data_Transmission_Number, I)
                    dpx01.xDataNew.Add(HtmxDataHelper.Data_BusMinActivePowerTable, Busdata(I - 1, 9))
                    dpx01.xDataNew.Add(HtmxDataHelper.Data_BusMaxReactivePowerTable, Busdata(I - 1, 10))
                    dpx01.xDataNew.Add(HtmxDataHelper.Data_BusVoltageMagnitudeMaxTable, Busdata(I - 1, 13))
                    dpx01.xDataNew.Add(HtmxDataHelper.Data_BusVoltageMagnitudeMinTable, Busdata(I - 1, 14))
                    dpx01.xDataNew.Add(HtmxDataHelper.Data_BusVariableBusTransmissionCheckBox, Busdata(I - 1, 11))
                    dpx01.xDataNew.Add(HtmxDataHelper.Data_BusArea, 0)
                    dpx01.xDataNew.Add(HtmxDataHelper.Data_BusTypeCombobox_Enabled, 1)
                    dpx01.xDataNew.Add(HtmxDataHelper.Data_BusTypeCombobox_Visible, 1)
                    dpx01.xDataNew.Add(HtmxDataHelper.Data_BusVariableBusTransmissionCheckBox_Visible, 1)
                    dpx01.regen()
                    dpx01.regenVertex()
                    dpx01.BBoxupdate()
                    ActiveDocumentHost.ActiveDoc1.currentLayout.Entities.AddItem(dpx01)
                    dpx01 = Nothing
                End If

                ' Double.Parse uses the current culture, and empty or non-numeric text throws. If
                ' either column 15 or column 16 is non-zero, a TypeAlt 9 entity is added. For
                ' example, "0" and "0.5" add it, while "0" and "0" do not.
                If (Double.Parse(Busdata(I - 1, 15)) = 0) = False Or (Double.Parse(Busdata(I - 1, 16)) = 0) = False Then
                    flags = 0
                    ReDim p11(1)
                    p11(0).Location = bar10
                    p11(1).Location = bar10 + New Vector(0, -5, 0)
                    Dim dpx01 As New TransmissionObj(3, flags, p11, False, l1, ColorNull, False, lt)
                    dpx01.TypeAlt = 9
                    dpx01.xDataNew = New System.Collections.Generic.Dictionary(Of String, String)
                    dpx01.xDataNew.Add(HtmxDataHelper.Data_Transmission_Number, I)
                    dpx01.xDataNew.Add(HtmxDataHelper.Data_BusVoltageAngelTable, Busdata(I - 1, 15))
                    dpx01.xDataNew.Add(HtmxDataHelper.Data_BasVoltageTable, Busdata(I - 1, 16))
                    dpx01.xDataNew.Add(HtmxDataHelper.Data_BusTypeCombobox_Enabled, 1)
                    dpx01.xDataNew.Add(HtmxDataHelper.Data_BusTypeCombobox_Visible, 1)
                    dpx01.xDataNew.Add(HtmxDataHelper.Data_BusVariableBusTransmissionCheckBox_Visible, 1)
                    dpx01.regenVertex()
                    dpx01.BBoxupdate()
                    dpx01.regen()
                    ActiveDocumentHost.ActiveDoc1.currentLayout.Entities.AddItem(dpx01)
                    dpx01 = Nothing
                End If

                ' Columns 7 and 8 follow the same non-zero test for a TypeAlt 8 entity. A bus that
                ' passes several of these tests gets device entities drawn on the same downward
                ' segment.
                If (Double.Parse(Busdata(I - 1, 7)) = 0) = False Or (Double.Parse(Busdata(I - 1, 8)) = 0) = False Then
                    flags = 0
                    ReDim p11(1)
                    p11(0).Location = bar10
                    p11(1).Location = bar10 + New Vector(0, -5, 0)
                    Dim dpx01 As New TransmissionObj(3, flags, p11, False, l1, ColorNull, False, lt)
                    dpx01.TypeAlt = 8
                    dpx01.xDataNew = New System.Collections.Generic.Dictionary(Of String, String)
                    dpx01.xDataNew.Add(HtmxDataHelper.Data_Transmission_Number, I)
                    dpx01.xDataNew.Add(HtmxDataHelper.Data_BusReactivePowerTable, Busdata(I - 1, 7))
                    dpx01.xDataNew.Add(HtmxDataHelper.Data_BusMaxActivePowerTable, Busdata(I - 1, 8))
                    dpx01.xDataNew.Add(HtmxDataHelper.Data_BusTypeCombobox_Enabled, 1)
                    dpx01.xDataNew.Add(HtmxDataHelper.Data_BusTypeCombobox_Visible, 1)
                    dpx01.xDataNew.Add(HtmxDataHelper.Data_BusVariableBusTransmissionCheckBox_Visible, 1)
                    dpx01.regenVertex()
                    dpx01.BBoxupdate()
                    dpx01.regen()
                    ActiveDocumentHost.ActiveDoc1.currentLayout.Entities.AddItem(dpx01)
                    dpx01 = Nothing
                End If
                ' Column 12 is text converted to Double. A zero becomes 1.0, so "0" is stored as
                ' "1", while "1.05" stays "1.05".
                Dim d As Double = Busdata(I - 1, 12)
                If d = 0 Then
                    d = 1.0
                End If
                dpx0.xDataNew(HtmxDataHelper.Data_BusMinReactivePowerTable) = ActiveDocumentHost.NullUnselect
                dpx0.xDataNew(HtmxDataHelper.Data_BusVariableBusTransmissionCheckBox) = CStr(d)
            Next

            ''Line çizimi

            Dim LineNumber As Integer = UBound(LineData) + 1
            ReDim PowerLine(LineNumber)
            For I As Integer = 1 To LineNumber
                PowerLine(I) = New LineYapi
                Dim flags As Integer = 0

                ' Columns 0 and 1 are used as 1-based row positions in BusCoord, not matched
                ' against the bus numbers in Busdata column 1. A value of 0, or one above the row
                ' count, throws an index exception.
                Dim Bus1 As Double = LineData(I - 1, 0)
                Dim Bus2 As Double = LineData(I - 1, 1)
                Dim _P1 As Vector = (New Vector(BusCoord(Bus1 - 1, 0), BusCoord(Bus1 - 1, 1), 0) + Diff) * scale
                Dim _P2 As Vector = (New Vector(BusCoord(Bus2 - 1, 0), BusCoord(Bus2 - 1, 1), 0) + Diff) * scale

                Dim PLg(1) As PolylineVertex
                ' A straight two-point line is drawn when the ends share X or Y, or when column 14
                ' is non-zero. Otherwise the route has three right-angle segments through the mean
                ' Y. For example, ends (0, 0) and (10, 20) give (0, 0), (0, 10), (10, 10), (10,
                ' 20).
                If (Math.Abs(_P1.X - _P2.X) = 0) Or (Math.Abs(_P1.Y - _P2.Y) = 0) Or Not (Double.Parse(CStr(LineData(I - 1, 14))) = 0) Then
                    ReDim PLg(1)
                    PLg(0).Location = _P1
                    PLg(1).Location = _P2
                Else
                    ReDim PLg(3)
                    Dim _YavgC As Double = (_P1.Y + _P2.Y) / 2
                    PLg(0).Location = _P1
                    PLg(1).Location = New Vector(_P1.X, _YavgC, 0)
                    PLg(2).Location = New Vector(_P2.X, _YavgC, 0)
                    PLg(3).Location = _P2
                End If

                Dim dpx0 As New TransmissionObj(3, flags, PLg, False, l1, ColorNull, False, lt)
                dpx0.xDataNew = New System.Collections.Generic.Dictionary(Of String, String)
                ' A zero in column 14 gives a TypeAlt 5 entity with columns 0, 1, 6, 7 and 8. Any
                ' other value gives TypeAlt 6, which adds range, visibility and column 14 entries.
                If Double.Parse(CStr(LineData(I - 1, 14))) = 0 Then
                    dpx0.TypeAlt = 5
                    dpx0.xDataNew.Add(HtmxDataHelper.Data_Transmission_Number, 0)
                    dpx0.xDataNew.Add(HtmxDataHelper.Data_Transmission_line_Below, 0)
                    dpx0.xDataNew.Add(HtmxDataHelper.Data_line_Angle, 0)
                    dpx0.xDataNew.Add(HtmxDataHelper.Data_line_Disabled, 0)
                    dpx0.xDataNew.Add(HtmxDataHelper.Data_Transmission_RecioTextBox_Enabled, 0)
                    dpx0.xDataNew.Add(HtmxDataHelper.Data_Transmission_Degrees_Enabled, 0)
                    dpx0.xDataNew.Add(HtmxDataHelper.Data_BusTypeCombobox_Enabled, 1)

                    dpx0.xDataNew(HtmxDataHelper.Data_Transmission_Number) = LineData(I - 1, 0)
                    dpx0.xDataNew(HtmxDataHelper.Data_Transmission_line_Below) = LineData(I - 1, 1)
                    dpx0.xDataNew(HtmxDataHelper.Data_line_Angle) = LineData(I - 1, 6)
                    dpx0.xDataNew(HtmxDataHelper.Data_line_Disabled) = LineData(I - 1, 7)
                    dpx0.xDataNew(HtmxDataHelper.Data_Transmission_RecioTextBox_Enabled) = LineData(I - 1, 8)
                Else
                    dpx0.TypeAlt = 6
                    dpx0.xDataNew.Add(HtmxDataHelper.Data_Transmission_Number, 0)
                    dpx0.xDataNew.Add(HtmxDataHelper.Data_Transmission_line_Below, 0)
                    dpx0.xDataNew.Add(HtmxDataHelper.Data_RecioToMax, 0)
                    dpx0.xDataNew.Add(HtmxDataHelper.Data_RecioTominumuThan, 0)
                    dpx0.xDataNew.Add(HtmxDataHelper.Data_DegreesofToMax, 0)
                    dpx0.xDataNew.Add(HtmxDataHelper.Data_DegreesofTominumuThan, 0)
                    dpx0.xDataNew.Add(HtmxDataHelper.Data_line_Angle, 0)
                    dpx0.xDataNew.Add(HtmxDataHelper.Data_line_Disabled, 0)
                    dpx0.xDataNew.Add(HtmxDataHelper.Data_BusTypeCombobox_Enabled, 1)
                    dpx0.xDataNew.Add(HtmxDataHelper.Data_BusTypeCombobox_Visible, 1)
                    dpx0.xDataNew.Add(HtmxDataHelper.Data_BusVariableBusTransmissionCheckBox_Visible, 1)

                    dpx0.xDataNew(HtmxDataHelper.Data_Transmission_Number) = LineData(I - 1, 0)
                    dpx0.xDataNew(HtmxDataHelper.Data_Transmission_line_Below) = LineData(I - 1, 1)
                    dpx0.xDataNew(HtmxDataHelper.Data_line_Angle) = LineData(I - 1, 6)
                    dpx0.xDataNew(HtmxDataHelper.Data_line_Disabled) = LineData(I - 1, 7)
                    dpx0.xDataNew(HtmxDataHelper.Data_Transmission_RecioTextBox_Enabled) = LineData(I - 1, 8)
                    ' This key was not added above, so assigning through the indexer adds it.
                    dpx0.xDataNew(HtmxDataHelper.Data_DegreesofToMax_Enable) = LineData(I - 1, 14)
                End If
                dpx0.regenVertex()
                dpx0.BBoxupdate()
                dpx0.regen()
                ActiveDocumentHost.ActiveDoc1.currentLayout.Entities.AddItem(dpx0)
                dpx0 = Nothing

            Next '' line Çizim sonu




        Catch ex As Exception
            ' Only the message text is shown, and the method then returns normally with the layout
            ' partly rebuilt.
            MsgBox(ex.Message)

        End Try


    End Sub
#End Region


#Region "Bus Hesaplama Yapıları"


    ''' <summary>
    ''' The values are numbered explicitly from 0 to 4, so a numeric branch type code maps directly
    ''' onto a member.
    ''' </summary>
    Enum LineType
        TransmissionLine = 0
        FixedTap = 1
        VariableTapVithVoltage = 2
        VariableTapVithVar = 3
        VariablePhaseAngle = 4
    End Enum
    ''' <summary>
    ''' Per-bus record held in Buss. OpenCase only creates empty instances, so every number starts
    ''' at zero. The arrays and the ArrayList fields stay Nothing until other code allocates them.
    ''' </summary>
    Public Structure BusYapi
        Dim Number As Integer
        Dim Name As String
        '' Aşağıdakiler Lfdan gelenler
        Dim LfArea As Integer
        Dim LossZone As Integer
        Dim Type As BusType
        Dim FinalV As Double
        Dim FinalAngle As Double
        Dim PQ() As Complex
        Dim PV() As Complex
        Dim S() As Complex

        Dim G As Double
        Dim B As Double

        Dim BaseV As Double		' ''----------gerekirse
        Dim V As Double		''Tüm Terationa göre değişendeğer iterasyon sayısına göre
        Dim MaxVar As Double		' '' Bus yapısı bulunduptan sonra gerekli ıterasyon sayısı kadar tutuluyor.
        Dim MinVar As Double		''---------gerekirse
        Dim RemoteBus As Integer

        Dim HesaplananP As Double
        Dim HesaplananQ As Double
        Dim Theta As Double
        Dim V_iteration As ArrayList

        'Bağlantılar
        Dim ConnectedLines As ArrayList '' line Numarası tutuluyor
        Dim ConnectedBuses As ArrayList '' Bağlı oldukları baranın numarası
        '' 2 OPF için
        Dim MaxP As Double
        Dim MinP As Double
        Dim Maxv As Double
        Dim Minv As Double
        Dim Status As Integer

    End Structure


    ''' <summary>
    ''' Per-branch record held in PowerLine. Its Type field uses LineType, and OpenCase leaves every
    ''' field at its default value.
    ''' </summary>
    Public Structure LineYapi
        Dim Bus1 As Integer
        Dim Bus2 As Integer
        Dim LfArea As Integer
        Dim LossZone As Integer
        Dim Circuit As Integer
        Dim Type As LineType
        Dim R As Double
        Dim X As Double
        Dim B_half As Double
        Dim LineMVArating1 As Double
        Dim LineMVArating2 As Double
        Dim LineMVArating3 As Double
        Dim ControlBusNumber As Integer
        Dim Side As Integer
        Dim TransformerTurnRatio As Double
        Dim Transformerfinalangle As Double
        Dim MinTap As Double
        Dim MaxTap As Double
        Dim StepSize As Double
        Dim MinVoltage As Double
        Dim MaxVoltage As Double
        Dim G_Shont As Double
        Dim B_Shont As Double
        Dim PowerFlow As Double
    End Structure


    ''' <summary>
    ''' Record with the two end bus numbers and the R and X values of a transformer branch. No
    ''' instance of it is created in this file.
    ''' </summary>
    Public Structure TrafoYapi
        Dim Bus1 As Integer
        Dim Bus2 As Integer
        Dim R As Double
        Dim X As Double

    End Structure


#End Region




End Class
End Namespace
