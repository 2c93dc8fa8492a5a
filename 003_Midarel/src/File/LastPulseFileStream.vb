Imports System.IO
Imports Midarel.Entity

Namespace File
    ''' <summary>
    ''' Last pulse file (.pu_): the monthly file starts with the 8-byte start and final date header
    ''' of the other report files; then come 5-byte records, the setting type in byte 0 and the
    ''' pulse count in bytes 1 to 4, Intel order.
    ''' </summary>
    Public Class LastPulseFileStream
        Inherits AbstractFileStream

        Public Sub New(ByVal path As String)
            MyBase.New(path)
        End Sub

        Public Sub New(ByVal stream As Stream)
            MyBase.New(stream)
        End Sub

        Public Overrides Function Read(ByVal collection As ReportCollection) As Integer
            Dim position As Integer = 0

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

            While Me.Length > Me.Position
                Dim item As New LastPulseEntity(Me.ReportType)
                position += Me.Read(item, 5)
                collection.Items.Add(item)
            End While

            Return position
        End Function

        Public Overloads Function Read(ByVal entity As LastPulseEntity, ByVal length As Integer) As Integer
            Dim bin(length - 1) As Byte
            Dim position As Integer = Me.Read(bin, 0, bin.Length)
            entity.SettingType = bin(0)
            entity.PulseCount = entity.GetValue(bin, 1, 4, ByteOrders.Intel)
            Return position
        End Function

    End Class

End Namespace
