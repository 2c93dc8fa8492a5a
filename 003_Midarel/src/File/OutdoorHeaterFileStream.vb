' Decodes a binary outdoor heater report into OutdoorHeaterEntity items of a ReportCollection. It
' follows the same scheme as the other report readers: an 8-byte start/final date header only for
' monthly files, then fixed-size records read to the end of the stream. Each record, parsed by
' Read(entity, length), is a group number byte followed by six counters, three "In" and three
' "Out". The counters are 2 bytes wide in daily files and 4 bytes wide in monthly ones.
Imports System.IO
Imports PSC.Framework.Device
Imports Midarel.Entity
Imports PSC.Framework
Imports PSC.Framework.File

Namespace File
    ''' <summary>
    ''' 室外热泵(日报、月报)
    ''' </summary>
    Public Class OutdoorHeaterFileStream
        Inherits AbstractFileStream

#Region "构造函数"
        ''' <summary>
        ''' 构造函数
        ''' </summary>
        Public Sub New(ByVal path As String)
            MyBase.New(path)
        End Sub

        ''' <summary>
        ''' 构造函数
        ''' </summary>
        Public Sub New(ByVal path As String, ByVal mode As System.IO.FileMode)
            MyBase.New(path, mode)
        End Sub

        ''' <summary>
        ''' 构造函数
        ''' </summary>
        Public Sub New(ByVal path As String, ByVal mode As System.IO.FileMode, ByVal access As System.IO.FileAccess)
            MyBase.New(path, mode, access)
        End Sub

        ''' <summary>
        ''' 构造函数
        ''' </summary>
        Public Sub New(ByVal path As String, ByVal mode As System.IO.FileMode, ByVal access As System.IO.FileAccess, ByVal share As System.IO.FileShare)
            MyBase.New(path, mode, access, share)
        End Sub

        ''' <summary>
        ''' 构造函数
        ''' </summary>
        Public Sub New(ByVal path As String, ByVal mode As System.IO.FileMode, ByVal access As System.IO.FileAccess, ByVal share As System.IO.FileShare, ByVal bufferSize As Integer)
            MyBase.New(path, mode, access, share, bufferSize)
        End Sub

        ''' <summary>
        ''' 构造函数
        ''' </summary>
        Public Sub New(ByVal path As String, ByVal mode As System.IO.FileMode, ByVal access As System.IO.FileAccess, ByVal share As System.IO.FileShare, ByVal bufferSize As Integer, ByVal options As System.IO.FileOptions)
            MyBase.New(path, mode, access, share, bufferSize, options)
        End Sub

        Public Sub New(ByVal stream As Stream)
            MyBase.New(stream)
        End Sub

#End Region

#Region "方法"
        ''' <summary>
        ''' 读文件
        ''' </summary>
        Public Overrides Function Read(ByVal collection As ReportCollection) As Integer
            Dim position As Integer = 0

            ' Header layout matches the operation report, each year low byte first: bin(0)=5 and
            ' bin(1)=1 give 1*256+5=261.
            If Me.ReportType = ReportType.Monthly Then
                Dim bin(7) As Byte
                position += Me.Read(bin)

                collection.StartYear = bin(1) * 256 + bin(0)
                collection.StartMonth = bin(2)
                collection.StartDay = bin(3)

                collection.FinalYear = bin(5) * 256 + bin(4)
                collection.FinalMonth = bin(6)
                collection.FinalDay = bin(7)
            End If

            ' With no record count in the file, reading stops only when Position reaches Length.
            While Me.Length > Me.Position
                Dim item As New OutdoorHeaterEntity
                item.ReportType = Me.ReportType

                ' 13 = 1 group byte + 6 counters × 2 bytes; 25 = 1 + 6 × 4. Any type other than
                ' Daily takes 25.
                If ReportType = ReportType.Daily Then
                    position += Me.Read(item, 13)
                Else
                    position += Me.Read(item, 25)
                End If

                collection.Items.Add(item)
            End While

            Return position
        End Function

        ''' <summary>
        ''' 读文件
        ''' </summary>
        Public Overloads Function Read(ByVal entity As OutdoorHeaterEntity, ByVal length As Integer) As Integer
            Dim position As Integer = 0

            Dim bin() As Byte
            ' Allocates exactly length bytes; any the read leaves unfilled remain zero.
            ReDim bin(length - 1)
            position = Me.Read(bin, 0, bin.Length)
            ' There is no tenant byte in this layout, so the counters start at offset 1 instead of
            ' 2.
            entity.GroupNo = bin(0)
            If Me.ReportType = ReportType.Daily Then
                ' Daily: 2-byte Intel-order counters at offsets 1, 3, 5 ("In") and 7, 9, 11
                ' ("Out"), the last ending at byte 13.
                entity.InElectricityHours1 = entity.GetValue(bin, 1, 2, ByteOrders.Intel)
                entity.InElectricityHours2 = entity.GetValue(bin, 3, 2, ByteOrders.Intel)
                entity.InElectricityHours3 = entity.GetValue(bin, 5, 2, ByteOrders.Intel)

                entity.OutElectricityHours1 = entity.GetValue(bin, 7, 2, ByteOrders.Intel)
                entity.OutElectricityHours2 = entity.GetValue(bin, 9, 2, ByteOrders.Intel)
                entity.OutElectricityHours3 = entity.GetValue(bin, 11, 2, ByteOrders.Intel)

            ElseIf Me.ReportType = ReportType.Monthly Then
                ' Monthly: 4-byte counters at 1, 5, 9 and 13, 17, 21; the last ends at byte 25.
                entity.InElectricityHours1 = entity.GetValue(bin, 1, 4, ByteOrders.Intel)
                entity.InElectricityHours2 = entity.GetValue(bin, 5, 4, ByteOrders.Intel)
                entity.InElectricityHours3 = entity.GetValue(bin, 9, 4, ByteOrders.Intel)

                entity.OutElectricityHours1 = entity.GetValue(bin, 13, 4, ByteOrders.Intel)
                entity.OutElectricityHours2 = entity.GetValue(bin, 17, 4, ByteOrders.Intel)
                entity.OutElectricityHours3 = entity.GetValue(bin, 21, 4, ByteOrders.Intel)
            End If

            ' Returns the byte count of this single record read.
            Return position
        End Function
#End Region

    End Class

End Namespace
