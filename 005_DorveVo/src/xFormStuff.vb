' Checks text box values as numbers and reorders combo box items so that labels mixing letters and
' numbers can be ordered with their numbers right-aligned. SortComboBoxLabels pads each label with
' AlignLabel, which splits it into number and letter runs through GetSubString. It adds the padded
' copies to a second combo box, then refills the first box with the original labels in the order
' the second one holds them.
Option Explicit On
Imports System.Windows.Forms
Imports MSFlexGridLib
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports ZENLELIXForm

Public Class xFormStuff
    Public Shared Sub ToolTipComboBox(ByRef MyForm As Form, ByRef cboBox As ComboBox)

    End Sub
    Public Shared Function CheckNum(ByRef txt As TextBox, Optional ByRef NoMessages As Boolean = False) As Boolean
        Dim msg As String
        ' The application's callback decides validity; on failure focus returns to the box even
        ' when NoMessages hides the message.
        If xApplication.CallBackObject.CheckNum(txt.Text, True) = True Then
            CheckNum = True
        Else
            CheckNum = False
            msg = txt.Text + " is an illegal value!"
            If NoMessages = False Then xGlobal.PgmMsgBox(msg, MsgBoxStyle.Exclamation)
            txt.Focus()
        End If
    End Function

    Public Shared Sub SortComboBoxLabels(ByRef cboBox As ComboBox, ByRef cboSort As ComboBox)
        cboSort.Items.Clear()
        Dim i As Short, ix As Integer, st As String, t As Integer
        Dim MaxLen As Integer, tmpstr As String
        Dim labels() As String
        ' labels is filled from slot 1, and each cboSort item carries its label's slot as item
        ' data, which maps it back to the unpadded text.
        ReDim labels(cboBox.Items.Count())
        tmpstr = ""
        ' The selected text is saved before the list is cleared and matched again at the end;
        ' items are trimmed below, so the trimmed value is what must match.
        If cboBox.SelectedIndex <> -1 Then tmpstr = Trim(GetItemString((cboBox), cboBox.SelectedIndex))
        MaxLen = 0
        For i = 0 To cboBox.Items.Count - 1
            st = GetItemString((cboBox), i)
            st = Trim(st)
            labels(i + 1) = st
            ix = Len(st)
            If MaxLen < ix Then MaxLen = ix
        Next i

        For i = 0 To cboBox.Items.Count - 1
            ' Every number run after the first is padded to MaxLen, the longest trimmed label, so
            ' the order that cboSort keeps its items in decides the new order of cboBox.
            t = cboSort.Items.Add(AlignLabel(labels(i + 1), MaxLen))
            Call SetItemData((cboSort), t, i + 1)
        Next i

        cboBox.Items.Clear()

        For i = 0 To cboSort.Items.Count - 1
            ix = GetItemData((cboSort), i)
            cboBox.Items.Add(labels(ix))
        Next i

        If tmpstr <> "" Then
            For i = 0 To cboBox.Items.Count - 1
                If tmpstr = GetItemString((cboBox), i) Then
                    cboBox.SelectedIndex = i
                    Exit For
                End If
            Next i
        End If

    End Sub

    ''' <summary>
    ''' With Max 3, "B2" becomes "B  2" and "B12" becomes "B 12   ". The first number run is copied
    ''' as is, each later one is right-aligned in Max characters, and unused number slots add Max
    ''' spaces each.
    ''' </summary>
    Public Shared Function AlignLabel(ByRef s As String, ByRef Max As Integer) As String
        Dim strtmp As String
        Dim tail() As String
        Dim head() As String

        Dim i As Short, j As Short, l As Short
        '
        l = CShort(Len(s))

        Call xGlobal.Memory1Char(head, l, False)
        Call xGlobal.Memory1Char(tail, l, False)

        For i = 1 To l
            head(i) = Space(Max)
        Next i
        j = 1
        If l > 0 Then head(1) = GetSubString(s, j, l, "I")
        For i = 2 To l
            ' j moves past the previous number run's unpadded length and then past the letter run,
            ' landing on the next number run; once j passes l, GetSubString returns "".
            j = j + Len(Trim(head(i - 1)))
            tail(i - 1) = GetSubString(s, j, l, "A")
            j = j + Len(tail(i - 1))
            head(i) = RSet(GetSubString(s, j, l, "I"), Len(head(i)))
        Next i

        strtmp = ""
        For i = 1 To l
            strtmp = strtmp & head(i) & tail(i)
        Next i

        If strtmp = "" Then
            strtmp = s
        End If


        ReDim head(1)
        ReDim tail(1)
        AlignLabel = strtmp
    End Function
    ''' <summary>
    ''' Kind "I" counts ASCII digits, '.', '-' and '/'; other kinds count non-digits, and because of
    ''' the Or also '.', '-' and '/'. Counting stops at the first rejected character, and "" comes
    ''' back when none qualify or n1 exceeds n2.
    ''' </summary>
    Public Shared Function GetSubString(ByRef s As String, ByRef n1 As Short, ByRef n2 As Short, ByRef kind As String) As String
        Dim test As Short
        Dim ntmp As Short
        Dim i As Short
        ntmp = 0
        For i = n1 To n2
            test = Asc(Mid(UCase(s), i, 1))
            If kind = "A" Then
                If Not (test >= 48 And test <= 57) Or (test = 46 Or test = 45 Or test = 47) Then
                    ntmp = ntmp + 1
                Else
                    Exit For
                End If
            Else
                If (test >= 48 And test <= 57) Or (test = 46 Or test = 45 Or test = 47) Then
                    ntmp = ntmp + 1
                Else
                    Exit For
                End If
            End If
        Next i
        If ntmp = 0 Then
            GetSubString = ""
        Else
            GetSubString = Mid(s, n1, ntmp)
        End If
    End Function

    Public Shared Sub ToolTipFlexGrid(ByRef MyForm As Form, ByRef flxGrid As MSFlexGrid)

    End Sub

End Class
