' Stand-in for Microsoft Excel's interop assembly: there is no Excel and no COM on this machine.
' It holds only the members DBF2CVS calls, and opens a dBASE III file as Excel does: one sheet named
' after the file, the field names in row 1, then one row a record not marked deleted.
Imports System.Globalization
Imports System.IO

Public Class Application
    Public ReadOnly Workbooks As New Workbooks

    Public ReadOnly Property ActiveSheet As Object
        Get
            Return Workbooks.Active
        End Get
    End Property

    Public Sub Quit()
    End Sub
End Class

Public Class Workbooks
    Friend Active As Worksheet

    Public Function Open(ByVal Filename As String) As Workbook
        Dim Data() As Byte = File.ReadAllBytes(Filename)
        Dim HeaderLength As Integer = BitConverter.ToInt16(Data, 8)
        Dim RecordLength As Integer = BitConverter.ToInt16(Data, 10)
        Dim Names As New List(Of Object), Types As New List(Of Char), Lengths As New List(Of Integer)
        Dim Pos As Integer = 32
        While Data(Pos) <> &HD
            Names.Add(Text.Encoding.ASCII.GetString(Data, Pos, 11).TrimEnd(ChrW(0)))
            Types.Add(ChrW(Data(Pos + 11)))
            Lengths.Add(Data(Pos + 16))
            Pos += 32
        End While

        Dim Rows As New List(Of Object()) From {Names.ToArray()}
        For Record As Integer = 0 To BitConverter.ToInt32(Data, 4) - 1
            Pos = HeaderLength + Record * RecordLength
            If Data(Pos) = AscW("*"c) Then Continue For
            Pos += 1
            Dim Row(Names.Count - 1) As Object
            For Field As Integer = 0 To Names.Count - 1
                Dim Cell As String = Text.Encoding.Default.GetString(Data, Pos, Lengths(Field)).TrimEnd()
                Pos += Lengths(Field)
                If Cell.Trim() = "" Then Continue For
                Select Case Types(Field)
                    Case "N"c, "F"c
                        Row(Field) = Double.Parse(Cell, CultureInfo.InvariantCulture)
                    Case "D"c
                        Row(Field) = Date.ParseExact(Cell.Trim(), "yyyyMMdd", CultureInfo.InvariantCulture)
                    Case "L"c
                        If "TtYy".Contains(Cell.Trim()) Then Row(Field) = True
                        If "FfNn".Contains(Cell.Trim()) Then Row(Field) = False
                    Case Else
                        Row(Field) = Cell
                End Select
            Next
            Rows.Add(Row)
        Next

        Dim Name As String = Path.GetFileNameWithoutExtension(Filename)
        Active = New Worksheet(If(Name.Length > 31, Name.Substring(0, 31), Name), Rows)
        Return New Workbook(Active)
    End Function
End Class

Public Class Workbook
    Private ReadOnly Sheet As Worksheet

    Friend Sub New(ByVal Sheet As Worksheet)
        Me.Sheet = Sheet
    End Sub

    ''' <summary>
    ''' As in Excel, a name that no sheet has fails.
    ''' </summary>
    Public Function Sheets(ByVal Index As Object) As Worksheet
        If String.Compare(Index, Sheet.Name, True) <> 0 Then
            Throw New System.Runtime.InteropServices.COMException("Invalid index.", &H8002000B)
        End If
        Return Sheet
    End Function
End Class

Public Class Worksheet
    Friend ReadOnly Name As String
    Private ReadOnly Rows As List(Of Object())

    Friend Sub New(ByVal Name As String, ByVal Rows As List(Of Object()))
        Me.Name = Name
        Me.Rows = Rows
    End Sub

    ''' <summary>
    ''' Row and column start at 1; a cell past the data is empty.
    ''' </summary>
    Public Function Cells(ByVal RowIndex As Integer, ByVal ColumnIndex As Integer) As Range
        Dim Cell As New Range
        If RowIndex <= Rows.Count AndAlso ColumnIndex <= Rows(0).Length Then
            Cell.Value = Rows(RowIndex - 1)(ColumnIndex - 1)
        End If
        Return Cell
    End Function
End Class

Public Class Range
    Public Value As Object
End Class
