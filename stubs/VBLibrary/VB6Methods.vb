' Stands in for VBLibrary.VB6Methods: the VB6 runtime functions of the converted code (Format,
' Len, String, CDate, DoEvents, Str, Abs, IsNumeric, IsDate, Dir, Load/Unload, AppActivate,
' CreateObject, DBEngine, data-access constants) with VB6's behaviour, handing on to Microsoft.VisualBasic where it does
' the same. Formatting and parsing follow the current culture, as VB6 followed the system locale.
Imports System.Globalization
Imports System.IO
Imports System.Text

Namespace Global.VBLibrary

    Public Module VB6Methods

        ' The DAO, RDO and ADO type-library constants the code passes, unqualified, to the data layer
        ' (SULibrary's supCreateRecordset takes any of them), with their type libraries' values.
        Public Const dbOpenDynaset As Integer = 2
        Public Const dbOpenSnapshot As Integer = 4
        Public Const dbReadOnly As Integer = 4
        Public Const dbOptimistic As Integer = 3
        Public Const dbUseClientBatchCursor As Integer = 3
        Public Const rdOpenForwardOnly As Integer = 0
        Public Const rdOpenSnapshot As Integer = 3
        Public Const rdModeReadOnly As Integer = 1
        Public Const rdModeReadWrite As Integer = 3
        Public Const adOpenDynamic As Integer = 2
        Public Const adOpenStatic As Integer = 3
        Public Const adExecuteNoRecords As Integer = 128

        ''' <summary>VB6 Format: numbers, dates and strings with a VB6 format expression.</summary>
        Public Function Format6(ByVal Expression As Object, Optional ByVal Style As String = "",
                                Optional ByVal DayOfWeek As FirstDayOfWeek = FirstDayOfWeek.Sunday,
                                Optional ByVal WeekOfYear As FirstWeekOfYear = FirstWeekOfYear.Jan1) As String
            Expression = Plain(Expression)
            If Expression Is Nothing OrElse TypeOf Expression Is DBNull Then Return ""
            If Style Is Nothing OrElse Style = "" Then
                If TypeOf Expression Is Boolean Then Return If(CBool(Expression), "True", "False")
                Return CStr(Expression)
            End If
            If IsStringStyle(Style) Then Return FormatText(CStr(Expression), Style)
            If TypeOf Expression Is Date Then Return FormatDate(CDate(Expression), Style, DayOfWeek, WeekOfYear)
            Dim isText As Boolean = TypeOf Expression Is String OrElse TypeOf Expression Is Char
            If IsDateStyle(Style) Then
                Dim d As Date
                If isText AndAlso TextDate(CStr(Expression), d) Then Return FormatDate(d, Style, DayOfWeek, WeekOfYear)
                If IsNumeric(Expression) Then Return FormatDate(Date.FromOADate(CDbl(Expression)), Style, DayOfWeek, WeekOfYear)
                Return CStr(Expression)
            End If
            If Not IsNumeric(Expression) AndAlso Not TypeOf Expression Is Boolean Then Return CStr(Expression)
            Return FormatNumber(Expression, Style)
        End Function

        Private Function IsStringStyle(ByVal style As String) As Boolean
            Dim plain As String = Unquoted(style)
            Return plain.IndexOfAny("@&<>!".ToCharArray()) >= 0 AndAlso plain.IndexOfAny("0#".ToCharArray()) < 0
        End Function

        Private Function IsDateStyle(ByVal style As String) As Boolean
            Dim plain As String = Unquoted(style)
            Return plain.IndexOfAny("dmyhnswqcDMYHNSWQC".ToCharArray()) >= 0 AndAlso plain.IndexOfAny("0#".ToCharArray()) < 0
        End Function

        ''' <summary>The format without its quoted and backslash-escaped literal characters.</summary>
        Private Function Unquoted(ByVal style As String) As String
            Dim sb As New StringBuilder
            Dim i As Integer = 0
            While i < style.Length
                If style(i) = """"c Then
                    Dim j As Integer = style.IndexOf(""""c, i + 1)
                    i = If(j < 0, style.Length, j + 1)
                ElseIf style(i) = "\"c Then
                    i += 2
                Else
                    sb.Append(style(i))
                    i += 1
                End If
            End While
            Return sb.ToString()
        End Function

        Private Function FormatNumber(ByVal value As Object, ByVal style As String) As String
            Dim culture As CultureInfo = CultureInfo.CurrentCulture
            If TypeOf value Is Boolean Then value = If(CBool(value), -1, 0)
            If TypeOf value Is String OrElse TypeOf value Is Char Then
                Try
                    value = CDec(value)
                Catch ex As OverflowException
                    value = CDbl(value)
                End Try
            End If
            If TypeOf value Is Double OrElse TypeOf value Is Single Then
                Dim d As Double = CDbl(value)
                ' Decimal rounds halves away from zero, as VB6 Format does.
                If Not Double.IsNaN(d) AndAlso Math.Abs(d) < 7.9E+27 Then Return CDec(d).ToString(style, culture)
                Return d.ToString(style, culture)
            End If
            Return CDec(value).ToString(style, culture)
        End Function

        ''' <summary>VB6 string formats: @ (character or space), &amp; (character or nothing), &lt; &gt; ! .</summary>
        Private Function FormatText(ByVal text As String, ByVal style As String) As String
            If style.Contains("<") Then text = text.ToLower()
            If style.Contains(">") Then text = text.ToUpper()
            Dim leftToRight As Boolean = style.Contains("!")
            Dim parts As New List(Of String)
            Dim i As Integer = 0
            While i < style.Length
                Dim c As Char = style(i)
                If c = """"c Then
                    Dim j As Integer = style.IndexOf(""""c, i + 1)
                    If j < 0 Then j = style.Length
                    parts.Add(style.Substring(i + 1, j - i - 1))
                    i = j + 1
                    Continue While
                ElseIf c = "\"c AndAlso i + 1 < style.Length Then
                    parts.Add(style(i + 1).ToString())
                    i += 2
                    Continue While
                ElseIf c = "@"c OrElse c = "&"c Then
                    parts.Add(ChrW(0) & c)
                ElseIf c <> "<"c AndAlso c <> ">"c AndAlso c <> "!"c Then
                    parts.Add(c.ToString())
                End If
                i += 1
            End While
            Dim result(parts.Count - 1) As String
            Dim rest As String = text
            Dim order As IEnumerable(Of Integer) = If(leftToRight, Enumerable.Range(0, parts.Count), Enumerable.Range(0, parts.Count).Reverse())
            For Each k As Integer In order
                Dim p As String = parts(k)
                If p.Length = 2 AndAlso p(0) = ChrW(0) Then
                    If rest.Length > 0 Then
                        result(k) = If(leftToRight, rest.Substring(0, 1), rest.Substring(rest.Length - 1))
                        rest = If(leftToRight, rest.Substring(1), rest.Substring(0, rest.Length - 1))
                    Else
                        result(k) = If(p(1) = "@"c, " ", "")
                    End If
                Else
                    result(k) = p
                End If
            Next
            Return If(leftToRight, String.Concat(result) & rest, rest & String.Concat(result))
        End Function

        ''' <summary>VB6 date formats (tokens in either case; m after h is minutes).</summary>
        Private Function FormatDate(ByVal value As Date, ByVal style As String, ByVal dow As FirstDayOfWeek,
                                    ByVal woy As FirstWeekOfYear) As String
            Dim dtf As DateTimeFormatInfo = CultureInfo.CurrentCulture.DateTimeFormat
            Dim lower As String = style.ToLowerInvariant()
            Dim twelveHour As Boolean = lower.Contains("am/pm") OrElse lower.Contains("a/p") OrElse lower.Contains("ampm")
            Dim sb As New StringBuilder
            Dim afterHour As Boolean = False
            Dim i As Integer = 0
            While i < style.Length
                Dim c As Char = lower(i)
                Dim run As Integer = 1
                While i + run < style.Length AndAlso lower(i + run) = c AndAlso "dmyhnswq".IndexOf(c) >= 0
                    run += 1
                End While
                Select Case c
                    Case """"c
                        Dim j As Integer = style.IndexOf(""""c, i + 1)
                        If j < 0 Then j = style.Length
                        sb.Append(style, i + 1, j - i - 1)
                        i = j + 1
                        Continue While
                    Case "\"c
                        If i + 1 < style.Length Then sb.Append(style(i + 1))
                        i += 2
                        Continue While
                    Case "/"c
                        sb.Append(dtf.DateSeparator)
                    Case ":"c
                        sb.Append(dtf.TimeSeparator)
                    Case "d"c
                        Select Case run
                            Case 1 : sb.Append(value.Day)
                            Case 2 : sb.Append(value.Day.ToString("00"))
                            Case 3 : sb.Append(dtf.GetAbbreviatedDayName(value.DayOfWeek))
                            Case 4 : sb.Append(dtf.GetDayName(value.DayOfWeek))
                            Case 5 : sb.Append(value.ToString(dtf.ShortDatePattern, dtf))
                            Case Else : sb.Append(value.ToString(dtf.LongDatePattern, dtf))
                        End Select
                        afterHour = False
                    Case "w"c
                        If run = 1 Then
                            sb.Append(Weekday(value, dow))
                        Else
                            sb.Append(DatePart(DateInterval.WeekOfYear, value, dow, woy))
                        End If
                        afterHour = False
                    Case "m"c
                        If afterHour AndAlso run <= 2 Then
                            sb.Append(If(run = 1, value.Minute.ToString(), value.Minute.ToString("00")))
                        Else
                            Select Case run
                                Case 1 : sb.Append(value.Month)
                                Case 2 : sb.Append(value.Month.ToString("00"))
                                Case 3 : sb.Append(dtf.GetAbbreviatedMonthName(value.Month))
                                Case Else : sb.Append(dtf.GetMonthName(value.Month))
                            End Select
                        End If
                        afterHour = False
                    Case "q"c
                        sb.Append((value.Month - 1) \ 3 + 1)
                        afterHour = False
                    Case "y"c
                        Select Case run
                            Case 1 : sb.Append(value.DayOfYear)
                            Case 2 : sb.Append((value.Year Mod 100).ToString("00"))
                            Case 3 : sb.Append((value.Year Mod 100).ToString("00")).Append(value.DayOfYear)
                            Case Else : sb.Append(value.Year.ToString("0000"))
                        End Select
                        afterHour = False
                    Case "h"c
                        Dim h As Integer = value.Hour
                        If twelveHour Then h = If(h Mod 12 = 0, 12, h Mod 12)
                        sb.Append(If(run = 1, h.ToString(), h.ToString("00")))
                        afterHour = True
                    Case "n"c
                        sb.Append(If(run = 1, value.Minute.ToString(), value.Minute.ToString("00")))
                        afterHour = False
                    Case "s"c
                        sb.Append(If(run = 1, value.Second.ToString(), value.Second.ToString("00")))
                        afterHour = False
                    Case "a"c
                        If lower.Substring(i).StartsWith("am/pm") Then
                            sb.Append(If(value.Hour < 12, "AM", "PM"))
                            run = 5
                        ElseIf lower.Substring(i).StartsWith("a/p") Then
                            sb.Append(If(value.Hour < 12, "A", "P"))
                            run = 3
                        ElseIf lower.Substring(i).StartsWith("ampm") Then
                            sb.Append(If(value.Hour < 12, dtf.AMDesignator, dtf.PMDesignator))
                            run = 4
                        Else
                            sb.Append(style(i))
                        End If
                    Case "c"c
                        sb.Append(CStr(value))
                    Case Else
                        sb.Append(style(i))
                End Select
                i += run
            End While
            Return sb.ToString()
        End Function

        ''' <summary>VB6 Len: the length of the value as text (0 for Null/Nothing).</summary>
        Public Function Len6(ByVal Expression As Object) As Integer
            Expression = Plain(Expression)
            If Expression Is Nothing OrElse TypeOf Expression Is DBNull Then Return 0
            Return CStr(Expression).Length
        End Function

        ''' <summary>VB6 String(n, character): the first character of a text, or a character code.</summary>
        Public Function String6(ByVal Number As Integer, ByVal Character As Object) As String
            Character = Plain(Character)
            Dim c As Char
            If TypeOf Character Is String Then
                c = CStr(Character)(0)
            ElseIf TypeOf Character Is Char Then
                c = CChar(Character)
            Else
                c = Chr(CInt(Character))
            End If
            Return New String(c, Number)
        End Function

        ''' <summary>VB6 CDate: text in the locale's form (or day and month the other way round), a Date, or a number of days (OLE date).</summary>
        Public Function CDate6(ByVal Expression As Object) As Date
            Expression = Plain(Expression)
            Dim d As Date
            If TypeOf Expression Is String AndAlso TextDate(CStr(Expression), d) Then Return d
            If TypeOf Expression Is String OrElse TypeOf Expression Is Date OrElse Expression Is Nothing Then Return CDate(Expression)
            If IsNumeric(Expression) Then Return Date.FromOADate(CDbl(Expression))
            Return CDate(Expression)
        End Function

        ''' <summary>VB6 DoEvents: lets the window messages waiting be handled; returns the number of open forms.</summary>
        Public Function DoEvents6() As Integer
            Application.DoEvents()
            Return Application.OpenForms.Count
        End Function

        ''' <summary>VB6 Str: the number as text with a leading space for the sign (decimal point ".").</summary>
        Public Function Str6(ByVal Number As Object) As String
            Return Str(Plain(Number))
        End Function

        ''' <summary>VB6 Abs, keeping the type of the value.</summary>
        Public Function Abs6(ByVal Number As Object) As Object
            Number = Plain(Number)
            If Number Is Nothing Then Return 0
            If TypeOf Number Is DBNull Then Return Number
            Select Case Type.GetTypeCode(Number.GetType())
                Case TypeCode.Decimal : Return Math.Abs(CDec(Number))
                Case TypeCode.Double : Return Math.Abs(CDbl(Number))
                Case TypeCode.Single : Return Math.Abs(CSng(Number))
                Case TypeCode.Int16 : Return Math.Abs(CShort(Number))
                Case TypeCode.Int32 : Return Math.Abs(CInt(Number))
                Case TypeCode.Int64 : Return Math.Abs(CLng(Number))
                Case TypeCode.Byte, TypeCode.UInt16, TypeCode.UInt32, TypeCode.UInt64 : Return Number
                Case Else : Return Math.Abs(CDbl(Number))
            End Select
        End Function

        Public Function IsNumeric6(ByVal Expression As Object) As Boolean
            Return IsNumeric(Plain(Expression))
        End Function

        Public Function IsDate6(ByVal Expression As Object) As Boolean
            Dim d As Date
            Expression = Plain(Expression)
            If TypeOf Expression Is String Then Return TextDate(CStr(Expression), d)
            Return IsDate(Expression)
        End Function

        ''' <summary>
        ''' VB6 Dir(path, attributes): the name of the first file (or folder, with vbDirectory) that
        ''' matches the path, wildcards allowed, or "" when none does. Names are matched without
        ''' regard to case, as on Windows.
        ''' </summary>
        Public Function Dir6(ByVal PathName As String, Optional ByVal Attributes As FileAttribute = FileAttribute.Normal) As String
            If String.IsNullOrEmpty(PathName) Then Return ""
            Dim full As String = VB6Paths.Resolve(PathName)
            Dim folder As String = Path.GetDirectoryName(full)
            Dim pattern As String = Path.GetFileName(full)
            If folder = "" Then folder = "."
            If pattern = "" OrElse Not Directory.Exists(folder) Then Return ""
            Dim entries As IEnumerable(Of String) = Directory.GetFiles(folder)
            If (Attributes And FileAttribute.Directory) <> 0 Then entries = entries.Concat(Directory.GetDirectories(folder))
            For Each entry As String In entries.OrderBy(Function(e) e, StringComparer.OrdinalIgnoreCase)
                Dim name As String = Path.GetFileName(entry)
                If LikeWildcard(name, pattern) Then Return name
            Next
            Return ""
        End Function

        Private Function LikeWildcard(ByVal name As String, ByVal pattern As String) As Boolean
            Dim regex As String = "^" & System.Text.RegularExpressions.Regex.Escape(pattern).Replace("\*", ".*").Replace("\?", ".") & "$"
            Return System.Text.RegularExpressions.Regex.IsMatch(name, regex, System.Text.RegularExpressions.RegexOptions.IgnoreCase)
        End Function

        ''' <summary>VB6 Load of a form: the form gets its window, without being shown.</summary>
        Public Sub Load6(ByVal Form As Form)
            Dim handle As IntPtr = Form.Handle
        End Sub

        ''' <summary>
        ''' VB6 Unload of a form: closes it (a form never shown is disposed). A controller stands for
        ''' its form, as "Unload Me" in code moved from a form to its controller meant the form.
        ''' </summary>
        Public Sub Unload6(ByVal Target As Object)
            Dim controlador As SULibrary.SUControlador = TryCast(Target, SULibrary.SUControlador)
            Dim form As Form = If(controlador IsNot Nothing, controlador.Form, TryCast(Target, Form))
            If form Is Nothing OrElse form.IsDisposed Then Return
            If form.IsHandleCreated Then form.Close() Else form.Dispose()
        End Sub

        ''' <summary>
        ''' VB6 AppActivate: brings to the front the window with that title — a form of this program, or the
        ''' main window of another process (the manager's, handed on by supChamaModulo, is known while it
        ''' runs, though another process's window can't be brought forward here); like VB6, fails (error
        ''' 5) when there is none.
        ''' </summary>
        Public Sub AppActivate6(ByVal Title As String, Optional ByVal Wait As Boolean = False)
            For Each f As Form In Application.OpenForms
                If String.Equals(f.Text, Title, StringComparison.OrdinalIgnoreCase) Then
                    If f.WindowState = FormWindowState.Minimized Then f.WindowState = FormWindowState.Normal
                    f.Activate()
                    Return
                End If
            Next
            If SULibrary.modSULIB.supAplicacaoAtiva(Title, True) Then Return
            AppActivate(Title)
        End Sub

        ''' <summary>VB6 CreateObject for the ActiveX classes the code creates (Scripting.Dictionary).</summary>
        Public Function CreateObject6(ByVal ProgId As String, Optional ByVal ServerName As String = "") As Object
            Select Case ProgId.ToLowerInvariant()
                Case "scripting.dictionary" : Return New Scripting.Dictionary()
            End Select
            Throw New Exception("ActiveX component can't create object: " & ProgId)
        End Function

        ''' <summary>VB6/DAO DBEngine.</summary>
        Public ReadOnly Property DBEngine6 As New VB6DBEngine()

    End Module

End Namespace
