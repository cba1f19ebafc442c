' Shared helpers for message boxes, numeric rounding and parsing, ArrayList set operations,
' WinForms combo, grid, tree and key-press handling, folder clearing and text re-indenting, plus
' one oil correlation class. Several helpers lean on each other: BindComboCell and MarkRowReadOnly
' set a combo cell's DisplayStyle to Nothing, which IsComboDisplayNothing then reads as the
' disabled state. FormatBlock splits text into lines and FormatLines dedents them in place before
' they are joined again. RestrictNumericKeyPress reads DecimalSeparator on each key, and
' DeleteDirectoryContents clears files through DeleteFiles before removing sub folders.
Imports System.Text.RegularExpressions
Imports VisualPVTCore

Namespace GeneralHelpers
Module GeneralUtilities
    Public Sub ShowInfo(ByVal msg As String)
        MsgBox(msg, vbInformation, Nothing)
    End Sub

    Public Sub ShowWarning(ByVal msg As String)
        MsgBox(msg, vbExclamation, Nothing)
    End Sub

    Public Sub ShowError(ByVal msg As String)
        MsgBox(msg, vbCritical, Nothing)
    End Sub

    ''' <summary>
    ''' Uses the same critical icon as ShowError.
    ''' </summary>
    Public Sub ShowCritical(ByVal msg As String)
        MsgBox(msg, vbCritical, Nothing)
    End Sub

    ''' <summary>
    ''' A Nothing argument raises NullReferenceException.
    ''' </summary>
    Public Function ToText(ByVal o As Object) As String
        Return o.ToString()
    End Function

    ''' <summary>
    ''' Clamps X into [Lower, Upper], assuming Lower &lt;= Upper. For example, (5, 1, 3) gives 3
    ''' and (0, 1, 3) gives 1.
    ''' </summary>
    Public Function MedianOfThree(ByVal X As Double, ByVal Lower As Double, ByVal Upper As Double) As Double
        If X <= Lower Then
            Return Lower
        ElseIf Upper <= X Then
            Return Upper
        Else
            Return X
        End If
    End Function

    Public Sub Swap(Of T)(ByRef x As T, ByRef y As T)
        Dim temp As T = x
        x = y
        y = temp
    End Sub

    ''' <summary>
    ''' Keeps the first occurrence of each item in its original order, testing membership with
    ''' ArrayList.Contains (Equals), so the cost grows with the square of the count.
    ''' </summary>
    Public Function Distinct(ByVal arrList As ArrayList) As ArrayList
        Dim noDupsArrList As New ArrayList()
        For Each str As Object In arrList
            If Not noDupsArrList.Contains(str) Then
                noDupsArrList.Add(str)
            End If
        Next
        Return noDupsArrList
    End Function


    ''' <summary>
    ''' Keeps items of arrList1 in their order that arrList2 contains; duplicates in arrList1 are
    ''' all kept.
    ''' </summary>
    Public Function Intersect(ByVal arrList1 As ArrayList, ByVal arrList2 As ArrayList) As ArrayList
        Dim listResult As New ArrayList()
        For Each str As Object In arrList1
            If arrList2.Contains(str) Then
                listResult.Add(str)
            End If
        Next
        Return listResult
    End Function

    'Hàm kiểm tra 2 array có bằng nhau hay ko
    Public Function ArraysEqual(ByRef array1 As Object(), ByRef array2 As Object()) As Boolean
        ' Arrays with the same bounds and no differing element, including two empty arrays, return
        ' True.
        If LBound(array1) <> LBound(array2) Then Return False
        If UBound(array1) <> UBound(array2) Then Return False
        For i As Integer = LBound(array1) To UBound(array1)
            ' The Object operands are compared with late binding, so the runtime types decide how
            ' <> behaves.
            If array1(i) <> array2(i) Then Return False
        Next
        Return True
    End Function

    ''' <summary>
    ''' Rounds to about five significant digits of the fractional part: 3.14159265 has fraction
    ''' 0.1416, Log10 about -0.85, so nDigits is 5 and the result is 3.14159; 0.000123456 gives
    ''' Log10 about -3.91, nDigits 8, result 0.00012346.
    ''' </summary>
    Public Function RoundSignificant(ByVal val As Double) 'chỉ dùng khi show kết quả
        Try
            If val = 0 Or (Double.IsNaN(val)) Or (Double.IsInfinity(val)) Then Return val
            Dim sign As Double = Math.Sign(val)
            ' The sign is taken off so the fraction and its logarithm are computed on a positive
            ' value, and it is put back on return.
            val *= sign 'giả định là dương
            Dim DeletedAfterDot As Double = val - Math.Truncate(val)
            If DeletedAfterDot = 0 Then Return sign * val
            ' CInt rounds to the nearest integer rather than truncating, so -0.85 becomes -1.
            Dim nDigits As Integer = 5 - CInt(Math.Log10(DeletedAfterDot)) - 1
            Return sign * Math.Round(val, Math.Min(nDigits, 10)) 'lấy giới hạn lớn nhất là làm tròn đến 10 chữ số
        Catch ex As Exception
            Return val
        End Try
    End Function

    Public Function RoundToTenPlaces(ByVal val As Double) 'dùng khi thực hiện công thức trung gian
        Return Math.Round(val, 10)
    End Function

    ''' <summary>
    ''' DataSource is set before SelectedItem so the selected value can be found in the bound list.
    ''' </summary>
    Public Sub BindComboBox(ByVal this As ComboBox, ByVal data() As Object, Optional ByVal selected As Object = Nothing)
        this.DataSource = data
        If Not selected Is Nothing Then this.SelectedItem = selected
    End Sub

    Public Sub BindComboCell(ByVal this As DataGridViewComboBoxCell, ByVal data As Object(), Optional ByVal selected As Object = Nothing)
        ' An empty list leaves the cell blank, with no drop-down and read-only, which
        ' IsComboDisplayNothing later reports as disabled.
        If Enumerable.Count(data) < 1 Then ' If The data Is null 
            this.Value = Nothing
            this.Items.Clear()
            this.DisplayStyle = DataGridViewComboBoxDisplayStyle.Nothing
            this.ReadOnly = True
            Return
        End If
        'recheck selected ?
        If selected Is Nothing Or String.IsNullOrEmpty(selected) Then selected = this.Value
        'recheck selected ?
        If Not data.Contains(selected) Then selected = data(0)

        ' By here, selected has fallen back to the cell's current value when missing, and then to
        ' the first item when it is not in data.
        this.DisplayStyle = DataGridViewComboBoxDisplayStyle.ComboBox
        this.Style.BackColor = Color.White
        ' Value is cleared before Items so the cell never holds a value that is missing from its
        ' item list.
        this.Value = Nothing
        this.Items.Clear()
        this.Items.AddRange(data)
        this.Value = selected
        this.ReadOnly = False
    End Sub

    Public Function IsComboDisplayNothing(ByVal this As DataGridViewCell) As Boolean
        If TypeOf this Is DataGridViewComboBoxCell Then
            Dim c = CType(this, DataGridViewComboBoxCell)
            If c.DisplayStyle = DataGridViewComboBoxDisplayStyle.Nothing Then
                Return True
            End If
        End If
        Return False
    End Function


    Public Function CapitalizeWords(ByVal str As String) As Object
        Dim m As Match
        Dim answer As String = ""
        ' Bracketed text is removed first, then runs of capitals or lowercase words ending at a
        ' capital, underscore, space, bracket, digit or end are joined: "oil_viscosity [cp]" gives
        ' "OilViscosity" and "gasRate2" gives "GasRate", since digits are dropped.
        m = Regex.Match(Regex.Replace(str, "\[(.*?)\]", ""), "([A-Z]+|[A-Z]?[a-z]+)(?=$|[A-Z]|_|\s|\[|\]|\d)") 'erase text [xyz]
        Do While m.Success
            answer = answer + CapitalizeFirst(m.Value)
            m = m.NextMatch
        Loop
        Return answer
    End Function

    Public Function CapitalizeFirst(ByVal str As String) As Object
        ' Mid tolerates an empty string, which returns an empty string.
        Return Mid(str, 1, 1).ToUpper & Mid(str, 2)
    End Function

    Public Function LowercaseFirst(ByVal str As String) As Object
        Return Mid(str, 1, 1).ToLower & Mid(str, 2)
    End Function


    Public Function CountChar(ByVal s As String, ByVal search As Char) As Integer
        Dim found As Integer = 0
        Dim c As Char
        For Each c In s
            If c = search Then found += 1
        Next
        Return found
    End Function

    ''' <summary>
    ''' Sets every descendant of tvw to blnState, but not tvw itself; recursive calls pass False so
    ''' the root update runs once, on the outermost call.
    ''' </summary>
    Public Sub SetNodeChecked(ByVal tvw As TreeNode, ByVal blnState As Boolean, Optional ByVal blnFirstNode As Boolean = True)
        'This sub will check all treenodes and child nodes
        Dim tnSearch As TreeNode
        Dim tnSearchChild As TreeNode
        'This for next loop checks all child nodes
        For Each tnSearch In tvw.Nodes
            tnSearch.Checked = blnState
            'If the node has child nodes, check them
            If tnSearch.Nodes.Count <> 0 Then
                SetNodeChecked(tnSearch, blnState, False)
            End If
        Next
        tnSearchChild = tvw
        If blnFirstNode = True Then
            'This do loop is used to traverse the treeview tree from a child node to the root node
            Do While tnSearchChild.Parent IsNot Nothing
                tnSearchChild = tnSearchChild.Parent
            Loop
            'The root node is checked when any of its child nodes is checked
            Dim blnAllSame As Boolean = False
            ' Stops at the first checked child, so blnAllSame ends True if any direct child of the
            ' root is checked and False if none are or the root has no children.
            For Each tnSearch In tnSearchChild.Nodes
                blnAllSame = tnSearch.Checked
                If blnAllSame = True Then
                    Exit For
                End If
            Next

            tnSearchChild.Checked = blnAllSame
        End If
    End Sub

    ''' <summary>
    ''' Numeric text is converted with the current culture, Nothing or an empty string gives 0, and
    ''' any other text throws.
    ''' </summary>
    Public Function ParseNumber(ByVal strEx As String) As Double
        If IsNumeric(strEx) Then
            Return CDbl(strEx)
        ElseIf String.IsNullOrEmpty(strEx) Then 'let chuyển luôn null thành 0 cho nó nhanh
            Return 0
        Else
            Throw New Exception(strEx & " is NaN")
        End If
    End Function

    ''' <summary>
    ''' The culture's separator string is converted to a Char, which keeps its first character.
    ''' </summary>
    Public ReadOnly Property DecimalSeparator() As Char
        Get
            'NumberDecimalSeparator
            Return Windows.Forms.Application.CurrentCulture.NumberFormat.NumberDecimalSeparator
        End Get
    End Property


    Public Sub RestrictNumericKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Select Case e.KeyChar
            Case DecimalSeparator
                With sender
                    ' An empty box gets a leading 0, with the caret placed after it, and the
                    ' separator follows it.
                    If String.IsNullOrEmpty(.Text) Then
                        ' Typing the separator into an empty box first writes "0" and moves the
                        ' caret to its end, so the key then yields "0" followed by the separator.
                        .Text = "0"
                        .SelectionStart = .Text.Length
                        e.Handled = False
                    Else
                        ' A second separator is rejected once the text already has one.
                        e.Handled = (.Text.IndexOf(DecimalSeparator) >= 0)
                    End If
                End With
            Case Else
                ' Only digits and control keys such as Backspace pass; signs and letters are
                ' blocked.
                e.Handled = Not (Char.IsDigit(e.KeyChar) Or Char.IsControl(e.KeyChar))
        End Select
    End Sub


    Public Sub RestrictIdentifierKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If Char.IsControl(e.KeyChar) Then Return
        ' A C# CodeDomProvider is created on every key press to test identifier validity.
        Dim myCodeProvider As System.CodeDom.Compiler.CodeDomProvider = System.CodeDom.Compiler.CodeDomProvider.CreateProvider("CSharp")
        ' The check treats the key as appended to the end of the current text, whatever the caret
        ' position.
        If Not myCodeProvider.IsValidIdentifier(sender.Text + e.KeyChar) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Only files directly in the folder that match the pattern are deleted; any failure propagates
    ''' to the caller.
    ''' </summary>
    Public Sub DeleteFiles(ByVal strFolderPath As String, ByVal strFileFilter As String)
        Dim dirInfo As New IO.DirectoryInfo(strFolderPath)
        Dim files = dirInfo.GetFiles(strFileFilter)
        Dim fi As IO.FileInfo
        For Each fi In files
            fi.Delete()
        Next
    End Sub


    ''' <summary>
    ''' Deletes every file and sub folder in strFolderPath, and keeps the folder itself.
    ''' </summary>
    Public Sub DeleteDirectoryContents(ByVal strFolderPath As String)
        DeleteFiles(strFolderPath, "*")
        For Each di As IO.DirectoryInfo In New IO.DirectoryInfo(strFolderPath).GetDirectories()
            di.Delete(True)
        Next
    End Sub

    ''' <summary>
    ''' The row stays editable apart from its combo cells, which lose their drop-down and become
    ''' read-only; check boxes are cleared.
    ''' </summary>
    Public Sub MarkRowReadOnly(ByVal row As DataGridViewRow)
        row.DefaultCellStyle.BackColor = Drawing.Color.Silver
        Dim cell As Object
        For Each cell In row.Cells
            If TypeOf (cell) Is DataGridViewComboBoxCell Then
                With CType(cell, DataGridViewComboBoxCell)
                    .DisplayStyle = DataGridViewComboBoxDisplayStyle.Nothing
                    .Style.BackColor = Drawing.Color.Silver
                    .ReadOnly = True
                End With
            ElseIf TypeOf (cell) Is DataGridViewCheckBoxCell Then
                cell.Value = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' Combo cells get their own colour because a cell style set by MarkRowReadOnly or
    ''' BindComboCell overrides the row's default style.
    ''' </summary>
    Public Sub HighlightRow(ByVal row As DataGridViewRow)
        row.DefaultCellStyle.BackColor = Drawing.Color.Gold
        For Each cell In row.Cells
            If TypeOf (cell) Is DataGridViewComboBoxCell Then
                Dim c As DataGridViewComboBoxCell = CType(cell, DataGridViewComboBoxCell)
                c.Style.BackColor = Drawing.Color.Gold
            End If
        Next
        row.ReadOnly = False
    End Sub

    Public Function FormatBlock(ByVal text As String, ByVal indent As String) As String
        ' Matches of the looked-up pattern become four spaces, the text is split on line feeds,
        ' and the lines are rejoined with the looked-up separator.
        Dim block As String = Regex.Replace(text, Localization.StringLookup.GetString(21928), Space(4))
        Dim lines As String() = block.Split(ControlChars.Lf)
        ' FormatLines rewrites the elements of lines, so the join below sees the re-indented
        ' lines.
        FormatLines(lines, indent)
        Return String.Join(Localization.StringLookup.GetString(21936), lines)
    End Function

    Public Sub FormatLines(ByRef lines As Object(), ByVal indent As String)
        ' Stays -1 until a non-blank line is seen; blank lines do not count toward the common
        ' indent.
        Dim minIndent As Integer = -1
        For Each line As String In lines
            If String.IsNullOrEmpty(line.Trim()) Then Continue For
            Dim lead As Integer = line.Length - line.TrimStart().Length
            If minIndent < 0 Then
                minIndent = lead
            Else
                minIndent = Math.Min(minIndent, lead)
            End If
        Next
        ' When every line is blank, nothing is removed.
        If minIndent < 0 Then minIndent = 0
        For i As Integer = LBound(lines) To UBound(lines)
            ' For example, "    a" and "      b" share 4 leading characters and become "a" and "
            ' b" before the indent is applied; lines shorter than the common indent are left
            ' unchanged.
            If minIndent <= lines(i).Length Then
                lines(i) = String.Format(Localization.StringLookup.GetString(21942), indent, lines(i).Remove(0, minIndent))
            End If
        Next
    End Sub

    ''' <summary>
    ''' A combo box shows DisplayText through ToString while ItemValue carries the underlying value.
    ''' </summary>
    Public Class ComboItem
        Public ItemValue As Object
        Public DisplayText As String

        Public Sub New(ByVal value As Object, ByVal text As String)
            ItemValue = value
            DisplayText = text
        End Sub

        Public Overrides Function ToString() As String
            Return DisplayText
        End Function
    End Class
End Module
End Namespace

Namespace VisualPVT

<Serializable()> _
Public Class OilViscosityBy : Inherits OilCorrelation
    Public Sub New()
        ' Registers the computed property and the five inputs it reads.
        MyBase.New(PVTEnum.PE4_viscositySaturated, "Viscosity by tests")
        Input(PVTEnum.Temperature)
        Input(PVTEnum.Po)
        Input(PVTEnum.ViscosityBy1_s_Ttes)
        Input(PVTEnum.ViscosityBy2_s_Ttes)
        Input(PVTEnum.ViscosityBy3s_Ttes)
    End Sub

    Protected Overrides Function DoEvaluate(ByRef data As Fluids) As Double
        ' Chooses one of three test values: Temperature 0.05 returns the first; Temperature 50
        ' with Po 100 returns the second; Temperature 150 with Po 100 returns the third.
        If data.Val(VisualPVTCore.PVTEnum.Temperature) <= 0.1 Then
            Return data.Val(VisualPVTCore.PVTEnum.ViscosityBy1_s_Ttes)
        ElseIf 0.1 < data.Val(VisualPVTCore.PVTEnum.Temperature) And data.Val(VisualPVTCore.PVTEnum.Temperature) < data.Val(VisualPVTCore.PVTEnum.Po) Then
            Return data.Val(VisualPVTCore.PVTEnum.ViscosityBy2_s_Ttes)
        Else
            Return data.Val(VisualPVTCore.PVTEnum.ViscosityBy3s_Ttes)
        End If
    End Function
End Class

End Namespace
