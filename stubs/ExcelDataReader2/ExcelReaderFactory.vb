' Stand-in for the ExcelDataReader 2.x calls of Common.lanneRio (Excel.ExcelToDataSet):
' ExcelReaderFactory.CreateBinaryReader/CreateOpenXmlReader, IsFirstRowAsColumnNames,
' AsDataSet and Close. The reading is handed on to the served ExcelDataReader 3.6.0.
Imports System
Imports System.Data
Imports System.IO

Namespace Excel
    Public Interface IExcelDataReader
        Property IsFirstRowAsColumnNames As Boolean
        Function AsDataSet() As DataSet
        Sub Close()
    End Interface

    Public Class ExcelReaderFactory
        Public Shared Function CreateBinaryReader(stream As Stream) As IExcelDataReader
            Return New SheetReader(ExcelDataReader.ExcelReaderFactory.CreateBinaryReader(stream))
        End Function
        Public Shared Function CreateOpenXmlReader(stream As Stream) As IExcelDataReader
            Return New SheetReader(ExcelDataReader.ExcelReaderFactory.CreateOpenXmlReader(stream))
        End Function
    End Class

    ''' <summary>Each sheet becomes a DataTable named after it; empty cells are DBNull.</summary>
    Friend Class SheetReader
        Implements IExcelDataReader
        Private ReadOnly reader As ExcelDataReader.IExcelDataReader
        Public Property IsFirstRowAsColumnNames As Boolean Implements IExcelDataReader.IsFirstRowAsColumnNames

        Public Sub New(reader As ExcelDataReader.IExcelDataReader)
            Me.reader = reader
        End Sub

        Public Function AsDataSet() As DataSet Implements IExcelDataReader.AsDataSet
            Dim result As New DataSet()
            Do
                Dim table As New DataTable(reader.Name)
                Dim first As Boolean = True
                While reader.Read()
                    If first AndAlso IsFirstRowAsColumnNames Then
                        For c = 0 To reader.FieldCount - 1
                            Dim name As String = Convert.ToString(reader.GetValue(c))
                            If name = "" OrElse table.Columns.Contains(name) Then name = "Column" & c
                            table.Columns.Add(name, GetType(Object))
                        Next
                    Else
                        For c = table.Columns.Count To reader.FieldCount - 1
                            table.Columns.Add("Column" & c, GetType(Object))
                        Next
                        Dim values(reader.FieldCount - 1) As Object
                        For c = 0 To reader.FieldCount - 1
                            values(c) = If(reader.GetValue(c), DBNull.Value)
                        Next
                        table.Rows.Add(values)
                    End If
                    first = False
                End While
                result.Tables.Add(table)
            Loop While reader.NextResult()
            Return result
        End Function

        Public Sub Close() Implements IExcelDataReader.Close
            reader.Close()
        End Sub
    End Class
End Namespace
