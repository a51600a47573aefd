Imports System.Reflection
Imports System.Windows.Forms

Namespace Global.Dialogs
    ''' <summary>
    ''' Dialogs that ObjLib opens from the parts built on top of it, reached by assembly and type
    ''' name at run time (ObjLib cannot reference those parts).
    ''' </summary>
    Public Module Utils
        ''' <summary>
        ''' Opens the text style dialog (FontImport.FontImportClass from the FontImport assembly) on
        ''' the active document, at the cursor, and returns when it is closed.
        ''' </summary>
        Public Sub createDlgTextStyle()
            Dim dlg As Object = Assembly.Load("FontImport").CreateInstance("FontImport.FontImportClass")
            dlg.ObjeAta(ObjLib.Class1.ActiveDoc1)
            dlg.showFontImport(Cursor.Position)
        End Sub
    End Module
End Namespace
