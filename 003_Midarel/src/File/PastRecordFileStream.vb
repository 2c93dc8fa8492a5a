' Decodes a file of 3-byte records into PastRecordEntity items of a ReportCollection. Unlike the
' other report readers it reads no date header for either report type. Read(entity, length) splits
' each record into group number, temperature and operation mode, one byte each.
Imports System.IO
Imports PSC.Framework.Device
Imports Midarel.Entity
Imports PSC.Framework
Imports PSC.Framework.File

Namespace File
    ''' <summary>
    ''' 最近记录(日报、月报)
    ''' </summary>
    Public Class PastRecordFileStream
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
            ' Accumulates the byte counts reported by each record read and returns them as the
            ' total.
            Dim position As Integer = 0

            ' Daily and monthly files share the same 3-byte layout, so the report type only tags
            ' each item; a 9-byte file yields 3 items.
            While Me.Length > Me.Position
                Dim item As New PastRecordEntity
                item.ReportType = Me.ReportType

                position += Me.Read(item, 3)

                collection.Items.Add(item)
            End While

            Return position
        End Function

        ''' <summary>
        ''' 读文件
        ''' </summary>
        Public Overloads Function Read(ByVal entity As PastRecordEntity, ByVal length As Integer) As Integer
            Dim position As Integer = 0

            Dim bin() As Byte
            ' length is 3 from the caller; bytes a short read leaves unfilled stay zero.
            ReDim bin(length - 1)
            position = Me.Read(bin, 0, bin.Length)
            entity.GroupNo = bin(0)
            ' Temperature is taken as the raw unsigned byte, 0 to 255, with no sign or scale
            ' applied here.
            entity.Temperature = bin(1)
            entity.OperationMode = bin(2)

            ' Returns this record's byte count.
            Return position
        End Function
#End Region

    End Class

End Namespace
