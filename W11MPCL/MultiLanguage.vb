Imports System.IO

Namespace W11MPCL
    ''' <summary>
    ''' Language texts by id, read from Language\&lt;language&gt;.lng beside the library (lines
    ''' "id=text"). A lookup that finds no text leaves the target as it was, or takes the fallback.
    ''' </summary>
    Public Class MultiLanguage
        Public Enum LanguageType
            English
            中文
            基本
        End Enum

        ''' <summary>
        ''' Enum ToString gives the member name, so the default language is "English" and its texts
        ''' come from Language\English.lng.
        ''' </summary>
        Public Shared Property CurrentLanguage As String = LanguageType.English.ToString

        Public Shared ReadOnly Property DefaultLanguage As String
            Get
                ' This returns CurrentLanguage itself, so it changes whenever CurrentLanguage is
                ' set.
                Return CurrentLanguage
            End Get
        End Property

        ''' <summary>
        ''' This caches each language's texts by language name, so a language file is read at most
        ''' once per process. A missing file is cached as an empty dictionary, so a file added later
        ''' is not seen until restart.
        ''' </summary>
        Private Shared ReadOnly languageTexts As New Dictionary(Of String, Dictionary(Of Integer, String))

        Public Shared Function GetLanguageTextByID(language As String, id As Integer) As String
            Dim texts As Dictionary(Of Integer, String) = Nothing
            ' The lock makes the check-load-store on the shared cache one step, so two first
            ' lookups can't read the same file or write the dictionary at once; a stored
            ' dictionary is never changed afterwards, so the reads below run outside the lock.
            SyncLock languageTexts
                If Not languageTexts.TryGetValue(language, texts) Then
                    texts = New Dictionary(Of Integer, String)
                    Dim file As String = Path.Combine(Path.GetDirectoryName(GetType(MultiLanguage).Assembly.Location), "Language", language & ".lng")
                    If IO.File.Exists(file) Then
                        For Each line As String In IO.File.ReadAllLines(file)
                            Dim pos As Integer = line.IndexOf("="c)
                            ' A line such as "12=Save" stores "Save" under 12. pos > 0 skips lines
                            ' with no '=' or a leading one, text after the first '=' is kept whole
                            ' ("5=a=b" gives "a=b"), and a repeated id keeps its last line.
                            If pos > 0 AndAlso IsNumeric(line.Substring(0, pos)) Then texts(CInt(line.Substring(0, pos))) = line.Substring(pos + 1)
                        Next
                    End If
                    languageTexts(language) = texts
                End If
            End SyncLock
            Dim text As String = ""
            texts.TryGetValue(id, text)
            ' An id missing from the file gives "".
            Return If(text, "")
        End Function

        Public Shared Function LanguageItemValue(id As Integer) As String
            Return GetLanguageTextByID(CurrentLanguage, id)
        End Function

        Private Shared Function TextOrFallback(id As Integer, fallback As String) As String
            Dim text As String = LanguageItemValue(id)
            ' An empty text takes the fallback, which may itself be Nothing; the callers below
            ' treat both as no text.
            Return If(text = "", fallback, text)
        End Function

        ''' <summary>
        ''' Sets the Text of a control, DotNetBar item or column header.
        ''' </summary>
        Public Shared Sub ComponentUpdateLangText(component As Object, id As Integer, Optional fallback As String = Nothing)
            Dim text As String = TextOrFallback(id, fallback)
            ' component is Object, so Text is set late-bound on whatever object is passed; with no
            ' text it keeps its current Text.
            If Not String.IsNullOrEmpty(text) Then component.Text = text
        End Sub

        Public Shared Sub ComponentUpdateLangText_dotNETFramework(component As Control, id As Integer)
            ComponentUpdateLangText(component, id)
        End Sub

        Public Shared Sub TextBoxXWatermarkUpdateLangText(textBox As DevComponents.DotNetBar.Controls.TextBoxX, id As Integer)
            Dim text As String = LanguageItemValue(id)
            ' There is no fallback here, so a missing text leaves the watermark as it was.
            If text <> "" Then textBox.WatermarkText = text
        End Sub

        Public Shared Sub StringUpdateLangText(ByRef target As String, id As Integer, Optional fallback As String = Nothing)
            Dim text As String = TextOrFallback(id, fallback)
            ' With no text and no fallback, target keeps its value.
            If Not String.IsNullOrEmpty(text) Then target = text
        End Sub

        ''' <summary>
        ''' The translated program title, or the assembly title when there is none.
        ''' </summary>
        Public Shared Function AssemblyTitleUpdateLangText(id As Integer) As String
            Dim text As String = LanguageItemValue(id)
            If text <> "" Then Return text
            ' GetEntryAssembly can be Nothing when no managed entry point exists; the assembly
            ' that called this method is used then.
            Dim asm As Reflection.Assembly = If(Reflection.Assembly.GetEntryAssembly(), Reflection.Assembly.GetCallingAssembly())
            Dim title = CType(Attribute.GetCustomAttribute(asm, GetType(Reflection.AssemblyTitleAttribute)), Reflection.AssemblyTitleAttribute)
            ' Without an AssemblyTitle attribute, the assembly's simple name is the title.
            Return If(title Is Nothing, asm.GetName().Name, title.Title)
        End Function

        ''' <summary>
        ''' Sets a control's text, and its balloon text on balloon, from the language texts.
        ''' </summary>
        Public Shared Sub ComponentUpdateLangTextBalloonTipText(component As Control, balloon As DevComponents.DotNetBar.BalloonTip, textId As Integer, tipId As Integer)
            ComponentUpdateLangText(component, textId)
            Dim tip As String = LanguageItemValue(tipId)
            ' The balloon text is only set when a tip text exists, so an existing balloon text
            ' stays otherwise.
            If tip <> "" Then balloon.SetBalloonText(component, tip)
        End Sub
    End Class
End Namespace
