' Stand-in for Microsoft Excel and its interop assembly (a host program; there is no COM here):
' only the members that Form_IOF calls, reading and writing real .xls workbooks through NPOI.

Public Class Application

    Public Property Visible As Boolean

    Public ReadOnly Property Workbooks As New Workbooks

    Public Sub Quit()
    End Sub

End Class

Public Class Workbooks

    Public Function Open(ByVal Filename As String) As Workbook

        Using Plik As New IO.FileStream(Filename, IO.FileMode.Open, IO.FileAccess.Read)
            Return New Workbook(New HSSFWorkbook(Plik))
        End Using

    End Function

End Class

Public Class Workbook

    Private ReadOnly Skoroszyt As HSSFWorkbook

    Friend Sub New(ByVal Skoroszyt As HSSFWorkbook)
        Me.Skoroszyt = Skoroszyt
    End Sub

    ''' <summary>The worksheet at Index, counted from 1.</summary>
    Public ReadOnly Property Sheets(ByVal Index As Integer) As Worksheet
        Get
            Return New Worksheet(Skoroszyt.GetSheetAt(Index - 1))
        End Get
    End Property

    ''' <summary>With SaveChanges the workbook is saved as an .xls at Filename (an exception if it
    ''' can't be); without, nothing is saved.</summary>
    Public Sub Close(ByVal SaveChanges As Boolean, Optional ByVal Filename As String = "")

        If SaveChanges Then
            Using Plik As New IO.FileStream(Filename, IO.FileMode.Create)
                Skoroszyt.Write(Plik)
            End Using
        End If

    End Sub

End Class

Public Class Worksheet

    Private ReadOnly Arkusz As ISheet

    Friend Sub New(ByVal Arkusz As ISheet)
        Me.Arkusz = Arkusz
    End Sub

    ''' <summary>The cell at Row and Column, counted from 1: strings are kept as text and numbers
    ''' as numbers.</summary>
    Public WriteOnly Property Cells(ByVal Row As Integer, ByVal Column As Integer) As Object
        Set(ByVal value As Object)
            Dim Wiersz As IRow = If(Arkusz.GetRow(Row - 1), Arkusz.CreateRow(Row - 1))
            Dim Komorka As ICell = Wiersz.GetCell(Column - 1, MissingCellPolicy.CREATE_NULL_AS_BLANK)
            If TypeOf value Is String Then
                Komorka.SetCellValue(CStr(value))
            Else
                Komorka.SetCellValue(CDbl(value))
            End If
        End Set
    End Property

End Class
