' Stands in for Microsoft.VisualBasic.Compatibility.VB6.Support (the VB6 support functions of the
' Microsoft.VisualBasic.Compatibility library), which Mono does not ship. Only the members the
' program calls: CopyArray, Format, PixelsToTwipsX, GetItemString, GetItemData, SetItemData.
Imports System.Drawing
Imports System.Windows.Forms

Namespace Microsoft.VisualBasic.Compatibility.VB6

    <Global.Microsoft.VisualBasic.CompilerServices.StandardModule()>
    Public NotInheritable Class Support

        Private Sub New()
        End Sub

        ' A copy of the array with its own elements (shallow copy, same bounds and type).
        Public Shared Function CopyArray(ByVal Source As Array) As Array
            If Source Is Nothing Then Return Nothing
            Return CType(Source.Clone(), Array)
        End Function

        ' VB6 Format: the .NET VB Format, except that a numeric style ending in "." keeps the
        ' trailing decimal point as VB6 did ("0." gives "2." where .NET gives "2").
        Public Shared Function Format(ByVal Expression As Object, Optional ByVal Style As String = "",
                                      Optional ByVal DayOfWeek As FirstDayOfWeek = FirstDayOfWeek.Sunday,
                                      Optional ByVal WeekOfYear As FirstWeekOfYear = FirstWeekOfYear.Jan1) As String
            Dim s As String = Strings.Format(Expression, Style)
            If Style IsNot Nothing AndAlso Style.Length > 1 AndAlso Style.EndsWith(".") AndAlso
               Style.Substring(0, Style.Length - 1).Trim("0"c, "#"c, ","c) = "" AndAlso
               Information.IsNumeric(Expression) AndAlso Not s.EndsWith(".") Then
                s &= "."
            End If
            Return s
        End Function

        ' Twips (1/1440 inch) for a length in screen pixels, at the desktop's pixels per inch.
        Public Shared Function PixelsToTwipsX(ByVal X As Double) As Double
            Using g As Graphics = Graphics.FromHwnd(IntPtr.Zero)
                Return X * 1440.0 / g.DpiX
            End Using
        End Function

        ' An item of a list that carries its VB6 ItemData along with it, so the number follows the
        ' item when a sorted list moves it. It shows as the item it wraps.
        Private NotInheritable Class ItemWithData
            Public ReadOnly Item As Object
            Public Data As Integer
            Public Sub New(ByVal item As Object, ByVal data As Integer)
                Me.Item = item
                Me.Data = data
            End Sub
            Public Overrides Function ToString() As String
                Return If(Item Is Nothing, "", Item.ToString())
            End Function
        End Class

        Private Shared Function ItemsOf(ByVal Control As Control) As IList
            If TypeOf Control Is ComboBox Then Return DirectCast(Control, ComboBox).Items
            If TypeOf Control Is ListBox Then Return DirectCast(Control, ListBox).Items
            Throw New ArgumentException("Control must be a ListBox or a ComboBox.", "Control")
        End Function

        ' The text of the item at Index, as the list shows it.
        Public Shared Function GetItemString(ByVal Control As Control, ByVal Index As Integer) As String
            Dim o As Object = ItemsOf(Control)(Index)
            If TypeOf o Is ItemWithData Then o = DirectCast(o, ItemWithData).Item
            If TypeOf Control Is ListControl Then Return DirectCast(Control, ListControl).GetItemText(o)
            Return If(o Is Nothing, "", o.ToString())
        End Function

        ' The ItemData number of the item at Index (0 when none was set).
        Public Shared Function GetItemData(ByVal Control As Control, ByVal Index As Integer) As Integer
            Dim o As Object = ItemsOf(Control)(Index)
            If TypeOf o Is ItemWithData Then Return DirectCast(o, ItemWithData).Data
            Return 0
        End Function

        ' Sets the ItemData number of the item at Index.
        Public Shared Sub SetItemData(ByVal Control As Control, ByVal Index As Integer, ByVal ItemData As Integer)
            Dim items As IList = ItemsOf(Control)
            Dim o As Object = items(Index)
            If TypeOf o Is ItemWithData Then
                DirectCast(o, ItemWithData).Data = ItemData
            Else
                items(Index) = New ItemWithData(o, ItemData)
            End If
        End Sub

    End Class

End Namespace
