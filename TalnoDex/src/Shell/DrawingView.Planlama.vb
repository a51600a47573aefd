''' <summary>
''' What the Planlama part's cable jobs call on the view (the main window's Canvas): they start a
''' polyline, show their prompt and mark the cable they draw.
''' </summary>
Partial Public Class DrawingView

    ''' <summary>The cable the running job draws (its label) and its calculation type; only held.</summary>
    Public SecilenKablotajOlayi As String = ""
    Public AktifHesaplaTipi As HesaplaTipi

    ''' <summary>Whether a command is running; setting it False ends the running one.</summary>
    Public Property CizimCalisiyor As Boolean
        Get
            Return Document.AktifKomut <> DrawingDocument.Komut.Yok
        End Get
        Set(ByVal value As Boolean)
            If Not value Then Document.KomutIptal()
        End Set
    End Property

    ''' <summary>Whether the polyline command runs; setting it True starts it.</summary>
    Public Property drawPoly As Boolean
        Get
            Return Document.AktifKomut = DrawingDocument.Komut.CokluCizgi
        End Get
        Set(ByVal value As Boolean)
            If value Then
                Document.KomutBaslat(DrawingDocument.Komut.CokluCizgi)
            ElseIf drawPoly Then
                Document.KomutIptal()
            End If
        End Set
    End Property

    ''' <summary>The view, for the jobs that run it and write their prompt through its menu.</summary>
    Public ReadOnly Property CanvasMenu As DrawingView
        Get
            Return Me
        End Get
    End Property

    ''' <summary>The view takes the mouse and keys for the command just started.</summary>
    Public Sub Calistir()
        Focus()
        Invalidate()
    End Sub

    ''' <summary>Shows the job's prompt in the status bar.</summary>
    Public Sub MesajYaz(ByVal metin As String)
        KomutMesajiGoster(metin)
    End Sub

End Class
