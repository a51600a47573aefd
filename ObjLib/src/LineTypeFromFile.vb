Imports System.IO

Public Class LineTypeFromFile

    Dim mainlinelist As Collection = Nothing
    Public listCollection As Collection

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.


    End Sub

    Private Sub LineTypeFromFile_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ListView1.Items.Clear()
        ' The two columns show each line type's name (100 wide) and its description (300 wide),
        ' filled the same way here and in ButtonFile_Click.
        ListView1.FullRowSelect = True
        ListView1.View = View.Details
        ListView1.Columns.Clear()
        ListView1.Columns.Add("", 100, HorizontalAlignment.Left)
        ListView1.Columns.Add("", 300, HorizontalAlignment.Left)
        TextBox1.Text = ""

        ' The first list comes from OpenLineTypesFromResource; ButtonFile_Click later replaces
        ' mainlinelist with the parsed contents of a chosen file.
        mainlinelist = OpenLineTypesFromResource()
        If Not mainlinelist Is Nothing Then
            Dim LINETYPE As CizgiTipi
            For Each LINETYPE In mainlinelist
                Dim LISTITEM As New ListViewItem
                LISTITEM.Text = LINETYPE.name
                LISTITEM.SubItems.Add(LINETYPE.description)
                ListView1.Items.Add(LISTITEM)
                LISTITEM = Nothing
            Next
        End If

        ButtonFile.Text = GetStr("")
        LabelAvailableLineTypes.Text = GetStr("")
        ButtonOK.Text = GetStr("ButtonOK")
        ButtonCANCEL.Text = GetStr("ButtonCANCEL")
        Me.Text = GetStr("")

    End Sub

    ''' <summary>
    ''' Reads a .lin file (extension checked case-insensitively) into a Collection of CizgiTipi
    ''' keyed by name, or returns Nothing after a message box when the file is missing or has
    ''' another extension.
    ''' </summary>
    Public Function OpenLineTypes(FileName As String) As Collection

        Dim FS As FileStream
        If IO.File.Exists(FileName) Then
            If Microsoft.VisualBasic.Right(Microsoft.VisualBasic.LCase(FileName), 4) = ".lin" Then
                Dim objselectioncollection As New Collection

                FS = New FileStream(FileName, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                Dim sr As New StreamReader(FS, System.Text.Encoding.GetEncoding(1254))
                Try

                Dim Line As String
                Dim SEARCHname As String
                Dim tavx As CizgiTipi = Nothing

                ' Peek turns negative at end of stream; each "*" header then consumes its
                ' following line as well.
                Do While sr.Peek >= 0
                    Line = sr.ReadLine
                    SEARCHname = Microsoft.VisualBasic.Left(Line, 1)
                    If SEARCHname = "*" Then
                        Dim count As Integer = CizgiTipleri.Count
                        ' CizgiTipleri grows by one element for each header line, whether or not
                        ' the definition is kept.
                        ReDim Preserve CizgiTipleri(count)
                        Dim RLN() As String = Split(Line, ",")
                        tavx = New CizgiTipi

                        ' Drops the leading "*" from the first comma field, so "*DASHED,Dashed
                        ' line" gives name "DASHED" and description "Dashed line".
                        tavx.name = Microsoft.VisualBasic.Right(RLN(0), Microsoft.VisualBasic.Len(RLN(0)) - 1)
                        tavx.description = RLN(1)
                        tavx.id = 10000
                        ' At end of file ReadLine returns Nothing, whose first character is empty,
                        ' so a header on the last line is not added.
                        Line = sr.ReadLine
                        Dim TYPELINE As String = Microsoft.VisualBasic.Left(Line, 1)
                        ' Only headers followed by a line starting with "A" are added; the pattern
                        ' text skips the first two characters, so "A,.5,-.25" passes ".5,-.25"
                        ' with a scale of 1.0.
                        If TYPELINE = "A" Then
                            Dim OZELTIP As String = Microsoft.VisualBasic.Right(Line, Microsoft.VisualBasic.Len(Line) - 2)
                            Dim AU As Double = 1.0
                            tavx.segments = New Collection
                            LineTypeForm.CizgiTipiStringSegmentEkle(OZELTIP, AU, tavx.segments)
                            For Each TAG As CizgiTipiSegType In tavx.segments
                                ' Lenght is the sum of absolute segment lengths, so segments of
                                ' 0.5 and -0.25 give 0.75.
                                tavx.Lenght += Math.Abs(TAG.length)
                            Next

                            ' Collection keys must be unique, so a repeated name throws; the
                            ' Finally block still closes the reader and stream.
                            objselectioncollection.Add(tavx, tavx.name)
                        End If
                        tavx = Nothing
                    End If
                Loop
                Finally
                    sr.Close()
                    FS.Close()
                End Try
                Return objselectioncollection
            Else
                MsgBox(FileName & "")
                Return Nothing
            End If
        Else
            MsgBox(FileName & "")
            Return Nothing
        End If


    End Function

    Private Sub ButtonOK_Click(sender As System.Object, e As System.EventArgs) Handles ButtonOK.Click

        ' With nothing selected the button is disabled until ListView1_SelectedIndexChanged turns
        ' it back on.
        If ListView1.SelectedIndices.Count = 0 Then
            MsgBox(GetStr(""))
            ButtonOK.Enabled = False
            Exit Sub
        End If
        Dim nloaded As Integer = 0
        If Not mainlinelist Is Nothing Then
            Dim nSelectedItems As Integer = ListView1.SelectedIndices.Count
            Dim i As Integer
            For i = 0 To nSelectedItems - 1
                ' Item text is the name that was used as the key in mainlinelist, so the lookup
                ' returns that definition.
                Dim LINETYPE As CizgiTipi = mainlinelist(ListView1.Items(ListView1.SelectedIndices(i)).Text)
                ' listCollection must be assigned before OK is pressed; names already present keep
                ' their existing definition and are skipped.
                If Not listCollection.Contains(LINETYPE.name) Then
                    listCollection.Add(LINETYPE, LINETYPE.name)
                    nloaded += 1
                End If
            Next
        End If

        Me.Close()
    End Sub

    Private Sub ListView1_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ListView1.SelectedIndexChanged
        If ListView1.SelectedIndices.Count > 0 Then
            ButtonOK.Enabled = True
        Else
            ButtonOK.Enabled = False
        End If
    End Sub

    Private Sub ButtonFile_Click(sender As System.Object, e As System.EventArgs) Handles ButtonFile.Click
        Dim OpenFile As New OpenFileDialog()
        OpenFile.Filter = ""

        OpenFile.InitialDirectory = Directory.GetCurrentDirectory()
        If OpenFile.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Dim FileToImport As String = OpenFile.FileName
            Dim FileBASE As String = Path.GetFileName(FileToImport)
            Dim DirBASE As String = Path.GetDirectoryName(FileToImport)

            ' If the file is rejected, mainlinelist becomes Nothing and the list stays empty, so
            ' OK then adds nothing.
            ListView1.Items.Clear()
            TextBox1.Text = FileToImport

            mainlinelist = OpenLineTypes(FileToImport)
            If Not mainlinelist Is Nothing Then
                Dim LINETYPE As CizgiTipi
                For Each LINETYPE In mainlinelist
                    Dim LISTITEM As New ListViewItem
                    LISTITEM.Text = LINETYPE.name
                    LISTITEM.SubItems.Add(LINETYPE.description)
                    ListView1.Items.Add(LISTITEM)
                    LISTITEM = Nothing
                Next
            End If
        End If
    End Sub

    Private Sub ButtonCANCEL_Click(sender As System.Object, e As System.EventArgs) Handles ButtonCANCEL.Click
        Me.Close()
    End Sub
End Class
