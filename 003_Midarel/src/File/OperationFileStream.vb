' Decodes a binary operation report into OperationEntity items of a ReportCollection, daily or
' monthly according to the inherited ReportType. Read(collection) takes an 8-byte start/final date
' header only for monthly files, then reads fixed-size records until the stream position reaches
' its length. It hands each record to Read(entity, length), which slices the bytes into fields.
' Daily records are 34 bytes with mostly 2-byte counters; monthly records are 50 bytes with every
' counter 4 bytes wide. The count returned is the sum of the byte counts the reads reported.
Imports System.IO
Imports PSC.Framework.Device
Imports Midarel.Entity
Imports PSC.Framework
Imports PSC.Framework.File

Namespace File

    ''' <summary>
    ''' 运行参数(日报、月报)
    ''' </summary>
    Public Class OperationFileStream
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
            ' Running total of the counts reported by every read below, header included, returned
            ' as the bytes consumed.
            Dim position As Integer = 0

            If ReportType = ReportType.Monthly Then
                ' Dim bin(7) gives 8 bytes: start year (2 bytes), month, day, then final year (2
                ' bytes), month, day; daily files carry no such header.
                Dim bin(7) As Byte
                position += Me.Read(bin)

                ' Years are stored low byte first: bin(0)=16 and bin(1)=2 give 2*256+16=528.
                collection.StartYear = bin(1) * 256 + bin(0)
                collection.StartMonth = bin(2)
                collection.StartDay = bin(3)

                collection.FinalYear = bin(5) * 256 + bin(4)
                collection.FinalMonth = bin(6)
                collection.FinalDay = bin(7)
            End If

            ' Records follow back to back with no count field, so the loop runs until Position
            ' reaches Length; an empty daily file yields no items.
            While Me.Length > Me.Position
                Dim item As New OperationEntity
                item.ReportType = Me.ReportType

                ' Any report type other than Daily is read with the 50-byte monthly length.
                If ReportType = ReportType.Daily Then
                    position += Me.Read(item, 34)
                Else
                    position += Me.Read(item, 50)
                End If

                collection.Items.Add(item)
            End While

            Return position
        End Function

        ''' <summary>
        ''' 读文件
        ''' </summary>
        Public Overloads Function Read(ByVal entity As OperationEntity, ByVal length As Integer) As Integer
            Dim position As Integer = 0

            Dim bin() As Byte
            ' ReDim bin(length - 1) makes exactly length bytes; bytes not filled by the read stay
            ' zero, since a new Byte array starts zeroed.
            ReDim bin(length - 1)
            position = Me.Read(bin, 0, bin.Length)
            ' Group and tenant numbers are single raw bytes at offsets 0 and 1 in both layouts;
            ' for a type that is neither Daily nor Monthly only these two are set.
            entity.GroupNo = bin(0)
            entity.TenantNo = bin(1)
            If Me.ReportType = ReportType.Daily Then
                ' Daily layout, Intel byte order: 2-byte fields at offsets 2, 4, 6, 16, 18, 20, 30
                ' and 32, 4-byte equivalents at 8, 12, 22 and 26; the last field ends at byte 34,
                ' the daily record length.
                entity.OnOffCount = entity.GetValue(bin, 2, 2, ByteOrders.Intel)
                entity.OperationTime = entity.GetValue(bin, 4, 2, ByteOrders.Intel)
                entity.InOperationHours = entity.GetValue(bin, 6, 2, ByteOrders.Intel)
                entity.InCompressorEquivalent = entity.GetValue(bin, 8, 4, ByteOrders.Intel)
                entity.InFanEquivalent = entity.GetValue(bin, 12, 4, ByteOrders.Intel)
                entity.InIndoorHeaterHours = entity.GetValue(bin, 16, 2, ByteOrders.Intel)
                entity.InOutdoorHeaterHours = entity.GetValue(bin, 18, 2, ByteOrders.Intel)

                entity.OutOperationHours = entity.GetValue(bin, 20, 2, ByteOrders.Intel)
                entity.OutCompressorEquivalent = entity.GetValue(bin, 22, 4, ByteOrders.Intel)
                entity.OutFanEquivalent = entity.GetValue(bin, 26, 4, ByteOrders.Intel)
                entity.OutIndoorHeaterHours = entity.GetValue(bin, 30, 2, ByteOrders.Intel)
                entity.OutOutdoorHeaterHours = entity.GetValue(bin, 32, 2, ByteOrders.Intel)

            ElseIf Me.ReportType = ReportType.Monthly Then
                ' Monthly layout: twelve 4-byte fields at offsets 2 to 46, the last ending at byte
                ' 50, the monthly record length.
                entity.OnOffCount = entity.GetValue(bin, 2, 4, ByteOrders.Intel)
                entity.OperationTime = entity.GetValue(bin, 6, 4, ByteOrders.Intel)
                entity.InOperationHours = entity.GetValue(bin, 10, 4, ByteOrders.Intel)
                entity.InCompressorEquivalent = entity.GetValue(bin, 14, 4, ByteOrders.Intel)
                entity.InFanEquivalent = entity.GetValue(bin, 18, 4, ByteOrders.Intel)
                entity.InIndoorHeaterHours = entity.GetValue(bin, 22, 4, ByteOrders.Intel)
                entity.InOutdoorHeaterHours = entity.GetValue(bin, 26, 4, ByteOrders.Intel)

                entity.OutOperationHours = entity.GetValue(bin, 30, 4, ByteOrders.Intel)
                entity.OutCompressorEquivalent = entity.GetValue(bin, 34, 4, ByteOrders.Intel)
                entity.OutFanEquivalent = entity.GetValue(bin, 38, 4, ByteOrders.Intel)
                entity.OutIndoorHeaterHours = entity.GetValue(bin, 42, 4, ByteOrders.Intel)
                entity.OutOutdoorHeaterHours = entity.GetValue(bin, 46, 4, ByteOrders.Intel)
            End If

            ' Returns only this record's byte count; Read(collection) adds it to its total.
            Return position
        End Function
#End Region

    End Class

End Namespace
