''' <summary>
''' The start: makes the main window (whose GL view gives the current context), the drawing document,
''' and hands both to the parts before the window runs.
''' </summary>
Public Module Program

    <STAThread>
    Public Sub Main()
        Application.EnableVisualStyles()
        Application.SetCompatibleTextRenderingDefault(False)
        ' A handler that fails shows its message and the window goes on, as under Windows Forms.
        AddHandler Application.ThreadException, Sub(s, e) MessageBox.Show(e.Exception.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        ' Under Mono a handler chosen with the keyboard throws out of the message loop, past ThreadException:
        ' its message is shown the same way and the window runs on until it is closed.
        Dim anaForm As MainForm = Baslat()
        Do
            Try
                Application.Run(anaForm)
            Catch ex As Exception
                Application.OnThreadException(ex)
            End Try
        Loop Until anaForm.IsDisposed
    End Sub

    ''' <summary>
    ''' Creates the main window and an empty document and sets Class1's shared holders. A GL
    ''' context is current when it returns, so entities can be created and files loaded.
    ''' </summary>
    Public Function Baslat() As MainForm
        Class1.GetLanguageSetting(Globalization.CultureInfo.CurrentUICulture.Name)
        Dim anaForm As New MainForm()
        anaForm.View.BaglamiHazirla()
        anaForm.HaritaYukle()
        VarsayilanYaziTipiniYukle()
        anaForm.PlanlamaSekmesiniKur()
        anaForm.YeniBelge()
        anaForm.EdsSekmesiniEkle()
        anaForm.EnhOlustur()
        Return anaForm
    End Function

    ''' <summary>
    ''' Text needs a font in Class1.FontCollections; the system's default font is imported as one
    ''' (the glyph files go to Data\Fonts beside the program), also under "DefaultFont".
    ''' </summary>
    Public Sub VarsayilanYaziTipiniYukle()
        Dim ad As String = SystemFonts.DefaultFont.FontFamily.Name
        If Class1.FontCollections.Contains(ad) Then Return
        IO.Directory.CreateDirectory(IO.Path.Combine(Application.StartupPath, "Data", "Fonts"))
        YeniFontimportClass.FontYukle(ad, New Label())
        ' Multiline text draws with the font kept under "DefaultFont" (TextStylesInfo.getdefaultfont).
        If Not Class1.FontCollections.Contains("DefaultFont") Then Class1.FontCollections.Add(Class1.FontCollections(ad), "DefaultFont")
    End Sub

End Module
