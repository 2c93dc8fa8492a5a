' Decodes a binary meter report into PowerMeterEntity items. Monthly files start with the same
' 8-byte start/final date header as the other report readers. For both report types, 5-byte
' records follow and are read to the end of the stream, each a 1-byte meter number and a 4-byte
' Intel-order pulse count. Records whose number is 0 are consumed but not kept.
Imports System.IO
Imports PSC.Framework.Device
Imports Midarel.Entity
Imports PSC.Framework
Imports PSC.Framework.File

Namespace File
    ''' <summary>
    ''' 电量(日报、月报)
    ''' </summary>
    Public Class PowerMeterFileStream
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

            If Me.ReportType = ReportType.Monthly Then
                ' Dim bin(7) is 8 bytes; each year is low byte first, so bin(4)=1 and bin(5)=1
                ' give 257.
                Dim bin(7) As Byte
                position += Me.Read(bin)

                collection.StartYear = bin(1) * 256 + bin(0)
                collection.StartMonth = bin(2)
                collection.StartDay = bin(3)

                collection.FinalYear = bin(5) * 256 + bin(4)
                collection.FinalMonth = bin(6)
                collection.FinalDay = bin(7)
            End If

            ' Runs until Position reaches Length; the file holds no record count.
            While Me.Length > Me.Position
                Dim item As New PowerMeterEntity
                item.ReportType = Me.ReportType

                ' Both report types use 5-byte records, unlike the other readers, whose monthly
                ' records are wider.
                position += Me.Read(item, 5)
                ' A meter number of 0 drops the record from the collection, but its 5 bytes still
                ' count toward the returned total.
                If item.No > 0 Then
                    collection.Items.Add(item)
                End If
            End While

            Return position
        End Function

        ''' <summary>
        ''' 读文件
        ''' </summary>
        Public Overloads Function Read(ByVal entity As PowerMeterEntity, ByVal length As Integer) As Integer
            Dim position As Integer = 0

            Dim bin() As Byte
            ReDim bin(length - 1)
            position = Me.Read(bin, 0, bin.Length)
            ' Offset 0 is the meter number; offsets 1 to 4 hold the pulse count.
            entity.No = bin(0)
            entity.Pulse = entity.GetValue(bin, 1, 4, ByteOrders.Intel)

            ' Returns this record's byte count.
            Return position
        End Function
#End Region

    End Class

End Namespace
