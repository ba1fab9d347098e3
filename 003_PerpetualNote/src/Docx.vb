Imports System
Imports System.IO
Imports System.IO.Compression
Imports System.Windows.Forms
Imports System.Text
Imports System.Xml

Module Docx
    Private Class ImportedImage
        Public Property Placeholder As String
        Public Property Source As String
    End Class

    ''' <summary>
    ''' Builds RTF from word/document.xml by hand: a fixed header, a warning line, then one RTF
    ''' paragraph per w:p and one line per table row, with run formatting taken from w:rPr. The
    ''' result is also put on the clipboard before it is returned.
    ''' </summary>
    Public Function ReadDOCXasRTF(WordFilePath As String) As String

        Dim doc As New XmlDocument()

        Using zip As ZipArchive = ZipFile.Open(WordFilePath, ZipArchiveMode.Read)
            ' A file with no word/document.xml entry gets Nothing here, and entry.Open then
            ' throws; a path that is not a ZIP archive already fails in ZipFile.Open.
            Dim entry As ZipArchiveEntry = zip.GetEntry("word/document.xml")
            Dim reader As New StreamReader(entry.Open(), System.Text.Encoding.UTF8)
            doc.LoadXml(reader.ReadToEnd)
            reader.Dispose()
            reader = Nothing
        End Using

        Dim nsmgr As New XmlNamespaceManager(doc.NameTable)
        nsmgr.AddNamespace("w", "http://schemas.openxmlformats.org/wordprocessingml/2006/main")

        ' The absolute XPath finds w:body whichever node it is called on; the w prefix resolves
        ' only through nsmgr.
        Dim bodyNodes As XmlNodeList = doc.DocumentElement.SelectNodes("/w:document/w:body", nsmgr)
        Dim sb As New System.Text.StringBuilder()
        ' Fonts are f0 Tahoma, f1 Calibri and f2 Times New Roman, and \deff0 makes Tahoma the
        ' default. The first colour table entry is empty (auto), so \cf1 picks the first listed
        ' colour and \highlight6 the sixth.
        sb.Append("{\rtf1\ansi\ansicpg1252\deff0\deflang1033{\fonttbl{\f0\fnil\fcharset0 Tahoma;}{\f1\fnil\fcharset0 Calibri;}{\f2\fnil\fcharset0 Times New Roman;}}")
        sb.Append("{\colortbl ;\red255\green140\blue0;\red0\green128\blue0;\red0\green0\blue255;\red203\green146\blue39;\red255\green0\blue0;\red255\green255\blue0;}")
        sb.Append("\pard")

        ' Title and heading paragraphs both open with Titlestyle. \fs counts half-points, so fs36
        ' is 18 pt and fs28 in Headingstyle is 14 pt. Headingstyle is written after their text,
        ' and \pard resets only paragraph formatting, so later text stays non-bold Calibri at 14
        ' pt.
        Dim Titlestyle = "\pard\b\f2\fs36"
        Dim Headingstyle = "\pard\b0\f1\fs28"
        Dim Bulletstyle = "\pard\+ "
        Dim Warning = "\pard\cf1 WARNING Perpetual Notes DOCX import does not preserve all content and formatting.\cf0\par"
        Dim ClosingCode = "\par}"

        ' Each flag records an "on" control word already written for the current run, so that the
        ' matching "off" word can follow the next text node.
        Dim Isbold = False
        Dim Isitalics = False
        Dim Isunderline = False
        Dim IsStrike = False
        Dim IsHighlighted = False
        ' StyleMode is empty again by the end of every paragraph, so a paragraph without w:pStyle
        ' inherits no style from the one before.
        Dim StyleMode = ""

        sb.Append(Warning)

        For Each body As XmlNode In bodyNodes
            For Each paragraph As XmlNode In body
                If paragraph.LocalName = "p" Then
                    For Each paraNode As XmlNode In paragraph
                        If paraNode.LocalName = "pPr" Then
                            For Each nd As XmlNode In paraNode
                                ' Matching is by substring of the whole element, so
                                ' w:val="Subtitle" counts as Title and "Heading12" as Heading,
                                ' while "Heading3" gives no style.
                                If nd.LocalName = "pStyle" Then
                                    Dim txt = nd.OuterXml
                                    If txt.Contains("Title") Then
                                        StyleMode = "Title"
                                    ElseIf txt.Contains("Heading1") Or txt.Contains("Heading2") Then
                                        StyleMode = "Heading"
                                    ElseIf txt.Contains("ListParagraph") Then
                                        StyleMode = "Bullet"
                                    Else
                                        StyleMode = ""
                                    End If
                                End If
                            Next
                        End If
                    Next

                    ' Style control words go in before any run text of the paragraph.
                    If StyleMode = "Title" Or StyleMode = "Heading" Then
                        sb.Append(Titlestyle)
                    ElseIf StyleMode = "Bullet" Then
                        sb.Append(Bulletstyle)
                    End If

                    ' Every run of the paragraph, also those nested in a hyperlink or the like.
                    For Each nd As XmlNode In paragraph.SelectNodes(".//w:r", nsmgr)
                        ' Children of one w:r are handled in document order, normally w:rPr before
                        ' w:t, so the "on" words come before the text they format.
                        For Each node As XmlNode In nd
                            If node.LocalName = "rPr" Then
                                For Each child As XmlNode In node
                                    ' Only the element's presence counts; its attributes are not
                                    ' read.
                                    If child.LocalName = "b" Then
                                        sb.Append("\b ")
                                        Isbold = True
                                    ElseIf child.LocalName = "i" Then
                                        sb.Append("\i ")
                                        Isitalics = True
                                    ElseIf child.LocalName = "u" Then
                                        sb.Append("\ul ")
                                        Isunderline = True
                                    ElseIf child.LocalName = "strike" Then
                                        sb.Append("\strike ")
                                        IsStrike = True
                                    ElseIf child.LocalName = "highlight" Then
                                        sb.Append("\highlight6 ")
                                        IsHighlighted = True
                                    End If
                                Next
                            End If

                            If node.LocalName = "t" Then
                                ' The leading space ends any control word written just before,
                                ' such as \b from w:rPr or \i0 from an earlier text node. After
                                ' the text every open flag is closed, so formatting never carries
                                ' past one w:t.
                                sb.Append(" " & RtfText(node.InnerText))
                                If Isbold Then
                                    sb.Append("\b0")
                                    Isbold = False
                                End If
                                If Isitalics Then
                                    sb.Append("\i0")
                                    Isitalics = False
                                End If
                                If Isunderline Then
                                    sb.Append("\ul0")
                                    Isunderline = False
                                End If
                                If IsStrike Then
                                    sb.Append("\strike0")
                                    IsStrike = False
                                End If
                                If IsHighlighted Then
                                    sb.Append("\highlight0")
                                    IsHighlighted = False
                                End If
                            End If

                            ' The OuterXml test also catches a drawing nested inside another child
                            ' of the run, not only a direct w:drawing. One note paragraph in \cf1
                            ' colour stands in for each such child.
                            If node.LocalName = "drawing" Or node.OuterXml.Contains("w:drawing") Then
                                sb.Append("\pard\cf1 !![Image skipped]!!\cf0\par")
                            End If

                        Next
                    Next

                    ' Only title and heading paragraphs get Headingstyle here. StyleMode is
                    ' cleared for every styled paragraph.
                    If StyleMode = "Title" Or StyleMode = "Heading" Then
                        sb.Append(Headingstyle)
                        StyleMode = ""
                    ElseIf StyleMode = "Bullet" Then
                        StyleMode = ""
                    End If

                    sb.Append("\par")
                ElseIf paragraph.LocalName = "tbl" Then

                    ' The loop variables sit one level higher than their names say. table walks
                    ' the children of w:tbl (rows, and also tblPr and tblGrid), tr walks a row's
                    ' cells, tc a cell's paragraphs, tp a paragraph's runs, and node a run's
                    ' children, where w:t is picked up.
                    For Each table As XmlNode In paragraph
                        For Each tr As XmlNode In table
                            For Each tc As XmlNode In tr
                                For Each tp As XmlNode In tc
                                    For Each node As XmlNode In tp
                                        If node.LocalName = "t" Then
                                            sb.Append(" " & RtfText(node.InnerText))
                                        End If
                                    Next
                                Next
                                ' A ¦ follows every child of a cell, w:tcPr included. A row of
                                ' cells "A" and "B", each holding w:tcPr and one w:p, gives "¦ A¦¦
                                ' B¦", which the replacements below turn into "| A| B|". Runs
                                ' nested in hyperlinks inside cells are not reached.
                                sb.Append("¦")
                            Next
                        Next
                        ' Every child of w:tbl ends with \par, tblPr and tblGrid included.
                        sb.Append("\par")
                    Next
                End If
            Next
            sb.Append("\pard")
        Next

        sb = sb.Replace("¦¦", "¦").Replace("¦", "|")

        sb.Append(ClosingCode)

        Dim finalText As String = sb.ToString()

        ' Overwrites whatever the clipboard held.
        Clipboard.SetText(finalText)

        Return finalText

    End Function

    ''' <summary>
    ''' Text as RTF needs it: \, { and } escaped, characters above 127 as \uN?.
    ''' </summary>
    Private Function RtfText(text As String) As String
        Dim sb As New StringBuilder()
        For Each c As Char In text
            Dim n As Integer = AscW(c)
            If c = "\"c Or c = "{"c Or c = "}"c Then
                sb.Append("\" & c)
            ElseIf n > 127 Then
                ' RTF takes the code as a signed 16-bit number.
                sb.Append("\u" & If(n > 32767, n - 65536, n) & "?")
            Else
                sb.Append(c)
            End If
        Next
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Type.GetTypeFromProgID gives Nothing when the ProgID is not registered, so True means Word
    ''' is registered, not that it will start.
    ''' </summary>
    Public Function WordAvailable() As Boolean
        Try
            If IsNothing(Type.GetTypeFromProgID("Word.Application")) Then Return False
        Catch ex As NotImplementedException
            Return False ' No ProgID look-up (Mono): no Word to be had.
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Drives Word through late-bound COM calls on an Object: it opens the file, selects the whole
    ''' story, copies it, then reads the RTF flavour back from the clipboard. On any exception the
    ''' message text is returned in place of RTF, so callers get a string either way.
    ''' </summary>
    Public Function DocxToRtfUsingWord(DOCXfilename As String) As String
        Try
            Dim objWord As Object = Activator.CreateInstance(Type.GetTypeFromProgID("Word.Application"))
            objWord.Documents.Open(DOCXfilename)
            objWord.ActiveWindow.Selection.WholeStory()
            objWord.ActiveWindow.Selection.Copy()
            ' Assigning to the function name sets the return value without leaving, so Quit still
            ' runs.
            DocxToRtfUsingWord = Clipboard.GetDataObject().GetData(DataFormats.Rtf).ToString()
            objWord.Quit()
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Loads the file into a WebBrowser on a form that is never shown and edits its DOM. The
    ''' browser then copies everything as RTF, which is loaded into targetRtb, and each image is
    ''' pasted over its placeholder text. Errors are shown in a message box rather than thrown.
    ''' </summary>
    Public Sub ReadHTMLasRTF(HtmlFilePath As String, targetRtb As System.Windows.Forms.RichTextBox)

        Try
            If Not File.Exists(HtmlFilePath) Then
                Throw New FileNotFoundException("HTML file not found.", HtmlFilePath)
            End If

            Dim frmHidden As New Form With {
            .Height = 500,
            .Width = 700,
            .Text = "HTML imported as RTF"
        }
            Dim br As New WebBrowser With {
            .Dock = DockStyle.Fill,
            .ScriptErrorsSuppressed = True
        }
            frmHidden.Controls.Add(br)

            ' The full path is turned into a file URI, so a relative HtmlFilePath also works.
            br.Navigate(New Uri(Path.GetFullPath(HtmlFilePath)).AbsoluteUri)

            ' Navigate returns at once. Pumping messages lets the browser load the page, and the
            ' short sleep keeps the loop from spinning.
            While br.ReadyState <> WebBrowserReadyState.Complete OrElse br.Document Is Nothing
                Application.DoEvents()
                System.Threading.Thread.Sleep(10)
            End While

            Dim htmlDoc As HtmlDocument = br.Document

            ' Each hN heading gets N "#" marks and a space in front, so <h2>Intro</h2> shows as
            ' "## Intro" in the copied text. A heading whose text already starts with that prefix
            ' is left as it is.
            For i = 1 To 6
                Dim tagCollection As HtmlElementCollection = htmlDoc.GetElementsByTagName("h" & i.ToString())
                Dim prefix As String = New String("#"c, i) & " "

                ' HtmlElementCollection follows the live DOM, so the elements are copied to a list
                ' before they are changed. The same is done for images below.
                Dim elements As New List(Of HtmlElement)
                For Each elem As HtmlElement In tagCollection
                    elements.Add(elem)
                Next

                For Each element As HtmlElement In elements
                    If Not If(element.InnerText, "").TrimStart().StartsWith(prefix) Then
                        element.InnerHtml = prefix & element.InnerHtml
                    End If
                Next
            Next

            ' Inline colours are dropped before the copy, so they never reach the RTF.
            RemoveHtmlColours(htmlDoc)

            Dim importedImages As New List(Of ImportedImage)
            Dim imgCollection As HtmlElementCollection = htmlDoc.GetElementsByTagName("img")
            Dim imgElements As New List(Of HtmlElement)
            For Each imgElem As HtmlElement In imgCollection
                imgElements.Add(imgElem)
            Next

            Dim imgIndex As Integer = 0
            For Each imgElem As HtmlElement In imgElements
                Dim src As String = imgElem.GetAttribute("src")

                ' Images without a src get no placeholder and stay in the page.
                If String.IsNullOrWhiteSpace(src) Then
                    Continue For
                End If

                ' The number counts only images with a src, so the first kept image is
                ' ___HTML_IMAGE_1___.
                imgIndex += 1
                Dim placeholder As String = "___HTML_IMAGE_" & imgIndex.ToString() & "___"

                importedImages.Add(New ImportedImage() With {
                .Placeholder = placeholder,
                .Source = src
            })

                ' Plain text survives the copy to RTF, unlike the img, so this text marks where
                ' the picture goes later.
                Dim placeholderElement As HtmlElement = htmlDoc.CreateElement("span")
                placeholderElement.InnerText = placeholder

                ' The span is appended as the parent's last child, so the picture ends up after
                ' the parent's other content. An img with no parent keeps its place, and its
                ' placeholder is never found.
                If Not imgElem.Parent Is Nothing Then
                    imgElem.Parent.AppendChild(placeholderElement)
                    imgElem.OuterHtml = ""
                End If
            Next

            ' Selecting all and copying makes the browser put its rendering on the clipboard; only
            ' the RTF flavour is used.
            htmlDoc.ExecCommand("SelectAll", False, Nothing)
            htmlDoc.ExecCommand("Copy", False, Nothing)

            If Not Clipboard.ContainsData(DataFormats.Rtf) Then
                Throw New Exception("The browser did not provide RTF data.")
            End If

            Dim rtfContent As String = CType(Clipboard.GetData(DataFormats.Rtf), String)
            ' Swaps the font name wherever it occurs in the RTF, the font table included.
            rtfContent = rtfContent.Replace("Times New Roman", "Arial")

            targetRtb.Clear()
            targetRtb.Rtf = rtfContent

            ' Each image is loaded from its src. When loading fails, the placeholder becomes the
            ' text "[Image missing: src]" instead.
            For Each imgInfo As ImportedImage In importedImages
                Using imgToInsert As Image = LoadHtmlImage(imgInfo.Source, HtmlFilePath)
                    If imgToInsert Is Nothing Then
                        Dim phIndex As Integer = targetRtb.Find(imgInfo.Placeholder)
                        If phIndex >= 0 Then
                            targetRtb.Select(phIndex, imgInfo.Placeholder.Length)
                            targetRtb.SelectedText = "[Image missing: " & imgInfo.Source & "]"
                        End If
                        Continue For
                    End If

                    ' Find returns −1 when the text is absent, for example for an img that had no
                    ' parent.
                    Dim placeholderIndex As Integer = targetRtb.Find(imgInfo.Placeholder, 0, RichTextBoxFinds.None)
                    If placeholderIndex >= 0 Then
                        targetRtb.Select(placeholderIndex, imgInfo.Placeholder.Length)

                        ' Pasting over the selected placeholder replaces it with the picture, and
                        ' the clipboard is overwritten for each image.
                        Using img As New Bitmap(imgToInsert)
                            Clipboard.SetImage(img)
                            targetRtb.Paste()
                        End Using
                    End If
                End Using
            Next

            ' Leaves the caret at the start with nothing selected.
            targetRtb.SelectionStart = 0
            targetRtb.SelectionLength = 0

            ' The browser and the hidden form are released only when the import gets this far.
            br.Dispose()
            frmHidden.Dispose()
        Catch ex As Exception
            MessageBox.Show(ex.ToString, "Error HTML import", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Strips colour from every element under the body: "color" declarations from style attributes,
    ''' and the color attribute of font tags. Each step has its own Try, so one failing element does
    ''' not stop the rest.
    ''' </summary>
    Private Sub RemoveHtmlColours(doc As HtmlDocument)
        If doc Is Nothing OrElse doc.Body Is Nothing Then Return

        Dim collection As HtmlElementCollection = doc.Body.GetElementsByTagName("*")
        Dim elements As New List(Of HtmlElement)
        For Each element As HtmlElement In collection
            elements.Add(element)
        Next

        For Each element As HtmlElement In elements
            Try
                Dim style As String = element.GetAttribute("style")
                If Not String.IsNullOrWhiteSpace(style) Then
                    ' For example, "font-weight:bold; Color:red;;" becomes "font-weight:bold".
                    ' Only declarations that start with "color:" go, so "background-color:" stays,
                    ' and so does "color :" with a space before the colon.
                    Dim parts = style.Split(";"c)
                    Dim builder As New StringBuilder()
                    For Each part In parts
                        Dim trimmed = part.Trim()
                        If trimmed.Length = 0 Then Continue For
                        If trimmed.ToLowerInvariant().StartsWith("color:") Then Continue For
                        If builder.Length > 0 Then builder.Append(";")
                        builder.Append(trimmed)
                    Next
                    element.SetAttribute("style", builder.ToString())
                End If
            Catch
            End Try

            Try
                If Not (element.TagName Is Nothing) AndAlso element.TagName.ToLowerInvariant() = "font" Then
                    element.SetAttribute("color", "")
                End If
            Catch
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Tries the src in a fixed order: data URI, file URI, http or https download, then a path,
    ''' taken as relative to the HTML file's folder unless it is rooted. Any exception, or no file
    ''' found, gives Nothing, which the caller treats as a missing image.
    ''' </summary>
    Private Function LoadHtmlImage(src As String, htmlFilePath As String) As Image
        Try
            src = src.Trim()

            If src.StartsWith("data:image/", StringComparison.OrdinalIgnoreCase) Then
                Dim commaIndex As Integer = src.IndexOf(","c)
                ' A data URI without a comma skips this block and is then tried as a path.
                If commaIndex >= 0 Then
                    Dim metadata As String = src.Substring(0, commaIndex)
                    Dim data As String = src.Substring(commaIndex + 1)
                    Dim bytes As Byte()

                    ' Base64 data is decoded; other data is percent-unescaped and taken as UTF-8
                    ' bytes.
                    If metadata.ToLowerInvariant().Contains(";base64") Then
                        bytes = Convert.FromBase64String(data)
                    Else
                        bytes = System.Text.Encoding.UTF8.GetBytes(Uri.UnescapeDataString(data))
                    End If

                    Using ms As New MemoryStream(bytes)
                        Using loadedImage As Image = Image.FromStream(ms)
                            ' Image.FromStream needs its stream open for the image's lifetime, so
                            ' a Bitmap copy is returned before the stream is disposed.
                            Return New Bitmap(loadedImage)
                        End Using
                    End Using
                End If
            End If

            If src.StartsWith("file://", StringComparison.OrdinalIgnoreCase) Then
                Dim uri As New Uri(src)
                ' A file URI whose file is missing falls through to the later checks.
                If File.Exists(uri.LocalPath) Then
                    Return New Bitmap(uri.LocalPath)
                End If
            End If

            If src.StartsWith("http://", StringComparison.OrdinalIgnoreCase) OrElse src.StartsWith("https://", StringComparison.OrdinalIgnoreCase) Then
                Using wc As New Net.WebClient()
                    Dim bytes As Byte() = wc.DownloadData(src)
                    Using ms As New MemoryStream(bytes)
                        Using loadedImage As Image = Image.FromStream(ms)
                            Return New Bitmap(loadedImage)
                        End Using
                    End Using
                End Using
            End If

            Dim relativePath As String = src

            ' For example, "img/a.png?v=2#top" becomes "img/a.png", then "img\a.png" on Windows,
            ' and is joined to the HTML file's folder.
            Dim queryIndex As Integer = relativePath.IndexOf("?"c)
            If queryIndex >= 0 Then
                relativePath = relativePath.Substring(0, queryIndex)
            End If

            Dim hashIndex As Integer = relativePath.IndexOf("#"c)
            If hashIndex >= 0 Then
                relativePath = relativePath.Substring(0, hashIndex)
            End If

            relativePath = relativePath.Replace("/"c, Path.DirectorySeparatorChar)

            Dim htmlDirectory As String = Path.GetDirectoryName(Path.GetFullPath(htmlFilePath))
            Dim combinedPath As String

            If Path.IsPathRooted(relativePath) Then
                combinedPath = relativePath
            Else
                combinedPath = Path.Combine(htmlDirectory, relativePath)
            End If

            ' GetFullPath resolves ".." segments, so a src of "../pics/b.png" points to a pics
            ' folder beside the HTML file's folder.
            combinedPath = Path.GetFullPath(combinedPath)

            If File.Exists(combinedPath) Then
                Return New Bitmap(combinedPath)
            End If
        Catch
        End Try

        Return Nothing
    End Function

    ''' <summary>
    ''' Turns each &lt;p&gt; whose text, with tags stripped, starts with one to six "#" and a space
    ''' into a heading of that level, with the marker removed. Other paragraphs come back unchanged.
    ''' </summary>
    Public Function ConvertMarkdownHeadings(html As String) As String
        ' Singleline lets a paragraph span several lines, and the lazy .*? stops at the first </p>
        ' after each opening tag.
        Return Text.RegularExpressions.Regex.Replace(html, "<p\b[^>]*>(.*?)</p>",
            Function(m)
                Dim paraContent As String = m.Groups(1).Value
                ' Grab plain text first
                Dim plain = System.Text.RegularExpressions.Regex.Replace(paraContent, "<[^>]*>", "")
                ' Seven or more "#" fail to match: #{1,6} takes six, and the next character must
                ' then be a space.
                Dim match = System.Text.RegularExpressions.Regex.Match(plain, "^\s*(#{1,6}) (.+?)\s*$")

                If Not match.Success Then
                    Return m.Value
                Else
                    Dim level As Integer = match.Groups(1).Length
                    Dim markerWithSpace As String = match.Groups(1).Value & " "

                    ' The marker is first looked for right after an opening <strong> tag; if that
                    ' changes nothing, it is removed from the start of the content. For example,
                    ' "<strong>## Intro</strong>" becomes "<h2><strong>Intro</strong></h2>".
                    Dim updatedContent As String = System.Text.RegularExpressions.Regex.Replace(paraContent, "(<strong\b[^>]*>\s*)" & System.Text.RegularExpressions.Regex.Escape(markerWithSpace), "$1", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
                    If updatedContent = paraContent Then
                        updatedContent = System.Text.RegularExpressions.Regex.Replace(paraContent, "^(\s*)" & System.Text.RegularExpressions.Regex.Escape(markerWithSpace), "$1", System.Text.RegularExpressions.RegexOptions.None)
                    End If

                    Return "<h" & level & ">" & updatedContent & "</h" & level & ">"
                End If
            End Function,
            System.Text.RegularExpressions.RegexOptions.Singleline Or System.Text.RegularExpressions.RegexOptions.IgnoreCase)
    End Function

End Module
