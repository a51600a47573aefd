''' <summary>
''' Dialog that edits polygon settings held in shared Class1 members and then runs a command. On
''' load it places itself on screen, copies the vertex count, center, radius and rotation values and
''' their on-screen flags into its controls, and fills its captions through Class1.GetStr. The New
''' button writes the control values back, runs the command and closes; Cancel closes without
''' writing anything. Closing records the form's location so that this instance reopens where it was
''' left.
''' </summary>
Public Class PolygonForm
    ' Text constants whose value is not in the repository hold their own name.
    Private Const before As String = "before"
    Private Const sCenterPoint As String = "sCenterPoint"
    Private Const szOnScreen As String = "szOnScreen"
    Private Const ValueRadius As String = "ValueRadius"
    Private Const ValueAngle As String = "ValueAngle"
    Private Const sRadius As String = "sRadius"
    Private Const sRotation As String = "sRotation"
    Private Const sPolyLineForm As String = "sPolyLineForm"
    Private Const InsertLeader As String = "InsertLeader"

    ' This sets the last location of the form. This allows the form to initially spawn at screen center but then have it spawn where it was last positioned.
    Public LastPosition As System.Drawing.Point

    Private background As Drawing2D.LinearGradientBrush = _
      New Drawing2D.LinearGradientBrush(New Point(0, 0), New Point(0, Me.Height), _
                                            Color.FromArgb(255, 88, 88, 88), _
                                            Color.FromArgb(255, 155, 155, 155))

    Private Sub PolygonForm_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

        ' If this is the first time opening the form spawn it at screen center
        ' otherwise place it where it was last placed
        Me.Location = LastPosition

        ' A stored position of exactly (0,0) counts as never positioned, so a form closed at the
        ' top-left corner is centered again. For example, a 1920×1080 screen and a 400×300 form
        ' give (960−200, 540−150) = (760, 390).
        If LastPosition.X = 0 And LastPosition.Y = 0 Then
            Me.Location = New Point(CInt((Screen.PrimaryScreen.Bounds.Width / 2) - (Me.Width / 2)), _
                                    CInt((Screen.PrimaryScreen.Bounds.Height / 2) - (Me.Height / 2)))
        Else
            Me.Location = Me.LastPosition
        End If

        ' Values are shown rounded to two decimals, and New parses that text back, so 3.14159 is
        ' saved as 3.14 even if the user changes nothing.
        PolygonSide.Value = Class1.PolygonSide
        CheckBoxSpecifyCenter.Checked = Class1.PolygonCenterScreenON
        TextBox4.Text = CStr(Math.Round(Class1.PolygonCenter.X, 2))
        TextBox2.Text = CStr(Math.Round(Class1.PolygonCenter.Y, 2))
        TextBox3.Text = CStr(Math.Round(Class1.PolygonCenter.Z, 2))
        CheckBoxSpecifyRadius.Checked = Class1.PolygonRadiusScreenON
        TextBox5.Text = CStr(Math.Round(Class1.PolygonRadius, 2))
        CheckBoxSpecifyRotation.Checked = Class1.PolygonAngleScreenON
        TextBox6.Text = CStr(Math.Round(Class1.PolygonAngle, 2))
        ' The three on-screen checkboxes share one caption key.
        LabelNumberofVertices.Text = Class1.GetStr(before)
        GroupBoxCenterPoint.Text = Class1.GetStr(sCenterPoint)
        CheckBoxSpecifyCenter.Text = Class1.GetStr(szOnScreen)
        CheckBoxSpecifyRadius.Text = Class1.GetStr(szOnScreen)
        CheckBoxSpecifyRotation.Text = Class1.GetStr(szOnScreen)
        LabelRadius.Text = Class1.GetStr(ValueRadius)
        LabelAngle.Text = Class1.GetStr(ValueAngle)
        GroupBoxRadius.Text = Class1.GetStr(sRadius)
        GroupBoxRotaion.Text = Class1.GetStr(sRotation)
        Me.Text = Class1.GetStr(sPolyLineForm)

    End Sub

    ''' <summary>
    ''' The settings are stored before the command runs. Double.Parse throws on empty or non-numeric
    ''' text, using the current culture. The assignments made before the failing field stay in
    ''' place, and the form stays open.
    ''' </summary>
    Private Sub ButtonNew_Click(sender As System.Object, e As System.EventArgs) Handles ButtonNew.Click

        ' CInt rounds the Decimal vertex count to the nearest integer.
        Class1.PolygonSide = CInt(PolygonSide.Value)
        Class1.PolygonCenterScreenON = CheckBoxSpecifyCenter.Checked
        Class1.PolygonCenter.X = Double.Parse(TextBox4.Text)
        Class1.PolygonCenter.Y = Double.Parse(TextBox2.Text)
        Class1.PolygonCenter.Z = Double.Parse(TextBox3.Text)
        Class1.PolygonRadiusScreenON = CheckBoxSpecifyRadius.Checked
        Class1.PolygonRadius = Double.Parse(TextBox5.Text)
        Class1.PolygonAngleScreenON = CheckBoxSpecifyRotation.Checked
        Class1.PolygonAngle = Double.Parse(TextBox6.Text)
        Call Class1.ActiveDoc1.RunCommand(InsertLeader)
        Me.Close()

    End Sub

    Private Sub ButtonCancel_Click(sender As System.Object, e As System.EventArgs) Handles ButtonCancel.Click

        Me.Close()

    End Sub

    ''' <summary>
    ''' Both buttons close through Close, so this handler runs for New and Cancel alike.
    ''' </summary>
    Private Sub PolygonForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        LastPosition = Me.Location

    End Sub

End Class
