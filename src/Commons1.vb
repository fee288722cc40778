''' <summary>
''' Shared helpers that parse feet-inch text into inches, format inch values back into feet-inch
''' strings, show folder pickers and tray notices, and composite or resize images. A log list,
''' LogTexts, holds LogText entries in insertion order. It can show them in a dialog, save them to a
''' text file, and read them back from one. Activate sets the shared IamActivated flag.
''' CombineImage, LogTexts.DisplayForm and LogTexts.Show do nothing, or return Nothing, until that
''' flag is set.
''' </summary>
Public Class Commons1
    ''' <summary>
    ''' Stays False until Activate receives the matching string; the image and log display methods
    ''' check it before doing anything.
    ''' </summary>
    Friend Shared IamActivated As Boolean 'activation code
    Public Const LogTextSectionBreak As String = vbCrLf & "--------------------------" & vbCrLf
    ''' <summary>
    ''' When True, LogTexts.Show skips the dialog so logging code can run without a window.
    ''' </summary>
    Public Shared suppressedUI As Boolean = False
    Public Shared Sub Activate(Password As String)
        ' A wrong string leaves the flag unchanged, so it never clears an earlier activation.
        If Password = "ACTIVATION_PASSWORD_PLACEHOLDER" Then
            IamActivated = True
        End If
    End Sub

#Region "Val()"
    ' Property: IsFeetInchFormat
    Public Shared Function ValX(expression As String, Optional ByRef IsFeetInchFormat As Boolean = False) As Double
        ' Parses length text into inches, and each notation sets IsFeetInchFormat. Any exception
        ' inside gives 0. Example "-4' 6 1/3"": the sign is stripped, feet "4" gives 48, and
        ' inches "6 1/3" is parsed recursively as 6.333, so the result is -54.333.
        Dim negative As Boolean
        expression = expression.Trim
        Try
            If expression = "" Then Return 0.0
            ' The sign is removed once here and restored at the end, so every branch below works
            ' on a positive string.
            If expression.Substring(0, 1) = "-" Then
                negative = True
                expression = expression.Substring(1)
            End If
            Dim value_ As Double, ft_pos As Integer, in_pos As Integer
            Dim feet As String, inches As String
            ' Three two-mark shapes mean feet plus inches: ' then ", " then ", or ' then '. The
            ' first mark of the pair ends the feet part.
            If expression Like "*'*""*" OrElse expression Like "*""*""*" OrElse expression Like "*'*'*" Then
                IsFeetInchFormat = True
                If expression Like "*'*""*" Then
                    ft_pos = expression.IndexOf("'")
                ElseIf expression Like "*'*'*" Then
                    ft_pos = expression.IndexOf("'")
                Else
                    ft_pos = expression.IndexOf("""") 'three variation of fi second field
                End If
                feet = expression.Substring(0, ft_pos) ' separate ft, in
                inches = expression.Substring(ft_pos + 1).Trim
                ' A dash between the parts, as in 4'-6", is dropped so the inches are not read as
                ' negative.
                If inches.Substring(0, 1) = "-" Then inches = inches.Substring(1) 'remove 2nd '-'
                ' The closing inch mark is searched first, falling back to a second ' for the ' '
                ' shape, and the inch text is cut just before it.
                in_pos = inches.IndexOf("""") 'find in
                If in_pos < 0 Then
                    in_pos = inches.IndexOf("'")
                End If
                inches = inches.Substring(0, in_pos) 'remove in
                ' Val reads only the leading number of the feet text. The inch text goes back
                ' through ValX so that a mixed fraction like "6 1/3" is still resolved.
                value_ = Val(feet) * 12 + ValX(inches) 'val is used to extract the number only
            ElseIf expression Like "*'*" Then 'feet only
                ' Val stops at the mark, so "5'" gives 60.
                value_ = Val(expression) * 12
                IsFeetInchFormat = True
            ElseIf expression Like "*""*" Then 'inches only
                inches = expression.Substring(0, expression.IndexOf(""""c))
                value_ = ValX(inches)
                IsFeetInchFormat = True
            ElseIf expression Like "* */*" Then 'mixed ie: '4 1/2"
                IsFeetInchFormat = True
                Dim values = expression.Split(" ")
                value_ = Val(values(0))
                If values(1).Contains("/") Then
                    Dim fractions = values(1).Split("/")
                    value_ += Val(fractions(0)) / Val(fractions(1))
                End If
            ElseIf expression Like "*/*" Then
                Dim values = expression.Split("/")
                value_ = Val(values(0)) / Val(values(1))
                IsFeetInchFormat = True
            Else
                ' A plain number read by Val leaves IsFeetInchFormat as the caller passed it.
                value_ = Val(expression)
            End If
            If negative = True Then Return -value_
            Return value_
        Catch ex As Exception
            Return 0.0
        End Try
        '2/6/17 added
        'fraction support
        'handles:
        '-4' 6 1/3"
        '5'1/2"
        '1/2"
        '4'1/4"
    End Function
#End Region
#Region "Length"
    ''' <summary>Separate Architecture string to feet and inch values with fraction</summary>
    ''' <param name="Length">Length to be extracted</param>
    Public Shared Sub ExtractFeetInch(ByVal Length As String, ByRef feet As Double, ByRef inches As Double)
        'e.g: 2'4 3/4" ->feet=2,'inch=4.75
        feet = Fix(CDbl(Length) / 12)
        ' Takes a number of inches as text: "30.75" gives feet 2 from Fix(30.75 / 12) and inches
        ' 6.75 from the remainder.
        inches = CDbl(Length) Mod 12
    End Sub
    ''' <summary>Convert given inch value to Architecture string</summary>
    ''' <param name="noFormat">TRUE: no formating<br/>
    ''' FALSE:format with font SHX="H0.7x;S"</param>
    ''' <param name="no3x">TRUE: exclude 3, 6, 9 16-base fractions</param>
    Public Shared Function LengthToArchitecture(length As Double, Optional StackUp As Boolean = False, Optional NoFormat As Boolean = False,
                       Optional precision As Integer = 12, Optional all_In_inches As Boolean = False, Optional no3x As Boolean = False) As String
        ' Plain mode rounds inches to three decimals. StackUp mode snaps the fractional inch to
        ' the nearest allowed fraction and, unless NoFormat is set, adds the \A1; and {\H0.7x;\S
        ' format codes. Negative lengths are formatted as positive and given a leading dash.
        If Double.IsNaN(length) Then Return "N/A"
        Dim isNegative As Boolean, inch_str As String = "", length_str As String = ""
        Dim Feet As Double, Inches As Double
        If length < 0 Then 'ex: -7'6"
            isNegative = True
            length = -length
        End If
        ' Skipping the feet split makes 30 come out as 30" instead of 2'-6".
        If all_In_inches = True Then
            Inches = length
        Else
            Call ExtractFeetInch(length, Feet, Inches)
        End If
        If StackUp = True Then
            ' Example 30.2: Feet is 2 and Inches is about 6.2, so inch is 6 and inchFraction is
            ' about 0.2.
            Dim inchFraction As Double = Inches - Fix(Inches), inch As Integer = CInt(Fix(Inches))
            If inch = 0 Then 'no integer part 1/2
                inch_str = ""
            Else 'integer part ie: 3-1/2
                inch_str = inch.ToString
            End If
            ' Precision 0 means whole inches: a fraction above one half rounds up, while exactly
            ' one half stays down.
            If precision = 0 Then
                If inchFraction > 1 / 2 Then
                    inch += 1
                    inch_str = inch.ToString
                End If
                inch_str += """"
            ElseIf inchFraction > 0 Then 'include fraction
                Dim fn As Integer, fd As Integer
                Dim fractions As New List(Of Object) 'fraction_num, factor
                ' Numerator and denominator pairs. {0, 1} and {1, 1} bound every filtered list, so
                ' the search below always finds a bracketing pair.
                Dim i_values(,) As Integer =
                        {{0, 1}, {1, 2}, {1, 3}, {2, 3},
                         {1, 4}, {3, 4},
                         {1, 8}, {3, 8}, {5, 8}, {7, 8},
                         {1, 12}, {5, 12}, {7, 12}, {11, 12},
                         {1, 16}, {3, 16}, {5, 16}, {7, 16}, {9, 16}, {11, 16}, {13, 16}, {15, 16},
                         {1, 24}, {5, 24}, {7, 24}, {11, 24}, {13, 24}, {17, 24}, {19, 24}, {23, 24},
                         {1, 32}, {3, 32}, {5, 32}, {7, 32}, {9, 32}, {11, 32}, {13, 32}, {15, 32},
                         {17, 32}, {19, 32}, {21, 32}, {23, 32}, {25, 32}, {27, 32}, {29, 32}, {31, 32},
                         {1, 1}}
                For i As Integer = 0 To i_values.GetLength(0) - 1
                    fn = i_values(i, 0)
                    fd = i_values(i, 1)
                    ' Dropping denominators above precision leaves halves, thirds, quarters,
                    ' eighths and twelfths at the default 12. no3x also removes thirds, twelfths
                    ' and twenty-fourths.
                    If fd > precision Then
                        Continue For
                    ElseIf no3x = True AndAlso fd Mod 3 = 0 Then
                        Continue For
                    End If
                    fractions.Add({fn, fd})
                Next
                'sort with sorted array
                fractions.Sort(Function(obj1, obj2)
                                   Dim f1 As Double, f2 As Double
                                   Dim fn1 As Integer = obj1(0)
                                   Dim fd1 As Integer = obj1(1)
                                   Dim fn2 As Integer = obj2(0)
                                   Dim fd2 As Integer = obj2(1)
                                   f1 = fn1 / fd1
                                   f2 = fn2 / fd2
                                   If f1 > f2 Then
                                       Return 1
                                   ElseIf f1 < f2 Then
                                       Return -1
                                   Else
                                       Return 0
                                   End If
                               End Function)
                'find nearest fraction
                Dim nextIndex As Integer
                fn = 0
                fd = 0
                ' Walks neighbouring pairs to the first upper value above the fraction and takes
                ' the closer of the two, with ties going to the lower one. With precision 12, 0.2
                ' lies between 1/8 and 1/4, and 0.05 to 1/4 beats 0.075 to 1/8, so 1/4 is chosen.
                For Each obj In fractions
                    nextIndex += 1
                    ' The last pair has no upper neighbour, so the walk stops before it.
                    If nextIndex = fractions.Count Then Exit For 'can't iterat fractions.count-1
                    Dim num0 As Double, num1 As Double
                    Dim fn0 As Integer, fd0 As Integer, fn1 As Integer, fd1 As Integer
                    Dim fnfd1 As Object = fractions(nextIndex)
                    fn0 = obj(0)
                    fd0 = obj(1)
                    fn1 = fnfd1(0)
                    fd1 = fnfd1(1)
                    num0 = fn0 / fd0
                    num1 = fn1 / fd1
                    If inchFraction < num1 Then
                        If inchFraction - num0 > num1 - inchFraction Then
                            inchFraction = num1
                            fn = fn1
                            fd = fd1
                        Else
                            inchFraction = num0
                            fn = fn0
                            fd = fd0
                        End If
                        Exit For
                    End If
                Next
                If inchFraction = 0 Then
                    inch_str += """"
                ElseIf inchFraction = 1 Then
                    inch += 1
                    inch_str = inch.ToString & """"
                Else
                    ' With NoFormat this gives "6 1/4""; otherwise the stacking code goes before
                    ' the numerator.
                    inch_str += " " + IIf(NoFormat, "", "{\H0.7x;\S") + fn.ToString + "/" + fd.ToString + """"
                End If
                ' With no whole inch the space before the fraction is removed, giving "1/2"".
                If inch = 0 Then inch_str = inch_str.TrimStart()
            Else : inch_str += """" 'no fraction
            End If 'if no fraction
            ' Inches that round up to 12 carry into the feet, as in 2'-11.99" to 3'.
            If inch = 12 AndAlso Not all_In_inches Then
                Feet += 1
                inch_str = """"
            End If
            ' An inch string holding only the mark means there is nothing to show, so Inches is
            ' zeroed and the assembly below prints feet alone.
            If inch_str = """" Then Inches = 0
        Else 'not StackUp
            Inches = Math.Round(Inches, 3) '212.995833333333->212.996
            inch_str = Inches.ToString & """"
        End If
        ' Feet and inches are joined with "'-", as in 2'-6 1/4". Zero feet leaves only the inch
        ' part, and a length of zero gives "0" with no sign.
        If Feet > 0 Then
            If Inches > 0 Then
                length_str = IIf(isNegative, "-", "") + Feet.ToString + "'-" + inch_str
            Else
                length_str = IIf(isNegative, "-", "") + Feet.ToString + "'"
            End If
        Else
            If Inches > 0 Then
                length_str = IIf(isNegative, "-", "") + inch_str
            Else
                length_str = "0"
            End If
        End If
        If StackUp = True Then
            If NoFormat = True Then
                Return length_str
            Else
                Return "\A1;" & length_str 'architectural font
            End If
        Else
            Return length_str
        End If
    End Function
#End Region
#Region "Path Browse"
    ''' <summary>
    ''' Returns the chosen folder from the Ookii Vista-style picker, or "" on cancel. A preset path
    ''' that the dialog rejects is ignored. A non-empty Title replaces Description and is shown as
    ''' the window title.
    ''' </summary>
    Public Shared Function OokiiBrowseFolder(presetPath As String, Optional Title As String = "", Optional Description As String = "", Optional ShowNewFolderButton As Boolean = False) As String
        Dim dialog As New Ookii.Dialogs.VistaFolderBrowserDialog
        Try
            dialog.SelectedPath = presetPath
        Catch
        End Try
        dialog.Description = Description
        If Not Title = "" Then
            dialog.UseDescriptionForTitle = True
            dialog.Description = Title
        End If
        dialog.ShowNewFolderButton = ShowNewFolderButton
        If dialog.ShowDialog = DialogResult.OK Then
            Return dialog.SelectedPath
        Else 'no files selected
            Return ""
        End If
    End Function
#End Region
    ''' <summary>
    ''' Reuses the icon passed in ni or creates a new one, and leaves it visible in the tray; the
    ''' caller hides or disposes it. A timeout of 0 shows the tray icon without a balloon.
    ''' </summary>
    Public Shared Function ShowInfoNoticeBubble(Title As String, Message As String, Optional TimeOutInMilliSec As Integer = 3000,
                                                Optional ByRef ni As NotifyIcon = Nothing) As NotifyIcon
        'no dispose
        If ni Is Nothing Then ni = New NotifyIcon()
        ni.Icon = System.Drawing.SystemIcons.Information
        ni.BalloonTipIcon = ToolTipIcon.Info
        ni.BalloonTipTitle = Title
        ni.BalloonTipText = Message
        ni.Visible = True
        If TimeOutInMilliSec <> 0 Then
            ni.ShowBalloonTip(TimeOutInMilliSec)
        End If
        Return ni
    End Function
    ''' <summary>
    ''' Moving the caret to the end before ScrollToCaret brings the last line of a multiline box
    ''' into view.
    ''' </summary>
    Public Shared Sub ScrollToEnd(TB As TextBox)
        TB.SelectionStart = TB.Text.Length
        TB.ScrollToCaret()
    End Sub
    ''' <summary>
    ''' Copies each pixel of Image2 that is not fully transparent onto the same spot in Image1.
    ''' Pixels are replaced, not blended, and only the area both images share is covered.
    ''' </summary>
    Public Shared Function CombineImage(Image1 As Image, Image2 As Image) As Image 'fill Image2 into Image1
        If Not IamActivated Then Return Nothing
        'dont dispose the original Image1!
        Dim bmpImage1 As Bitmap
        Dim bmpImage2 As Bitmap
        ' Both names point at the inputs, so Image1 itself is drawn on and returned.
        bmpImage1 = Image1
        bmpImage2 = Image2
        Dim x As Integer, y As Integer
        Dim color_ As Color
        'fill Image2 into Image1
        For x = 0 To Image1.Width - 1
            ' Probing row 0 first stops the whole copy at the first column Image2 does not have.
            Try
                color_ = bmpImage2.GetPixel(x, 0)
            Catch ex As Exception
                Exit For
            End Try
            For y = 0 To Image1.Height - 1
                Try
                    color_ = bmpImage2.GetPixel(x, y)
                    If color_.A = 0 Then
                    Else
                        bmpImage1.SetPixel(x, y, color_)
                    End If
                Catch ex As Exception
                    ' A row beyond Image2's height ends only the current column.
                    Exit For
                End Try
            Next
        Next
        Return bmpImage1
    End Function
    ''' <summary>
    ''' Draws img stretched into a new Width by Height bitmap. Zero fill sizes mean the whole
    ''' canvas, and any area outside the fill rectangle stays transparent. The caller owns the
    ''' returned bitmap.
    ''' </summary>
    Public Shared Function FillImage(img As Image, Width As Integer, Height As Integer,
                          Optional filltopX As Integer = 0, Optional filltopY As Integer = 0, Optional fillWidth As Integer = 0, Optional fillHeight As Integer = 0) As Image
        If fillWidth = 0 Then fillWidth = Width
        If fillHeight = 0 Then fillHeight = Height
        Dim bmp As New Bitmap(Width, Height)
        Using g As Graphics = Graphics.FromImage(bmp)
            g.DrawImage(img, filltopX, filltopY, fillWidth, fillHeight)
        End Using
        Return bmp
    End Function
    'converting seconds to time string 1h5'34"
    Public Shared Function TimeToString(seconds As Integer) As String
        ' Integer division splits hours and minutes. 3934 gives 1h5'34", and 3605 gives 1h0'5"
        ' because minutes always appear once there are hours; under a minute only seconds are
        ' shown.
        Dim h As Integer, m As Integer
        Dim s As String = ""
        h = seconds \ 3600        'The backslash is a special VB symbol 
        seconds -= h * 3600
        m = seconds \ 60
        seconds -= m * 60
        s = seconds & """"
        If h > 0 Then
            s = h & "h" & m & "'" & s
        ElseIf m > 0 Then
            s = m & "'" & s
        End If
        Return s
    End Function
End Class
Public Class LogTexts
    Public Title As String = "Logs"
    ''' <summary>
    ''' A one-based VB Collection; Item shifts the caller's zero-based index by one.
    ''' </summary>
    Private mCol As New Collection
    Private mColHeader1 As String
    Private mColHeader2 As String
    Public Sub New(Optional ColHeader1 As String = "Logs", Optional ColHeader2 As String = "Status")
        mColHeader1 = ColHeader1
        mColHeader2 = ColHeader2
    End Sub
    ''' <summary>
    ''' Adds the entry last and returns it so the caller can keep appending content to it.
    ''' </summary>
    Public Function Add(iTitle As String, Optional iStatus As String = "", Optional Headlined As Boolean = False) As LogText
        Dim iLog As New LogText(iTitle, iStatus)
        iLog.Headlined = Headlined
        mCol.Add(iLog)
        Return iLog
    End Function
    Public Function Count() As Integer
        Return mCol.Count
    End Function
    Default Public ReadOnly Property Item(index As Integer) As LogText
        Get
            Return mCol(index + 1)
        End Get
    End Property
    Public ReadOnly Property Current() As LogText
        Get
            ' Count is the one-based index of the last added entry, so call this only after Add.
            Return mCol.Item(Count())
        End Get
    End Property
    ''' <summary>
    ''' A non-empty NewTitle also replaces Title for later calls. An empty first header hides the
    ''' header row; otherwise both headers are set. The caller owns the returned form.
    ''' </summary>
    Public Function DisplayForm(Optional NewTitle As String = "", Optional EnableSaveAs As Boolean = False) As Form
        If Not Commons1.IamActivated Then Return Nothing
        Dim f As New frmLogTexts
        If NewTitle <> "" Then
            Title = NewTitle
        End If
        f.Text = Title
        If mColHeader1 = "" Then
            f.lvLogs.HeaderStyle = ColumnHeaderStyle.None
        Else
            f.lvLogs.Columns(0).Text = mColHeader1
            f.lvLogs.Columns(1).Text = mColHeader2
        End If
        f.Init(Me, EnableSaveAs)
        Return f
    End Function
    Public Sub Show(Optional NewTitle As String = "", Optional EnableSaveAs As Boolean = False)
        If Not Commons1.IamActivated Then Return
        If Not Commons1.suppressedUI Then
            ' The form is disposed as soon as the modal dialog closes.
            Using f As Form = DisplayForm(NewTitle, EnableSaveAs)
                f.ShowDialog()
            End Using
        End If
    End Sub
    ''' <summary>Writes every entry as readable lines. Content is preceded by its length, so text
    ''' of several lines comes back exactly in OpenFrom.</summary>
    Public Sub SaveAs(FilePath As String, Optional Append As Boolean = False)
        ' Each entry is written as Title, Status, Headlined and Content-length lines, then the
        ' content and a blank line. Append lets several lists share one file, and OpenFrom reads
        ' them back in order.
        Using sw As New IO.StreamWriter(FilePath, Append)
            For Each iLog As LogText In mCol
                With iLog
                    sw.Write("Title: " & .Title & vbCrLf & "Status: " & .Status & vbCrLf & "Headlined: " & .Headlined & vbCrLf &
                             "Content: " & .Content.Length & vbCrLf & .Content & vbCrLf & vbCrLf)
                End With
            Next
        End Using
    End Sub
    Public Sub OpenFrom(FilePath As String)
        ' Entries are appended to this list, not replaced. Example with content "ab": after the
        ' "Content: 2" line, pos sits at "a". Two characters are taken, then pos skips 2 + 4 for
        ' the CRLF after the content and the blank line, landing on the next "Title: ".
        Dim text As String = IO.File.ReadAllText(FilePath), pos As Integer
        ' Skips as many characters as the name has, without checking them, then returns the rest
        ' of the line and moves pos past its CRLF.
        Dim readLine = Function(name As String) As String
                           Dim lineEnd As Integer = text.IndexOf(vbCrLf, pos)
                           Dim value As String = text.Substring(pos + name.Length, lineEnd - pos - name.Length)
                           pos = lineEnd + 2
                           Return value
                       End Function
        Do While pos < text.Length
            ' Arguments are evaluated left to right, so the header lines are read in file order.
            ' The "True" or "False" text converts to Boolean.
            Dim iLog As LogText = Add(readLine("Title: "), readLine("Status: "), readLine("Headlined: "))
            Dim length As Integer = readLine("Content: ")
            iLog.Content = text.Substring(pos, length)
            pos += length + 4
        Loop
    End Sub
End Class
Public Class LogText
    Public Title As String
    Public Status As String
    Public Headlined As Boolean
    ''' <summary>
    ''' A StringBuilder lets repeated AddContent calls append without rebuilding the whole text.
    ''' </summary>
    Private mContents As New System.Text.StringBuilder
    Public errorCount As Integer = 0
    ''' <summary>
    ''' Friend limits construction to this assembly, where LogTexts.Add creates entries.
    ''' </summary>
    Friend Sub New(iTitle As String, Optional iStatus As String = "")
        Title = iTitle
        Status = iStatus
    End Sub
    Public Property Content() As String
        Get
            Return mContents.ToString
        End Get
        Set(ByVal value As String)
            ' Setting Content replaces all existing text; OpenFrom relies on this.
            mContents.Clear()
            mContents.Append(value)
        End Set
    End Property
    Public Sub AddSectionBreak()
        ' The break text already starts and ends with a CRLF, and AppendLine adds one more.
        mContents.AppendLine(Commons1.LogTextSectionBreak)
    End Sub
    Public Sub AddContent(NewText As String, Optional AddTime As Boolean = False)
        If AddTime Then
            ' The stamp line holds the short time of day and the current date; the text follows on
            ' its own line.
            mContents.AppendLine(TimeOfDay.ToShortTimeString & " | " & DateString)
        End If
        mContents.AppendLine(NewText)
    End Sub
    Public Sub InsertContentAtStart(NewText As String, Optional AddTime As Boolean = False)
        If AddTime Then
            ' No line break is added after NewText, so it runs straight into the existing content
            ' unless it ends with one.
            mContents.Insert(0, TimeOfDay.ToShortTimeString & " | " & DateString & vbCrLf & NewText)
        Else
            mContents.Insert(0, NewText)
        End If
    End Sub
End Class
