' Stand-in for the ExcelDataReader 2.x names (namespace Excel) that one reader of registration forms uses.
' It hands every call on to ExcelDataReader 3.6.0. It lives in ElteLix.Excel, so the files that alias
' "Excel" to the Office interop keep their alias.
Imports System.IO

Namespace Excel

    Public Class IExcelDataReader
        Implements IDisposable

        Private ReadOnly _reader As Global.ExcelDataReader.IExcelDataReader

        Friend Sub New(reader As Global.ExcelDataReader.IExcelDataReader)
            _reader = reader
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return _reader.Name
            End Get
        End Property

        Public Function Read() As Boolean
            Return _reader.Read()
        End Function

        Public Function GetValue(i As Integer) As Object
            Return _reader.GetValue(i)
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            _reader.Dispose()
        End Sub
    End Class

    Public NotInheritable Class ExcelReaderFactory
        Public Shared Function CreateBinaryReader(fileStream As Stream) As IExcelDataReader
            Return New IExcelDataReader(Global.ExcelDataReader.ExcelReaderFactory.CreateBinaryReader(fileStream))
        End Function
    End Class

End Namespace
