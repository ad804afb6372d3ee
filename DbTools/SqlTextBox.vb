' A RichTextBox for SQL text that colors keywords, functions, separators, strings and comments,
' but only in the part of the text currently visible. Before each paint, WndProc calls
' WordCheckBeforePaint, which works out the visible character range and hands it to
' ChangeColorWords. ChangeColorWords gathers regex matches into _matches, sorts and prunes them,
' then paints them by selecting each span and sending a character format. The regex lists are
' Shared and built once for every instance. Paste and undo are replaced: paste inserts plain
' Unicode text, and undo restores a one-step snapshot that OnTextChanged keeps.
#Region " Imports "

Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions
#End Region

Public NotInheritable Class SqlTextBox
    Inherits RichTextBox

#Region " Declares "

    ''' <summary>
    ''' When set, the next paint recolors the whole visible range and resets the text between
    ''' matches to ForeColor, then clears the flag. Set after a font change and after an undo.
    ''' </summary>
    Private _redraw As Boolean = False
    ''' <summary>
    ''' Shared, so the regex lists are built by the first instance created and reused by every later
    ''' one.
    ''' </summary>
    Private Shared _isInit As Boolean = False
    ''' <summary>
    ''' Holds the last tab value the control accepted; the Text setter sends it again after
    ''' replacing the text.
    ''' </summary>
    Private _DefaultTabs As Integer
    <DllImport("User32.dll")> _
    Private Shared Function LockWindowUpdate(ByVal hWnd As IntPtr) As Boolean
    End Function
    <DllImport("User32.dll")> _
    Private Shared Function SendMessage(ByVal hWnd As IntPtr, _
                                        ByVal msg As UInt32, _
                                        ByVal wParam As UInt32, _
                                        ByVal lParam() As Integer) As Boolean
    End Function
    <DllImport("User32.dll")> _
    Private Shared Function SendMessage(ByVal hWnd As IntPtr, _
                                        ByVal msg As UInt32, _
                                        ByVal wParam As UInt32, _
                                        ByVal lParam As Integer) As Integer
    End Function

#End Region

#Region " Types "

    ''' <summary>
    ''' One undo snapshot: the whole text plus the selection to restore with it.
    ''' </summary>
    Private Structure _undo
        Public Text As String
        Public SelectionStart As Integer
        Public SelectionLength As Integer
    End Structure
    ''' <summary>
    ''' True only while UndoText assigns Text, so OnTextChanged does not record the restored text as
    ''' a new step.
    ''' </summary>
    Private _undoBusy As Boolean = False
    ''' <summary>
    ''' Slot 1 holds the latest text and slot 0 the one before it, and UndoText restores slot 0. An
    ''' undo leaves both slots as they are, so a second undo gives the same text again.
    ''' </summary>
    Private _undoBuff(2) As _undo
    Private Enum _matchType
        Comment = 1
        [String] = 2
        Separator = 3
        Word2 = 4
        Word1 = 5
    End Enum

    Private Class _matchInfo

        Public Index As Integer
        Public Length As Integer
        Public Type As _matchType

        ''' <summary>
        ''' Orders by Index ascending, and on equal Index puts the longer match first. For example
        ''' (5,10) sorts before (5,3), so a containing span always comes just before the spans it
        ''' contains, which _CollectMatches depends on.
        ''' </summary>
        Public Shared Function Compare(ByVal o1 As _matchInfo, _
                                       ByVal o2 As _matchInfo) As Integer

            Dim cmp As Integer = 0

            If o1.Index > o2.Index Then cmp = 1
            If o1.Index < o2.Index Then cmp = -1
            If o1.Index = o2.Index Then
                If o1.Length > o2.Length Then cmp = -1
                If o1.Length < o2.Length Then cmp = 1
                If o1.Length = o2.Length Then cmp = 0
            End If
            Return cmp

        End Function

    End Class

    ''' <summary>
    ''' Marshaled field by field into unmanaged memory by SetCharFormat and GetCharFormat;
    ''' szFaceName is a fixed 32-byte array inline in the structure.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=4)> _
    Public Structure CHARFORMAT
        Public cbSize As Integer
        Public dwMask As Integer
        Public dwEffects As Integer
        Public yHeight As Integer
        Public yOffset As Integer
        Public crTextColor As Integer
        Public bCharSet As Byte
        Public bPitchAndFamily As Byte
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=32)> _
        Public szFaceName As Byte()
    End Structure

    ''' <summary>
    ''' Two Integers marshaled for the scroll-position messages in GetScrollPos and SetScrollPos.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=4)> _
    Private Structure _POINT
        Public x As Integer
        Public y As Integer
    End Structure

#End Region

    ''' <summary>
    ''' Shadows hides the base member rather than overriding it, so only calls made through a
    ''' SqlTextBox reference reach UndoText.
    ''' </summary>
    Public Shadows Sub Undo()
        UndoText()
    End Sub

    ''' <summary>
    ''' Routes the public Paste to the plain-text paste, as WM_PASTE does; Mono's Paste sends no WM_PASTE.
    ''' </summary>
    Public Shadows Sub Paste()
        PasteText()
    End Sub

    ''' <summary>
    ''' Selects the match, as the control does on Windows; Mono's RichTextBox.Find only returns it.
    ''' </summary>
    Public Overloads Function Find(ByVal str As String, ByVal start As Integer, ByVal options As RichTextBoxFinds) As Integer
        Return SelectFound(MyBase.Find(str, start, options), str)
    End Function

    ''' <summary>
    ''' Same as the overload above, with the search limited to end.
    ''' </summary>
    Public Overloads Function Find(ByVal str As String, ByVal start As Integer, ByVal [end] As Integer, ByVal options As RichTextBoxFinds) As Integer
        Return SelectFound(MyBase.Find(str, start, [end], options), str)
    End Function

    ''' <summary>
    ''' A negative idx means no match, and the selection is then left as it was; otherwise it covers
    ''' str.Length characters from the hit.
    ''' </summary>
    Private Function SelectFound(ByVal idx As Integer, ByVal str As String) As Integer
        If idx >= 0 Then Me.Select(idx, str.Length)
        Return idx
    End Function

#Region " ColorWords "

    ''' <summary>
    ''' One Regex per keyword or function, plus the separator, string and comment patterns, all
    ''' filled by InitCheckWords.
    ''' </summary>
    Private Shared _checkWords1 As List(Of Regex)
    Private Shared _checkWords2 As List(Of Regex)
    Private Shared _checkSeparator As List(Of Regex)
    Private Shared _checkStrings As List(Of Regex)
    Private Shared _checkComments As List(Of Regex)
    ''' <summary>
    ''' Per-instance working list: cleared and refilled by each ChangeColorWords call, then read by
    ''' _SetColorMatches.
    ''' </summary>
    Private _matches As New List(Of _matchInfo)

    ''' <summary>
    ''' Shared, so every instance uses the same color for each match type.
    ''' </summary>
    Private Shared _words1Color As Color = Color.Blue
    Private Shared _words2Color As Color = Color.Fuchsia
    Private Shared _separatorColor As Color = Color.Gray
    Private Shared _stringsColor As Color = Color.Red
    Private Shared _commentsColor As Color = Color.Green

    Public Sub New()

        MyBase.New()
        ' Builds the shared regex lists only once, on the first construction.
        If Not Me.DesignMode AndAlso Not _isInit Then InitCheckWords()
        ' Reading Handle inside SetLangOptions creates the window, so the messages here and in
        ' DefaultTabs have a control to go to.
        SetLangOptions()
        Me.DefaultTabs = 4

    End Sub

    ''' <summary>
    ''' Reads the control's option flags, clears bit &amp;H80, writes them back and reads them
    ''' again. The returned values are not used further.
    ''' </summary>
    Private Sub SetLangOptions()

        Dim hnd As New HandleRef(Me, Me.Handle)
        Dim mask As Integer

        mask = SendMessage(hnd.Handle, 1145, 0, 0)
        mask = SendMessage(hnd.Handle, 1144, 0, CInt(mask And &HFFFFFF7FL))
        mask = SendMessage(hnd.Handle, 1145, 0, 0)

    End Sub

    Protected Overrides Sub OnFontChanged(ByVal e As System.EventArgs)

        MyBase.OnFontChanged(e)
        ' The font change alters what is visible, so the next paint recolors the whole visible
        ' range.
        _redraw = True

    End Sub

    Public Property DefaultTabs() As Integer
        Get
            Return _DefaultTabs
        End Get
        Set(ByVal value As Integer)
            ' The value is stored only when the control accepts the message, so a refused value
            ' leaves the old one in place.
            If _SetDefaultTabs(value) Then
                _DefaultTabs = value
            End If
        End Set
    End Property

    Private Function _SetDefaultTabs(ByVal val As Integer) As Boolean

        Dim tabs() As Integer
        Dim h As Integer

        ' For example, 4 gives (4 + 1) * 2 = 10, sent as the only element of the tab-stop array.
        h = (val + 1) * 2
        tabs = New Integer() {h}
        Return SendMessage(Me.Handle, 203UI, 1UI, tabs)

    End Function

    Public Overrides Property Text() As String
        Get
            Return MyBase.Text
        End Get
        Set(ByVal value As String)
            MyBase.Text = value
            ' Re-sends the tab setting after every Text assignment, including the one UndoText
            ' makes.
            _SetDefaultTabs(_DefaultTabs)
        End Set
    End Property

    Protected Overrides Sub OnTextChanged(ByVal e As System.EventArgs)

        ' A Static local in an instance method is kept per instance. It holds the last recorded
        ' text, so a TextChanged with unchanged text records nothing.
        Static undoText As String

        MyBase.OnTextChanged(e)
        If Not _undoBusy AndAlso undoText <> Me.Text Then
            undoText = Me.Text
            ' Shifts the previous snapshot into slot 0 before overwriting slot 1 with the current
            ' text and selection.
            _undoBuff(0) = _undoBuff(1)
            _undoBuff(1).Text = Me.Text
            _undoBuff(1).SelectionStart = Me.SelectionStart
            _undoBuff(1).SelectionLength = Me.SelectionLength
        End If

    End Sub

    ''' <summary>
    ''' Public and Shared, so calling it again rebuilds the lists for every instance.
    ''' </summary>
    Public Shared Sub InitCheckWords()

        _checkWords1 = New List(Of Regex)
        _checkWords2 = New List(Of Regex)
        _checkSeparator = New List(Of Regex)
        _checkStrings = New List(Of Regex)
        _checkComments = New List(Of Regex)

        ' IgnoreCase matches keywords in any case. ExplicitCapture keeps unnamed groups from
        ' capturing, so in the string and comment patterns the last group is the whole match.
        Dim ocp As RegexOptions = RegexOptions.IgnoreCase Or _
                                  RegexOptions.ExplicitCapture Or _
                                  RegexOptions.Compiled
        ' Singleline lets '.' cross line breaks, so block comments and strings can span several
        ' lines.
        Dim ocps As RegexOptions = ocp Or RegexOptions.Singleline
        ' Multiline makes $ match at each line end, so a "--" comment stops at the end of its
        ' line.
        Dim ocpm As RegexOptions = ocp Or RegexOptions.Multiline

        With _checkWords1
            For Each w As String In _
                New String() {"select", "from", "insert", "into", "values", _
                              "update", "delete", "where", "between", "order", _
                              "group", "by", "as", "index", "with", "and", "or", _
                              "not", "begin", "end", "try", "catch", "create", _
                              "alter", "table", "procedure", "function", _
                              "inner", "outer", "join", "left", "right", "on", _
                              "off", "over", "union", "in", "case", "when", _
                              "while", "if", "then", "else", "declare", _
                              "set", "return", "transaction", "commit", _
                              "rollback", "fetch", "for", "next", "open", _
                              "openxml", "exec", "close", "deallocate", _
                              "print", "raiserror", "nocount", "output", _
                              "xml", "money", "bit", "tinyint", "smallint", _
                              "int", "bigint", "nvarchar", "varchar", "char", _
                              "nchar", "text", "ntext", "float", "real", _
                              "numeric", "money", "decimal", "datetime", _
                              "timestamp", "binary", "varbinary", "image", _
                              "cursor"}
                ' Keywords go in one list and functions in the next. Each is colored by the list
                ' it is in, not by the word itself.
                AddCheckWord(_checkWords1, ocpm, w)
            Next
        End With
        With _checkWords2
            For Each w As String In _
                New String() {"error_message", "exists", "xact_state", _
                              "getdate", "min", "max", "sum", _
                              "sin", "cos", "tan", _
                              "asin", "acos", "atan", _
                              "cast", "convert", "ceiling", _
                              "row_number", "isnull"}
                AddCheckWord(_checkWords2, ocpm, w)
            Next
        End With
        With _checkSeparator
            ' Each separator character is its own one-character match.
            .Add(New Regex("[-+*/=().,<>;]", ocps))
        End With
        With _checkStrings
            ' Runs from a quote of either kind to the next quote of either kind. With no closing
            ' quote, the second branch runs to the end of the text.
            .Add(New Regex("(['""].*?['""])|(['""].*?$)", ocps))
        End With
        With _checkComments
            .Add(New Regex("(?:/\*.*?\*/)|(?:/\*.*?$)", ocps))
            ' Not used by the block pass in ChangeColorWords; _CheckArea runs it on the visible
            ' slice only.
            .Add(New Regex("--.*?$", ocpm))
        End With

        _isInit = True

    End Sub

    Private Shared Sub AddCheckWord(ByVal lst As List(Of Regex), _
                                    ByVal opt As RegexOptions, _
                                    ByVal word As String)

        Dim pat As String
        Dim r As Regex

        ' \b stops "in" from matching inside "inner" or "join". The group named '1' is the last
        ' group, and _AddMatch reads its position.
        pat = "\b(?'1'" & word & ")\b"
        r = New Regex(pat, opt)
        lst.Add(r)

    End Sub

    Private Overloads Sub _AddMatch(ByVal mat As Match, ByVal typ As _matchType)

        Dim m As New _matchInfo
        Dim x As Integer

        ' Takes the last group: the word group for keyword patterns, and the whole match for the
        ' others.
        x = mat.Groups.Count - 1
        m.Index = mat.Groups(x).Index
        m.Length = mat.Groups(x).Length
        m.Type = typ
        _matches.Add(m)

    End Sub

    Private Overloads Sub _AddMatch(ByVal mat As Match, _
                                    ByVal typ As _matchType, _
                                    ByVal ofst As Integer)

        Dim m As New _matchInfo
        Dim x As Integer

        x = mat.Groups.Count - 1
        ' ofst moves an index found in a substring back to its position in the full text; for
        ' example, a hit at 3 in a slice starting at 200 is stored as 203.
        m.Index = mat.Groups(x).Index + ofst
        m.Length = mat.Groups(x).Length
        m.Type = typ
        _matches.Add(m)

    End Sub

    ''' <summary>
    ''' Adds a span given by its ends; used by _CheckAddBlock for matches clipped to the range.
    ''' </summary>
    Private Overloads Sub _AddMatch(ByVal idxS As Integer, _
                                    ByVal idxE As Integer, _
                                    ByVal typ As _matchType)

        Dim m As New _matchInfo

        m.Index = idxS
        m.Length = idxE - idxS
        m.Type = typ
        _matches.Add(m)

    End Sub

    ''' <summary>
    ''' Sorts the matches, drops any match lying wholly inside the last match kept (such as a
    ''' keyword inside a string or comment), and clips the kept ones to [idxS, idxE]. Exact
    ''' duplicates also go, since the second copy lies inside the first.
    ''' </summary>
    Private Sub _CollectMatches(ByVal idxS As Integer, _
                                ByVal idxE As Integer)

        _matches.Sort(AddressOf _matchInfo.Compare)
        Dim removed As Boolean
        Dim i As Integer
        Dim m As _matchInfo
        Dim mo As _matchInfo = Nothing

        i = 0
        While _matches.Count > i
            removed = False
            m = _matches(i)
            If mo IsNot Nothing Then
                ' mo is updated only when a match is kept, so every later match is tested against
                ' the last kept span, not against a removed one.
                If mo.Index <= m.Index And _
                    m.Index + m.Length <= mo.Index + mo.Length Then
                    _matches.Remove(m)
                    ' Undoes the increment below, because Remove shifts the next item into
                    ' position i.
                    i -= 1
                    removed = True
                Else
                    mo = m
                End If
            Else
                mo = m
            End If
            If Not removed Then
                Dim rs As Integer = m.Index
                Dim re As Integer = m.Index + m.Length
                ' For example, with idxS = 100, a span from 80 to 150 becomes Index 100 and Length
                ' 50.
                If rs < idxS Then
                    m.Index = idxS
                    m.Length = re - idxS
                End If
                If re > idxE Then
                    m.Length = idxE - rs
                End If
            End If
            i += 1
        End While

    End Sub

    ''' <summary>
    ''' Clips matches found in the whole text to [idxS, idxE], so a comment or string that starts
    ''' above the visible area still colors the visible part. With range 100 to 200, a comment from
    ''' 80 to 150 is added as 100 to 150.
    ''' </summary>
    Private Sub _CheckAddBlock(ByVal idxS As Integer, _
                               ByVal idxE As Integer, _
                               ByVal mc As MatchCollection, _
                               ByVal typ As _matchType)

        For Each mat As Match In mc
            Dim rs As Integer = mat.Index
            Dim re As Integer = mat.Index + mat.Length
            ' Spans that end at or before idxS are skipped.
            If re > idxS Then
                If idxS <= rs And re <= idxE Then
                    _AddMatch(mat, typ)
                End If
                ' A span starting inside the range and running past it is cut at idxE.
                If idxS <= rs And rs <= idxE And idxE < re Then
                    _AddMatch(rs, idxE, typ)
                End If
                If rs < idxS And idxS <= re And re <= idxE Then
                    _AddMatch(idxS, re, typ)
                End If
            End If
            ' Matches arrive in text order, so once one starts past idxE no later one can overlap.
            If rs > idxE Then
                Exit For
            End If
            ' A span that covers the whole range is added as the whole range and ends the loop.
            ' Edge cases can also satisfy an earlier branch, and _CollectMatches drops the copy.
            If rs <= idxS And idxS <= re And rs <= idxE And idxE <= re Then
                _AddMatch(idxS, idxE, typ)
                Exit For
            End If
        Next mat

    End Sub

    ''' <summary>
    ''' Matches keywords, functions, separators and "--" comments in the visible slice txt, adding
    ''' ofst to each index. These can't span the edge of the range the way block comments and
    ''' strings can.
    ''' </summary>
    Private Sub _CheckArea(ByVal txt As String, ByVal ofst As Integer)

        Dim mc As MatchCollection
        For Each rx As Regex In _checkWords1
            mc = rx.Matches(txt)
            For Each mat As Match In mc
                _AddMatch(mat, _matchType.Word1, ofst)
            Next mat
        Next rx
        For Each rx As Regex In _checkWords2
            mc = rx.Matches(txt)
            For Each mat As Match In mc
                _AddMatch(mat, _matchType.Word2, ofst)
            Next mat
        Next rx
        For Each rx As Regex In _checkSeparator
            mc = rx.Matches(txt)
            For Each mat As Match In mc
                _AddMatch(mat, _matchType.Separator, ofst)
            Next mat
        Next rx
        mc = _checkComments(1).Matches(txt)
        For Each mat As Match In mc
            _AddMatch(mat, _matchType.Comment, ofst)
        Next mat

    End Sub

    ''' <summary>
    ''' Copies cf to unmanaged memory, sends it with SCF_SELECTION so it applies only to the current
    ''' selection, then frees the memory in the Finally block. It returns whether the control
    ''' accepted it.
    ''' </summary>
    Private Function SetCharFormat(ByVal cf As CHARFORMAT) As Boolean

        Dim p As IntPtr = Nothing
        SetCharFormat = False

        Try
            p = Marshal.AllocHGlobal(Marshal.SizeOf(cf))
            Marshal.StructureToPtr(cf, p, True)

            Const SCF_SELECTION As Integer = &H1
            Dim hnd As New HandleRef(Me, Me.Handle)
            SetCharFormat = CBool(SendMessage(hnd.Handle, _
                                              1092, _
                                              SCF_SELECTION, _
                                              CType(p, Integer)))
        Finally
            Marshal.DestroyStructure(p, cf.GetType())
            Marshal.FreeHGlobal(p)
        End Try

    End Function

    ''' <summary>
    ''' Sends an empty structure with cbSize set, reads back what the control filled in, and frees
    ''' the memory.
    ''' </summary>
    Private Function GetCharFormat() As CHARFORMAT

        Dim p As IntPtr = Nothing
        GetCharFormat = New CHARFORMAT

        Try
            GetCharFormat.cbSize = 60
            p = Marshal.AllocHGlobal(Marshal.SizeOf(GetCharFormat))
            Marshal.StructureToPtr(GetCharFormat, p, True)

            Dim hnd As New HandleRef(Me, Me.Handle)
            SendMessage(hnd.Handle, 1082, 0, CType(p, Integer))
            GetCharFormat = CType(Marshal.PtrToStructure(p, _
                                  GetCharFormat.GetType()), CHARFORMAT)
        Finally
            Marshal.DestroyStructure(p, GetCharFormat.GetType())
            Marshal.FreeHGlobal(p)
        End Try

    End Function

    ''' <summary>
    ''' Keeps the scroll position between GetScrollPos and SetScrollPos, so recoloring can restore
    ''' the view.
    ''' </summary>
    Private _scrPos As Point
    Private Sub GetScrollPos()

        Dim p As IntPtr = Nothing
        Dim pt As New _POINT

        Try
            p = Marshal.AllocHGlobal(Marshal.SizeOf(pt))
            Marshal.StructureToPtr(pt, p, True)
            Dim hnd As New HandleRef(Me, Me.Handle)
            SendMessage(hnd.Handle, 1245, 0, CType(p, Integer))
            pt = CType(Marshal.PtrToStructure(p, _
                       pt.GetType()), _POINT)
            _scrPos.X = pt.x
            _scrPos.Y = pt.y
        Finally
            Marshal.DestroyStructure(p, pt.GetType())
            Marshal.FreeHGlobal(p)
        End Try

    End Sub

    Private Sub SetScrollPos()

        Dim pt As New _POINT
        Dim p As IntPtr = Nothing

        Try
            pt.x = _scrPos.X
            pt.y = _scrPos.Y
            p = Marshal.AllocHGlobal(Marshal.SizeOf(pt))
            Marshal.StructureToPtr(pt, p, True)
            Dim hnd As New HandleRef(Me, Me.Handle)
            SendMessage(hnd.Handle, 1246, 0, CType(p, Integer))
        Finally
            Marshal.DestroyStructure(p, pt.GetType())
            Marshal.FreeHGlobal(p)
        End Try

    End Sub

    ''' <summary>
    ''' Paints every match in _matches in order by selecting it and sending a format with its color.
    ''' Selection, scroll position and screen updates are restored in Finally even if a step throws.
    ''' </summary>
    Private Sub _SetColorMatches(ByVal flg As Boolean, _
                                 ByVal idxS As Integer, _
                                 ByVal idxE As Integer)

        Dim os, ol As Integer
        Dim clr As Color

        Try
            ' The caret and selection are saved so the user's selection survives the selection
            ' changes used for painting.
            os = Me.SelectionStart
            ol = Me.SelectionLength
            Me.GetScrollPos()
            Dim hnd As New HandleRef(Me, Me.Handle)
            ' Locks screen updates so the many selection changes below are not drawn one by one.
            LockWindowUpdate(hnd.Handle)

            ' With flg set, painting starts from idxS, so the text before the first match, or the
            ' whole range when nothing matches, is reset too.
            Dim clast As Integer = If(flg, idxS, -1)
            Dim normc As Integer = ColorTranslator.ToWin32(Me.ForeColor)
            Dim cf As CHARFORMAT = Me.GetCharFormat()
            ' Clears all effects, so painting removes bold or italic from the text it touches.
            cf.dwEffects = 0
            For Each mi As _matchInfo In _matches
                Select Case mi.Type
                    Case _matchType.Word1
                        clr = _words1Color
                    Case _matchType.Word2
                        clr = _words2Color
                    Case _matchType.Separator
                        clr = _separatorColor
                    Case _matchType.Comment
                        clr = _commentsColor
                    Case _matchType.String
                        clr = _stringsColor
                End Select
                ' With flg set, the gap since the previous span is reset to ForeColor. For
                ' example, with idxS 0, idxE 50 and spans 5 to 11 and 20 to 24, it resets 0 to 5
                ' and 11 to 20, and the tail step resets 24 to 50.
                If flg AndAlso clast > -1 AndAlso clast < mi.Index Then
                    Me.SelectionStart = clast
                    Me.SelectionLength = mi.Index - clast
                    cf.crTextColor = normc
                    Me.SetCharFormat(cf)
                End If
                Me.SelectionStart = mi.Index
                Me.SelectionLength = mi.Length
                cf.crTextColor = ColorTranslator.ToWin32(clr)
                Me.SetCharFormat(cf)
                clast = mi.Index + mi.Length
            Next mi
            ' Resets the tail after the last match up to idxE, whatever flg is. It runs only when
            ' a match was painted, or with flg set.
            If clast > -1 AndAlso clast < idxE Then
                Me.SelectionStart = clast
                Me.SelectionLength = idxE - clast
                cf.crTextColor = normc
                Me.SetCharFormat(cf)
            End If

        Finally
            ' Length is zeroed before Start is set, so moving the start does not stretch an old
            ' selection.
            Me.SelectionLength = 0
            Me.SelectionStart = os
            Me.SelectionLength = ol
            Me.SetScrollPos()
            LockWindowUpdate(Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Recolors [idxS, idxE] of txt. Block comments and strings are matched against the whole text
    ''' to find spans opened above the range, the rest against the slice only. flg decides whether
    ''' text between matches is reset to ForeColor.
    ''' </summary>
    Private Sub ChangeColorWords(ByVal idxS As Integer, _
                                 ByVal idxE As Integer, _
                                 ByVal txt As String, _
                                 ByVal flg As Boolean)

        Dim mc As MatchCollection
        Dim rg As Regex

        ' Caps the slice length at the text length.
        Dim ln As Integer = idxE - idxS
        If txt.Length < ln Then ln = txt.Length
        Dim ctxt As String = txt.Substring(idxS, ln)
        _matches.Clear()
        rg = _checkComments(0)
        mc = rg.Matches(txt)
        _CheckAddBlock(idxS, idxE, mc, _matchType.Comment)
        rg = _checkStrings(0)
        mc = rg.Matches(txt)
        _CheckAddBlock(idxS, idxE, mc, _matchType.String)

        _CheckArea(ctxt, idxS)

        ' Sorting and pruning must come before painting: _SetColorMatches assumes ascending,
        ' mostly non-overlapping spans.
        _CollectMatches(idxS, idxE)
        _SetColorMatches(flg, idxS, idxE)

        ' Clears the control's own undo list, so it holds no formatting steps from painting.
        Me.ClearUndo()

    End Sub

    ''' <summary>
    ''' Finds the visible character range and recolors only what is needed: everything on _redraw or
    ''' a text change, only the newly shown part after a scroll, and nothing when the new range lies
    ''' inside the old one.
    ''' </summary>
    Private Sub WordCheckBeforePaint()

        Dim rs, re As Integer
        Dim eq As Boolean
        Dim cp, cv As Point
        Dim ar As Rectangle = Me.ClientRectangle
        cp = ar.Location
        ' The client size used as a point is the bottom-right corner of the client area.
        cv = New Point(Me.ClientRectangle.Size)
        Dim ctxt As String = MyBase.Text
        ' Per-instance Statics remember the last range and text that were colored.
        Static checkLastStart As Integer = -1
        Static checkLastEnd As Integer = -1
        Static checkLastText As String = ""
        ' rs is the character at the top-left of the client area, and re is one past the character
        ' at the bottom-right. For a point past the end of the text Mono gives the text's length,
        ' where Windows gives its last character, so re stops at the end of the text.
        rs = Me.GetCharIndexFromPosition(cp)
        re = Math.Min(Me.GetCharIndexFromPosition(cv) + 1, ctxt.Length)

        If _redraw Then
            ChangeColorWords(rs, re, ctxt, True)
            checkLastStart = rs
            checkLastEnd = re
            checkLastText = ctxt
            _redraw = False
        Else
            If checkLastStart <> rs OrElse _
               checkLastEnd <> re OrElse _
               checkLastText <> ctxt Then
                eq = False
                Dim f, t As Integer
                f = rs : t = re
                ' Text unchanged means a scroll. For example, last 0 to 400 and now 200 to 600
                ' gives f = 400, so only 400 to 600 is recolored. Scrolling up cuts t to the old
                ' start instead.
                If checkLastText = ctxt Then
                    If rs < checkLastEnd And checkLastEnd < re Then
                        f = checkLastEnd
                    End If
                    If rs < checkLastStart And checkLastStart < re Then
                        t = checkLastStart
                    End If
                    ' The new range lies inside the old one, so it is already colored. The
                    ' remembered range is left unchanged here.
                    If checkLastStart <= rs And rs <= checkLastEnd And _
                       checkLastStart <= re And re <= checkLastEnd Then
                        Exit Sub
                    End If
                Else
                    ' The text changed, so the whole visible range is recolored with gaps reset,
                    ' clearing old colors from edited text.
                    eq = True
                End If
                ChangeColorWords(f, t, ctxt, eq)
                checkLastStart = rs
                checkLastEnd = re
                checkLastText = ctxt
            End If
        End If

    End Sub

#End Region

    ''' <summary>
    ''' Inserts only the clipboard's Unicode text, replacing the selection, so rich formatting from
    ''' the clipboard is never pasted. Without Unicode text it does nothing.
    ''' </summary>
    Private Sub PasteText()

        Dim itx As IDataObject = Clipboard.GetDataObject()
        Dim ttx As String

        If (itx.GetDataPresent(DataFormats.UnicodeText)) Then
            Try
                Dim hnd As New HandleRef(Me, Me.Handle)
                LockWindowUpdate(hnd.Handle)
                ttx = CType(itx.GetData(DataFormats.UnicodeText), String)
                Me.SelectedText = ttx
            Finally
                LockWindowUpdate(Nothing)
            End Try
        End If

    End Sub

    Private Sub UndoText()

        _undoBusy = True
        Me.Text = _undoBuff(0).Text
        ' Zeroes the length first, so setting the start does not extend a leftover selection.
        Me.SelectionLength = 0
        Me.SelectionStart = _undoBuff(0).SelectionStart
        Me.SelectionLength = _undoBuff(0).SelectionLength
        ' The restored text has lost its colors, so the next paint recolors the visible range in
        ' full.
        _redraw = True
        _undoBusy = False

    End Sub

    ''' <summary>
    ''' Runs the recoloring before each paint, and handles paste and undo here instead of in the
    ''' base control.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)

        ' True during a resize or move loop, so no recoloring happens until it ends.
        Static dosize As Boolean = False
        Const WM_ENTERSIZEMOVE As Int32 = &H10D
        Const WM_EXITSIZEMOVE As Int32 = &H10E

        Dim flg As Boolean = True

        Select Case m.Msg
            Case WM_ENTERSIZEMOVE
                dosize = True
            Case WM_EXITSIZEMOVE
                dosize = False
            Case 15 ' WM_PAINT
                ' Painting changes the selection, which can bring another paint message; this flag
                ' skips recoloring while one pass is already running.
                Static ispaint As Boolean = False
                If Not dosize AndAlso Not ispaint Then
                    ispaint = True
                    WordCheckBeforePaint()
                    ispaint = False
                End If
            Case 770 ' WM_PASTE
                PasteText()
                ' Not passed to the base, so the native paste does not insert the text a second
                ' time.
                flg = False
            Case 772 ' WM_UNDO
                UndoText()
                flg = False
        End Select
        ' Paint and every other message still reach the base, so the control draws after the
        ' colors are set.
        If flg Then MyBase.WndProc(m)

    End Sub

End Class
