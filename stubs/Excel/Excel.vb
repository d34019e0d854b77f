' Stands in for Microsoft Excel automation (Microsoft.Office.Interop.Excel): instead of driving Excel,
' Workbooks.Open reads the workbook file (.xlsx or .xls) through ExcelDataReader, and its worksheets
' give the cell values.
Imports System.IO
Imports System.Runtime.InteropServices
Imports ExcelDataReader

Public Class Application
    Public ReadOnly Property Workbooks As New Workbooks

    Public Sub Quit()
    End Sub
End Class

Public Class Workbooks
    Public Function Open(ByVal Filename As String) As Workbook
        Return New Workbook(Filename)
    End Function
End Class

Public Class Workbook
    Private ReadOnly Sheets As New Dictionary(Of String, Worksheet)(StringComparer.OrdinalIgnoreCase)

    Public Sub New(ByVal Filename As String)
        Using stream As FileStream = File.Open(Filename, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
            Using reader As IExcelDataReader = ExcelReaderFactory.CreateReader(stream)
                Do
                    Dim rows As New List(Of Object())
                    While reader.Read()
                        Dim row(reader.FieldCount - 1) As Object
                        For c As Integer = 0 To reader.FieldCount - 1
                            row(c) = reader.GetValue(c)
                        Next
                        rows.Add(row)
                    End While
                    Sheets(reader.Name) = New Worksheet(rows)
                Loop While reader.NextResult()
            End Using
        End Using
    End Sub

    ''' <summary>The worksheet of that name; like Excel, an unknown name throws.</summary>
    Public ReadOnly Property Worksheets(ByVal Index As String) As Worksheet
        Get
            If Not Sheets.ContainsKey(Index) Then Throw New COMException("Invalid index.", &H8002000B)
            Return Sheets(Index)
        End Get
    End Property

    Public Sub Close()
    End Sub
End Class

Public Class Worksheet
    Private ReadOnly Rows As List(Of Object())

    Friend Sub New(ByVal rows As List(Of Object()))
        Me.Rows = rows
    End Sub

    ''' <summary>The cell at 1-based row and column.</summary>
    Public ReadOnly Property Cells(ByVal RowIndex As Integer, ByVal ColumnIndex As Integer) As Range
        Get
            Dim value As Object = Nothing
            If RowIndex <= Rows.Count AndAlso ColumnIndex <= Rows(RowIndex - 1).Length Then value = Rows(RowIndex - 1)(ColumnIndex - 1)
            Return New Range(value)
        End Get
    End Property
End Class

Public Class Range
    ''' <summary>The cell's number or text; Nothing for an empty cell.</summary>
    Public ReadOnly Value As Object

    Friend Sub New(ByVal value As Object)
        Me.Value = value
    End Sub
End Class
