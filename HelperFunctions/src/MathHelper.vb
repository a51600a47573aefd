' Computes planar and spatial geometry for lines, circles, rays and triangles, maps color indexes
' and packed integers to RGB components, and draws patterned lines through OpenGL immediate mode.
' Every member is Shared, and each intersection routine returns a Boolean success flag while
' handing its point or points back through ByRef Vector parameters. FindCircle_3Point relies on
' intersection_line_line_no_bbox to meet two perpendicular bisectors, and the circle routines take
' late-bound objects that must expose Center and getr(). KesikliCizgiCiz reads its dash pattern
' from Class1.CizgiTipleri and issues GL calls, so it needs a current OpenGL context.
Imports System.Math
Imports ObjLib
Imports Tao.OpenGl


''' <summary>
''' Only intersection_line_line writes its Out argument before it can still return False; the other
''' intersection routines leave their outputs untouched on a False result, so callers of that one
''' must check the flag before reading Out.
''' </summary>
Public Class MathHelper
    Public Shared SELECTION_MODE As Integer
    ''' <summary>
    ''' ActiveDocument, MainForm, LayerColor and LayerCizgiTipi are typed Object, so member access
    ''' through them is late bound and only checked at run time.
    ''' </summary>
    Public Shared ActiveDocument As Object
    Public Shared MainForm As Object
    ''' <summary>
    ''' Declared with a single slot at index 0; KesikliCizgiCiz takes its pattern from
    ''' Class1.CizgiTipleri, not from this array.
    ''' </summary>
    Public Shared CizgiTipleri(0) As CizgiTipi
    Public Shared LayerColor As Object
    Public Shared LayerCizgiTipi As Object


    ''' <summary>
    ''' Treats p1-p2 and p3-p4 as infinite lines, finds the point on the first line closest to the
    ''' second, and then accepts it only if its X and Y fall inside the 2D bounding boxes of both
    ''' segments. For lines that cross in a plane the closest point is the crossing point, so this
    ''' acts as a segment-segment intersection test; for skew 3D lines Out is the nearest point on
    ''' the first line.
    ''' </summary>
    Public Shared Function intersection_line_line(ByVal p1 As Vector, ByVal p2 As Vector, ByVal p3 As Vector, ByVal p4 As Vector, ByRef Out As Vector) As Boolean

        Dim L1iB1 As Boolean = False 'line1 in bounding box,x ve y icin test ediliyor
        Dim L1iB2 As Boolean = False 'line2 in bounding box, x ve y icin
        ' Cut-off for dotDD, the squared length of the cross product of the two direction vectors.
        ' The value is absolute, so it also rejects very short segments: two perpendicular
        ' segments of length 0.01 give 0.0001 * 0.0001 = 1e-8, below the cut-off, and are reported
        ' as not intersecting.
        Dim sayi As Double = 0.0000001

        Dim s, t, dist As Double
        Dim a As Vector 'line1 baslangic noktasi
        Dim b As Vector 'line2 baslangik noktasi
        Dim c As Vector 'line kesisme noktasi
        Dim A1 As Vector
        Dim B1 As Vector
        Dim CA As Vector
        Dim BA As Vector
        Dim DC As Vector
        Dim dotDD As Double

        A1 = New Vector
        B1 = New Vector
        CA = New Vector
        BA = New Vector
        DC = New Vector

        CA.X = p1.X - p3.X
        CA.Y = p1.Y - p3.Y
        CA.Z = p1.Z - p3.Z

        DC.X = p4.X - p3.X
        DC.Y = p4.Y - p3.Y
        DC.Z = p4.Z - p3.Z

        BA.X = p2.X - p1.X
        BA.Y = p2.Y - p1.Y
        BA.Z = p2.Z - p1.Z

        ' Four dot products feed the closest-point equations: CA·DC, DC·BA, CA·BA and |DC|².
        ' Despite the names, dBACA is CA·DC and dBACB is CA·BA.
        Dim dBACA As Double = CA.X * DC.X + CA.Y * DC.Y + CA.Z * DC.Z
        Dim dDCBA As Double = DC.X * BA.X + DC.Y * BA.Y + DC.Z * BA.Z
        Dim dBACB As Double = CA.X * BA.X + CA.Y * BA.Y + CA.Z * BA.Z
        Dim dDCDC As Double = DC.X * DC.X + DC.Y * DC.Y + DC.Z * DC.Z

        ' |BA|²|DC|² - (DC·BA)² equals the squared length of BA × DC, which is zero when the lines
        ' are parallel or either segment has zero length; that case returns False without writing
        ' Out.
        dotDD = (BA.X * BA.X + BA.Y * BA.Y + BA.Z * BA.Z) * dDCDC - dDCBA * dDCBA

        If dotDD < sayi Then
            intersection_line_line = False
            Exit Function
        End If
        ' Solves the two closest-point equations. With p1=(0,0,0), p2=(2,0,0), p3=(1,-1,0),
        ' p4=(1,1,0) the dot products are 2, 0, -2 and 4, dotDD is 16, s = (0 + 8) / 16 = 0.5 and
        ' t = (2 + 0) / 4 = 0.5, so both lines meet at (1,0,0).
        s = (dBACA * dDCBA - dBACB * dDCDC) / dotDD
        t = (dBACA + dDCBA * s) / dDCDC
        A1.X = p1.X + s * BA.X
        A1.Y = p1.Y + s * BA.Y
        A1.Z = p1.Z + s * BA.Z
        B1.X = p3.X + t * DC.X
        B1.Y = p3.Y + t * DC.Y
        B1.Z = p3.Z + t * DC.Z

        ' Out is filled here, before either box test, so on a False return caused by the boxes it
        ' still holds the computed line point.
        Out.X = A1.X
        Out.Y = A1.Y
        Out.Z = A1.Z

        Dim bpbox11 As Vector
        bpbox11 = New Vector
        Dim bpbox12 As Vector
        bpbox12 = New Vector

        ' Starts the box at +1e9 for the minimum and -1e9 for the maximum so that, for coordinates
        ' within that range, the first endpoint compared replaces both bounds and the second then
        ' widens them.
        bpbox11.X = 1000000000
        bpbox11.Y = 1000000000
        bpbox11.Z = 1000000000

        bpbox12.X = -1000000000
        bpbox12.Y = -1000000000
        bpbox12.Z = -1000000000

        If p1.X < bpbox11.X Then bpbox11.X = p1.X
        If p1.Y < bpbox11.Y Then bpbox11.Y = p1.Y
        If p1.Z < bpbox11.Z Then bpbox11.Z = p1.Z

        If p1.X > bpbox12.X Then bpbox12.X = p1.X
        If p1.Y > bpbox12.Y Then bpbox12.Y = p1.Y
        If p1.Z > bpbox12.Z Then bpbox12.Z = p1.Z

        If p2.X < bpbox11.X Then bpbox11.X = p2.X
        If p2.Y < bpbox11.Y Then bpbox11.Y = p2.Y
        If p2.Z < bpbox11.Z Then bpbox11.Z = p2.Z

        If p2.X > bpbox12.X Then bpbox12.X = p2.X
        If p2.Y > bpbox12.Y Then bpbox12.Y = p2.Y
        If p2.Z > bpbox12.Z Then bpbox12.Z = p2.Z

        ' Only X and Y are compared, so the Z bounds gathered above play no part. When X is out of
        ' range the flag simply stays False and the second box is still built, but the result is
        ' False at the end; when X is in range but Y is not, the function leaves at once. In the
        ' example Out (1,0) lies in the box x 0..2, y 0..0, so the flag is set.
        If (Out.X >= bpbox11.X And Out.X <= bpbox12.X) Then
            If (Out.Y >= bpbox11.Y And Out.Y <= bpbox12.Y) Then
                L1iB1 = True
            Else
                intersection_line_line = False
                Exit Function
            End If

        End If

        ' Resets the bounds so the second segment's box is built from p3 and p4 alone, not merged
        ' with the first.
        bpbox11.X = 1000000000
        bpbox11.Y = 1000000000
        bpbox11.Z = 1000000000

        bpbox12.X = -1000000000
        bpbox12.Y = -1000000000
        bpbox12.Z = -1000000000

        If p3.X < bpbox11.X Then bpbox11.X = p3.X
        If p3.Y < bpbox11.Y Then bpbox11.Y = p3.Y
        If p3.Z < bpbox11.Z Then bpbox11.Z = p3.Z

        If p3.X > bpbox12.X Then bpbox12.X = p3.X
        If p3.Y > bpbox12.Y Then bpbox12.Y = p3.Y
        If p3.Z > bpbox12.Z Then bpbox12.Z = p3.Z

        If p4.X < bpbox11.X Then bpbox11.X = p4.X
        If p4.Y < bpbox11.Y Then bpbox11.Y = p4.Y
        If p4.Z < bpbox11.Z Then bpbox11.Z = p4.Z

        If p4.X > bpbox12.X Then bpbox12.X = p4.X
        If p4.Y > bpbox12.Y Then bpbox12.Y = p4.Y
        If p4.Z > bpbox12.Z Then bpbox12.Z = p4.Z

        If (Out.X >= bpbox11.X And Out.X <= bpbox12.X) Then
            If (Out.Y >= bpbox11.Y And Out.Y <= bpbox12.Y) Then
                L1iB2 = True
            Else
                intersection_line_line = False
                Exit Function
            End If

        End If

        If L1iB1 = True And L1iB2 = True Then
            intersection_line_line = True
        Else
            intersection_line_line = False
        End If
    End Function
    ''' <summary>
    ''' Uses the same closest-point solution as intersection_line_line but skips both bounding-box
    ''' tests, so the lines are infinite and any pair that is not near-parallel returns True with
    ''' Out set to the nearest point on the first line. FindCircle_3Point depends on this to meet
    ''' two perpendicular bisectors that are not segments at all.
    ''' </summary>
    Public Shared Function intersection_line_line_no_bbox(ByVal p1 As Vector, ByVal p2 As Vector, ByVal p3 As Vector, ByVal p4 As Vector, ByRef Out As Vector) As Boolean

        Dim s, t, dist As Double
        s = 0.0
        t = 0.0
        ' Ten times larger than the cut-off in intersection_line_line, so nearly parallel lines
        ' are rejected sooner here.
        Dim sayi As Double = 0.000001
        Dim a As Vector 'line1 baslangic noktasi
        Dim b As Vector 'line2 baslangik noktasi
        Dim c As Vector 'line kesisme noktasi
        Dim A1 As Vector
        Dim B1 As Vector
        Dim CA As Vector
        Dim BA As Vector
        Dim DC As Vector
        Dim dBACA, dDCBA, dBACB, dDCDC, dotDD As Double
        dotDD = 0.0
        A1 = New Vector
        B1 = New Vector
        CA = New Vector
        BA = New Vector
        DC = New Vector

        CA.X = p1.X - p3.X
        CA.Y = p1.Y - p3.Y
        CA.Z = p1.Z - p3.Z

        DC.X = p4.X - p3.X
        DC.Y = p4.Y - p3.Y
        DC.Z = p4.Z - p3.Z

        BA.X = p2.X - p1.X
        BA.Y = p2.Y - p1.Y
        BA.Z = p2.Z - p1.Z

        dBACA = CA.X * DC.X + CA.Y * DC.Y + CA.Z * DC.Z
        dDCBA = DC.X * BA.X + DC.Y * BA.Y + DC.Z * BA.Z
        dBACB = CA.X * BA.X + CA.Y * BA.Y + CA.Z * BA.Z
        dDCDC = DC.X * DC.X + DC.Y * DC.Y + DC.Z * DC.Z
        dotDD = (BA.X * BA.X + BA.Y * BA.Y + BA.Z * BA.Z) * dDCDC - dDCBA * dDCBA

        ' dotDD is the squared cross-product length of the two directions; parallel or zero-length
        ' inputs fall under the cut-off and return False with Out unchanged.
        If dotDD < sayi Then
            intersection_line_line_no_bbox = False
            Exit Function
        End If
        s = (dBACA * dDCBA - dBACB * dDCDC) / dotDD
        t = (dBACA + dDCBA * s) / dDCDC
        A1.X = p1.X + s * BA.X
        A1.Y = p1.Y + s * BA.Y
        A1.Z = p1.Z + s * BA.Z
        B1.X = p3.X + t * DC.X
        B1.Y = p3.Y + t * DC.Y
        B1.Z = p3.Z + t * DC.Z

        ' The matching point B1 on the second line is computed but only A1 is returned; for
        ' crossing coplanar lines the two coincide.
        Out.X = A1.X
        Out.Y = A1.Y
        Out.Z = A1.Z

        intersection_line_line_no_bbox = True

    End Function
    ''' <summary>
    ''' Looks up a palette index in a fixed 256-entry table and writes the red, green and blue
    ''' components, each 0 to 255, into the ByRef arguments.
    ''' </summary>
    Public Shared Sub getColor(ByVal ColorIndex As Integer, ByRef r As Integer, ByRef g As Integer, ByRef b As Integer)

        ' There is no Case Else, so an index below 0 or above 255 leaves r, g and b holding
        ' whatever the caller passed in; initialize them if a fallback color is needed.
        Select Case ColorIndex
            ' Index 0 gives black, indexes 7 and 255 both give white, and indexes 1 and 10 both
            ' give pure red.
            Case 0
                r = 0
                g = 0
                b = 0
            Case 1 'red
                r = 255
                g = 0
                b = 0

            Case 2 'yellow
                r = 255
                g = 255
                b = 0


            Case 3 'green
                r = 0
                g = 255
                b = 0

            Case 4 'cyan 
                r = 0
                g = 255
                b = 255

            Case 5 'blue
                r = 0
                g = 0
                b = 255


            Case 6 'magenta
                r = 255
                g = 0
                b = 255

            Case 7 'white
                r = 255
                g = 255
                b = 255

            ' Indexes 8 and 9 are greys with equal channels.
            Case 8
                r = 65
                g = 65
                b = 65

            Case 9
                r = 128
                g = 128
                b = 128

            ' From 10 to 249 the entries run in blocks of ten: each block steps the leading
            ' channel through 255, 189, 129, 104 and 79, alternating a full-strength entry with a
            ' paler, greyer one, so even indexes have at least one channel at 0 and odd indexes
            ' have none.
            Case 10
                r = 255
                g = 0
                b = 0

            Case 11
                r = 255
                g = 170
                b = 170

            Case 12
                r = 189
                g = 0
                b = 0

            Case 13
                r = 189
                g = 126
                b = 126
            Case 14
                r = 129
                g = 0
                b = 0
            Case 15
                r = 129
                g = 86
                b = 86
            Case 16
                r = 104
                g = 0
                b = 0
            Case 17
                r = 104
                g = 69
                b = 69
            Case 18
                r = 79
                g = 0
                b = 0
            Case 19
                r = 79
                g = 53
                b = 53

            Case 20
                r = 255
                g = 63
                b = 0
            Case 21
                r = 255
                g = 191
                b = 170
            Case 22
                r = 189
                g = 46
                b = 0
            Case 23
                r = 189
                g = 141
                b = 126
            Case 24
                r = 129
                g = 31
                b = 0
            Case 25
                r = 129
                g = 96
                b = 86
            Case 26
                r = 104
                g = 25
                b = 0
            Case 27
                r = 104
                g = 78
                b = 69
            Case 28
                r = 79
                g = 19
                b = 0
            Case 29
                r = 79
                g = 59
                b = 53
            Case 30
                r = 255
                g = 127
                b = 0
            Case 31
                r = 255
                g = 212
                b = 170
            Case 32
                r = 189
                g = 94
                b = 0
            Case 33
                r = 189
                g = 157
                b = 126
            Case 34
                r = 129
                g = 64
                b = 0
            Case 35
                r = 129
                g = 107
                b = 86
            Case 36
                r = 104
                g = 52
                b = 0
            Case 37
                r = 104
                g = 86
                b = 69
            Case 38
                r = 79
                g = 39
                b = 0
            Case 39
                r = 79
                g = 66
                b = 53
            Case 40
                r = 255
                g = 191
                b = 0
            Case 41
                r = 255
                g = 234
                b = 170
            Case 42
                r = 189
                g = 141
                b = 0
            Case 43
                r = 189
                g = 173
                b = 126
            Case 44
                r = 129
                g = 96
                b = 0
            Case 45
                r = 129
                g = 118
                b = 86
            Case 46
                r = 104
                g = 78
                b = 0
            Case 47
                r = 104
                g = 95
                b = 69
            Case 48
                r = 79
                g = 59
                b = 0
            Case 49
                r = 79
                g = 73
                b = 53
            Case 50
                r = 255
                g = 255
                b = 0
            Case 51
                r = 255
                g = 255
                b = 170
            Case 52
                r = 189
                g = 189
                b = 0
            Case 53
                r = 189
                g = 189
                b = 126
            Case 54
                r = 129
                g = 129
                b = 0
            Case 55
                r = 129
                g = 129
                b = 86
            Case 56
                r = 104
                g = 104
                b = 0
            Case 57
                r = 104
                g = 104
                b = 69
            Case 58
                r = 79
                g = 79
                b = 0
            Case 59
                r = 79
                g = 79
                b = 53
            Case 60
                r = 191
                g = 255
                b = 0
            Case 61
                r = 234
                g = 255
                b = 170
            Case 62
                r = 141
                g = 189
                b = 0
            Case 63
                r = 173
                g = 189
                b = 126
            Case 64
                r = 96
                g = 129
                b = 0
            Case 65
                r = 118
                g = 129
                b = 86
            Case 66
                r = 78
                g = 104
                b = 0
            Case 67
                r = 95
                g = 104
                b = 69
            Case 68
                r = 59
                g = 79
                b = 0
            Case 69
                r = 73
                g = 79
                b = 53
            Case 70
                r = 127
                g = 255
                b = 0
            Case 71
                r = 212
                g = 255
                b = 170
            Case 72
                r = 94
                g = 189
                b = 0
            Case 73
                r = 157
                g = 189
                b = 126
            Case 74
                r = 64
                g = 129
                b = 0
            Case 75
                r = 107
                g = 129
                b = 86
            Case 76
                r = 52
                g = 104
                b = 0
            Case 77
                r = 86
                g = 104
                b = 69
            Case 78
                r = 39
                g = 79
                b = 0
            Case 79
                r = 66
                g = 79
                b = 53
            Case 80
                r = 63
                g = 255
                b = 0
            Case 81
                r = 191
                g = 255
                b = 170
            Case 82
                r = 46
                g = 189
                b = 0
            Case 83
                r = 141
                g = 189
                b = 126
            Case 84
                r = 31
                g = 129
                b = 0
            Case 85
                r = 96
                g = 129
                b = 86
            Case 86
                r = 25
                g = 104
                b = 0
            Case 87
                r = 78
                g = 104
                b = 69
            Case 88
                r = 19
                g = 79
                b = 0
            Case 89
                r = 59
                g = 79
                b = 53
            Case 90
                r = 0
                g = 255
                b = 0
            Case 91
                r = 170
                g = 255
                b = 170
            Case 92
                r = 0
                g = 189
                b = 0
            Case 93
                r = 126
                g = 189
                b = 126
            Case 94
                r = 0
                g = 129
                b = 0
            Case 95
                r = 86
                g = 129
                b = 86
            Case 96
                r = 0
                g = 104
                b = 0
            Case 97
                r = 69
                g = 104
                b = 69
            Case 98
                r = 0
                g = 79
                b = 0
            Case 99
                r = 53
                g = 79
                b = 53
            Case 100
                r = 0
                g = 255
                b = 63
            Case 101
                r = 170
                g = 255
                b = 191
            Case 102
                r = 0
                g = 189
                b = 46
            Case 103
                r = 126
                g = 189
                b = 141
            Case 104
                r = 0
                g = 129
                b = 31
            Case 105
                r = 86
                g = 129
                b = 96
            Case 106
                r = 0
                g = 104
                b = 25
            Case 107
                r = 69
                g = 104
                b = 78
            Case 108
                r = 0
                g = 79
                b = 19
            Case 109
                r = 53
                g = 79
                b = 59
            Case 110
                r = 0
                g = 255
                b = 127
            Case 111
                r = 170
                g = 255
                b = 212
            Case 112
                r = 0
                g = 189
                b = 94
            Case 113
                r = 126
                g = 189
                b = 157
            Case 114
                r = 0
                g = 129
                b = 64
            Case 115
                r = 86
                g = 129
                b = 107
            Case 116
                r = 0
                g = 104
                b = 52
            Case 117
                r = 69
                g = 104
                b = 86
            Case 118
                r = 0
                g = 79
                b = 39
            Case 119
                r = 53
                g = 79
                b = 66
            Case 120
                r = 0
                g = 255
                b = 191
            Case 121
                r = 170
                g = 255
                b = 234
            Case 122
                r = 0
                g = 189
                b = 141
            Case 123
                r = 126
                g = 189
                b = 173
            Case 124
                r = 0
                g = 129
                b = 96
            Case 125
                r = 86
                g = 129
                b = 118
            Case 126
                r = 0
                g = 104
                b = 78
            Case 127
                r = 69
                g = 104
                b = 95
            Case 128
                r = 0
                g = 79
                b = 59
            Case 129
                r = 53
                g = 79
                b = 73
            Case 130
                r = 0
                g = 255
                b = 255
            Case 131
                r = 170
                g = 255
                b = 255
            Case 132
                r = 0
                g = 189
                b = 189
            Case 133
                r = 126
                g = 189
                b = 189
            Case 134
                r = 0
                g = 129
                b = 129
            Case 135
                r = 86
                g = 129
                b = 129
            Case 136
                r = 0
                g = 104
                b = 104
            Case 137
                r = 69
                g = 104
                b = 104
            Case 138
                r = 0
                g = 79
                b = 79
            Case 139
                r = 53
                g = 79
                b = 79
            Case 140
                r = 0
                g = 191
                b = 255
            Case 141
                r = 170
                g = 234
                b = 255
            Case 142
                r = 0
                g = 141
                b = 189
            Case 143
                r = 126
                g = 173
                b = 189
            Case 144
                r = 0
                g = 96
                b = 129
            Case 145
                r = 86
                g = 118
                b = 129
            Case 146
                r = 0
                g = 78
                b = 104
            Case 147
                r = 69
                g = 95
                b = 104
            Case 148
                r = 0
                g = 59
                b = 79
            Case 149
                r = 53
                g = 73
                b = 79
            Case 150
                r = 0
                g = 127
                b = 255
            Case 151
                r = 170
                g = 212
                b = 255
            Case 152
                r = 0
                g = 94
                b = 189
            Case 153
                r = 126
                g = 157
                b = 189
            Case 154
                r = 0
                g = 64
                b = 129
            Case 155
                r = 86
                g = 107
                b = 129
            Case 156
                r = 0
                g = 52
                b = 104
            Case 157
                r = 69
                g = 86
                b = 104
            Case 158
                r = 0
                g = 39
                b = 79
            Case 159
                r = 53
                g = 66
                b = 79
            Case 160
                r = 0
                g = 63
                b = 255
            Case 161
                r = 170
                g = 191
                b = 255
            Case 162
                r = 0
                g = 46
                b = 189
            Case 163
                r = 126
                g = 141
                b = 189
            Case 164
                r = 0
                g = 31
                b = 129
            Case 165
                r = 86
                g = 96
                b = 129
            Case 166
                r = 0
                g = 25
                b = 104
            Case 167
                r = 69
                g = 78
                b = 104
            Case 168
                r = 0
                g = 19
                b = 79
            Case 169
                r = 53
                g = 59
                b = 79
            Case 170
                r = 0
                g = 0
                b = 255
            Case 171
                r = 170
                g = 170
                b = 255
            Case 172
                r = 0
                g = 0
                b = 189
            Case 173
                r = 126
                g = 126
                b = 189
            Case 174
                r = 0
                g = 0
                b = 129
            Case 175
                r = 86
                g = 86
                b = 129
            Case 176
                r = 0
                g = 0
                b = 104
            Case 177
                r = 69
                g = 69
                b = 104
            Case 178
                r = 0
                g = 0
                b = 79
            Case 179
                r = 53
                g = 53
                b = 79
            Case 180
                r = 63
                g = 0
                b = 255
            Case 181
                r = 191
                g = 170
                b = 255
            Case 182
                r = 46
                g = 0
                b = 189
            Case 183
                r = 141
                g = 126
                b = 189
            Case 184
                r = 31
                g = 0
                b = 129
            Case 185
                r = 96
                g = 86
                b = 129
            Case 186
                r = 25
                g = 0
                b = 104
            Case 187
                r = 78
                g = 69
                b = 104
            Case 188
                r = 19
                g = 0
                b = 79
            Case 189
                r = 59
                g = 53
                b = 79
            Case 190
                r = 127
                g = 0
                b = 255
            Case 191
                r = 212
                g = 170
                b = 255
            Case 192
                r = 94
                g = 0
                b = 189
            Case 193
                r = 157
                g = 126
                b = 189
            Case 194
                r = 64
                g = 0
                b = 129
            Case 195
                r = 107
                g = 86
                b = 129
            Case 196
                r = 52
                g = 0
                b = 104
            Case 197
                r = 86
                g = 69
                b = 104
            Case 198
                r = 39
                g = 0
                b = 79
            Case 199
                r = 66
                g = 53
                b = 79
            Case 200
                r = 191
                g = 0
                b = 255
            Case 201
                r = 234
                g = 170
                b = 255
            Case 202
                r = 141
                g = 0
                b = 189
            Case 203
                r = 173
                g = 126
                b = 189
            Case 204
                r = 96
                g = 0
                b = 129
            Case 205
                r = 118
                g = 86
                b = 129
            Case 206
                r = 78
                g = 0
                b = 104
            Case 207
                r = 95
                g = 69
                b = 104
            Case 208
                r = 59
                g = 0
                b = 79
            Case 209
                r = 73
                g = 53
                b = 79
            Case 210
                r = 255
                g = 0
                b = 255
            Case 211
                r = 255
                g = 170
                b = 255
            Case 212
                r = 189
                g = 0
                b = 189
            Case 213
                r = 189
                g = 126
                b = 189
            Case 214
                r = 129
                g = 0
                b = 129
            Case 215
                r = 129
                g = 86
                b = 129
            Case 216
                r = 104
                g = 0
                b = 104
            Case 217
                r = 104
                g = 69
                b = 104
            Case 218
                r = 79
                g = 0
                b = 79
            Case 219
                r = 79
                g = 53
                b = 79
            Case 220
                r = 255
                g = 0
                b = 191
            Case 221
                r = 255
                g = 170
                b = 234
            Case 222
                r = 189
                g = 0
                b = 141
            Case 223
                r = 189
                g = 126
                b = 173
            Case 224
                r = 129
                g = 0
                b = 96
            Case 225
                r = 129
                g = 86
                b = 118
            Case 226
                r = 104
                g = 0
                b = 78
            Case 227
                r = 104
                g = 69
                b = 95
            Case 228
                r = 79
                g = 0
                b = 59
            Case 229
                r = 79
                g = 53
                b = 73
            Case 230
                r = 255
                g = 0
                b = 127
            Case 231
                r = 255
                g = 170
                b = 212
            Case 232
                r = 189
                g = 0
                b = 94
            Case 233
                r = 189
                g = 126
                b = 157
            Case 234
                r = 129
                g = 0
                b = 64
            Case 235
                r = 129
                g = 86
                b = 107
            Case 236
                r = 104
                g = 0
                b = 52
            Case 237
                r = 104
                g = 69
                b = 86
            Case 238
                r = 79
                g = 0
                b = 39
            Case 239
                r = 79
                g = 53
                b = 66
            Case 240
                r = 255
                g = 0
                b = 63
            Case 241
                r = 255
                g = 170
                b = 191
            Case 242
                r = 189
                g = 0
                b = 46
            Case 243
                r = 189
                g = 126
                b = 141
            Case 244
                r = 129
                g = 0
                b = 31
            Case 245
                r = 129
                g = 86
                b = 96
            Case 246
                r = 104
                g = 0
                b = 25
            Case 247
                r = 104
                g = 69
                b = 78
            Case 248
                r = 79
                g = 0
                b = 19
            Case 249
                r = 79
                g = 53
                b = 59
            ' Indexes 250 to 255 form a grey ramp with equal channels rising from 51 to 255.
            Case 250
                r = 51
                g = 51
                b = 51
            Case 251
                r = 80
                g = 80
                b = 80
            Case 252
                r = 105
                g = 105
                b = 105
            Case 253
                r = 130
                g = 130
                b = 130
            Case 254
                r = 190
                g = 190
                b = 190
            Case 255
                r = 255
                g = 255
                b = 255

        End Select


    End Sub
    ''' <summary>
    ''' Unpacks a Long whose low byte is red, next byte green and third byte blue, using integer
    ''' division by 65536 and 256. For 197121 = 3*65536 + 2*256 + 1 it gives b = 3, g = 2 and R = 1.
    ''' </summary>
    Public Shared Sub ConvertLongToRGB(ByVal Color As Long, ByRef R As Integer, ByRef g As Integer, ByRef b As Integer)
        ' Everything above the low 16 bits goes into b, so a value of 16777216 or more yields b
        ' above 255, and a quotient past the Integer range makes CInt throw an OverflowException;
        ' negative values can give negative components because \ truncates toward zero.
        b = CInt(Color \ 65536)
        g = CInt((Color - (b * 65536)) \ 256)
        R = CInt(Color - (b * 65536) - (g * 256))
    End Sub


    ''' <summary>
    ''' Intersects the infinite line through p1 and p2 with a circle in the XY plane by substituting
    ''' the line point p1 + t(p2 - p1) into the circle equation and solving the quadratic in t.
    ''' Circle1 is late bound and must expose Center with X and Y and a getr() method returning the
    ''' radius. Since t is not limited to 0..1, points beyond the segment ends are returned too, and
    ''' only the X and Y of Out1 and Out2 are written.
    ''' </summary>
    Public Shared Function intersection_line_circle(ByVal p1 As Vector, ByVal p2 As Vector, ByVal Circle1 As Object, ByRef Out1 As Vector, ByRef Out2 As Vector) As Boolean

        ' Find the points of intersection.
        Dim dx, dy, A As Double
        Dim B As Double
        Dim C As Double

        Dim p11, p22 As Double
        p11 = p1.X
        p22 = p1.Y


        Dim p33, p44 As Double
        p33 = p2.X
        p44 = p2.Y

        dx = p33 - p11
        dy = p44 - p22

        ' The A, B, and C in the equation
        ' At^2 + Bt + C = 0
        A = dx * dx + dy * dy
        ' B is twice the dot product of the direction with p1 minus the center; the next four
        ' lines build C as |p1 - center|² - r², so C is negative when p1 lies inside the circle.
        B = 2 * (dx * (p11 - Circle1.Center.X) + dy * (p22 - Circle1.Center.Y))
        C = Circle1.Center.X * Circle1.Center.X + Circle1.Center.Y * Circle1.Center.Y
        C += p11 * p11 + p22 * p22
        C = C - 2 * (Circle1.Center.X * p11 + Circle1.Center.Y * p22)
        C = C - Circle1.getr() * Circle1.getr()

        ' See how many solutions there are.
        Dim discriminant As Double
        ' A negative discriminant means the line misses the circle and both outputs stay
        ' unchanged; zero means a tangent, and then Out1 and Out2 receive the same point.
        discriminant = B * B - 4 * A * C
        If discriminant < 0 Then
            intersection_line_circle = False
            Exit Function
        End If


        ' Create variables to hold the parameter values
        ' at the intersection points to make the code
        ' easier to read.
        Dim t1, t2 As Double
        ' For the line from (-2,0) to (2,0) and a unit circle at the origin, A = 16, B = -16, C =
        ' 3 and the discriminant is 64, so t1 = (16 + 8) / 32 = 0.75 gives Out1 = (1,0) and t2 =
        ' 0.25 gives Out2 = (-1,0).
        t1 = (-B + Sqrt(B * B - 4 * A * C)) / (2 * A)
        Out1.X = p11 + t1 * dx
        Out1.Y = p22 + t1 * dy

        t2 = (-B - Sqrt(B * B - 4 * A * C)) / (2 * A)
        Out2.X = p11 + t2 * dx
        Out2.Y = p22 + t2 * dy
        intersection_line_circle = True

    End Function
    ''' <summary>
    ''' Intersects two circles in the XY plane using the distance between centers, the distance a
    ''' from the first center to the chord joining the crossings, and the half-chord length h. Both
    ''' circles are late bound and need Center and getr(); only X and Y of the outputs are written,
    ''' and both are left unchanged on a False return.
    ''' </summary>
    Public Shared Function intersection_circle_circle(ByVal Circle1 As Object, ByVal Circle2 As Object, ByRef Out1 As Vector, ByRef Out2 As Vector) As Boolean

        ' x1 circle1 center, x2 circle2 center
        Dim x1 As Vector 'centerpoint of circle 1
        Dim x2 As Vector 'centerpoint of circle 2
        Dim r1, r2 As Double 'radius of circle 1, radius of circle 2 
        Dim d, p1, p2 As Double
        x1 = Circle1.Center

        x2 = Circle2.Center

        ' Center distance in X and Y only; any Z on the centers is ignored.
        d = Sqrt((x1.X - x2.X) ^ 2 + (x1.Y - x2.Y) ^ 2)
        ' longest distance in which it is possible that 2 circles are touching each other
        If d > Circle1.getr() + Circle2.getr() Then
            intersection_circle_circle = False
            Exit Function
        End If

        Dim a As Double
        ' a follows from r1² - a² = r2² - (d - a)². With centers (0,0) and (8,0) and both radii 5,
        ' d = 8 and a = (25 - 25 + 64) / 16 = 4.
        a = (Circle1.getr() * Circle1.getr() - Circle2.getr() * Circle2.getr() + d * d) / (2 * d)
        'find sqrt part to find h
        Dim u As Double
        u = Circle1.getr() * Circle1.getr() - a * a
        ' u is h squared; it goes negative when one circle lies inside the other without touching,
        ' for example radii 5 and 1 with centers 1 apart, where a = 12.5 and u = 25 - 156.25, so
        ' that case returns False.
        If u < 0 Then
            intersection_circle_circle = False
            Exit Function
        End If
        'find h
        Dim h As Double
        h = Sqrt(u)

        'p47 basis sign icin iki tane deger
        Dim myx As Vector
        ' myx is the foot point on the line of centers, a along from the first center; in the
        ' example it is (4,0).
        myx = x1 + (x2 - x1) * (a / d)
        'finally calculate intersection circles

        'plus sign
        Out1.X = myx.X + h * (x2.Y - x1.Y) / d
        Out1.Y = myx.Y - h * (x2.X - x1.X) / d
        'minus sign        
        Out2.X = myx.X - h * (x2.Y - x1.Y) / d
        Out2.Y = myx.Y + h * (x2.X - x1.X) / d

        intersection_circle_circle = True
        Exit Function
    End Function


    ''' <summary>
    ''' Fits the circle through three points in the XY plane by intersecting the perpendicular
    ''' bisectors of AB and BC. Center receives the intersection, with Z 0, and radius the distance
    ''' from it to a, converted to Single. The result is False, with Center and radius unchanged,
    ''' when the bisectors are parallel, which happens for collinear points or when two points
    ''' coincide.
    ''' </summary>
    Public Shared Function FindCircle_3Point(ByVal a As Vector, ByVal b As Vector, ByVal c As Vector, ByRef Center As Vector, ByRef radius As Single) As Boolean

        ' Find midpoint and slope of AB.
        Dim mx1 As Double
        Dim my1 As Double


        ' (mx1, my1) is the midpoint of AB, through which its perpendicular bisector passes.
        mx1 = (b.X + a.X) / 2
        my1 = (b.Y + a.Y) / 2
        Dim dx1 As Double
        Dim dy1 As Double
        dx1 = (b.X - a.X)
        ' Negating the Y difference and later pairing it as (dy1, dx1) turns AB's direction (dx,
        ' dy) into (-dy, dx), a 90 degree rotation, which is the bisector's direction.
        dy1 = -(b.Y - a.Y)

        ' Find midpoint and slope of BC.
        Dim mx2 As Double
        Dim my2 As Double
        mx2 = (c.X + b.X) / 2
        my2 = (c.Y + b.Y) / 2
        Dim dx2 As Double
        Dim dy2 As Double
        dx2 = (c.X - b.X)
        ' Same construction for BC: midpoint (mx2, my2), bisector direction (dy2, dx2).
        dy2 = -(c.Y - b.Y)

        ' Declare variable to hold intersection point.
        Dim xi As Double
        Dim yi As Double
        Dim intsectPt As Vector
        intsectPt = New Vector
        'indresection 
        If intersection_line_line_no_bbox(New Vector(mx1, my1, 0.0), New Vector(mx1 + dy1, my1 + dx1, 0.0), New Vector(mx2, my2, 0.0), New Vector(mx2 + dy2, my2 + dx2, 0.0), intsectPt) = True Then
            Center = intsectPt
            Dim dx As Double = Center.X - a.X
            Dim dy As Double = Center.Y - a.Y
            ' Radius is measured from the found center to a; by construction it equals, up to
            ' rounding, the distance to b and c.
            radius = CSng(Sqrt(dx * dx + dy * dy))
            FindCircle_3Point = True
        Else
            FindCircle_3Point = False
        End If

    End Function
    ''' <summary>
    ''' Walks from StartPt toward EndPt through the pattern entries from index 1 upward, wrapping
    ''' back to 1, so index 0 is never used as a step. A positive entry draws a dash of that length,
    ''' and a negative one skips a gap of its absolute length. A zero entry does nothing, and a
    ''' Point entry draws a single point without moving. A dash that crosses the end is cut at
    ''' EndPt. Only nonzero entries advance deltamesafe, so the loop ends only if the pattern holds
    ''' at least one. The pattern is that of line type CizgiTipi in Class1.CizgiTipleri (the active
    ''' document's): its segment lengths from index 1, a zero-length dash as a Point entry.
    ''' </summary>
    Public Shared Sub KesikliCizgiCiz(ByVal StartPt As Vector, ByVal EndPt As Vector, ByVal CizgiTipi As Integer)

        ' myCir is the unit direction from StartPt to EndPt; every dash and gap advances the pen
        ' by its length along it.
        Dim myCir As Vector
        myCir = EndPt - StartPt
        myCir = myCir.norm

        Dim cizgiboyu As Double
        ' The length to cover uses X and Y only, matching the Z = 0 vertices drawn below.
        cizgiboyu = Sqrt((StartPt.X - EndPt.X) ^ 2 + (StartPt.Y - EndPt.Y) ^ 2)
        Dim myindex_ As Integer

        Dim myLIneType As CizgiTipi
        Dim index As Integer
        index = 0
        ' Builds the pattern as an Object array whose slot 0 is Nothing, so that segment k of the
        ' line type lands at index k; dash and gap lengths are stored as strings from Str and read
        ' back with Val, and a type-1 segment of length 0 is stored as myLIneType.Point instead.
        Dim TempCizgiTipi() As Object = (New Object() {Nothing}).Concat(Class1.CizgiTipleri(CizgiTipi).segments.Cast(Of CizgiTipiSegType)().Select(Function(s) If(s.type = 1 AndAlso s.length = 0, myLIneType.Point, Str(s.length)))).ToArray()
        Dim myStartPt, myEndPt As Vector
        Dim deltamesafe As Double


        deltamesafe = 0.0
        myStartPt = StartPt
        ' deltamesafe is the distance covered so far; the loop stops once it passes cizgiboyu, or
        ' earlier when a segment that reaches the end draws its last piece and exits.
        While deltamesafe <= cizgiboyu
            index = index + 1
            ' Wraps from the last pattern entry back to index 1, skipping the Nothing placeholder
            ' at 0.
            If index > TempCizgiTipi.Count - 1 Then
                index = 1
            End If

            ' A point marker is drawn at the current pen position without moving it.
            If TempCizgiTipi(index) = myLIneType.Point Then
                Gl.glPointSize(1.0)
                Gl.glBegin(Gl.GL_POINTS)
                Gl.glVertex3f(CSng(myStartPt.X), CSng(myStartPt.Y), 0.0)
                Gl.glEnd()


            Else
                ' Val parses the string produced by Str back into a Double; Str puts a leading
                ' space before non-negative numbers, which Val ignores.
                If Val(TempCizgiTipi(index)) = 0 Then
                    'burayi bosver
                Else
                    Dim tempdist As Double
                    tempdist = Val(TempCizgiTipi(index))
                    ' A negative entry is a gap: its absolute length is added to the distance
                    ' covered and the pen moves ahead without drawing a dash, as long as the end
                    ' is not reached.
                    If Val(TempCizgiTipi(index)) < 0 Then

                        tempdist = -tempdist
                        Dim myCurrentStartPt As Vector
                        myCurrentStartPt = myStartPt

                        deltamesafe = deltamesafe + tempdist

                        myStartPt.X = myStartPt.X + tempdist * myCir.X
                        myStartPt.Y = myStartPt.Y + tempdist * myCir.Y


                        If deltamesafe >= cizgiboyu Then
                            Dim myCurrentEndPt As Vector
                            myCurrentEndPt = EndPt
                            Gl.glLineWidth(1.0)
                            Gl.glBegin(Gl.GL_LINES)
                            Gl.glVertex3f(CSng(myCurrentStartPt.X), CSng(myCurrentStartPt.Y), 0.0)
                            Gl.glVertex3f(CSng(EndPt.X), CSng(EndPt.Y), 0.0)
                            Gl.glEnd()
                            Exit Sub
                        End If

                    Else
                        ' A positive entry is a dash: the pen is advanced first, and the line from
                        ' the old position to the new one is drawn afterwards.
                        Dim myCurrentStartPt As Vector
                        myCurrentStartPt = myStartPt

                        deltamesafe = deltamesafe + tempdist

                        myStartPt.X = myStartPt.X + tempdist * myCir.X
                        myStartPt.Y = myStartPt.Y + tempdist * myCir.Y
                        Dim myCurrentEndPt As Vector
                        myCurrentEndPt = myStartPt
                        If deltamesafe >= cizgiboyu Then
                            myCurrentEndPt = EndPt
                            Gl.glLineWidth(1.0)
                            Gl.glBegin(Gl.GL_LINES)
                            Gl.glVertex3f(CSng(myCurrentStartPt.X), CSng(myCurrentStartPt.Y), 0.0)
                            Gl.glVertex3f(CSng(myCurrentEndPt.X), CSng(myCurrentEndPt.Y), 0.0)
                            Gl.glEnd()
                            Exit Sub

                        End If
                        ' Each dash is its own glBegin/glEnd pair with the line width set to 1, so
                        ' the routine does not depend on the caller's line width but leaves it at
                        ' 1 for later drawing.
                        Gl.glLineWidth(1.0)
                        Gl.glBegin(Gl.GL_LINES)
                        Gl.glVertex3f(CSng(myCurrentStartPt.X), CSng(myCurrentStartPt.Y), 0.0)
                        Gl.glVertex3f(CSng(myCurrentEndPt.X), CSng(myCurrentEndPt.Y), 0.0)
                        Gl.glEnd()

                    End If

                End If
            End If
        End While
    End Sub


    'triangle boundaries
    Public Shared Function PointInTriangle(ByVal p As Vector, ByVal V1 As Vector, ByVal V0 As Vector, ByVal V2 As Vector) As Boolean


        'rounding ivector to integers
        '==============================================
        p = p
        ' Coordinates of the point and all three vertices are rounded down to whole numbers with
        ' Int before testing, so 2.7 becomes 2 and -0.5 becomes -1; points less than one unit from
        ' an edge can land on either side of it.
        p.X = Int(p.X)
        p.Y = Int(p.Y)
        p.Z = Int(p.Z)
        '==============================================
        V0 = V0
        V0.X = Int(V0.X)
        V0.Y = Int(V0.Y)
        V0.Z = Int(V0.Z)
        '==============================================
        V1 = V1
        V1.X = Int(V1.X)
        V1.Y = Int(V1.Y)
        V1.Z = Int(V1.Z)
        '==============================================
        V2 = V2
        V2.X = Int(V2.X)
        V2.Y = Int(V2.Y)
        V2.Z = Int(V2.Z)
        '==============================================

        Dim A, B, C, an, bn, cn As Vector
        Dim u, v As Double
        ' C is the triangle's normal from the normalized edges V0→V1 and V0→V2; only its direction
        ' matters, since each test below checks a sign against it.
        A = (V1 - V0).norm
        B = (V2 - V0).norm
        C = A.crossProduct(A, B)

' Edge V0→V1: the cross product of the edge with the vector to p points along C when p is on the
' inner side, so a negative dot with C means p is outside. A point lying on an edge gives 0 and
' counts as inside.
When1:
        an = V1 - V0
        bn = p - V0
        cn = an.crossProduct(an, bn)
        u = C.dot_product(C, cn)
        If u < 0 Then Return False
        'When1 END
When2:
        ' Edge V1→V2, same sign test. For V0 = (0,0), V1 = (4,0), V2 = (0,4) and p = (1,1), C =
        ' (0,0,1) and the three tests give 4, 8 and 4, all non-negative, so p is inside.
        an = V2 - V1
        bn = p - V1
        cn = an.crossProduct(an, bn)
        u = C.dot_product(C, cn)
        If u < 0 Then Return False
        'When2 END
When3:
        ' Edge V2→V0 closes the loop; because C is built from the same vertex order, the tests
        ' work for either winding of the triangle.
        an = V0 - V2
        bn = p - V2
        cn = an.crossProduct(an, bn)
        u = C.dot_product(C, cn)
        If u < 0 Then Return False
        'When3 END
        Return True
    End Function
    ''' <summary>
    ''' Returns the unit normal of the triangle as the cross product of V3 - V2 and V1 - V2,
    ''' normalized. For V1 = (0,1,0), V2 = (0,0,0), V3 = (1,0,0) it gives (0,0,1); swapping V1 and
    ''' V3 flips it.
    ''' </summary>
    Public Shared Function CalNormal(ByVal V1 As Vector, ByVal V2 As Vector, ByVal V3 As Vector) As Vector
        Dim a, b As Vector

        a = V3 - V2
        b = V1 - V2
        ' When V3 equals V2 the first edge has zero length and a zero vector is returned instead
        ' of normalizing.
        If (a.X = 0 And a.Y = 0 And a.Z = 0) Then
            'lines are parallel normali alamaz.
            CalNormal = New Vector(0, 0, 0)
        Else
            ' V1 only serves as the object the crossProduct call is made on; the operands are a
            ' and b.
            CalNormal = V1.crossProduct(a, b).norm
        End If
    End Function


    ''' <summary>
    ''' Tests a ray against the triangle v1, v2, v3 using barycentric coordinates: u and v locate
    ''' the hit inside the triangle and t is the distance along Direction, in units of Direction's
    ''' length. Both faces count as hits, since det may have either sign. On success Out gets Origin
    ''' + t * Direction; every False return leaves Out unchanged. The work is done in Single
    ''' precision.
    ''' </summary>
    Public Shared Function IntersecRayPlane_new(ByVal v1 As Vector, ByVal v2 As Vector, ByVal v3 As Vector, ByVal Origin As Vector, ByVal Direction As Vector, ByRef Out As Vector) As Boolean
        Dim edge1 As Vector
        Dim edge2 As Vector
        Dim tvec As Vector
        Dim pvec As Vector
        Dim qvec As Vector

        Dim det As Single
        Dim invdet As Single
        Dim u As Single
        Dim v As Single
        Dim t As Single
        Dim myEpsilon As Single
        myEpsilon = 0.000001F
        edge1 = v2 - v1
        edge2 = v3 - v1

        ' pvec = Direction × edge2 and det = edge1 · pvec; det is near zero when the ray runs
        ' parallel to the triangle's plane.
        pvec = Direction.crossProduct(Direction, edge2)

        det = edge1.dot_product(edge1, pvec)

        ' Parallel or near-parallel rays, with |det| under 1e-6, return False before the division
        ' by det.
        If (det > -myEpsilon And det < myEpsilon) Then
            IntersecRayPlane_new = False
            Exit Function
        End If


        ' Example: v1 = (0,0,0), v2 = (1,0,0), v3 = (0,1,0), Origin = (0.25,0.25,1), Direction =
        ' (0,0,-1) gives pvec = (1,0,0) and det = 1, so invdet = 1.
        invdet = 1 / det

        'calculate distance from vert0 to ray origin
        tvec = Origin - v1

        'calculate u parameter and test bound
        u = tvec.dot_product(tvec, pvec) * invdet
        ' u is the weight toward v2; outside 0..1 the hit misses. In the example tvec =
        ' (0.25,0.25,1) and u = 0.25.
        If (u < 0.0 Or u > 1.0) Then
            IntersecRayPlane_new = False
            Exit Function
        End If

        'prepare to test v parameter
        qvec = tvec.crossProduct(tvec, edge1)

        'calculate V parameter and test bound

        v = Direction.dot_product(Direction, qvec) * invdet

        ' v is the weight toward v3, and u + v above 1 puts the hit beyond edge v2-v3. In the
        ' example qvec = tvec × edge1 = (0,1,-0.25), v = 0.25 and u + v = 0.5.
        If (v < 0.0 Or u + v > 1.0) Then
            IntersecRayPlane_new = False
            Exit Function
        End If

        'calculate t, ray intersects triangle
        t = edge2.dot_product(edge2, qvec) * invdet

        ' t must exceed the epsilon, so hits at the origin or behind it return False. In the
        ' example t = edge2 · qvec = 1 and Out = (0.25,0.25,0).
        If t > myEpsilon Then
            Out.X = Origin.X + t * Direction.X
            Out.Y = Origin.Y + t * Direction.Y
            Out.Z = Origin.Z + t * Direction.Z
            IntersecRayPlane_new = True
        Else
            IntersecRayPlane_new = False
            Exit Function
        End If
    End Function

    'Ray Orgini Ray Direction olarak ve kesilecek triangle 3 vertex olarak alindi, sonuc verilmekteymis
    Public Shared Function IntersecRayPlane(ByVal v0 As Vector, ByVal v1 As Vector, ByVal v2 As Vector, ByVal rayOrig As Vector, ByVal rayDir As Vector, ByRef Out As Vector, ByVal insideControlYapilsin As Boolean, ByRef behindRay As Boolean) As Boolean
        ' Any run-time error jumps to herror, which shows the error text in a message box and then
        ' returns True with Out not assigned.
        On Error GoTo herror
        Dim u As Vector
        Dim vect As Vector
        'create (2) edge vectors
        u = (v1 - v0).norm()
        vect = (v2 - v0).norm()

        'get triangle normal 
        'this code can be precalculated for faster rendering if mesh doesn't change           
        Dim normal As Vector = u.crossProduct(u, vect)
        'test for intersecion

        '1 Calculate Denom from normal = -(N dot V0)
        'this can be precalculated for faster rendering if mesh doesn't change 
        Dim Denom As Double
        ' Denom is minus the dot of the normal with rayDir. Anything below 1e-10 returns False,
        ' which rejects not only parallel rays but every ray whose direction does not point
        ' against the normal, so only the face whose vertices run counterclockwise as seen from
        ' the ray's side is hit.
        Denom = -normal.dot_product(normal, rayDir)
        'Test if Denom is 0.0 = no intersection,ray orgini triangle planine parallel
        If (Denom < 0.0000000001) Then
            Return False
        End If
        'this can be precalculated for faster rendering if mesh doesn't change 
        Dim tempNormDotv0 As Single = normal.dot_product(normal, v0)

        '2 Calculate Numer from NdotV + Denom
        Dim Numer As Double = (normal.dot_product(normal, rayOrig) - tempNormDotv0) / Denom

        ' 3 Now compute T and the intersection point Q = V + Denom * T
        'Test for intersection is behind the Ray Start point. Not using absolute for T 
        'lets you exclude backface if needed.
        If Numer < 0.0 Then
            ' Numer is the ray parameter of the plane crossing, (n·rayOrig - n·v0) / Denom;
            ' negative means the crossing lies behind rayOrig. behindRay is only ever set to True
            ' here, never cleared, so the caller must reset it before each call, and a crossing
            ' behind the origin is still returned.
            behindRay = True
        End If

        Dim Q As New Vector

        ' Q = rayOrig + Numer * rayDir. With v0 = (0,0,0), v1 = (1,0,0), v2 = (0,1,0), normal =
        ' (0,0,1), rayDir = (0,0,-1) and rayOrig = (0.25,0.25,2), Denom = 1, Numer = 2 and Q =
        ' (0.25,0.25,0).
        Dim temprayDirnumer As Vector = rayDir * Numer
        Q.X = rayOrig.X + temprayDirnumer.X
        Q.Y = rayOrig.Y + temprayDirnumer.Y
        Q.Z = rayOrig.Z + temprayDirnumer.Z

        'is Q inside the polygon control sadece quad yada triangle icin yapiliyor
        If insideControlYapilsin = True Then
            ' When insideControlYapilsin is True, Q must lie on the inner side of each edge,
            ' checked as in PointInTriangle but without rounding to whole numbers, and a point on
            ' an edge counts as inside; when it is False, any plane crossing is accepted.
            Dim VectNormal As Vector
            Dim vect1 As Vector
            Dim vect2 As Vector
            Dim mycross As Vector
            vect1 = v1 - v0
            vect2 = Q - v0
            mycross = vect1.crossProduct(vect1, vect2)
            Dim dot1 As Double
            dot1 = normal.dot_product(normal, mycross)
            If dot1 < 0.0 Then
                Return False
            End If
            vect1 = v2 - v1
            vect2 = Q - v1
            mycross = vect1.crossProduct(vect1, vect2)
            dot1 = normal.dot_product(normal, mycross)
            If dot1 < 0.0 Then
                Return False
            End If
            vect1 = v0 - v2
            vect2 = Q - v2
            mycross = vect1.crossProduct(vect1, vect2)
            dot1 = normal.dot_product(normal, mycross)
            If dot1 < 0.0 Then
                Return False
            End If
        End If
        ' Out is assigned only here, so a False return leaves it as it was.
        Out = Q
        Return True
herror:
        MsgBox(Err.Description)
        Return True

    End Function

    ''' <summary>
    ''' Rotates Pt by RotationAngle about the axis through the origin along Vec, using Vec(Vec·Pt) +
    ''' (Pt - Vec(Vec·Pt))cos + (Vec × Pt)sin written out per component, with Pt scaled by |Vec|² in
    ''' the cosine term. Vec must have length 1, otherwise the result is scaled as well. The turn is
    ''' counterclockwise when viewed from the tip of Vec looking toward the origin.
    ''' </summary>
    Public Shared Function RotateVectorEksende(ByVal Pt As Vector, ByVal Vec As Vector, ByVal RotationAngle As Double) As Vector
        'Bu sub z eksenindeki Pt noktasi verilen bir vektor eksene gore rotate ediliyor
        Dim sinTheta, cosTheta As Double


        ' Sin and Cos from System.Math take radians, so degrees must be converted by the caller,
        ' for example 90 degrees as PI / 2.
        sinTheta = Sin(RotationAngle)
        cosTheta = Cos(RotationAngle)
        ' Example: Pt = (1,0,0), Vec = (0,0,1) and RotationAngle = PI / 2 give (0,1,0) up to
        ' rounding; Vec.x and Vec.X name the same member because Visual Basic ignores case.
        RotateVectorEksende = New Vector(Vec.x * (Vec.x * Pt.x + Vec.y * Pt.y + Vec.z * Pt.z) + (Pt.x * (Vec.y * Vec.y + Vec.z * Vec.z) - Vec.x * (Vec.y * Pt.y + Vec.z * Pt.z)) * cosTheta + (-Vec.z * Pt.y + Vec.y * Pt.z) * sinTheta,
                                         Vec.y * (Vec.x * Pt.x + Vec.y * Pt.y + Vec.z * Pt.z) + (Pt.y * (Vec.x * Vec.x + Vec.z * Vec.z) - Vec.y * (Vec.x * Pt.x + Vec.z * Pt.z)) * cosTheta + (Vec.z * Pt.x - Vec.x * Pt.z) * sinTheta,
                                         Vec.z * (Vec.x * Pt.x + Vec.y * Pt.y + Vec.z * Pt.z) + (Pt.z * (Vec.x * Vec.x + Vec.y * Vec.y) - Vec.z * (Vec.x * Pt.x + Vec.y * Pt.y)) * cosTheta + (-Vec.y * Pt.x + Vec.x * Pt.y) * sinTheta)
    End Function

    ''' <summary>
    ''' Returns the angle from p1 to p2 in degrees, from 0 up to but not including 360, by taking
    ''' the arc cosine of the dot product of the two normalized vectors and then mirroring it to 360
    ''' - theta when p2 points below the X axis. The mirroring looks only at p2's Y, so the result
    ''' is a full-circle direction only when p1 lies along +X; for other p1 it is the unsigned
    ''' angle, possibly mirrored.
    ''' </summary>
    Public Shared Function GetAngle(ByVal p1 As Vector, ByVal p2 As Vector) As Double
        'ornegin x,y birim vektorleri ile kolayca aciyi bulabiliriz.
        Dim theta As Double
        'iki vektor arasindaki aci
        theta = Acos(p1.dot_product(p1.norm, p2.norm)) * 180 / PI
        'bu aci duzeltiliyor.
        If theta <> 0 Then

            '3.ceyrek
            If p2.y < 0 And p2.x <= 0 Then
                ' Example: p1 = (1,0,0) and p2 = (0,-1,0) give acos(0) = 90, and since p2.y < 0
                ' the result becomes 270. The two If blocks differ only in the sign of X and do
                ' the same thing, so together they cover every p2 with negative Y.
                theta = 360 - theta
            End If
            '4.ceyrek 
            If p2.y < 0 And p2.x > 0 Then
                theta = 360 - theta
            End If
        End If
        ' A theta of exactly 0 is returned unchanged, and p2 on the negative X axis, such as
        ' (-1,0,0) with p1 = (1,0,0), gives 180 because its Y is not negative.
        GetAngle = theta
    End Function

End Class
